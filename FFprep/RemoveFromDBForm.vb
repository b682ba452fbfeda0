' A wizard that builds a list of document paths and deletes their rows from the document table.
' The paths are gathered in SelectedFiles, which is filled by file or folder dialogs, by a
' database query for paths whose files are gone, or by a query for every stored path.
' SelectedFilesChanged turns that list into the count label and the Next button. DoRemoveFiles
' walks the list and calls RemoveFile for each path, which deletes by path pattern and then by
' checksum. The failures and the success count are kept for the success page. Execute has to
' supply the DLM and configuration before the base wizard runs, and the selection is cleared when
' it returns.
Imports System.Windows.Forms

Imports System.IO
Imports System.Data.SqlClient

Public Class RemoveFromDBForm
    Inherits FFprep.WizardForm

    ''' <summary>
    ''' Supplies firstWatchFolder, the starting folder for the file and folder dialogs and for the
    ''' errors dialog.
    ''' </summary>
    Private Config As FastFinderCommons.Configuration.ConfigClass
    Private trans As FastFinderCommons.Configuration.TranslationClass
    ''' <summary>
    ''' Runs every query and delete against the document table; it is only set in Execute.
    ''' </summary>
    Private _dlm As FastFinderCommons.DLM

    ''' <summary>
    ''' Full paths as plain strings; AddToSelection never filters duplicates, so a path added twice
    ''' is deleted twice. The second attempt finds no row by path and falls through to RemoveFile's
    ''' checksum branch.
    ''' </summary>
    Private SelectedFiles As New ArrayList
    ''' <summary>
    ''' Timestamp used by SelectedFilesChanged to limit unforced label repaints to about one per
    ''' second.
    ''' </summary>
    Private LastSelectedFilesUpdate As Date

    ''' <summary>
    ''' FileError entries from the latest DoRemoveFiles run; cleared at the start of each run and
    ''' shown on the success page.
    ''' </summary>
    Private ErrorsList As New ArrayList
    Private SuccessCount As Integer

    Public Sub New()
        InitializeComponent()
        AddHandler PageActive, AddressOf RemoveFromDBForm_PageActive
        AddHandler ButtonRetryErrors.Click, AddressOf ButtonRetryErrors_Click
    End Sub

    ''' <summary>
    ''' trans must be set before SetCaptions, which reads it. The Finally empties the selection even
    ''' when the base wizard throws, so the next Execute starts with no files.
    ''' </summary>
    Public Sub Execute(ByVal pdlm As FastFinderCommons.DLM, ByVal Config As FastFinderCommons.Configuration.ConfigClass)
        trans = FFPrepMain.trans
        SetCaptions()
        Me.Config = Config
        _dlm = pdlm

        Try
            MyBase.Execute(trans)
        Finally
            SelectedFiles.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Every caption comes from trans.late with a numeric key and German fallback text.
    ''' </summary>
    Private Sub SetCaptions()
        PageSelectFiles.ToolTipText = trans.late(642, "Welche Dokumente sollen entfernt werden?")
        PageSelectFiles.Text = trans.late(641, "Dokumente auswählen")
        Label4.Text = trans.late(643, "Hier können Sie auch einzelne Dateien aus der Auswahl entfernen.")
        btnShowSelectedFiles.Text = trans.late(644, "Anzeigen...")
        lblXDateien.Text = trans.late(567, "Dateien ausgewählt")
        ButtonAddDB.Text = trans.late(646, "Dateien in Datenbank auswählen...")
        ButtonAddFile.Text = trans.late(647, "Dateien im Verzeichnis auswählen...")
        rbSelectedFiles.Text = trans.late(648, "Zu entfernende Dokumente auswählen")
        rbPurifyDB.Text = trans.late(649, "Im Verzeichnis gelöschte Dokumente aus der Datenbank entfernen (Datenbank bereinigen).")
        MI_SelectFiles.Text = trans.late(650, "Einzelne Dateien...")
        MI_SelectFolder.Text = trans.late(651, "Alle Dateien in Ordner...")
        MI_SelectSubfolders.Text = trans.late(652, "Alle Dateien in Ordner und Unterordner...")

        PageProgress.Text = trans.late(653, "Dokumente entfernen")
        PageProgress.ToolTipText = trans.late(654, "Dokumente werden entfernt...")

        PageSuccess.Text = trans.late(581, "Fertig")
        PageSuccess.ToolTipText = trans.late(656, "Der Vorgang ist abgeschlossen.")
        ButtonRetryErrors.Text = trans.late(657, "Fehlgeschlagene Dateien erneut versuchen")
        Label16.Text = trans.late(658, "Unter 'Fehlergründe ansehen' können Sie auch einzelne fehlgeschlagene Dateien verwerfen. ") & _
        trans.late(659, "Wenn Sie die Fehlerursachen beheben konnten, können Sie erneut versuchen diese Dateien aus der Datenbank zu entfernen.")
        ButtonSeeErrors.Text = trans.late(660, "Fehlergründe ansehen")
        Label11.Text = trans.late(661, "Dateien konnten nicht entfernt werden")
        Label14.Text = trans.late(662, "Dateien erfolgreich entfernt")

        rbCleanDB.Text = trans.late(663, "Alle Dokumente aus der Datenbank entfernen")

        Text = trans.late(664, "Dokumente aus der Datenbank entfernen")
    End Sub

    Private Sub AddToSelection(ByVal Filename As String)
        SelectedFiles.Add(Filename)
    End Sub

    ''' <summary>
    ''' Label text is always updated, but the panel is only repainted when it is first shown or
    ''' ForceUpdate is set. Otherwise, if LastSelectedFilesUpdate is t, a call at t+0.4s skips the
    ''' explicit Refresh, while a call at t+1.2s repaints and moves the mark to now. With zero files
    ''' Next is disabled and the panel hidden.
    ''' </summary>
    Private Sub SelectedFilesChanged(Optional ByVal ForceUpdate As Boolean = False)
        LabelSelectedFilesCount.Text = "" & SelectedFiles.Count
        If SelectedFiles.Count > 0 Then
            CanGoNext = True
            If Not PanelSelectedFiles.Visible OrElse ForceUpdate = True Then
                PanelSelectedFiles.Visible = True
                PanelSelectedFiles.Refresh()
            ElseIf LastSelectedFilesUpdate < Now.AddSeconds(-1) Then
                LabelSelectedFilesCount.Refresh()
                LastSelectedFilesUpdate = Now
            End If
        Else
            CanGoNext = False
            PanelSelectedFiles.Visible = False
        End If
    End Sub

    Private Sub ButtonAddFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAddFile.Click
        ' Opens the menu directly under the button, offset by the button's height.
        ContextMenu1.Show(ButtonAddFile, New Point(0, ButtonAddFile.Height))
    End Sub

    Private Sub ButtonAddDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddDB.Click
        rbSelectedFiles.Checked = True
    End Sub

    ''' <summary>
    ''' Uses the dialog shared through FFPrepMain; InitialDirectory is only seeded while empty, so a
    ''' directory already set is kept.
    ''' </summary>
    Private Sub MI_SelectFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_SelectFiles.Click
        With FFPrepMain.OpenSolidEdgeFiles
            If .InitialDirectory.Length = 0 Then .InitialDirectory = Config.firstWatchFolder
            If .ShowDialog(Me) = DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                Try
                    ' Resets the throttle mark before a batch of additions.
                    LastSelectedFilesUpdate = Now
                    For Each File As String In .FileNames
                        AddToSelection(File)
                    Next
                Catch ex As Exception
                    FastFinderCommons.Utils.ExceptionBox(trans.late(665, "Unerwarteter Ausnahmefehler beim Hinzufügen der Dateien."), ex)
                Finally
                    ' Forced so the panel shows the final count even when the loop stopped on an
                    ' exception; files added before the failure stay selected.
                    SelectedFilesChanged(True)
                    Cursor = Cursors.Default
                End Try
            End If
        End With
        ' Runs even when the dialog was cancelled.
        rbSelectedFiles.Checked = True
    End Sub

    Private Sub MI_SelectFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_SelectFolder.Click
        DoSelectFolders(False)
    End Sub

    Private Sub MI_SelectSubfolders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MI_SelectSubfolders.Click
        DoSelectFolders(True)
    End Sub

    Private Sub DoSelectFolders(ByVal IncludeSubFolders As Boolean)
        With FFPrepMain.WatchFolderBrowser
            .RootFolder = Environment.SpecialFolder.Desktop
            If .SelectedPath.Length = 0 Then .SelectedPath = Config.firstWatchFolder
            If IncludeSubFolders Then
                .Description = trans.late(666, "Alle Solid Edge-Dateien im Ordner und seinen Unterordnern werden ausgewählt.")
            Else
                .Description = trans.late(667, "Alle Solid Edge-Dateien im Ordner werden ausgewählt.")
            End If

            If .ShowDialog(Me) = DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                Try
                    LastSelectedFilesUpdate = Now
                    AddFolderToSelection(.SelectedPath, IncludeSubFolders)

                Catch ex As Exception
                    FastFinderCommons.Utils.ExceptionBox(trans.late(668, "Unerwarteter Ausnahmefehler beim Hinzufügen der Dateien."), ex)
                Finally
                    SelectedFilesChanged(True)
                    Cursor = Cursors.Default
                End Try
            End If
        End With
        rbSelectedFiles.Checked = True
    End Sub

    ''' <summary>
    ''' Adds every file that GetFiles returns, with no extension filter. The trailing backslash is
    ''' trimmed before joining, so "C:\" plus "a.par" gives "C:\a.par". Recursion is depth-first; a
    ''' subfolder that throws ends the walk, and the caller's handler reports it while earlier files
    ''' stay selected.
    ''' </summary>
    Private Sub AddFolderToSelection(ByVal Path As String, ByVal IncludeSubFolders As Boolean)
        Dim Directory As New DirectoryInfo(Path)
        For Each File As FileInfo In Directory.GetFiles
            AddToSelection(Path.TrimEnd("\"c) & "\" & File.Name)
        Next
        If IncludeSubFolders Then
            For Each SubDirectory As String In System.IO.Directory.GetDirectories(Path)
                AddFolderToSelection(SubDirectory, IncludeSubFolders)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the selection with stored paths whose files no longer exist on disk.
    ''' </summary>
    Private Sub rbPurifyDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPurifyDB.CheckedChanged
        If rbPurifyDB.Checked Then
            Cursor = Cursors.WaitCursor
            Try
                SelectedFiles.Clear()
                Dim Drs As SqlDataReader = _dlm.SQLExecute("SELECT " & FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.DFNint.Path_and_filename) & " FROM " & FastFinderCommons.DLM.tsDoks.Name, 3, "DLM_SE", Nothing)
                Try
                    While Drs.Read()
                        ' OrElse short-circuits, so CStr and File.Exists never see DBNull. Paths
                        ' containing "!" are skipped; deleting the parent "a.par" already removes
                        ' "a.par!x" through RemoveFile's second LIKE.
                        If Not (Drs(0) Is DBNull.Value OrElse CStr(Drs(0)).Contains("!") OrElse File.Exists(Drs(0))) Then
                            AddToSelection(Drs(0))
                        End If
                    End While
                Finally
                    Drs.Close()
                    ' Runs in Finally after the reader closes, so it follows the reader call even
                    ' when reading fails.
                    _dlm.SQLExecute("", 6, "DLM_SE", Nothing)
                End Try
            Catch ex As Exception
                FastFinderCommons.Utils.ExceptionBox(trans.late(669, "Fehler beim Bestimmen der zu entfernenden Dateien."), ex)
            Finally
                Cursor = Cursors.Default
            End Try
            SelectedFilesChanged(True)

            If SelectedFiles.Count = 0 Then
                MsgBox(trans.late(670, "Alle Dokumente in der Datenbank sind im Verzeichnis vorhanden."), MsgBoxStyle.Information, trans.late(671, "Alle Dokumente vorhanden"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same query as rbPurifyDB_CheckedChanged, but it keeps every non-null path, including "!"
    ''' entries and files that still exist.
    ''' </summary>
    Private Sub SelectAllDBFiles(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If rbCleanDB.Checked Then
            Cursor = Cursors.WaitCursor
            Try
                SelectedFiles.Clear()
                Dim Drs As SqlDataReader = _dlm.SQLExecute("SELECT " & FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.DFNint.Path_and_filename) & " from " & FastFinderCommons.DLM.tsDoks.Name, 3, "DLM_SE", Nothing)
                Try
                    While Drs.Read()
                        If Not Drs(0) Is DBNull.Value Then
                            AddToSelection(Drs(0))
                        End If
                    End While
                Finally
                    Drs.Close()
                    _dlm.SQLExecute("", 6, "DLM_SE", Nothing)
                End Try
            Catch ex As Exception
                FastFinderCommons.Utils.ExceptionBox(trans.late(672, "Fehler beim bestimmen der zu entfernenden Dateien."), ex)
            Finally
                Cursor = Cursors.Default
            End Try
            SelectedFilesChanged(True)
            If SelectedFiles.Count = 0 Then
                MsgBox(trans.late(673, "Keine Dokumente in der Datenbank vorhanden."), MsgBoxStyle.Information, trans.late(674, "Keine Dokumente vorhanden"))

            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking rbCleanDB deletes every row of the table in one statement after a Yes/No
    ''' confirmation. It does not read or clear SelectedFiles; afterwards only the panel and Next
    ''' state are refreshed.
    ''' </summary>
    Private Sub doCleanDB(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCleanDB.CheckedChanged
        Dim DeletedCount As Integer
        If rbCleanDB.Checked Then
            DeletedCount = 0
            Me.Cursor = Cursors.WaitCursor
            Try
                If MsgBox(String.Format(trans.late(675, "Die ausgewählten {0} Dokumente wirklich aus der Datenbank entfernen?"), ""),
                                     MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, trans.late(676, "Wirklich löschen?")) = MsgBoxResult.Yes Then
                    Try
                        ' The result of SQLExecute in mode 1 is taken as the number of deleted
                        ' rows.
                        DeletedCount = _dlm.SQLExecute("DELETE FROM " & FastFinderCommons.DLM.tsDoks.Name, 1, "DLM_SE", Nothing)
                    Catch ex As Exception
                        FastFinderCommons.Utils.ExceptionBox(trans.late(663, "Alle Dokumente aus der Datenbank entfernen"), ex)
                    Finally
                        Me.Cursor = Cursors.Default
                        ' Reports only when rows were deleted. Zero rows show no message, an
                        ' exception its error box.
                        If DeletedCount > 0 Then MsgBox(DeletedCount & " " & trans.late(662, "Dateien erfolgreich entfernt"), MsgBoxStyle.Information, trans.late(663, "Alle Dokumente aus der Datenbank entfernen"))
                    End Try


                End If

            Finally
                Me.Cursor = Cursors.Default
            End Try
            SelectedFilesChanged(True)
        End If
    End Sub

    Private Sub btnShowSelectedFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowSelectedFiles.Click
        ' The form receives the selection list itself, not a copy, so removals made there show in
        ' the unforced count update that follows.
        Dim Dialog As New SelectedFilesForm

        Dialog.Execute(SelectedFiles, Config)

        SelectedFilesChanged()
    End Sub

    Private Sub RemoveFromDBForm_PreparePage(ByVal Sender As Object, ByVal Page As System.Windows.Forms.TabPage, ByVal IsForward As Boolean) Handles MyBase.PreparePage
        If Page Is PageSelectFiles Then
            ' Moving forward onto this page unchecks all three modes but keeps the current
            ' selection; unchecking does not run the Checked branches of the mode handlers.
            If IsForward Then
                rbSelectedFiles.Checked = False
                rbPurifyDB.Checked = False
                rbCleanDB.Checked = False
            End If
            SelectedFilesChanged()

        ElseIf Page Is PageProgress Then
            LabelFilename.Text = ""
            ProgressBar1.Value = 0

        ElseIf Page Is PageSuccess Then
            LabelSuccessFiles.Text = "" & SuccessCount
            LabelFailedFiles.Text = "" & ErrorsList.Count
            ' The errors and retry buttons are enabled only when the last run had at least one
            ' failure.
            ButtonSeeErrors.Enabled = ErrorsList.Count > 0
            ButtonRetryErrors.Enabled = ErrorsList.Count > 0
        End If
    End Sub

    Protected Overrides Function GetPreviousPage() As Control
        ' When Me(True) is PageSuccess, Back goes straight to the selection page and skips the
        ' progress page.
        If Me(True) Is PageSuccess Then Return PageSelectFiles
        Return MyBase.GetPreviousPage()
    End Function

    ''' <summary>
    ''' A Nothing result from RemoveFile counts as a success; any message becomes a FileError.
    ''' DoEvents lets the Cancel press register, and Cancel is checked only after a file finishes,
    ''' so at least one file is processed. The selection is cleared after the loop, even after a
    ''' cancel, which drops the unprocessed paths. An exception skips the Clear because it sits
    ''' inside the Try.
    ''' </summary>
    Private Sub DoRemoveFiles()
        ProgressBar1.Maximum = SelectedFiles.Count

        Cursor = Cursors.WaitCursor
        SuccessCount = 0
        ErrorsList.Clear()

        Try
            For Each File As String In SelectedFiles
                LabelFilename.Text = File
                LabelFilename.Refresh()
                ' Repainted before the increment, so the bar shows the count of files finished
                ' before this one.
                ProgressBar1.Refresh()
                Dim Error_ As String = RemoveFile(File)
                If Error_ IsNot Nothing Then
                    ErrorsList.Add(New AddToDBForm.FileError(File, Error_))
                Else
                    SuccessCount += 1
                End If

                ProgressBar1.Value += 1
                Application.DoEvents()
                If CancelPressed Then Exit For

            Next
            SelectedFiles.Clear()
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when a row was removed or nothing was left to remove, and an error text
    ''' otherwise.
    ''' </summary>
    Private Function RemoveFile(ByVal Filename As String) As String
        Dim cString As String
        Dim Error_ As String
        ' The name's own row and its family members ("a.par" also removes "a.par!x"), not other
        ' names that start with it. Single quotes are doubled to keep the literal closed, and
        ' [, % and _ are bracketed so they match literally.
        Dim Pattern As String = Filename.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
        ' For "C:\a_b.par" this gives WHERE path LIKE 'C:\a[_]b.par' OR path LIKE
        ' 'C:\a[_]b.par!%'.
        cString = String.Concat("DELETE FROM ", FastFinderCommons.DLM.tsDoks.Name, " WHERE ", FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.DFNint.Path_and_filename), " LIKE '", Pattern, "' OR ", FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.DFNint.Path_and_filename), " LIKE '", Pattern, "!%'")
        Try
            If CInt(_dlm.SQLExecute(cString, 1, "DLM_SE", Nothing)) = 0 Then
                ' A "!" entry that matches nothing counts as done and gets no checksum attempt.
                ' For example, "a.par!x" finds nothing if "a.par" was processed earlier in the
                ' same run.
                If Filename.IndexOf("!") > 0 Then Return Nothing
                ' Fallback for rows whose path no longer matches: delete by the filename's
                ' checksum in ChkSumAll, passed as a parameter instead of spliced into the SQL.
                _dlm.SQLParam(FastFinderCommons.DLM.tsDoks, FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.DFNint.ChkSumAll), FastFinderCommons.DLM.Checksum(Filename))
                cString = "DELETE FROM " & FastFinderCommons.DLM.tsDoks.Name & String.Format(" WHERE {0} LIKE @{0}", FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.DFNint.ChkSumAll))
                ' Zero rows by checksum as well means the path is reported as not present in the
                ' database.
                If CInt(_dlm.SQLExecute(cString, 1, "DLM_SE", Nothing)) = 0 Then
                    Error_ = trans.late(677, "Dokument ist nicht in der Datenbank enthalten")
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any exception from either delete becomes the file's error text instead of ending the
            ' run.
            Error_ = ex.Message
        End Try
        Return Error_
    End Function

    Private Sub ButtonSeeErrors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSeeErrors.Click
        Dim ErrorsForm As New SelectedFilesErrorsForm
        ' Shows the failures with the retry button hidden, and passes the first watch folder to
        ' the dialog.
        ErrorsForm.ShowRetryButton = False
        ErrorsForm.Execute(ErrorsList, Config.firstWatchFolder(), trans)
    End Sub
End Class
