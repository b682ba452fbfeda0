''' <summary>
''' Lists every used part or model (Links) with the revisions the database knows of it. Clicking a
''' revision, or picking any file with "Datei wählen..." (starting in InitialDirectory), chooses the
''' replacement of the selected link. SelectedLinks are the links whose choice differs from the
''' file in use.
''' </summary>
Friend Class SelRevisionsForm
    ''' <summary>
    ''' Starts as an empty list so that SelectedLinks works before Links is set. The Links setter
    ''' replaces it with the caller's list, so choices made through Waehle are written onto the
    ''' caller's DB.Link objects.
    ''' </summary>
    Private _Links As List(Of DB.Link) = New List(Of DB.Link)
    Private _InitialDirectory As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(718, "Verwendete Teile oder Modelle austauschen...")
        chLinkBez.Text = DB.trans.late(1114, "Teil / Modell")
        chLinkDatei.Text = DB.trans.late(1115, "Verwendet")
        chLinkNeu.Text = DB.trans.late(1116, "Ersetzen durch")
        chRev.Text = DB.trans.late(308, "Revision")
        chRevDatei.Text = DB.trans.late(1117, "Datei")
        chRevZNr.Text = DB.trans.late(1118, "Zeichnungsnummer")
        chRevBenennung.Text = DB.trans.late(1119, "Benennung")
        ButtonDatei.Text = DB.trans.late(1120, "Datei wählen...")
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
    End Sub

    Public WriteOnly Property InitialDirectory() As String
        Set(ByVal value As String)
            _InitialDirectory = value
        End Set
    End Property

    Public WriteOnly Property Links() As List(Of DB.Link)
        Set(ByVal value As List(Of DB.Link))
            _Links = value
            ' Clearing first means that setting Links again replaces the rows instead of adding to
            ' them. The third column, the replacement, starts empty.
            lvLinks.Items.Clear()
            For Each l As DB.Link In value
                Dim lvi As New ListViewItem(New String() {l.Bezeichnung, IO.Path.GetFileName(l.PathAndName), ""})
                ' The row keeps its link in Tag, so CurrentItem callers reach the DB.Link without
                ' looking up an index.
                lvi.Tag = l
                lvLinks.Items.Add(lvi)
            Next
        End Set
    End Property

    Public ReadOnly Property SelectedLinks() As List(Of DB.Link)
        Get
            ' A link counts only when a choice was made and it differs from the file in use,
            ' ignoring case. For example, choosing "C:\A\p.par" for "c:\a\P.PAR" does not count.
            Return _Links.FindAll(Function(l) Not String.IsNullOrEmpty(l.SelectedLink) AndAlso _
                Not String.Equals(l.SelectedLink, l.PathAndName, StringComparison.OrdinalIgnoreCase))
        End Get
    End Property

    ''' <summary>
    ''' Returns the first selected row, or Nothing when no row is selected. Every caller returns
    ''' early on Nothing.
    ''' </summary>
    Private Function CurrentItem() As ListViewItem
        If lvLinks.SelectedItems.Count = 0 Then Return Nothing
        Return lvLinks.SelectedItems(0)
    End Function

    ''' <summary>
    ''' Sets the replacement of the selected link and shows it in its row.
    ''' </summary>
    Friend Sub Waehle(ByVal pathAndName As String)
        Dim lvi As ListViewItem = CurrentItem()
        ' With no link row selected, the chosen file is dropped.
        If lvi Is Nothing Then Return
        CType(lvi.Tag, DB.Link).SelectedLink = pathAndName
        ' SubItems(2) is the replacement column that Links creates empty. Only the file name is
        ' shown; the full path stays in SelectedLink.
        lvi.SubItems(2).Text = IO.Path.GetFileName(pathAndName)
    End Sub

    Private Sub lvLinks_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvLinks.SelectedIndexChanged
        ' SelectedIndexChanged also fires when the selection is removed. Clearing first leaves the
        ' revision list empty in that case.
        lvRevisionen.Items.Clear()
        Dim lvi As ListViewItem = CurrentItem()
        If lvi Is Nothing Then Return
        For Each r As DB.Revision In CType(lvi.Tag, DB.Link).Revisions
            Dim rvi As New ListViewItem(New String() {r.RevBez, r.PathAndName, r.Zeichnungsnummer, r.Benennung})
            rvi.Tag = r
            lvRevisionen.Items.Add(rvi)
        Next
    End Sub

    Private Sub lvRevisionen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lvRevisionen.Click
        If lvRevisionen.SelectedItems.Count = 0 Then Return
        ' The revision's path goes to whichever link row is selected at the time of the click.
        Waehle(CType(lvRevisionen.SelectedItems(0).Tag, DB.Revision).PathAndName)
    End Sub

    Private Sub ButtonDatei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDatei.Click
        Dim lvi As ListViewItem = CurrentItem()
        If lvi Is Nothing Then Return
        ' The filter admits only the extension of the file in use. For example, ".par" gives
        ' "*.par|*.par".
        Dim ext As String = IO.Path.GetExtension(CType(lvi.Tag, DB.Link).PathAndName)
        Using ofd As New OpenFileDialog
            ofd.InitialDirectory = _InitialDirectory
            ofd.Filter = "*" & ext & "|*" & ext
            ' Cancel leaves the current choice unchanged.
            If ofd.ShowDialog(Me) = DialogResult.OK Then Waehle(ofd.FileName)
        End Using
    End Sub
End Class
