Public NotInheritable Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' My.Application.Info describes the host's .exe whenever Excel's host is managed code, so the
        ' details are read from this library itself, as My.Application.Info does under Excel.
        Dim info As New ApplicationServices.AssemblyInfo(GetType(AboutBox).Assembly)
        Me.Text = "About " & info.ProductName
        LabelProductName.Text = info.ProductName
        LabelVersion.Text = "Version " & info.Version.ToString
        LabelCopyright.Text = info.Copyright
        TextBoxDescription.Text = info.Description
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Me.Close()
    End Sub

End Class
