<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents PanelSpecials As System.Windows.Forms.Panel
    Friend WithEvents ButtonWatchFolder As System.Windows.Forms.Button
    Friend WithEvents ButtonOriginalFolder As System.Windows.Forms.Button
    Friend WithEvents ButtonWorkingDir As System.Windows.Forms.Button
    Friend WithEvents ButtonOrdnerwahl As System.Windows.Forms.Button
    Friend WithEvents CheckBoxDefault As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInArbeit As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelFilename As System.Windows.Forms.Label
    Friend WithEvents LabelSearch As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbOrdner As System.Windows.Forms.TextBox
    Friend WithEvents tbFilename As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelSpecials = New System.Windows.Forms.Panel
        Me.ButtonWatchFolder = New System.Windows.Forms.Button
        Me.ButtonOriginalFolder = New System.Windows.Forms.Button
        Me.ButtonWorkingDir = New System.Windows.Forms.Button
        Me.ButtonOrdnerwahl = New System.Windows.Forms.Button
        Me.CheckBoxDefault = New System.Windows.Forms.CheckBox
        Me.CheckBoxInArbeit = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.LabelFilename = New System.Windows.Forms.Label
        Me.LabelSearch = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbOrdner = New System.Windows.Forms.TextBox
        Me.tbFilename = New System.Windows.Forms.TextBox
        Me.PanelSpecials.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSearch
        '
        Me.LabelSearch.Location = New System.Drawing.Point(8, 8)
        Me.LabelSearch.Name = "LabelSearch"
        Me.LabelSearch.Size = New System.Drawing.Size(488, 23)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(488, 20)
        Me.Label1.Text = "Ordner:"
        '
        'tbOrdner
        '
        Me.tbOrdner.Location = New System.Drawing.Point(8, 56)
        Me.tbOrdner.Name = "tbOrdner"
        Me.tbOrdner.Size = New System.Drawing.Size(488, 20)
        Me.tbOrdner.TabIndex = 1
        '
        'PanelSpecials
        '
        Me.PanelSpecials.Controls.Add(Me.ButtonWatchFolder)
        Me.PanelSpecials.Controls.Add(Me.ButtonOriginalFolder)
        Me.PanelSpecials.Controls.Add(Me.ButtonWorkingDir)
        Me.PanelSpecials.Controls.Add(Me.ButtonOrdnerwahl)
        Me.PanelSpecials.Location = New System.Drawing.Point(8, 82)
        Me.PanelSpecials.Name = "PanelSpecials"
        Me.PanelSpecials.Size = New System.Drawing.Size(488, 68)
        '
        'ButtonWatchFolder
        '
        Me.ButtonWatchFolder.Location = New System.Drawing.Point(0, 0)
        Me.ButtonWatchFolder.Name = "ButtonWatchFolder"
        Me.ButtonWatchFolder.Size = New System.Drawing.Size(88, 30)
        Me.ButtonWatchFolder.Text = "FastFinder Ordner"
        '
        'ButtonOriginalFolder
        '
        Me.ButtonOriginalFolder.Location = New System.Drawing.Point(264, 0)
        Me.ButtonOriginalFolder.Name = "ButtonOriginalFolder"
        Me.ButtonOriginalFolder.Size = New System.Drawing.Size(88, 30)
        Me.ButtonOriginalFolder.Text = "Original Ordner"
        '
        'ButtonWorkingDir
        '
        Me.ButtonWorkingDir.Location = New System.Drawing.Point(88, 0)
        Me.ButtonWorkingDir.Name = "ButtonWorkingDir"
        Me.ButtonWorkingDir.Size = New System.Drawing.Size(88, 30)
        Me.ButtonWorkingDir.Text = "Arbeitsordner"
        '
        'ButtonOrdnerwahl
        '
        Me.ButtonOrdnerwahl.Location = New System.Drawing.Point(176, 0)
        Me.ButtonOrdnerwahl.Name = "ButtonOrdnerwahl"
        Me.ButtonOrdnerwahl.Size = New System.Drawing.Size(88, 30)
        Me.ButtonOrdnerwahl.Text = "Ordner wählen..."
        '
        'CheckBoxDefault
        '
        Me.CheckBoxDefault.Location = New System.Drawing.Point(8, 154)
        Me.CheckBoxDefault.Name = "CheckBoxDefault"
        Me.CheckBoxDefault.Size = New System.Drawing.Size(488, 20)
        Me.CheckBoxDefault.Text = "Ordner als Standard merken"
        '
        'LabelFilename
        '
        Me.LabelFilename.Location = New System.Drawing.Point(8, 180)
        Me.LabelFilename.Name = "LabelFilename"
        Me.LabelFilename.Size = New System.Drawing.Size(488, 20)
        Me.LabelFilename.Text = "Dateiname:"
        '
        'tbFilename
        '
        Me.tbFilename.Location = New System.Drawing.Point(8, 200)
        Me.tbFilename.Name = "tbFilename"
        Me.tbFilename.Size = New System.Drawing.Size(488, 20)
        Me.tbFilename.TabIndex = 2
        '
        'CheckBoxInArbeit
        '
        Me.CheckBoxInArbeit.Location = New System.Drawing.Point(8, 390)
        Me.CheckBoxInArbeit.Name = "CheckBoxInArbeit"
        Me.CheckBoxInArbeit.Size = New System.Drawing.Size(488, 20)
        Me.CheckBoxInArbeit.Text = "Als 'In Arbeit' markieren"
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(502, 417)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(120, 23)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(376, 417)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(120, 23)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'FileForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(634, 452)
        Me.Controls.Add(Me.LabelSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbOrdner)
        Me.Controls.Add(Me.PanelSpecials)
        Me.Controls.Add(Me.CheckBoxDefault)
        Me.Controls.Add(Me.LabelFilename)
        Me.Controls.Add(Me.tbFilename)
        Me.Controls.Add(Me.CheckBoxInArbeit)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FileForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.PanelSpecials.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
