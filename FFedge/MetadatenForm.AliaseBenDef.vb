' Backs part of a metadata dialog: it opens attached files, fills seven alias combo boxes from a
' categorization table, and edits a list of custom document properties. getAliase resolves the
' document's up to five category levels into table keys, one level after another. It then reads
' every description column from the row that matches the full key path; both alias buttons fill
' the combo boxes from that result. The property editor keeps its state in controls:
' bBenDefCommit.Tag holds the property being edited (Nothing means add), and cbBenDefType holds
' BenDefTypeItem entries. Commit and remove set BenDefChanged.
Imports FastFinderCommons

Partial Friend Class MetadatenForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Combo box entry that shows a type's display name through ToString and carries the integer
    ''' type code, which bBenDefCommit_Click reads back.
    ''' </summary>
    Private Class BenDefTypeItem
        Private _name As String
        Private _value As Integer
        Public Sub New(ByVal name As String, ByVal v As Integer)
            _name = name
            _value = v
        End Sub
        Public Overrides Function ToString() As String
            Return _name
        End Function
        Public ReadOnly Property Value() As Integer
            Get
                Return _value
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Each selected row's second column holds a file path; errors are caught per item, so the
    ''' remaining selected files are still tried.
    ''' </summary>
    Private Sub BtnOeffnen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOeffnen.Click
        For Each li As ListViewItem In lvZusDoku.SelectedItems
            Try
                If IO.File.Exists(li.SubItems(1).Text) Then
                    ' The quotes keep a path that contains spaces together as one argument for the
                    ' shell.
                    System.Diagnostics.Process.Start("""" & li.SubItems(1).Text & """")
                Else
                    MsgBox(String.Format(DB.trans.late(910, "Die Datei '{0}' existiert nicht mehr."), li.SubItems(1).Text), MsgBoxStyle.Information, DB.trans.late(912, "Datei existiert nicht"))
                End If
            Catch ex As Exception
                MsgBox(String.Format(DB.trans.late(913, "Fehler beim Öffnen von '{0}' . ") + ex.Message + ".", li.SubItems(1).Text), MsgBoxStyle.Information, DB.trans.late(914, "Fehler beim Öffnen"))
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Overwrites the alias boxes only after the user confirms with OK; when getAliase returns
    ''' Nothing, nothing changes.
    ''' </summary>
    Private Sub btnAliaseAusKategorisierung_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAliaseAusKategorisierung.Click
        Dim AktWerte() As String = getAliase(Document)
        If AktWerte IsNot Nothing Then
            If MsgBox(DB.trans.late(916, "Die ausgewählten Bezeichnungen werden mit den für die Dokument-Kategorisierung definierten Bezeichnungen überschrieben. Wollen Sie fortfahren?"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                ' Assumes the returned array has at least seven entries, taken in Hauptwert
                ' declaration order.
                cbAliasA.Text = AktWerte(0)
                cbAliasB.Text = AktWerte(1)
                cbAliasC.Text = AktWerte(2)
                cbAliasD.Text = AktWerte(3)
                cbAliasE.Text = AktWerte(4)
                cbAliasF.Text = AktWerte(5)
                cbAliasG.Text = AktWerte(6)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entnimmt dem übergebenen Dokument die aktuell eingestellten Aliase.
    ''' </summary>
    ''' <param name="FFDoc">das Dokument, das analysiert werden soll</param>
    ''' <returns>Ein Feld mit einer Bezeichnung je Hauptwert, oder Nothing, falls keine Daten verfügbar sind,
    ''' der Dokumenttyp nicht kategorisiert wird oder ein eingetragener Wert nicht gefunden wurde</returns>
    Private Function getAliase(ByVal FFDoc As FFDocument) As String()

        ' Without available data there is nothing to look up, so no aliases are returned and no
        ' message is shown.
        If Not DB.isDataAvailable(False) Then
            Return Nothing
        End If

        Dim KatTable As DataTable
        ' The document type picks which categorization table to search; types without a table
        ' return Nothing silently.
        Select Case DB.getKatTypeFromDocumentTypeConstants(FFDoc.SEDocument.Type)
            Case Configuration.KatType.Baugruppe
                KatTable = DB.KatAssemb
            Case Configuration.KatType.Teil
                KatTable = DB.KatPart
            Case Configuration.KatType.Zeichnung
                KatTable = DB.KatDraft
            Case Else
                Return Nothing
        End Select

        ' One resolved key per level, with -1 meaning the level is not resolved; the final lookup
        ' below compares rows against -1 for the unresolved levels.
        Dim lastFound(4) As Integer

        'Den Startwert für die Alias-Ermittlung kann ich nicht aus dem Titel ableiten, sondern nur aus der Key-Spalte, 
        'die ganze Bezeichnung führt oft zu falschen Ergebnissen
        lastFound(0) = -1
        lastFound(1) = -1
        lastFound(2) = -1
        lastFound(3) = -1
        lastFound(4) = -1

        ' The column order must match the Select Case below, because level i reads document field
        ' i and is keyed by KeyCols(i).
        Dim KeyCols() As String = New String() {DFN(FieldIDs.Unterbaugruppe), DFN(FieldIDs.Unterunterbaugruppe), _
                                DFN(FieldIDs.Untereinzelteil), DFN(FieldIDs.Unteruntereinzelteil), DFN(FieldIDs.Materialausprägung)}

        ' Index of the first level whose text has no matching row; it stays -1 when every filled
        ' level resolved.
        Dim LastNotFoundH As Integer = -1

        'Parsen des Dokument-Aliases
        For i As Integer = 0 To lastFound.Length - 1

            Dim ValString As String = ""
            Dim Spalte As String = KeyCols(i)
            Dim tiefereSpalte As String
            ' The deepest level has no child column, so the "is not a child row" test is skipped
            ' for it.
            If i = 4 Then
                tiefereSpalte = Nothing
            Else
                tiefereSpalte = KeyCols(i + 1)
            End If

            Select Case i
                Case 0
                    ValString = FFDoc(FieldIDs.Unterbaugruppe).asString
                Case 1
                    ValString = FFDoc(FieldIDs.Unterunterbaugruppe).asString
                Case 2
                    ValString = FFDoc(FieldIDs.Untereinzelteil).asString
                Case 3
                    ValString = FFDoc(FieldIDs.Unteruntereinzelteil).asString
                Case 4
                    ValString = FFDoc(FieldIDs.Materialausprägung).asString
            End Select

            ' An empty level ends parsing and leaves the deeper levels at -1. Example: levels 0
            ' and 1 are filled and level 2 is empty, so lastFound becomes {k0,k1,-1,-1,-1}.
            If ValString.Length > 0 Then
                'Tabellen durchsuchen!
                lastFound(i) = -1
                'Da kann aber auch Mist bei rauskommen ...
                For Each row As DataRow In KatTable.Rows
                    ' A row qualifies when all shallower keys equal the ones already found, its
                    ' next deeper key is -1, and its Bezeichnung equals the document text. The -1
                    ' test selects the row that describes this level itself, not one of its
                    ' children. The first qualifying row wins.
                    Dim match As Boolean = True
                    For j As Integer = 0 To i - 1
                        If row(KeyCols(j)) <> lastFound(j) Then
                            match = False
                            Exit For        'Muss dieser Wert partout gleich sein.
                        End If
                    Next
                    'match = true   --> Schlüssel zumindest für die bisherigen Attribute gleich. 
                    If match AndAlso _
                        (tiefereSpalte Is Nothing OrElse row(tiefereSpalte) = -1) AndAlso _
                            row("Bezeichnung") = ValString Then
                        lastFound(i) = row(Spalte)
                        Exit For
                    End If
                Next
                ' A filled level with no qualifying row stops parsing and is reported below.
                If lastFound(i) = -1 Then
                    LastNotFoundH = i
                    Exit For
                End If
            Else
                Exit For
            End If
        Next

        If Not LastNotFoundH = -1 Then
            ' Category letters in level order, so the index of the failed level names the matching
            ' category in the message.
            Dim HName() As String = New String() {KategorieLetter(Kategorie.Baugruppe), KategorieLetter(Kategorie.Unterbaugruppe), _
               KategorieLetter(Kategorie.Unteranbaugruppe), KategorieLetter(Kategorie.Einzelteil), KategorieLetter(Kategorie.Unterteil)}
            MsgBox(String.Format(DB.trans.late(915, "Der in Kategorie {0} eingetragene Wert konnte in der Kategorisierungs-Tabelle nicht gefunden werden. " + _
                "Eine Übernahme der Bezeichnungen ist nicht möglich. Kategorisieren Sie dieses Dokument zuerst erneut."), HName(LastNotFoundH)), _
                    MsgBoxStyle.Exclamation, Nothing)
            Return Nothing
        Else

            'Alias-Ermittlung ausgehend von Kategorisierungs Id
            Dim absAlias(System.Enum.GetValues(GetType(Hauptwert)).Length - 1) As String
            ' A row must match all five key columns, including -1 for the unresolved levels. In
            ' the example above, that selects the row for level 1 itself. If no row matches,
            ' absAlias is returned with its entries still Nothing.
            For Each row As DataRow In KatTable.Rows
                Dim match As Boolean = True
                For j As Integer = 0 To lastFound.Length - 1
                    If row(KeyCols(j)) <> lastFound(j) Then
                        match = False
                        Exit For        'Muss dieser Wert partout gleich sein.
                    End If
                Next
                'match = true   --> Schlüssel zumindest für die bisherigen Attribute gleich. 
                If match Then
                    'match auch für die letzte Spalte gegeben                
                    For k As Integer = 0 To absAlias.Length - 1
                        ' Takes the k-th Hauptwert value in declaration order and reads its
                        ' description column; DBNull becomes an empty string.
                        Dim h As Hauptwert = System.Enum.GetValues(GetType(Hauptwert)).GetValue(k)
                        If row(HauptwertDescrColumn(h)) Is DBNull.Value Then
                            absAlias(k) = ""
                        Else
                            absAlias(k) = row(HauptwertDescrColumn(h))
                        End If
                    Next
                    Exit For
                End If
            Next
            Return absAlias

        End If

    End Function

    ''' <summary>
    ''' Only the first selected item is shown, because the loop returns at once; with no selection
    ''' the editor switches to entering a new property.
    ''' </summary>
    Private Sub LVBenDef_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVBenDef.SelectedIndexChanged
        For Each li As ListViewItem In LVBenDef.SelectedItems
            Dim cp As FFDocument.CustomProperty = li.Tag
            ShowCustomProperty(cp)
            Return
        Next
        OfferNewCustomProperty()
    End Sub

    ''' <summary>
    ''' The commit button's Tag keeps the property object itself, so commit later edits it in place
    ''' and finds its list item by reference.
    ''' </summary>
    Private Sub ShowCustomProperty(ByVal cp As FFDocument.CustomProperty)

        ShowBenDefType(cp.Type)
        tbBenDefName.Text = cp.Name
        cbBenDefValue.Tag = cp.Name
        cbBenDefValue.Text = cp.ValueAsString

        bBenDefRemove.Enabled = True
        bBenDefCommit.Text = DB.trans.late(917, "Ändern")
        bBenDefCommit.Tag = cp
    End Sub

    Private Sub OfferNewCustomProperty()

        ' Resets the type combo to code 30 and clears the name and value boxes before switching to
        ' add mode.
        ShowBenDefType(30)
        tbBenDefName.Text = ""
        cbBenDefValue.Text = ""

        OfferAddCustomProperty()
    End Sub

    ''' <summary>
    ''' A Nothing Tag is what makes bBenDefCommit_Click create a new property.
    ''' </summary>
    Private Sub OfferAddCustomProperty()
        bBenDefRemove.Enabled = False
        bBenDefCommit.Text = DB.trans.late(335, "Hinzufügen")
        bBenDefCommit.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the type list from KnownTypes. A code that is not among the known types gets an
    ''' extra "Unknown (t)" entry, so it stays selected and is saved back unchanged.
    ''' </summary>
    Private Sub ShowBenDefType(ByVal t As Integer)
        ' cbBenDefType 
        Dim names As Collections.Hashtable = FFDocument.CustomProperty.KnownTypes()
        Dim offset As Integer = -1
        cbBenDefType.Items.Clear()
        For Each type As Integer In names.Keys
            Dim n As Integer = cbBenDefType.Items.Add(New BenDefTypeItem(names(type), type))
            If (type = t) Then
                offset = n
            End If
        Next
        If (offset = -1) Then
            offset = cbBenDefType.Items.Add(New BenDefTypeItem(String.Format(DB.trans.late(918, "Unbekannt ({0})"), t), t))
        End If
        cbBenDefType.SelectedIndex = offset
    End Sub

    Private Sub bBenDefRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bBenDefRemove.Click
        ' The selection is copied first, because removing items changes SelectedItems. Afterward
        ' the item at the last removed index, or the nearest one above it, is selected. Example:
        ' removing index 3 of 4 leaves 3 items, so index 2 is selected; an empty list ends the
        ' loop at -1.
        Dim sel As New ArrayList(LVBenDef.SelectedItems)
        Dim idxRemoved As Integer = -1
        For Each lvi As ListViewItem In sel
            idxRemoved = lvi.Index
            lvi.Remove()
        Next
        While (idxRemoved <> -1)
            If (idxRemoved < LVBenDef.Items.Count) Then
                LVBenDef.Items(idxRemoved).Selected = True
                Exit While
            End If
            idxRemoved -= 1
        End While
        BenDefChanged = True
    End Sub

    Private Sub bBenDefCommit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bBenDefCommit.Click

        ' A Nothing Tag means add; otherwise cp is the existing property being edited.
        Dim cp As FFDocument.CustomProperty = bBenDefCommit.Tag
        Dim isAdd As Boolean = (cp Is Nothing)
        Dim oldType As Integer
        Dim newType As Integer = DirectCast(cbBenDefType.SelectedItem, BenDefTypeItem).Value

        If (isAdd) Then

            ' Before adding, rejects a name that equals an existing property's name, using a
            ' case-sensitive comparison; cp is reused here and is replaced below.
            For Each li As ListViewItem In LVBenDef.Items
                cp = li.Tag
                If (cp.Name.Equals(tbBenDefName.Text)) Then
                    MessageBox.Show(DB.trans.late(919, "Eine Eigenschaft mit diesem Namen existiert bereits. Geben Sie einen anderen Namen ein."), DB.trans.late(15, "Fehler"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    tbBenDefName.Focus()
                    Return
                End If

            Next

            If (tbBenDefName.Text.Length = 0) Then
                MessageBox.Show(DB.trans.late(920, "Geben Sie einen Namen für die neue Eigenschaft ein."), DB.trans.late(15, "Fehler" _
                                ), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tbBenDefName.Focus()
                Return
            End If

            ' oldType only gives the error path a value to restore.
            oldType = 1
            cp = New FFDocument.CustomProperty(tbBenDefName.Text, Nothing, newType)
        Else
            oldType = cp.Type
            ' The type is set before the value, so the value is parsed under the new type; if
            ' parsing fails, the old type is restored.
            cp.Type = newType
        End If

        Try
            ' Conversion can throw for text that doesn't fit the type; the user sees the message
            ' and the list stays unchanged.
            cp.ValueAsString = cbBenDefValue.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message, DB.trans.late(15, "Fehler"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cp.Type = oldType
            cbBenDefValue.Focus()
            Return
        End Try

        If (isAdd) Then
            AddBenDef(cp)
        Else
            ' The name is applied only after the value succeeded; the loop finds the list item
            ' whose Tag is this same object.
            cp.Name = tbBenDefName.Text
            For Each li As ListViewItem In LVBenDef.Items
                If (li.Tag Is cp) Then
                    UpdateBenDefItem(li)
                End If
            Next
        End If

        ' Marks the property list as modified.
        BenDefChanged = True

    End Sub

    Private Sub tbBenDefName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBenDefName.TextChanged

    End Sub

    ''' <summary>
    ''' Runs the categorization dialog with the table for this document type, then fills the aliases
    ''' automatically without asking. It does so only when all seven alias boxes are empty and the
    ''' document's FileRef field is set.
    ''' </summary>
    Private Sub BtnKategorisieren_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnKategorisieren.Click

        Dim KF As New KategorisierungForm()
        Select Case DB.getKatTypeFromDocumentTypeConstants(Document.SEDocument.Type)
            Case Configuration.KatType.Baugruppe
                KF.KatTable = DB.KatAssemb
            Case Configuration.KatType.Teil
                KF.KatTable = DB.KatPart
            Case Configuration.KatType.Zeichnung
                KF.KatTable = DB.KatDraft
            Case Else
                MsgBox(DB.trans.late(921, "Dokumente diesen Typs werden nicht kategorisiert."), MsgBoxStyle.Information, Nothing)
                Return
        End Select
        KF.Document = Document

        KF.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        KF.Dispose()
        'Nach der Kategorisierung erhält das Dokument die Aliase, die in der Kategorisierungs-
        'Datenbank eingetragen sind.
        If cbAliasA.Text.Length + cbAliasB.Text.Length + cbAliasC.Text.Length + _
            cbAliasD.Text.Length + cbAliasE.Text.Length + cbAliasF.Text.Length + cbAliasG.Text.Length = 0 Then
            'Nur wenn noch keine Alias-Werte in der Dokumenten-Maske stehen
            If Document(FieldIDs.FileRef).isSet Then
                Dim AktWerte() As String = getAliase(Document)
                If Not AktWerte Is Nothing Then
                    cbAliasA.Text = AktWerte(0)
                    cbAliasB.Text = AktWerte(1)
                    cbAliasC.Text = AktWerte(2)
                    cbAliasD.Text = AktWerte(3)
                    cbAliasE.Text = AktWerte(4)
                    cbAliasF.Text = AktWerte(5)
                    cbAliasG.Text = AktWerte(6)
                End If
            End If
        End If

    End Sub


End Class
