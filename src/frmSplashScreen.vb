''' <summary>
''' Fills the splash labels from the application's assembly info when it loads, then on the first
''' tick of timClose opens frmMain and hides itself until frmMain closes.
''' </summary>
Public NotInheritable Class frmSplashScreen
    Private Sub frmSplashScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lblCompany.Text = UCase(My.Application.Info.CompanyName)
        Me.lblCopyrightCompany.Text = UCase(My.Application.Info.CompanyName)
        Me.lblProduct.Text = My.Application.Info.ProductName
        Me.lblVersion.Text = String.Format("Version {0}", Application.ProductVersion)
        Me.lblCopyrightStatement.Text = "This program is protected by international copyright laws. Do not make an illegal copies of this program."
        ' Repaints the form straight away so the new label text shows at once.
        Me.Invalidate()
        Me.Refresh()


    End Sub

    Private Sub timClose_Tick(sender As Object, e As EventArgs) Handles timClose.Tick
        ' The timer is stopped first so that a later tick cannot open a second frmMain.
        timClose.Stop()

        Dim oFrmMain As New frmMain
        ' The splash is the application's main form, so closing it when frmMain closes ends the program.
        AddHandler oFrmMain.FormClosed, Sub() Me.Close()
        oFrmMain.Show()
        Me.Hide()
    End Sub
End Class
