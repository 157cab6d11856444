''' <summary>
''' Fills an About dialog from the assembly's metadata and license text when it loads, closes on OK,
''' and hands each link label's visible text to the shell when it is clicked.
''' </summary>
Public NotInheritable Class AboutBM

    Private Sub AboutBM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LicenseRichTextBox.Text = globalFunctions.fillFormHeaderWithLicenseInfo("License: ")

        ' Set the title of the form.
        Dim applicationTitle As String
        ' An empty title falls back to the assembly name without its extension, so a name like
        ' "Tool.exe" gives the caption "About Tool".
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description


    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The label's displayed text is the launch target, so it must stay a URL or path the shell
        ' can open.
        System.Diagnostics.Process.Start(Me.LinkLabel1.Text)
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Same rule as the first link: editing this label's text changes what gets opened.
        System.Diagnostics.Process.Start(Me.LinkLabel2.Text)
    End Sub
End Class
