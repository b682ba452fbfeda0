Partial Class SelRevisionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lvLinks As System.Windows.Forms.ListView
    Private WithEvents chLinkBez As System.Windows.Forms.ColumnHeader
    Private WithEvents chLinkDatei As System.Windows.Forms.ColumnHeader
    Private WithEvents chLinkNeu As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvRevisionen As System.Windows.Forms.ListView
    Private WithEvents chRev As System.Windows.Forms.ColumnHeader
    Private WithEvents chRevDatei As System.Windows.Forms.ColumnHeader
    Private WithEvents chRevZNr As System.Windows.Forms.ColumnHeader
    Private WithEvents chRevBenennung As System.Windows.Forms.ColumnHeader
    Private WithEvents ButtonDatei As System.Windows.Forms.Button
    Private WithEvents ButtonOK As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvLinks = New System.Windows.Forms.ListView
        Me.chLinkBez = New System.Windows.Forms.ColumnHeader
        Me.chLinkDatei = New System.Windows.Forms.ColumnHeader
        Me.chLinkNeu = New System.Windows.Forms.ColumnHeader
        Me.lvRevisionen = New System.Windows.Forms.ListView
        Me.chRev = New System.Windows.Forms.ColumnHeader
        Me.chRevDatei = New System.Windows.Forms.ColumnHeader
        Me.chRevZNr = New System.Windows.Forms.ColumnHeader
        Me.chRevBenennung = New System.Windows.Forms.ColumnHeader
        Me.ButtonDatei = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvLinks
        '
        Me.lvLinks.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLinks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chLinkBez, Me.chLinkDatei, Me.chLinkNeu})
        Me.lvLinks.FullRowSelect = True
        Me.lvLinks.HideSelection = False
        Me.lvLinks.Location = New System.Drawing.Point(12, 12)
        Me.lvLinks.MultiSelect = False
        Me.lvLinks.Name = "lvLinks"
        Me.lvLinks.Size = New System.Drawing.Size(610, 180)
        Me.lvLinks.TabIndex = 0
        Me.lvLinks.View = System.Windows.Forms.View.Details
        Me.chLinkBez.Width = 200
        Me.chLinkDatei.Width = 200
        Me.chLinkNeu.Width = 200
        '
        'lvRevisionen
        '
        Me.lvRevisionen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvRevisionen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chRev, Me.chRevDatei, Me.chRevZNr, Me.chRevBenennung})
        Me.lvRevisionen.FullRowSelect = True
        Me.lvRevisionen.HideSelection = False
        Me.lvRevisionen.Location = New System.Drawing.Point(12, 200)
        Me.lvRevisionen.MultiSelect = False
        Me.lvRevisionen.Name = "lvRevisionen"
        Me.lvRevisionen.Size = New System.Drawing.Size(610, 180)
        Me.lvRevisionen.TabIndex = 1
        Me.lvRevisionen.View = System.Windows.Forms.View.Details
        Me.chRev.Width = 70
        Me.chRevDatei.Width = 300
        Me.chRevZNr.Width = 110
        Me.chRevBenennung.Width = 120
        '
        'ButtonDatei
        '
        Me.ButtonDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonDatei.Location = New System.Drawing.Point(12, 390)
        Me.ButtonDatei.Name = "ButtonDatei"
        Me.ButtonDatei.Size = New System.Drawing.Size(120, 23)
        Me.ButtonDatei.TabIndex = 2
        Me.ButtonDatei.Text = "Datei wählen..."
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(466, 390)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(547, 390)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'SelRevisionsForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(634, 425)
        Me.Controls.Add(Me.lvLinks)
        Me.Controls.Add(Me.lvRevisionen)
        Me.Controls.Add(Me.ButtonDatei)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Name = "SelRevisionsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
