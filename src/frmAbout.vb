''' <summary>
''' Fills the About dialog's title and labels from the application's assembly information when it
''' loads, and closes the dialog when OK is clicked; it keeps no state of its own.
''' </summary>
Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = String.Format("About {0}", My.Application.Info.ProductName)
        Me.lblProductName.Text = My.Application.Info.ProductName
        Me.lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.lblCopyright.Text = My.Application.Info.Copyright
        Me.lblCompanyName.Text = My.Application.Info.CompanyName
    End Sub

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        Me.Close()
    End Sub

End Class
