' Stands in for Excel's object model (Microsoft.Office.Interop.Excel): plain classes that keep each
' cell's formula text and fill colour, parse A1 addresses and raise the Application events Excel raises.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlReferenceStyle
        xlA1 = 1
    End Enum

    Public Interface _Worksheet
        Sub Activate()
    End Interface

    Public Class Application
        Public Event SheetSelectionChange(Sh As Object, Target As Range)
        Public Event WorkbookNewSheet(Wb As Workbook, Sh As Object)
        Public Event NewWorkbook(Wb As Workbook)
        Public Event WorkbookOpen(Wb As Workbook)
        Public Event WorkbookActivate(Wb As Workbook)
        Public Event WindowActivate(Wb As Workbook, Wn As Window)
        Public Event WindowResize(Wb As Workbook, Wn As Window)
        ''' <summary>Not Excel's: tells the host window to repaint after a formula, fill, selection or
        ''' active sheet changes.</summary>
        Public Event Changed As EventHandler

        Public ReadOnly Property Workbooks As Workbooks
        Public ReadOnly Property ActiveWorkbook As Workbook
        Public ReadOnly Property CommandBars As New Global.Microsoft.Office.Core.CommandBars
        Public ReadOnly Property Assistance As New Global.Microsoft.Office.Core.Assistance
        ''' <summary>The host sets its window's handle here.</summary>
        Public Property Hwnd As Integer

        ''' <summary>Starts as Excel does, with Book1 of three sheets, Sheet1 active, A1 selected.</summary>
        Public Sub New()
            Workbooks = New Workbooks(Me)
            _ActiveWorkbook = Workbooks.NewBook()
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Return ActiveSheet.Selection
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                ' Always the selection's top-left cell; in Excel the active cell can be any cell
                ' inside the selection.
                Return Selection(1, 1)
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return ActiveWorkbook.Window
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return ActiveWorkbook.Worksheets
            End Get
        End Property

        Public ReadOnly Property Names As Names
            Get
                Return ActiveWorkbook.Names
            End Get
        End Property

        ''' <summary>An address on the active sheet, or on another sheet of the active workbook by prefix.</summary>
        Public Function Range(Cell1 As String) As Range
            Return ActiveSheet.Resolve(Cell1, True)
        End Function

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnSelect(Target As Range)
            OnChanged()
            RaiseEvent SheetSelectionChange(Target.Worksheet, Target)
        End Sub

        Friend Sub OnNewSheet(Wb As Workbook, Sh As Worksheet)
            RaiseEvent WorkbookNewSheet(Wb, Sh)
        End Sub

        Friend Sub OnResize(Wn As Window)
            RaiseEvent WindowResize(Wn.Workbook, Wn)
        End Sub

        Friend Sub OnActivate(Wb As Workbook)
            _ActiveWorkbook = Wb
            OnChanged()
            RaiseEvent WorkbookActivate(Wb)
            RaiseEvent WindowActivate(Wb, Wb.Window)
        End Sub

        Friend Function OnOpen(Wb As Workbook, opened As Boolean) As Workbook
            _ActiveWorkbook = Wb
            If opened Then RaiseEvent WorkbookOpen(Wb) Else RaiseEvent NewWorkbook(Wb)
            OnActivate(Wb)
            Return Wb
        End Function
    End Class

    Public Class Workbooks
        Implements IEnumerable(Of Workbook)
        Private ReadOnly app As Application, list As New List(Of Workbook)
        Private made As Integer

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Workbook
            Get
                Return list(Index - 1)
            End Get
        End Property

        Friend Function NewBook() As Workbook
            made += 1
            ' Always three sheets, where Excel's Workbooks.Add uses the SheetsInNewWorkbook
            ' setting.
            Dim wb As New Workbook(app, "Book" & made, "Sheet1", "Sheet2", "Sheet3")
            list.Add(wb)
            Return wb
        End Function

        ''' <summary>Adds BookN of three sheets and activates it: raises NewWorkbook, WorkbookActivate and
        ''' WindowActivate.</summary>
        Public Function Add() As Workbook
            Return app.OnOpen(NewBook(), False)
        End Function

        ''' <summary>Opens a tab-separated text file (one row a line, each field a cell's formula) as a
        ''' workbook of one sheet named after the file: raises WorkbookOpen, WorkbookActivate and
        ''' WindowActivate.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim wb As New Workbook(app, System.IO.Path.GetFileName(Filename), System.IO.Path.GetFileNameWithoutExtension(Filename))
            Dim lines = System.IO.File.ReadAllLines(Filename)
            For r = 0 To lines.Length - 1
                Dim fields = lines(r).Split(ControlChars.Tab)
                For c = 0 To fields.Length - 1
                    If fields(c) <> "" Then wb.Sheet.Formulas((r + 1, c + 1)) = fields(c)
                Next
            Next
            list.Add(wb)
            Return app.OnOpen(wb, True)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Workbook) Implements IEnumerable(Of Workbook).GetEnumerator
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Application As Application
        Public ReadOnly Property Name As String
        Public ReadOnly Property Worksheets As Sheets
        Public ReadOnly Property Names As New Names
        Friend ReadOnly Window As Window
        Friend Sheet As Worksheet

        Friend Sub New(app As Application, name As String, ParamArray sheetNames() As String)
            Application = app
            Me.Name = name
            Window = New Window(Me)
            Worksheets = New Sheets(Me, sheetNames)
            Sheet = Worksheets(1)
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        ''' <summary>Makes this the active workbook: raises WorkbookActivate and WindowActivate.</summary>
        Public Sub Activate()
            If Application.ActiveWorkbook IsNot Me Then Application.OnActivate(Me)
        End Sub
    End Class

    Public Class Window
        Friend ReadOnly Workbook As Workbook
        Private w, h As Double

        Friend Sub New(Wb As Workbook)
            Workbook = Wb
        End Sub

        ''' <summary>Setting Width or Height raises Application.WindowResize, as resizing Excel's window does.</summary>
        Public Property Width As Double
            Get
                Return w
            End Get
            Set(value As Double)
                w = value
                Workbook.Application.OnResize(Me)
            End Set
        End Property

        Public Property Height As Double
            Get
                Return h
            End Get
            Set(value As Double)
                h = value
                Workbook.Application.OnResize(Me)
            End Set
        End Property
    End Class

    Public Class Sheets
        Implements IEnumerable(Of Worksheet)
        Private ReadOnly book As Workbook, list As New List(Of Worksheet)
        Private made As Integer

        Friend Sub New(Wb As Workbook, sheetNames() As String)
            book = Wb
            For Each n In sheetNames
                list.Add(New Worksheet(Wb, n))
            Next
            made = sheetNames.Length
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Worksheet
            Get
                Return list(Index - 1)
            End Get
        End Property

        ''' <summary>Adds SheetN before the active sheet and activates it, as Excel does: raises
        ''' WorkbookNewSheet.</summary>
        Public Function Add() As Worksheet
            made += 1
            Dim ws As New Worksheet(book, "Sheet" & made)
            list.Insert(list.IndexOf(book.Sheet), ws)
            ws.Activate()
            book.Application.OnNewSheet(book, ws)
            Return ws
        End Function

        Friend Function Find(sheetName As String) As Worksheet
            Return list.Find(Function(ws) String.Equals(ws.Name, sheetName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Worksheet) Implements IEnumerable(Of Worksheet).GetEnumerator
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Implements _Worksheet
        ''' <summary>
        ''' Excel 2007's sheet size for both hosts; Excel 2003 sheets end at row 65536 and column IV
        ''' (256), so addresses past those pass here but fail there.
        ''' </summary>
        Private Const MaxRow = 1048576, MaxCol = 16384
        Public Property Name As String
        Public ReadOnly Property Parent As Workbook
        Friend ReadOnly Formulas As New Dictionary(Of (Integer, Integer), String)
        Friend ReadOnly Colors As New Dictionary(Of (Integer, Integer), Integer)
        Friend Selection As Range

        ''' <summary>A sheet in no workbook: GlobalVariables parses addresses with one.</summary>
        Public Sub New()
            Me.New(Nothing, "Sheet1")
        End Sub

        Friend Sub New(Wb As Workbook, sheetName As String)
            Parent = Wb
            Name = sheetName
            Selection = Area(1, 1, 1, 1)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Parent?.Application
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Area(1, 1, MaxRow, MaxCol)
            End Get
        End Property

        Public Function Range(Cell1 As String) As Range
            Return Resolve(Cell1, False)
        End Function

        ''' <summary>Makes this its workbook's active sheet and that workbook the active one.</summary>
        Public Sub Activate() Implements _Worksheet.Activate
            If Parent Is Nothing Then Return
            Parent.Sheet = Me
            Application.OnChanged()
            Parent.Activate()
        End Sub

        ''' <summary>Parses A1 addresses in any case, with or without $, single cells and areas, an optional
        ''' sheet prefix (Sheet2!A1, 'My Sheet'!A1) and defined names; anything else throws, as Excel
        ''' does. Only Application.Range (anySheet) reaches other sheets.</summary>
        Friend Function Resolve(address As String, anySheet As Boolean) As Range
            Dim sheet As Worksheet = Me, r As Range = Nothing
            Dim bang = address.LastIndexOf("!"c)
            If bang >= 0 Then
                Dim sn = address.Substring(0, bang)
                If sn.Length > 1 AndAlso sn.StartsWith("'") AndAlso sn.EndsWith("'") Then sn = sn.Substring(1, sn.Length - 2).Replace("''", "'")
                sheet = If(Parent Is Nothing, If(String.Equals(sn, Name, StringComparison.OrdinalIgnoreCase), Me, Nothing), Parent.Worksheets.Find(sn))
                address = address.Substring(bang + 1)
            End If
            ' Only single cells and rectangular areas match; Excel's Range also takes whole
            ' columns or rows such as A:A or 3:5 and unions such as A1,C3, which throw here.
            Dim m = Regex.Match(address, "^\$?([A-Z]{1,3})\$?(\d{1,7})(:\$?([A-Z]{1,3})\$?(\d{1,7}))?$", RegexOptions.IgnoreCase)
            If sheet IsNot Nothing AndAlso m.Success Then
                Dim g = m.Groups, last = g(3).Success
                r = sheet.Area(CInt(g(2).Value), Col(g(1).Value), CInt(g(If(last, 5, 2)).Value), Col(g(If(last, 4, 1)).Value))
            ElseIf bang < 0 AndAlso Parent IsNot Nothing AndAlso Parent.Names.Find(address) IsNot Nothing Then
                r = Resolve(Parent.Names.Find(address).RefersTo.TrimStart("="c), True)
            End If
            If r Is Nothing OrElse Not anySheet AndAlso r.Worksheet IsNot Me Then Throw Fail()
            Return r
        End Function

        ''' <summary>The area between two corners, given in either order; outside the sheet throws.</summary>
        Friend Function Area(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As Range
            If Math.Min(r1, r2) < 1 OrElse Math.Min(c1, c2) < 1 OrElse Math.Max(r1, r2) > MaxRow OrElse Math.Max(c1, c2) > MaxCol Then Throw Fail()
            Return New Range(Me, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2))
        End Function

        Private Shared Function Col(letters As String) As Integer
            Dim n = 0
            For Each ch In letters.ToUpper()
                n = n * 26 + AscW(ch) - 64
            Next
            Return n
        End Function

        ''' <summary>The error Excel raises for a reference or formula it rejects.</summary>
        Friend Shared Function Fail() As Exception
            Return New COMException("Exception from HRESULT: 0x800A03EC", &H800A03EC)
        End Function
    End Class

    Public Class Range
        Private ReadOnly r1, c1, r2, c2 As Integer
        Public ReadOnly Property Worksheet As Worksheet

        Friend Sub New(ws As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Worksheet = ws
            Me.r1 = r1
            Me.c1 = c1
            Me.r2 = r2
            Me.c2 = c2
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Worksheet.Application
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return r1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return c1
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return (r2 - r1 + 1) * (c2 - c1 + 1)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The one cell at 1-based row and column within this range: Cells(2, 3).</summary>
        Default Public ReadOnly Property Item(RowIndex As Integer, ColumnIndex As Integer) As Range
            Get
                Return Worksheet.Area(r1 + RowIndex - 1, c1 + ColumnIndex - 1, r1 + RowIndex - 1, c1 + ColumnIndex - 1)
            End Get
        End Property

        Public Function Offset(RowOffset As Integer, ColumnOffset As Integer) As Range
            Return Worksheet.Area(r1 + RowOffset, c1 + ColumnOffset, r2 + RowOffset, c2 + ColumnOffset)
        End Function

        ''' <summary>The cell right of the first cell.</summary>
        Public ReadOnly Property [Next] As Range
            Get
                Return Item(1, 2)
            End Get
        End Property

        ''' <summary>The cell left of the first cell.</summary>
        Public ReadOnly Property Previous As Range
            Get
                Return Item(1, 0)
            End Get
        End Property

        ''' <summary>$B$3 or $B$2:$C$4.</summary>
        Public ReadOnly Property Address(Optional RowAbsolute As Boolean = True, Optional ColumnAbsolute As Boolean = True, Optional ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1) As String
            Get
                Dim a = Ref(r1, c1, RowAbsolute, ColumnAbsolute)
                ' ReferenceStyle is ignored and only xlA1 exists in this enum; Excel also gives
                ' R1C1 addresses for xlR1C1.
                Return If(r1 = r2 AndAlso c1 = c2, a, a & ":" & Ref(r2, c2, RowAbsolute, ColumnAbsolute))
            End Get
        End Property

        ''' <summary>The first cell's formula text ("" when empty); setting it sets every cell, and a formula
        ''' Excel could not parse throws.</summary>
        Public Property Formula As String
            Get
                Dim f As String = Nothing
                Worksheet.Formulas.TryGetValue((r1, c1), f)
                ' A range of several cells gives only its first cell's formula, where Excel gives
                ' an array holding every cell's.
                Return If(f, "")
            End Get
            Set(value As String)
                ' Excel parses the whole formula and stores it normalised (=sum(a1) becomes
                ' =SUM(A1)); here the text is kept as typed, and only the checks in CheckFormula
                ' can reject it.
                CheckFormula(value)
                For Each k In Keys()
                    If value = "" Then Worksheet.Formulas.Remove(k) Else Worksheet.Formulas(k) = value
                Next
                Application?.OnChanged()
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        ''' <summary>Makes this range its sheet's selection and raises Application.SheetSelectionChange.</summary>
        Public Sub [Select]()
            Worksheet.Selection = Me
            ' Nothing checks that the sheet is active, and the sheet is not activated; Excel's
            ' Select throws for a range on a sheet that is not active.
            Application?.OnSelect(Me)
        End Sub

        Public Sub Activate()
            [Select]()
        End Sub

        Friend Iterator Function Keys() As IEnumerable(Of (Integer, Integer))
            For r = r1 To r2
                For c = c1 To c2
                    Yield (r, c)
                Next
            Next
        End Function

        Private Shared Function Ref(r As Integer, c As Integer, rowAbs As Boolean, colAbs As Boolean) As String
            Dim letters = ""
            Do
                c -= 1
                letters = ChrW(65 + c Mod 26) & letters
                c \= 26
            Loop While c > 0
            Return If(colAbs, "$", "") & letters & If(rowAbs, "$", "") & r
        End Function

        ''' <summary>Rejects, as Excel does, a formula whose brackets or quotes don't balance or that is
        ''' empty or ends in an operator.</summary>
        Private Shared Sub CheckFormula(f As String)
            If Left(f, 1) <> "=" Then Return
            Dim body = f.Substring(1).TrimEnd(), depth = 0, quoted = False
            For Each ch In body
                If ch = """"c Then quoted = Not quoted
                If Not quoted AndAlso ch = "("c Then depth += 1
                If Not quoted AndAlso ch = ")"c Then depth -= 1
                If depth < 0 Then Exit For
            Next
            If depth <> 0 OrElse quoted OrElse body = "" OrElse "+-*/^&=<>,".IndexOf(body(body.Length - 1)) >= 0 Then Throw Worksheet.Fail()
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly range As Range

        Friend Sub New(r As Range)
            range = r
        End Sub

        ''' <summary>The first cell's fill (-4142, xlColorIndexNone, when none); setting it fills every cell.</summary>
        Public Property ColorIndex As Integer
            Get
                Dim v As Integer
                ' Cells with different fills give the first cell's fill, where Excel gives Null.
                Return If(range.Worksheet.Colors.TryGetValue((range.Row, range.Column), v), v, -4142)
            End Get
            Set(value As Integer)
                ' Any number is stored; Excel rejects indexes outside 1 to 56 other than its
                ' xlColorIndex constants.
                For Each k In range.Keys()
                    range.Worksheet.Colors(k) = value
                Next
                range.Application?.OnChanged()
            End Set
        End Property
    End Class

    Public Class Names
        Private ReadOnly list As New List(Of Name)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>1-based, as in Excel.</summary>
        Public Function Item(Index As Integer) As Name
            ' Takes only a position; Excel's Names.Item also finds a name by its text.
            Return list(Index - 1)
        End Function

        ''' <summary>Defines or redefines a name. RefersTo is a formula such as "=Sheet1!$A$1", or a Range,
        ''' which is written that way.</summary>
        Public Function Add(Name As String, RefersTo As Object) As Name
            Dim r = TryCast(RefersTo, Range)
            If r IsNot Nothing Then
                Dim sn = r.Worksheet.Name
                If Not Regex.IsMatch(sn, "^[A-Za-z_][\w.]*$") Then sn = "'" & sn.Replace("'", "''") & "'"
                RefersTo = "=" & sn & "!" & r.Address
            End If
            ' The name text is not checked; Excel rejects names that look like cell references or
            ' contain spaces, which here are stored as given.
            list.Remove(Find(Name))
            Dim n As New Excel.Name(Name, CStr(RefersTo))
            list.Add(n)
            Return n
        End Function

        Friend Function Find(text As String) As Name
            Return list.Find(Function(n) String.Equals(n.Name, text, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class Name
        Public ReadOnly Property Name As String
        Public ReadOnly Property RefersTo As String

        Friend Sub New(text As String, refers As String)
            Name = text
            RefersTo = refers
        End Sub
    End Class

End Namespace
