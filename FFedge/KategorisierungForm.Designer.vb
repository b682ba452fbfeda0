Partial Class KategorisierungForm
    Inherits System.Windows.Forms.Form

    Friend Ebenen(4) As System.Windows.Forms.ComboBox
    Private Labels(4) As System.Windows.Forms.Label
    Private WithEvents ButtonOK As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Labels / Ebenen: one row per category level
        '
        For i As Integer = 0 To 4
            Me.Labels(i) = New System.Windows.Forms.Label
            Me.Labels(i).Location = New System.Drawing.Point(12, 15 + i * 28)
            Me.Labels(i).Name = "Label" & i
            Me.Labels(i).Size = New System.Drawing.Size(110, 16)
            Me.Ebenen(i) = New System.Windows.Forms.ComboBox
            Me.Ebenen(i).DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.Ebenen(i).Location = New System.Drawing.Point(128, 12 + i * 28)
            Me.Ebenen(i).Name = "Ebene" & i
            Me.Ebenen(i).Size = New System.Drawing.Size(284, 21)
            Me.Ebenen(i).TabIndex = i
            AddHandler Me.Ebenen(i).SelectedIndexChanged, AddressOf Ebene_SelectedIndexChanged
            Me.Controls.Add(Me.Labels(i))
            Me.Controls.Add(Me.Ebenen(i))
        Next
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(256, 158)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(337, 158)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'KategorisierungForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(424, 193)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KategorisierungForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
