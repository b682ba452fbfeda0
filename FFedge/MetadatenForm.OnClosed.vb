' Edits a CAD document's metadata on a form and copies the fields back into the document's
' property table when the form closes with OK. Buttons fill fields from the file name, from the
' current user and time, or from values picked in a ModelToDraftForm dialog. State that has no
' matching control, ModelRevDatum and BenDefChanged, is held in fields until closing. Two list
' views carry data read at close: lvZusDoku rows hold extra file paths whose Tag is a slot index
' into Document.ZusDoku, and LVBenDef rows hold CustomProperty objects in their Tag. The handlers
' shown change only controls and fields; Document is written only in OnClosed, and only when the
' result is OK.
Imports System.IO

Imports FFDocument.SEDocumentTypes

Imports FastFinderCommons
Imports SolidEdgeFramework
Imports SolidEdgeAssembly
Imports SolidEdgePart
Imports SolidEdgeFrameworkSupport
Imports SolidEdgeConstants = SolidEdgeFramework.SolidEdgeConstants
Imports System.Runtime.InteropServices.Marshal

Partial Friend Class MetadatenForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes back only when DialogResult is OK, so any other result leaves Document as it was
    ''' before the base class raises Closed. Each property is replaced by a new SEPropType that
    ''' pairs the control's text with the column that DB.Config.DocColumn gives for that field ID.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Document.PropertyItems(DLM.FieldIDs.DokuBez) = New FFDocument.SEPropType(DokuBez.Text, DB.Config.DocColumn(DLM.FieldIDs.DokuBez))
            Document.PropertyItems(DLM.FieldIDs.Nummer) = New FFDocument.SEPropType(ANr.Text, DB.Config.DocColumn(DLM.FieldIDs.Nummer))
            ' The revision stamp is set only when the revision letter or text differs from
            ' Document, so saving an unchanged revision keeps the old date and author. Example:
            ' Document has RevBez "A" and "B" is typed, so RevBez, RevText, RevDatum = Now and
            ' RevisionVon = current user are all set.
            If RevText.Text <> Document.RevText Or RevBez.Text <> Document.RevBez Then
                Document.RevBez = RevBez.Text
                Document.RevText = RevText.Text
                Document.PropertyItems(DLM.FieldIDs.RevDatum) = New FFDocument.SEPropType(Now, DB.Config.DocColumn(DLM.FieldIDs.RevDatum))
                Document.RevisionVon = DB.GlobalDLM.UserName
            End If
            ' A revision date taken over from the model replaces the stamp.
            If ModelRevDatum IsNot Nothing Then Document.PropertyItems(DLM.FieldIDs.RevDatum) = New FFDocument.SEPropType(ModelRevDatum, DB.Config.DocColumn(DLM.FieldIDs.RevDatum))
            If Me.Material.Text <> Document.Material Then Document.Material = Me.Material.Text
            Document.PropertyItems(DLM.FieldIDs.Projekt) = New FFDocument.SEPropType(Me.Projekt.Text, DB.Config.DocColumn(DLM.FieldIDs.Projekt))
            Document.PropertyItems(DLM.FieldIDs.UserDef1) = New FFDocument.SEPropType(Me.UserDef1.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef1))
            Document.PropertyItems(DLM.FieldIDs.UserDef2) = New FFDocument.SEPropType(Me.UserDef2.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef2))
            Document.PropertyItems(DLM.FieldIDs.UserDef3) = New FFDocument.SEPropType(Me.UserDef3.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef3))
            Document.PropertyItems(DLM.FieldIDs.UserDef4) = New FFDocument.SEPropType(Me.UserDef4.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef4))
            Document.PropertyItems(DLM.FieldIDs.UserDef5) = New FFDocument.SEPropType(Me.UserDef5.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef5))
            Document.PropertyItems(DLM.FieldIDs.UserDef6) = New FFDocument.SEPropType(Me.UserDef6.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef6))
            Document.PropertyItems(DLM.FieldIDs.UserDef7) = New FFDocument.SEPropType(Me.UserDef7.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef7))
            Document.PropertyItems(DLM.FieldIDs.UserDef8) = New FFDocument.SEPropType(Me.UserDef8.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef8))
            Document.PropertyItems(DLM.FieldIDs.UserDef9) = New FFDocument.SEPropType(Me.UserDef9.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef9))
            Document.PropertyItems(DLM.FieldIDs.UserDef10) = New FFDocument.SEPropType(Me.UserDef10.Text, DB.Config.DocColumn(DLM.FieldIDs.UserDef10))
            Document.PropertyItems(DLM.FieldIDs.Titel) = New FFDocument.SEPropType(Me.Titel.Text, DB.Config.DocColumn(DLM.FieldIDs.Titel))
            Document.PropertyItems(DLM.FieldIDs.Thema) = New FFDocument.SEPropType(Me.Thema.Text, DB.Config.DocColumn(DLM.FieldIDs.Thema))
            Document.PropertyItems(DLM.FieldIDs.OriginalAutor) = New FFDocument.SEPropType(Me.Autor.Text, DB.Config.DocColumn(DLM.FieldIDs.OriginalAutor))
            Document.PropertyItems(DLM.FieldIDs.Manager) = New FFDocument.SEPropType(Me.Manager.Text, DB.Config.DocColumn(DLM.FieldIDs.Manager))
            Document.PropertyItems(DLM.FieldIDs.Firma) = New FFDocument.SEPropType(Me.Firma.Text, DB.Config.DocColumn(DLM.FieldIDs.Firma))
            ' The category is read from whichever of the two controls is active.
            ' ButtonModelToDraft_Click uses the same Enabled switch when it fills the category, so
            ' a taken-over value lands in the control read here.
            If Kategories.Enabled Then
                Document.PropertyItems(DLM.FieldIDs.Kategorie) = New FFDocument.SEPropType(Kategories.Text, DB.Config.DocColumn(DLM.FieldIDs.Kategorie))
            Else
                Document.PropertyItems(DLM.FieldIDs.Kategorie) = New FFDocument.SEPropType(Me.KategorieOldStyle.Text, DB.Config.DocColumn(DLM.FieldIDs.Kategorie))
            End If
            Document.PropertyItems(DLM.FieldIDs.Stichwort) = New FFDocument.SEPropType(Me.Stichwoerter.Text, DB.Config.DocColumn(DLM.FieldIDs.Stichwort))
            Document.PropertyItems(DLM.FieldIDs.Anmerkung) = New FFDocument.SEPropType(Me.Anmerkungen.Text, DB.Config.DocColumn(DLM.FieldIDs.Anmerkung))

            ' The creation name and date are written from their text boxes.
            ' btnErstelltJetztFuellen_Click can fill those boxes with the current user and time.
            Document.PropertyItems(DLM.FieldIDs.ErstelltName) = New FFDocument.SEPropType(Me.ErstelltNameOriginal.Text, DB.Config.DocColumn(DLM.FieldIDs.ErstelltName))
            Document.PropertyItems(DLM.FieldIDs.ErstelltDatum) = New FFDocument.SEPropType(Me.ErstelltDatumOriginal.Text, DB.Config.DocColumn(DLM.FieldIDs.ErstelltDatum))

            ' The aliases prjA to prjG are stored first because the checks below read them back
            ' from PropertyItems rather than from the combo boxes.
            Document.PropertyItems(DLM.FieldIDs.prjA) = New FFDocument.SEPropType(Me.cbAliasA.Text, DB.Config.DocColumn(DLM.FieldIDs.prjA))
            Document.PropertyItems(DLM.FieldIDs.prjB) = New FFDocument.SEPropType(Me.cbAliasB.Text, DB.Config.DocColumn(DLM.FieldIDs.prjB))
            Document.PropertyItems(DLM.FieldIDs.prjC) = New FFDocument.SEPropType(Me.cbAliasC.Text, DB.Config.DocColumn(DLM.FieldIDs.prjC))
            Document.PropertyItems(DLM.FieldIDs.prjD) = New FFDocument.SEPropType(Me.cbAliasD.Text, DB.Config.DocColumn(DLM.FieldIDs.prjD))
            Document.PropertyItems(DLM.FieldIDs.prjE) = New FFDocument.SEPropType(Me.cbAliasE.Text, DB.Config.DocColumn(DLM.FieldIDs.prjE))
            Document.PropertyItems(DLM.FieldIDs.prjF) = New FFDocument.SEPropType(Me.cbAliasF.Text, DB.Config.DocColumn(DLM.FieldIDs.prjF))
            Document.PropertyItems(DLM.FieldIDs.prjG) = New FFDocument.SEPropType(Me.cbAliasG.Text, DB.Config.DocColumn(DLM.FieldIDs.prjG))
            ' Each HW value is kept only while its alias is non-empty. With an empty alias the HW
            ' entry is set to Nothing, even if its text box holds text. Example: cbAliasC "" and
            ' tbHWC "x" give prjCHW = Nothing.
            If Document.PropertyItems(DLM.FieldIDs.prjA).asString.Length > 0 Then
                Document.PropertyItems(DLM.FieldIDs.prjAHW) = New FFDocument.SEPropType(Me.tbHWA.Text, DB.Config.DocColumn(DLM.FieldIDs.prjAHW))
            Else
                Document.PropertyItems(DLM.FieldIDs.prjAHW) = Nothing
            End If
            If Document.PropertyItems(DLM.FieldIDs.prjB).asString.Length > 0 Then
                Document.PropertyItems(DLM.FieldIDs.prjBHW) = New FFDocument.SEPropType(Me.tbHWB.Text, DB.Config.DocColumn(DLM.FieldIDs.prjBHW))
            Else
                Document.PropertyItems(DLM.FieldIDs.prjBHW) = Nothing
            End If
            If Document.PropertyItems(DLM.FieldIDs.prjC).asString.Length > 0 Then
                Document.PropertyItems(DLM.FieldIDs.prjCHW) = New FFDocument.SEPropType(Me.tbHWC.Text, DB.Config.DocColumn(DLM.FieldIDs.prjCHW))
            Else
                Document.PropertyItems(DLM.FieldIDs.prjCHW) = Nothing
            End If
            If Document.PropertyItems(DLM.FieldIDs.prjD).asString.Length > 0 Then
                Document.PropertyItems(DLM.FieldIDs.prjDHW) = New FFDocument.SEPropType(Me.tbHWD.Text, DB.Config.DocColumn(DLM.FieldIDs.prjDHW))
            Else
                Document.PropertyItems(DLM.FieldIDs.prjDHW) = Nothing
            End If
            If Document.PropertyItems(DLM.FieldIDs.prjE).asString.Length > 0 Then
                Document.PropertyItems(DLM.FieldIDs.prjEHW) = New FFDocument.SEPropType(Me.tbHWE.Text, DB.Config.DocColumn(DLM.FieldIDs.prjEHW))
            Else
                Document.PropertyItems(DLM.FieldIDs.prjEHW) = Nothing
            End If
            If Document.PropertyItems(DLM.FieldIDs.prjF).asString.Length > 0 Then
                Document.PropertyItems(DLM.FieldIDs.prjFHW) = New FFDocument.SEPropType(Me.tbHWF.Text, DB.Config.DocColumn(DLM.FieldIDs.prjFHW))
            Else
                Document.PropertyItems(DLM.FieldIDs.prjFHW) = Nothing
            End If
            If Document.PropertyItems(DLM.FieldIDs.prjG).asString.Length > 0 Then
                Document.PropertyItems(DLM.FieldIDs.prjGHW) = New FFDocument.SEPropType(Me.tbHWG.Text, DB.Config.DocColumn(DLM.FieldIDs.prjGHW))
            Else
                Document.PropertyItems(DLM.FieldIDs.prjGHW) = Nothing
            End If
            ' The array from Document is reused, so its length stays what Document provides. All
            ' slots are cleared first, then each list row writes its full path from SubItems(1)
            ' into the slot named by its Tag, so a row removed in the dialog leaves its slot
            ' Nothing.
            Dim zusDoku() As String = Document.ZusDoku
            For i As Integer = 0 To zusDoku.Length - 1
                zusDoku(i) = Nothing
            Next
            Dim LVItem As System.Windows.Forms.ListViewItem
            For Each LVItem In Me.lvZusDoku.Items
                zusDoku(CInt(LVItem.Tag)) = LVItem.SubItems(1).Text
            Next
            Document.ZusDoku = zusDoku

            ' Custom properties are rewritten only when BenDefChanged is set. The new array
            ' follows the list view's row order and holds the CustomProperty objects kept in the
            ' rows' Tags.
            If BenDefChanged Then
                Dim al As New Collections.ArrayList(LVBenDef.Items.Count)
                Dim LVI As ListViewItem
                For Each LVI In LVBenDef.Items
                    al.Add(DirectCast(LVI.Tag, FFDocument.CustomProperty))
                Next
                Document.BenDef = CType(al.ToArray(GetType(FFDocument.CustomProperty)), FFDocument.CustomProperty())
            End If
        End If
        ' The base call comes after the write-back, so handlers of Closed already see the updated
        ' Document.
        MyBase.OnClosed(e)

    End Sub

    ''' <summary>
    ''' The article number becomes the file name without its extension. Unlike DokuBez, no revision
    ''' suffix is removed.
    ''' </summary>
    Private Sub ButtonANrFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonANrFromFile.Click
        ANr.Text = _FFDocument.GetFileNameWithoutExtension
    End Sub

    Private Sub ButtonDokuBezFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDokuBezFromFile.Click
        DokuBez.Text = GetDokuBezFromFilename()
    End Sub

    ''' <summary>
    ''' Derives a document name from the file name by cutting off a trailing revision letter and the
    ''' separator character before it. Any exception yields "", including a file name no longer than
    ''' RevBez, where the Substring index below goes negative.
    ''' </summary>
    Friend Function GetDokuBezFromFilename() As String
        ' Einen doppelten Revisionsbuchstaben am Ende des Dateinamens vermeiden.

        Try
            Dim Dateiname As String
            Dim DokuBezNeu As String
            Dim letzterBuchstabeName As Char ' letzter Buchstabe des Dateinamens

            ' The separator comes from configuration. If that is unset, it is read from Solid
            ' Edge's global revision parameter, and if that is Nothing or the call throws, "-" is
            ' used.
            Dim revSchema As String = DB.Config.AsString(FastFinderCommons.Configuration.ConfigItem.RevisionierungEinzelteileVar, Nothing)
            If revSchema Is Nothing OrElse revSchema.Length = 0 Then
                Try
                    Dim obj As Object = Nothing
                    DB.seApp.GetGlobalParameter(ApplicationGlobalConstants.seApplicationGlobalRevision, obj)
                    If Not obj Is Nothing Then
                        revSchema = CStr(obj)
                    Else
                        revSchema = "-"
                    End If
                Catch ex As Exception
                    revSchema = "-"
                End Try
            End If

            Dateiname = _FFDocument.GetFileNameWithoutExtension()

            ' An empty RevBez passes EndsWith trivially, which is why the inner length check is
            ' needed before anything is cut.
            If Dateiname.EndsWith(_FFDocument.RevBez) Then
                If _FFDocument.RevBez.Length > 0 Then
                    ' Picks the single character just before RevBez in the file name.
                    letzterBuchstabeName = Dateiname.Substring(Dateiname.Length - _FFDocument.RevBez.Length - 1, 1)

                    ' The separator and RevBez are cut when that character lies outside "0" to "z"
                    ' or equals the separator. Example: name "Welle-B", RevBez "B" and separator
                    ' "-" give index 5, "-", so the result is "Welle". Name "WelleB" gives "e",
                    ' which is in range and not the separator, so the name is kept whole.
                    If letzterBuchstabeName < "0" Or letzterBuchstabeName > "z" Or letzterBuchstabeName = revSchema Then
                        DokuBezNeu = Dateiname.Substring(0, System.Math.Max(0, Dateiname.Length - 1 - _FFDocument.RevBez.Length))
                    Else
                        DokuBezNeu = Dateiname
                    End If
                Else
                    DokuBezNeu = Dateiname
                End If
            Else
                DokuBezNeu = Dateiname
            End If
            Return DokuBezNeu
        Catch ex As Exception
            ' The error goes only to debug output. The caller gets "", so
            ' ButtonDokuBezFromFile_Click clears DokuBez.
            Debug.WriteLine(Now & ": " & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>The model's revision date, when taken over; the form has no field for it.</summary>
    Private ModelRevDatum As String

    ''' <summary>
    ''' Applies the values picked in ModelToDraftForm to the form's controls only. They reach
    ''' Document when the form later closes with OK, and Cancel there discards them.
    ''' </summary>
    Private Sub ButtonModelToDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModelToDraft.Click

        Dim m2dForm As New ModelToDraftForm
        m2dForm.Document = Document
        If m2dForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim StringValue As String
            Dim CharValue As String
            For Each PropSpec As ModelToDraftForm.PropertySpec In m2dForm.Results
                ' Results are routed first by Kind, then by the field's display name from DLM.DFN.
                ' A name with no case here throws NotImplementedException, which ends the loop
                ' with earlier results already applied to the controls.
                Select Case PropSpec.Kind
                    Case ModelToDraftForm.SpecKind.StringKind
                        StringValue = PropSpec.Value
                        Select Case PropSpec.Name
                            Case DLM.DFN(DLM.FieldIDs.DokuBez)
                                DokuBez.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.RevBez)
                                RevBez.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.Titel)
                                Titel.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.Thema)
                                Thema.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.Manager)
                                Me.Manager.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.Firma)
                                Me.Firma.Text = StringValue
                            ' This uses the same Enabled switch that OnClosed uses to pick the
                            ' category source.
                            Case DLM.DFN(DLM.FieldIDs.Kategorie)
                                If Kategories.Enabled Then
                                    Kategories.Text = StringValue
                                Else
                                    Me.KategorieOldStyle.Text = StringValue
                                End If
                            Case DLM.DFN(DLM.FieldIDs.Stichwort)
                                Stichwoerter.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.Anmerkung)
                                Anmerkungen.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.Projekt)
                                Projekt.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.UserDef1)
                                UserDef1.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.UserDef2)
                                UserDef2.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.UserDef3)
                                UserDef3.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.UserDef4)
                                UserDef4.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.Nummer)
                                ANr.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.RevText)
                                RevText.Text = StringValue
                            ' The form has no control for the revision date, so the value is kept
                            ' in ModelRevDatum. OnClosed then writes it over the Now stamp.
                            Case DLM.DFN(DLM.FieldIDs.RevDatum)
                                ModelRevDatum = StringValue
                            Case DLM.DFN(DLM.FieldIDs.prjA)
                                Me.cbAliasA.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.prjB)
                                Me.cbAliasB.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.prjC)
                                Me.cbAliasC.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.prjD)
                                Me.cbAliasD.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.prjE)
                                Me.cbAliasE.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.prjF)
                                Me.cbAliasF.Text = StringValue
                            Case DLM.DFN(DLM.FieldIDs.prjG)
                                Me.cbAliasG.Text = StringValue
                            Case Else
                                Throw New NotImplementedException
                        End Select
                    ' CharKind results only carry the HW values that belong to the aliases prjA to
                    ' prjG.
                    Case ModelToDraftForm.SpecKind.CharKind
                        CharValue = PropSpec.Value
                        Select Case PropSpec.Name
                            Case DLM.DFN(DLM.FieldIDs.prjAHW)
                                Me.tbHWA.Text = CharValue
                            Case DLM.DFN(DLM.FieldIDs.prjBHW)
                                Me.tbHWB.Text = CharValue
                            Case DLM.DFN(DLM.FieldIDs.prjCHW)
                                Me.tbHWC.Text = CharValue
                            Case DLM.DFN(DLM.FieldIDs.prjDHW)
                                Me.tbHWD.Text = CharValue
                            Case DLM.DFN(DLM.FieldIDs.prjEHW)
                                Me.tbHWE.Text = CharValue
                            Case DLM.DFN(DLM.FieldIDs.prjFHW)
                                Me.tbHWF.Text = CharValue
                            Case DLM.DFN(DLM.FieldIDs.prjGHW)
                                Me.tbHWG.Text = CharValue
                            Case Else
                                Throw New NotImplementedException
                        End Select
                    ' An existing custom property is matched by Name. Its row gets the new object
                    ' as Tag and is redrawn; otherwise a new row is added. Either way
                    ' BenDefChanged is set, so OnClosed rewrites Document.BenDef.
                    Case ModelToDraftForm.SpecKind.CustomKind
                        Dim found As Boolean = False
                        Dim LVI As ListViewItem
                        For Each LVI In Me.LVBenDef.Items
                            If CType(LVI.Tag, FFDocument.CustomProperty).Name = PropSpec.Custom.Name Then
                                LVI.Tag = PropSpec.Custom
                                UpdateBenDefItem(LVI)
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            AddBenDef(PropSpec.Custom)
                        End If
                        BenDefChanged = True
                End Select
            Next
        End If

    End Sub

    ''' <summary>
    ''' The creator name is chosen in order: the configured value, then Document's OriginalAutor if
    ''' it is set, then the current user.
    ''' </summary>
    Private Sub btnErstelltJetztFuellen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErstelltJetztFuellen.Click
        Dim NameErst As String = DB.Config.AsString(FastFinderCommons.Configuration.ConfigItem.ZielEigenschaftErstelltName, Nothing)
        If NameErst.Length = 0 Then
            If Document.PropertyItems(DLM.FieldIDs.OriginalAutor).isSet Then
                NameErst = Document.PropertyItems(DLM.FieldIDs.OriginalAutor).asString
            Else
                NameErst = DB.GlobalDLM.UserName
            End If
        End If

        Me.ErstelltNameOriginal.Text = NameErst

        ' The date text is built through SEPropType for the ErstelltDatum column, so it has the
        ' form that type gives dates. OnClosed wraps this text in a new SEPropType again.
        Me.ErstelltDatumOriginal.Text = New FFDocument.SEPropType(Now, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.ErstelltDatum)).asString

    End Sub

    ''' <summary>
    ''' Each chosen file gets the lowest slot from 0 to 99 that no list item's Tag uses. The search
    ''' restarts per file, so slots freed by removal are reused and at most 100 slots exist. When all
    ''' are used, a message is shown and no further file is added.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.OpenZusDoku.FileName = "*.*"
        If Me.OpenZusDoku.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Dateiname As String
            For Each Dateiname In Me.OpenZusDoku.FileNames
                Dim insertPos As Integer = -1
                Dim belegt As Boolean
                ' leeren Index suchen (LVI.Tag)
                For i As Integer = 0 To 99
                    belegt = False
                    For Each LVI As Windows.Forms.ListViewItem In Me.lvZusDoku.Items
                        ' Tag is an Object compared late-bound with i. Rows created by AddZusDoku
                        ' hold an Integer slot.
                        If LVI.Tag = i Then
                            belegt = True
                            Exit For
                        End If
                    Next
                    If belegt = False Then
                        insertPos = i
                        Exit For
                    End If
                Next
                If insertPos = -1 Then
                    MsgBox(DB.trans.late(908, "Die maximale Anzahl an zusätzlichen Dokumenten ist erreicht."), MsgBoxStyle.Exclamation)
                    Exit For
                End If
                ' The slot found here becomes the row's Tag, and OnClosed uses it as the index
                ' into Document.ZusDoku.
                AddZusDoku(Dateiname, insertPos)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The row text is only the file name. The full path sits in SubItems(1), which OnClosed reads,
    ''' and the slot number is stored in Tag.
    ''' </summary>
    Private Function AddZusDoku(ByVal PathAndName As String, ByVal Number As Integer) As Windows.Forms.ListViewItem

        Dim LVItem As Windows.Forms.ListViewItem = Me.lvZusDoku.Items.Add(Path.GetFileName(PathAndName))
        With LVItem
            .SubItems.Add(PathAndName)
            .Tag = Number
        End With
        Return LVItem

    End Function

    ''' <summary>
    ''' The row's Tag holds the CustomProperty itself. OnClosed and ButtonModelToDraft_Click read
    ''' properties back from the Tag, not from the displayed text.
    ''' </summary>
    Private Sub AddBenDef(ByVal Prop As FFDocument.CustomProperty)
        Dim LVI As System.Windows.Forms.ListViewItem = Me.LVBenDef.Items.Add(Prop.Name)
        LVI.Tag = Prop
        UpdateBenDefItem(LVI)
    End Sub

    ''' <summary>
    ''' Rebuilds the row's display from the CustomProperty in its Tag, so it must be called after
    ''' the Tag is replaced for the row to show the new values. The item text is set again after the
    ''' subitems are cleared.
    ''' </summary>
    Private Sub UpdateBenDefItem(ByVal LVI As ListViewItem)
        Dim cust As FFDocument.CustomProperty = CType(LVI.Tag, FFDocument.CustomProperty)
        LVI.SubItems.Clear()
        LVI.SubItems.Add(cust.ValueAsString)
        LVI.SubItems.Add(cust.TypeAsString)
        LVI.Text = cust.Name
    End Sub

    Private Sub BtnEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEntfernen.Click
        ' The confirmation defaults to No. Removed rows free their slot numbers for reuse by
        ' Button1_Click, and OnClosed leaves their slots Nothing.
        If MsgBox(String.Format(DB.trans.late(909, "Ausgewählte {0} Dokumente wirklich entfernen?"), Me.lvZusDoku.SelectedItems.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, DB.trans.late(911, "Wirklich entfernen?")) = MsgBoxResult.Yes Then
            Dim LVItem As Windows.Forms.ListViewItem
            For Each LVItem In Me.lvZusDoku.SelectedItems
                Me.lvZusDoku.Items.Remove(LVItem)
            Next
        End If
    End Sub

    Private Sub lvZusDoku_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvZusDoku.SelectedIndexChanged
        ' The remove and open buttons are enabled only while at least one row is selected.
        Me.BtnEntfernen.Enabled = Me.lvZusDoku.SelectedItems.Count > 0
        Me.BtnOeffnen.Enabled = Me.BtnEntfernen.Enabled
    End Sub

End Class
