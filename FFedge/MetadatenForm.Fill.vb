' Builds and fills a metadata dialog for one Solid Edge document. The constructor wraps the
' document in an FFDocument. Assigning it through the Document property copies the stored fields
' into the form's controls. The constructor then prepares pick lists, a preview thumbnail and the
' categorise permission. Combo boxes load their suggestions lazily: the assign helpers put a
' column or custom property name into the box's Tag and hook its Enter event, and DBCompleteEnter
' runs the distinct-value query once and then clears the Tag.
Imports FastFinderCommons.DLM
Imports FastFinderCommons
Imports SE = SolidEdgeFramework
Imports PSM = SolidEdgePart
Imports DFT = SolidEdgeDraft
Imports SEA = SolidEdgeAssembly
Imports FastFinderCommons.Configuration

Partial Friend Class MetadatenForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order matters: controls must exist before Document is assigned, because its setter
    ''' writes straight into them, and mayKat is only decided after the FFDocument exists.
    ''' </summary>
    Public Sub New(ByVal theDocument As SE.SolidEdgeDocument)
        MyBase.New()

        'Dieser Aufruf wird für den Windows Form-Designer benötigt.
        InitializeComponent()

        ' Assigning through the property runs the setter, which fills all text boxes, lists and
        ' alias fields from the wrapped document.
        Document = New FFDocument(theDocument)

        AssignDBComplete(Projekt, FieldIDs.zsProjekt)

        ' Each user-defined box is shown only when its configured label text is non-empty;
        ' otherwise the box and its label are hidden and get no autocompletion.
        AssignUserDefDBComplete(UserDef1, FieldIDs.zsUserDef1, Configuration.ConfigItem.cfg_BezeichnungUserDef1, lblBenennung1)
        AssignUserDefDBComplete(UserDef2, FieldIDs.zsUserDef2, Configuration.ConfigItem.cfg_BezeichnungUserDef2, lblBenennung2)
        AssignUserDefDBComplete(UserDef3, FieldIDs.zsUserDef3, Configuration.ConfigItem.cfg_BezeichnungUserDef3, lblBenennung3)
        AssignUserDefDBComplete(UserDef4, FieldIDs.zsUserDef4, Configuration.ConfigItem.cfg_BezeichnungUserDef4, lblUserDef4)
        AssignUserDefDBComplete(UserDef5, FieldIDs.zsUserDef5, Configuration.ConfigItem.cfg_BezeichnungUserDef5, lblUserDef5)
        AssignUserDefDBComplete(UserDef6, FieldIDs.zsUserDef6, Configuration.ConfigItem.cfg_BezeichnungUserDef6, lblUserDef6)
        AssignUserDefDBComplete(UserDef7, FieldIDs.zsUserDef7, Configuration.ConfigItem.cfg_BezeichnungUserDef7, lblUserDef7)
        AssignUserDefDBComplete(UserDef8, FieldIDs.zsUserDef8, Configuration.ConfigItem.cfg_BezeichnungUserDef8, lblUserDef8)
        AssignUserDefDBComplete(UserDef9, FieldIDs.zsUserDef9, Configuration.ConfigItem.cfg_BezeichnungUserDef9, lblUserDef9)
        AssignUserDefDBComplete(UserDef10, FieldIDs.zsUserDef10, Configuration.ConfigItem.cfg_BezeichnungUserDef10, lblUserDef10)

        AssignDBComplete(Titel, FieldIDs.zsTitel)
        AssignDBComplete(Thema, FieldIDs.zsThema)
        AssignDBComplete(Autor, FieldIDs.zsAutor)
        AssignDBComplete(Manager, FieldIDs.zsManager)
        AssignDBComplete(Firma, FieldIDs.zsFirma)
        KategorieOldStyle.Visible = False
        KategorieOldStyle.Enabled = False
        ' The configured category list feeds a fixed pick list; when it yields nothing, the
        ' free-text box is shown instead, and it autocompletes from categories already stored in
        ' the database.
        For Each Kategorie As String In DB.Config.AsObject(ConfigItem.cfg_PossibleCategories)
            Kategories.Items.Add(Kategorie)
        Next
        If Kategories.Items.Count = 0 Then
            Kategories.Visible = False
            Kategories.Enabled = False
            KategorieOldStyle.Visible = True
            KategorieOldStyle.Enabled = True
            AssignDBComplete(KategorieOldStyle, FieldIDs.zsKategorie)
        End If
        For Each Stichwort As String In DB.Config.AsObject(ConfigItem.cfg_PossibleStichwords)
            Stichwoerter.Items.Add(Stichwort)
        Next
        Dim oMaterials As Object = Nothing
        ' Takes the third dot-separated part of the application version, so a version string
        ' "a.b.2.c" gives Feature = 2.
        Dim Feature As Integer = CInt(Split(DB.seApp.Version, ".")(2))
        If DB.SEVersion = 107 And Feature = 2 Then
            'Metallliste gibt es in SE2007 Start-Up nicht
        Else
            Dim iMaterials As Integer
            ' Both arguments are filled by reference: iMaterials gets the count and oMaterials the
            ' array read by the loop, so an empty table adds nothing.
            DB.seApp.GetMaterialTable().GetMaterialList(iMaterials, oMaterials)
            For i As Integer = 0 To iMaterials - 1
                Material.Items.Add(oMaterials(i))
            Next
        End If
        AssignDBComplete(cbAliasA, FieldIDs.zsAliasA)
        AssignDBComplete(cbAliasB, FieldIDs.zsAliasB)
        AssignDBComplete(cbAliasC, FieldIDs.zsAliasC)
        AssignDBComplete(cbAliasD, FieldIDs.zsAliasD)
        AssignDBComplete(cbAliasE, FieldIDs.zsAliasE)
        AssignDBComplete(cbAliasF, FieldIDs.zsAliasF)
        AssignDBComplete(cbAliasG, FieldIDs.zsAliasG)

        ' With no property name the Tag stays Nothing, so entering this box loads nothing until a
        ' property name is placed in its Tag.
        AssignDBComplete(cbBenDefValue)
        OfferNewCustomProperty()

        ' A preview is only attempted for saved documents. Any failure while extracting the
        ' thumbnail leaves the picture box empty instead of stopping the dialog.
        If Document.isSaved Then
            Dim file As IO.FileInfo = New IO.FileInfo(Document.getPathAndNameReal)
            Try
                picPreview.Width = PanelPreview.Width
                picPreview.Height = PanelPreview.Height
                picPreview.Image = Drawing.FileThumbnail.ExtractThumbNail(file, New Size(PanelPreview.Width, PanelPreview.Height))
                picPreview.Dock = DockStyle.Fill
            Catch ex As Exception
                picPreview.Image = Nothing
            End Try
        End If

        ' Benutzerverwalter may always categorise. Prüfer follows the checker permission. Anwender
        ' needs MayKat plus either MayKatAll or being the author, meaning the author field equals the
        ' login name. Any other group leaves mayKat untouched.
        Dim Benutzergruppe As UserGroup = CType(DB.Config.AsInteger(ConfigItem.cfg_UserGroup), UserGroup)
        If Benutzergruppe = UserGroup.Benutzerverwalter Then

            Document.mayKat = True

        ElseIf Benutzergruppe = UserGroup.Prüfer Then
            ' For checkers the permission object alone decides, so mayKat can be granted or
            ' withdrawn here.
            Dim Prüfer As PrueferPermissions = DB.Config.AsObject(ConfigItem.cfg_PrueferPermissions)
            Document.mayKat = Prüfer.MayKat

        ElseIf Benutzergruppe = UserGroup.Anwender Then
            Dim Konstrukteur As AnwenderPermissions = DB.Config.AsObject(ConfigItem.cfg_AnwenderPermissions)

            If Konstrukteur.MayKat Then
                If Konstrukteur.MayKatAll Then
                    Document.mayKat = True
                Else
                    If Konstrukteur.MayKat Then
                        ' The author field must equal the login name exactly as both strings
                        ' compare; a blank author never matches a non-empty login name.
                        If Document(FieldIDs.zsAutor).asString = DB.GlobalDLM.UserName Then Document.mayKat = True
                    End If
                End If
            End If
        End If


        ' Here mayKat can only be cleared, never granted. Unknown documents (type 5) are excluded.
        ' If Type cannot be read, the earlier result stands.
        Try
            Dim DokTyp As Integer = theDocument.Type
            Document.mayKat = Document.mayKat AndAlso DokTyp <> SE.DocumentTypeConstants.igUnknownDocument
        Catch
        End Try

        ' The categorise button reflects the final result of both checks above.
        BtnKategorisieren.Enabled = Document.mayKat

        If Document.NichtSchneiden Then
            'Abbruch
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Stores the database column name for the field in Tag and uses the handler that queries the
    ''' documents table.
    ''' </summary>
    Private Sub AssignDBComplete(ByVal CB As FastFinderCommons.AutoCompleteCombobox, ByVal fid As FastFinderCommons.DLM.FieldIDs)
        CB.Tag = FastFinderCommons.DLM.DFN(fid)
        AddHandler CB.Enter, AddressOf DBCompleteEnterNormal
    End Sub


    ''' <summary>
    ''' The configured label text only decides visibility; the label itself shows the field's
    ''' user-friendly name plus a colon.
    ''' </summary>
    Private Sub AssignUserDefDBComplete(ByVal CB As FastFinderCommons.AutoCompleteCombobox, ByVal fid As FastFinderCommons.DLM.FieldIDs, ByVal cit As Configuration.ConfigItem, ByVal lbl As Label)
        If DB.Config.AsString(cit).Length > 0 Then
            lbl.Text = DB.Config.UserFriendlyName(fid) & ":"
            AssignDBComplete(CB, fid)
        Else
            CB.Visible = False
            lbl.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Shared overload for custom properties: Tag carries the property name, and the handler
    ''' queries the custom property table instead of a document column.
    ''' </summary>
    Public Shared Sub AssignDBComplete(ByVal CB As FastFinderCommons.AutoCompleteCombobox, Optional ByVal PropertyName As String = Nothing)
        CB.Tag = PropertyName
        AddHandler CB.Enter, AddressOf DBCompleteEnterBenutzDef
    End Sub
    ''' <summary>
    ''' Enter handler for boxes bound to a document column; passes False so the query reads the
    ''' documents table.
    ''' </summary>
    Private Shared Sub DBCompleteEnterNormal(ByVal sender As Object, ByVal e As System.EventArgs)
        DBCompleteEnter(sender, e, False)
    End Sub
    ''' <summary>
    ''' Enter handler for custom property boxes; passes True so the query filters the property table
    ''' by name.
    ''' </summary>
    Private Shared Sub DBCompleteEnterBenutzDef(ByVal sender As Object, ByVal e As System.EventArgs)
        DBCompleteEnter(sender, e, True)
    End Sub


    ''' <summary>
    ''' Refills the combo box with distinct non-empty values the first time it is entered. Clearing
    ''' the Tag at the end makes later entries return at the Nothing check. If the query throws
    ''' before that point, the Tag is kept and the next entry tries again.
    ''' </summary>
    Private Shared Sub DBCompleteEnter(ByVal sender As Object, ByVal e As System.EventArgs, ByVal BenutzDef As Boolean)
        Dim CB As FastFinderCommons.AutoCompleteCombobox = CType(sender, FastFinderCommons.AutoCompleteCombobox)
        If CB.Tag Is Nothing Then Exit Sub


        Try

            CB.BeginUpdate()
            CB.Items.Clear()
            ' This is the Tag value, a column name or a property name.
            Dim FieldName As String = CB.Tag

            Dim sql As String
            If BenutzDef Then
                ' With the format arguments this gives "SELECT DISTINCT SWert FROM <table> WHERE
                ' Name = @Name AND NOT (SWert = '')", and the next line binds @Name to the
                ' property name from the Tag.
                sql = String.Format("SELECT DISTINCT {1} FROM " & tsBenutzDef.Name & " WHERE {0} = @{0} AND NOT ({1} = '')", "Name", "SWert")
                DB.GlobalDLM.SQLParam(tsBenutzDef, "Name", FieldName)
            Else
                ' The field name is bracketed in the select list but not in the WHERE clause, so
                ' it must be a column name valid without brackets.
                sql = "SELECT DISTINCT [" & FieldName & "] FROM " & tsDoks.Name & " WHERE NOT (" & FieldName & " = '')"
            End If

            Dim dr As SqlClient.SqlDataReader = CType(DB.GlobalDLM.SQLExecute(sql, 3, "DLM_SE", Nothing), SqlClient.SqlDataReader)
            Try

                ' The cap is in seconds, and a TimeSpan tick is 100 ns, so a cap of 5 gives
                ' 50,000,000 ticks, i.e. five seconds of reading.
                Dim Limitter As New TimeSpan(DB.Config.AsInteger(ConfigItem.cfg_ComboAutocompleteCap) * 10000000) 'wir wollen nicht länger als x Sekunden warten, sonst kommt die ganze Liste, aber das wollen wir nicht (viel zu langsam/viel zu viele Zeichnungen in der Liste)
                Dim Start As DateTime = DateTime.Now
                While dr.Read

                    Try

                        ' Once the cap is exceeded, a translated note that the list is incomplete
                        ' is added as the last item and reading stops, keeping what was loaded so
                        ' far.
                        If DateTime.Now.Subtract(Start).CompareTo(Limitter) > 0 Then
                            CB.Items.Add(DB.trans.late(889, ".diese Liste ist unvollständig."))
                            Exit While
                        End If
                        Dim Wert As String = dr(0)
                        ' Values that are blank after trimming are skipped; any error on a single
                        ' row drops only that row.
                        If Trim(Wert).Length > 0 Then CB.Items.Add(dr(0))
                    Catch
                    End Try
                End While
            Finally
                ' Runs even when reading fails, so the reader is always closed and the follow-up
                ' call on the same connection name always happens.
                dr.Close()
                DB.GlobalDLM.SQLExecute("", 6, "DLM_SE", Nothing)
            End Try
            ' Marks the list as loaded so the query runs only once per box.
            CB.Tag = Nothing

        Catch ex As System.Data.SqlClient.SqlException
            Debug.WriteLine(Now & ": DBCompleteEnter: " & ex.Message)
        Catch ex As Exception
            Utils.ExceptionBox("", ex)
        Finally
            CB.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' The getter returns the stored FFDocument. The setter fills the controls from the new value
    ''' and stores it only at the end, so during filling the getter still returns the previous
    ''' document.
    ''' </summary>
    Private Property Document() As FFDocument
        Get
            Return _FFDocument
        End Get
        Set(ByVal value As FFDocument)
            DokuBez.Text = value(FieldIDs.zsBenennung).asString
            ANr.Text = value(FieldIDs.zsArtikelnummer).asString
            RevBez.Text = value.RevBez
            RevText.Text = value.RevText

            If value.RevText.Length = 0 Then
                LabelRevInfo.Text = ""
            Else
                ' Placeholder {0} gets the creation date field and {1} the revision author, so the
                ' translated text must use both indexes.
                LabelRevInfo.Text = String.Format(DB.trans.late(906, "(Eingetragen von {1} am {0})"), value(FieldIDs.zsErstelltVon).asDate, value.RevisionVon)
            End If

            Projekt.Text = value(FieldIDs.zsProjekt).asString
            Material.Text = value.Material
            Gewicht.Text = value.getGewichtsAnzeige
            UserDef1.Text = value(FieldIDs.zsUserDef1).asString
            UserDef2.Text = value(FieldIDs.zsUserDef2).asString
            UserDef3.Text = value(FieldIDs.zsUserDef3).asString
            UserDef4.Text = value(FieldIDs.zsUserDef4).asString
            UserDef5.Text = value(FieldIDs.zsUserDef5).asString
            UserDef6.Text = value(FieldIDs.zsUserDef6).asString
            UserDef7.Text = value(FieldIDs.zsUserDef7).asString
            UserDef8.Text = value(FieldIDs.zsUserDef8).asString
            UserDef9.Text = value(FieldIDs.zsUserDef9).asString
            UserDef10.Text = value(FieldIDs.zsUserDef10).asString

            Titel.Text = value(FieldIDs.zsTitel).asString
            Thema.Text = value(FieldIDs.zsThema).asString
            Autor.Text = value(FieldIDs.zsAutor).asString
            Manager.Text = value(FieldIDs.zsManager).asString
            Firma.Text = value(FieldIDs.zsFirma).asString
            Kategories.Text = value(FieldIDs.zsKategorie).asString
            KategorieOldStyle.Text = value(FieldIDs.zsKategorie).asString
            Stichwoerter.Text = value(FieldIDs.zsStichwörter).asString
            Anmerkungen.Text = value(FieldIDs.zsAnmerkungen).asString

            ErstelltNameOriginal.Text = value(FieldIDs.zsErstelltVonOriginal).asString
            ErstelltDatumOriginal.Text = value(FieldIDs.zsÄnderungsdatumOriginal).asString

            cbAliasA.Text = value(FieldIDs.zsAliasA).asString
            cbAliasB.Text = value(FieldIDs.zsAliasB).asString
            cbAliasC.Text = value(FieldIDs.zsAliasC).asString
            cbAliasD.Text = value(FieldIDs.zsAliasD).asString
            cbAliasE.Text = value(FieldIDs.zsAliasE).asString
            cbAliasF.Text = value(FieldIDs.zsAliasF).asString
            cbAliasG.Text = value(FieldIDs.zsAliasG).asString

            ' Falls back to the combined alias field only when all seven individual alias fields
            ' are empty. The array from getAliase is read at indexes 0 to 6, so it needs at least
            ' seven entries.
            If cbAliasA.Text.Length + cbAliasB.Text.Length + cbAliasC.Text.Length + cbAliasD.Text.Length + cbAliasE.Text.Length + cbAliasF.Text.Length + cbAliasG.Text.Length = 0 Then
                If value(FieldIDs.zsAliase).isSet Then
                    Dim aliase As String() = getAliase(value)
                    If Not aliase Is Nothing Then
                        cbAliasA.Text = aliase(0)
                        cbAliasB.Text = aliase(1)
                        cbAliasC.Text = aliase(2)
                        cbAliasD.Text = aliase(3)
                        cbAliasE.Text = aliase(4)
                        cbAliasF.Text = aliase(5)
                        cbAliasG.Text = aliase(6)
                    End If
                End If
            End If


            ' The same flag is read after every getHauptwert call. When it is set, the box is
            ' disabled and shown beige with black text; otherwise normal window colours return,
            ' undoing a lock left from a previous document.
            Dim Fixed As Boolean = False


            'Teil 1
            'Hauptwerte
            tbHWA.Text = value.getHauptwert(DLM.Hauptwert.HauptwertA, Fixed)
            If Fixed Then
                tbHWA.Enabled = False
                tbHWA.BackColor = Color.Beige
                tbHWA.ForeColor = Color.Black
            Else
                tbHWA.Enabled = True
                tbHWA.BackColor = SystemColors.Window
                tbHWA.ForeColor = SystemColors.WindowText
            End If
            tbHWB.Text = value.getHauptwert(DLM.Hauptwert.HauptwertB, Fixed)
            If Fixed Then
                tbHWB.Enabled = False
                tbHWB.BackColor = Color.Beige
                tbHWB.ForeColor = Color.Black
            Else
                tbHWB.Enabled = True
                tbHWB.BackColor = SystemColors.Window
                tbHWB.ForeColor = SystemColors.WindowText
            End If
            tbHWC.Text = value.getHauptwert(DLM.Hauptwert.HauptwertC, Fixed)
            If Fixed Then
                tbHWC.Enabled = False
                tbHWC.BackColor = Color.Beige
                tbHWC.ForeColor = Color.Black
            Else
                tbHWC.Enabled = True
                tbHWC.BackColor = SystemColors.Window
                tbHWC.ForeColor = SystemColors.WindowText
            End If
            tbHWD.Text = value.getHauptwert(DLM.Hauptwert.HauptwertD, Fixed)
            If Fixed Then
                tbHWD.Enabled = False
                tbHWD.BackColor = Color.Beige
                tbHWD.ForeColor = Color.Black
            Else
                tbHWD.Enabled = True
                tbHWD.BackColor = SystemColors.Window
                tbHWD.ForeColor = SystemColors.WindowText
            End If
            tbHWE.Text = value.getHauptwert(DLM.Hauptwert.HauptwertE, Fixed)
            If Fixed Then
                tbHWE.Enabled = False
                tbHWE.BackColor = Color.Beige
                tbHWE.ForeColor = Color.Black
            Else
                tbHWE.Enabled = True
                tbHWE.BackColor = SystemColors.Window
                tbHWE.ForeColor = SystemColors.WindowText
            End If
            tbHWF.Text = value.getHauptwert(DLM.Hauptwert.HauptwertF, Fixed)
            If Fixed Then
                tbHWF.Enabled = False
                tbHWF.BackColor = Color.Beige
                tbHWF.ForeColor = Color.Black
            Else
                tbHWF.Enabled = True
                tbHWF.BackColor = SystemColors.Window
                tbHWF.ForeColor = SystemColors.WindowText
            End If
            tbHWG.Text = value.getHauptwert(DLM.Hauptwert.HauptwertG, Fixed)
            If Fixed Then
                tbHWG.Enabled = False
                tbHWG.BackColor = Color.Beige
                tbHWG.ForeColor = Color.Black
            Else
                tbHWG.Enabled = True
                tbHWG.BackColor = SystemColors.Window
                tbHWG.ForeColor = SystemColors.WindowText
            End If

            Try
                'What about referensierte Doks? -> Error, quite silent
                Select Case value.SEDocument.Type
                    Case SE.DocumentTypeConstants.igDraftDocument
                        ButtonModelToDraft.Visible = True
                    Case Else
                        ButtonModelToDraft.Visible = False
                End Select
            Catch
                ButtonModelToDraft.Visible = False
            End Try

            Dim ZusDoku() As String = value.ZusDoku
            lvZusDoku.Items.Clear()

            ' Empty slots are skipped, but the original index is still passed on, so entries keep
            ' their slot positions.
            For i As Integer = 0 To ZusDoku.Length - 1
                If Not ZusDoku(i) Is Nothing Then
                    AddZusDoku(ZusDoku(i), i)
                End If
            Next
            If lvZusDoku.Items.Count > 0 Then
                ' Width -1 sizes a column to its longest item and -2 to its header, so an empty
                ' list still shows readable headers.
                lvZusDoku.Columns(0).Width = -1
                lvZusDoku.Columns(1).Width = -1
            Else
                lvZusDoku.Columns(0).Width = -2
                lvZusDoku.Columns(1).Width = -2
            End If

            LVBenDef.BeginUpdate()
            Try
                LVBenDef.Items.Clear()
                Dim _BenDef() As FFDocument.CustomProperty = value.BenDef
                For i As Integer = 0 To _BenDef.Length - 1
                    AddBenDef(_BenDef(i))
                Next i

                LVBenDef.Columns(0).Width = 80
                ' The first and third columns take 80 + 60 = 140 pixels and the middle one gets
                ' the rest minus 150, e.g. a 500 pixel list gives it 350.
                LVBenDef.Columns(1).Width = LVBenDef.Width - 150
                LVBenDef.Columns(2).Width = 60
            Finally
                LVBenDef.EndUpdate()
            End Try
            ' Reset after the list is rebuilt, so freshly loaded custom properties count as
            ' unchanged.
            BenDefChanged = False
            ' Stored last, after every control has been filled from the new document.
            _FFDocument = value
        End Set
    End Property


End Class
