Imports FastFinderCommons.Configuration

''' <summary>
''' Base of the file-name dialogs: the target folder (typed or from the folder buttons), the file
''' name, "mark as in work", and OK with an optional overwrite prompt.
''' </summary>
Friend Class FileForm

    ''' <summary>
    ''' The extension the dialog is for; it chooses the default folder that CheckBoxDefault
    ''' stores, the same one CopyFilenameForm reads.
    ''' </summary>
    Friend myExtension As String = ""
    Private _OriginalFolder As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Folder plus file name; a path is split at its last "\" or "/".
    ''' </summary>
    Friend Property myPathAndName() As String
        Get
            Return IO.Path.Combine(tbOrdner.Text, tbFilename.Text)
        End Get
        Set(ByVal value As String)
            Dim i As Integer = value.LastIndexOfAny({"\"c, "/"c})
            tbOrdner.Text = If(i < 0, "", value.Substring(0, i))
            tbFilename.Text = value.Substring(i + 1)
        End Set
    End Property

    Friend WriteOnly Property OriginalFolder() As String
        Set(ByVal value As String)
            _OriginalFolder = value
            ButtonOriginalFolder.Enabled = Not String.IsNullOrEmpty(value)
        End Set
    End Property

    Friend ReadOnly Property MarkAsInWork() As Boolean
        Get
            Return CheckBoxInArbeit.Checked
        End Get
    End Property

    Friend WriteOnly Property MarkAsInWorkIsVisible() As Boolean
        Set(ByVal value As Boolean)
            CheckBoxInArbeit.Visible = value
        End Set
    End Property

    Friend AskForOverwrite As Boolean = True

    Private Sub FileForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ButtonOK.Text = trans.late(193, "OK")
        ButtonCancel.Text = trans.late(192, "Abbrechen")
    End Sub

    Private Sub ButtonWatchFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonWatchFolder.Click
        tbOrdner.Text = Config.AsString(ConfigItem.PathAndNamesToWatch).Split(";"c)(0).Trim
    End Sub

    Private Sub ButtonOriginalFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOriginalFolder.Click
        tbOrdner.Text = _OriginalFolder
    End Sub

    Private Sub ButtonWorkingDir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonWorkingDir.Click
        tbOrdner.Text = Environment.CurrentDirectory
    End Sub

    Private Sub ButtonOrdnerwahl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOrdnerwahl.Click
        Using d As New FolderBrowserDialog
            d.SelectedPath = tbOrdner.Text
            If d.ShowDialog(Me) = DialogResult.OK Then tbOrdner.Text = d.SelectedPath
        End Using
    End Sub

    ''' <summary>
    ''' With AskForOverwrite an existing target needs a Yes; the remembered folder goes to the
    ''' default-folder setting of the extension.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        If tbFilename.Text.Trim.Length = 0 Then Return
        If AskForOverwrite AndAlso IO.File.Exists(myPathAndName) AndAlso _
            MsgBox(String.Format(trans.late(1022, "{0} existiert bereits. Überschreiben?"), myPathAndName), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Text) <> MsgBoxResult.Yes Then Return
        If CheckBoxDefault.Checked Then
            Select Case If(myExtension.Length > 0, myExtension, IO.Path.GetExtension(tbFilename.Text)).ToLower
                Case ".dft" : Config.AsString(ConfigItem.cfg59) = tbOrdner.Text
                Case ".asm", ".pwd" : Config.AsString(ConfigItem.cfg61) = tbOrdner.Text
                Case Else : Config.AsString(ConfigItem.cfg60) = tbOrdner.Text
            End Select
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
