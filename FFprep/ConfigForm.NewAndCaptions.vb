' Builds the configuration window and sets its translated captions. New sets the border style,
' runs the designer setup, and takes the shared translator from FFPrepMain. It then fills cbGroup
' with one entry per UserGroup value, docks every page control in PanelPages to fill, and finally
' adds six status labels to gbBetrachterOptionen. ConfigForm_Load runs after New, when the form is
' first shown, and reads every caption through that translator, so trans must be set by then.
' TempConfig, UpdateDatabaseUsers and the DuringInit/DuringSet flags are shared state for the rest
' of the partial class.
Option Strict On
Imports SolidEdgeFileProperties
Imports FastFinderCommons
Imports FastFinderCommons.Configuration

Imports Microsoft.Win32


Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form


#Region "Variables"

    ''' <summary>
    ''' The six status labels are declared WithEvents so that Handles clauses in this class can bind
    ''' to their events. They stay Nothing until BetrachterStatusLabels creates them as the last
    ''' step of New.
    ''' </summary>
    Private WithEvents lbb1 As StatusLabel
    Private WithEvents lbb2 As StatusLabel
    Private WithEvents lbb3 As StatusLabel
    Private WithEvents lbb4 As StatusLabel
    Private WithEvents lbb5 As StatusLabel
    Private WithEvents lbb6 As StatusLabel


    'hält alle bisher aus der Datenbank gelesenen Users, für die Einstellungen geändert wurden
    '(Die Einstellungen werden also OHNE DB gemacht)
    Private WithEvents TempConfig As ConfigClass = New ConfigClass

    ''' <summary>
    ''' This is an untyped ArrayList, so under Option Strict On each item read back comes out as
    ''' Object and needs an explicit cast.
    ''' </summary>
    Private UpdateDatabaseUsers As New ArrayList

    ''' <summary>
    ''' Field initializers run before the constructor body, so DuringInit is already True and
    ''' DuringSet already False when New starts its work.
    ''' </summary>
    Private DuringInit As Boolean = True
    Private DuringSet As Boolean = False


#End Region 'Variables

#Region "Controls"

#End Region 'Controls

#Region "New()"
    Public Sub New()
        ' InitializeComponent runs after this line, so if the designer code also sets
        ' FormBorderStyle, that value wins over this one.
        FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Every caption in ConfigForm_Load is read through trans, so it must be assigned here,
        ' before the form can be shown and Load can fire.
        trans = FFPrepMain.trans


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        DefaultUserFont = New Font(lvBenutzer.Font, FontStyle.Bold)


        ' The combo box is filled so that each item's index equals the numeric value of its
        ' UserGroup.
        With cbGroup


            ' Clearing first leaves only the enum entries, which the index check in the loop
            ' depends on.
            .Items.Clear()
            ' Enum.GetValues returns the values in ascending order. Items.Add returns the index of
            ' the item it just added, and that index is cast back to UserGroup and compared with
            ' the value itself. With values 0,1,2 the indices match, so SelectedIndex can be cast
            ' straight to a UserGroup. With values 0,1,5 the third Add would return 2 and the
            ' assert would fail in a Debug build.
            For Each ugroup As UserGroup In [Enum].GetValues(GetType(UserGroup))
                Dim x As UserGroup = CType(.Items.Add(UserGroupDescription(ugroup)), UserGroup)
                System.Diagnostics.Debug.Assert(x = ugroup)
            Next
        End With

        ' Each page control is docked to fill the whole panel, so all pages share the same bounds
        ' and resize together with the form, which is sizable.
        For Each C As Control In Me.PanelPages.Controls
            C.Dock = DockStyle.Fill
        Next C


        ' This runs last because the labels are added to gbBetrachterOptionen, which exists only
        ' after InitializeComponent.
        BetrachterStatusLabels()
    End Sub
#End Region 'New()

    ''' <summary>
    ''' Creates one label per status value 0 to 5. For each label, ImageIndex equals Status. Labels
    ''' sit at x=40 with y = 24 + 24*Status, and TabIndex = 15 + Status. For example, lbb3 has
    ''' Status 2, so it sits at y=72 with TabIndex 17. Each label is 22 px high in 24 px steps, so
    ''' the labels never overlap.
    ''' </summary>
    Private Sub BetrachterStatusLabels()
        ' The labels are created from lbb6 down to lbb1. No step here depends on that order,
        ' because each one is configured separately afterwards.
        lbb6 = New StatusLabel
        lbb5 = New StatusLabel
        lbb4 = New StatusLabel
        lbb3 = New StatusLabel
        lbb2 = New StatusLabel
        lbb1 = New StatusLabel

        ' All six labels share the single image list FFPrepMain.imgs.imgStatus, so the ImageIndex
        ' values 0 to 5 below all pick from that same list.
        lbb1.ImageList = FFPrepMain.imgs.imgStatus
        lbb2.ImageList = FFPrepMain.imgs.imgStatus
        lbb3.ImageList = FFPrepMain.imgs.imgStatus
        lbb4.ImageList = FFPrepMain.imgs.imgStatus
        lbb5.ImageList = FFPrepMain.imgs.imgStatus
        lbb6.ImageList = FFPrepMain.imgs.imgStatus

        ' Each label gets Config = Nothing and UseDescription = True here; only Status,
        ' ImageIndex, position and TabIndex differ between the six.
        lbb6.Config = Nothing
        lbb6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        lbb6.ImageIndex = 5
        lbb6.Location = New System.Drawing.Point(40, 144)
        lbb6.Name = "lbb6"
        lbb6.Size = New System.Drawing.Size(150, 22)
        lbb6.Status = 5
        lbb6.TabIndex = 20
        lbb6.TextAlign = ContentAlignment.MiddleLeft
        lbb6.TextDistance = 7
        lbb6.UseDescription = True


        lbb5.Config = Nothing
        lbb5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        lbb5.ImageIndex = 4
        lbb5.Location = New System.Drawing.Point(40, 120)
        lbb5.Name = "lbb5"
        lbb5.Size = New System.Drawing.Size(150, 22)
        lbb5.Status = 4
        lbb5.TabIndex = 19
        lbb5.TextAlign = ContentAlignment.MiddleLeft
        lbb5.TextDistance = 7
        lbb5.UseDescription = True

        lbb4.Config = Nothing
        lbb4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        lbb4.ImageIndex = 3
        lbb4.Location = New System.Drawing.Point(40, 96)
        lbb4.Name = "lbb4"
        lbb4.Size = New System.Drawing.Size(150, 22)
        lbb4.Status = 3
        lbb4.TabIndex = 18
        lbb4.TextAlign = ContentAlignment.MiddleLeft
        lbb4.TextDistance = 7
        lbb4.UseDescription = True

        lbb3.Config = Nothing
        lbb3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        lbb3.ImageIndex = 2
        lbb3.Location = New System.Drawing.Point(40, 72)
        lbb3.Name = "lbb3"
        lbb3.Size = New System.Drawing.Size(150, 22)
        lbb3.Status = 2
        lbb3.TabIndex = 17
        lbb3.TextAlign = ContentAlignment.MiddleLeft
        lbb3.TextDistance = 7
        lbb3.UseDescription = True

        lbb2.Config = Nothing
        lbb2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        lbb2.ImageIndex = 1
        lbb2.Location = New System.Drawing.Point(40, 48)
        lbb2.Name = "lbb2"
        lbb2.Size = New System.Drawing.Size(150, 22)
        lbb2.Status = 1
        lbb2.TabIndex = 16
        lbb2.TextAlign = ContentAlignment.MiddleLeft
        lbb2.TextDistance = 7
        lbb2.UseDescription = True

        lbb1.Config = Nothing
        lbb1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        lbb1.ImageIndex = 0
        lbb1.Location = New System.Drawing.Point(40, 24)
        lbb1.Name = "lbb1"
        lbb1.Size = New System.Drawing.Size(150, 22)
        lbb1.Status = 0
        lbb1.TabIndex = 15
        lbb1.TextAlign = ContentAlignment.MiddleLeft
        lbb1.TextDistance = 7
        lbb1.UseDescription = True


        ' Only these Add calls make the labels visible. A label created above but left out here
        ' would never appear in the group box.
        gbBetrachterOptionen.Controls.Add(lbb6)
        gbBetrachterOptionen.Controls.Add(lbb5)
        gbBetrachterOptionen.Controls.Add(lbb4)
        gbBetrachterOptionen.Controls.Add(lbb3)
        gbBetrachterOptionen.Controls.Add(lbb2)
        gbBetrachterOptionen.Controls.Add(lbb1)
    End Sub


    ''' <summary>
    ''' Sets every visible caption through trans.late, using a numeric key and a German default
    ''' text. Several keys are shared: 167, 466 and 467 serve both deletion group boxes, 489 to 491
    ''' serve all three special-table groups, 480 serves the e-mail label and its tab, and 510
    ''' serves the revision tab and its group. Changing the entry for one of these keys therefore
    ''' changes every place that uses it.
    ''' </summary>
    Private Sub ConfigForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = trans.late(532, "Konfiguration")

        BtnAbbrechen.Text = trans.late(192, "Abbrechen")
        BtnOK.Text = trans.late(193, "OK")

        tpBenutzer.Text = trans.late(177, "Benutzer")
        gbAnwenderOptions.Text = trans.late(460, "Anwender-Optionen")
        CBAnwMayUndoFreigabe.Text = trans.late(461, "eigene Freigabe undo")
        CBAnwMayUndoFreigabeAll.Text = trans.late(462, "alle Freigabe undo")
        CBAnwMayKat.Text = trans.late(463, "eigene Kategorisieren")
        CBAnwKatALL.Text = trans.late(464, "alle Kategorisieren")
        gbDelOwn.Text = trans.late(465, "Berechtigung zum Löschen von eigenen Dokumenten")
        ' Label5 to Label3 here and Label6 to Label8 below use the same three keys, so the two
        ' deletion-permission groups always show identical column headings.
        Label5.Text = trans.late(167, "Nein")
        Label4.Text = trans.late(466, "im Verz.")
        Label3.Text = trans.late(467, "in DB")
        gbPrueferOptions.Text = trans.late(468, "Prüfer-Optionen")
        CBPruefMayUndoFreigabe.Text = trans.late(469, "darf Freigabe aufheben")
        CBPruefMayKat.Text = trans.late(470, "darf Kategorisieren")
        gbDelDoks.Text = trans.late(471, "Berechtigung zum Löschen von Dokumenten")
        Label6.Text = trans.late(167, "Nein")
        Label7.Text = trans.late(466, "im Verz.")
        Label8.Text = trans.late(467, "in DB")
        gbAdminOptions.Text = trans.late(472, "Administrator-Optionen")
        Label9.Text = trans.late(473, "Administratoren haben uneingeschänkte Rechte")
        gbViewerOptions.Text = trans.late(474, "Betrachter-Optionen")
        Label12.Text = trans.late(475, "Hinweis: Betrachter können keine Dokumente löschen.")
        gbBetrachterOptionen.Text = trans.late(476, "Anzeige der Dokumente mit Status")
        Label45.Text = trans.late(477, "Sprache:")
        ButtonImportUserXLS.Text = trans.late(478, "Einstellungen importieren")
        ' The colon is appended after translation, so the entries for keys 479 and 480 carry no
        ' colon. The defaults for keys 482 to 484 below include their colon inside the text
        ' instead.
        Label40.Text = trans.late(479, "Alias") + ":"
        Label35.Text = trans.late(480, "E-Mail") + ":"
        CBStandardBeibehalten.Text = trans.late(481, "Standard beibehalten")

        Label2.Text = trans.late(482, "Benutzername:")
        Label1.Text = trans.late(483, "Benutzergruppe:")
        LabelNoSelection.Text = trans.late(484, "Wählen Sie einen Benutzer aus")

        ColumnHeaderName.Text = trans.late(175, "Name")
        ColumnHeaderGruppe.Text = trans.late(485, "Gruppe")
        BtnEntfernen.Text = trans.late(416, "Entfernen")
        BtnHinzufuegen.Text = trans.late(486, "Hinzufügen...")

        tpSondertabellen.Text = trans.late(487, "Sondertabellen")
        gbST1.Text = trans.late(493, "Sondertabelle 1")
        ' The three special-table groups share the same three keys for path, label and use, so
        ' only the group titles tell them apart.
        lbST1Path.Text = trans.late(489, "Teilpfadname:")
        lbST1Bezeichnung.Text = trans.late(490, "Bezeichnung:")
        cbST1.Text = trans.late(491, "Verwenden")
        gbST2.Text = trans.late(492, "Sondertabelle 2")
        lbST2Path.Text = trans.late(489, "Teilpfadname:")
        lbST2Bezeichnung.Text = trans.late(490, "Bezeichnung:")
        cbST2.Text = trans.late(491, "Verwenden")
        gbST3.Text = trans.late(488, "Sondertabelle 3")
        lbST3Path.Text = trans.late(489, "Teilpfadname:")
        lbST3Bezeichnung.Text = trans.late(490, "Bezeichnung:")
        cbST3.Text = trans.late(491, "Verwenden")


        tpAuswahllisten.Text = trans.late(494, "Auswahllisten")
        tpBezeichnungen.Text = trans.late(497, "Bezeichnungen")
        gbTxtBezeichnungenEigenschaften.Text = trans.late(551, "Globale Eigenschaftsnamen")
        ' All eleven property labels follow the same pattern: translated text plus an appended
        ' ":".
        lbl01Dokuname.Text = trans.late(141, "Dokumentname") + ":"
        lbl02Artikelnr.Text = trans.late(333, "Artikelnummer") + ":"
        lbl03Projekt.Text = trans.late(358, "Projekt") + ":"
        lbl04Thema.Text = trans.late(360, "Thema") + ":"
        lbl05Firma.Text = trans.late(368, "Firma") + ":"
        lbl06Kategorie.Text = trans.late(258, "Kategorie") + ":"
        lbl07Titel.Text = trans.late(359, "Titel") + ":"
        lbl08Manager.Text = trans.late(367, "Manager") + ":"
        lbl09Kommentar.Text = trans.late(363, "Kommentar") + ":"
        lbl10Material.Text = trans.late(369, "Material") + ":"
        lbl11Autor.Text = trans.late(361, "Autor") + ":"

        tpBenutzerfelder.Text = trans.late(1003, "Benutzerfelder")
        gbTxtBenutzerfelder.Text = trans.late(498, "Benutzerfelder der Hauptansicht")
        lblUserFld01.Text = trans.late(552, "Name Feld 1:")
        lblUserFld02.Text = trans.late(553, "Name Feld 2:")
        lblUserFld03.Text = trans.late(554, "Name Feld 3:")
        lblUserFld04.Text = trans.late(995, "Name Feld 4:")
        lblUserFld05.Text = trans.late(996, "Name Feld 5:")
        lblUserFld06.Text = trans.late(997, "Name Feld 6:")
        lblUserFld07.Text = trans.late(998, "Name Feld 7:")
        lblUserFld08.Text = trans.late(999, "Name Feld 8:")
        lblUserFld09.Text = trans.late(1000, "Name Feld 9:")
        lblUserFld10.Text = trans.late(1001, "Name Feld 10:")

        ' Key 480 is also used for Label35 above, so the e-mail tab and the user's e-mail field
        ' always show the same word.
        tpEMail.Text = trans.late(480, "E-Mail")
        gbEMail.Text = trans.late(525, "E-Mail Absender Konto ")
        ShowPassword.Text = trans.late(526, "Passwort anzeigen")
        Label39.Text = trans.late(527, "smtp Passwort")
        Label38.Text = trans.late(528, "smtp Anmeldung")
        Label37.Text = trans.late(529, "smtp Server")
        Label36.Text = trans.late(530, "Absender E-Mail")

        ' The dialog description is set here along with the control captions, so it is translated
        ' before the dialog is first opened.
        FolderBrowserDialog1.Description = trans.late(531, "Wählen Sie das überwachte Verzeichnis:")

        tpRevisions.Text = trans.late(510, "Revisionierung")
        ' The tab page and its group box both read key 510, so they always carry the same title.
        gbRevisionierung.Text = trans.late(510, "Revisionierung")
        gbAufbau.Text = trans.late(322, "Aufbau")
        lbRevBaseIndex.Text = trans.late(13, "Basis") + ":"
        lbTrennzeichen.Text = trans.late(348, "Trennzeichen") + ":"
        gbRevHandling.Text = trans.late(379, "Besonderheiten")
        cbNeueRevision.Text = trans.late(524, "Erstellen neuer Revisionen nur von freigegebenen Dokumenten ?")
        cbAssiForName.Text = trans.late(262, "Benutze den Dateinamen Assistent (keine Revision im Dateinamen)")
        gbOlderRevisions.Text = trans.late(512, "Ältere Revisionen im FFViewer")
        rbOlderRevisionsShowNormal.Text = trans.late(513, "Normal anzeigen")
        rbOlderRevisionsShowDimmed.Text = trans.late(514, "Abgeschwächt anzeigen")
        rbOlderRevisionsHide.Text = trans.late(515, "Nicht anzeigen")
        gbRevUserFields.Text = trans.late(380, "Benutzerdefinierte Revisionsfelder")
        cbUseBenRev.Text = trans.late(523, "Ausfüllen benutzerdefinierter  Revisionsfelder ?")
        Label42.Text = trans.late(517, "Rev Name") + ":"
        Label41.Text = trans.late(518, "Rev Datum") + ":"
        Label19.Text = trans.late(519, "Rev Text") + ":"
        Label44.Text = trans.late(511, "Länge") + ":"
        Label18.Text = trans.late(308, "Revision") + ":"

        ' The control names do not follow the caption order: Label11 gets PostFix and Label10 gets
        ' Prefix.
        Label11.Text = trans.late(521, "PostFix") + ":"
        Label10.Text = trans.late(522, "Prefix") + ":"

        tpSonstiges.Text = trans.late(499, "Allgemein")
        gbLizenz.Text = trans.late(503, "Lizenzdatei Verzeichnis")
        gbZeichnungen.Text = trans.late(107, "Zeichnungen")
        cbDraftAutomatischAktualisieren.Text = trans.late(504, "Sollen nicht aktuelle Zeichnungen beim Öffnen automatisch aktualisiert werden ?")
        gbPflichtfelder.Text = trans.late(505, "Pflichtfelder")
        cbPflichtfeld.Text = trans.late(506, "Soll mit Pflichtfeldern gearbeitet werden ?")
        gbDateinamensAssistet.Text = trans.late(507, "Dateinamen Assistent")
        cbUseDateinamenAssi.Text = trans.late(508, "Sollen Dateinamen vom Assistenten autmatisch erzeugt werden ?")
        cbDateinamenAssiUeberAlleTypen.Text = trans.late(509, "Sollen alle SolidEdge Dokumenttypen zur Bestimmung des Dateinnamens verwendet werden?")

        ' This checkbox uses key 1015, outside the 507 to 509 range of the other file-name
        ' assistant captions just above.
        cbDateinamenAssiUeberSondertabellen.Text = trans.late(1015, "Sollen Dateien in den Sondertabellen berücksichtigt werden?")

    End Sub

End Class
