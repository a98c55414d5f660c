Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All the text comes from the assembly attributes set in the project file.
        With My.Application.Info
            Text = "About " & .Title
            LabelProductName.Text = .Title
            LabelVersion.Text = "Version " & .Version.ToString
            LabelCopyright.Text = .Copyright
            LabelCompanyName.Text = .CompanyName
            TextBoxDescription.Text = .Description
        End With
    End Sub

End Class
