Imports System.Reflection

''' <summary>The wizard that removes documents from the database, and its removal rules.</summary>
Public Class RemoveFromDBTests
    ''' <summary>
    ''' Six random hex characters put into every path and folder name, so rows and temp folders from
    ''' earlier runs never match this run's prefixes in Rows.
    ''' </summary>
    Private ReadOnly Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)

    ''' <summary>
    ''' Inserts one document row with a fresh device guid, the path and a checksum. Passing Chk from
    ''' another path makes a row that is found only by checksum, not by its stored path.
    ''' </summary>
    Private Sub AddDok(ByVal dlm As DLM, ByVal PathAndName As String, Optional ByVal Chk As String = Nothing)
        dlm.SQLParam(DLM.tsDoks, DLM.DFN(DFNint.Devguid), Guid.NewGuid)
        dlm.SQLParam(DLM.tsDoks, DLM.DFN(DFNint.Path_and_filename), PathAndName)
        dlm.SQLParam(DLM.tsDoks, DLM.DFN(DFNint.ChkSumAll), If(Chk, DLM.Checksum(PathAndName)))
        dlm.SQLExecute(String.Format("INSERT INTO {0} ({1}, {2}, {3}) VALUES (@{1}, @{2}, @{3})", DLM.tsDoks.Name, DLM.DFN(DFNint.Devguid), DLM.DFN(DFNint.Path_and_filename), DLM.DFN(DFNint.ChkSumAll)), 1, "DLM_SE", Nothing)
    End Sub

    ''' <summary>
    ''' Counts rows whose path starts with Prefix, through LIKE Prefix &amp; "%". An empty prefix
    ''' counts every row.
    ''' </summary>
    Private Function Rows(ByVal dlm As DLM, ByVal Prefix As String) As Integer
        dlm.SQLParam(DLM.tsDoks, DLM.DFN(DFNint.Path_and_filename), Prefix & "%")
        Return CInt(dlm.SQLExecute(String.Format("SELECT COUNT(*) FROM {0} WHERE {1} LIKE @{1}", DLM.tsDoks.Name, DLM.DFN(DFNint.Path_and_filename)), 2, "DLM_SE", Nothing))
    End Function

    ''' <summary>Runs the wizard: Act on the first page, Next, retry of the failed files, Next; gives both results (removed/failed).</summary>
    Private Function RunWizard(ByVal dlm As DLM, ByVal Act As Action(Of RemoveFromDBForm)) As String
        ' Collects two "removed/failed" pairs joined by a space: the first pass, then the retry.
        Dim Result As String = ""
        OnShown(Of RemoveFromDBForm)(Sub(f)
                                         Act(f)
                                         Click(f, "ButtonNext")
                                         Result = Ctl(Of Label)(f, "LabelSuccessFiles").Text & "/" & Ctl(Of Label)(f, "LabelFailedFiles").Text
                                         ' The failed files are tried once more.
                                         Click(f, "ButtonRetryErrors")
                                         Result &= " " & Ctl(Of Label)(f, "LabelSuccessFiles").Text & "/" & Ctl(Of Label)(f, "LabelFailedFiles").Text
                                         Click(f, "ButtonNext")
                                     End Sub)
        ' Execute runs modally. OnShown was registered above, so its timers fire inside this
        ' dialog's message loop.
        Call New RemoveFromDBForm().Execute(dlm, Reload())
        ' OnShown records any exception thrown by Act as a "FAILED …" message, so this assert
        ' reports it.
        Assert.DoesNotContain(Messages, Function(m) m.StartsWith("FAILED"))
        Return Result
    End Function

    <Fact>
    Public Sub FolderWithSubfoldersRemovedWithCounts()
        Dim dlm As DLM = Prep()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath, "ffrm" & Id)
        IO.Directory.CreateDirectory(Dir & "/sub")
        For Each f As String In {"/a.par", "/c.par", "/sub/b.asm"}
            IO.File.WriteAllText(Dir & f, "")
        Next
        ' The wizard names a folder's files folder & "\" & name.
        AddDok(dlm, Dir & "\a.par")
        AddDok(dlm, Dir & "/sub\b.asm")
        AddDok(dlm, Dir & "/sub\b.asm!m1")
        ' Three files are on disk and three rows are stored. a.par and sub\b.asm are removed, and
        ' the !m1 row goes along with b.asm, giving 2. c.par has no row, so it fails, giving 1.
        ' The retry removes nothing and c.par fails again, giving "0/1".
        Assert.Equal("2/1 0/1", RunWizard(dlm, Sub(f)
                                                FFPrepMain.WatchFolderBrowser.SelectedPath = Dir
                                                Ctl(Of MenuItem)(f, "MI_SelectSubfolders").PerformClick()
                                            End Sub))
        Assert.Equal(0, Rows(dlm, Dir))
    End Sub

    <Fact>
    Public Sub SingleFilesStoredByFFSyncRemoved()
        Dim dlm As DLM = Prep()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath, "ffone" & Id)
        IO.Directory.CreateDirectory(Dir)
        ' FFSync joins folder and name with "\"; the file dialog gives "/".
        For Each f As String In {"a.par", "b.asm"}
            IO.File.WriteAllText(Dir & "/" & f, "")
            AddDok(dlm, Dir & "\" & f)
        Next
        FFPrepMain.OpenSolidEdgeFiles.InitialDirectory = Dir
        ' Typed into the file dialog's name box. Quoted names separated by a space select both
        ' files at once.
        FileNames = """a.par"" ""b.asm"""
        ' Both rows are removed and nothing fails, so the retry also reports 0/0.
        Assert.Equal("2/0 0/0", RunWizard(dlm, Sub(f) Ctl(Of MenuItem)(f, "MI_SelectFiles").PerformClick()))
        Assert.Equal(0, Rows(dlm, Dir))
    End Sub

    <Fact>
    Public Sub PurgeRemovesRowsOfMissingFilesOnly()
        Dim dlm As DLM = Prep()
        ' GetTempFileName creates the file, so this row's file exists. The "gone" path below has
        ' no file on disk.
        Dim Kept As String = IO.Path.GetTempFileName
        AddDok(dlm, Kept)
        AddDok(dlm, "/tmp/gone" & Id & ".par")
        RunWizard(dlm, Sub(f) Ctl(Of RadioButton)(f, "rbPurifyDB").Checked = True)
        Assert.Equal(1, Rows(dlm, Kept))
        Assert.Equal(0, Rows(dlm, "/tmp/gone" & Id))
    End Sub

    <Fact>
    Public Sub CleanAsksAndDeletesAllRows()
        Dim dlm As DLM = Prep()
        AddDok(dlm, "/tmp/x" & Id & ".par")
        Dim All As Integer = Rows(dlm, "")
        ' The form is closed right after the clean option is chosen. The confirmation box is
        ' answered with the Yes that Prep set as Answer.
        OnShown(Of RemoveFromDBForm)(Sub(f)
                                         Ctl(Of RadioButton)(f, "rbCleanDB").Checked = True
                                         f.Close()
                                     End Sub)
        Call New RemoveFromDBForm().Execute(dlm, Reload())
        ' The success message must carry the row count taken before the clean.
        Assert.Contains(All & " Dateien erfolgreich entfernt", Messages)
        Assert.Equal(0, Rows(dlm, ""))
    End Sub

    ''' <summary>Path prefix takes the family members along; a path not found falls back to the checksum; else the not-found error.</summary>
    <Fact>
    Public Sub RemoveFileByPathThenChecksumElseError()
        Dim dlm As DLM = Prep()
        Dim f As New RemoveFromDBForm
        For Each Name As String In {"_dlm", "trans"}
            ' Fills the private _dlm and trans fields by reflection, so RemoveFile can be called
            ' without showing the form.
            GetType(RemoveFromDBForm).GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, If(Name = "_dlm", CObj(dlm), FFPrepMain.trans))
        Next
        Dim Dir As String = "X:\r" & Id
        AddDok(dlm, Dir & "\a.asm")
        AddDok(dlm, Dir & "\a.asm!m1")
        ' This row's stored path differs from the path removed below. Only its checksum, that of
        ' Dir\b.par, lets the fallback find it.
        AddDok(dlm, "Y:\moved" & Id & "\b.par", DLM.Checksum(Dir & "\b.par"))
        ' RemoveFile returns Nothing on success and an error text otherwise.
        Assert.Null([Call](f, "RemoveFile", Dir & "\a.asm"))
        Assert.Equal(0, Rows(dlm, Dir))
        Assert.Null([Call](f, "RemoveFile", Dir & "\b.par"))
        Assert.Equal(0, Rows(dlm, "Y:\moved" & Id))
        Assert.Equal("Dokument ist nicht in der Datenbank enthalten", [Call](f, "RemoveFile", Dir & "\c.par"))
        ' "_" matches only itself, and a longer name that starts with the removed one stays.
        For Each n As String In {"\d_1.par", "\dx1.par", "\dx1.par.pdf"}
            AddDok(dlm, Dir & n)
        Next
        ' If "_" acted as a wildcard, this call would also take dx1.par. The next call would then
        ' return the not-found text instead of Nothing.
        Assert.Null([Call](f, "RemoveFile", Dir & "\d_1.par"))
        Assert.Null([Call](f, "RemoveFile", Dir & "\dx1.par"))
        ' The .pdf row starts with dx1.par's full path, yet it must survive that removal.
        Assert.Equal(1, Rows(dlm, Dir & "\dx1.par.pdf"))
    End Sub
End Class
