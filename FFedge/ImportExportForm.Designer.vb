Partial Class ImportExportForm
    Inherits System.Windows.Forms.Form

    Private WithEvents lblDatei As System.Windows.Forms.Label
    Private WithEvents ButtonExport As System.Windows.Forms.Button
    Private WithEvents ButtonImport As System.Windows.Forms.Button
    Private WithEvents ButtonClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDatei = New System.Windows.Forms.Label
        Me.ButtonExport = New System.Windows.Forms.Button
        Me.ButtonImport = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDatei
        '
        Me.lblDatei.AutoEllipsis = True
        Me.lblDatei.Location = New System.Drawing.Point(12, 12)
        Me.lblDatei.Name = "lblDatei"
        Me.lblDatei.Size = New System.Drawing.Size(400, 32)
        '
        'ButtonExport
        '
        Me.ButtonExport.Location = New System.Drawing.Point(12, 52)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(120, 23)
        Me.ButtonExport.TabIndex = 0
        Me.ButtonExport.Text = "Exportieren..."
        '
        'ButtonImport
        '
        Me.ButtonImport.Location = New System.Drawing.Point(138, 52)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(120, 23)
        Me.ButtonImport.TabIndex = 1
        Me.ButtonImport.Text = "Importieren..."
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(332, 52)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(80, 23)
        Me.ButtonClose.TabIndex = 2
        Me.ButtonClose.Text = "Schließen"
        '
        'ImportExportForm
        '
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(424, 87)
        Me.Controls.Add(Me.lblDatei)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.ButtonImport)
        Me.Controls.Add(Me.ButtonClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportExportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
