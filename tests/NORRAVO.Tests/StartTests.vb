''' <summary>
''' Checks start-up and the product metadata. The splash screen opens the main window and hides
''' itself, and closing the main window disposes the splash. The About dialog shows the product
''' information, and settings keep their defaults after a save.
''' </summary>
Public Class StartTests
    Inherits TestBase

    <Fact>
    Public Sub SplashOpensMainAndClosingMainClosesSplash()
        Dim fSplash = ShowForm(Of frmSplashScreen)()
        Assert.Equal("Label Printer", fSplash.lblProduct.Text)
        ' The splash has up to six seconds to open a visible main form.
        Assert.True(PumpUntil(Function() OpenForm(Of frmMain)() IsNot Nothing, 6))
        Dim fMain = OpenForm(Of frmMain)()
        Assert.Equal("Label Printer", fMain.Text)
        Assert.True(PumpUntil(Function() Not fSplash.Visible))
        ' The result is not asserted here; the wait only lets the sync end before the form is
        ' closed.
        PumpUntil(Function() SyncEnded(fMain))
        fMain.Close()
        Assert.True(PumpUntil(Function() fSplash.IsDisposed))
    End Sub
End Class

Public Class BuildTests
    Inherits TestBase

    <Fact>
    Public Sub HelpAboutShowsProductInfoAndOKCloses()
        Using fMain = ShowForm(Of frmMain)()
            WithDialog(Of frmAbout)(Sub() fMain.tsmAbout.PerformClick(),
                                    Sub(fAbout)
                                        Assert.Equal("Label Printer", fAbout.lblProductName.Text)
                                        Assert.Equal("NORRAVO", fAbout.lblCompanyName.Text)
                                        Assert.Matches("^Version \d+\.\d+", fAbout.lblVersion.Text)
                                        Assert.Contains("NORRAVO", fAbout.lblCopyright.Text)
                                        fAbout.butOK.PerformClick()
                                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsDefaultsSurviveASave()
        ' Reset brings back the defaults, and only LabelFormat is changed, so PrintCopies and
        ' CSVPath must still read "1" and "Labels" after the save and the reload.
        My.Settings.Reset()
        My.Settings.LabelFormat = "Pallet.etl"
        My.Settings.Save()
        My.Settings.Reload()
        Assert.Equal("Pallet.etl", My.Settings.LabelFormat)
        Assert.Equal("1", My.Settings.PrintCopies)
        Assert.Equal("Labels", My.Settings.CSVPath)
    End Sub
End Class
