''' <summary>
''' A settings dialog that reads and writes four stored values (printer, label format, API URL, API
''' key) through properties backed by My.Settings, each setter saving at once. On load, the text
''' boxes are filled from these properties and the printer list is built from Printer.GetPrinters,
''' with the stored printer marked. OK writes the fields back and closes, while Cancel closes
''' without writing.
''' </summary>
Public Class frmSettings

    ' Properties
    Public Property PrinterName As String
        Get
            Return My.Settings.PrinterName
        End Get
        Set(ByVal value As String)
            ' Because each setter saves, btnOk's assignments write the settings file several
            ' times, and every value persists as soon as it is set.
            My.Settings.PrinterName = value
            My.Settings.Save()
        End Set
    End Property

    Public Property LabelFormat As String
        Get
            Return My.Settings.LabelFormat
        End Get
        Set(ByVal value As String)
            My.Settings.LabelFormat = value
            My.Settings.Save()
        End Set
    End Property

    Public Property ApiUrl As String
        Get
            Return My.Settings.ApiUrl
        End Get
        Set(ByVal value As String)
            My.Settings.ApiUrl = value
            My.Settings.Save()
        End Set
    End Property

    Public Property ApiKey As String
        Get
            Return My.Settings.ApiKey
        End Get
        Set(ByVal value As String)
            My.Settings.ApiKey = value
            My.Settings.Save()
        End Set
    End Property

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Copy settings to form
        txtApiUrl.Text = Me.ApiUrl
        txtApiKey.Text = Me.ApiKey
        txtLabelFormat.Text = Me.LabelFormat
        PopulatePrinters()

    End Sub

    Private Sub PopulatePrinters()

        ' Each item keeps its printer object in Tag, so btnOk reads the real printer name rather
        ' than the display text.
        For Each cPrinter As NORRAVO.Printer In Printer.GetPrinters()
            Dim item As ListViewItem = New ListViewItem(cPrinter.DisplayText)
            item.Tag = cPrinter
            lvPrinter.Items.Add(item)

            ' Select if default
            If (cPrinter.PrinterName.Equals(Me.PrinterName)) Then
                item.Selected = True
                item.ImageIndex = 1
            Else
                item.ImageIndex = 0
            End If
        Next

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        ' With no selection, the stored printer stays unchanged, while the other three settings
        ' are always overwritten from the text boxes.
        If (lvPrinter.SelectedItems.Count > 0) Then
            Dim cPrinter As NORRAVO.Printer = lvPrinter.SelectedItems(0).Tag
            Me.PrinterName = cPrinter.PrinterName
        End If

        Me.ApiUrl = txtApiUrl.Text
        Me.ApiKey = txtApiKey.Text
        Me.LabelFormat = txtLabelFormat.Text

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Description and pattern pairs, where the first entry matches both .etl and .tl files.
    ''' </summary>
    Dim m_strOpenFilter As String = "Valtatia Label Formats |*.etl;*.tl|All Files (*.*)|*.*"

    Private Sub btnLabelFormat_Click(sender As Object, e As EventArgs) Handles btnLabelFormat.Click
        Try
            Using dlgOpen As New OpenFileDialog()
                dlgOpen.Filter = m_strOpenFilter
                ' Cancelling leaves the text box untouched. The path is only stored later, when OK
                ' is pressed.
                If (dlgOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                    txtLabelFormat.Text = dlgOpen.FileName
                Else
                    Return
                End If
            End Using
        Catch ex As Exception
            ' Any exception from the dialog is shown in a message box and otherwise swallowed.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
