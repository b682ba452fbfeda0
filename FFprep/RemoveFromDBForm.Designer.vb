<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RemoveFromDBForm
    Inherits FFprep.WizardForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private WithEvents ButtonAddFile As System.Windows.Forms.Button
    Private WithEvents ButtonAddDB As System.Windows.Forms.Button
    Private WithEvents rbSelectedFiles As System.Windows.Forms.RadioButton
    Private WithEvents rbPurifyDB As System.Windows.Forms.RadioButton
    Private WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Private WithEvents MI_SelectFiles As System.Windows.Forms.MenuItem
    Private WithEvents MI_SelectSubfolders As System.Windows.Forms.MenuItem
    Private WithEvents MI_SelectFolder As System.Windows.Forms.MenuItem
    Friend WithEvents PanelSelectedFiles As System.Windows.Forms.Panel
    Private WithEvents LabelSelectedFilesCount As System.Windows.Forms.Label
    Private WithEvents lblXDateien As System.Windows.Forms.Label
    Private WithEvents btnShowSelectedFiles As System.Windows.Forms.Button
    Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents PageSelectFiles As System.Windows.Forms.TabPage
    Private WithEvents PageProgress As System.Windows.Forms.TabPage
    Private WithEvents LabelFilename As FFprep.ExtendedLabel
    Private WithEvents PageSuccess As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonRetryErrors As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ButtonSeeErrors As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelFailedFiles As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LabelSuccessFiles As System.Windows.Forms.Label
    Private WithEvents rbCleanDB As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RemoveFromDBForm))
        Me.PageSelectFiles = New System.Windows.Forms.TabPage
        Me.rbCleanDB = New System.Windows.Forms.RadioButton
        Me.PanelSelectedFiles = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnShowSelectedFiles = New System.Windows.Forms.Button
        Me.lblXDateien = New System.Windows.Forms.Label
        Me.LabelSelectedFilesCount = New System.Windows.Forms.Label
        Me.ButtonAddDB = New System.Windows.Forms.Button
        Me.ButtonAddFile = New System.Windows.Forms.Button
        Me.rbSelectedFiles = New System.Windows.Forms.RadioButton
        Me.rbPurifyDB = New System.Windows.Forms.RadioButton
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MI_SelectFiles = New System.Windows.Forms.MenuItem
        Me.MI_SelectFolder = New System.Windows.Forms.MenuItem
        Me.MI_SelectSubfolders = New System.Windows.Forms.MenuItem
        Me.PageProgress = New System.Windows.Forms.TabPage
        Me.LabelFilename = New FFprep.ExtendedLabel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PageSuccess = New System.Windows.Forms.TabPage
        Me.ButtonRetryErrors = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.ButtonSeeErrors = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.LabelFailedFiles = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.LabelSuccessFiles = New System.Windows.Forms.Label
        Me.PanelPages.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.PagesControl.SuspendLayout()
        Me.PageSelectFiles.SuspendLayout()
        Me.PanelSelectedFiles.SuspendLayout()
        Me.PageProgress.SuspendLayout()
        Me.PageSuccess.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelPages
        '
        Me.PanelPages.Size = New System.Drawing.Size(442, 234)
        '
        'PanelContent
        '
        Me.PanelContent.Size = New System.Drawing.Size(442, 294)
        '
        'PagesControl
        '
        Me.PagesControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PagesControl.Controls.Add(Me.PageSelectFiles)
        Me.PagesControl.Controls.Add(Me.PageProgress)
        Me.PagesControl.Controls.Add(Me.PageSuccess)
        Me.PagesControl.Size = New System.Drawing.Size(442, 234)
        '
        'PanelHeader
        '
        Me.PanelHeader.Size = New System.Drawing.Size(442, 60)
        '
        'PageSelectFiles
        '
        Me.PageSelectFiles.Controls.Add(Me.rbCleanDB)
        Me.PageSelectFiles.Controls.Add(Me.PanelSelectedFiles)
        Me.PageSelectFiles.Controls.Add(Me.ButtonAddDB)
        Me.PageSelectFiles.Controls.Add(Me.ButtonAddFile)
        Me.PageSelectFiles.Controls.Add(Me.rbSelectedFiles)
        Me.PageSelectFiles.Controls.Add(Me.rbPurifyDB)
        Me.PageSelectFiles.Location = New System.Drawing.Point(4, 22)
        Me.PageSelectFiles.Name = "PageSelectFiles"
        Me.PageSelectFiles.Size = New System.Drawing.Size(434, 208)
        Me.PageSelectFiles.TabIndex = 0
        Me.PageSelectFiles.Text = "Dokumente auswählen"
        Me.PageSelectFiles.ToolTipText = "Welche Dokumente sollen entfernt werden?"
        '
        'rbCleanDB
        '
        Me.rbCleanDB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCleanDB.Location = New System.Drawing.Point(24, 40)
        Me.rbCleanDB.Name = "rbCleanDB"
        Me.rbCleanDB.Size = New System.Drawing.Size(328, 24)
        Me.rbCleanDB.TabIndex = 1
        Me.rbCleanDB.Text = "Alle Dokumente aus der Datenbank entfernen"
        '
        'PanelSelectedFiles
        '
        Me.PanelSelectedFiles.Controls.Add(Me.Label4)
        Me.PanelSelectedFiles.Controls.Add(Me.btnShowSelectedFiles)
        Me.PanelSelectedFiles.Controls.Add(Me.lblXDateien)
        Me.PanelSelectedFiles.Controls.Add(Me.LabelSelectedFilesCount)
        Me.PanelSelectedFiles.Location = New System.Drawing.Point(72, 136)
        Me.PanelSelectedFiles.Name = "PanelSelectedFiles"
        Me.PanelSelectedFiles.Size = New System.Drawing.Size(344, 56)
        Me.PanelSelectedFiles.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(144, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(192, 23)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Hier können Sie auch einzelne Dateien aus der Auswahl entfernen."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnShowSelectedFiles
        '
        Me.btnShowSelectedFiles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShowSelectedFiles.Location = New System.Drawing.Point(48, 21)
        Me.btnShowSelectedFiles.Name = "btnShowSelectedFiles"
        Me.btnShowSelectedFiles.Size = New System.Drawing.Size(88, 23)
        Me.btnShowSelectedFiles.TabIndex = 6
        Me.btnShowSelectedFiles.Text = "Anzeigen..."
        '
        'lblXDateien
        '
        Me.lblXDateien.Location = New System.Drawing.Point(48, 0)
        Me.lblXDateien.Name = "lblXDateien"
        Me.lblXDateien.Size = New System.Drawing.Size(112, 16)
        Me.lblXDateien.TabIndex = 1
        Me.lblXDateien.Text = "Dateien ausgewählt"
        '
        'LabelSelectedFilesCount
        '
        Me.LabelSelectedFilesCount.Location = New System.Drawing.Point(0, 0)
        Me.LabelSelectedFilesCount.Name = "LabelSelectedFilesCount"
        Me.LabelSelectedFilesCount.Size = New System.Drawing.Size(48, 16)
        Me.LabelSelectedFilesCount.TabIndex = 0
        Me.LabelSelectedFilesCount.Text = "0"
        Me.LabelSelectedFilesCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ButtonAddDB
        '
        Me.ButtonAddDB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonAddDB.Location = New System.Drawing.Point(192, 107)
        Me.ButtonAddDB.Name = "ButtonAddDB"
        Me.ButtonAddDB.Size = New System.Drawing.Size(224, 23)
        Me.ButtonAddDB.TabIndex = 5
        Me.ButtonAddDB.Text = "Dateien in Datenbank auswählen..."
        Me.ButtonAddDB.Visible = False
        '
        'ButtonAddFile
        '
        Me.ButtonAddFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonAddFile.Location = New System.Drawing.Point(72, 96)
        Me.ButtonAddFile.Name = "ButtonAddFile"
        Me.ButtonAddFile.Size = New System.Drawing.Size(224, 23)
        Me.ButtonAddFile.TabIndex = 4
        Me.ButtonAddFile.Text = "Dateien im Verzeichnis auswählen..."
        '
        'rbSelectedFiles
        '
        Me.rbSelectedFiles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSelectedFiles.Location = New System.Drawing.Point(24, 64)
        Me.rbSelectedFiles.Name = "rbSelectedFiles"
        Me.rbSelectedFiles.Size = New System.Drawing.Size(328, 24)
        Me.rbSelectedFiles.TabIndex = 2
        Me.rbSelectedFiles.Text = "Zu entfernende Dokumente auswählen"
        '
        'rbPurifyDB
        '
        Me.rbPurifyDB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbPurifyDB.Location = New System.Drawing.Point(24, 8)
        Me.rbPurifyDB.Name = "rbPurifyDB"
        Me.rbPurifyDB.Size = New System.Drawing.Size(400, 32)
        Me.rbPurifyDB.TabIndex = 0
        Me.rbPurifyDB.Text = "Im Verzeichnis gelöschte Dokumente aus der Datenbank entfernen (Datenbank bereinigen)."
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MI_SelectFiles, Me.MI_SelectFolder, Me.MI_SelectSubfolders})
        '
        'MI_SelectFiles
        '
        Me.MI_SelectFiles.Index = 0
        Me.MI_SelectFiles.Text = "Einzelne Dateien..."
        '
        'MI_SelectFolder
        '
        Me.MI_SelectFolder.Index = 1
        Me.MI_SelectFolder.Text = "Alle Dateien in Ordner..."
        '
        'MI_SelectSubfolders
        '
        Me.MI_SelectSubfolders.Index = 2
        Me.MI_SelectSubfolders.Text = "Alle Dateien in Ordner und Unterordner..."
        '
        'PageProgress
        '
        Me.PageProgress.Controls.Add(Me.LabelFilename)
        Me.PageProgress.Controls.Add(Me.ProgressBar1)
        Me.PageProgress.Location = New System.Drawing.Point(4, 22)
        Me.PageProgress.Name = "PageProgress"
        Me.PageProgress.Size = New System.Drawing.Size(434, 208)
        Me.PageProgress.TabIndex = 1
        Me.PageProgress.Text = "Dokumente entfernen"
        Me.PageProgress.ToolTipText = "Dokumente werden entfernt..."
        '
        'LabelFilename
        '
        Me.LabelFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFilename.LineLimit = False
        Me.LabelFilename.Location = New System.Drawing.Point(24, 24)
        Me.LabelFilename.Name = "LabelFilename"
        Me.LabelFilename.NoClip = False
        Me.LabelFilename.NoWrap = True
        Me.LabelFilename.Size = New System.Drawing.Size(298, 16)
        Me.LabelFilename.TabIndex = 1
        Me.LabelFilename.Text = "ExtendedLabel1"
        Me.LabelFilename.Trimming = System.Drawing.StringTrimming.EllipsisPath
        Me.LabelFilename.Vertical = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(24, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(298, 16)
        Me.ProgressBar1.TabIndex = 0
        '
        'PageSuccess
        '
        Me.PageSuccess.Controls.Add(Me.ButtonRetryErrors)
        Me.PageSuccess.Controls.Add(Me.Label16)
        Me.PageSuccess.Controls.Add(Me.ButtonSeeErrors)
        Me.PageSuccess.Controls.Add(Me.Label11)
        Me.PageSuccess.Controls.Add(Me.LabelFailedFiles)
        Me.PageSuccess.Controls.Add(Me.Label14)
        Me.PageSuccess.Controls.Add(Me.LabelSuccessFiles)
        Me.PageSuccess.Location = New System.Drawing.Point(4, 22)
        Me.PageSuccess.Name = "PageSuccess"
        Me.PageSuccess.Size = New System.Drawing.Size(434, 208)
        Me.PageSuccess.TabIndex = 2
        Me.PageSuccess.Text = "Fertig"
        Me.PageSuccess.ToolTipText = "Der Vorgang ist abgeschlossen."
        '
        'ButtonRetryErrors
        '
        Me.ButtonRetryErrors.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonRetryErrors.Location = New System.Drawing.Point(72, 144)
        Me.ButtonRetryErrors.Name = "ButtonRetryErrors"
        Me.ButtonRetryErrors.Size = New System.Drawing.Size(240, 23)
        Me.ButtonRetryErrors.TabIndex = 24
        Me.ButtonRetryErrors.Text = "Fehlgeschlagene Dateien erneut versuchen"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(72, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(352, 48)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = resources.GetString("Label16.Text")
        '
        'ButtonSeeErrors
        '
        Me.ButtonSeeErrors.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonSeeErrors.Location = New System.Drawing.Point(72, 56)
        Me.ButtonSeeErrors.Name = "ButtonSeeErrors"
        Me.ButtonSeeErrors.Size = New System.Drawing.Size(136, 23)
        Me.ButtonSeeErrors.TabIndex = 22
        Me.ButtonSeeErrors.Text = "Fehlergründe ansehen"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(72, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(248, 16)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Dateien konnten nicht entfernt werden"
        '
        'LabelFailedFiles
        '
        Me.LabelFailedFiles.Location = New System.Drawing.Point(8, 32)
        Me.LabelFailedFiles.Name = "LabelFailedFiles"
        Me.LabelFailedFiles.Size = New System.Drawing.Size(64, 16)
        Me.LabelFailedFiles.TabIndex = 20
        Me.LabelFailedFiles.Text = "Label8"
        Me.LabelFailedFiles.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(72, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(192, 16)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Dateien erfolgreich entfernt"
        '
        'LabelSuccessFiles
        '
        Me.LabelSuccessFiles.Location = New System.Drawing.Point(8, 8)
        Me.LabelSuccessFiles.Name = "LabelSuccessFiles"
        Me.LabelSuccessFiles.Size = New System.Drawing.Size(64, 16)
        Me.LabelSuccessFiles.TabIndex = 18
        Me.LabelSuccessFiles.Text = "Label8"
        Me.LabelSuccessFiles.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RemoveFromDBForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(442, 334)
        Me.FirstPage = Me.PageSelectFiles
        Me.LastPage = Me.PageSuccess
        Me.Name = "RemoveFromDBForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dokumente aus der Datenbank entfernen"
        Me.PanelPages.ResumeLayout(False)
        Me.PanelContent.ResumeLayout(False)
        Me.PagesControl.ResumeLayout(False)
        Me.PageSelectFiles.ResumeLayout(False)
        Me.PanelSelectedFiles.ResumeLayout(False)
        Me.PageProgress.ResumeLayout(False)
        Me.PageSuccess.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
