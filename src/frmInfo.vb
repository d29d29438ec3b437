Friend NotInheritable Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Ausführungsdatei-Informationen festlegen
        LabelProductName.Text = My.Application.Info.ProductName
        ' The texts come from the assembly attributes at run time and replace the placeholder
        ' texts set in the designer.
        LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        LabelCopyright.Text = My.Application.Info.Copyright
        TextBoxDescription.Text = My.Resources.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' This address has to match the link text set in the designer. Process.Start opens it in
        ' the default browser.
        Process.Start("http://www.homepage.example")

    End Sub
End Class
