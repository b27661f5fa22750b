<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.gbRestApi = New System.Windows.Forms.GroupBox()
        Me.txtApiKey = New System.Windows.Forms.TextBox()
        Me.lblApiKeyLabel = New System.Windows.Forms.Label()
        Me.txtApiUrl = New System.Windows.Forms.TextBox()
        Me.lblApiUrlLabel = New System.Windows.Forms.Label()
        Me.gbPrinterOptions = New System.Windows.Forms.GroupBox()
        Me.lvPrinter = New System.Windows.Forms.ListView()
        Me.ilPrinterImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tcPanel = New System.Windows.Forms.TabControl()
        Me.tpGeneral = New System.Windows.Forms.TabPage()
        Me.gbLabelFormat = New System.Windows.Forms.GroupBox()
        Me.btnLabelFormat = New System.Windows.Forms.Button()
        Me.lblLabelFormatLabel = New System.Windows.Forms.Label()
        Me.txtLabelFormat = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.gbRestApi.SuspendLayout()
        Me.gbPrinterOptions.SuspendLayout()
        Me.tcPanel.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.gbLabelFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbRestApi
        '
        Me.gbRestApi.Controls.Add(Me.txtApiKey)
        Me.gbRestApi.Controls.Add(Me.lblApiKeyLabel)
        Me.gbRestApi.Controls.Add(Me.txtApiUrl)
        Me.gbRestApi.Controls.Add(Me.lblApiUrlLabel)
        Me.gbRestApi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbRestApi.Location = New System.Drawing.Point(6, 6)
        Me.gbRestApi.Name = "gbRestApi"
        Me.gbRestApi.Size = New System.Drawing.Size(465, 84)
        Me.gbRestApi.TabIndex = 0
        Me.gbRestApi.TabStop = False
        Me.gbRestApi.Text = "Rest Api"
        '
        'txtApiKey
        '
        Me.txtApiKey.Location = New System.Drawing.Point(91, 51)
        Me.txtApiKey.Name = "txtApiKey"
        Me.txtApiKey.Size = New System.Drawing.Size(368, 21)
        Me.txtApiKey.TabIndex = 3
        '
        'lblApiKeyLabel
        '
        Me.lblApiKeyLabel.AutoSize = True
        Me.lblApiKeyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApiKeyLabel.Location = New System.Drawing.Point(6, 54)
        Me.lblApiKeyLabel.Name = "lblApiKeyLabel"
        Me.lblApiKeyLabel.Size = New System.Drawing.Size(71, 13)
        Me.lblApiKeyLabel.TabIndex = 2
        Me.lblApiKeyLabel.Text = "Rest Api Key:"
        '
        'txtApiUrl
        '
        Me.txtApiUrl.Location = New System.Drawing.Point(91, 22)
        Me.txtApiUrl.Name = "txtApiUrl"
        Me.txtApiUrl.Size = New System.Drawing.Size(368, 21)
        Me.txtApiUrl.TabIndex = 1
        '
        'lblApiUrlLabel
        '
        Me.lblApiUrlLabel.AutoSize = True
        Me.lblApiUrlLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApiUrlLabel.Location = New System.Drawing.Point(6, 25)
        Me.lblApiUrlLabel.Name = "lblApiUrlLabel"
        Me.lblApiUrlLabel.Size = New System.Drawing.Size(66, 13)
        Me.lblApiUrlLabel.TabIndex = 0
        Me.lblApiUrlLabel.Text = "Rest Api Url:"
        '
        'gbPrinterOptions
        '
        Me.gbPrinterOptions.BackColor = System.Drawing.Color.Transparent
        Me.gbPrinterOptions.Controls.Add(Me.lvPrinter)
        Me.gbPrinterOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPrinterOptions.Location = New System.Drawing.Point(6, 96)
        Me.gbPrinterOptions.Name = "gbPrinterOptions"
        Me.gbPrinterOptions.Size = New System.Drawing.Size(465, 150)
        Me.gbPrinterOptions.TabIndex = 1
        Me.gbPrinterOptions.TabStop = False
        Me.gbPrinterOptions.Text = "Select Printer"
        '
        'lvPrinter
        '
        Me.lvPrinter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPrinter.BackColor = System.Drawing.SystemColors.Window
        Me.lvPrinter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvPrinter.HideSelection = False
        Me.lvPrinter.Location = New System.Drawing.Point(6, 20)
        Me.lvPrinter.MultiSelect = False
        Me.lvPrinter.Name = "lvPrinter"
        Me.lvPrinter.Size = New System.Drawing.Size(453, 124)
        Me.lvPrinter.SmallImageList = Me.ilPrinterImages
        Me.lvPrinter.TabIndex = 1
        Me.lvPrinter.UseCompatibleStateImageBehavior = False
        Me.lvPrinter.View = System.Windows.Forms.View.List
        '
        'ilPrinterImages
        '
        Me.ilPrinterImages.ImageStream = CType(resources.GetObject("ilPrinterImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilPrinterImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ilPrinterImages.Images.SetKeyName(0, "Printer")
        Me.ilPrinterImages.Images.SetKeyName(1, "PrinterDefault")
        '
        'tcPanel
        '
        Me.tcPanel.Controls.Add(Me.tpGeneral)
        Me.tcPanel.Location = New System.Drawing.Point(12, 12)
        Me.tcPanel.Name = "tcPanel"
        Me.tcPanel.SelectedIndex = 0
        Me.tcPanel.Size = New System.Drawing.Size(488, 336)
        Me.tcPanel.TabIndex = 2
        '
        'tpGeneral
        '
        Me.tpGeneral.BackColor = System.Drawing.Color.Transparent
        Me.tpGeneral.Controls.Add(Me.gbLabelFormat)
        Me.tpGeneral.Controls.Add(Me.gbRestApi)
        Me.tpGeneral.Controls.Add(Me.gbPrinterOptions)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeneral.Size = New System.Drawing.Size(480, 310)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "General"
        '
        'gbLabelFormat
        '
        Me.gbLabelFormat.Controls.Add(Me.btnLabelFormat)
        Me.gbLabelFormat.Controls.Add(Me.lblLabelFormatLabel)
        Me.gbLabelFormat.Controls.Add(Me.txtLabelFormat)
        Me.gbLabelFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLabelFormat.Location = New System.Drawing.Point(6, 252)
        Me.gbLabelFormat.Name = "gbLabelFormat"
        Me.gbLabelFormat.Size = New System.Drawing.Size(465, 53)
        Me.gbLabelFormat.TabIndex = 2
        Me.gbLabelFormat.TabStop = False
        Me.gbLabelFormat.Text = "Label Format"
        '
        'btnLabelFormat
        '
        Me.btnLabelFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLabelFormat.Location = New System.Drawing.Point(423, 19)
        Me.btnLabelFormat.Name = "btnLabelFormat"
        Me.btnLabelFormat.Size = New System.Drawing.Size(36, 20)
        Me.btnLabelFormat.TabIndex = 2
        Me.btnLabelFormat.Text = "..."
        Me.btnLabelFormat.UseVisualStyleBackColor = True
        '
        'lblLabelFormatLabel
        '
        Me.lblLabelFormatLabel.AutoSize = True
        Me.lblLabelFormatLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelFormatLabel.Location = New System.Drawing.Point(6, 22)
        Me.lblLabelFormatLabel.Name = "lblLabelFormatLabel"
        Me.lblLabelFormatLabel.Size = New System.Drawing.Size(36, 13)
        Me.lblLabelFormatLabel.TabIndex = 1
        Me.lblLabelFormatLabel.Text = "Label:"
        '
        'txtLabelFormat
        '
        Me.txtLabelFormat.Enabled = False
        Me.txtLabelFormat.Location = New System.Drawing.Point(91, 19)
        Me.txtLabelFormat.Name = "txtLabelFormat"
        Me.txtLabelFormat.Size = New System.Drawing.Size(326, 20)
        Me.txtLabelFormat.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(426, 363)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(345, 363)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 398)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tcPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.gbRestApi.ResumeLayout(False)
        Me.gbRestApi.PerformLayout()
        Me.gbPrinterOptions.ResumeLayout(False)
        Me.tcPanel.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.gbLabelFormat.ResumeLayout(False)
        Me.gbLabelFormat.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
