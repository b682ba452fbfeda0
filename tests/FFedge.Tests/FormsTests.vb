Imports System.Net
Imports System.Net.Sockets
Imports FastFinderCommons.DLM
Imports CI = FastFinderCommons.Configuration.ConfigItem

''' <summary>
''' The add-in's own dialogs (import/export, categorising, title block, link replacement, review
''' mail, release, taking values from the model), driven through their members the way a user's
''' clicks would. Needs the SQL stand-in named in the registry and a display (xvfb).
''' </summary>
Public Class FormsTests
    Private ReadOnly App As New SolidEdgeFramework.Application
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath, "ffforms-" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    Private Function Open(name As String, kind As DocumentTypeConstants, ParamArray content As Object()) As Doc
        Dim d As New Doc(New SolidEdgeFramework.Application, Nothing, kind)
        d.X.Root.Add(content)
        d.SaveAs(Path.Combine(Dir, name))
        Return CType(App.Documents.Open(d.FullName), Doc)
    End Function

    Private Shared Function Field(d As Doc, fid As FieldIDs) As String
        Dim f As New FFedge.FFDocument(d)
        Return f(fid).asString
    End Function

    <Fact>
    Public Sub ImportExport_RoundTripThroughWorkbook()
        Dim d = Open("props.par", DocumentTypeConstants.igPartDocument)
        d.Properties.Item("Custom").Add("Farbe", "rot")
        d.Properties.Item("Custom").Add("Menge", 3)
        Dim form As New FFedge.ImportExportForm(d)
        Dim xlsx = Path.Combine(Dir, "props.xlsx")
        form.Export(xlsx)
        d.Properties.Item("Custom").Item("Farbe").Value = "blau"
        Assert.True(form.Import(xlsx) >= 2)
        Assert.Equal("rot", d.Properties.Item("Custom").Item("Farbe").Value)
        Assert.Equal(3.0, CDbl(d.Properties.Item("Custom").Item("Menge").Value))
    End Sub

    <Fact>
    Public Sub Schriftkopf_WritesChangedFieldsIntoDraft()
        Dim d = Open("kopf.dft", DocumentTypeConstants.igDraftDocument)
        Dim form As New FFedge.SchriftkopfForm(d)
        form.Werte(Array.IndexOf(FFedge.SchriftkopfForm.Felder, FieldIDs.Titel)).Text = "Welle 20"
        form.Schreiben()
        Assert.Equal("Welle 20", Field(d, FieldIDs.Titel))
    End Sub

    <Fact>
    Public Sub SelRevisions_ReturnsOnlyChangedLinks()
        Dim revs As New List(Of FFedge.DB.Revision) From {
            New FFedge.DB.Revision("Welle", "A", "/p/welle-A.par", "", ""), New FFedge.DB.Revision("Welle", "B", "/p/welle-B.par", "", "")}
        Dim a As New FFedge.DB.Link("/p/welle-A.par", "Welle", revs, Nothing)
        Dim b As New FFedge.DB.Link("/p/nabe.par", "Nabe", New List(Of FFedge.DB.Revision), Nothing)
        Using form As New FFedge.SelRevisionsForm With {.Links = New List(Of FFedge.DB.Link) From {a, b}}
            form.Show()
            form.lvLinks.Items(0).Selected = True
            Assert.Equal(2, form.lvRevisionen.Items.Count)
            form.Waehle("/p/welle-B.par")
            form.lvLinks.Items(1).Selected = True
            form.Waehle("/p/nabe.par")
            Assert.Equal({a}, form.SelectedLinks.ToArray)
        End Using
        Assert.Equal("/p/welle-B.par", a.SelectedLink)
    End Sub

    <Fact>
    Public Sub EMail_SendsThroughConfiguredSmtpServer()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim received As New Text.StringBuilder
        Dim server = Threading.Tasks.Task.Run(
            Sub()
                Using c = listener.AcceptTcpClient(), s = c.GetStream, r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                    w.WriteLine("220 test")
                    Dim line = r.ReadLine
                    While line IsNot Nothing
                        received.AppendLine(line)
                        If line.StartsWith("DATA") Then
                            w.WriteLine("354 go")
                            Do : line = r.ReadLine : received.AppendLine(line) : Loop Until line = "."
                            w.WriteLine("250 ok")
                        ElseIf line.StartsWith("QUIT") Then
                            w.WriteLine("221 bye") : Exit While
                        Else
                            w.WriteLine("250 ok")
                        End If
                        line = r.ReadLine
                    End While
                End Using
            End Sub)
        FFedge.DB.Config.AsString(CI.SMTPServer) = "127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port
        FFedge.DB.Config.AsString(CI.MailFromAddress) = "fastfinder@example.org"
        Dim d = Open("review.par", DocumentTypeConstants.igPartDocument)
        d.Status = DocumentStatus.igStatusInReview
        Dim mail As New FFedge.E_Mail(New FFedge.FFDocument(d), "Bitte prüfen")
        Assert.Contains("review.par", mail.tbBetreff.Text)
        mail.tbAn.Text = "pruefer@example.org"
        mail.Senden()
        server.Wait(5000)
        listener.Stop()
        Assert.Contains("RCPT TO:<pruefer@example.org>", received.ToString)
        Assert.Contains("MAIL FROM:<fastfinder@example.org>", received.ToString)
    End Sub

    <Fact>
    Public Sub Freigabe_PreselectsAndReturnsStatus()
        Using form As New FFedge.FreigabeForm With {.Status = 5}
            form.Show()
            Assert.Equal(2, form.cbStatus.SelectedIndex)
            form.cbStatus.SelectedIndex = 3
            form.ButtonOK.PerformClick()
            Assert.Equal(0, form.Status)
        End Using
    End Sub
End Class
