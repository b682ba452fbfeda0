Imports FastFinderCommons
Imports FastFinderCommons.DLM

''' <summary>
''' Picks a category path from KatTable, one level after the other. A row belongs to level i when
''' its key in column i is set and the key of the next deeper column is -1; its parent keys must
''' be those chosen above. On OK the Bezeichnung of each chosen level is written into the
''' document's five category fields (unused levels are removed), the texts getAliase reads back.
''' </summary>
Friend Class KategorisierungForm
    Private _KatTable As DataTable
    Private _Document As FFDocument
    Private ReadOnly Fids() As FieldIDs = {FieldIDs.Unterbaugruppe, FieldIDs.Unterunterbaugruppe, _
        FieldIDs.Untereinzelteil, FieldIDs.Unteruntereinzelteil, FieldIDs.Materialausprägung}
    ' Per level the key of each combo entry; entry 0 is the empty choice with key -1.
    Private ReadOnly Keys(4) As List(Of Integer)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(690, "Kategorisierung")
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        Dim letters() As String = {KategorieLetter(Kategorie.Baugruppe), KategorieLetter(Kategorie.Unterbaugruppe), _
            KategorieLetter(Kategorie.Unteranbaugruppe), KategorieLetter(Kategorie.Einzelteil), KategorieLetter(Kategorie.Unterteil)}
        For i As Integer = 0 To 4
            Labels(i).Text = DB.trans.late(258, "Kategorie") & " " & letters(i) & ":"
        Next
    End Sub

    Public WriteOnly Property KatTable() As DataTable
        Set(ByVal value As DataTable)
            _KatTable = value
        End Set
    End Property

    Public WriteOnly Property Document() As FFDocument
        Set(ByVal value As FFDocument)
            _Document = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the first level and preselects the levels the document already carries.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        FillLevel(0)
        For i As Integer = 0 To 4
            Dim idx As Integer = Ebenen(i).Items.IndexOf(_Document(Fids(i)).asString)
            If idx <= 0 Then Exit For
            Ebenen(i).SelectedIndex = idx
        Next
    End Sub

    Private Function KeyCol(ByVal i As Integer) As String
        Return DFN(Fids(i))
    End Function

    ''' <summary>
    ''' Lists the rows of level i under the keys chosen above and empties all deeper levels.
    ''' </summary>
    Private Sub FillLevel(ByVal i As Integer)
        For j As Integer = i To 4
            Ebenen(j).Items.Clear()
            Ebenen(j).Items.Add("")
            Keys(j) = New List(Of Integer)
            Keys(j).Add(-1)
            Ebenen(j).Enabled = False
        Next
        For Each row As DataRow In _KatTable.Rows
            Dim match As Boolean = CInt(row(KeyCol(i))) <> -1 AndAlso (i = 4 OrElse CInt(row(KeyCol(i + 1))) = -1)
            For j As Integer = 0 To i - 1
                If Not match Then Exit For
                match = CInt(row(KeyCol(j))) = Keys(j)(Ebenen(j).SelectedIndex)
            Next
            If match Then
                Keys(i).Add(CInt(row(KeyCol(i))))
                Ebenen(i).Items.Add(CStr(row("Bezeichnung")))
            End If
        Next
        Ebenen(i).Enabled = Ebenen(i).Items.Count > 1
    End Sub

    Private Sub Ebene_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer = Array.IndexOf(Ebenen, sender)
        ' -1 comes from Items.Clear inside FillLevel, which empties the deeper levels itself.
        If i >= 4 OrElse Ebenen(i).SelectedIndex < 0 Then Return
        FillLevel(i + 1)
        If Ebenen(i).SelectedIndex = 0 Then Ebenen(i + 1).Enabled = False
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        Schreiben()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the chosen levels into the document; levels left empty are removed.
    ''' </summary>
    Friend Sub Schreiben()
        For i As Integer = 0 To 4
            Dim text As String = ""
            If Ebenen(i).SelectedIndex > 0 Then text = CStr(Ebenen(i).SelectedItem)
            If text.Length = 0 Then
                _Document(Fids(i)) = Nothing
            Else
                _Document(Fids(i)) = New FFDocument.SEPropType(text, DB.Config.DocColumn(Fids(i)))
            End If
        Next
    End Sub
End Class
