''' <summary>
''' Closes the dialog, first storing HideDoNotShow as True through DEXUserControl when the box is
''' checked.
''' </summary>
Public Class frmHideInfo

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click

        If CheckBoxDoNotShow.Checked = True Then
            DEXUserControl.updateRegistryKey("HideDoNotShow", "True")
        End If

        Me.Close()

    End Sub

End Class
