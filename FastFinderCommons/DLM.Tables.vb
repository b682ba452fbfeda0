Partial Public Class DLM

    ''' <summary>Eine Eigenschaft in einem Eigenschaftssatz von Solid Edge (ID: Name im Satz Custom, sonst Nummer oder Name).</summary>
    Public Class SEProperty
        ''' <summary>
        ''' ID is an Object because it holds either a number within the set (Titel is 2 in
        ''' SummaryInformation) or a name (ProjectInformation's "Document Number", Custom's property
        ''' names).
        ''' </summary>
        Public SetNameId As SEPropertySetNameIds
        Public ID As Object
        Public Sub New(setNameId As SEPropertySetNameIds, id As Object)
            Me.SetNameId = setNameId
            Me.ID = id
        End Sub
    End Class

    ''' <summary>Eine Spalte einer Tabelle.</summary>
    Public Class FieldSpec
        ''' <summary>
        ''' FieldID defaults to none. Plain columns therefore never match in DFN's scan of tsDoks.
        ''' </summary>
        Public ReadOnly Property Name As String
        Public ReadOnly Property SqlDBType As SqlDbType
        Public ReadOnly Property FieldID As FieldIDs
        Public Sub New(name As String, type As SqlDbType, Optional fieldID As FieldIDs = FieldIDs.none)
            Me.Name = name
            Me.SqlDBType = type
            Me.FieldID = fieldID
        End Sub
    End Class

    ''' <summary>Spalte, die nur FFedge schreibt; sie fehlt im INSERT von CreateInsertCommandText.</summary>
    Public Class AdditionalField
        Inherits FieldSpec
        ''' <summary>
        ''' Unlike FieldSpec, the field ID is required here, so DFN can find the column, e.g.
        ''' "Status" for FieldIDs.Status.
        ''' </summary>
        Public Sub New(name As String, type As SqlDbType, fieldID As FieldIDs)
            MyBase.New(name, type, fieldID)
        End Sub
    End Class

    ''' <summary>Spalte, deren Wert aus einer Eigenschaft des Dokuments kommt.</summary>
    Public Class SEPropertyField
        Inherits FieldSpec
        Public ReadOnly Property SEProperty As SEProperty
        ''' <summary>
        ''' The property is built from the set and the ID given, so each column carries its own
        ''' SEProperty instance.
        ''' </summary>
        Public Sub New(fieldID As FieldIDs, name As String, type As SqlDbType, setNameId As SEPropertySetNameIds, id As Object)
            MyBase.New(name, type, fieldID)
            SEProperty = New SEProperty(setNameId, id)
        End Sub
    End Class

    ''' <summary>Name und Spalten einer Tabelle.</summary>
    Public Class TableSpec
        Public ReadOnly Property Name As String
        Public ReadOnly Property Fields As FieldSpec()
        ''' <summary>
        ''' With ParamArray, Fields keeps the order of the arguments, which is the column order used
        ''' by DFN's scan.
        ''' </summary>
        Public Sub New(name As String, ParamArray fields As FieldSpec())
            Me.Name = name
            Me.Fields = fields
        End Sub
    End Class

    ''' <summary>
    ''' The column gets FieldID none, so DFN(FieldIDs) never returns it.
    ''' </summary>
    Private Shared Function F(name As String, type As SqlDbType) As FieldSpec
        Return New FieldSpec(name, type)
    End Function

    ''' <summary>
    ''' The column name is the DFNint member name, e.g. DFNint.ChkSumAll gives "ChkSumAll". This is
    ''' the same name DFN returns elsewhere.
    ''' </summary>
    Private Shared Function F(name As DFNint, type As SqlDbType) As FieldSpec
        Return New FieldSpec(DFN(name), type)
    End Function

    ''' <summary>Benutzerdefinierte Eigenschaft (Satz Custom) mit dem Spaltennamen als Eigenschaftsnamen.</summary>
    Private Shared Function C(fid As FieldIDs, name As String, Optional type As SqlDbType = SqlDbType.NVarChar) As SEPropertyField
        ' The column name doubles as the Custom property name. C(FieldIDs.UserDef1,
        ' DFN(DFNint.Drawing_Name)) thus stores property "Drawing_Name" in column "Drawing_Name".
        Return New SEPropertyField(fid, name, type, SEPropertySetNameIds.Custom, name)
    End Function

    ''' <summary>
    ''' Here column and property can differ. Column "Erstelldatum_von", for example, is read from
    ''' the Custom property "Erstellt_Name", and Titel from SummaryInformation number 2.
    ''' </summary>
    Private Shared Function P(fid As FieldIDs, name As String, setNameId As SEPropertySetNameIds, id As Object, Optional type As SqlDbType = SqlDbType.NVarChar) As SEPropertyField
        Return New SEPropertyField(fid, name, type, setNameId, id)
    End Function

    ''' <summary>
    ''' These constants are short names for the set IDs used in the tsDoks definition.
    ''' </summary>
    Private Const Sum As SEPropertySetNameIds = SEPropertySetNameIds.SummaryInformation
    Private Const DocSum As SEPropertySetNameIds = SEPropertySetNameIds.DocumentSummaryInformation
    Private Const Prj As SEPropertySetNameIds = SEPropertySetNameIds.ProjectInformation

    ''' <summary>Ein Datensatz je Datei oder Mitglied einer Baugruppenfamilie.</summary>
    Public Shared ReadOnly tsDoks As New TableSpec("Doks",
        F(DFNint.Devguid, SqlDbType.UniqueIdentifier), F(DFNint.Scan_Date_Time, SqlDbType.DateTime), F(DFNint.Scan_User_Name, SqlDbType.NVarChar),
        F(DFNint.FileName, SqlDbType.NVarChar), F(DFNint.FileType, SqlDbType.NVarChar), F(DFNint.Path_and_filename, SqlDbType.NVarChar),
        F(DFNint.ChkSumAll, SqlDbType.NVarChar), F(DFNint.Ebene_01, SqlDbType.NVarChar), F(DFNint.Ebene_02, SqlDbType.NVarChar),
        F(DFNint.Ebene_03, SqlDbType.NVarChar), F(DFNint.Ebene_04, SqlDbType.NVarChar), F(DFNint.Ebene_05, SqlDbType.NVarChar),
        F(DFNint.SEFileVersionCreated, SqlDbType.Int), F(DFNint.SEFileVersionSaved, SqlDbType.Int), F(DFNint.FOPStatus, SqlDbType.Int),
        P(FieldIDs.Titel, "Titel", Sum, 2), P(FieldIDs.Thema, "Thema", Sum, 3), P(FieldIDs.Autor, "Autor", Sum, 4),
        P(FieldIDs.Stichwort, "Stichwort", Sum, 5), P(FieldIDs.Kommentar, "Kommentar", Sum, 6), P(FieldIDs.Letzter_Autor, "Letzter_Autor", Sum, 8),
        P(FieldIDs.Dokument_Erstellt, "Dokument_Erstellt", Sum, 12, SqlDbType.DateTime), P(FieldIDs.Letzte_Aenderung, "Letzte_Aenderung", Sum, 13, SqlDbType.DateTime),
        P(FieldIDs.Kategorie, "Kategorie", DocSum, 2), P(FieldIDs.Manager, "Manager", DocSum, 14), P(FieldIDs.Firma, "Firma", DocSum, 15),
        P(FieldIDs.Nummer, "Nummer", Prj, "Document Number"), P(FieldIDs.Revision, "Revision", Prj, "Revision"), P(FieldIDs.Projekt, "Projekt", Prj, "Project Name"),
        P(FieldIDs.Material, "Material", SEPropertySetNameIds.MechanicalModeling, "Material"),
        C(FieldIDs.DokuBez, "DokuBez"),
        C(FieldIDs.UserDef1, DFN(DFNint.Drawing_Name)), C(FieldIDs.UserDef2, DFN(DFNint.Drawing_Number)), C(FieldIDs.UserDef3, DFN(DFNint.Drawing_Status)),
        C(FieldIDs.UserDef4, DFN(DFNint.Benutzer_Feld_01)), C(FieldIDs.UserDef5, DFN(DFNint.Benutzer_Feld_02)), C(FieldIDs.UserDef6, DFN(DFNint.Benutzer_Feld_03)),
        C(FieldIDs.UserDef7, DFN(DFNint.Benutzer_Feld_04)), C(FieldIDs.UserDef8, DFN(DFNint.Benutzer_Feld_05)), C(FieldIDs.UserDef9, DFN(DFNint.Benutzer_Feld_06)),
        C(FieldIDs.UserDef10, DFN(DFNint.Benutzer_Feld_07)),
        C(FieldIDs.prjA, "prjA"), C(FieldIDs.prjB, "prjB"), C(FieldIDs.prjC, "prjC"), C(FieldIDs.prjD, "prjD"), C(FieldIDs.prjE, "prjE"), C(FieldIDs.prjF, "prjF"), C(FieldIDs.prjG, "prjG"),
        C(FieldIDs.prjAHW, "prjAHW"), C(FieldIDs.prjBHW, "prjBHW"), C(FieldIDs.prjCHW, "prjCHW"), C(FieldIDs.prjDHW, "prjDHW"), C(FieldIDs.prjEHW, "prjEHW"), C(FieldIDs.prjFHW, "prjFHW"), C(FieldIDs.prjGHW, "prjGHW"),
        C(FieldIDs.Unterbaugruppe, "Unterbaugruppe"), C(FieldIDs.Unterunterbaugruppe, "Unterunterbaugruppe"), C(FieldIDs.Untereinzelteil, "Untereinzelteil"),
        C(FieldIDs.Unteruntereinzelteil, "Unteruntereinzelteil"), C(FieldIDs.Materialausprägung, "Materialausprägung"),
        C(FieldIDs.RevBez, "RevBez"), C(FieldIDs.RevDatum, "RevDatum"), C(FieldIDs.RevText, "RevText"),
        P(FieldIDs.Erstelldatum_von, "Erstelldatum_von", SEPropertySetNameIds.Custom, "Erstellt_Name"),
        P(FieldIDs.Erstellungsdatum, "Erstellungsdatum", SEPropertySetNameIds.Custom, "Erstellt_Datum"),
        P(FieldIDs.Gewicht, "Gewicht", SEPropertySetNameIds.Custom, "DLM_Gewicht", SqlDbType.Float),
        New AdditionalField("Status", SqlDbType.Int, FieldIDs.Status))

    ''' <summary>Benutzerdefinierte Eigenschaften, eine Zeile je Eigenschaft; genau eine Wertspalte (cBenWert) ist gefüllt.</summary>
    Public Shared ReadOnly tsBenutzDef As New TableSpec("BenutzDef",
        F("DokId", SqlDbType.UniqueIdentifier), F("Name", SqlDbType.NVarChar), F("Type", SqlDbType.Int),
        F("SWert", SqlDbType.NVarChar), F("IWert", SqlDbType.Int), F("FWert", SqlDbType.Float), F("BWert", SqlDbType.Bit), F("DWert", SqlDbType.DateTime))

    Private Shared Function LinkTable(name As String) As TableSpec
        ' Devguid and ChkSumAll are named through DFN, so they match tsDoks's columns of the same
        ' name. Each call builds new FieldSpec objects.
        Return New TableSpec(name, F(DFNint.Devguid, SqlDbType.UniqueIdentifier), F("LinkDateiname", SqlDbType.NVarChar), F("LinkPathAndName", SqlDbType.NVarChar),
                             F(DFNint.ChkSumAll, SqlDbType.NVarChar), F("Anzahl", SqlDbType.Int), F("LinkTyp", SqlDbType.Int))
    End Function

    ''' <summary>
    ''' The three link tables have the same columns and differ only in name.
    ''' </summary>
    Public Shared ReadOnly tsPartLinks As TableSpec = LinkTable("PartLinks")
    Public Shared ReadOnly tsVerbAssembPart As TableSpec = LinkTable("VerbAssembPart")
    Public Shared ReadOnly tsVerbDraftModell As TableSpec = LinkTable("VerbDraftModell")

    ''' <summary>In Solid Edge geöffnete Dateien.</summary>
    Public Shared ReadOnly tsOpenDoks As New TableSpec("OpenDoks",
        F(DFNint.Path_and_filename, SqlDbType.NVarChar), F(DFNint.Scan_User_Name, SqlDbType.NVarChar), F(DFNint.Scan_Date_Time, SqlDbType.DateTime))

    ''' <summary>Kategorisierung: fünf Schlüsselspalten (-1 = Ebene unbenutzt), Bezeichnung, je Hauptwert eine Bezeichnungsspalte.</summary>
    Private Shared Function KatTable(name As String) As TableSpec
        ' The key columns share their names with tsDoks's custom columns, so
        ' DFN(FieldIDs.Unterbaugruppe) returns "Unterbaugruppe", which fits both tables.
        Dim fields As New List(Of FieldSpec) From {F("Unterbaugruppe", SqlDbType.Int), F("Unterunterbaugruppe", SqlDbType.Int), F("Untereinzelteil", SqlDbType.Int),
            F("Unteruntereinzelteil", SqlDbType.Int), F("Materialausprägung", SqlDbType.Int), F("Bezeichnung", SqlDbType.NVarChar)}
        ' GetValues returns the values in order A to G, so BezHauptwertA to BezHauptwertG follow
        ' the six fixed columns, 13 columns in all.
        For Each hw As Hauptwert In [Enum].GetValues(GetType(Hauptwert))
            fields.Add(F(HauptwertDescrColumn(hw), SqlDbType.NVarChar))
        Next
        Return New TableSpec(name, fields.ToArray())
    End Function

    ''' <summary>
    ''' One categorisation table for each document type, all with the same layout.
    ''' </summary>
    Public Shared ReadOnly tsPartKat As TableSpec = KatTable("PartKat")
    Public Shared ReadOnly tsAsmKat As TableSpec = KatTable("AsmKat")
    Public Shared ReadOnly tsDftKat As TableSpec = KatTable("DftKat")

    ''' <summary>Einstellungen: Wert je Benutzer und Eintrag.</summary>
    Public Shared ReadOnly tsConfig As New TableSpec("Config", F("UserName", SqlDbType.NVarChar), F("Item", SqlDbType.NVarChar), F("Wert", SqlDbType.NVarChar))

    ''' <summary>Eine Zeile: Zeitpunkt der letzten Änderung.</summary>
    Public Shared ReadOnly tsDBStatus As New TableSpec("DBStatus", F("DBRevision", SqlDbType.DateTime))

    ''' <summary>Pflichtfelder: je Tabelle ("Pflichtfeld" oder "Pflichtfeld.ext") Feldname (Bezeichnung), Custom oder nicht (ID_Nr), an/aus (Ja_Nein).</summary>
    Public Shared ReadOnly tsEigenschaften As New TableSpec("Eigenschaften",
        F("Tabelle", SqlDbType.NVarChar), F("Ja_Nein", SqlDbType.Bit), F("ID_Nr", SqlDbType.NVarChar), F("Bezeichnung", SqlDbType.NVarChar))

    ''' <summary>
    ''' Shared fields in this file are initialised in textual order. This array must stay below all
    ''' the table fields, or it would hold Nothing for those declared after it.
    ''' </summary>
    Public Shared ReadOnly Tables As TableSpec() = {tsDoks, tsBenutzDef, tsPartLinks, tsVerbAssembPart, tsVerbDraftModell, tsOpenDoks, tsPartKat, tsAsmKat, tsDftKat, tsConfig, tsDBStatus, tsEigenschaften}

End Class
