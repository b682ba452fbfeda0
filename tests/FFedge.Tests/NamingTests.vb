Imports CI = FastFinderCommons.Configuration.ConfigItem

''' <summary>
''' Commands 0, 2, 5, 6, 8 and 9 (metadata, categorising, save as, new revision, save a copy, reserving a
''' file name) run through the add-in's command sink, with a timer acting on each dialog in turn as a user
''' would; and the naming and revision rules they rest on. Needs the SQL stand-in and a display (xvfb).
''' </summary>
Public Class NamingTests
    Inherits AddinTest

    ''' <summary>
    ''' These tests run as Benutzerverwalter, the group the commands and dialogs below are opened
    ''' with.
    ''' </summary>
    Public Sub New()
        MyBase.New(Configuration.UserGroup.Benutzerverwalter)
    End Sub

    ''' <summary>
    ''' Turns the name-generation helper off after the base cleanup, because Cmd9 switches it on in
    ''' the shared configuration.
    ''' </summary>
    Public Overrides Sub Dispose()
        MyBase.Dispose()
        FFedge.DB.Config.AsBoolean(CI.UseNameGenerationHelper) = False
    End Sub

    ''' <summary>
    ''' Optionally types a file name relative to the dialog's directory, then presses OK.
    ''' </summary>
    Private Shared Sub Ok(f As Form, Optional name As String = Nothing)
        If name IsNot Nothing Then Ctl(Of TextBox)(f, "tbFilename").Text = name
        Raise(Ctl(Of Button)(f, "ButtonOK"))
    End Sub

    ''' <summary>
    ''' Reads one column of the document row for a path. Passing "COUNT(*)" as the column returns
    ''' the number of such rows instead.
    ''' </summary>
    Private Shared Function Row(path As String, column As String) As Object
        Return Rows(DLM.tsDoks, "Path_and_filename", path, column)
    End Function

    <Fact>
    Public Sub Cmd0_MetadataOkWritesValuesAndUserProperties()
        Dim other = Open("other.par", "DokuBez", Bez)
        ' This second document's title is saved to the database so that entering the Titel box can
        ' offer it as a suggestion.
        other.Properties.Item("SummaryInformation").PropertyByID(2).Value = "Titel " & Bez
        FFedge.DB.SaveDocToDB(New FFedge.FFDocument(other), False)
        Dim d = Open("meta.par", "DokuBez", "alt", "Farbe", "rot", "CreatorID", "anna")
        Dim shown = "", titles As String() = Nothing, listed As String() = Nothing
        ' The handler first reads the values as shown, then makes its edits. Entering Titel fills
        ' its list. It adds Ort, removes Farbe and confirms.
        Expect("Metadaten", Sub(f)
                                shown = Ctl(Of TextBox)(f, "DokuBez").Text
                                listed = Ctl(Of ListView)(f, "LVBenDef").Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                                Ctl(Of TextBox)(f, "RevText").Text = "Nut"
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
        ' Saving, closing and reopening makes the assertions read what was written to the file
        ' rather than the in-memory properties.
        d.Save()
        d.Close()
        d = CType(App.Documents.Open(d.FullName), Doc)
        Assert.Equal("alt", shown)
        ' Of the custom properties, only Farbe appears in the user-defined list; DokuBez and
        ' CreatorID do not.
        Assert.Equal({"Farbe"}, listed)
        Assert.Contains("Titel " & Bez, titles)
        Assert.Equal("neu", Custom(d, "DokuBez"))
        Assert.Equal("Halle", Custom(d, "Ort"))
        Assert.Null(Custom(d, "Farbe"))
        ' Confirming the dialog stamps the current user name into DLMRevision.
        Assert.Equal(Environment.UserName, Custom(d, "DLMRevision"))
    End Sub

    <Fact>
    Public Sub Cmd0_DraftTakesChosenValuesOfItsModel()
        Dim model = NewFile("model.par", DocumentTypeConstants.igPartDocument, "DokuBez", Bez, "RevBez", "C", "RevDatum", "06.05.2024")
        Dim d = Open("model.dft", New XElement("Link", New XAttribute("path", model)), "DLM_Gewicht", 2.5)
        Dim weight As Drawing.Color
        Expect("Metadaten", Sub(f)
                                ' The weight colour is read before any value is taken over from
                                ' the model.
                                weight = Ctl(Of Control)(f, "Gewicht").BackColor
                                Raise(Ctl(Of Button)(f, "ButtonModelToDraft"))
                            End Sub)
        Expect("Von Modell", Sub(f)
                                 ' Only the first entry and the one with the model's revision date
                                 ' are checked, so RevBez stays unset on the draft. The assertions
                                 ' show that the first entry carries DokuBez.
                                 Dim list = Ctl(Of CheckedListBox)(f, "clbWerte")
                                 list.SetItemChecked(0, True)
                                 list.SetItemChecked(list.Items.Cast(Of String).ToList.FindIndex(Function(i) i.EndsWith("06.05.2024")), True)
                                 Raise(Ctl(Of Button)(f, "ButtonOK"))
                             End Sub)
        Expect("Metadaten", Sub(f) Raise(Ctl(Of Button)(f, "ButtonOK")))
        Host.Sink.OnCommand(0)
        Assert.Equal(Bez, Custom(d, "DokuBez"))
        Assert.Null(Custom(d, "RevBez"))
        Assert.Equal("06.05.2024", Custom(d, "RevDatum"))
        Assert.Equal(Drawing.Color.LightCoral, weight)   ' the stored weight, as the model has no current one
    End Sub

    <Fact>
    Public Sub Cmd0_NoAdditionalDocumentBeyondTheHundredSlots()
        Dim content As New List(Of Object)
        ' ZusDoku_00 to ZusDoku_99 occupy all hundred slots for additional documents.
        For i = 0 To 99
            content.AddRange({"ZusDoku_" & i.ToString("00"), "doc" & i})
        Next
        Dim d = Open("zus.par", content.ToArray)
        Dim count = 0
        Expect("Metadaten", Sub(f)
                                ' Button1 on that tab tries to add a document. If a file dialog
                                ' opens, the next handler answers it with the document's own path,
                                ' and the list must still hold 100 entries.
                                Raise(Ctl(Of TabPage)(f, "TabZusDoku").Controls("Button1"))
                                count = Ctl(Of ListView)(f, "lvZusDoku").Items.Count
                                Raise(Ctl(Of Button)(f, "ButtonOK"))
                            End Sub)
        Expect("", Sub(f) Choose(f, d.FullName))
        Host.Sink.OnCommand(0)
        Assert.Equal(100, count)
        ' The last slot keeps its value, so the full set survives the attempt.
        Assert.Equal("doc99", Custom(d, "ZusDoku_99"))
    End Sub

    <Fact>
    Public Sub Cmd2_CategoriseWritesChosenLevels()
        Dim g As New DLM
        ' Both rows carry Unterbaugruppe 11. The second adds Unterunterbaugruppe 3, and the form
        ' offers it on the second level once the first level is chosen.
        For Each r In {New Object() {11, -1, "Gehäuse"}, New Object() {11, 3, "Getriebegehäuse"}}
            g.SQLParam(DLM.tsAsmKat, "Unterbaugruppe", r(0))
            g.SQLParam(DLM.tsAsmKat, "Unterunterbaugruppe", r(1))
            g.SQLParam(DLM.tsAsmKat, "Bezeichnung", r(2))
            g.SQLExecute("INSERT INTO AsmKat (Unterbaugruppe, Unterunterbaugruppe, Untereinzelteil, Unteruntereinzelteil, Materialausprägung, Bezeichnung) VALUES (@Unterbaugruppe, @Unterunterbaugruppe, -1, -1, -1, @Bezeichnung)", 1, "DLM_SE", Nothing)
        Next
        Dim d = Open("kat.asm")
        Expect("Kategorisierung", Sub(f)
                                      Dim kf = CType(f, FFedge.KategorisierungForm)
                                      kf.Ebenen(0).SelectedItem = "Gehäuse"
                                      kf.Ebenen(1).SelectedItem = "Getriebegehäuse"
                                      Raise(Ctl(Of Button)(f, "ButtonOK"))
                                  End Sub)
        Host.Sink.OnCommand(2)
        ' Each chosen level is written to a custom property named after its column.
        Assert.Equal("Gehäuse", Custom(d, "Unterbaugruppe"))
        Assert.Equal("Getriebegehäuse", Custom(d, "Unterunterbaugruppe"))
    End Sub

    <Fact>
    Public Sub Cmd5_SaveAsWritesNewFileRowAndMovesOpenRecord()
        Dim d = Open("alt.par", "DokuBez", Bez, "DLMState", "4")
        Dim old = d.FullName, target = Path.Combine(Dir, "neu.par")
        ' The name is typed relative to the dialog's directory, so the new file lands in Dir.
        Expect("Speichern unter", Sub(f) Ok(f, "neu.par"))
        Host.Sink.OnCommand(5)
        Assert.Equal(target, d.FullName)
        Assert.True(File.Exists(target))
        ' DLMState is not carried over to the file saved under the new name.
        Assert.Null(Custom(d, "DLMState"))
        Assert.Equal(Bez, Row(target, "DokuBez"))
        Dim g As New DLM
        g.SQLParam(DLM.tsOpenDoks, "Path_and_filename", old)
        ' The open-document record moves from the old path to the new one instead of being
        ' duplicated.
        Assert.Equal(0, g.SQLExecute("SELECT COUNT(*) FROM OpenDoks WHERE Path_and_filename = @Path_and_filename", 2, "DLM_SE", Nothing))
        g.SQLParam(DLM.tsOpenDoks, "Path_and_filename", target)
        Assert.Equal(1, g.SQLExecute("SELECT COUNT(*) FROM OpenDoks WHERE Path_and_filename = @Path_and_filename", 2, "DLM_SE", Nothing))
    End Sub

    <Fact>
    Public Sub Cmd6_NewRevisionSkipsKnownCodesAndProtectsReleasedSource()
        ' Revision B of the same DokuBez exists only in the database, so the next code after A
        ' must skip it.
        FFedge.DB.SaveDocToDB(New FFedge.FFDocument(New Doc(App, NewFile("welle-B.par", DocumentTypeConstants.igPartDocument, "DokuBez", Bez, "RevBez", "B"))), False)
        Dim d = Open("welle-A.par", "DokuBez", Bez, "RevBez", "A", "DLMState", "4")
        d.Properties.Item("Custom").Add("Farbe", "rot")   ' not saved yet
        Dim source = d.FullName, proposed = ""
        ' The prompt about unsaved changes is answered Yes, so Farbe is written into the source
        ' before the revision is made.
        Expect("speichern", Sub(f) f.DialogResult = DialogResult.Yes)
        Expect("Revision", Sub(f)
                               proposed = Ctl(Of TextBox)(f, "tbRevision").Text & " " & Ctl(Of TextBox)(f, "tbFilename").Text
                               Ctl(Of TextBox)(f, "tbRevText").Text = "Nut"
                               Ok(f)
                           End Sub)
        Host.Sink.OnCommand(6)
        Dim target = Path.Combine(Dir, "welle-C.par")
        ' A would normally be followed by B, but B is already known, so C is proposed and the code
        ' in the file name is replaced as well.
        Assert.Equal("C welle-C.par", proposed)
        Assert.Equal(target, d.FullName)
        Assert.Equal("Nut", Custom(d, "RevText"))
        Assert.Equal("C", Row(target, "RevBez"))
        ' After the new revision the source file is read-only.
        Assert.True((File.GetAttributes(source) And FileAttributes.ReadOnly) <> 0)
        ' A fresh read of the source shows that the Yes answer saved the pending property.
        Assert.Equal("rot", Custom(New Doc(New SolidEdgeFramework.Application, source), "Farbe"))
    End Sub

    <Fact>
    Public Sub Cmd8_SaveCopyResetsCopyAndKeepsOpenDocument()
        Dim d = Open("orig.par", "DokuBez", Bez, "RevBez", "A", "DLMState", "4", "CreatorName", "anna")
        Dim copy = Path.Combine(Dir, "kopie.par")
        Expect("Kopie speichern", Sub(f) Ok(f, "kopie.par"))
        Host.Sink.OnCommand(8)
        ' The copy is read back from disk, so the assertions see what was written to the file.
        Dim c As New Doc(New SolidEdgeFramework.Application, copy)
        ' In the copy, revision and state are cleared, the creator becomes the current user and a
        ' creation date is set. The open document keeps all its values, as the last three
        ' assertions check.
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
    Public Sub Cmd9_ReservedNameIsStoredOnClipboardAndNotProposedAgain()
        FFedge.DB.Config.AsBoolean(CI.UseNameGenerationHelper) = True
        FFedge.DB.Config.AsString(CI.DateinamenAssiPrefix) = Bez
        ' With these settings the first proposal is the prefix followed by 0000.
        FFedge.DB.Config.AsInteger(CI.DateinamenAssiPrefixAnzahlStellen) = -1
        ' No document is active; command 9 works without one.
        App.Activate(Nothing)
        Dim proposed = ""
        Expect("reservieren", Sub(f)
                                  ' The first dialog chooses the extension, and the second shows
                                  ' the proposed name and confirms it.
                                  f.Controls.OfType(Of ComboBox).First.SelectedItem = ".asm"
                                  f.DialogResult = DialogResult.OK
                              End Sub)
        Expect("reservieren", Sub(f)
                                  proposed = Ctl(Of TextBox)(f, "tbFilename").Text
                                  Ok(f)
                              End Sub)
        Host.Sink.OnCommand(9)
        Assert.Equal(Bez & "0000.asm", proposed)
        ' The full path of the reserved name is put on the clipboard.
        Assert.Equal(Path.Combine(Dir, proposed), Clipboard.GetText)
        Assert.Equal(proposed, Row(Path.Combine(Dir, proposed), "FileName"))
        FFedge.DB.SaveReservationToDB(Path.Combine(Dir, proposed))
        ' Reserving the same name again still leaves one row.
        Assert.Equal(1, Row(Path.Combine(Dir, proposed), "COUNT(*)"))
        Dim assi As New FFedge.frmAssiDateiname With {.Erweiterung = ".asm"}
        assi.AutoGenerateFileName()
        ' The reserved 0000 is not proposed again, so the next generated name ends in 0001.
        Assert.Equal(Bez & "0001.asm", assi.GenFilename)
        Using shown As New FFedge.frmAssiDateiname With {.Erweiterung = ".asm"}
            shown.Show()
            Assert.Equal(Bez, shown.Controls.Find("Prefix", True)(0).Text)   ' the saved prefix, also with "any prefix" saved
        End Using
        ' Any prefix: a name of only the number counts, "%" stays out of the name, and past the range's end there is none.
        FFedge.DB.Config.AsString(CI.DateinamenAssiPrefix) = "%"
        FFedge.DB.SaveReservationToDB(Path.Combine(Dir, "5005.asm"))
        assi = New FFedge.frmAssiDateiname With {.Erweiterung = ".asm"}
        assi.AutoGenerateFileName()
        ' The next number follows the highest reserved one: 5005 gives 5006.
        Assert.Equal("5006.asm", assi.GenFilename)
        FFedge.DB.SaveReservationToDB(Path.Combine(Dir, "9999.asm"))
        assi = New FFedge.frmAssiDateiname With {.Erweiterung = ".asm"}
        assi.AutoGenerateFileName()
        ' Once 9999 is taken, no name is generated and GenFilename stays Nothing.
        Assert.Null(assi.GenFilename)
    End Sub

    <Fact>
    Public Sub NextRevisionCodeAndName()
        ' Each case is a current code, a file name and the expected code with the new name. The
        ' numeric 007 becomes 008 and keeps its width. Az carries over to Ba, and the code is
        ' appended with a hyphen when the name lacks it. An empty code starts at A. A name that is
        ' only the code is replaced as a whole, so B.par becomes C.par.
        For Each c In {({"007", "teil-007.par", "008 teil-008.par"}), ({"Az", "ShaftAz.par", "Ba ShaftAz-Ba.par"}), ({"", "neu.par", "A neu-A.par"}), ({"B", "B.par", "C C.par"})}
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
        ' Searching by DokuBez and extension must find exactly this one revision, with its drawing
        ' number and name.
        Dim r = FFedge.DB.findRevisions(Bez, ".par").Single
        Assert.Equal({"A", d.FullName, "Z-1", "Welle"}, {r.RevBez, r.PathAndName, r.Zeichnungsnummer, r.Benennung})
    End Sub
End Class
