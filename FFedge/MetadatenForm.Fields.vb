' Holds the controls of a Windows Forms metadata dialog as private WithEvents fields, making up
' one part of a partial form class whose other parts use these same fields. Because every field is
' WithEvents, methods anywhere in the class can attach to the controls' events with Handles
' clauses, and those handlers move to whatever instance is later assigned to the field. All fields
' start as Nothing, so they must be assigned before any handler or other member reads them, or a
' NullReferenceException follows.
Partial Friend Class MetadatenForm
    Inherits System.Windows.Forms.Form
#Region " WindowsForm-Designer Variablen "
    ''' <summary>
    ''' The tbHW text boxes, lblAlias labels and cbAlias combo boxes each run A through G. Only the
    ''' shared letter ties a text box to its label and combo box, so code that treats them as sets
    ''' must keep the letters matched.
    ''' </summary>
    Private WithEvents tbHWG As System.Windows.Forms.TextBox
    Private WithEvents tbHWF As System.Windows.Forms.TextBox
    Private WithEvents tbHWE As System.Windows.Forms.TextBox
    Private WithEvents tbHWD As System.Windows.Forms.TextBox
    Private WithEvents tbHWC As System.Windows.Forms.TextBox
    Private WithEvents tbHWB As System.Windows.Forms.TextBox
    Private WithEvents tbHWA As System.Windows.Forms.TextBox
    Private WithEvents lblAliasG As System.Windows.Forms.Label
    Private WithEvents lblAliasF As System.Windows.Forms.Label
    Private WithEvents lblAliasE As System.Windows.Forms.Label
    Private WithEvents lblAliasD As System.Windows.Forms.Label
    Private WithEvents lblAliasC As System.Windows.Forms.Label
    Private WithEvents lblAliasB As System.Windows.Forms.Label
    Private WithEvents lblAliasA As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared as FastFinderCommons.AutoCompleteCombobox rather than the standard ComboBox, so any
    ''' Handles clause on these fields must name an event that this type raises.
    ''' </summary>
    Private WithEvents cbAliasG As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents cbAliasF As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents cbAliasE As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents cbAliasD As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents cbAliasC As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents cbAliasB As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents cbAliasA As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents TabInfo As System.Windows.Forms.TabPage
    Private WithEvents Anmerkungen As System.Windows.Forms.TextBox
    Private WithEvents lblKommentar As System.Windows.Forms.Label
    Private WithEvents lblSchluesselwoerter As System.Windows.Forms.Label
    Private WithEvents lblKategorie As System.Windows.Forms.Label
    Private WithEvents lblManager As System.Windows.Forms.Label
    Private WithEvents lblFirma As System.Windows.Forms.Label
    Private WithEvents lblAutor As System.Windows.Forms.Label
    Private WithEvents lblTitel As System.Windows.Forms.Label
    Private WithEvents lblThema As System.Windows.Forms.Label
    ''' <summary>
    ''' Stichwoerter and Kategories use this project's own MultiComboBox type, unlike the other
    ''' combo fields, which all come from FastFinderCommons.
    ''' </summary>
    Private WithEvents Stichwoerter As FFedge.MultiComboBox
    Private WithEvents Firma As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents Manager As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents Autor As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents Thema As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents Titel As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents TabAllgemein As System.Windows.Forms.TabPage
    Private WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' ErstelltDatumOriginal is a plain TextBox rather than a date picker, so code must format any
    ''' date it shows and parse any date it reads itself.
    ''' </summary>
    Private WithEvents ErstelltDatumOriginal As System.Windows.Forms.TextBox
    Private WithEvents ErstelltNameOriginal As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Gewicht is also a plain TextBox, so any numeric use must parse its text, which may be empty
    ''' or not a number.
    ''' </summary>
    Private WithEvents Gewicht As System.Windows.Forms.TextBox
    Private WithEvents lblErstelltAm As System.Windows.Forms.Label
    Private WithEvents lblErstelltVon As System.Windows.Forms.Label
    Private WithEvents lblGewicht As System.Windows.Forms.Label
    Private WithEvents lblMaterial As System.Windows.Forms.Label
    Private WithEvents lblProjekt As System.Windows.Forms.Label
    Private WithEvents Material As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents Projekt As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents TabKennung As System.Windows.Forms.TabPage
    Private WithEvents PanelPreview As System.Windows.Forms.Panel
    Private WithEvents picPreview As System.Windows.Forms.PictureBox
    Private WithEvents RevBez As System.Windows.Forms.TextBox
    Private WithEvents RevText As System.Windows.Forms.TextBox
    Private WithEvents ANr As System.Windows.Forms.TextBox
    Private WithEvents DokuBez As System.Windows.Forms.TextBox
    Private WithEvents lblRevision As System.Windows.Forms.Label
    Private WithEvents LabelRevInfo As System.Windows.Forms.Label
    Private WithEvents lblRevisionsbeschreibung As System.Windows.Forms.Label
    ''' <summary>
    ''' ButtonANrFromFile and ButtonDokuBezFromFile are WithEvents, so Click handlers elsewhere in
    ''' the class bind to them through Handles clauses instead of explicit AddHandler calls.
    ''' </summary>
    Private WithEvents ButtonANrFromFile As System.Windows.Forms.Button
    Private WithEvents lblArtikelnummer As System.Windows.Forms.Label
    Private WithEvents ButtonDokuBezFromFile As System.Windows.Forms.Button
    Private WithEvents lblDokuBez As System.Windows.Forms.Label
    ''' <summary>
    ''' TabControl1 and the TabPage fields are declared separately, so which page belongs to which
    ''' control is set only when they are initialized, not by these declarations.
    ''' </summary>
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents BtnKategorisieren As System.Windows.Forms.Button
    Private WithEvents Kategories As FFedge.MultiComboBox
    Private WithEvents TabFixedBenDef As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The UserDef combo boxes and their labels are declared in descending groups of three.
    ''' Declaration order has no run-time effect on layout or tab order.
    ''' </summary>
    Private WithEvents UserDef9 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents UserDef8 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents UserDef7 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents lblUserDef9 As System.Windows.Forms.Label
    Private WithEvents lblUserDef8 As System.Windows.Forms.Label
    Private WithEvents lblUserDef7 As System.Windows.Forms.Label
    Private WithEvents UserDef6 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents UserDef5 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents UserDef4 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents lblUserDef6 As System.Windows.Forms.Label
    Private WithEvents lblUserDef5 As System.Windows.Forms.Label
    Private WithEvents lblUserDef4 As System.Windows.Forms.Label
    Private WithEvents UserDef3 As FastFinderCommons.AutoCompleteCombobox
#End Region
End Class
