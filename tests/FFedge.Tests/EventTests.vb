Imports CI = FastFinderCommons.Configuration.ConfigItem

''' <summary>The add-in's events and the commands that need no dialog, run as the host runs them.</summary>
Public Class EventTests
    Inherits AddinTest

    ''' <summary>
    ''' Every test in this class runs with the user group Anwender handed to AddinTest, so the
    ''' enabling checks below show what that group may and may not use.
    ''' </summary>
    Public Sub New()
        MyBase.New(Configuration.UserGroup.Anwender)
    End Sub

    ''' <summary>
    ''' Polls a command the way the host does. Flags and bitmap start at zero and OnCommandUpdateUI
    ''' fills them in. Text is passed by reference, so a caller can read the caption the sink
    ''' writes. Only bit 1 of flags decides the result, which these tests read as enabled: flags 3
    ''' gives True and flags 2 gives False.
    ''' </summary>
    Private Function UpdateUI(id As Integer, Optional ByRef text As String = "") As Boolean
        Dim flags = 0, bitmap = 0
        Host.Sink.OnCommandUpdateUI(id, flags, text, bitmap)
        Return (flags And 1) <> 0
    End Function

    <Fact>
    Public Sub ConnectRegistersCommandsWarnsAndEnables()
        ' Connecting must register 16 commands, ids 0 to 15. The entry at index 15 must begin with
        ' the add-in's name and a line feed before its caption.
        Assert.Equal(16, Host.Commands.Count)
        Assert.StartsWith("FFedge15" & vbLf & "über", Host.Commands(15))
        ' This test sets up no licence, so connecting must already have recorded the
        ' missing-licence message.
        Assert.Contains("Keine Lizenz", Dialogs)
        App.Documents.Open(NewFile("connect.par", DocumentTypeConstants.igPartDocument))
        ' Command 0 needs an open document, and with the part open it reports enabled.
        Assert.True(UpdateUI(0))
    End Sub

    <Fact>
    Public Sub CommandEnablingRules()
        App.Documents.Open(NewFile("rules.par", DocumentTypeConstants.igPartDocument))
        Assert.False(UpdateUI(3))   ' title block: drafts only
        Assert.True(UpdateUI(12))
        Assert.False(UpdateUI(11))  ' release: groups above Anwender
        Dim text = ""
        ' Command 7 is disabled for a part, yet the ByRef text still comes back with its caption.
        Assert.False(UpdateUI(7, text))
        Assert.Equal("Verwendete Teile/Modelle austauschen...", text)
        App.Activate(Nothing)       ' no document: only 9, 13, 14, 15
        ' Activating Nothing leaves no active document, so command 0 turns disabled while 13 stays
        ' enabled.
        Assert.False(UpdateUI(0))
        Assert.True(UpdateUI(13))
    End Sub

    <Fact>
    Public Sub OpenCloseQuitKeepRecordsAndRow()
        Dim p = NewFile("released.par", DocumentTypeConstants.igPartDocument)
        Dim d = CType(App.Documents.Open(p), Doc)
        ' A DLMState of 4 set before saving is what later shows up as Status 4 in the document
        ' table, and it is what makes the closed file read-only.
        d.Properties.Item("Custom").Add("DLMState", "4")
        ' Opening alone already records one open-document row for the path.
        Assert.Equal(1, Rows(DLM.tsOpenDoks, "Path_and_filename", p))
        d.Save()
        d.Close()
        ' Closing removes the open-document row, while the document row keeps the status taken
        ' from the file.
        Assert.Equal(0, Rows(DLM.tsOpenDoks, "Path_and_filename", p))
        Assert.Equal(4, Rows(DLM.tsDoks, "Path_and_filename", p, "Status"))
        Assert.True((File.GetAttributes(p) And FileAttributes.ReadOnly) <> 0)
        Dim q = NewFile("open.par", DocumentTypeConstants.igPartDocument)
        App.Documents.Open(q)
        ' Opening the same file a second time must not add a second open-document row.
        App.Documents.Open(q)
        Assert.Equal(1, Rows(DLM.tsOpenDoks, "Path_and_filename", q))
        App.Quit()
        ' Quitting clears every open-document row of the current user, not just the rows of
        ' documents closed one by one.
        Assert.Equal(0, Rows(DLM.tsOpenDoks, "Scan_User_Name", Environment.UserName))
    End Sub

    <Fact>
    Public Sub BeforeSaveStampsAndPrompts()
        ' The part's mass of 2.5 is what the draft's weight property must pick up through the
        ' link.
        Dim part = NewFile("shaft.par", DocumentTypeConstants.igPartDocument, New XAttribute("mass", 2.5))
        ' Two views, with scales 0.5 and 2, feed the scale property, and the link supplies the
        ' weight.
        Dim p = NewFile("shaft.dft", DocumentTypeConstants.igDraftDocument,
                        New XElement("View", New XAttribute("scale", 0.5)), New XElement("View", New XAttribute("scale", 2)),
                        New XElement("Link", New XAttribute("path", part)))
        Dim g As New DLM
        ' Declares Titel a required field for drafts. With the check switched on, saving a draft
        ' that lacks it must prompt with the file name and the label.
        g.SQLParam(DLM.tsEigenschaften, "Tabelle", "Pflichtfeld.dft")
        g.SQLParam(DLM.tsEigenschaften, "Ja_Nein", True)
        g.SQLParam(DLM.tsEigenschaften, "ID_Nr", "")
        g.SQLParam(DLM.tsEigenschaften, "Bezeichnung", "Titel")
        g.SQLExecute(g.CreateInsertCommandText(DLM.tsEigenschaften), 1, "DLM_SE", Nothing)
        FFedge.DB.Config.AsBoolean(CI.PflichtfelderCheckbeimSpeichern) = True
        Dim d = CType(App.Documents.Open(p), Doc)
        d.Status = DocumentStatus.igStatusInWork
        d.Save()
        ' The required-field check stays on only for this one save.
        FFedge.DB.Config.AsBoolean(CI.PflichtfelderCheckbeimSpeichern) = False
        Assert.Equal(Environment.UserName, Custom(d, "Letzte_Aenderung_von"))
        Assert.Equal(2.5, CDbl(Custom(d, "DLM_Gewicht")))
        ' Each view scale is written as a ratio in view order and joined with "; ". Scale 0.5
        ' gives 1:2 and scale 2 gives 2:1.
        Assert.Equal("1:2; 2:1", Custom(d, "DLM_Massstab"))
        Assert.Contains("Pflichtfeldeingabe (shaft.dft): Titel", Dialogs)
    End Sub

    <Fact>
    Public Sub ActiveDraftUpdatesOutOfDateViews()
        FFedge.DB.Config.AsBoolean(CI.zeichneProjectionenAutomatisch) = True
        ' The single view is stored as out of date, so only the automatic projection setting can
        ' bring it up to date when the draft opens.
        Dim p = NewFile("views.dft", DocumentTypeConstants.igDraftDocument, New XElement("View", New XAttribute("scale", 1), New XAttribute("upToDate", False)))
        Dim d = CType(App.Documents.Open(p), Doc)
        Assert.True(d.ActiveSheet.DrawingViews.Item(1).IsUpToDate)
    End Sub

    <Fact>
    Public Sub InPlacePartGetsPathTemplateAndRow()
        ' A backslash is put in front and slashes become backslashes, so the configured template
        ' has the form of a share path. It must come back from the event unchanged.
        Dim template = "\" & NewFile("template.par", DocumentTypeConstants.igPartDocument).Replace("/", "\")   ' on a share
        FFedge.DB.Config.AsString(CI.TeileTemplate) = template
        App.Documents.Open(NewFile("group.asm", DocumentTypeConstants.igAssemblyDocument))
        Dim fileName As String = Nothing, title As String = Nothing, tmpl As String = Nothing
        ' With all three values empty, the event proposes a part named after the active assembly
        ' in its directory: group.asm gives group.par.
        App.FileUI.RaiseCreateInPlacePartUI(fileName, title, tmpl)
        Assert.Equal(Path.Combine(Dir, "group.par"), fileName)
        Assert.Equal(template, tmpl)
        ' The event only proposes the name and template, so the test creates the file itself
        ' before opening it and checking the document row.
        File.Copy(template, fileName)
        App.Documents.Open(fileName)
        Assert.Equal(1, Rows(DLM.tsDoks, "Path_and_filename", fileName))
        ' An assembly never saved: after the message the dialog opens all the same.
        App.Documents.Add(DocumentTypeConstants.igAssemblyDocument)
        ' The two handlers act on the next two forms in turn. The message is closed, then the
        ' file-name dialog is filled in and confirmed.
        Expect("", Sub(f) f.Close())
        Expect("", Sub(f)
                       Ctl(Of TextBox)(f, "tbFilename").Text = Path.Combine(Dir, "loose.par")
                       Raise(Ctl(Of Button)(f, "ButtonOK"))
                   End Sub)
        App.FileUI.RaiseCreateInPlacePartUI(fileName, title, tmpl)
        Assert.Equal(Path.Combine(Dir, "loose.par"), fileName)
    End Sub

    <Fact>
    Public Sub ScaleInDbViewerDebugAndAboutCommandsRun()
        Dim p = NewFile("cmds.dft", DocumentTypeConstants.igDraftDocument, New XElement("View", New XAttribute("scale", 0.2)))
        Dim d = CType(App.Documents.Open(p), Doc)
        ' Command 4 writes the scale of the active draft: 0.2 gives 1:5.
        Host.Sink.OnCommand(4)
        Assert.Equal("1:5", Custom(d, "DLM_Massstab"))
        ' Command 12 writes the open document into the database, so exactly one document row
        ' exists afterwards.
        Host.Sink.OnCommand(12)
        Assert.Equal(1, Rows(DLM.tsDoks, "Path_and_filename", p))
        Dim viewer = Path.Combine(Dir, "viewer.sh"), marker = Path.Combine(Dir, "viewer.ran")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "touch " & marker & vbLf)
        ' The script must be executable before command 13 can start it as the viewer.
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        FFedge.DB.Config.AsString(CI.FFViewerPath) = viewer
        ' Command 13 starts the viewer without waiting for it. The loop below polls for the marker
        ' at most 50 times, 100 ms apart, which is about five seconds.
        Host.Sink.OnCommand(13)
        For i = 1 To 50
            If Not File.Exists(marker) Then Threading.Thread.Sleep(100)
        Next
        Assert.True(File.Exists(marker))
        Dim text = ""
        ' Command 14 toggles debug mode, and its caption flips between switching off and switching
        ' on.
        Host.Sink.OnCommand(14)
        UpdateUI(14, text)
        Assert.Equal("Fehlersuchmodus ausschalten", text)
        Host.Sink.OnCommand(14)
        UpdateUI(14, text)
        Assert.Equal("Fehlersuchmodus einschalten", text)
        Host.Sink.OnCommand(15)
        Assert.Contains("Über FFedge", Dialogs)
    End Sub

    <Fact>
    Public Sub SaveDocToDB_WritesRowCustomPropertiesAndLinks()
        Dim part = NewFile("bolt.par", DocumentTypeConstants.igPartDocument)
        Dim p = NewFile("unit.asm", DocumentTypeConstants.igAssemblyDocument, New XElement("Link", New XAttribute("path", part)), New XElement("Link", New XAttribute("path", part)))
        Dim d = CType(App.Documents.Open(p), Doc)
        d.Properties.Item("Custom").Add("Farbe", "rot")
        ' Saving the same document twice must update its row rather than add a second one.
        FFedge.DB.SaveDocToDB(New FFedge.FFDocument(d), False)
        FFedge.DB.SaveDocToDB(New FFedge.FFDocument(d), False)
        Assert.Equal(1, Rows(DLM.tsDoks, "Path_and_filename", p))
        Assert.Equal(".asm", Rows(DLM.tsDoks, "Path_and_filename", p, "FileType"))
        ' Devguid is the key under which the document's user properties are stored in BenutzDef.
        Dim id = Rows(DLM.tsDoks, "Path_and_filename", p, "Devguid")
        Dim g As New DLM
        g.SQLParam(DLM.tsBenutzDef, "DokId", id)
        ' As elsewhere in these tests, mode 2 reads a single value back and mode 1 runs a
        ' statement.
        Assert.Equal("rot", g.SQLExecute("SELECT SWert FROM BenutzDef WHERE DokId = @DokId AND Name = 'Farbe'", 2, "DLM_SE", Nothing))
        ' Two links to the same part become one row with Anzahl 2.
        Assert.Equal(2, Rows(DLM.tsVerbAssembPart, "LinkPathAndName", part, "Anzahl"))
    End Sub
End Class
