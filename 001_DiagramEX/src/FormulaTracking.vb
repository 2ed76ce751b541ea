' Tracks nested formula editing as a stack of lines in myDEXUserControl.ListViewFormulas, where
' list item n holds the formula open at level n. FormulaAdd pushes a level, and FormulaOk or
' FormulaCancel pops it. FormulaOk splices the accepted text back into the parent line at the
' recorded start position. FormulaReset must run first, since it creates the XML document and node
' that FormulaAdd writes to and sets the level to -1.
Option Explicit On 

Imports System.Windows.Forms
Module FormulaTracking

    Private XMLFormulaDocument As Xml.XmlDocument
    ''' <summary>
    ''' XMLNode is the single Formula element. Appending a same-named attribute replaces the earlier
    ''' one, so it keeps only the latest FormulaAdd values.
    ''' </summary>
    Private XMLRootNode, XMLNode, XMLAttribute As Xml.XmlNode
    ''' <summary>
    ''' Is -1 after FormulaReset and otherwise equals the index of the open item, so it also indexes
    ''' the list.
    ''' </summary>
    Private myLevel As Integer
    
    Public Property FormulaLevel() As Integer
        Get
            Return myLevel
        End Get
        Set(ByVal Value As Integer)
            myLevel = Value
        End Set
    End Property

    ''' <summary>
    ''' myStart is the 1-based position in the parent line from which to look for myFormula.
    ''' </summary>
    Public Sub FormulaAdd(ByVal myFormula As String, Optional ByVal myStart As Integer = 1)
        Dim myTextLoc As Integer = 0
        myLevel = myLevel + 1
        XMLAttribute = XMLFormulaDocument.CreateAttribute("myLevel")
        XMLAttribute.Value = myLevel
        XMLNode.Attributes.Append(XMLAttribute)
        XMLAttribute = XMLFormulaDocument.CreateAttribute("Original")
        XMLAttribute.Value = myFormula
        XMLNode.Attributes.Append(XMLAttribute)
        XMLAttribute = XMLFormulaDocument.CreateAttribute("New")
        XMLAttribute.Value = ""
        XMLNode.Attributes.Append(XMLAttribute)
        ' The first add after a reset reaches level 0 and writes into the item FormulaReset left
        ' in place, so no item is added.
        If myLevel = 0 Then
            myDEXUserControl.ListViewFormulas.Items(myLevel).Text = myFormula
            XMLAttribute = XMLFormulaDocument.CreateAttribute("Start")
            XMLAttribute.Value = 0
            XMLNode.Attributes.Append(XMLAttribute)
        Else
            Dim x As New ListViewItem
            ' InStr gives a 1-based position of the inner formula in the parent line, searched from
            ' myStart, where the caller knows it to begin. The indent of that many spaces minus one
            ' aligns it under its place in the parent.
            myTextLoc = InStr(myStart, myDEXUserControl.ListViewFormulas.Items(myLevel - 1).Text, myFormula)
            x.Text = Space(myTextLoc - 1) & myFormula
            ' FormulaOk replaces this formula's length in the parent, whatever the line holds then.
            x.Name = myFormula
            myDEXUserControl.ListViewFormulas.Items.Add(x)
        End If
        ' At level 0 this stays 0. At deeper levels it is the start position that FormulaOk later
        ' reads back.
        myDEXUserControl.ListViewFormulas.Items(myLevel).Tag = myTextLoc
        
        XMLAttribute = XMLFormulaDocument.CreateAttribute("Start")
        XMLAttribute.Value = myTextLoc
        XMLNode.Attributes.Append(XMLAttribute)
        
        myDEXUserControl.ListViewFormulas.Items(myLevel).Selected = True
        myDEXUserControl.ListViewFormulas.Visible = True
        myDEXUserControl.resizeFormulaWindow()
    End Sub

    ''' <summary>
    ''' At level 0 nothing is removed, and the top line is only reselected.
    ''' </summary>
    Public Sub FormulaCancel()
        If myLevel > 0 Then
            myDEXUserControl.ListViewFormulas.Items.RemoveAt(myLevel)
            myLevel = myLevel - 1
        End If
        myDEXUserControl.ListViewFormulas.Items(myLevel).Selected = True
        myDEXUserControl.ListViewFormulas.Visible = True
        myDEXUserControl.resizeFormulaWindow()
    End Sub

    ''' <summary>
    ''' Pops one level and writes the accepted text into the parent line. At level 0 it replaces the
    ''' top line instead.
    ''' </summary>
    Public Sub FormulaOk(ByVal myFormula As String)
        If myLevel > 0 Then
            Dim myLine As String = myDEXUserControl.ListViewFormulas.Items(myLevel - 1).Text()
            Dim myLocStart As Integer = Int(myDEXUserControl.ListViewFormulas.Items(myLevel).Tag)
            ' The span replaced is the inner formula as added, kept in the item's Name: its line
            ' loses leading spaces to LTrim, and a deeper level accepted into it changes it.
            Dim myLocLen As Integer = Len(myDEXUserControl.ListViewFormulas.Items(myLevel).Name)
            ' For the parent "SUM(A1,B2)", Tag 5, Name "A1" and the formula "C3", this joins
            ' "SUM(", "C3" and ",B2)" into "SUM(C3,B2)".
            myLine = Mid(myLine, 1, myLocStart - 1) & myFormula & Mid(myLine, myLocStart + myLocLen, Len(myLine) - (myLocStart + myLocLen) + 1)
            myDEXUserControl.ListViewFormulas.Items(myLevel - 1).Text = myLine

            myDEXUserControl.ListViewFormulas.Items.RemoveAt(myLevel)
            myLevel = myLevel - 1
        Else
            myDEXUserControl.ListViewFormulas.Items(myLevel).Text = myFormula
        End If
        myDEXUserControl.ListViewFormulas.Items(myLevel).Selected = True
        myDEXUserControl.ListViewFormulas.Visible = True
        myDEXUserControl.resizeFormulaWindow()
    End Sub

    Public Sub FormulaReset()

        ' Sets -1 so that the next FormulaAdd lands on level 0.
        myLevel = -1

        XMLFormulaDocument = New Xml.XmlDocument
        XMLRootNode = XMLFormulaDocument.CreateElement("FormulaTracking")
        XMLFormulaDocument.AppendChild(XMLRootNode)
        XMLNode = XMLFormulaDocument.CreateElement("Formula")
        XMLRootNode.AppendChild(XMLNode)

        'Clear Listview elements
        While myDEXUserControl.ListViewFormulas.Items.Count > 1
            myDEXUserControl.ListViewFormulas.Items.RemoveAt(myDEXUserControl.ListViewFormulas.Items.Count - 1)
        End While
        If myDEXUserControl.ListViewFormulas.Items.Count = 0 Then
            Dim x As New ListViewItem
            myDEXUserControl.ListViewFormulas.Items.Add(x)
        End If
        myDEXUserControl.ListViewFormulas.Items(0).Text = ""
        myDEXUserControl.resizeFormulaWindow()

    End Sub

End Module
