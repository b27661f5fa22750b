' Dialog for editing the label tool's user settings: the service address and key, the printer, the
' label file and the copy count. Each property reads and writes a My.Settings value directly, and
' every setter saves the settings at once. On load the fields are filled from these properties and
' the installed printers are listed, with the saved one selected. OK copies the fields back
' through the setters and closes; Cancel only closes. The label button puts the picked file in the
' label box, so it is stored only by OK.
Public Class frmSettings
    Public Property PrinterName As String
        Get
            Return My.Settings.PrinterName
        End Get
        Set(value As String)
            My.Settings.PrinterName = value
            My.Settings.Save()
        End Set
    End Property

    Public Property LabelFormat As String
        Get
            Return My.Settings.LabelFormat
        End Get
        Set(value As String)
            My.Settings.LabelFormat = value
            My.Settings.Save()
        End Set
    End Property

    Public Property ApiUrl As String
        Get
            Return My.Settings.ApiUrl
        End Get
        Set(value As String)
            My.Settings.ApiUrl = value
            My.Settings.Save()
        End Set
    End Property

    Public Property ApiKey As String
        Get
            Return My.Settings.ApiKey
        End Get
        Set(value As String)
            My.Settings.ApiKey = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' The setting holds the count as text: writing 3 stores "3", and reading turns it back into 3
    ''' with CInt.
    ''' </summary>
    Public Property PrintCopies As Integer
        Get
            Return CInt(My.Settings.PrintCopies)
        End Get
        Set(ByVal value As Integer)
            My.Settings.PrintCopies = CStr(value)
            My.Settings.Save()
        End Set
    End Property

    Private Sub frmSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        txtApiUrl.Text = ApiUrl
        txtApiKey.Text = ApiKey
        txtLabelFormat.Text = LabelFormat
        ' The NumericUpDown keeps its default range of 0 to 100, so a stored count outside that
        ' range makes this assignment throw.
        nudPrintCopies.Value = PrintCopies

        Call PopulatePrinters()

    End Sub

    Private Sub PopulatePrinters()
        For Each prn As Printer In Printer.GetPrinters()
            Dim lviItem As New ListViewItem(prn.DisplayText)
            lviItem.Tag = prn
            Me.lvPrinter.Items.Add(lviItem)

            ' The item matching the saved printer is selected and gets image 1 (keyed
            ' PrinterDefault); every other item gets image 0.
            If prn.PrinterName.Equals(Me.PrinterName) Then
                lviItem.Selected = True
                lviItem.ImageIndex = 1
            Else
                lviItem.ImageIndex = 0
            End If
        Next
    End Sub

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click

        ' With no item selected, the saved printer name is left as it was.
        If lvPrinter.SelectedItems.Count > 0 Then
            Dim item As ListViewItem = Me.lvPrinter.SelectedItems(0)
            Dim selPrinter As Printer = CType(item.Tag, Printer)
            Me.PrinterName = selPrinter.PrinterName
        End If

        ' Each setter saves on its own, so these four lines write the settings four more times.
        Me.ApiUrl = txtApiUrl.Text
        Me.ApiKey = txtApiKey.Text
        Me.LabelFormat = txtLabelFormat.Text
        Me.PrintCopies = Convert.ToInt32(nudPrintCopies.Value)

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Dim m_strOpenFilter as String = "Valtatia Label Formats |*.etl;*.tl|All Files (*.*)|*.*"

    Private Sub btnLabelFormat_Click(sender As System.Object, e As System.EventArgs) Handles btnLabelFormat.Click

        Try
            Using fileToOpen As New OpenFileDialog()
                fileToOpen.Filter = m_strOpenFilter
                Dim result As DialogResult = fileToOpen.ShowDialog(Me)
                If result = DialogResult.OK Then
                    Me.txtLabelFormat.Text = fileToOpen.FileName
                Else
                    ' Cancelling the file dialog leaves the text box and the saved label file
                    ' unchanged.
                    Return
                End If

            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

    End Sub

End Class
