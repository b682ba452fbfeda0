<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewRevisionForm
    Inherits FFedge.CopyFilenameForm

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents lblRevText As System.Windows.Forms.Label
    Protected WithEvents lbRevision As System.Windows.Forms.Label
    Protected WithEvents tbRevText As System.Windows.Forms.TextBox
    Protected WithEvents tbRevision As System.Windows.Forms.TextBox
    Private WithEvents btnNextRevision As System.Windows.Forms.Button
    Private WithEvents btnGenFileName As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbRevText = New System.Windows.Forms.TextBox
        Me.lblRevText = New System.Windows.Forms.Label
        Me.tbRevision = New System.Windows.Forms.TextBox
        Me.lbRevision = New System.Windows.Forms.Label
        Me.btnNextRevision = New System.Windows.Forms.Button
        Me.btnGenFileName = New System.Windows.Forms.Button
        Me.PanelSpecials.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonAssi
        '
        Me.ButtonAssi.Text = "Assistent"
        Me.ButtonAssi.Visible = False
        '
        'ButtonWatchFolder
        '
        Me.ButtonWatchFolder.Text = "FastFinder Ordner"
        '
        'ButtonOriginalFolder
        '
        Me.ButtonOriginalFolder.Size = New System.Drawing.Size(88, 59)
        '
        'ButtonWorkingDir
        '
        Me.ButtonWorkingDir.Location = New System.Drawing.Point(88, 0)
        Me.ButtonWorkingDir.Tag = Nothing
        '
        'ButtonOrdnerwahl
        '
        Me.ButtonOrdnerwahl.Location = New System.Drawing.Point(176, 0)
        '
        'Label1
        '
        Me.Label1.Size = New System.Drawing.Size(608, 20)
        '
        'CheckBoxDefault
        '
        Me.CheckBoxDefault.Text = "Diesen Ordner als Standard merken"
        '
        'CheckBoxInArbeit
        '
        Me.CheckBoxInArbeit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(376, 416)
        '
        'tbFilename
        '
        Me.tbFilename.Size = New System.Drawing.Size(488, 20)
        '
        'tbRevText
        '
        Me.tbRevText.AcceptsReturn = True
        Me.tbRevText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevText.Location = New System.Drawing.Point(8, 325)
        Me.tbRevText.MaxLength = 255
        Me.tbRevText.Multiline = True
        Me.tbRevText.Name = "tbRevText"
        Me.tbRevText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbRevText.Size = New System.Drawing.Size(614, 60)
        Me.tbRevText.TabIndex = 33
        Me.tbRevText.Text = "TextBox1"
        '
        'lblRevText
        '
        Me.lblRevText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRevText.Location = New System.Drawing.Point(8, 300)
        Me.lblRevText.Name = "lblRevText"
        Me.lblRevText.Size = New System.Drawing.Size(616, 20)
        Me.lblRevText.TabIndex = 17
        Me.lblRevText.Text = "Beschreibung der Änderungen:"
        '
        'tbRevision
        '
        Me.tbRevision.Location = New System.Drawing.Point(8, 275)
        Me.tbRevision.Name = "tbRevision"
        Me.tbRevision.Size = New System.Drawing.Size(178, 20)
        Me.tbRevision.TabIndex = 31
        '
        'lbRevision
        '
        Me.lbRevision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbRevision.Location = New System.Drawing.Point(8, 250)
        Me.lbRevision.Name = "lbRevision"
        Me.lbRevision.Size = New System.Drawing.Size(614, 20)
        Me.lbRevision.TabIndex = 18
        Me.lbRevision.Text = "Revision:"
        Me.lbRevision.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNextRevision
        '
        Me.btnNextRevision.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNextRevision.Location = New System.Drawing.Point(502, 275)
        Me.btnNextRevision.Name = "btnNextRevision"
        Me.btnNextRevision.Size = New System.Drawing.Size(120, 23)
        Me.btnNextRevision.TabIndex = 97
        Me.btnNextRevision.Text = "nächste"
        Me.btnNextRevision.UseVisualStyleBackColor = True
        '
        'btnGenFileName
        '
        Me.btnGenFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenFileName.Location = New System.Drawing.Point(502, 223)
        Me.btnGenFileName.Name = "btnGenFileName"
        Me.btnGenFileName.Size = New System.Drawing.Size(120, 23)
        Me.btnGenFileName.TabIndex = 98
        Me.btnGenFileName.Text = "Erzeugen"
        Me.btnGenFileName.UseVisualStyleBackColor = True
        '
        'NewRevisionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(634, 452)
        Me.Controls.Add(Me.btnGenFileName)
        Me.Controls.Add(Me.btnNextRevision)
        Me.Controls.Add(Me.tbRevision)
        Me.Controls.Add(Me.lbRevision)
        Me.Controls.Add(Me.lblRevText)
        Me.Controls.Add(Me.tbRevText)
        Me.Name = "NewRevisionForm"
        Me.Controls.SetChildIndex(Me.ButtonAssi, 0)
        Me.Controls.SetChildIndex(Me.tbOrdner, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.PanelSpecials, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxDefault, 0)
        Me.Controls.SetChildIndex(Me.LabelSearch, 0)
        Me.Controls.SetChildIndex(Me.LabelFilename, 0)
        Me.Controls.SetChildIndex(Me.tbFilename, 0)
        Me.Controls.SetChildIndex(Me.ButtonOK, 0)
        Me.Controls.SetChildIndex(Me.ButtonCancel, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxInArbeit, 0)
        Me.Controls.SetChildIndex(Me.tbRevText, 0)
        Me.Controls.SetChildIndex(Me.lblRevText, 0)
        Me.Controls.SetChildIndex(Me.lbRevision, 0)
        Me.Controls.SetChildIndex(Me.tbRevision, 0)
        Me.Controls.SetChildIndex(Me.btnNextRevision, 0)
        Me.Controls.SetChildIndex(Me.btnGenFileName, 0)
        Me.PanelSpecials.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
