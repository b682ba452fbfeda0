' Sets up the metadata dialog when it loads. Every caption on its tabs is filled with translated
' texts and with the display names configured for each field. Controls are then colored to show
' state: the read-only weight box shows whether the weight is up to date, and a single licence
' marks two identification labels in gold. If data is available and the configuration asks for it,
' the required-field rows are read, first for the document's type and otherwise the general ones.
' Each row marked yes paints its matching label gold, with custom fields matched by their
' configured names and standard fields by their DFN names.
Partial Class MetadatenForm
    Inherits System.Windows.Forms.Form


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The base call comes first, so any Load event handlers run before the captions below are
        ' set and still see the designer texts.
        MyBase.OnLoad(e)
        ' Each DB.trans.late call takes a text key and a German fallback, and the returned string
        ' becomes the caption, so the buttons follow the active language.
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        ButtonModelToDraft.Text = DB.trans.late(890, "Von Modell übernehmen...")

        '############################################## Kennung
        TabKennung.Text = DB.trans.late(332, "Kennung")
        ' Field labels use the display name the configuration holds for the field ID, plus a
        ' colon, so a field renamed in the configuration shows its new name here without code
        ' changes.
        lblRevision.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Revision) & ":"
        lblRevisionsbeschreibung.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Revision_Description) & ":"
        ' Both "from file name" buttons share the same text key, so one translation changes both
        ' captions.
        ButtonANrFromFile.Text = DB.trans.late(905, "aus Dateiname")
        ButtonDokuBezFromFile.Text = DB.trans.late(905, "aus Dateiname")
        lblDokuBez.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Bestellnummer) & ":"
        lblArtikelnummer.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Artikelnummer) & ":"

        '########################### 2.3.3 Mappe Allgemein
        lblProjekt.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Projekt) & ":"
        lblTitel.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Titel) & ":"
        lblThema.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Thema) & ":"
        lblManager.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Manager) & ":"
        lblFirma.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Firma) & ":"
        lblKommentar.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Kommentar) & ":"
        lblKategorie.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Kategorie) & ":"
        lblMaterial.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Material) & ":"

        '############################################## Allgemein
        TabAllgemein.Text = DB.trans.late(307, "Allgemein")
        btnErstelltJetztFuellen.Text = DB.trans.late(901, "jetzt füllen")
        ' This hint belongs to the two creation fields and the button above it that fills them at
        ' once.
        Label4.Text = DB.trans.late(902, "Sind diese Felder beide leer, werden sie beim Speichern des Dokuments automatisch gefüllt.")
        lblErstelltAm.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Erstellungsdatum) & ":"
        lblErstelltVon.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Erstelldatum_von) & ":"
        lblGewicht.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Gewicht) & ":"
        lblMaterial.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Material) & ":"
        lblProjekt.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Projekt) & ":"

        '############################################## Info

        TabInfo.Text = DB.trans.late(79, "Info")
        BtnKategorisieren.Text = DB.trans.late(690, "Kategorisierung")
        lblKommentar.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Kommentar) & ":"
        lblSchluesselwoerter.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Schlüsselworter) & ":"
        lblKategorie.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Kategorie) & ":"
        lblManager.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Manager) & ":"
        lblFirma.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Firma) & ":"
        lblAutor.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Autor) & ":"
        lblTitel.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Titel) & ":"
        lblThema.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Thema) & ":"

        TabHauptwerte.Text = DB.trans.late(896, "Hauptwerte")
        btnAliaseAusKategorisierung.Text = DB.trans.late(897, "aus Kategorisierung")
        Label13.Text = DB.trans.late(898, "Werte")
        Label12.Text = DB.trans.late(899, "Bezeichnung/Alias")

        '############################################## Zus. Doku
        TabZusDoku.Text = DB.trans.late(895, "Zus. Dokumente")
        BtnOeffnen.Text = DB.trans.late(27, "Öffnen")
        BtnEntfernen.Text = DB.trans.late(416, "Entfernen")
        Button1.Text = DB.trans.late(486, "Hinzufügen...")

        ' ColumnHeader1/2 and ColumnHeader3/4 head two separate lists, and both pairs get the
        ' file-name and document-type display names.
        ColumnHeader1.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Dateiname)
        ColumnHeader2.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Dokumentenart)

        ' The filter string uses the dialog's "description|pattern" form, and the translated text
        ' must keep that pipe or the file dialog rejects it.
        OpenZusDoku.Filter = DB.trans.late(891, "Alle Dateien|*.*")
        ' The file name is preset to the wildcard, so the dialog opens showing every file.
        OpenZusDoku.FileName = "*.*"

        ColumnHeader3.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Dateiname)
        ColumnHeader4.Text = DB.Config.userFriendlyName(FastFinderCommons.DLM.FieldIDs.Dokumentenart)

        '############################################## BenDef
        TabFixedBenDef.Text = DB.trans.late(1003, "Benutzerfelder")
        TabBenDef.Text = DB.trans.late(836, "Benutzerdef.")
        bBenDefRemove.Text = DB.trans.late(416, "Entfernen")
        Label16.Text = DB.trans.late(892, "Typ") & ":"
        Label15.Text = DB.trans.late(893, "Wert") & ":"
        Label14.Text = DB.trans.late(894, "Name") & ":"
        ' These three captions reuse keys 894, 893 and 892, the same keys as Label14 to Label16
        ' above, but without the trailing colon.
        BenDefName.Text = DB.trans.late(894, "Name")
        BenDefWert.Text = DB.trans.late(893, "Wert")
        Typ.Text = DB.trans.late(892, "Typ")

        ' The weight is shown as display text from the document and the box is disabled, so the
        ' user can see the value but not edit it here.
        Gewicht.Text = Document.getGewichtsAnzeige
        Gewicht.Enabled = False

        ' The color tells the user whether the stored weight is current: beige when
        ' Document.isGewichtUpToDate is true, light coral when it is not. The foreground stays
        ' black in both cases.
        If Document.isGewichtUpToDate Then

            Gewicht.BackColor = Color.Beige
            Gewicht.ForeColor = Color.Black

        Else

            Gewicht.BackColor = Color.LightCoral
            Gewicht.ForeColor = Color.Black

        End If

        ' Under a single licence, the document-name and article-number labels are always gold, the
        ' same color the required-field pass below uses, and they are set before the early exit.
        If DB.Lizenz.Kind = FastFinderCommons.Licence.eKind.Single Then

            Dim f As Drawing.Color = Color.Gold

            lblDokuBez.BackColor = f
            lblArtikelnummer.BackColor = f

        End If

        ' Everything above runs whether or not data is available, but the required-field coloring
        ' below needs the database and is skipped when it is not.
        If Not DB.isDataAvailable(False) Then Exit Sub

        ' The required-field highlighting only runs when the FIELD_DISPLAY_REQUIREMENT setting
        ' reads as true.
        If DB.Config.asBoolean(FastFinderCommons.Configuration.ConfigItem.FIELD_DISPLAY_REQUIREMENT, Nothing) = True Then

            ' Any exception in the lookup or the loop ends the pass without a message. Labels
            ' colored before the failing row stay gold, and later rows are not handled.
            Try

                Dim EigenschaftsTabelle As DataTable

                ' The table name is "Pflichtfeld" plus the extension for the current document's
                ' type, so each document type can have its own required-field list.
                EigenschaftsTabelle = DB.fuellenEigenschaftsTabelle("Pflichtfeld" & DB.getExtensionFromDocumentTypeConstants(Document.SEDocument.Type))

                If EigenschaftsTabelle.Rows.Count = 0 Then

                    ' If the type-specific table has no rows, the general "Pflichtfeld" table is
                    ' used instead. A document type with no entries of its own therefore falls
                    ' back to the shared list.
                    EigenschaftsTabelle = DB.fuellenEigenschaftsTabelle("Pflichtfeld")

                    If EigenschaftsTabelle.Rows.Count = 0 Then

                    End If

                End If

                ' Gold marks required labels, the same color the single-licence branch uses, so
                ' the two markings look identical.
                Dim cRequired As Drawing.Color = Color.Gold

                ' Each row names one field. Only rows whose Ja_Nein value converts to True change
                ' a label, and rows with False are passed over.
                For Each MyItemRequirement As DataRow In EigenschaftsTabelle.Rows

                    If CBool(MyItemRequirement("Ja_Nein")) Then

                        Dim ID As String
                        Dim Bez As String

                        Try

                            ' If ID_Nr cannot be read as a string, ID becomes empty and the row is
                            ' handled as a standard field in the Else branch below.
                            ID = MyItemRequirement("ID_Nr")

                        Catch ex As Exception

                            ID = ""

                        End Try

                        ' Bezeichnung has no local handler, so a failure here jumps to the outer
                        ' Catch and stops the whole loop.
                        Bez = MyItemRequirement("Bezeichnung")

                        ' Rows with ID "Custom" name a user-defined field. Their Bezeichnung is
                        ' compared with the names configured for custom slots 1 to 10.
                        If ID = "Custom" Then

                            ' Case expressions are checked in order, and only the first match is
                            ' acted on. If two slots are configured with the same name, only the
                            ' lower-numbered slot's label turns gold.
                            Select Case Bez

                                ' Slots 1 to 3 map to the lblBenennung labels and slots 4 to 10 to
                                ' the lblUserDef labels.
                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_1, Nothing)

                                    lblBenennung1.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_2, Nothing)

                                    lblBenennung2.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_3, Nothing)

                                    lblBenennung3.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_4, Nothing)

                                    lblUserDef4.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_5, Nothing)

                                    lblUserDef5.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_6, Nothing)

                                    lblUserDef6.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_7, Nothing)

                                    lblUserDef7.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_8, Nothing)

                                    lblUserDef8.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_9, Nothing)

                                    lblUserDef9.BackColor = cRequired

                                Case DB.Config.asString(FastFinderCommons.Configuration.ConfigItem.CUSTOM_PROPERTIES_FIELD_NAME_10, Nothing)

                                    lblUserDef10.BackColor = cRequired

                            End Select

                        Else

                            ' Standard fields are matched by the name DFN returns for each field
                            ' ID, and each known name colors its corresponding label.
                            Select Case Bez

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Bestellnummer)

                                    lblDokuBez.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Artikelnummer)

                                    lblArtikelnummer.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Revision)

                                    lblRevision.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Revision_Description)

                                    lblRevisionsbeschreibung.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Projekt)

                                    lblProjekt.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Material)

                                    lblMaterial.BackColor = cRequired

                                ' A weight row matches here but changes no label, so the weight
                                ' box keeps the beige or coral color set earlier.
                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Gewicht)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Erstellungsdatum)

                                    lblErstelltAm.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Erstelldatum_von)

                                    lblErstelltVon.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Titel)

                                    lblTitel.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Thema)

                                    lblThema.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Autor)

                                    lblAutor.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Manager)

                                    lblManager.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Firma)

                                    lblFirma.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Kategorie)

                                    lblKategorie.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Schlüsselworter)

                                    lblSchluesselwoerter.BackColor = cRequired

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Kommentar)

                                    lblKommentar.BackColor = cRequired

                                ' From Volumen through Anwendung, matching rows are accepted
                                ' without coloring anything, because this form shows no label for
                                ' those fields. Names matching no case at all are ignored the same
                                ' way.
                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Volumen)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Breite)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Hoehe)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Laenge)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Aenderungsdatum1)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Aenderungsname1)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.NC_neu)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Lappen_1)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Zukaufteil)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Norm)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Lieferant)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Hersteller)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Status)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Letzter_Autor)

                                Case FastFinderCommons.DLM.DFN(FastFinderCommons.DLM.FieldIDs.Anwendung)

                            End Select

                        End If

                    End If

                Next

            Catch ex As Exception

            End Try

        End If

    End Sub
End Class
