Public Class StartTests
    Inherits TestBase

    <Fact>
    Public Sub SplashOpensMainAndClosingMainClosesSplash()
        Dim fSplash As New frmSplashScreen
        fSplash.Show()
        Assert.Equal("Label Printer", fSplash.lblProduct.Text)
        Assert.True(PumpUntil(Function() OpenForm(Of frmMain)() IsNot Nothing, 6))
        Dim fMain = OpenForm(Of frmMain)()
        Assert.Equal("Label Printer", fMain.Text)
        Assert.True(PumpUntil(Function() Not fSplash.Visible AndAlso fMain.Visible))
        PumpUntil(Function() fMain.Progress = "Sync Complete.")
        fMain.Close()
        Assert.True(PumpUntil(Function() fSplash.IsDisposed))
    End Sub
End Class
