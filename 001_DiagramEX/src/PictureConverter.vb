Imports stdole

' PictureConverter is a simple class that gives users the ability to convert images between
' IPictureDisp and System.Drawing.Image. 
Public Class PictureConverter
   Inherits System.Windows.Forms.AxHost

   ''' <summary>
   ''' Private, so no instance is ever created and the empty AxHost class ID is never used.
   ''' </summary>
   Private Sub New()
      MyBase.New(String.Empty)
   End Sub

   ' This static function provides the functionality to convert 
   ' a System.Drawing.Image to an IPictureDisp.
   Public Overloads Shared Function ImageToPictureDisp(ByVal image As System.Drawing.Image) As IPictureDisp
      ' GetIPictureDispFromPicture is protected in AxHost, so it can be called only from a
      ' subclass such as this one.
      Return CType(System.Windows.Forms.AxHost.GetIPictureDispFromPicture(image), IPictureDisp)
   End Function


   ' This static function takes a System.Drawing.Icon and returns 
   ' an IPictureDisp.
   Public Overloads Shared Function IconToPictureDisp(ByVal icon As System.Drawing.Icon) As IPictureDisp
      ' The icon is copied to a bitmap so it can reuse the image conversion.
      Return PictureConverter.ImageToPictureDisp(icon.ToBitmap())
   End Function


   ' This static function provides the functionality to convert 
   ' an IPictureDisp to a System.Drawing.Image.
   Public Overloads Shared Function PictureDispToImage(ByVal picture As IPictureDisp) As System.Drawing.Image
      Return System.Windows.Forms.AxHost.GetPictureFromIPicture(picture)
   End Function


End Class
