''' <summary>
''' Checks the Settings dialog that File &gt; Settings opens on the main form. It shows the saved
''' values, OK stores the edited fields and the chosen printer, OK with no printer keeps the saved
''' one, Cancel stores nothing, and a first start with no printer saves the default. The constructor
''' saves known values before each test, and each check reads the settings back from storage after
''' the dialog has closed.
''' </summary>
Public Class SettingsTests
    Inherits TestBase

    Public Sub New()
        My.Settings.ApiUrl = "http://localhost:1/"
        My.Settings.ApiKey = "key"
        My.Settings.LabelFormat = "/labels/box.etl"
        My.Settings.PrintCopies = "2"
        My.Settings.PrinterName = "Label2"
        ' Saving, and not just assigning, matters because WithSettings reloads from storage once
        ' the dialog has closed.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Opens File > Settings on a new frmMain and runs subDialog on the dialog, then reads back
    ''' what was saved.
    ''' </summary>
    Private Shared Sub WithSettings(subDialog As Action(Of frmSettings))
        Using fMain = ShowForm(Of frmMain)()
            ' The main form's first sync must end before the dialog is opened.
            Assert.True(PumpUntil(Function() SyncEnded(fMain)))
            WithDialog(Of frmSettings)(Sub() fMain.tsmSettings.PerformClick(), subDialog)
        End Using
        ' Reload drops the values held in memory, so the asserts see only what the dialog saved.
        My.Settings.Reload()
    End Sub

    ''' <summary>
    ''' The designer keeps the printer list private.
    ''' </summary>
    Private Shared Function PrinterList(fSettings As frmSettings) As ListView
        ' Find searches nested controls too, and Single fails the test if the name is missing or
        ' appears more than once.
        Return CType(fSettings.Controls.Find("lvPrinter", True).Single(), ListView)
    End Function

    Private Shared Sub ChangeFields(fSettings As frmSettings)
        fSettings.txtApiUrl.Text = "http://localhost:2/"
        fSettings.txtApiKey.Text = "other"
        fSettings.txtLabelFormat.Text = "/labels/pallet.etl"
        fSettings.nudPrintCopies.Value = 3
    End Sub

    <Fact>
    Public Sub SettingsShowsTheSavedValuesAndOKSavesTheFields()
        WithSettings(Sub(fSettings)
                         Assert.Equal({"http://localhost:1/", "key", "/labels/box.etl"}, {fSettings.txtApiUrl.Text, fSettings.txtApiKey.Text, fSettings.txtLabelFormat.Text})
                         Assert.Equal(2D, fSettings.nudPrintCopies.Value)
                         ' The list shows each installed printer with the default one marked, and
                         ' it preselects the saved printer.
                         Assert.Equal({"Label1 (default)", "Label2"}, PrinterList(fSettings).Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                         Assert.Equal({"Label2"}, PrinterList(fSettings).SelectedItems.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                         ChangeFields(fSettings)
                         ' Label2 is deselected first, so only Label1 is selected, and it is saved
                         ' without the "(default)" suffix.
                         PrinterList(fSettings).Items(1).Selected = False
                         PrinterList(fSettings).Items(0).Selected = True
                         fSettings.btnOk.PerformClick()
                     End Sub)
        ' The copies value 3 from the numeric box is saved as the string "3".
        Assert.Equal({"http://localhost:2/", "other", "/labels/pallet.etl", "3", "Label1"},
                     {My.Settings.ApiUrl, My.Settings.ApiKey, My.Settings.LabelFormat, My.Settings.PrintCopies, My.Settings.PrinterName})
    End Sub

    <Fact>
    Public Sub SettingsOKWithNoPrinterSelectedKeepsTheSavedPrinter()
        WithSettings(Sub(fSettings)
                         ' With no printer selected, OK must keep Label2 instead of clearing the
                         ' printer name.
                         PrinterList(fSettings).Items(1).Selected = False
                         fSettings.btnOk.PerformClick()
                     End Sub)
        Assert.Equal("Label2", My.Settings.PrinterName)
    End Sub

    <Fact>
    Public Sub SettingsCancelSavesNothing()
        Dim strPicked = Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "picked.etl")
        ' An empty file is written at the path, so the file exists when the open dialog accepts
        ' it.
        File.WriteAllText(strPicked, "")
        WithSettings(Sub(fSettings)
                         ChangeFields(fSettings)
                         PrinterList(fSettings).Items(0).Selected = True
                         ' A label file picked with the browse button shows in the label box.
                         WithDialog(Of Form)(Sub() fSettings.btnLabelFormat.PerformClick(),
                                             Sub(fOpen)
                                                 ' The file name box is the combo box with the
                                                 ' editable drop-down style, and the AcceptButton
                                                 ' confirms it as Open would.
                                                 fOpen.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strPicked
                                                 CType(fOpen.AcceptButton, Button).PerformClick()
                                             End Sub)
                         Assert.Equal(strPicked, fSettings.txtLabelFormat.Text)
                         fSettings.btnCancel.PerformClick()
                     End Sub)
        ' Every value, the picked label file included, is still what the constructor saved.
        Assert.Equal({"http://localhost:1/", "key", "/labels/box.etl", "2", "Label2"},
                     {My.Settings.ApiUrl, My.Settings.ApiKey, My.Settings.LabelFormat, My.Settings.PrintCopies, My.Settings.PrinterName})
    End Sub

    <Fact>
    Public Sub FirstStartSavesTheDefaultPrinter()
        ' An empty printer name stands for a first start.
        My.Settings.PrinterName = ""
        My.Settings.Save()
        Using fMain = ShowForm(Of frmMain)()
            Assert.True(PumpUntil(Function() SyncEnded(fMain)))
        End Using
        My.Settings.Reload()
        ' Label1 is the default printer, the one the dialog's list marks as default.
        Assert.Equal("Label1", My.Settings.PrinterName)
    End Sub
End Class
