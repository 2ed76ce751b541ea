''' <summary>
''' Buys DiagramEX on-line and takes the email and authorization code it sends. The callers check
''' the saved codes (CheckCodes), not this form.
''' </summary>
Public Class PurchaseForm

    Private Sub PurchaseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBoxEmail.Text = My.Settings.Email
        TextBoxAuthorization.Text = My.Settings.Authorization
    End Sub

    Private Sub ButtonPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPurchase.Click
        DEXUserControl.VisitWebSite()
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Only Ok saves. Cancel and the close box leave the settings unchanged.
        DEXUserControl.updateRegistryKey("Email", TextBoxEmail.Text)
        DEXUserControl.updateRegistryKey("Authorization", TextBoxAuthorization.Text)
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
End Class
