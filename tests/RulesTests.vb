Imports System.Reflection

Namespace DiagramEX.Tests

    ''' <summary>The rules the Cell Reference Wizard, the pickers and the address checks rest on.</summary>
    Public Class RulesTests
        Private ReadOnly Xl As Microsoft.Office.Interop.Excel.Application = Harness.StartExcel("2007").Application

        ''' <summary>Shows the wizard on reference, clicks the part buttons named (Col1 Row2 ...) and returns
        ''' the reference, or "-" when the wizard offers no buttons.</summary>
        Private Function RelAdj(reference As String, parts As String) As String
            Dim result As String = ""
            Harness.Ui(Sub()
                           Xl.Names.Add("Total", Xl.Worksheets(1).Range("A1:A3"))
                           Using f As New frmRelAdj
                               f.Show()
                               f.LabelReference.Text = reference
                               For Each p In parts.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                                   Tool(f, "ToolStripRelAbs", "ToolStripButton" & p).PerformClick()
                               Next
                               result = If(f.Controls("ToolStripRelAbs").Visible, f.LabelReference.Text, "-")
                           End Using
                       End Sub)
            Return result
        End Function

        <Theory>
        <InlineData("A1", "Col1", "$A1")>
        <InlineData("$A$1", "Row1", "$A1")>
        <InlineData("$AB$12", "Col1 Row1", "AB12")>
        <InlineData("B2:C4", "Col2", "B2:$C4")>
        <InlineData("$B$2:C4", "Row2 Col1", "B$2:C$4")>
        <InlineData("Sheet2!B2:C$4", "Row1", "Sheet2!B$2:C$4")>
        <InlineData("'Sheet3'!A1", "Col1", "'Sheet3'!$A1")>
        <InlineData("Total", "", "-")>
        <InlineData("NoSheet!A1", "", "-")>
        Public Sub RelAdjTogglesTheClickedPartOnly(reference As String, parts As String, expected As String)
            ' Each part of a cell or range, after any sheet prefix, toggles its own $; a name or a
            ' non-address gets no buttons.
            Assert.Equal(expected, RelAdj(reference, parts))
        End Sub

        <Theory>
        <InlineData("DatePicker", "07/01/2007", "07/01/2007")>
        <InlineData("DatePicker", "39448", "2008-01-01")>
        <InlineData("DatePicker", "39448", "2008-01-01", "en-GB")>
        <InlineData("DatePicker", "abc", "today")>
        <InlineData("NumberPicker", "-12.5", "-12.5")>
        <InlineData("NumberPicker", "12a", "")>
        <InlineData("TextPicker", " a b ", " a b ")>
        Public Sub PickerNormalisesItsValue(prop As String, value As String, expected As String, Optional culture As String = "")
            ' A date stays, a number counts days from 30 Dec 1899 (also where the day comes first), other
            ' text is today; a number stays, anything else clears it; text is kept as is.
            Harness.InCulture(culture, Sub()
                                           Dim p As New cPickerClass
                                           CallByName(p, prop, CallType.Let, value)
                                           If expected = "today" Then expected = Now.ToShortDateString
                                           If expected.Length = 10 AndAlso expected(4) = "-"c Then expected = CDate(expected).ToShortDateString
                                           Assert.Equal(expected, CStr(CallByName(p, prop, CallType.Get)))
                                       End Sub)
        End Sub

        ''' <summary>Calls GlobalVariables' function name (a Friend module) on the UI thread.</summary>
        Private Shared Function Gv(name As String, address As String) As Object
            Dim result As Object = Nothing
            Dim m As MethodInfo = GetType(DEXUserControl).Assembly.GetType("DiagramEX.GlobalVariables").GetMethod(name)
            Harness.Ui(Sub() result = m.Invoke(Nothing, {address}))
            Return result
        End Function

        <Theory>
        <InlineData("c5", True)>
        <InlineData("Sheet2!A1", True)>
        <InlineData("'sheet3'!A1:B2", True)>
        <InlineData("NoSheet!A1", False)>
        <InlineData("hello", False)>
        Public Sub IsCellAcceptsWhatExcelParses(address As String, expected As Boolean)
            Assert.Equal(expected, CBool(Gv("iscell", address)))
        End Sub

        <Theory>
        <InlineData("$AB$12:AC20", 12, 28)>
        <InlineData("5C", 1, 1)>
        Public Sub GetRowAndGetColGiveTheFirstCellOrOne(address As String, row As Integer, col As Integer)
            Assert.Equal({row, col}, {CInt(Gv("getrow", address)), CInt(Gv("getcol", address))})
        End Sub
    End Class

End Namespace
