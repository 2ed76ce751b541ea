''' <summary>
''' Closing the form only hides it, because FormClosing cancels the close and sets Visible to False.
''' Whenever the form becomes hidden, the HideDoNotShow registry value (default False) is read
''' through setupRegistryKey. Unless it equals True, a frmHideInfo dialog is shown modally and then
''' disposed.
''' </summary>
Public Class FormTaskPane

    Private Sub FormTaskPane_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Visible = False
    End Sub

    Private Sub FormTaskPane_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Not Me.Visible = True Then
            Dim myHideValue As String = DiagramEX.DEXUserControl.setupRegistryKey("HideDoNotShow", "False")

            If Not myHideValue = "True" Then


                Dim myFrmHideInfo As New DiagramEX.frmHideInfo
                myFrmHideInfo.ShowDialog()
                myFrmHideInfo.Dispose()

            End If

        End If

    End Sub
End Class
