-- Datenbank DLM_SE: Tabellen und Rollen (Spalten wie DLM.Tables in DLM.Tables.vb).

CREATE TABLE Doks (
    Devguid uniqueidentifier NOT NULL PRIMARY KEY,
    Scan_Date_Time datetime NULL,
    Scan_User_Name nvarchar(256) NULL,
    FileName nvarchar(260) NULL,
    FileType nvarchar(20) NULL,
    Path_and_filename nvarchar(1000) NULL,
    ChkSumAll nvarchar(64) NULL,
    Ebene_01 nvarchar(260) NULL,
    Ebene_02 nvarchar(260) NULL,
    Ebene_03 nvarchar(260) NULL,
    Ebene_04 nvarchar(260) NULL,
    Ebene_05 nvarchar(260) NULL,
    SEFileVersionCreated int NULL,
    SEFileVersionSaved int NULL,
    FOPStatus int NULL,
    Titel nvarchar(max) NULL,
    Thema nvarchar(max) NULL,
    Autor nvarchar(max) NULL,
    Stichwort nvarchar(max) NULL,
    Kommentar nvarchar(max) NULL,
    Letzter_Autor nvarchar(max) NULL,
    Dokument_Erstellt datetime NULL,
    Letzte_Aenderung datetime NULL,
    Kategorie nvarchar(max) NULL,
    Manager nvarchar(max) NULL,
    Firma nvarchar(max) NULL,
    Nummer nvarchar(max) NULL,
    Revision nvarchar(max) NULL,
    Projekt nvarchar(max) NULL,
    Material nvarchar(max) NULL,
    DokuBez nvarchar(max) NULL,
    Drawing_Name nvarchar(max) NULL,
    Drawing_Number nvarchar(max) NULL,
    Drawing_Status nvarchar(max) NULL,
    Benutzer_Feld_01 nvarchar(max) NULL,
    Benutzer_Feld_02 nvarchar(max) NULL,
    Benutzer_Feld_03 nvarchar(max) NULL,
    Benutzer_Feld_04 nvarchar(max) NULL,
    Benutzer_Feld_05 nvarchar(max) NULL,
    Benutzer_Feld_06 nvarchar(max) NULL,
    Benutzer_Feld_07 nvarchar(max) NULL,
    prjA nvarchar(max) NULL,
    prjB nvarchar(max) NULL,
    prjC nvarchar(max) NULL,
    prjD nvarchar(max) NULL,
    prjE nvarchar(max) NULL,
    prjF nvarchar(max) NULL,
    prjG nvarchar(max) NULL,
    prjAHW nvarchar(max) NULL,
    prjBHW nvarchar(max) NULL,
    prjCHW nvarchar(max) NULL,
    prjDHW nvarchar(max) NULL,
    prjEHW nvarchar(max) NULL,
    prjFHW nvarchar(max) NULL,
    prjGHW nvarchar(max) NULL,
    Unterbaugruppe nvarchar(max) NULL,
    Unterunterbaugruppe nvarchar(max) NULL,
    Untereinzelteil nvarchar(max) NULL,
    Unteruntereinzelteil nvarchar(max) NULL,
    Materialausprägung nvarchar(max) NULL,
    RevBez nvarchar(max) NULL,
    RevDatum nvarchar(max) NULL,
    RevText nvarchar(max) NULL,
    Erstelldatum_von nvarchar(max) NULL,
    Erstellungsdatum nvarchar(max) NULL,
    Gewicht float NULL,
    Status int NULL
)
GO

CREATE TABLE BenutzDef (
    DokId uniqueidentifier NOT NULL,
    Name nvarchar(255) NOT NULL,
    Type int NULL,
    SWert nvarchar(max) NULL,
    IWert int NULL,
    FWert float NULL,
    BWert bit NULL,
    DWert datetime NULL,
    PRIMARY KEY (DokId, Name),
    FOREIGN KEY (DokId) REFERENCES Doks (Devguid) ON DELETE CASCADE
)
GO

CREATE TABLE PartLinks (
    Devguid uniqueidentifier NOT NULL,
    LinkDateiname nvarchar(260) NULL,
    LinkPathAndName nvarchar(400) NOT NULL,
    ChkSumAll nvarchar(64) NULL,
    Anzahl int NULL,
    LinkTyp int NULL,
    PRIMARY KEY (Devguid, LinkPathAndName),
    FOREIGN KEY (Devguid) REFERENCES Doks (Devguid) ON DELETE CASCADE
)
GO

