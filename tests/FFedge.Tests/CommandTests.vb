Imports CI = FastFinderCommons.Configuration.ConfigItem

''' <summary>
''' Commands 1, 3, 7, 10 and 11 (import/export, title block, replacing links, review, release) run
''' through the add-in's command sink on a document open in the stand-in, each dialog driven in turn.
''' </summary>
Public Class CommandTests
    Inherits AddinTest

    Public Sub New()
        ' Every command test runs with the Benutzerverwalter group, set through the base
        ' constructor.
        MyBase.New(Configuration.UserGroup.Benutzerverwalter)
    End Sub

    Private Shared Function Field(d As Doc, fid As DLM.FieldIDs) As String
        ' Reads one field through a new FFDocument over the document and returns it as text.
        Dim f As New FFedge.FFDocument(d)
        Return f(fid).asString
    End Function

    <Fact>
    Public Sub Cmd1_ExportEditImportRestoresValuesAndTypes()
        ' Name and value pairs become custom properties: Farbe is "rot" and Anzahl is the integer
        ' 3.
        Dim d = Open("props.par", "Farbe", "rot", "Anzahl", 3)
        ' Export, then change both properties in the document, then import; the assertions expect
        ' the import to restore "rot" and the integer 3, so the value types must survive the file.
        Expect("Excel", Sub(f)
                            Raise(Ctl(Of Button)(f, "ButtonExport"))
                            d.Properties.Item("Custom").Item("Farbe").Value = "blau"
                            d.Properties.Item("Custom").Item("Anzahl").Value = 5
                            Raise(Ctl(Of Button)(f, "ButtonImport"))
                            f.Close()
                        End Sub)
        ' These two steps match any caption and serve the dialogs opened while the Excel form
        ' runs: one is accepted, the next gets props.xlsx; once the queue is empty, the timer
        ' closes further dialogs, and the add-in's file dialogs with OK.
        Expect("", Sub(f) CType(f.AcceptButton, Button).PerformClick())
        Expect("", Sub(f) Choose(f, "props.xlsx"))
        ' OnCommand returns only after its dialogs are done, so the assertions see the final
        ' state.
        Host.Sink.OnCommand(1)
        Assert.True(File.Exists(Path.Combine(Dir, "props.xlsx")))
        Assert.Equal("rot", Custom(d, "Farbe"))
        Assert.Equal(CObj(3), Custom(d, "Anzahl"))
    End Sub

    <Fact>
    Public Sub Cmd3_TitleBlockWritesChangedFields()
        Dim d = Open("kopf.dft")
        Expect("Schriftkopf", Sub(f)
                                  ' The first value box is expected to hold the title, which must
                                  ' reach the document's Titel field after OK.
                                  Ctl(Of TextBox)(f, "Wert0").Text = "Welle 20"
                                  Raise(Ctl(Of Button)(f, "ButtonOK"))
                              End Sub)
        Host.Sink.OnCommand(3)
        Assert.Equal("Welle 20", Field(d, DLM.FieldIDs.Titel))
    End Sub

    <Fact>
    Public Sub Cmd7_ReplacesLinkByRevisionFromDatabase()
        ' Both revisions share Bez and are made outside the application, so only the database rows
        ' saved next can tell the dialog about revision B.
        Dim a = NewFile("welle-A.par", DocumentTypeConstants.igPartDocument, "DokuBez", Bez, "RevBez", "A")
        Dim b = NewFile("welle-B.par", DocumentTypeConstants.igPartDocument, "DokuBez", Bez, "RevBez", "B")
        For Each p In {a, b}
            FFedge.DB.SaveDocToDB(New FFedge.FFDocument(New Doc(App, p)), False)
        Next
        ' The assembly holds one link, which points at revision A.
        Dim d = Open("unit.asm", New XElement("Link", New XAttribute("path", a)))
        Dim revisions As String() = Nothing
        Expect("austauschen", Sub(f)
                                  ' Selecting the first link is expected to fill lvRevisionen,
                                  ' whose texts are captured before B is chosen.
                                  Ctl(Of ListView)(f, "lvLinks").Items(0).Selected = True
                                  Dim lv = Ctl(Of ListView)(f, "lvRevisionen")
                                  revisions = lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                                  lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "B").Selected = True
                                  Raise(lv)
                                  Raise(Ctl(Of Button)(f, "ButtonOK"))
                              End Sub)
        Host.Sink.OnCommand(7)
        Assert.Equal({"A", "B"}, revisions)
        ' After OK, the occurrence is expected to point at B's file.
        Assert.Equal(b, d.Occurrences.Item(1).OccurrenceFileName)
    End Sub

    <Fact>
    Public Sub Cmd10_ReviewSetsReviewerAndMailsThem()
        Dim cfg As New Configuration.ConfigClass
        cfg.Load()
        ' A reviewer with the Prüfer group and a mail address is saved to the database, so the
        ' review dialog can offer Bez.
        cfg.AsInteger(CI.UserGroup, "FF\" & Bez) = Configuration.UserGroup.Prüfer
        cfg.AsString(CI.UserEMail, "FF\" & Bez) = Bez & "@example.org"
        cfg.Save(New DLM)
        ' Port 0 lets the system pick a free port, which is read back for the SMTP server setting.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim received As New Text.StringBuilder
        ' A minimal SMTP server: it greets with 220, answers each command with 250 and DATA with
        ' 354, reads the message up to a line holding only ".", and records every line until QUIT.
        Dim server = Threading.Tasks.Task.Run(
            Sub()
                Using c = listener.AcceptTcpClient(), s = c.GetStream, r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                    w.WriteLine("220 test")
                    Dim line = r.ReadLine
                    While line IsNot Nothing AndAlso Not line.StartsWith("QUIT")
                        received.AppendLine(line)
                        If line.StartsWith("DATA") Then
                            w.WriteLine("354 go")
                            Do : line = r.ReadLine : received.AppendLine(line) : Loop Until line = "."
                        End If
                        w.WriteLine("250 ok")
                        line = r.ReadLine
                    End While
                    w.WriteLine("221 bye")
                End Using
            End Sub)
        FFedge.DB.Config.AsString(CI.SMTPServer) = "127.0.0.1:" & CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        FFedge.DB.Config.AsString(CI.MailFromAddress) = "fastfinder@example.org"
        Dim d = Open("review.par", "DokuBez", Bez)
        Expect("Prüfung", Sub(f)
                              Ctl(Of ListBox)(f, "lbPruefer").SelectedItem = Bez
                              Raise(Ctl(Of Button)(f, "ButtonOK"))
                          End Sub)
        Expect("E-Mail", Sub(f) Raise(Ctl(Of Button)(f, "ButtonSenden")))
        Host.Sink.OnCommand(10)
        ' Waits up to five seconds for the mail session to end before the listener is stopped.
        server.Wait(5000)
        listener.Stop()
        Assert.Equal(DocumentStatus.igStatusInReview, d.Status)
        Assert.Equal(Bez, Field(d, DLM.FieldIDs.Pruefer))
        ' The mail is expected to go to the reviewer's address and to name the document file.
        Assert.Contains("RCPT TO:<" & Bez & "@example.org>", received.ToString)
        Assert.Contains("review.par", received.ToString)
    End Sub

    <Fact>
    Public Sub Cmd11_ReleaseStampsAndWritesRow()
        Dim d = Open("frei.par", "DokuBez", Bez)
        Expect("Freigabe", Sub(f)
                               ' The first status in the list; the test then expects the current
                               ' user as Pruefer and 3 in the Status column of the document's Doks
                               ' row.
                               Ctl(Of ComboBox)(f, "cbStatus").SelectedIndex = 0
                               Raise(Ctl(Of Button)(f, "ButtonOK"))
                           End Sub)
        Host.Sink.OnCommand(11)
        Assert.Equal(Environment.UserName, Field(d, DLM.FieldIDs.Pruefer))
        Assert.Equal(3, Rows(DLM.tsDoks, "Path_and_filename", d.FullName, "Status"))
    End Sub
End Class
