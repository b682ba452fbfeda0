Partial Public Class DLM

    ''' <summary>
    ''' Felder eines Dokuments. 0 (none) heißt "kein Feld". Namen, die dasselbe Feld meinen, haben
    ''' denselben Wert (z.B. zsProjekt = Projekt), damit Lesen und Schreiben dasselbe Feld treffen.
    ''' Die Spalte in tsDoks liefert DFN(FieldIDs).
    ''' </summary>
    Public Enum FieldIDs
        ''' <summary>
        ''' Members without an initializer count up from the one before, so withPathAndName is 1,
        ''' Status is 12 and Titel is 13. Inserting or reordering a member shifts every later value,
        ''' and with it tID's translation numbers and any value stored as a number.
        ''' </summary>
        none = 0
        ' berechnet, ohne SE-Eigenschaft
        withPathAndName
        FileName
        Extension
        withCheckSum
        Ebene1
        Ebene2
        Ebene3
        Ebene4
        Ebene5
        version
        SEVersion
        Status
        ' SummaryInformation
        Titel
        ''' <summary>
        ''' An alias takes the value of its target, and the next unassigned member continues from
        ''' that value plus one. Thema therefore gets 14, and aliases use up no numbers.
        ''' </summary>
        zsTitel = Titel
        Thema
        zsThema = Thema
        Autor
        zsAutor = Autor
        OriginalAutor = Autor
        Stichwort
        zsStichwörter = Stichwort
        Schlüsselworter = Stichwort
        Keywords = Stichwort
        Kommentar
        Anmerkung = Kommentar
        zsAnmerkungen = Kommentar
        Letzter_Autor
        Dokument_Erstellt
        Letzte_Aenderung
        ' DocumentSummaryInformation
        Kategorie
        zsKategorie = Kategorie
        Category = Kategorie
        Manager
        zsManager = Manager
        Firma
        zsFirma = Firma
        ' ProjectInformation
        Nummer
        Artikelnummer = Nummer
        zsArtikelnummer = Nummer
        Revision
        Projekt
        zsProjekt = Projekt
        Project = Projekt
        ' MechanicalModeling
        Material
        ' Custom
        DokuBez
        zsBenennung = DokuBez
        Bestellnummer = DokuBez
        Bezeichnung = DokuBez
        BZ = DokuBez
        UserDef1
        zsUserDef1 = UserDef1
        Benennung = UserDef1
        UserDef2
        zsUserDef2 = UserDef2
        Zeichnungsnummer = UserDef2
        UserDef3
        zsUserDef3 = UserDef3
        UserDef4
        zsUserDef4 = UserDef4
        UserDef5
        zsUserDef5 = UserDef5
        UserDef6
        zsUserDef6 = UserDef6
        UserDef7
        zsUserDef7 = UserDef7
        UserDef8
        zsUserDef8 = UserDef8
        UserDef9
        zsUserDef9 = UserDef9
        UserDef10
        zsUserDef10 = UserDef10
        prjA
        zsAliasA = prjA
        prjB
        zsAliasB = prjB
        prjC
        zsAliasC = prjC
        prjD
        zsAliasD = prjD
        prjE
        zsAliasE = prjE
        prjF
        zsAliasF = prjF
        prjG
        zsAliasG = prjG
        prjAHW
        prjBHW
        prjCHW
        prjDHW
        prjEHW
        prjFHW
        prjGHW
        Unterbaugruppe
        Unterunterbaugruppe
        Untereinzelteil
        Unteruntereinzelteil
        Materialausprägung
        RevBez
        DLMRevBez = RevBez
        RevisionsBez = RevBez
        RevDatum
        DLMRevDat = RevDatum
        Datum = RevDatum
        RevText
        DLMRevText = RevText
        RevText1 = RevText
        Erstelldatum_von
        ErstelltName = Erstelldatum_von
        zsErstelltVonOriginal = Erstelldatum_von
        Erstellungsdatum
        ErstelltDatum = Erstellungsdatum
        zsÄnderungsdatumOriginal = Erstellungsdatum
        Gewicht
        ' ohne eigene Spalte
        Aenderungsdatum1
        Aenderungsname1
        Anwendung
        ApprovalDate
        Approver
        BenennFeld
        Breite
        ChangeDate
        Changer
        CheckDate
        Checker
        CreatedDate
        Creator
        CreatorID
        CreatorName
        Dateiname
        Datum_Eingestellt
        DLMDWG
        DLMDWGAlt
        DLMGewicht
        DLMMassstab
        DLMMat
        DLMPDF
        DLMRev
        DLMRevision
        DLMRevTexte
        DLMState
        Dokumentenart
        DrawNumber
        Eingestellt_von
        FileRef
        FileSize
        Freigabedatum
        Freigebender
        Gepr_ft_am
        Hersteller
        Hoehe
        Kopieziel
        Laenge
        Lappen_1
        Letzte_Aenderung_von
        Lieferant
        NC_neu
        Norm
        NumberOfSheets
        NummerFrei
        OwnerName
        ProjectStandardProperty
        PruefDatum
        Pruefer
        Revision_Description
        RevisionMajor
        RevisionMinor
        RevText2
        RevText3
        RootDirectory
        RSDescription
        Sachnummer
        SheetRevision
        Title1
        Title2
        Title3
        Volumen
        zsErstelltVon
        Zukaufteil
    End Enum

    ''' <summary>Feste Spalten von tsDoks; DFN(7) bis DFN(10) sind FileName bis ChkSumAll.</summary>
    Public Enum DFNint
        ''' <summary>
        ''' Devguid to FOPStatus count up to 6, so the explicit FileName = 7 continues the run.
        ''' Ebene_01 is 11, Drawing_Name 16, Benutzer_Feld_01 19 and Benutzer_Feld_07 25.
        ''' </summary>
        Devguid = 1
        Scan_Date_Time
        Scan_User_Name
        SEFileVersionCreated
        SEFileVersionSaved
        FOPStatus
        ''' <summary>
        ''' The fixed values 7 to 10 are what DFN(Integer) relies on. Renumbering the members above
        ''' would move these names away from those numbers.
        ''' </summary>
        FileName = 7
        FileType = 8
        Path_and_filename = 9
        ChkSumAll = 10
        Ebene_01
        Ebene_02
        Ebene_03
        Ebene_04
        Ebene_05
        Drawing_Name
        Drawing_Number
        Drawing_Status
        Benutzer_Feld_01
        Benutzer_Feld_02
        Benutzer_Feld_03
        Benutzer_Feld_04
        Benutzer_Feld_05
        Benutzer_Feld_06
        Benutzer_Feld_07
    End Enum

    ''' <summary>Dokumentstatus, wie Solid Edges DocumentStatus nummeriert.</summary>
    Public Enum Status
        inWork = 1
        Checking = 2
        Released = 3
    End Enum

    ''' <summary>Hauptwerte A bis G, in dieser Reihenfolge.</summary>
    Public Enum Hauptwert
        ''' <summary>
        ''' HauptwertA is 0, which HauptwertLetter needs to reach "A". The order also sets the order
        ''' of the BezHauptwert columns in KatTable.
        ''' </summary>
        HauptwertA
        HauptwertB
        HauptwertC
        HauptwertD
        HauptwertE
        HauptwertF
        HauptwertG
    End Enum

    ''' <summary>Ebenen der Kategorisierung, 0 bis 4.</summary>
    Public Enum Kategorie
        ''' <summary>
        ''' Baugruppe is 0, so KategorieLetter gives "A" for it and "E" for Unterteil.
        ''' </summary>
        Baugruppe
        Unterbaugruppe
        Unteranbaugruppe
        Einzelteil
        Unterteil
    End Enum

    ''' <summary>Index in SEPropertySetNames.</summary>
    Public Enum SEPropertySetNameIds
        ''' <summary>
        ''' Each value is an index into SEPropertySetNames, so both must keep the same order.
        ''' </summary>
        Custom
        SummaryInformation
        DocumentSummaryInformation
        MechanicalModeling
        ProjectInformation
    End Enum

    ''' <summary>Namen der Eigenschaftssätze von Solid Edge, nach SEPropertySetNameIds.</summary>
    Public Shared ReadOnly SEPropertySetNames As String() = {"Custom", "SummaryInformation", "DocumentSummaryInformation", "MechanicalModeling", "ProjectInformation"}

    ''' <summary>Rollen der Datenbank.</summary>
    Public Shared ReadOnly Roles As String() = {"DLM_SldEdgeUsers", "DLM_SldEdgePruefer", "DLM_SldEdgeViewers"}

    ''' <summary>Typcode, .NET-Typ und Wertspalte in tsBenutzDef je Art benutzerdefinierter Eigenschaft.</summary>
    Public Shared ReadOnly cBenType As Integer() = {30, 3, 5, 11, 64}
    ''' <summary>
    ''' cBenType, cBenTypes and cBenWert are parallel arrays where one index describes one kind of
    ''' property. Index 2, for example, is code 5, Double and "FWert", matching tsBenutzDef's Float
    ''' column FWert.
    ''' </summary>
    Public Shared ReadOnly cBenTypes As Type() = {GetType(String), GetType(Integer), GetType(Double), GetType(Boolean), GetType(Date)}
    Public Shared ReadOnly cBenWert As String() = {"SWert", "IWert", "FWert", "BWert", "DWert"}

    ''' <summary>Spaltenname in tsDoks für eine feste Spalte.</summary>
    Public Shared Function DFN(id As DFNint) As String
        ' Enum.GetName gives Nothing for a value without a member, e.g. 0 or 26. The table
        ' definitions use only this overload, because the FieldIDs overload reads tsDoks, which is
        ' still Nothing while it is being built.
        Return [Enum].GetName(GetType(DFNint), id)
    End Function

    ''' <summary>DFN(7) bis DFN(10): FileName, FileType, Path_and_filename, ChkSumAll.</summary>
    Public Shared Function DFN(id As Integer) As String
        ' CType does no range check, so any Integer passes through to GetName, and one without a
        ' member yields Nothing.
        Return DFN(CType(id, DFNint))
    End Function

    ''' <summary>Spaltenname eines Dokumentfelds in tsDoks (bzw. Schlüsselspalte der Kategorietabellen).</summary>
    Public Shared Function DFN(id As FieldIDs) As String
        ' Computed fields map straight to fixed columns. For the Ebene range, Ebene3 (7) gives 7 -
        ' 5 = 2, and Ebene_01 (11) + 2 = 13 is Ebene_03.
        Select Case id
            Case FieldIDs.withPathAndName : Return DFN(DFNint.Path_and_filename)
            Case FieldIDs.FileName : Return DFN(DFNint.FileName)
            Case FieldIDs.Extension : Return DFN(DFNint.FileType)
            Case FieldIDs.withCheckSum : Return DFN(DFNint.ChkSumAll)
            Case FieldIDs.Ebene1 To FieldIDs.Ebene5 : Return DFN(DFNint.Ebene_01 + (id - FieldIDs.Ebene1))
        End Select
        ' This is a linear scan in tsDoks column order. Columns made by F carry FieldID none, so
        ' without the id <> none test DFN(none) would return the first column, "Devguid".
        For Each f As FieldSpec In tsDoks.Fields
            If f.FieldID = id AndAlso id <> FieldIDs.none Then Return f.Name
        Next
        ' Fallback for fields without a column. For a value shared by aliases, GetName may return
        ' any one of those names.
        Return [Enum].GetName(GetType(FieldIDs), id)
    End Function

    ''' <summary>Übersetzungsnummer des Standard-Anzeigenamens eines Felds.</summary>
    Public Shared Function tID(fid As FieldIDs) As Integer
        ' Aliases share one number. Thema (14), for example, gives 3014.
        Return 3000 + fid
    End Function

    Private Shared Function HauptwertLetter(hw As Hauptwert) As String
        ' hw runs 0 to 6, so HauptwertC (2) gives "C".
        Return ChrW(AscW("A"c) + hw)
    End Function

    ''' <summary>Variable im Solid-Edge-Dokument, die den Hauptwert hält.</summary>
    Public Shared Function HauptwertColumn(hw As Hauptwert) As String
        ' HauptwertC gives "HauptwertC", with no space, unlike HauptwertPropertyName.
        Return "Hauptwert" & HauptwertLetter(hw)
    End Function

    ''' <summary>Benutzerdefinierte Eigenschaft, die den Hauptwert hält.</summary>
    Public Shared Function HauptwertPropertyName(hw As Hauptwert) As String
        ' HauptwertC gives "Hauptwert C", with a space.
        Return "Hauptwert " & HauptwertLetter(hw)
    End Function

    ''' <summary>Spalte der Kategorietabellen mit der Bezeichnung des Hauptwerts.</summary>
    Public Shared Function HauptwertDescrColumn(hw As Hauptwert) As String
        ' HauptwertC gives "BezHauptwertC", which is one of the columns KatTable adds.
        Return "Bez" & HauptwertColumn(hw)
    End Function

    ''' <summary>Kennbuchstabe einer Kategorie-Ebene (A bis E).</summary>
    Public Shared Function KategorieLetter(k As Kategorie) As String
        ' Einzelteil (3) gives "D".
        Return ChrW(AscW("A"c) + k)
    End Function

End Class
