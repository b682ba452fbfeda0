Partial Class ConfigForm
    Inherits System.Windows.Forms.Form

    'Die Designerdaten
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigForm))
        Me.PanelButtons = New System.Windows.Forms.Panel
        Me.BtnAbbrechen = New System.Windows.Forms.Button
        Me.BtnOK = New System.Windows.Forms.Button
        Me.PanelUserDetails = New System.Windows.Forms.Panel
        Me.PanelSelection = New System.Windows.Forms.Panel
        Me.PanelPages = New System.Windows.Forms.Panel
        Me.gbAnwenderOptions = New System.Windows.Forms.GroupBox
        Me.CBAnwMayUndoFreigabe = New System.Windows.Forms.CheckBox
        Me.CBAnwMayUndoFreigabeAll = New System.Windows.Forms.CheckBox
        Me.CBAnwMayKat = New System.Windows.Forms.CheckBox
        Me.CBAnwKatALL = New System.Windows.Forms.CheckBox
        Me.gbDelOwn = New System.Windows.Forms.GroupBox
        Me.AnwenderStatus5Perm = New AnwenderUndPrueferStatusPermissions
        Me.AnwenderStatus4Perm = New AnwenderUndPrueferStatusPermissions
        Me.AnwenderStatus3Perm = New AnwenderUndPrueferStatusPermissions
        Me.AnwenderStatus2Perm = New AnwenderUndPrueferStatusPermissions
        Me.AnwenderStatus1Perm = New AnwenderUndPrueferStatusPermissions
        Me.AnwenderStatus0Perm = New AnwenderUndPrueferStatusPermissions
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.gbPrueferOptions = New System.Windows.Forms.GroupBox
        Me.CBPruefMayUndoFreigabe = New System.Windows.Forms.CheckBox
        Me.CBPruefMayKat = New System.Windows.Forms.CheckBox
        Me.gbDelDoks = New System.Windows.Forms.GroupBox
        Me.PrueferStatus5Perm = New AnwenderUndPrueferStatusPermissions
        Me.PrueferStatus4Perm = New AnwenderUndPrueferStatusPermissions
        Me.PrueferStatus3Perm = New AnwenderUndPrueferStatusPermissions
        Me.PrueferStatus2Perm = New AnwenderUndPrueferStatusPermissions
        Me.PrueferStatus1Perm = New AnwenderUndPrueferStatusPermissions
        Me.PrueferStatus0Perm = New AnwenderUndPrueferStatusPermissions
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.gbAdminOptions = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.gbViewerOptions = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.gbBetrachterOptionen = New System.Windows.Forms.GroupBox
        Me.CheckBoxViewerStatus6 = New System.Windows.Forms.CheckBox
        Me.CheckBoxViewerStatus5 = New System.Windows.Forms.CheckBox
        Me.CheckBoxViewerStatus4 = New System.Windows.Forms.CheckBox
        Me.CheckBoxViewerStatus3 = New System.Windows.Forms.CheckBox
        Me.CheckBoxViewerStatus2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxViewerStatus1 = New System.Windows.Forms.CheckBox
        Me.PanelUserHeader = New System.Windows.Forms.Panel
        Me.cbSprache = New System.Windows.Forms.ComboBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.ButtonImportUserXLS = New System.Windows.Forms.Button
        Me.tbAlias = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.tbEMail = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.CBStandardBeibehalten = New System.Windows.Forms.CheckBox
        Me.tbUsername = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbGroup = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelNoSelection = New System.Windows.Forms.Label
        Me.PanelUsers = New System.Windows.Forms.Panel
        Me.PanelUserList = New System.Windows.Forms.Panel
        Me.lvBenutzer = New System.Windows.Forms.ListView
        Me.ColumnHeaderName = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeaderGruppe = New System.Windows.Forms.ColumnHeader
        Me.PanelUserButtons = New System.Windows.Forms.Panel
        Me.BtnEntfernen = New System.Windows.Forms.Button
        Me.BtnHinzufuegen = New System.Windows.Forms.Button
        Me.tcConfig = New System.Windows.Forms.TabControl
        Me.tpSonstiges = New System.Windows.Forms.TabPage
        Me.gbWatchFolder = New StringListEditControl
        Me.gbLizenz = New System.Windows.Forms.GroupBox
        Me.BtnLizenzpfad = New System.Windows.Forms.Button
        Me.TBLizenzpfad = New System.Windows.Forms.TextBox
        Me.gbZeichnungen = New System.Windows.Forms.GroupBox
        Me.cbDraftAutomatischAktualisieren = New System.Windows.Forms.CheckBox
        Me.gbPflichtfelder = New System.Windows.Forms.GroupBox
        Me.cbPflichtfeld = New System.Windows.Forms.CheckBox
        Me.gbDateinamensAssistet = New System.Windows.Forms.GroupBox
        Me.cbDateinamenAssiUeberSondertabellen = New System.Windows.Forms.CheckBox
        Me.cbUseDateinamenAssi = New System.Windows.Forms.CheckBox
        Me.cbDateinamenAssiUeberAlleTypen = New System.Windows.Forms.CheckBox
        Me.tpBenutzer = New System.Windows.Forms.TabPage
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.tpSondertabellen = New System.Windows.Forms.TabPage
        Me.gbST3 = New System.Windows.Forms.GroupBox
        Me.BtnST3 = New System.Windows.Forms.Button
        Me.tbST3Path = New System.Windows.Forms.TextBox
        Me.tbST3Name = New System.Windows.Forms.TextBox
        Me.lbST3Path = New System.Windows.Forms.Label
        Me.lbST3Bezeichnung = New System.Windows.Forms.Label
        Me.cbST3 = New System.Windows.Forms.CheckBox
        Me.gbST2 = New System.Windows.Forms.GroupBox
        Me.BtnST2 = New System.Windows.Forms.Button
        Me.tbST2Path = New System.Windows.Forms.TextBox
        Me.tbST2Name = New System.Windows.Forms.TextBox
        Me.lbST2Path = New System.Windows.Forms.Label
        Me.lbST2Bezeichnung = New System.Windows.Forms.Label
        Me.cbST2 = New System.Windows.Forms.CheckBox
        Me.gbST1 = New System.Windows.Forms.GroupBox
        Me.BtnST1 = New System.Windows.Forms.Button
        Me.tbST1Path = New System.Windows.Forms.TextBox
        Me.tbST1Name = New System.Windows.Forms.TextBox
        Me.lbST1Path = New System.Windows.Forms.Label
        Me.lbST1Bezeichnung = New System.Windows.Forms.Label
        Me.cbST1 = New System.Windows.Forms.CheckBox
        Me.tpAuswahllisten = New System.Windows.Forms.TabPage
        Me.gbKategorieList = New StringListEditControl
        Me.gbSchluesselwoerterList = New StringListEditControl
        Me.tpBezeichnungen = New System.Windows.Forms.TabPage
        Me.gbTxtBezeichnungenEigenschaften = New System.Windows.Forms.GroupBox
        Me.lbl11Autor = New System.Windows.Forms.Label
        Me.TextBoxAuthor = New System.Windows.Forms.TextBox
        Me.lbl10Material = New System.Windows.Forms.Label
        Me.TextBoxMaterial = New System.Windows.Forms.TextBox
        Me.lbl06Kategorie = New System.Windows.Forms.Label
        Me.TextBoxKategorie = New System.Windows.Forms.TextBox
        Me.lbl09Kommentar = New System.Windows.Forms.Label
        Me.TextBoxKommentar = New System.Windows.Forms.TextBox
        Me.lbl05Firma = New System.Windows.Forms.Label
        Me.TextBoxFirma = New System.Windows.Forms.TextBox
        Me.lbl08Manager = New System.Windows.Forms.Label
        Me.TextBoxManager = New System.Windows.Forms.TextBox
        Me.lbl04Thema = New System.Windows.Forms.Label
        Me.TextBoxThema = New System.Windows.Forms.TextBox
        Me.lbl07Titel = New System.Windows.Forms.Label
        Me.TextBoxTitel = New System.Windows.Forms.TextBox
        Me.lbl03Projekt = New System.Windows.Forms.Label
        Me.TextBoxProjekt = New System.Windows.Forms.TextBox
        Me.TextBoxArtikelNr = New System.Windows.Forms.TextBox
        Me.lbl02Artikelnr = New System.Windows.Forms.Label
        Me.lbl01Dokuname = New System.Windows.Forms.Label
        Me.TextBoxDokuBez = New System.Windows.Forms.TextBox
        Me.tpBenutzerfelder = New System.Windows.Forms.TabPage
        Me.gbTxtBenutzerfelder = New System.Windows.Forms.GroupBox
        Me.lblUserFld10 = New System.Windows.Forms.Label
        Me.lblUserFld09 = New System.Windows.Forms.Label
        Me.lblUserFld08 = New System.Windows.Forms.Label
        Me.tbUserFld10 = New System.Windows.Forms.TextBox
        Me.tbUserFld09 = New System.Windows.Forms.TextBox
        Me.tbUserFld08 = New System.Windows.Forms.TextBox
        Me.lblUserFld07 = New System.Windows.Forms.Label
        Me.lblUserFld06 = New System.Windows.Forms.Label
        Me.tbUserFld07 = New System.Windows.Forms.TextBox
        Me.tbUserFld06 = New System.Windows.Forms.TextBox
        Me.tbUserFld05 = New System.Windows.Forms.TextBox
        Me.lblUserFld05 = New System.Windows.Forms.Label
        Me.tbUserFld04 = New System.Windows.Forms.TextBox
        Me.lblUserFld02 = New System.Windows.Forms.Label
        Me.lblUserFld04 = New System.Windows.Forms.Label
        Me.tbUserFld02 = New System.Windows.Forms.TextBox
        Me.tbUserFld03 = New System.Windows.Forms.TextBox
        Me.lblUserFld03 = New System.Windows.Forms.Label
        Me.lblUserFld01 = New System.Windows.Forms.Label
        Me.tbUserFld01 = New System.Windows.Forms.TextBox
        Me.tpEMail = New System.Windows.Forms.TabPage
        Me.gbEMail = New System.Windows.Forms.GroupBox
        Me.ShowPassword = New System.Windows.Forms.CheckBox
        Me.smtpPasswort = New System.Windows.Forms.TextBox
        Me.smtpUser = New System.Windows.Forms.TextBox
        Me.smtpServer = New System.Windows.Forms.TextBox
        Me.EmailAbsender = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.tpRevisions = New System.Windows.Forms.TabPage
        Me.gbRevisionierung = New System.Windows.Forms.GroupBox
        Me.gbRevHandling = New System.Windows.Forms.GroupBox
        Me.cbAssiForName = New System.Windows.Forms.CheckBox
        Me.cbNeueRevision = New System.Windows.Forms.CheckBox
        Me.gbRevUserFields = New System.Windows.Forms.GroupBox
        Me.NUPDTextLength = New System.Windows.Forms.NumericUpDown
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.tbRevNamePostfix = New System.Windows.Forms.TextBox
        Me.tbRevNamePrefix = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.tbRevDatumPostfix = New System.Windows.Forms.TextBox
        Me.tbRevDatumPrefix = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.tbRevTextPostfix = New System.Windows.Forms.TextBox
        Me.tbRevTextPrefix = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.tbRevBezPostfix = New System.Windows.Forms.TextBox
        Me.tbRevBezPrefix = New System.Windows.Forms.TextBox
        Me.cbUseBenRev = New System.Windows.Forms.CheckBox
        Me.gbAufbau = New System.Windows.Forms.GroupBox
        Me.tbRevTrennZchn = New System.Windows.Forms.TextBox
        Me.tbRevBaseIndex = New System.Windows.Forms.TextBox
        Me.lbTrennzeichen = New System.Windows.Forms.Label
        Me.lbRevBaseIndex = New System.Windows.Forms.Label
        Me.gbOlderRevisions = New System.Windows.Forms.GroupBox
        Me.rbOlderRevisionsShowNormal = New System.Windows.Forms.RadioButton
        Me.rbOlderRevisionsShowDimmed = New System.Windows.Forms.RadioButton
        Me.rbOlderRevisionsHide = New System.Windows.Forms.RadioButton
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.PanelButtons.SuspendLayout()
        Me.PanelUserDetails.SuspendLayout()
        Me.PanelSelection.SuspendLayout()
        Me.PanelPages.SuspendLayout()
        Me.gbAnwenderOptions.SuspendLayout()
        Me.gbDelOwn.SuspendLayout()
        Me.gbPrueferOptions.SuspendLayout()
        Me.gbDelDoks.SuspendLayout()
        Me.gbAdminOptions.SuspendLayout()
        Me.gbViewerOptions.SuspendLayout()
        Me.gbBetrachterOptionen.SuspendLayout()
        Me.PanelUserHeader.SuspendLayout()
        Me.PanelUsers.SuspendLayout()
        Me.PanelUserList.SuspendLayout()
        Me.PanelUserButtons.SuspendLayout()
        Me.tcConfig.SuspendLayout()
        Me.tpSonstiges.SuspendLayout()
        Me.gbLizenz.SuspendLayout()
        Me.gbZeichnungen.SuspendLayout()
        Me.gbPflichtfelder.SuspendLayout()
        Me.gbDateinamensAssistet.SuspendLayout()
        Me.tpBenutzer.SuspendLayout()
        Me.tpSondertabellen.SuspendLayout()
        Me.gbST3.SuspendLayout()
        Me.gbST2.SuspendLayout()
        Me.gbST1.SuspendLayout()
        Me.tpAuswahllisten.SuspendLayout()
        Me.tpBezeichnungen.SuspendLayout()
        Me.gbTxtBezeichnungenEigenschaften.SuspendLayout()
        Me.tpBenutzerfelder.SuspendLayout()
        Me.gbTxtBenutzerfelder.SuspendLayout()
        Me.tpEMail.SuspendLayout()
        Me.gbEMail.SuspendLayout()
        Me.tpRevisions.SuspendLayout()
        Me.gbRevisionierung.SuspendLayout()
        Me.gbRevHandling.SuspendLayout()
        Me.gbRevUserFields.SuspendLayout()
        CType(Me.NUPDTextLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAufbau.SuspendLayout()
        Me.gbOlderRevisions.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.BtnAbbrechen)
        Me.PanelButtons.Controls.Add(Me.BtnOK)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButtons.Location = New System.Drawing.Point(8, 496)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(603, 32)
        Me.PanelButtons.TabIndex = 1
        '
        'BtnAbbrechen
        '
        Me.BtnAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnAbbrechen.Location = New System.Drawing.Point(523, 8)
        Me.BtnAbbrechen.Name = "BtnAbbrechen"
        Me.BtnAbbrechen.Size = New System.Drawing.Size(80, 23)
        Me.BtnAbbrechen.TabIndex = 1
        Me.BtnAbbrechen.Text = "Abbrechen"
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnOK.Location = New System.Drawing.Point(435, 8)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 23)
        Me.BtnOK.TabIndex = 0
        Me.BtnOK.Text = "OK"
        '
        'PanelUserDetails
        '
        Me.PanelUserDetails.Controls.Add(Me.PanelSelection)
        Me.PanelUserDetails.Controls.Add(Me.LabelNoSelection)
        Me.PanelUserDetails.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelUserDetails.Location = New System.Drawing.Point(279, 4)
        Me.PanelUserDetails.Name = "PanelUserDetails"
        Me.PanelUserDetails.Size = New System.Drawing.Size(312, 454)
        Me.PanelUserDetails.TabIndex = 1
        '
        'PanelSelection
        '
        Me.PanelSelection.Controls.Add(Me.PanelPages)
        Me.PanelSelection.Controls.Add(Me.PanelUserHeader)
        Me.PanelSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSelection.Location = New System.Drawing.Point(0, 32)
        Me.PanelSelection.Name = "PanelSelection"
        Me.PanelSelection.Size = New System.Drawing.Size(312, 422)
        Me.PanelSelection.TabIndex = 5
        Me.PanelSelection.Visible = False
        '
        'PanelPages
        '
        Me.PanelPages.Controls.Add(Me.gbAnwenderOptions)
        Me.PanelPages.Controls.Add(Me.gbPrueferOptions)
        Me.PanelPages.Controls.Add(Me.gbAdminOptions)
        Me.PanelPages.Controls.Add(Me.gbViewerOptions)
        Me.PanelPages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPages.Location = New System.Drawing.Point(0, 170)
        Me.PanelPages.Name = "PanelPages"
        Me.PanelPages.Padding = New System.Windows.Forms.Padding(8)
        Me.PanelPages.Size = New System.Drawing.Size(312, 252)
        Me.PanelPages.TabIndex = 1
        '
        'gbAnwenderOptions
        '
        Me.gbAnwenderOptions.Controls.Add(Me.CBAnwMayUndoFreigabe)
        Me.gbAnwenderOptions.Controls.Add(Me.CBAnwMayUndoFreigabeAll)
        Me.gbAnwenderOptions.Controls.Add(Me.CBAnwMayKat)
        Me.gbAnwenderOptions.Controls.Add(Me.CBAnwKatALL)
        Me.gbAnwenderOptions.Controls.Add(Me.gbDelOwn)
        Me.gbAnwenderOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAnwenderOptions.Location = New System.Drawing.Point(0, 240)
        Me.gbAnwenderOptions.Name = "gbAnwenderOptions"
        Me.gbAnwenderOptions.Size = New System.Drawing.Size(308, 256)
        Me.gbAnwenderOptions.TabIndex = 1
        Me.gbAnwenderOptions.TabStop = False
        Me.gbAnwenderOptions.Text = "Anwender-Optionen"
        '
        'CBAnwMayUndoFreigabe
        '
        Me.CBAnwMayUndoFreigabe.Location = New System.Drawing.Point(16, 226)
        Me.CBAnwMayUndoFreigabe.Name = "CBAnwMayUndoFreigabe"
        Me.CBAnwMayUndoFreigabe.Size = New System.Drawing.Size(135, 24)
        Me.CBAnwMayUndoFreigabe.TabIndex = 6
        Me.CBAnwMayUndoFreigabe.Text = "eigene Freigabe undo"
        '
        'CBAnwMayUndoFreigabeAll
        '
        Me.CBAnwMayUndoFreigabeAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBAnwMayUndoFreigabeAll.Location = New System.Drawing.Point(168, 226)
        Me.CBAnwMayUndoFreigabeAll.Name = "CBAnwMayUndoFreigabeAll"
        Me.CBAnwMayUndoFreigabeAll.Size = New System.Drawing.Size(128, 24)
        Me.CBAnwMayUndoFreigabeAll.TabIndex = 5
        Me.CBAnwMayUndoFreigabeAll.Text = "alle Freigabe undo"
        '
        'CBAnwMayKat
        '
        Me.CBAnwMayKat.Location = New System.Drawing.Point(16, 200)
        Me.CBAnwMayKat.Name = "CBAnwMayKat"
        Me.CBAnwMayKat.Size = New System.Drawing.Size(135, 24)
        Me.CBAnwMayKat.TabIndex = 4
        Me.CBAnwMayKat.Text = "eigene Kategorisieren"
        '
        'CBAnwKatALL
        '
        Me.CBAnwKatALL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBAnwKatALL.Location = New System.Drawing.Point(168, 200)
        Me.CBAnwKatALL.Name = "CBAnwKatALL"
        Me.CBAnwKatALL.Size = New System.Drawing.Size(126, 24)
        Me.CBAnwKatALL.TabIndex = 3
        Me.CBAnwKatALL.Text = "alle Kategorisieren"
        '
        'gbDelOwn
        '
        Me.gbDelOwn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDelOwn.Controls.Add(Me.AnwenderStatus5Perm)
        Me.gbDelOwn.Controls.Add(Me.AnwenderStatus4Perm)
        Me.gbDelOwn.Controls.Add(Me.AnwenderStatus3Perm)
        Me.gbDelOwn.Controls.Add(Me.AnwenderStatus2Perm)
        Me.gbDelOwn.Controls.Add(Me.AnwenderStatus1Perm)
        Me.gbDelOwn.Controls.Add(Me.AnwenderStatus0Perm)
        Me.gbDelOwn.Controls.Add(Me.Label5)
        Me.gbDelOwn.Controls.Add(Me.Label4)
        Me.gbDelOwn.Controls.Add(Me.Label3)
        Me.gbDelOwn.Location = New System.Drawing.Point(8, 16)
        Me.gbDelOwn.Name = "gbDelOwn"
        Me.gbDelOwn.Size = New System.Drawing.Size(288, 176)
        Me.gbDelOwn.TabIndex = 1
        Me.gbDelOwn.TabStop = False
        Me.gbDelOwn.Text = "Berechtigung zum Löschen von eigenen Dokumenten"
        '
        'AnwenderStatus5Perm
        '
        Me.AnwenderStatus5Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnwenderStatus5Perm.Location = New System.Drawing.Point(8, 152)
        Me.AnwenderStatus5Perm.Name = "AnwenderStatus5Perm"
        Me.AnwenderStatus5Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.AnwenderStatus5Perm.Size = New System.Drawing.Size(262, 16)
        Me.AnwenderStatus5Perm.Status = 5
        Me.AnwenderStatus5Perm.TabIndex = 15
        '
        'AnwenderStatus4Perm
        '
        Me.AnwenderStatus4Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnwenderStatus4Perm.Location = New System.Drawing.Point(8, 128)
        Me.AnwenderStatus4Perm.Name = "AnwenderStatus4Perm"
        Me.AnwenderStatus4Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.AnwenderStatus4Perm.Size = New System.Drawing.Size(262, 16)
        Me.AnwenderStatus4Perm.Status = 4
        Me.AnwenderStatus4Perm.TabIndex = 14
        '
        'AnwenderStatus3Perm
        '
        Me.AnwenderStatus3Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnwenderStatus3Perm.Location = New System.Drawing.Point(8, 104)
        Me.AnwenderStatus3Perm.Name = "AnwenderStatus3Perm"
        Me.AnwenderStatus3Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.AnwenderStatus3Perm.Size = New System.Drawing.Size(262, 16)
        Me.AnwenderStatus3Perm.Status = 3
        Me.AnwenderStatus3Perm.TabIndex = 13
        '
        'AnwenderStatus2Perm
        '
        Me.AnwenderStatus2Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnwenderStatus2Perm.Location = New System.Drawing.Point(8, 80)
        Me.AnwenderStatus2Perm.Name = "AnwenderStatus2Perm"
        Me.AnwenderStatus2Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.AnwenderStatus2Perm.Size = New System.Drawing.Size(262, 16)
        Me.AnwenderStatus2Perm.Status = 2
        Me.AnwenderStatus2Perm.TabIndex = 12
        '
        'AnwenderStatus1Perm
        '
        Me.AnwenderStatus1Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnwenderStatus1Perm.Location = New System.Drawing.Point(8, 56)
        Me.AnwenderStatus1Perm.Name = "AnwenderStatus1Perm"
        Me.AnwenderStatus1Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.AnwenderStatus1Perm.Size = New System.Drawing.Size(262, 16)
        Me.AnwenderStatus1Perm.Status = 1
        Me.AnwenderStatus1Perm.TabIndex = 11
        '
        'AnwenderStatus0Perm
        '
        Me.AnwenderStatus0Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnwenderStatus0Perm.Location = New System.Drawing.Point(8, 32)
        Me.AnwenderStatus0Perm.Name = "AnwenderStatus0Perm"
        Me.AnwenderStatus0Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.AnwenderStatus0Perm.Size = New System.Drawing.Size(262, 16)
        Me.AnwenderStatus0Perm.Status = 0
        Me.AnwenderStatus0Perm.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(158, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Nein"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(238, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "im Verz."
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(198, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "in DB"
        '
        'gbPrueferOptions
        '
        Me.gbPrueferOptions.Controls.Add(Me.CBPruefMayUndoFreigabe)
        Me.gbPrueferOptions.Controls.Add(Me.CBPruefMayKat)
        Me.gbPrueferOptions.Controls.Add(Me.gbDelDoks)
        Me.gbPrueferOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbPrueferOptions.Location = New System.Drawing.Point(3, 448)
        Me.gbPrueferOptions.Name = "gbPrueferOptions"
        Me.gbPrueferOptions.Size = New System.Drawing.Size(308, 264)
        Me.gbPrueferOptions.TabIndex = 2
        Me.gbPrueferOptions.TabStop = False
        Me.gbPrueferOptions.Text = "Prüfer-Optionen"
        '
        'CBPruefMayUndoFreigabe
        '
        Me.CBPruefMayUndoFreigabe.Location = New System.Drawing.Point(8, 225)
        Me.CBPruefMayUndoFreigabe.Name = "CBPruefMayUndoFreigabe"
        Me.CBPruefMayUndoFreigabe.Size = New System.Drawing.Size(248, 24)
        Me.CBPruefMayUndoFreigabe.TabIndex = 5
        Me.CBPruefMayUndoFreigabe.Text = "darf Freigabe aufheben"
        '
        'CBPruefMayKat
        '
        Me.CBPruefMayKat.Location = New System.Drawing.Point(8, 200)
        Me.CBPruefMayKat.Name = "CBPruefMayKat"
        Me.CBPruefMayKat.Size = New System.Drawing.Size(248, 24)
        Me.CBPruefMayKat.TabIndex = 4
        Me.CBPruefMayKat.Text = "darf Kategorisieren"
        '
        'gbDelDoks
        '
        Me.gbDelDoks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDelDoks.Controls.Add(Me.PrueferStatus5Perm)
        Me.gbDelDoks.Controls.Add(Me.PrueferStatus4Perm)
        Me.gbDelDoks.Controls.Add(Me.PrueferStatus3Perm)
        Me.gbDelDoks.Controls.Add(Me.PrueferStatus2Perm)
        Me.gbDelDoks.Controls.Add(Me.PrueferStatus1Perm)
        Me.gbDelDoks.Controls.Add(Me.PrueferStatus0Perm)
        Me.gbDelDoks.Controls.Add(Me.Label6)
        Me.gbDelDoks.Controls.Add(Me.Label7)
        Me.gbDelDoks.Controls.Add(Me.Label8)
        Me.gbDelDoks.Location = New System.Drawing.Point(8, 16)
        Me.gbDelDoks.Name = "gbDelDoks"
        Me.gbDelDoks.Size = New System.Drawing.Size(290, 176)
        Me.gbDelDoks.TabIndex = 2
        Me.gbDelDoks.TabStop = False
        Me.gbDelDoks.Text = "Berechtigung zum Löschen von Dokumenten"
        '
        'PrueferStatus5Perm
        '
        Me.PrueferStatus5Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrueferStatus5Perm.Location = New System.Drawing.Point(8, 152)
        Me.PrueferStatus5Perm.Name = "PrueferStatus5Perm"
        Me.PrueferStatus5Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.PrueferStatus5Perm.Size = New System.Drawing.Size(264, 16)
        Me.PrueferStatus5Perm.Status = 5
        Me.PrueferStatus5Perm.TabIndex = 15
        '
        'PrueferStatus4Perm
        '
        Me.PrueferStatus4Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrueferStatus4Perm.Location = New System.Drawing.Point(8, 128)
        Me.PrueferStatus4Perm.Name = "PrueferStatus4Perm"
        Me.PrueferStatus4Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.PrueferStatus4Perm.Size = New System.Drawing.Size(264, 16)
        Me.PrueferStatus4Perm.Status = 4
        Me.PrueferStatus4Perm.TabIndex = 14
        '
        'PrueferStatus3Perm
        '
        Me.PrueferStatus3Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrueferStatus3Perm.Location = New System.Drawing.Point(8, 104)
        Me.PrueferStatus3Perm.Name = "PrueferStatus3Perm"
        Me.PrueferStatus3Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.PrueferStatus3Perm.Size = New System.Drawing.Size(264, 16)
        Me.PrueferStatus3Perm.Status = 3
        Me.PrueferStatus3Perm.TabIndex = 13
        '
        'PrueferStatus2Perm
        '
        Me.PrueferStatus2Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrueferStatus2Perm.Location = New System.Drawing.Point(8, 80)
        Me.PrueferStatus2Perm.Name = "PrueferStatus2Perm"
        Me.PrueferStatus2Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.PrueferStatus2Perm.Size = New System.Drawing.Size(264, 16)
        Me.PrueferStatus2Perm.Status = 2
        Me.PrueferStatus2Perm.TabIndex = 12
        '
        'PrueferStatus1Perm
        '
        Me.PrueferStatus1Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrueferStatus1Perm.Location = New System.Drawing.Point(8, 56)
        Me.PrueferStatus1Perm.Name = "PrueferStatus1Perm"
        Me.PrueferStatus1Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.PrueferStatus1Perm.Size = New System.Drawing.Size(264, 16)
        Me.PrueferStatus1Perm.Status = 1
        Me.PrueferStatus1Perm.TabIndex = 11
        '
        'PrueferStatus0Perm
        '
        Me.PrueferStatus0Perm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrueferStatus0Perm.Location = New System.Drawing.Point(8, 32)
        Me.PrueferStatus0Perm.Name = "PrueferStatus0Perm"
        Me.PrueferStatus0Perm.Permission = CType(0, FastFinderCommons.Configuration.DeletePermission)
        Me.PrueferStatus0Perm.Size = New System.Drawing.Size(264, 16)
        Me.PrueferStatus0Perm.Status = 0
        Me.PrueferStatus0Perm.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(160, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Nein"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(240, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "im Verz."
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(200, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "in DB"
        '
        'gbAdminOptions
        '
        Me.gbAdminOptions.Controls.Add(Me.Label9)
        Me.gbAdminOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbAdminOptions.Location = New System.Drawing.Point(56, 675)
        Me.gbAdminOptions.Name = "gbAdminOptions"
        Me.gbAdminOptions.Size = New System.Drawing.Size(200, 64)
        Me.gbAdminOptions.TabIndex = 3
        Me.gbAdminOptions.TabStop = False
        Me.gbAdminOptions.Text = "Administrator-Optionen"
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(8, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(184, 40)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Administratoren haben uneingeschänkte Rechte"
        '
        'gbViewerOptions
        '
        Me.gbViewerOptions.Controls.Add(Me.Label12)
        Me.gbViewerOptions.Controls.Add(Me.gbBetrachterOptionen)
        Me.gbViewerOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbViewerOptions.Location = New System.Drawing.Point(0, 8)
        Me.gbViewerOptions.Name = "gbViewerOptions"
        Me.gbViewerOptions.Size = New System.Drawing.Size(308, 220)
        Me.gbViewerOptions.TabIndex = 0
        Me.gbViewerOptions.TabStop = False
        Me.gbViewerOptions.Text = "Betrachter-Optionen"
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Location = New System.Drawing.Point(10, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(288, 24)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Hinweis: Betrachter können keine Dokumente löschen."
        '
        'gbBetrachterOptionen
        '
        Me.gbBetrachterOptionen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBetrachterOptionen.Controls.Add(Me.CheckBoxViewerStatus6)
        Me.gbBetrachterOptionen.Controls.Add(Me.CheckBoxViewerStatus5)
        Me.gbBetrachterOptionen.Controls.Add(Me.CheckBoxViewerStatus4)
        Me.gbBetrachterOptionen.Controls.Add(Me.CheckBoxViewerStatus3)
        Me.gbBetrachterOptionen.Controls.Add(Me.CheckBoxViewerStatus2)
        Me.gbBetrachterOptionen.Controls.Add(Me.CheckBoxViewerStatus1)
        Me.gbBetrachterOptionen.Location = New System.Drawing.Point(8, 16)
        Me.gbBetrachterOptionen.Name = "gbBetrachterOptionen"
        Me.gbBetrachterOptionen.Size = New System.Drawing.Size(288, 168)
        Me.gbBetrachterOptionen.TabIndex = 0
        Me.gbBetrachterOptionen.TabStop = False
        Me.gbBetrachterOptionen.Text = "Anzeige der Dokumente mit Status"
        '
        'CheckBoxViewerStatus6
        '
        Me.CheckBoxViewerStatus6.Location = New System.Drawing.Point(8, 144)
        Me.CheckBoxViewerStatus6.Name = "CheckBoxViewerStatus6"
        Me.CheckBoxViewerStatus6.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxViewerStatus6.TabIndex = 14
        '
        'CheckBoxViewerStatus5
        '
        Me.CheckBoxViewerStatus5.Location = New System.Drawing.Point(8, 120)
        Me.CheckBoxViewerStatus5.Name = "CheckBoxViewerStatus5"
        Me.CheckBoxViewerStatus5.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxViewerStatus5.TabIndex = 12
        '
        'CheckBoxViewerStatus4
        '
        Me.CheckBoxViewerStatus4.Location = New System.Drawing.Point(8, 96)
        Me.CheckBoxViewerStatus4.Name = "CheckBoxViewerStatus4"
        Me.CheckBoxViewerStatus4.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxViewerStatus4.TabIndex = 10
        '
        'CheckBoxViewerStatus3
        '
        Me.CheckBoxViewerStatus3.Location = New System.Drawing.Point(8, 72)
        Me.CheckBoxViewerStatus3.Name = "CheckBoxViewerStatus3"
        Me.CheckBoxViewerStatus3.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxViewerStatus3.TabIndex = 8
        '
        'CheckBoxViewerStatus2
        '
        Me.CheckBoxViewerStatus2.Location = New System.Drawing.Point(8, 48)
        Me.CheckBoxViewerStatus2.Name = "CheckBoxViewerStatus2"
        Me.CheckBoxViewerStatus2.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxViewerStatus2.TabIndex = 6
        '
        'CheckBoxViewerStatus1
        '
        Me.CheckBoxViewerStatus1.Location = New System.Drawing.Point(8, 24)
        Me.CheckBoxViewerStatus1.Name = "CheckBoxViewerStatus1"
        Me.CheckBoxViewerStatus1.Size = New System.Drawing.Size(16, 16)
        Me.CheckBoxViewerStatus1.TabIndex = 4
        '
        'PanelUserHeader
        '
        Me.PanelUserHeader.Controls.Add(Me.cbSprache)
        Me.PanelUserHeader.Controls.Add(Me.Label45)
        Me.PanelUserHeader.Controls.Add(Me.ButtonImportUserXLS)
        Me.PanelUserHeader.Controls.Add(Me.tbAlias)
        Me.PanelUserHeader.Controls.Add(Me.Label40)
        Me.PanelUserHeader.Controls.Add(Me.tbEMail)
        Me.PanelUserHeader.Controls.Add(Me.Label35)
        Me.PanelUserHeader.Controls.Add(Me.CBStandardBeibehalten)
        Me.PanelUserHeader.Controls.Add(Me.tbUsername)
        Me.PanelUserHeader.Controls.Add(Me.Label2)
        Me.PanelUserHeader.Controls.Add(Me.cbGroup)
        Me.PanelUserHeader.Controls.Add(Me.Label1)
        Me.PanelUserHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUserHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelUserHeader.Name = "PanelUserHeader"
        Me.PanelUserHeader.Size = New System.Drawing.Size(312, 170)
        Me.PanelUserHeader.TabIndex = 0
        '
        'cbSprache
        '
        Me.cbSprache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSprache.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSprache.Location = New System.Drawing.Point(96, 112)
        Me.cbSprache.Name = "cbSprache"
        Me.cbSprache.Size = New System.Drawing.Size(204, 21)
        Me.cbSprache.TabIndex = 10
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(8, 115)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(88, 16)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Sprache:"
        '
        'ButtonImportUserXLS
        '
        Me.ButtonImportUserXLS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonImportUserXLS.Enabled = False
        Me.ButtonImportUserXLS.Location = New System.Drawing.Point(154, 137)
        Me.ButtonImportUserXLS.Name = "ButtonImportUserXLS"
        Me.ButtonImportUserXLS.Size = New System.Drawing.Size(146, 23)
        Me.ButtonImportUserXLS.TabIndex = 9
        Me.ButtonImportUserXLS.Text = "Einstellungen importieren"
        Me.ButtonImportUserXLS.UseVisualStyleBackColor = True
        Me.ButtonImportUserXLS.Visible = False
        '
        'tbAlias
        '
        Me.tbAlias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbAlias.Location = New System.Drawing.Point(96, 59)
        Me.tbAlias.Name = "tbAlias"
        Me.tbAlias.Size = New System.Drawing.Size(204, 20)
        Me.tbAlias.TabIndex = 5
        Me.tbAlias.Text = "Alias"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 63)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(88, 16)
        Me.Label40.TabIndex = 7
        Me.Label40.Text = "Alias:"
        '
        'tbEMail
        '
        Me.tbEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbEMail.Location = New System.Drawing.Point(97, 85)
        Me.tbEMail.Name = "tbEMail"
        Me.tbEMail.Size = New System.Drawing.Size(204, 20)
        Me.tbEMail.TabIndex = 6
        Me.tbEMail.Text = "e-mail"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(8, 89)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(88, 16)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "E-Mail:"
        '
        'CBStandardBeibehalten
        '
        Me.CBStandardBeibehalten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBStandardBeibehalten.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CBStandardBeibehalten.Location = New System.Drawing.Point(10, 141)
        Me.CBStandardBeibehalten.Name = "CBStandardBeibehalten"
        Me.CBStandardBeibehalten.Size = New System.Drawing.Size(292, 16)
        Me.CBStandardBeibehalten.TabIndex = 8
        Me.CBStandardBeibehalten.Text = "Standard beibehalten"
        '
        'tbUsername
        '
        Me.tbUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUsername.Enabled = False
        Me.tbUsername.Location = New System.Drawing.Point(96, 8)
        Me.tbUsername.Name = "tbUsername"
        Me.tbUsername.Size = New System.Drawing.Size(204, 20)
        Me.tbUsername.TabIndex = 3
        Me.tbUsername.Text = "TextBoxUsername"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Benutzername:"
        '
        'cbGroup
        '
        Me.cbGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGroup.Location = New System.Drawing.Point(96, 32)
        Me.cbGroup.Name = "cbGroup"
        Me.cbGroup.Size = New System.Drawing.Size(204, 21)
        Me.cbGroup.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Benutzergruppe:"
        '
        'LabelNoSelection
        '
        Me.LabelNoSelection.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelNoSelection.Location = New System.Drawing.Point(0, 0)
        Me.LabelNoSelection.Name = "LabelNoSelection"
        Me.LabelNoSelection.Size = New System.Drawing.Size(312, 32)
        Me.LabelNoSelection.TabIndex = 6
        Me.LabelNoSelection.Text = "Wählen Sie einen Benutzer aus"
        Me.LabelNoSelection.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'PanelUsers
        '
        Me.PanelUsers.Controls.Add(Me.PanelUserList)
        Me.PanelUsers.Controls.Add(Me.PanelUserButtons)
        Me.PanelUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUsers.Location = New System.Drawing.Point(4, 4)
        Me.PanelUsers.Name = "PanelUsers"
        Me.PanelUsers.Size = New System.Drawing.Size(272, 454)
        Me.PanelUsers.TabIndex = 0
        '
        'PanelUserList
        '
        Me.PanelUserList.Controls.Add(Me.lvBenutzer)
        Me.PanelUserList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUserList.Location = New System.Drawing.Point(0, 0)
        Me.PanelUserList.Name = "PanelUserList"
        Me.PanelUserList.Size = New System.Drawing.Size(272, 414)
        Me.PanelUserList.TabIndex = 1
        '
        'lvBenutzer
        '
        Me.lvBenutzer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderName, Me.ColumnHeaderGruppe})
        Me.lvBenutzer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvBenutzer.FullRowSelect = True
        Me.lvBenutzer.HideSelection = False
        Me.lvBenutzer.Location = New System.Drawing.Point(0, 0)
        Me.lvBenutzer.MultiSelect = False
        Me.lvBenutzer.Name = "lvBenutzer"
        Me.lvBenutzer.Size = New System.Drawing.Size(272, 414)
        Me.lvBenutzer.TabIndex = 0
        Me.lvBenutzer.UseCompatibleStateImageBehavior = False
        Me.lvBenutzer.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderName
        '
        Me.ColumnHeaderName.Text = "Name"
        '
        'ColumnHeaderGruppe
        '
        Me.ColumnHeaderGruppe.Text = "Gruppe"
        '
        'PanelUserButtons
        '
        Me.PanelUserButtons.Controls.Add(Me.BtnEntfernen)
        Me.PanelUserButtons.Controls.Add(Me.BtnHinzufuegen)
        Me.PanelUserButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelUserButtons.Location = New System.Drawing.Point(0, 414)
        Me.PanelUserButtons.Name = "PanelUserButtons"
        Me.PanelUserButtons.Size = New System.Drawing.Size(272, 40)
        Me.PanelUserButtons.TabIndex = 3
        '
        'BtnEntfernen
        '
        Me.BtnEntfernen.Enabled = False
        Me.BtnEntfernen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnEntfernen.Location = New System.Drawing.Point(96, 9)
        Me.BtnEntfernen.Name = "BtnEntfernen"
        Me.BtnEntfernen.Size = New System.Drawing.Size(80, 23)
        Me.BtnEntfernen.TabIndex = 2
        Me.BtnEntfernen.Text = "Entfernen"
        '
        'BtnHinzufuegen
        '
        Me.BtnHinzufuegen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnHinzufuegen.Location = New System.Drawing.Point(8, 8)
        Me.BtnHinzufuegen.Name = "BtnHinzufuegen"
        Me.BtnHinzufuegen.Size = New System.Drawing.Size(80, 23)
        Me.BtnHinzufuegen.TabIndex = 1
        Me.BtnHinzufuegen.Text = "Hinzufügen..."
        '
        'tcConfig
        '
        Me.tcConfig.Controls.Add(Me.tpSonstiges)
        Me.tcConfig.Controls.Add(Me.tpBenutzer)
        Me.tcConfig.Controls.Add(Me.tpSondertabellen)
        Me.tcConfig.Controls.Add(Me.tpAuswahllisten)
        Me.tcConfig.Controls.Add(Me.tpBezeichnungen)
        Me.tcConfig.Controls.Add(Me.tpBenutzerfelder)
        Me.tcConfig.Controls.Add(Me.tpEMail)
        Me.tcConfig.Controls.Add(Me.tpRevisions)
        Me.tcConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcConfig.Location = New System.Drawing.Point(8, 8)
        Me.tcConfig.Name = "tcConfig"
        Me.tcConfig.SelectedIndex = 0
        Me.tcConfig.Size = New System.Drawing.Size(603, 488)
        Me.tcConfig.TabIndex = 3
        '
        'tpSonstiges
        '
        Me.tpSonstiges.BackColor = System.Drawing.Color.Transparent
        Me.tpSonstiges.Controls.Add(Me.gbWatchFolder)
        Me.tpSonstiges.Controls.Add(Me.gbLizenz)
        Me.tpSonstiges.Controls.Add(Me.gbZeichnungen)
        Me.tpSonstiges.Controls.Add(Me.gbPflichtfelder)
        Me.tpSonstiges.Controls.Add(Me.gbDateinamensAssistet)
        Me.tpSonstiges.Location = New System.Drawing.Point(4, 22)
        Me.tpSonstiges.Name = "tpSonstiges"
        Me.tpSonstiges.Size = New System.Drawing.Size(595, 462)
        Me.tpSonstiges.TabIndex = 5
        Me.tpSonstiges.Text = "Sonstiges"
        Me.tpSonstiges.UseVisualStyleBackColor = True
        '
        'gbWatchFolder
        '
        Me.gbWatchFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbWatchFolder.BackColor = System.Drawing.SystemColors.Control
        Me.gbWatchFolder.Location = New System.Drawing.Point(16, 3)
        Me.gbWatchFolder.Name = "gbWatchFolder"
        Me.gbWatchFolder.Size = New System.Drawing.Size(568, 202)
        Me.gbWatchFolder.TabIndex = 12
        '
        'gbLizenz
        '
        Me.gbLizenz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbLizenz.BackColor = System.Drawing.SystemColors.Control
        Me.gbLizenz.Controls.Add(Me.BtnLizenzpfad)
        Me.gbLizenz.Controls.Add(Me.TBLizenzpfad)
        Me.gbLizenz.Location = New System.Drawing.Point(16, 215)
        Me.gbLizenz.Name = "gbLizenz"
        Me.gbLizenz.Size = New System.Drawing.Size(568, 44)
        Me.gbLizenz.TabIndex = 5
        Me.gbLizenz.TabStop = False
        Me.gbLizenz.Text = "Lizenzdatei Verzeichnis"
        '
        'BtnLizenzpfad
        '
        Me.BtnLizenzpfad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLizenzpfad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnLizenzpfad.Location = New System.Drawing.Point(528, 19)
        Me.BtnLizenzpfad.Name = "BtnLizenzpfad"
        Me.BtnLizenzpfad.Size = New System.Drawing.Size(24, 20)
        Me.BtnLizenzpfad.TabIndex = 3
        Me.BtnLizenzpfad.Text = "..."
        '
        'TBLizenzpfad
        '
        Me.TBLizenzpfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBLizenzpfad.Location = New System.Drawing.Point(8, 19)
        Me.TBLizenzpfad.Name = "TBLizenzpfad"
        Me.TBLizenzpfad.Size = New System.Drawing.Size(512, 20)
        Me.TBLizenzpfad.TabIndex = 1
        Me.TBLizenzpfad.Text = "TextBox1"
        '
        'gbZeichnungen
        '
        Me.gbZeichnungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbZeichnungen.BackColor = System.Drawing.SystemColors.Control
        Me.gbZeichnungen.Controls.Add(Me.cbDraftAutomatischAktualisieren)
        Me.gbZeichnungen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbZeichnungen.Location = New System.Drawing.Point(16, 265)
        Me.gbZeichnungen.Name = "gbZeichnungen"
        Me.gbZeichnungen.Size = New System.Drawing.Size(568, 38)
        Me.gbZeichnungen.TabIndex = 3
        Me.gbZeichnungen.TabStop = False
        Me.gbZeichnungen.Text = "Zeichnungen / Draft"
        '
        'cbDraftAutomatischAktualisieren
        '
        Me.cbDraftAutomatischAktualisieren.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDraftAutomatischAktualisieren.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbDraftAutomatischAktualisieren.Location = New System.Drawing.Point(8, 16)
        Me.cbDraftAutomatischAktualisieren.Name = "cbDraftAutomatischAktualisieren"
        Me.cbDraftAutomatischAktualisieren.Size = New System.Drawing.Size(544, 20)
        Me.cbDraftAutomatischAktualisieren.TabIndex = 9
        Me.cbDraftAutomatischAktualisieren.Text = "Sollen nicht aktuelle Zeichnungen beim Öffnen automatisch aktualisiert werden ?"
        '
        'gbPflichtfelder
        '
        Me.gbPflichtfelder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPflichtfelder.BackColor = System.Drawing.SystemColors.Control
        Me.gbPflichtfelder.Controls.Add(Me.cbPflichtfeld)
        Me.gbPflichtfelder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbPflichtfelder.Location = New System.Drawing.Point(16, 309)
        Me.gbPflichtfelder.Name = "gbPflichtfelder"
        Me.gbPflichtfelder.Size = New System.Drawing.Size(568, 38)
        Me.gbPflichtfelder.TabIndex = 11
        Me.gbPflichtfelder.TabStop = False
        Me.gbPflichtfelder.Text = "Pflichtfelder"
        '
        'cbPflichtfeld
        '
        Me.cbPflichtfeld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbPflichtfeld.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbPflichtfeld.Location = New System.Drawing.Point(8, 16)
        Me.cbPflichtfeld.Name = "cbPflichtfeld"
        Me.cbPflichtfeld.Size = New System.Drawing.Size(544, 20)
        Me.cbPflichtfeld.TabIndex = 9
        Me.cbPflichtfeld.Text = "Soll mit Pflichtfeldern gearbeitet werden ?"
        '
        'gbDateinamensAssistet
        '
        Me.gbDateinamensAssistet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDateinamensAssistet.BackColor = System.Drawing.SystemColors.Control
        Me.gbDateinamensAssistet.Controls.Add(Me.cbDateinamenAssiUeberSondertabellen)
        Me.gbDateinamensAssistet.Controls.Add(Me.cbUseDateinamenAssi)
        Me.gbDateinamensAssistet.Controls.Add(Me.cbDateinamenAssiUeberAlleTypen)
        Me.gbDateinamensAssistet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbDateinamensAssistet.Location = New System.Drawing.Point(16, 353)
        Me.gbDateinamensAssistet.Name = "gbDateinamensAssistet"
        Me.gbDateinamensAssistet.Size = New System.Drawing.Size(568, 98)
        Me.gbDateinamensAssistet.TabIndex = 4
        Me.gbDateinamensAssistet.TabStop = False
        Me.gbDateinamensAssistet.Text = "Dateinamen Assistent"
        '
        'cbDateinamenAssiUeberSondertabellen
        '
        Me.cbDateinamenAssiUeberSondertabellen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDateinamenAssiUeberSondertabellen.Location = New System.Drawing.Point(8, 68)
        Me.cbDateinamenAssiUeberSondertabellen.Name = "cbDateinamenAssiUeberSondertabellen"
        Me.cbDateinamenAssiUeberSondertabellen.Size = New System.Drawing.Size(544, 20)
        Me.cbDateinamenAssiUeberSondertabellen.TabIndex = 11
        Me.cbDateinamenAssiUeberSondertabellen.Text = "DateinamenAssiUeberSondertabellen"
        Me.cbDateinamenAssiUeberSondertabellen.UseVisualStyleBackColor = True
        '
        'cbUseDateinamenAssi
        '
        Me.cbUseDateinamenAssi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbUseDateinamenAssi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbUseDateinamenAssi.Location = New System.Drawing.Point(8, 16)
        Me.cbUseDateinamenAssi.Name = "cbUseDateinamenAssi"
        Me.cbUseDateinamenAssi.Size = New System.Drawing.Size(544, 20)
        Me.cbUseDateinamenAssi.TabIndex = 9
        Me.cbUseDateinamenAssi.Text = "Sollen Dateinamen vom Assistenten autmatisch erzeugt werden ?"
        '
        'cbDateinamenAssiUeberAlleTypen
        '
        Me.cbDateinamenAssiUeberAlleTypen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDateinamenAssiUeberAlleTypen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbDateinamenAssiUeberAlleTypen.Location = New System.Drawing.Point(8, 42)
        Me.cbDateinamenAssiUeberAlleTypen.Name = "cbDateinamenAssiUeberAlleTypen"
        Me.cbDateinamenAssiUeberAlleTypen.Size = New System.Drawing.Size(544, 20)
        Me.cbDateinamenAssiUeberAlleTypen.TabIndex = 10
        Me.cbDateinamenAssiUeberAlleTypen.Text = "Sollen alle SolidEdge Dokumenttypen zur Bestimmung des Dateinnamens verwendet wer" & _
            "den?"
        '
        'tpBenutzer
        '
        Me.tpBenutzer.Controls.Add(Me.PanelUsers)
        Me.tpBenutzer.Controls.Add(Me.Splitter1)
        Me.tpBenutzer.Controls.Add(Me.PanelUserDetails)
        Me.tpBenutzer.Location = New System.Drawing.Point(4, 22)
        Me.tpBenutzer.Name = "tpBenutzer"
        Me.tpBenutzer.Padding = New System.Windows.Forms.Padding(4)
        Me.tpBenutzer.Size = New System.Drawing.Size(595, 462)
        Me.tpBenutzer.TabIndex = 0
        Me.tpBenutzer.Text = "Benutzer"
        Me.tpBenutzer.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter1.Location = New System.Drawing.Point(276, 4)
        Me.Splitter1.MinSize = 188
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 454)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'tpSondertabellen
        '
        Me.tpSondertabellen.Controls.Add(Me.gbST3)
        Me.tpSondertabellen.Controls.Add(Me.gbST2)
        Me.tpSondertabellen.Controls.Add(Me.gbST1)
        Me.tpSondertabellen.Location = New System.Drawing.Point(4, 22)
        Me.tpSondertabellen.Name = "tpSondertabellen"
        Me.tpSondertabellen.Size = New System.Drawing.Size(595, 462)
        Me.tpSondertabellen.TabIndex = 3
        Me.tpSondertabellen.Text = "Sondertabellen"
        Me.tpSondertabellen.UseVisualStyleBackColor = True
        '
        'gbST3
        '
        Me.gbST3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbST3.Controls.Add(Me.BtnST3)
        Me.gbST3.Controls.Add(Me.tbST3Path)
        Me.gbST3.Controls.Add(Me.tbST3Name)
        Me.gbST3.Controls.Add(Me.lbST3Path)
        Me.gbST3.Controls.Add(Me.lbST3Bezeichnung)
        Me.gbST3.Controls.Add(Me.cbST3)
        Me.gbST3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbST3.Location = New System.Drawing.Point(8, 216)
        Me.gbST3.Name = "gbST3"
        Me.gbST3.Size = New System.Drawing.Size(568, 96)
        Me.gbST3.TabIndex = 2
        Me.gbST3.TabStop = False
        Me.gbST3.Text = "Sondertabelle 3"
        '
        'BtnST3
        '
        Me.BtnST3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnST3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnST3.Location = New System.Drawing.Point(528, 64)
        Me.BtnST3.Name = "BtnST3"
        Me.BtnST3.Size = New System.Drawing.Size(24, 20)
        Me.BtnST3.TabIndex = 5
        Me.BtnST3.Text = "..."
        '
        'tbST3Path
        '
        Me.tbST3Path.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbST3Path.Location = New System.Drawing.Point(137, 64)
        Me.tbST3Path.Name = "tbST3Path"
        Me.tbST3Path.Size = New System.Drawing.Size(385, 20)
        Me.tbST3Path.TabIndex = 4
        Me.tbST3Path.Text = "TextBox2"
        '
        'tbST3Name
        '
        Me.tbST3Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbST3Name.Location = New System.Drawing.Point(137, 40)
        Me.tbST3Name.Name = "tbST3Name"
        Me.tbST3Name.Size = New System.Drawing.Size(415, 20)
        Me.tbST3Name.TabIndex = 3
        Me.tbST3Name.Text = "TextBox1"
        '
        'lbST3Path
        '
        Me.lbST3Path.Location = New System.Drawing.Point(8, 64)
        Me.lbST3Path.Name = "lbST3Path"
        Me.lbST3Path.Size = New System.Drawing.Size(123, 20)
        Me.lbST3Path.TabIndex = 2
        Me.lbST3Path.Text = "Teilpfadname:"
        Me.lbST3Path.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbST3Bezeichnung
        '
        Me.lbST3Bezeichnung.Location = New System.Drawing.Point(8, 40)
        Me.lbST3Bezeichnung.Name = "lbST3Bezeichnung"
        Me.lbST3Bezeichnung.Size = New System.Drawing.Size(123, 20)
        Me.lbST3Bezeichnung.TabIndex = 1
        Me.lbST3Bezeichnung.Text = "Bezeichnung:"
        Me.lbST3Bezeichnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbST3
        '
        Me.cbST3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbST3.Location = New System.Drawing.Point(8, 16)
        Me.cbST3.Name = "cbST3"
        Me.cbST3.Size = New System.Drawing.Size(104, 20)
        Me.cbST3.TabIndex = 0
        Me.cbST3.Text = "Verwenden"
        '
        'gbST2
        '
        Me.gbST2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbST2.Controls.Add(Me.BtnST2)
        Me.gbST2.Controls.Add(Me.tbST2Path)
        Me.gbST2.Controls.Add(Me.tbST2Name)
        Me.gbST2.Controls.Add(Me.lbST2Path)
        Me.gbST2.Controls.Add(Me.lbST2Bezeichnung)
        Me.gbST2.Controls.Add(Me.cbST2)
        Me.gbST2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbST2.Location = New System.Drawing.Point(8, 112)
        Me.gbST2.Name = "gbST2"
        Me.gbST2.Size = New System.Drawing.Size(568, 96)
        Me.gbST2.TabIndex = 1
        Me.gbST2.TabStop = False
        Me.gbST2.Text = "Sondertabelle 2"
        '
        'BtnST2
        '
        Me.BtnST2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnST2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnST2.Location = New System.Drawing.Point(528, 63)
        Me.BtnST2.Name = "BtnST2"
        Me.BtnST2.Size = New System.Drawing.Size(24, 20)
        Me.BtnST2.TabIndex = 5
        Me.BtnST2.Text = "..."
        '
        'tbST2Path
        '
        Me.tbST2Path.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbST2Path.Location = New System.Drawing.Point(137, 64)
        Me.tbST2Path.Name = "tbST2Path"
        Me.tbST2Path.Size = New System.Drawing.Size(385, 20)
        Me.tbST2Path.TabIndex = 4
        Me.tbST2Path.Text = "TextBox2"
        '
        'tbST2Name
        '
        Me.tbST2Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbST2Name.Location = New System.Drawing.Point(137, 40)
        Me.tbST2Name.Name = "tbST2Name"
        Me.tbST2Name.Size = New System.Drawing.Size(415, 20)
        Me.tbST2Name.TabIndex = 3
        Me.tbST2Name.Text = "TextBox1"
        '
        'lbST2Path
        '
        Me.lbST2Path.Location = New System.Drawing.Point(8, 64)
        Me.lbST2Path.Name = "lbST2Path"
        Me.lbST2Path.Size = New System.Drawing.Size(123, 20)
        Me.lbST2Path.TabIndex = 2
        Me.lbST2Path.Text = "Teilpfadname:"
        Me.lbST2Path.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbST2Bezeichnung
        '
        Me.lbST2Bezeichnung.Location = New System.Drawing.Point(8, 40)
        Me.lbST2Bezeichnung.Name = "lbST2Bezeichnung"
        Me.lbST2Bezeichnung.Size = New System.Drawing.Size(123, 20)
        Me.lbST2Bezeichnung.TabIndex = 1
        Me.lbST2Bezeichnung.Text = "Bezeichnung:"
        Me.lbST2Bezeichnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbST2
        '
        Me.cbST2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbST2.Location = New System.Drawing.Point(8, 16)
        Me.cbST2.Name = "cbST2"
        Me.cbST2.Size = New System.Drawing.Size(104, 20)
        Me.cbST2.TabIndex = 0
        Me.cbST2.Text = "Verwenden"
        '
        'gbST1
        '
        Me.gbST1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbST1.Controls.Add(Me.BtnST1)
        Me.gbST1.Controls.Add(Me.tbST1Path)
        Me.gbST1.Controls.Add(Me.tbST1Name)
        Me.gbST1.Controls.Add(Me.lbST1Path)
        Me.gbST1.Controls.Add(Me.lbST1Bezeichnung)
        Me.gbST1.Controls.Add(Me.cbST1)
        Me.gbST1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbST1.Location = New System.Drawing.Point(8, 8)
        Me.gbST1.Name = "gbST1"
        Me.gbST1.Size = New System.Drawing.Size(568, 96)
        Me.gbST1.TabIndex = 0
        Me.gbST1.TabStop = False
        Me.gbST1.Text = "Sondertabelle 1"
        '
        'BtnST1
        '
        Me.BtnST1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnST1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnST1.Location = New System.Drawing.Point(528, 64)
        Me.BtnST1.Name = "BtnST1"
        Me.BtnST1.Size = New System.Drawing.Size(24, 20)
        Me.BtnST1.TabIndex = 5
        Me.BtnST1.Text = "..."
        '
        'tbST1Path
        '
        Me.tbST1Path.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbST1Path.Location = New System.Drawing.Point(137, 64)
        Me.tbST1Path.Name = "tbST1Path"
        Me.tbST1Path.Size = New System.Drawing.Size(385, 20)
        Me.tbST1Path.TabIndex = 4
        Me.tbST1Path.Text = "TextBox2"
        '
        'tbST1Name
        '
        Me.tbST1Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbST1Name.Location = New System.Drawing.Point(137, 40)
        Me.tbST1Name.Name = "tbST1Name"
        Me.tbST1Name.Size = New System.Drawing.Size(415, 20)
        Me.tbST1Name.TabIndex = 3
        Me.tbST1Name.Text = "TextBox1"
        '
        'lbST1Path
        '
        Me.lbST1Path.Location = New System.Drawing.Point(8, 64)
        Me.lbST1Path.Name = "lbST1Path"
        Me.lbST1Path.Size = New System.Drawing.Size(123, 20)
        Me.lbST1Path.TabIndex = 2
        Me.lbST1Path.Text = "Teilpfadname:"
        Me.lbST1Path.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbST1Bezeichnung
        '
        Me.lbST1Bezeichnung.Location = New System.Drawing.Point(8, 40)
        Me.lbST1Bezeichnung.Name = "lbST1Bezeichnung"
        Me.lbST1Bezeichnung.Size = New System.Drawing.Size(123, 20)
        Me.lbST1Bezeichnung.TabIndex = 1
        Me.lbST1Bezeichnung.Text = "Bezeichnung:"
        Me.lbST1Bezeichnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbST1
        '
        Me.cbST1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbST1.Location = New System.Drawing.Point(8, 16)
        Me.cbST1.Name = "cbST1"
        Me.cbST1.Size = New System.Drawing.Size(104, 20)
        Me.cbST1.TabIndex = 0
        Me.cbST1.Text = "Verwenden"
        '
        'tpAuswahllisten
        '
        Me.tpAuswahllisten.Controls.Add(Me.gbKategorieList)
        Me.tpAuswahllisten.Controls.Add(Me.gbSchluesselwoerterList)
        Me.tpAuswahllisten.Location = New System.Drawing.Point(4, 22)
        Me.tpAuswahllisten.Name = "tpAuswahllisten"
        Me.tpAuswahllisten.Size = New System.Drawing.Size(595, 462)
        Me.tpAuswahllisten.TabIndex = 4
        Me.tpAuswahllisten.Text = "Auswahllisten"
        Me.tpAuswahllisten.UseVisualStyleBackColor = True
        '
        'gbKategorieList
        '
        Me.gbKategorieList.BackColor = System.Drawing.SystemColors.Control
        Me.gbKategorieList.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbKategorieList.Location = New System.Drawing.Point(0, 200)
        Me.gbKategorieList.Name = "gbKategorieList"
        Me.gbKategorieList.Size = New System.Drawing.Size(595, 200)
        Me.gbKategorieList.TabIndex = 1
        '
        'gbSchluesselwoerterList
        '
        Me.gbSchluesselwoerterList.BackColor = System.Drawing.SystemColors.Control
        Me.gbSchluesselwoerterList.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbSchluesselwoerterList.Location = New System.Drawing.Point(0, 0)
        Me.gbSchluesselwoerterList.Name = "gbSchluesselwoerterList"
        Me.gbSchluesselwoerterList.Size = New System.Drawing.Size(595, 200)
        Me.gbSchluesselwoerterList.TabIndex = 0
        '
        'tpBezeichnungen
        '
        Me.tpBezeichnungen.Controls.Add(Me.gbTxtBezeichnungenEigenschaften)
        Me.tpBezeichnungen.Location = New System.Drawing.Point(4, 22)
        Me.tpBezeichnungen.Name = "tpBezeichnungen"
        Me.tpBezeichnungen.Size = New System.Drawing.Size(595, 462)
        Me.tpBezeichnungen.TabIndex = 1
        Me.tpBezeichnungen.Text = "Bezeichnungen"
        Me.tpBezeichnungen.UseVisualStyleBackColor = True
        '
        'gbTxtBezeichnungenEigenschaften
        '
        Me.gbTxtBezeichnungenEigenschaften.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl11Autor)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxAuthor)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl10Material)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxMaterial)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl06Kategorie)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxKategorie)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl09Kommentar)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxKommentar)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl05Firma)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxFirma)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl08Manager)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxManager)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl04Thema)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxThema)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl07Titel)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxTitel)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl03Projekt)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxProjekt)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxArtikelNr)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl02Artikelnr)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.lbl01Dokuname)
        Me.gbTxtBezeichnungenEigenschaften.Controls.Add(Me.TextBoxDokuBez)
        Me.gbTxtBezeichnungenEigenschaften.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbTxtBezeichnungenEigenschaften.Location = New System.Drawing.Point(8, 6)
        Me.gbTxtBezeichnungenEigenschaften.Name = "gbTxtBezeichnungenEigenschaften"
        Me.gbTxtBezeichnungenEigenschaften.Size = New System.Drawing.Size(568, 370)
        Me.gbTxtBezeichnungenEigenschaften.TabIndex = 9
        Me.gbTxtBezeichnungenEigenschaften.TabStop = False
        Me.gbTxtBezeichnungenEigenschaften.Text = "Eigenschaften"
        '
        'lbl11Autor
        '
        Me.lbl11Autor.Location = New System.Drawing.Point(9, 277)
        Me.lbl11Autor.Name = "lbl11Autor"
        Me.lbl11Autor.Size = New System.Drawing.Size(272, 20)
        Me.lbl11Autor.TabIndex = 23
        Me.lbl11Autor.Text = "Autor:"
        Me.lbl11Autor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxAuthor
        '
        Me.TextBoxAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAuthor.Location = New System.Drawing.Point(287, 277)
        Me.TextBoxAuthor.Name = "TextBoxAuthor"
        Me.TextBoxAuthor.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxAuthor.TabIndex = 24
        Me.TextBoxAuthor.Text = "TextBox1"
        '
        'lbl10Material
        '
        Me.lbl10Material.Location = New System.Drawing.Point(11, 250)
        Me.lbl10Material.Name = "lbl10Material"
        Me.lbl10Material.Size = New System.Drawing.Size(272, 20)
        Me.lbl10Material.TabIndex = 21
        Me.lbl10Material.Text = "Material:"
        Me.lbl10Material.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxMaterial
        '
        Me.TextBoxMaterial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxMaterial.Location = New System.Drawing.Point(289, 250)
        Me.TextBoxMaterial.Name = "TextBoxMaterial"
        Me.TextBoxMaterial.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxMaterial.TabIndex = 22
        Me.TextBoxMaterial.Text = "TextBox1"
        '
        'lbl06Kategorie
        '
        Me.lbl06Kategorie.Location = New System.Drawing.Point(11, 145)
        Me.lbl06Kategorie.Name = "lbl06Kategorie"
        Me.lbl06Kategorie.Size = New System.Drawing.Size(272, 20)
        Me.lbl06Kategorie.TabIndex = 19
        Me.lbl06Kategorie.Text = "Kategorie:"
        Me.lbl06Kategorie.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxKategorie
        '
        Me.TextBoxKategorie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxKategorie.Location = New System.Drawing.Point(289, 146)
        Me.TextBoxKategorie.Name = "TextBoxKategorie"
        Me.TextBoxKategorie.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxKategorie.TabIndex = 20
        Me.TextBoxKategorie.Text = "TextBox1"
        '
        'lbl09Kommentar
        '
        Me.lbl09Kommentar.Location = New System.Drawing.Point(11, 223)
        Me.lbl09Kommentar.Name = "lbl09Kommentar"
        Me.lbl09Kommentar.Size = New System.Drawing.Size(272, 20)
        Me.lbl09Kommentar.TabIndex = 17
        Me.lbl09Kommentar.Text = "Kommentar:"
        Me.lbl09Kommentar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxKommentar
        '
        Me.TextBoxKommentar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxKommentar.Location = New System.Drawing.Point(289, 224)
        Me.TextBoxKommentar.Name = "TextBoxKommentar"
        Me.TextBoxKommentar.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxKommentar.TabIndex = 18
        Me.TextBoxKommentar.Text = "TextBox1"
        '
        'lbl05Firma
        '
        Me.lbl05Firma.Location = New System.Drawing.Point(11, 119)
        Me.lbl05Firma.Name = "lbl05Firma"
        Me.lbl05Firma.Size = New System.Drawing.Size(272, 20)
        Me.lbl05Firma.TabIndex = 15
        Me.lbl05Firma.Text = "Firma:"
        Me.lbl05Firma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxFirma
        '
        Me.TextBoxFirma.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFirma.Location = New System.Drawing.Point(289, 120)
        Me.TextBoxFirma.Name = "TextBoxFirma"
        Me.TextBoxFirma.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxFirma.TabIndex = 16
        Me.TextBoxFirma.Text = "TextBox1"
        '
        'lbl08Manager
        '
        Me.lbl08Manager.Location = New System.Drawing.Point(11, 197)
        Me.lbl08Manager.Name = "lbl08Manager"
        Me.lbl08Manager.Size = New System.Drawing.Size(272, 20)
        Me.lbl08Manager.TabIndex = 13
        Me.lbl08Manager.Text = "Manager:"
        Me.lbl08Manager.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxManager
        '
        Me.TextBoxManager.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxManager.Location = New System.Drawing.Point(289, 198)
        Me.TextBoxManager.Name = "TextBoxManager"
        Me.TextBoxManager.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxManager.TabIndex = 14
        Me.TextBoxManager.Text = "TextBox1"
        '
        'lbl04Thema
        '
        Me.lbl04Thema.Location = New System.Drawing.Point(11, 93)
        Me.lbl04Thema.Name = "lbl04Thema"
        Me.lbl04Thema.Size = New System.Drawing.Size(272, 20)
        Me.lbl04Thema.TabIndex = 11
        Me.lbl04Thema.Text = "Thema:"
        Me.lbl04Thema.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxThema
        '
        Me.TextBoxThema.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxThema.Location = New System.Drawing.Point(289, 94)
        Me.TextBoxThema.Name = "TextBoxThema"
        Me.TextBoxThema.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxThema.TabIndex = 12
        Me.TextBoxThema.Text = "TextBox1"
        '
        'lbl07Titel
        '
        Me.lbl07Titel.Location = New System.Drawing.Point(11, 171)
        Me.lbl07Titel.Name = "lbl07Titel"
        Me.lbl07Titel.Size = New System.Drawing.Size(272, 20)
        Me.lbl07Titel.TabIndex = 9
        Me.lbl07Titel.Text = "Titel:"
        Me.lbl07Titel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxTitel
        '
        Me.TextBoxTitel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxTitel.Location = New System.Drawing.Point(289, 172)
        Me.TextBoxTitel.Name = "TextBoxTitel"
        Me.TextBoxTitel.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxTitel.TabIndex = 10
        Me.TextBoxTitel.Text = "TextBox1"
        '
        'lbl03Projekt
        '
        Me.lbl03Projekt.Location = New System.Drawing.Point(11, 68)
        Me.lbl03Projekt.Name = "lbl03Projekt"
        Me.lbl03Projekt.Size = New System.Drawing.Size(272, 20)
        Me.lbl03Projekt.TabIndex = 7
        Me.lbl03Projekt.Text = "Projekt:"
        Me.lbl03Projekt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxProjekt
        '
        Me.TextBoxProjekt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxProjekt.Location = New System.Drawing.Point(289, 68)
        Me.TextBoxProjekt.Name = "TextBoxProjekt"
        Me.TextBoxProjekt.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxProjekt.TabIndex = 8
        Me.TextBoxProjekt.Text = "TextBox1"
        '
        'TextBoxArtikelNr
        '
        Me.TextBoxArtikelNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxArtikelNr.Location = New System.Drawing.Point(289, 42)
        Me.TextBoxArtikelNr.Name = "TextBoxArtikelNr"
        Me.TextBoxArtikelNr.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxArtikelNr.TabIndex = 6
        Me.TextBoxArtikelNr.Text = "TextBox2"
        '
        'lbl02Artikelnr
        '
        Me.lbl02Artikelnr.Location = New System.Drawing.Point(11, 41)
        Me.lbl02Artikelnr.Name = "lbl02Artikelnr"
        Me.lbl02Artikelnr.Size = New System.Drawing.Size(272, 20)
        Me.lbl02Artikelnr.TabIndex = 5
        Me.lbl02Artikelnr.Text = "Artikelnummer:"
        Me.lbl02Artikelnr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl01Dokuname
        '
        Me.lbl01Dokuname.Location = New System.Drawing.Point(11, 15)
        Me.lbl01Dokuname.Name = "lbl01Dokuname"
        Me.lbl01Dokuname.Size = New System.Drawing.Size(272, 20)
        Me.lbl01Dokuname.TabIndex = 3
        Me.lbl01Dokuname.Text = "Dokumentname:"
        Me.lbl01Dokuname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxDokuBez
        '
        Me.TextBoxDokuBez.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDokuBez.Location = New System.Drawing.Point(289, 16)
        Me.TextBoxDokuBez.Name = "TextBoxDokuBez"
        Me.TextBoxDokuBez.Size = New System.Drawing.Size(273, 20)
        Me.TextBoxDokuBez.TabIndex = 4
        Me.TextBoxDokuBez.Text = "TextBox1"
        '
        'tpBenutzerfelder
        '
        Me.tpBenutzerfelder.Controls.Add(Me.gbTxtBenutzerfelder)
        Me.tpBenutzerfelder.Location = New System.Drawing.Point(4, 22)
        Me.tpBenutzerfelder.Name = "tpBenutzerfelder"
        Me.tpBenutzerfelder.Size = New System.Drawing.Size(595, 462)
        Me.tpBenutzerfelder.TabIndex = 7
        Me.tpBenutzerfelder.Text = "Benutzerfelder"
        Me.tpBenutzerfelder.UseVisualStyleBackColor = True
        '
        'gbTxtBenutzerfelder
        '
        Me.gbTxtBenutzerfelder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld10)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld09)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld08)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld10)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld09)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld08)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld07)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld06)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld07)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld06)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld05)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld05)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld04)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld02)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld04)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld02)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld03)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld03)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.lblUserFld01)
        Me.gbTxtBenutzerfelder.Controls.Add(Me.tbUserFld01)
        Me.gbTxtBenutzerfelder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbTxtBenutzerfelder.Location = New System.Drawing.Point(12, 12)
        Me.gbTxtBenutzerfelder.Name = "gbTxtBenutzerfelder"
        Me.gbTxtBenutzerfelder.Size = New System.Drawing.Size(568, 293)
        Me.gbTxtBenutzerfelder.TabIndex = 11
        Me.gbTxtBenutzerfelder.TabStop = False
        Me.gbTxtBenutzerfelder.Text = "Benutzerfelder"
        '
        'lblUserFld10
        '
        Me.lblUserFld10.Location = New System.Drawing.Point(11, 250)
        Me.lblUserFld10.Name = "lblUserFld10"
        Me.lblUserFld10.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld10.TabIndex = 26
        Me.lblUserFld10.Text = "Name Feld 10:"
        Me.lblUserFld10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserFld09
        '
        Me.lblUserFld09.Location = New System.Drawing.Point(11, 224)
        Me.lblUserFld09.Name = "lblUserFld09"
        Me.lblUserFld09.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld09.TabIndex = 25
        Me.lblUserFld09.Text = "Name Feld 9:"
        Me.lblUserFld09.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserFld08
        '
        Me.lblUserFld08.Location = New System.Drawing.Point(11, 198)
        Me.lblUserFld08.Name = "lblUserFld08"
        Me.lblUserFld08.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld08.TabIndex = 24
        Me.lblUserFld08.Text = "Name Feld 8:"
        Me.lblUserFld08.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbUserFld10
        '
        Me.tbUserFld10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld10.Location = New System.Drawing.Point(289, 250)
        Me.tbUserFld10.Name = "tbUserFld10"
        Me.tbUserFld10.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld10.TabIndex = 23
        Me.tbUserFld10.Text = "10"
        '
        'tbUserFld09
        '
        Me.tbUserFld09.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld09.Location = New System.Drawing.Point(289, 224)
        Me.tbUserFld09.Name = "tbUserFld09"
        Me.tbUserFld09.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld09.TabIndex = 22
        Me.tbUserFld09.Text = "9"
        '
        'tbUserFld08
        '
        Me.tbUserFld08.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld08.Location = New System.Drawing.Point(289, 198)
        Me.tbUserFld08.Name = "tbUserFld08"
        Me.tbUserFld08.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld08.TabIndex = 21
        Me.tbUserFld08.Text = "8"
        '
        'lblUserFld07
        '
        Me.lblUserFld07.Location = New System.Drawing.Point(11, 172)
        Me.lblUserFld07.Name = "lblUserFld07"
        Me.lblUserFld07.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld07.TabIndex = 20
        Me.lblUserFld07.Text = "Name Feld 7:"
        Me.lblUserFld07.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserFld06
        '
        Me.lblUserFld06.Location = New System.Drawing.Point(11, 146)
        Me.lblUserFld06.Name = "lblUserFld06"
        Me.lblUserFld06.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld06.TabIndex = 19
        Me.lblUserFld06.Text = "Name Feld 6:"
        Me.lblUserFld06.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbUserFld07
        '
        Me.tbUserFld07.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld07.Location = New System.Drawing.Point(289, 172)
        Me.tbUserFld07.Name = "tbUserFld07"
        Me.tbUserFld07.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld07.TabIndex = 18
        Me.tbUserFld07.Text = "7"
        '
        'tbUserFld06
        '
        Me.tbUserFld06.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld06.Location = New System.Drawing.Point(289, 146)
        Me.tbUserFld06.Name = "tbUserFld06"
        Me.tbUserFld06.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld06.TabIndex = 17
        Me.tbUserFld06.Text = "6"
        '
        'tbUserFld05
        '
        Me.tbUserFld05.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld05.Location = New System.Drawing.Point(289, 120)
        Me.tbUserFld05.Name = "tbUserFld05"
        Me.tbUserFld05.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld05.TabIndex = 16
        Me.tbUserFld05.Text = "5"
        '
        'lblUserFld05
        '
        Me.lblUserFld05.Location = New System.Drawing.Point(11, 120)
        Me.lblUserFld05.Name = "lblUserFld05"
        Me.lblUserFld05.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld05.TabIndex = 15
        Me.lblUserFld05.Text = "Name Feld 5:"
        Me.lblUserFld05.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbUserFld04
        '
        Me.tbUserFld04.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld04.Location = New System.Drawing.Point(289, 94)
        Me.tbUserFld04.Name = "tbUserFld04"
        Me.tbUserFld04.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld04.TabIndex = 14
        Me.tbUserFld04.Text = "4"
        '
        'lblUserFld02
        '
        Me.lblUserFld02.Location = New System.Drawing.Point(11, 42)
        Me.lblUserFld02.Name = "lblUserFld02"
        Me.lblUserFld02.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld02.TabIndex = 9
        Me.lblUserFld02.Text = "Name Feld 2:"
        Me.lblUserFld02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserFld04
        '
        Me.lblUserFld04.Location = New System.Drawing.Point(11, 94)
        Me.lblUserFld04.Name = "lblUserFld04"
        Me.lblUserFld04.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld04.TabIndex = 13
        Me.lblUserFld04.Text = "Name Feld 4:"
        Me.lblUserFld04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbUserFld02
        '
        Me.tbUserFld02.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld02.Location = New System.Drawing.Point(289, 42)
        Me.tbUserFld02.Name = "tbUserFld02"
        Me.tbUserFld02.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld02.TabIndex = 10
        Me.tbUserFld02.Text = "2"
        '
        'tbUserFld03
        '
        Me.tbUserFld03.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld03.Location = New System.Drawing.Point(289, 68)
        Me.tbUserFld03.Name = "tbUserFld03"
        Me.tbUserFld03.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld03.TabIndex = 12
        Me.tbUserFld03.Text = "3"
        '
        'lblUserFld03
        '
        Me.lblUserFld03.Location = New System.Drawing.Point(11, 68)
        Me.lblUserFld03.Name = "lblUserFld03"
        Me.lblUserFld03.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld03.TabIndex = 11
        Me.lblUserFld03.Text = "Name Feld 3:"
        Me.lblUserFld03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserFld01
        '
        Me.lblUserFld01.Location = New System.Drawing.Point(11, 16)
        Me.lblUserFld01.Name = "lblUserFld01"
        Me.lblUserFld01.Size = New System.Drawing.Size(272, 20)
        Me.lblUserFld01.TabIndex = 7
        Me.lblUserFld01.Text = "Name Feld 1:"
        Me.lblUserFld01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbUserFld01
        '
        Me.tbUserFld01.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbUserFld01.Location = New System.Drawing.Point(289, 16)
        Me.tbUserFld01.Name = "tbUserFld01"
        Me.tbUserFld01.Size = New System.Drawing.Size(273, 20)
        Me.tbUserFld01.TabIndex = 8
        Me.tbUserFld01.Text = "1"
        '
        'tpEMail
        '
        Me.tpEMail.Controls.Add(Me.gbEMail)
        Me.tpEMail.Location = New System.Drawing.Point(4, 22)
        Me.tpEMail.Name = "tpEMail"
        Me.tpEMail.Size = New System.Drawing.Size(595, 462)
        Me.tpEMail.TabIndex = 6
        Me.tpEMail.Text = "E-Mail"
        Me.tpEMail.UseVisualStyleBackColor = True
        '
        'gbEMail
        '
        Me.gbEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbEMail.BackColor = System.Drawing.SystemColors.Control
        Me.gbEMail.Controls.Add(Me.ShowPassword)
        Me.gbEMail.Controls.Add(Me.smtpPasswort)
        Me.gbEMail.Controls.Add(Me.smtpUser)
        Me.gbEMail.Controls.Add(Me.smtpServer)
        Me.gbEMail.Controls.Add(Me.EmailAbsender)
        Me.gbEMail.Controls.Add(Me.Label39)
        Me.gbEMail.Controls.Add(Me.Label38)
        Me.gbEMail.Controls.Add(Me.Label37)
        Me.gbEMail.Controls.Add(Me.Label36)
        Me.gbEMail.Location = New System.Drawing.Point(16, 16)
        Me.gbEMail.Name = "gbEMail"
        Me.gbEMail.Size = New System.Drawing.Size(568, 185)
        Me.gbEMail.TabIndex = 0
        Me.gbEMail.TabStop = False
        Me.gbEMail.Text = "E-Mail Absender Konto "
        '
        'ShowPassword
        '
        Me.ShowPassword.AutoSize = True
        Me.ShowPassword.Location = New System.Drawing.Point(130, 159)
        Me.ShowPassword.Name = "ShowPassword"
        Me.ShowPassword.Size = New System.Drawing.Size(115, 17)
        Me.ShowPassword.TabIndex = 8
        Me.ShowPassword.Text = "Passwort anzeigen"
        Me.ShowPassword.UseVisualStyleBackColor = True
        '
        'smtpPasswort
        '
        Me.smtpPasswort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.smtpPasswort.Location = New System.Drawing.Point(130, 133)
        Me.smtpPasswort.Name = "smtpPasswort"
        Me.smtpPasswort.Size = New System.Drawing.Size(417, 20)
        Me.smtpPasswort.TabIndex = 7
        Me.smtpPasswort.UseSystemPasswordChar = True
        '
        'smtpUser
        '
        Me.smtpUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.smtpUser.Location = New System.Drawing.Point(130, 93)
        Me.smtpUser.Name = "smtpUser"
        Me.smtpUser.Size = New System.Drawing.Size(417, 20)
        Me.smtpUser.TabIndex = 6
        '
        'smtpServer
        '
        Me.smtpServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.smtpServer.Location = New System.Drawing.Point(130, 52)
        Me.smtpServer.Name = "smtpServer"
        Me.smtpServer.Size = New System.Drawing.Size(417, 20)
        Me.smtpServer.TabIndex = 5
        '
        'EmailAbsender
        '
        Me.EmailAbsender.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailAbsender.Location = New System.Drawing.Point(130, 14)
        Me.EmailAbsender.Name = "EmailAbsender"
        Me.EmailAbsender.Size = New System.Drawing.Size(417, 20)
        Me.EmailAbsender.TabIndex = 4
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 136)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(116, 13)
        Me.Label39.TabIndex = 3
        Me.Label39.Text = "smtp Passwort"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(8, 96)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(116, 13)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "smtp Anmeldung"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(8, 55)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(116, 13)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "smtp Server"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(8, 17)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(116, 13)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Absender E-Mail"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpRevisions
        '
        Me.tpRevisions.Controls.Add(Me.gbRevisionierung)
        Me.tpRevisions.Location = New System.Drawing.Point(4, 22)
        Me.tpRevisions.Name = "tpRevisions"
        Me.tpRevisions.Size = New System.Drawing.Size(595, 462)
        Me.tpRevisions.TabIndex = 8
        Me.tpRevisions.Text = "Revisionierung"
        Me.tpRevisions.UseVisualStyleBackColor = True
        '
        'gbRevisionierung
        '
        Me.gbRevisionierung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbRevisionierung.BackColor = System.Drawing.SystemColors.Control
        Me.gbRevisionierung.Controls.Add(Me.gbRevHandling)
        Me.gbRevisionierung.Controls.Add(Me.gbRevUserFields)
        Me.gbRevisionierung.Controls.Add(Me.gbAufbau)
        Me.gbRevisionierung.Controls.Add(Me.gbOlderRevisions)
        Me.gbRevisionierung.Location = New System.Drawing.Point(12, 13)
        Me.gbRevisionierung.Name = "gbRevisionierung"
        Me.gbRevisionierung.Size = New System.Drawing.Size(568, 393)
        Me.gbRevisionierung.TabIndex = 14
        Me.gbRevisionierung.TabStop = False
        Me.gbRevisionierung.Text = "Revisionierung"
        '
        'gbRevHandling
        '
        Me.gbRevHandling.Controls.Add(Me.cbAssiForName)
        Me.gbRevHandling.Controls.Add(Me.cbNeueRevision)
        Me.gbRevHandling.Location = New System.Drawing.Point(6, 62)
        Me.gbRevHandling.Name = "gbRevHandling"
        Me.gbRevHandling.Size = New System.Drawing.Size(504, 63)
        Me.gbRevHandling.TabIndex = 31
        Me.gbRevHandling.TabStop = False
        Me.gbRevHandling.Text = "Behandlung"
        '
        'cbAssiForName
        '
        Me.cbAssiForName.AutoSize = True
        Me.cbAssiForName.Location = New System.Drawing.Point(12, 42)
        Me.cbAssiForName.Name = "cbAssiForName"
        Me.cbAssiForName.Size = New System.Drawing.Size(160, 17)
        Me.cbAssiForName.TabIndex = 10
        Me.cbAssiForName.Text = "Benutze den Assi für Namen"
        Me.cbAssiForName.UseVisualStyleBackColor = True
        '
        'cbNeueRevision
        '
        Me.cbNeueRevision.AutoSize = True
        Me.cbNeueRevision.Location = New System.Drawing.Point(12, 19)
        Me.cbNeueRevision.Name = "cbNeueRevision"
        Me.cbNeueRevision.Size = New System.Drawing.Size(335, 17)
        Me.cbNeueRevision.TabIndex = 9
        Me.cbNeueRevision.Text = "Erstellen neuer Revisionen nur von freigegebenen Dokumenten ?"
        Me.cbNeueRevision.UseVisualStyleBackColor = True
        '
        'gbRevUserFields
        '
        Me.gbRevUserFields.Controls.Add(Me.NUPDTextLength)
        Me.gbRevUserFields.Controls.Add(Me.Label44)
        Me.gbRevUserFields.Controls.Add(Me.Label42)
        Me.gbRevUserFields.Controls.Add(Me.tbRevNamePostfix)
        Me.gbRevUserFields.Controls.Add(Me.tbRevNamePrefix)
        Me.gbRevUserFields.Controls.Add(Me.Label41)
        Me.gbRevUserFields.Controls.Add(Me.tbRevDatumPostfix)
        Me.gbRevUserFields.Controls.Add(Me.tbRevDatumPrefix)
        Me.gbRevUserFields.Controls.Add(Me.Label19)
        Me.gbRevUserFields.Controls.Add(Me.tbRevTextPostfix)
        Me.gbRevUserFields.Controls.Add(Me.tbRevTextPrefix)
        Me.gbRevUserFields.Controls.Add(Me.Label18)
        Me.gbRevUserFields.Controls.Add(Me.Label11)
        Me.gbRevUserFields.Controls.Add(Me.Label10)
        Me.gbRevUserFields.Controls.Add(Me.tbRevBezPostfix)
        Me.gbRevUserFields.Controls.Add(Me.tbRevBezPrefix)
        Me.gbRevUserFields.Controls.Add(Me.cbUseBenRev)
        Me.gbRevUserFields.Location = New System.Drawing.Point(6, 232)
        Me.gbRevUserFields.Name = "gbRevUserFields"
        Me.gbRevUserFields.Size = New System.Drawing.Size(504, 148)
        Me.gbRevUserFields.TabIndex = 30
        Me.gbRevUserFields.TabStop = False
        Me.gbRevUserFields.Text = "zusätzliche Revisionsfelder"
        '
        'NUPDTextLength
        '
        Me.NUPDTextLength.Location = New System.Drawing.Point(441, 73)
        Me.NUPDTextLength.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.NUPDTextLength.Name = "NUPDTextLength"
        Me.NUPDTextLength.Size = New System.Drawing.Size(57, 20)
        Me.NUPDTextLength.TabIndex = 37
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(454, 35)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 13)
        Me.Label44.TabIndex = 45
        Me.Label44.Text = "Länge :"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(9, 119)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(116, 13)
        Me.Label42.TabIndex = 44
        Me.Label42.Text = "Rev Name :"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbRevNamePostfix
        '
        Me.tbRevNamePostfix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevNamePostfix.Location = New System.Drawing.Point(285, 117)
        Me.tbRevNamePostfix.Name = "tbRevNamePostfix"
        Me.tbRevNamePostfix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevNamePostfix.TabIndex = 43
        '
        'tbRevNamePrefix
        '
        Me.tbRevNamePrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevNamePrefix.Location = New System.Drawing.Point(131, 117)
        Me.tbRevNamePrefix.Name = "tbRevNamePrefix"
        Me.tbRevNamePrefix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevNamePrefix.TabIndex = 42
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(9, 97)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(116, 13)
        Me.Label41.TabIndex = 41
        Me.Label41.Text = "Rev Datum :"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbRevDatumPostfix
        '
        Me.tbRevDatumPostfix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevDatumPostfix.Location = New System.Drawing.Point(285, 95)
        Me.tbRevDatumPostfix.Name = "tbRevDatumPostfix"
        Me.tbRevDatumPostfix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevDatumPostfix.TabIndex = 40
        '
        'tbRevDatumPrefix
        '
        Me.tbRevDatumPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevDatumPrefix.Location = New System.Drawing.Point(131, 95)
        Me.tbRevDatumPrefix.Name = "tbRevDatumPrefix"
        Me.tbRevDatumPrefix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevDatumPrefix.TabIndex = 39
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(9, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(116, 13)
        Me.Label19.TabIndex = 38
        Me.Label19.Text = "RevText :"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbRevTextPostfix
        '
        Me.tbRevTextPostfix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevTextPostfix.Location = New System.Drawing.Point(285, 73)
        Me.tbRevTextPostfix.Name = "tbRevTextPostfix"
        Me.tbRevTextPostfix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevTextPostfix.TabIndex = 36
        '
        'tbRevTextPrefix
        '
        Me.tbRevTextPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevTextPrefix.Location = New System.Drawing.Point(131, 73)
        Me.tbRevTextPrefix.Name = "tbRevTextPrefix"
        Me.tbRevTextPrefix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevTextPrefix.TabIndex = 35
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(9, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(116, 13)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "RevBez :"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(356, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "PostFix :"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(192, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Prefix :"
        '
        'tbRevBezPostfix
        '
        Me.tbRevBezPostfix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevBezPostfix.Location = New System.Drawing.Point(285, 51)
        Me.tbRevBezPostfix.Name = "tbRevBezPostfix"
        Me.tbRevBezPostfix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevBezPostfix.TabIndex = 31
        '
        'tbRevBezPrefix
        '
        Me.tbRevBezPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRevBezPrefix.Location = New System.Drawing.Point(131, 51)
        Me.tbRevBezPrefix.Name = "tbRevBezPrefix"
        Me.tbRevBezPrefix.Size = New System.Drawing.Size(146, 20)
        Me.tbRevBezPrefix.TabIndex = 30
        '
        'cbUseBenRev
        '
        Me.cbUseBenRev.AutoSize = True
        Me.cbUseBenRev.Location = New System.Drawing.Point(14, 19)
        Me.cbUseBenRev.Name = "cbUseBenRev"
        Me.cbUseBenRev.Size = New System.Drawing.Size(246, 17)
        Me.cbUseBenRev.TabIndex = 29
        Me.cbUseBenRev.Text = "Ausfüllen benutzerdefinierter  Revisionsfelder ?"
        Me.cbUseBenRev.UseVisualStyleBackColor = True
        '
        'gbAufbau
        '
        Me.gbAufbau.Controls.Add(Me.tbRevTrennZchn)
        Me.gbAufbau.Controls.Add(Me.tbRevBaseIndex)
        Me.gbAufbau.Controls.Add(Me.lbTrennzeichen)
        Me.gbAufbau.Controls.Add(Me.lbRevBaseIndex)
        Me.gbAufbau.Location = New System.Drawing.Point(6, 19)
        Me.gbAufbau.Name = "gbAufbau"
        Me.gbAufbau.Size = New System.Drawing.Size(504, 37)
        Me.gbAufbau.TabIndex = 29
        Me.gbAufbau.TabStop = False
        Me.gbAufbau.Text = "Aufbau"
        '
        'tbRevTrennZchn
        '
        Me.tbRevTrennZchn.Location = New System.Drawing.Point(470, 13)
        Me.tbRevTrennZchn.Name = "tbRevTrennZchn"
        Me.tbRevTrennZchn.Size = New System.Drawing.Size(30, 20)
        Me.tbRevTrennZchn.TabIndex = 3
        '
        'tbRevBaseIndex
        '
        Me.tbRevBaseIndex.Location = New System.Drawing.Point(212, 13)
        Me.tbRevBaseIndex.Name = "tbRevBaseIndex"
        Me.tbRevBaseIndex.Size = New System.Drawing.Size(30, 20)
        Me.tbRevBaseIndex.TabIndex = 2
        '
        'lbTrennzeichen
        '
        Me.lbTrennzeichen.Location = New System.Drawing.Point(264, 16)
        Me.lbTrennzeichen.Name = "lbTrennzeichen"
        Me.lbTrennzeichen.Size = New System.Drawing.Size(200, 13)
        Me.lbTrennzeichen.TabIndex = 1
        Me.lbTrennzeichen.Text = "Trennzeichen :"
        Me.lbTrennzeichen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbRevBaseIndex
        '
        Me.lbRevBaseIndex.Location = New System.Drawing.Point(6, 16)
        Me.lbRevBaseIndex.Name = "lbRevBaseIndex"
        Me.lbRevBaseIndex.Size = New System.Drawing.Size(200, 13)
        Me.lbRevBaseIndex.TabIndex = 0
        Me.lbRevBaseIndex.Text = "Index :"
        Me.lbRevBaseIndex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbOlderRevisions
        '
        Me.gbOlderRevisions.Controls.Add(Me.rbOlderRevisionsShowNormal)
        Me.gbOlderRevisions.Controls.Add(Me.rbOlderRevisionsShowDimmed)
        Me.gbOlderRevisions.Controls.Add(Me.rbOlderRevisionsHide)
        Me.gbOlderRevisions.Location = New System.Drawing.Point(6, 131)
        Me.gbOlderRevisions.Name = "gbOlderRevisions"
        Me.gbOlderRevisions.Size = New System.Drawing.Size(502, 95)
        Me.gbOlderRevisions.TabIndex = 27
        Me.gbOlderRevisions.TabStop = False
        Me.gbOlderRevisions.Text = "Ältere Revisionen im FFViewer"
        '
        'rbOlderRevisionsShowNormal
        '
        Me.rbOlderRevisionsShowNormal.AutoSize = True
        Me.rbOlderRevisionsShowNormal.Location = New System.Drawing.Point(12, 19)
        Me.rbOlderRevisionsShowNormal.Name = "rbOlderRevisionsShowNormal"
        Me.rbOlderRevisionsShowNormal.Size = New System.Drawing.Size(104, 17)
        Me.rbOlderRevisionsShowNormal.TabIndex = 32
        Me.rbOlderRevisionsShowNormal.TabStop = True
        Me.rbOlderRevisionsShowNormal.Text = "Normal anzeigen"
        Me.rbOlderRevisionsShowNormal.UseVisualStyleBackColor = True
        '
        'rbOlderRevisionsShowDimmed
        '
        Me.rbOlderRevisionsShowDimmed.AutoSize = True
        Me.rbOlderRevisionsShowDimmed.Location = New System.Drawing.Point(12, 42)
        Me.rbOlderRevisionsShowDimmed.Name = "rbOlderRevisionsShowDimmed"
        Me.rbOlderRevisionsShowDimmed.Size = New System.Drawing.Size(142, 17)
        Me.rbOlderRevisionsShowDimmed.TabIndex = 31
        Me.rbOlderRevisionsShowDimmed.TabStop = True
        Me.rbOlderRevisionsShowDimmed.Text = "Abgeschwächt anzeigen"
        Me.rbOlderRevisionsShowDimmed.UseVisualStyleBackColor = True
        '
        'rbOlderRevisionsHide
        '
        Me.rbOlderRevisionsHide.AutoSize = True
        Me.rbOlderRevisionsHide.Location = New System.Drawing.Point(12, 65)
        Me.rbOlderRevisionsHide.Name = "rbOlderRevisionsHide"
        Me.rbOlderRevisionsHide.Size = New System.Drawing.Size(96, 17)
        Me.rbOlderRevisionsHide.TabIndex = 30
        Me.rbOlderRevisionsHide.TabStop = True
        Me.rbOlderRevisionsHide.Text = "Nicht anzeigen"
        Me.rbOlderRevisionsHide.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Wählen Sie das überwachte Verzeichnis:"
        '
        'ConfigForm
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.BtnAbbrechen
        Me.ClientSize = New System.Drawing.Size(619, 536)
        Me.Controls.Add(Me.tcConfig)
        Me.Controls.Add(Me.PanelButtons)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigForm"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration"
        Me.PanelButtons.ResumeLayout(False)
        Me.PanelUserDetails.ResumeLayout(False)
        Me.PanelSelection.ResumeLayout(False)
        Me.PanelPages.ResumeLayout(False)
        Me.gbAnwenderOptions.ResumeLayout(False)
        Me.gbDelOwn.ResumeLayout(False)
        Me.gbPrueferOptions.ResumeLayout(False)
        Me.gbDelDoks.ResumeLayout(False)
        Me.gbAdminOptions.ResumeLayout(False)
        Me.gbViewerOptions.ResumeLayout(False)
        Me.gbBetrachterOptionen.ResumeLayout(False)
        Me.PanelUserHeader.ResumeLayout(False)
        Me.PanelUserHeader.PerformLayout()
        Me.PanelUsers.ResumeLayout(False)
        Me.PanelUserList.ResumeLayout(False)
        Me.PanelUserButtons.ResumeLayout(False)
        Me.tcConfig.ResumeLayout(False)
        Me.tpSonstiges.ResumeLayout(False)
        Me.gbLizenz.ResumeLayout(False)
        Me.gbLizenz.PerformLayout()
        Me.gbZeichnungen.ResumeLayout(False)
        Me.gbPflichtfelder.ResumeLayout(False)
        Me.gbDateinamensAssistet.ResumeLayout(False)
        Me.tpBenutzer.ResumeLayout(False)
        Me.tpSondertabellen.ResumeLayout(False)
        Me.gbST3.ResumeLayout(False)
        Me.gbST3.PerformLayout()
        Me.gbST2.ResumeLayout(False)
        Me.gbST2.PerformLayout()
        Me.gbST1.ResumeLayout(False)
        Me.gbST1.PerformLayout()
        Me.tpAuswahllisten.ResumeLayout(False)
        Me.tpBezeichnungen.ResumeLayout(False)
        Me.gbTxtBezeichnungenEigenschaften.ResumeLayout(False)
        Me.gbTxtBezeichnungenEigenschaften.PerformLayout()
        Me.tpBenutzerfelder.ResumeLayout(False)
        Me.gbTxtBenutzerfelder.ResumeLayout(False)
        Me.gbTxtBenutzerfelder.PerformLayout()
        Me.tpEMail.ResumeLayout(False)
        Me.gbEMail.ResumeLayout(False)
        Me.gbEMail.PerformLayout()
        Me.tpRevisions.ResumeLayout(False)
        Me.gbRevisionierung.ResumeLayout(False)
        Me.gbRevHandling.ResumeLayout(False)
        Me.gbRevHandling.PerformLayout()
        Me.gbRevUserFields.ResumeLayout(False)
        Me.gbRevUserFields.PerformLayout()
        CType(Me.NUPDTextLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAufbau.ResumeLayout(False)
        Me.gbAufbau.PerformLayout()
        Me.gbOlderRevisions.ResumeLayout(False)
        Me.gbOlderRevisions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
