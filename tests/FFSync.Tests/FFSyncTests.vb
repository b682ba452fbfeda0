Imports System.Data.SqlClient
Imports FastFinderCommons
Imports FastFinderCommons.Configuration
Imports FastFinderCommons.DLM

' FFSync run as its users run it (FFSync.exe [folder]) on documents made with the host stand-in,
' against the SQL Server stand-in named in the registry.
Public Class FFSyncTests

    ''' <summary>
    ''' A unique folder per test instance; Rows selects database entries by this path prefix.
    ''' </summary>
    Private ReadOnly Watch As String = Path.Combine(Path.GetTempPath(), "ffsync" & Guid.NewGuid().ToString("N"))

    Private Shared Function Run(exe As String, ParamArray args As String()) As Integer
        ' Each argument is quoted, so paths with spaces stay one argument; the exit code is the
        ' result, and the tests expect 0 after a sync and 1 when nothing changed or the folder is
        ' refused.
        Dim line = """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe) & """ " & String.Join(" ", args.Select(Function(a) """" & a & """"))
        Using p = Process.Start(New ProcessStartInfo("mono", line) With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Returns the file-name part of the column for each Doks row whose path starts with folder;
    ''' join adds a table, so columns of linked rows can be read.
    ''' </summary>
    Private Shared Function Rows(join As String, column As String, folder As String) As List(Of String)
        Dim d As New DLM, found As New List(Of String)
        d.SQLParam(tsDoks, DFN(DFNint.Path_and_filename), folder & "%")
        Dim r As SqlDataReader = d.SQLExecute("SELECT " & column & " FROM Doks D" & join & " WHERE D.Path_and_filename LIKE @Path_and_filename", 3, "DLM_SE", Nothing)
        ' Backslashes become slashes first, so Path.GetFileName also splits stored Windows paths
        ' here: "…\sub\q.par" gives "q.par".
        While r.Read : found.Add(Path.GetFileName(r(0).ToString().Replace("\", "/"))) : End While
        r.Close()
        Return found
    End Function

    ''' <summary>
    ''' Saves settings in which folder is the only watch folder and pdf the only extra file type.
    ''' </summary>
    Private Sub WatchOnly(folder As String)
        Dim c As New ConfigClass
        c.Load()
        c.AsString(ConfigItem.ParallelDirs) = folder
        c.AsBoolean(ConfigItem.filetypes_is_pdf) = True
        c.AsString(ConfigItem.filetypes_pdf) = "pdf"
        c.Save(New DLM)
    End Sub

    <Fact>
    Public Sub SyncAddsKeepsUpdatesAndRemovesRows()
        Directory.CreateDirectory(Path.Combine(Watch, "sub"))
        Dim p = Path.Combine(Watch, "p.par"), q = Path.Combine(Watch, "sub", "q.par"), d = Path.Combine(Watch, "d.dft")
        Assert.Equal(0, Run("SolidEdgeHost.exe", "new", p, "--prop", "Custom|Farbe=rot"))
        Assert.Equal(0, Run("SolidEdgeHost.exe", "new", q))
        Assert.Equal(0, Run("SolidEdgeHost.exe", "new", d, "--link", p))
        ' The link to p.par carries "*2", and two members are named; the expected rows list
        ' a.asm!M1 and a.asm!M2, but only one link row to p.par.
        Assert.Equal(0, Run("SolidEdgeHost.exe", "new", Path.Combine(Watch, "a.asm"), "--link", p & "*2", "--member", "M1", "--member", "M2"))
        File.WriteAllText(Path.Combine(Watch, "x.pdf"), "pdf")
        File.WriteAllText(Path.Combine(Watch, "sub", "q.par.pdf"), "pdf")
        WatchOnly(Watch)

        Assert.Equal(0, Run("FFSync.exe", Watch))
        ' Files under sub are listed too, so the sync is expected to walk subfolders; the two PDFs
        ' get rows because of the file type set in WatchOnly.
        Assert.Equal({"a.asm", "a.asm!M1", "a.asm!M2", "d.dft", "p.par", "q.par", "q.par.pdf", "x.pdf"}, Rows("", "D.Path_and_filename", Watch).OrderBy(Function(s) s))
        Assert.Equal({"p.par"}, Rows(" JOIN VerbDraftModell L ON L.Devguid = D.Devguid", "L.LinkPathAndName", Watch))
        Assert.Equal({"p.par"}, Rows(" JOIN VerbAssembPart L ON L.Devguid = D.Devguid", "L.LinkPathAndName", Watch))
        Assert.Equal({"Farbe"}, Rows(" JOIN BenutzDef B ON B.DokId = D.Devguid", "B.Name", Watch))

        Assert.Equal(1, Run("FFSync.exe"))   ' nothing changed; without a folder the first watch folder is taken
        Dim before = Rows("", "D.Devguid", Path.Combine(Watch, "sub"))
        ' The backslash matches the separator in the stored path, which Rows otherwise turns into
        ' slashes for its output.
        Dim pdf = Rows("", "D.Devguid", Path.Combine(Watch, "sub") & "\q.par.pdf")

        Assert.Equal(0, Run("SolidEdgeHost.exe", "new", q, "--prop", "Custom|Farbe=blau"))
        ' Removing d.dft is expected to remove both its Doks row and its draft link row on the
        ' next sync.
        File.Delete(d)
        Assert.Equal(0, Run("FFSync.exe", Watch))
        Assert.DoesNotContain("d.dft", Rows("", "D.Path_and_filename", Watch))
        Assert.Empty(Rows(" JOIN VerbDraftModell L ON L.Devguid = D.Devguid", "L.LinkPathAndName", Watch))
        ' Rewriting q.par is expected to give the rows under sub new ids.
        Assert.NotEqual(before, Rows("", "D.Devguid", Path.Combine(Watch, "sub")))
        Assert.Equal(pdf, Rows("", "D.Devguid", Path.Combine(Watch, "sub") & "\q.par.pdf"))   ' the PDF beside q.par keeps its row
        Assert.Equal({"blau"}, Rows(" JOIN BenutzDef B ON B.DokId = D.Devguid", "B.SWert", Path.Combine(Watch, "sub")))
    End Sub

    <Fact>
    Public Sub FolderOutsideTheWatchFoldersIsRefused()
        Directory.CreateDirectory(Watch)
        Assert.Equal(0, Run("SolidEdgeHost.exe", "new", Path.Combine(Watch, "p.par")))
        ' "other" is appended directly, so the watch folder only shares Watch as a text prefix;
        ' FFSync is still expected to refuse Watch and write no rows.
        WatchOnly(Watch & "other")
        Assert.Equal(1, Run("FFSync.exe", Watch))
        Assert.Empty(Rows("", "D.Path_and_filename", Watch))
    End Sub
End Class
