''' <summary>
''' An about window for the console whose labels come from the running assembly's information when
''' it loads. Pressing OK just closes it and sets no result.
''' </summary>
Public Class About_console

    ''' <summary>
    ''' Shows the title, version, copyright, company and description recorded in the assembly.
    ''' </summary>
    Private Sub About_console_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        Me.LabelProductName.Text = My.Application.Info.ProductName
        ' Version.ToString prints every component the assembly version defines, after the fixed
        ' word "Version ".
        Me.LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
