Partial Class E_Mail
    Inherits System.Windows.Forms.Form

    Private WithEvents lblAn As System.Windows.Forms.Label
    Private WithEvents lblBetreff As System.Windows.Forms.Label
    Friend WithEvents tbAn As System.Windows.Forms.TextBox
    Friend WithEvents tbBetreff As System.Windows.Forms.TextBox
    Friend WithEvents tbText As System.Windows.Forms.TextBox
    Private WithEvents ButtonSenden As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblAn = New System.Windows.Forms.Label
        Me.lblBetreff = New System.Windows.Forms.Label
        Me.tbAn = New System.Windows.Forms.TextBox
        Me.tbBetreff = New System.Windows.Forms.TextBox
        Me.tbText = New System.Windows.Forms.TextBox
        Me.ButtonSenden = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblAn
        '
        Me.lblAn.Location = New System.Drawing.Point(12, 15)
        Me.lblAn.Name = "lblAn"
        Me.lblAn.Size = New System.Drawing.Size(70, 16)
        Me.lblAn.Text = "An:"
        '
        'lblBetreff
        '
        Me.lblBetreff.Location = New System.Drawing.Point(12, 41)
        Me.lblBetreff.Name = "lblBetreff"
        Me.lblBetreff.Size = New System.Drawing.Size(70, 16)
        Me.lblBetreff.Text = "Betreff:"
        '
        'tbAn
        '
        Me.tbAn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbAn.Location = New System.Drawing.Point(88, 12)
        Me.tbAn.Name = "tbAn"
        Me.tbAn.Size = New System.Drawing.Size(384, 20)
        Me.tbAn.TabIndex = 0
        '
        'tbBetreff
        '
        Me.tbBetreff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBetreff.Location = New System.Drawing.Point(88, 38)
        Me.tbBetreff.Name = "tbBetreff"
        Me.tbBetreff.Size = New System.Drawing.Size(384, 20)
        Me.tbBetreff.TabIndex = 1
        '
        'tbText
        '
        Me.tbText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbText.Location = New System.Drawing.Point(12, 66)
        Me.tbText.Multiline = True
        Me.tbText.Name = "tbText"
        Me.tbText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbText.Size = New System.Drawing.Size(460, 190)
        Me.tbText.TabIndex = 2
        '
        'ButtonSenden
        '
        Me.ButtonSenden.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSenden.Location = New System.Drawing.Point(316, 266)
        Me.ButtonSenden.Name = "ButtonSenden"
        Me.ButtonSenden.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSenden.TabIndex = 3
        Me.ButtonSenden.Text = "Senden"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(397, 266)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'E_Mail
        '
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(484, 301)
        Me.Controls.Add(Me.lblAn)
        Me.Controls.Add(Me.lblBetreff)
        Me.Controls.Add(Me.tbAn)
        Me.Controls.Add(Me.tbBetreff)
        Me.Controls.Add(Me.tbText)
        Me.Controls.Add(Me.ButtonSenden)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Name = "E_Mail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
