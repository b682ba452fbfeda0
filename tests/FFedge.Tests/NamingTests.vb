Imports System.Reflection
Imports CI = FastFinderCommons.Configuration.ConfigItem

''' <summary>
''' Commands 0, 2, 5, 6, 8 and 9 (metadata, categorising, save as, new revision, save a copy, reserving a
''' file name) run through the add-in's command sink, with a timer acting on each dialog in turn as a user
''' would; and the naming and revision rules they rest on. Needs the SQL stand-in and a display (xvfb).
''' </summary>
Public Class NamingTests
    Implements IDisposable
    Private ReadOnly App As New SolidEdgeFramework.Application
    Private ReadOnly Host As New SolidEdgeFramework.AddIn
    Private ReadOnly Plugin As ISolidEdgeAddIn = New FFedge.Addin
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath, "ffnaming-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Bez As String = "W" & Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly Steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private ReadOnly Ticks As New Dictionary(Of Form, Integer)
    Private WithEvents Clicker As New Timer With {.Interval = 100}

    Public Sub New()
        Directory.CreateDirectory(Dir)
        FFedge.DB.Config.AsString(CI.ParallelDirs) = Dir
        FFedge.DB.Config.AsString(CI.cfg60) = Dir
        FFedge.DB.Config.AsString(CI.cfg61) = Dir
        FFedge.DB.Config.AsInteger(CI.UserGroup) = Configuration.UserGroup.Benutzerverwalter
        Clicker.Start()
        App.Documents.Add()
        Plugin.OnConnection(App, SeConnectMode.seConnectAtStartup, Host)
        Plugin.OnConnectToEnvironment("{26618394-09D6-11d1-BA07-080036230602}", App, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clicker.Dispose()
        FFedge.DB.Config.AsBoolean(CI.UseNameGenerationHelper) = False
    End Sub

    ''' <summary>The next dialog whose caption contains title gets act; other dialogs are closed after a while.</summary>
    Private Sub Expect(title As String, act As Action(Of Form))
        Steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(title, act))
    End Sub

    Private Sub Clicker_Tick(sender As Object, e As EventArgs) Handles Clicker.Tick
        Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible)
        If f Is Nothing Then Return
        Dim n = If(Ticks.ContainsKey(f), Ticks(f), 0) + 1
        Ticks(f) = n
        If n >= 2 AndAlso Steps.Count > 0 AndAlso f.Text.Contains(Steps.Peek.Key) Then
            Ticks(f) = -1000
            Dim act = Steps.Dequeue.Value
            f.BeginInvoke(New Action(Sub()
                                         act(f)
                                         Ticks(f) = 0
                                     End Sub))
        ElseIf n = 15 Then
            f.Close()
        End If
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks or enters a control also on a tab page that is not shown.</summary>
    Private Shared Sub Raise(c As Control, Optional what As String = "OnClick")
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub Ok(f As Form, Optional name As String = Nothing)
        If name IsNot Nothing Then Ctl(Of TextBox)(f, "tbFilename").Text = name
        Raise(Ctl(Of Button)(f, "ButtonOK"))
    End Sub

    Private Function NewFile(name As String, kind As DocumentTypeConstants, ParamArray props As String()) As String
        Dim d As New Doc(New SolidEdgeFramework.Application, Nothing, kind)
        For i = 0 To props.Length - 1 Step 2
            d.Properties.Item("Custom").Add(props(i), props(i + 1))
        Next
        d.SaveAs(Path.Combine(Dir, name))
        Return d.FullName
    End Function

    Private Function Open(name As String, ParamArray props As String()) As Doc
        Return CType(App.Documents.Open(NewFile(name, DocumentTypeConstants.igPartDocument, props)), Doc)
    End Function

    Private Shared Function Custom(d As Doc, name As String) As Object
        Dim p = d.Properties.Item("Custom").Cast(Of SolidEdgeFramework.Property).FirstOrDefault(Function(x) x.Name = name)
        Return If(p Is Nothing, Nothing, p.Value)
    End Function

    Private Shared Function Row(path As String, column As String) As Object
        Dim d As New DLM
        d.SQLParam(DLM.tsDoks, "Path_and_filename", path)
        Return d.SQLExecute("SELECT " & column & " FROM Doks WHERE Path_and_filename = @Path_and_filename", 2, "DLM_SE", Nothing)
    End Function

    <Fact>
    Public Sub Job0_MetadataOkWritesValuesAndUserProperties()
        Dim other = Open("other.par", "DokuBez", Bez)
        other.Properties.Item("SummaryInformation").PropertyByID(2).Value = "Titel " & Bez
        FFedge.DB.SaveDocToDB(New FFedge.FFDocument(other), False)
        Dim d = Open("meta.par", "DokuBez", "alt", "Farbe", "rot")
        Dim shown = "", titles As String() = Nothing
        Expect("Metadaten", Sub(f)
                                shown = Ctl(Of TextBox)(f, "DokuBez").Text
                                Raise(Ctl(Of Control)(f, "Titel"), "OnEnter")
                                titles = Ctl(Of ComboBox)(f, "Titel").Items.Cast(Of String).ToArray
                                Ctl(Of TextBox)(f, "DokuBez").Text = "neu"
                                Ctl(Of TabControl)(f, "TabControl1").SelectedTab = Ctl(Of TabPage)(f, "TabBenDef")
                                Ctl(Of TextBox)(f, "tbBenDefName").Text = "Ort"
                                Ctl(Of ComboBox)(f, "cbBenDefValue").Text = "Halle"
                                Raise(Ctl(Of Button)(f, "bBenDefCommit"))
                                Ctl(Of ListView)(f, "LVBenDef").Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Farbe").Selected = True
                                Raise(Ctl(Of Button)(f, "bBenDefRemove"))
                                Raise(Ctl(Of Button)(f, "ButtonOK"))
                            End Sub)
        Host.Sink.OnCommand(0)
        d.Save()
        d.Close()
        d = CType(App.Documents.Open(d.FullName), Doc)
        Assert.Equal("alt", shown)
        Assert.Contains("Titel " & Bez, titles)
        Assert.Equal("neu", Custom(d, "DokuBez"))
        Assert.Equal("Halle", Custom(d, "Ort"))
        Assert.Null(Custom(d, "Farbe"))
    End Sub

    <Fact>
    Public Sub Job0_DraftTakesChosenValuesOfItsModel()
        Dim model = NewFile("model.par", DocumentTypeConstants.igPartDocument, "DokuBez", Bez, "RevBez", "C")
        Dim x As New Doc(New SolidEdgeFramework.Application, Nothing, DocumentTypeConstants.igDraftDocument)
        x.X.Root.Add(New XElement("Link", New XAttribute("path", model)))
        x.SaveAs(Path.Combine(Dir, "model.dft"))
        Dim d = CType(App.Documents.Open(x.FullName), Doc)
        Expect("Metadaten", Sub(f) Raise(Ctl(Of Button)(f, "ButtonModelToDraft")))
        Expect("Von Modell", Sub(f)
                                 Ctl(Of CheckedListBox)(f, "clbWerte").SetItemChecked(0, True)
                                 Raise(Ctl(Of Button)(f, "ButtonOK"))
                             End Sub)
        Expect("Metadaten", Sub(f) Raise(Ctl(Of Button)(f, "ButtonOK")))
        Host.Sink.OnCommand(0)
        Assert.Equal(Bez, Custom(d, "DokuBez"))
        Assert.Null(Custom(d, "RevBez"))
    End Sub

    <Fact>
    Public Sub Job2_CategoriseWritesChosenLevels()
        Dim g As New DLM
        For Each r In {New Object() {11, -1, "Gehäuse"}, New Object() {11, 3, "Getriebegehäuse"}}
            g.SQLParam(DLM.tsAsmKat, "Unterbaugruppe", r(0))
            g.SQLParam(DLM.tsAsmKat, "Unterunterbaugruppe", r(1))
            g.SQLParam(DLM.tsAsmKat, "Bezeichnung", r(2))
            g.SQLExecute("INSERT INTO AsmKat (Unterbaugruppe, Unterunterbaugruppe, Untereinzelteil, Unteruntereinzelteil, Materialausprägung, Bezeichnung) VALUES (@Unterbaugruppe, @Unterunterbaugruppe, -1, -1, -1, @Bezeichnung)", 1, "DLM_SE", Nothing)
        Next
        Dim d = CType(App.Documents.Open(NewFile("kat.asm", DocumentTypeConstants.igAssemblyDocument)), Doc)
        Expect("Kategorisierung", Sub(f)
                                      Dim kf = CType(f, FFedge.KategorisierungForm)
                                      kf.Ebenen(0).SelectedItem = "Gehäuse"
                                      kf.Ebenen(1).SelectedItem = "Getriebegehäuse"
                                      Raise(Ctl(Of Button)(f, "ButtonOK"))
                                  End Sub)
        Host.Sink.OnCommand(2)
        Assert.Equal("Gehäuse", Custom(d, "Unterbaugruppe"))
        Assert.Equal("Getriebegehäuse", Custom(d, "Unterunterbaugruppe"))
    End Sub

    <Fact>
    Public Sub Job5_SaveAsWritesNewFileRowAndMovesOpenRecord()
        Dim d = Open("alt.par", "DokuBez", Bez, "DLMState", "4")
        Dim old = d.FullName, target = Path.Combine(Dir, "neu.par")
        Expect("Speichern unter", Sub(f) Ok(f, "neu.par"))
        Host.Sink.OnCommand(5)
        Assert.Equal(target, d.FullName)
        Assert.True(File.Exists(target))
        Assert.Null(Custom(d, "DLMState"))
        Assert.Equal(Bez, Row(target, "DokuBez"))
        Dim g As New DLM
        g.SQLParam(DLM.tsOpenDoks, "Path_and_filename", old)
        Assert.Equal(0, g.SQLExecute("SELECT COUNT(*) FROM OpenDoks WHERE Path_and_filename = @Path_and_filename", 2, "DLM_SE", Nothing))
        g.SQLParam(DLM.tsOpenDoks, "Path_and_filename", target)
        Assert.Equal(1, g.SQLExecute("SELECT COUNT(*) FROM OpenDoks WHERE Path_and_filename = @Path_and_filename", 2, "DLM_SE", Nothing))
    End Sub

    <Fact>
    Public Sub Job6_NewRevisionSkipsKnownCodesAndProtectsReleasedSource()
        FFedge.DB.SaveDocToDB(New FFedge.FFDocument(New Doc(App, NewFile("welle-B.par", DocumentTypeConstants.igPartDocument, "DokuBez", Bez, "RevBez", "B"))), False)
        Dim d = Open("welle-A.par", "DokuBez", Bez, "RevBez", "A", "DLMState", "4")
        Dim source = d.FullName, proposed = ""
        Expect("Revision", Sub(f)
                               proposed = Ctl(Of TextBox)(f, "tbRevision").Text & " " & Ctl(Of TextBox)(f, "tbFilename").Text
                               Ctl(Of TextBox)(f, "tbRevText").Text = "Nut"
                               Ok(f)
                           End Sub)
        Host.Sink.OnCommand(6)
        Dim target = Path.Combine(Dir, "welle-C.par")
        Assert.Equal("C welle-C.par", proposed)
        Assert.Equal(target, d.FullName)
        Assert.Equal("Nut", Custom(d, "RevText"))
        Assert.Equal("C", Row(target, "RevBez"))
        Assert.True((File.GetAttributes(source) And FileAttributes.ReadOnly) <> 0)
    End Sub

    <Fact>
    Public Sub Job8_SaveCopyResetsCopyAndKeepsOpenDocument()
        Dim d = Open("orig.par", "DokuBez", Bez, "RevBez", "A", "DLMState", "4", "CreatorName", "anna")
        Dim copy = Path.Combine(Dir, "kopie.par")
        Expect("Kopie speichern", Sub(f) Ok(f, "kopie.par"))
        Host.Sink.OnCommand(8)
        Dim c As New Doc(New SolidEdgeFramework.Application, copy)
        Assert.Null(Custom(c, "RevBez"))
        Assert.Null(Custom(c, "DLMState"))
        Assert.Equal(Environment.UserName, Custom(c, "CreatorName"))
        Assert.NotNull(Custom(c, "CreatedDate"))
        Assert.Equal(Bez, Row(copy, "DokuBez"))
        Assert.Equal("A", Custom(d, "RevBez"))
        Assert.Equal("4", CStr(Custom(d, "DLMState")))
        Assert.Equal("anna", Custom(d, "CreatorName"))
    End Sub

    <Fact>
    Public Sub Job9_ReservedNameIsStoredOnClipboardAndNotProposedAgain()
        FFedge.DB.Config.AsBoolean(CI.UseNameGenerationHelper) = True
        FFedge.DB.Config.AsString(CI.DateinamenAssiPrefix) = Bez
        FFedge.DB.Config.AsInteger(CI.DateinamenAssiPrefixAnzahlStellen) = -1
        App.Activate(Nothing)
        Dim proposed = ""
        Expect("reservieren", Sub(f)
                                  f.Controls.OfType(Of ComboBox).First.SelectedItem = ".asm"
                                  f.DialogResult = DialogResult.OK
                              End Sub)
        Expect("reservieren", Sub(f)
                                  proposed = Ctl(Of TextBox)(f, "tbFilename").Text
                                  Ok(f)
                              End Sub)
        Host.Sink.OnCommand(9)
        Assert.Equal(Bez & "0000.asm", proposed)
        Assert.Equal(Path.Combine(Dir, proposed), Clipboard.GetText)
        Assert.Equal(proposed, Row(Path.Combine(Dir, proposed), "FileName"))
        FFedge.DB.SaveReservationToDB(Path.Combine(Dir, proposed))
        Assert.Equal(1, Row(Path.Combine(Dir, proposed), "COUNT(*)"))
        Dim assi As New FFedge.frmAssiDateiname With {.Erweiterung = ".asm"}
        assi.AutoGenerateFileName()
        Assert.Equal(Bez & "0001.asm", assi.GenFilename)
    End Sub

    <Fact>
    Public Sub NextRevisionCodeAndName()
        For Each c In {({"007", "teil-007.par", "008 teil-008.par"}), ({"Az", "ShaftAz.par", "Ba ShaftAz-Ba.par"}), ({"", "neu.par", "A neu-A.par"})}
            Dim d = Open(c(1), "DokuBez", Bez & c(0), "RevBez", c(0))
            Using f As New FFedge.NewRevisionForm With {.Daten = New FFedge.FFDocument(d)}
                f.Show()
                Assert.Equal(c(2), f.Revision & " " & IO.Path.GetFileName(f.myPathAndName))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub FindRevisionsReadsDrawingNumberAndName()
        Dim d = Open("rev.par", "DokuBez", Bez, "RevBez", "A", "Drawing_Number", "Z-1", "Drawing_Name", "Welle")
        FFedge.DB.SaveDocToDB(New FFedge.FFDocument(d), False)
        Dim r = FFedge.DB.findRevisions(Bez, ".par").Single
        Assert.Equal({"A", d.FullName, "Z-1", "Welle"}, {r.RevBez, r.PathAndName, r.Zeichnungsnummer, r.Benennung})
    End Sub
End Class