CREATE TABLE VerbAssembPart (
    Devguid uniqueidentifier NOT NULL,
    LinkDateiname nvarchar(260) NULL,
    LinkPathAndName nvarchar(400) NOT NULL,
    ChkSumAll nvarchar(64) NULL,
    Anzahl int NULL,
    LinkTyp int NULL,
    PRIMARY KEY (Devguid, LinkPathAndName),
    FOREIGN KEY (Devguid) REFERENCES Doks (Devguid) ON DELETE CASCADE
)
GO

CREATE TABLE VerbDraftModell (
    Devguid uniqueidentifier NOT NULL,
    LinkDateiname nvarchar(260) NULL,
    LinkPathAndName nvarchar(400) NOT NULL,
    ChkSumAll nvarchar(64) NULL,
    Anzahl int NULL,
    LinkTyp int NULL,
    PRIMARY KEY (Devguid, LinkPathAndName),
    FOREIGN KEY (Devguid) REFERENCES Doks (Devguid) ON DELETE CASCADE
)
GO

CREATE TABLE OpenDoks (
    Path_and_filename nvarchar(1000) NOT NULL,
    Scan_User_Name nvarchar(256) NOT NULL,
    Scan_Date_Time datetime NULL
)
GO

CREATE TABLE PartKat (
    Unterbaugruppe int NOT NULL,
    Unterunterbaugruppe int NOT NULL,
    Untereinzelteil int NOT NULL,
    Unteruntereinzelteil int NOT NULL,
    Materialausprägung int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    BezHauptwertA nvarchar(255) NULL,
    BezHauptwertB nvarchar(255) NULL,
    BezHauptwertC nvarchar(255) NULL,
    BezHauptwertD nvarchar(255) NULL,
    BezHauptwertE nvarchar(255) NULL,
    BezHauptwertF nvarchar(255) NULL,
    BezHauptwertG nvarchar(255) NULL
)
GO

CREATE TABLE AsmKat (
    Unterbaugruppe int NOT NULL,
    Unterunterbaugruppe int NOT NULL,
    Untereinzelteil int NOT NULL,
    Unteruntereinzelteil int NOT NULL,
    Materialausprägung int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    BezHauptwertA nvarchar(255) NULL,
    BezHauptwertB nvarchar(255) NULL,
    BezHauptwertC nvarchar(255) NULL,
    BezHauptwertD nvarchar(255) NULL,
    BezHauptwertE nvarchar(255) NULL,
    BezHauptwertF nvarchar(255) NULL,
    BezHauptwertG nvarchar(255) NULL
)
GO

CREATE TABLE DftKat (
    Unterbaugruppe int NOT NULL,
    Unterunterbaugruppe int NOT NULL,
    Untereinzelteil int NOT NULL,
    Unteruntereinzelteil int NOT NULL,
    Materialausprägung int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    BezHauptwertA nvarchar(255) NULL,
    BezHauptwertB nvarchar(255) NULL,
    BezHauptwertC nvarchar(255) NULL,
    BezHauptwertD nvarchar(255) NULL,
    BezHauptwertE nvarchar(255) NULL,
    BezHauptwertF nvarchar(255) NULL,
    BezHauptwertG nvarchar(255) NULL
)
GO

CREATE TABLE Config (
    UserName nvarchar(256) NULL,
    Item nvarchar(100) NOT NULL,
    Wert nvarchar(max) NULL
)
GO

CREATE TABLE DBStatus (
    DBRevision datetime NULL
)
GO

CREATE TABLE Eigenschaften (
    Tabelle nvarchar(50) NOT NULL,
    Ja_Nein bit NOT NULL,
    ID_Nr nvarchar(50) NULL,
    Bezeichnung nvarchar(255) NOT NULL
)
GO

INSERT INTO DBStatus (DBRevision) VALUES (NULL)
GO

CREATE ROLE DLM_SldEdgeUsers
GO

CREATE ROLE DLM_SldEdgePruefer
GO

CREATE ROLE DLM_SldEdgeViewers
GO
