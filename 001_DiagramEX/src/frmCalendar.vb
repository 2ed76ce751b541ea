''' <summary>
''' Lets the user pick a date in a dialog, starting from the shared myPickerClass.DatePicker value
''' and writing the chosen date back to it as a short date string only when OK is clicked. Load puts
''' the calendar on that date, fills a descending year list and the month list, and selects the
''' current entries. The year and month combo handlers then move the calendar's selection, while
''' picking a day on the calendar only updates the label. Cancel closes without writing anything
''' back.
''' </summary>
Public Class frmCalendar

    Private Sub frmCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim year1, year2, temp As Integer
        ' set to the picker's date
        If DateValue(myPickerClass.DatePicker) > MonthCalendar1.MaxDate Then
            MonthCalendar1.MaxDate = DateSerial(DateValue(myPickerClass.DatePicker).Year, 12, 31)
        End If
        MonthCalendar1.SetDate(CDate(myPickerClass.DatePicker))

        ' set range of years
        year1 = 1753
        year2 = 2453

        ' The year list is widened so it always contains the selected year.
        If year1 > MonthCalendar1.SelectionStart.Year Then
            year1 = MonthCalendar1.SelectionStart.Year
        End If
        If year2 < MonthCalendar1.SelectionStart.Year Then
            year2 = MonthCalendar1.SelectionStart.Year
        End If

        For temp = year2 To year1 Step -1
            ComboBoxYear.Items.Add(temp) ' add years to year combo box
            ' select the current year
            If temp = MonthCalendar1.SelectionStart.Year Then
                ' Years are added in descending order, so the year just added is the last item,
                ' for example 2453 at index 0.
                ComboBoxYear.SelectedIndex = ComboBoxYear.Items.Count - 1
            End If
        Next

        ' Add months to month combo box
        ComboBoxMonth.Items.Add("January")
        ComboBoxMonth.Items.Add("February")
        ComboBoxMonth.Items.Add("March")
        ComboBoxMonth.Items.Add("April")
        ComboBoxMonth.Items.Add("May")
        ComboBoxMonth.Items.Add("June")
        ComboBoxMonth.Items.Add("July")
        ComboBoxMonth.Items.Add("August")
        ComboBoxMonth.Items.Add("September")
        ComboBoxMonth.Items.Add("October")
        ComboBoxMonth.Items.Add("November")
        ComboBoxMonth.Items.Add("December")
        ' Setting SelectedIndex here, as with the year above, fires the change handler, which
        ' re-applies the same date.
        ComboBoxMonth.SelectedIndex = MonthCalendar1.SelectionStart.Month - 1

        LabelDate.Text = myPickerClass.DatePicker

    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        LabelDate.Text = MonthCalendar1.SelectionStart.ToShortDateString
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        myPickerClass.DatePicker = MonthCalendar1.SelectionStart.ToShortDateString
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ComboBoxYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxYear.SelectedIndexChanged
        ' The day is clamped to the target month's length, for example February 29, 2024 changed
        ' to 2023 gives 28; without it DateSerial would roll over into March.
        Dim day As Integer = Math.Min(MonthCalendar1.SelectionStart.Day, Date.DaysInMonth(CInt(ComboBoxYear.SelectedItem), MonthCalendar1.SelectionStart.Month))
        MonthCalendar1.SetDate(DateSerial( _
          CInt(ComboBoxYear.SelectedItem), _
          MonthCalendar1.SelectionStart.Month, _
          day))
    End Sub

    Private Sub ComboBoxMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMonth.SelectedIndexChanged
        ' The same clamp applies here: January 31 moved to April gives 30, not May 1.
        Dim day As Integer = Math.Min(MonthCalendar1.SelectionStart.Day, Date.DaysInMonth(MonthCalendar1.SelectionStart.Year, ComboBoxMonth.SelectedIndex + 1))
        MonthCalendar1.SetDate(DateSerial( _
          MonthCalendar1.SelectionStart.Year, _
          ComboBoxMonth.SelectedIndex + 1, _
          day))
    End Sub

End Class
