Partial Class SchriftkopfForm
    Inherits System.Windows.Forms.Form

    Private Labels(Felder.Length - 1) As System.Windows.Forms.Label
    Friend Werte(Felder.Length - 1) As System.Windows.Forms.TextBox
    Private WithEvents ButtonOK As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Labels / Werte: one row per title-block field
        '
        For i As Integer = 0 To Felder.Length - 1
            Me.Labels(i) = New System.Windows.Forms.Label
            Me.Labels(i).Location = New System.Drawing.Point(12, 15 + i * 26)
            Me.Labels(i).Name = "Label" & i
            Me.Labels(i).Size = New System.Drawing.Size(140, 16)
            Me.Werte(i) = New System.Windows.Forms.TextBox
            Me.Werte(i).Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Werte(i).Location = New System.Drawing.Point(158, 12 + i * 26)
            Me.Werte(i).Name = "Wert" & i
            Me.Werte(i).Size = New System.Drawing.Size(314, 20)
            Me.Werte(i).TabIndex = i
            Me.Controls.Add(Me.Labels(i))
            Me.Controls.Add(Me.Werte(i))
        Next
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(316, 20 + Felder.Length * 26)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = Felder.Length
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(397, 20 + Felder.Length * 26)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = Felder.Length + 1
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'SchriftkopfForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(484, 55 + Felder.Length * 26)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SchriftkopfForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
