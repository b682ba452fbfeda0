Imports Microsoft.Win32

''' <summary>
''' Settings, texts and the types around them. A class with Shared members and nested types, so that
''' "Imports FastFinderCommons.Configuration" brings the nested names in without pushing them into
''' the FastFinderCommons namespace.
''' </summary>
Partial Public NotInheritable Class Configuration

    Private Sub New()
    End Sub

    ''' <summary>This library's version; the add-in compares it with its own literal.</summary>
    Public Shared Function FFCVersion() As String
        Return GetType(Configuration).Assembly.GetName.Version.ToString
    End Function

    Public Shared ReadOnly neueZeile As String = vbCrLf

    ''' <summary>FFedge's debug log (onCommand OnDebug).</summary>
    Public Shared FFEdgeLogFile As IO.Stream

    ''' <summary>
    ''' The SQL server address: the string value "SQLServer" of HKEY_CURRENT_USER\Software\FastFinder,
    ''' "" when it is not set.
    ''' </summary>
    Public Shared Function GetServernameFromRegistry() As String
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\FastFinder")
            If key Is Nothing Then Return ""
            Return CStr(key.GetValue("SQLServer", ""))
        End Using
    End Function

    ''' <summary>The group's name in the current language; the viewers' text is late(542, "Betrachter").</summary>
    Public Shared Function UserGroupDescription(ByVal g As UserGroup) As String
        Dim t As New TranslationClass
        Select Case g
            Case UserGroup.Betrachter : Return t.late(542, "Betrachter")
            Case UserGroup.Anwender : Return t.late(533, "Anwender")
            Case UserGroup.Prüfer : Return t.late(534, "Prüfer")
            Case UserGroup.Benutzerverwalter : Return t.late(535, "Administrator")
        End Select
        Return CStr(CInt(g))
    End Function

    ''' <summary>
    ''' The groups in rank order; the values run 0..3 without gaps (FFprep's group list relies on it).
    ''' One name per value, so that [Enum].GetValues sees each group once.
    ''' </summary>
    Public Enum UserGroup
        Betrachter = 0
        Anwender = 1
        Prüfer = 2
        Benutzerverwalter = 3
    End Enum

    ''' <summary>Categorisation table of a document type (two names for each).</summary>
    Public Enum KatType
        none = 0
        tAsm = 1
        Baugruppe = tAsm
        tParts = 2
        Teil = tParts
        tDraft = 3
        Zeichnung = tDraft
    End Enum

    ''' <summary>Where a document of a status may be deleted: not at all, in the folder, in the database.</summary>
    Public Enum DeletePermission
        Nein = 0
        imVerzeichnis = 1
        inDB = 2
    End Enum

    ''' <summary>How a document field is shown and stored (one entry of ColumnInfoCFG).</summary>
    Public Structure ColumnConfig
        Public DBFieldID As DLM.FieldIDs
        Public Type As SqlDbType
        Public CellStyleFormat As String
        Public SEProperty As DLM.SEProperty
        Public UserFriendlyName As String
    End Structure

    Public Class AnwenderPermissions
        Public MayKat As Boolean = True
        Public MayKatAll As Boolean
        Public UndoFreigabe As Boolean
        Public UndoFreigabeAll As Boolean
        ''' <summary>Per document status 0..5.</summary>
        Public MayDeleteStatus As DeletePermission() = New DeletePermission(5) {}
    End Class

    Public Class PrueferPermissions
        Public MayKat As Boolean = True
        Public MayUndoFreigabe As Boolean = True
        Public MayDeleteStatus As DeletePermission() = New DeletePermission(5) {}
    End Class

    Public Class ViewerPermissions
        ''' <summary>Per document status 0..5.</summary>
        Public MayViewStatus As Boolean() = {True, True, True, True, True, True}
    End Class

    ''' <summary>
    ''' The settings. Names that the programs use for one and the same setting share one value, so
    ''' they reach one stored entry. 0 is no item.
    ''' </summary>
    Public Enum ConfigItem
        ' user and group
        UserGroup = 1
        cfg_UserGroup = UserGroup
        Userrights = UserGroup
        DB_SE = UserGroup
        AnwenderPermissions = 2
        AnwenderRights = AnwenderPermissions
        cfg_AnwenderPermissions = AnwenderPermissions
        PrueferPermissions = 3
        PrueferRights = PrueferPermissions
        cfg_PrueferPermissions = PrueferPermissions
        ViewerPermissions = 4
        UserEMail = 5
        UserAlias = 6
        UserPassword = 7
        Language = 8
        UserLanguage = Language
        ColumnInfoCFG = 9
        BenutzerName = 10
        aktAutor = 11

        ' folders and licence
        ParallelDirs = 20
        BasePath = ParallelDirs
        ecWorkFolder = ParallelDirs
        PathAndNamesToWatch = ParallelDirs
        Lizenz = 21
        Lizenzpfad = Lizenz
        ProgramData = Lizenz
        FFViewerPath = 22
        ecName = 23
        DLMName = 24

        ' user fields: names 1..10
        UserFld01 = 31
        UserFld02 = 32
        UserFld03 = 33
        UserFld04 = 34
        UserFld05 = 35
        UserFld06 = 36
        UserFld07 = 37
        UserFld08 = 38
        UserFld09 = 39
        UserFld10 = 40
        cfg_BezeichnungUserDef1 = UserFld01
        cfg_BezeichnungUserDef2 = UserFld02
        cfg_BezeichnungUserDef3 = UserFld03
        cfg_BezeichnungUserDef4 = UserFld04
        cfg_BezeichnungUserDef5 = UserFld05
        cfg_BezeichnungUserDef6 = UserFld06
        cfg_BezeichnungUserDef7 = UserFld07
        cfg_BezeichnungUserDef8 = UserFld08
        cfg_BezeichnungUserDef9 = UserFld09
        cfg_BezeichnungUserDef10 = UserFld10
        CUSTOM_PROPERTIES_FIELD_NAME_1 = UserFld01
        CUSTOM_PROPERTIES_FIELD_NAME_2 = UserFld02
        CUSTOM_PROPERTIES_FIELD_NAME_3 = UserFld03
        CUSTOM_PROPERTIES_FIELD_NAME_4 = UserFld04
        CUSTOM_PROPERTIES_FIELD_NAME_5 = UserFld05
        CUSTOM_PROPERTIES_FIELD_NAME_6 = UserFld06
        CUSTOM_PROPERTIES_FIELD_NAME_7 = UserFld07
        CUSTOM_PROPERTIES_FIELD_NAME_8 = UserFld08
        CUSTOM_PROPERTIES_FIELD_NAME_9 = UserFld09
        CUSTOM_PROPERTIES_FIELD_NAME_10 = UserFld10
        scancustomfield_1 = UserFld01
        scancustomfield_2 = UserFld02
        scancustomfield_3 = UserFld03
        scancustomfield_4 = UserFld04
        scancustomfield_5 = UserFld05
        scancustomfield_6 = UserFld06
        scancustomfield_7 = UserFld07
        scancustomfield_8 = UserFld08
        scancustomfield_9 = UserFld09
        scancustomfield_10 = UserFld10

        ' display names of the fields (tab "Bezeichnungen")
        DokuBez = 50
        ArtikelNr = 51
        Project = 52
        Theme = 53
        Title = 54
        Manager = 55
        Company = 56
        Comment = 57
        Keywords = 58
        Material = 59
        Author = 60
        DrawNumber_Name = 61
        RevisionMinor_Name = 62
        RevisionMajor_Name = 63
        Title1_Name = 64
        Title2_Name = 65
        Title3_Name = 66
        NumberOfSheets_Name = 67
        Size_Name = 68
        DefaultDirectory_Name = 69
        Project_Name = 70
        Revision_Name = 71
        SE_RevisionStandardProperty = 72
        SE_ChangeDateStandardProperty = 73
        SE_CheckDateStandardProperty = 74
        SE_ApprovalDateStandardProperty = 75
        SE_OwnerStandardProperty = 76
        SE_CreatorStandardProperty = 77
        SE_CheckerStandardProperty = 78
        SE_ApproverStandardProperty = 79
        SE_ChangerStandardProperty = 80
        SE_ProjectStandardProperty = 81
        ZielEigenschaftErstelltName = 82
        gewichtName = 83
        massstabName = 84
        materialName = 85
        CopySavedByUser = 86

        ' pick lists (String())
        Kategorien = 90
        cfg_PossibleCategories = Kategorien
        Schlüsselwörter = 91
        cfg_PossibleStichwords = Schlüsselwörter

        ' special tables and the file-name assistant
        ST1 = 100
        ST2 = 101
        ST3 = 102
        DfnOhneDazuFilter1 = ST1
        DfnOhneDazuFilter2 = ST2
        DfnOhneDazuFilter3 = ST3
        ST1Name = 103
        ST2Name = 104
        ST3Name = 105
        ST1Pfad = 106
        ST2Pfad = 107
        ST3Pfad = 108
        DfnOhneDazuText1 = ST1Pfad
        DfnOhneDazuText2 = ST2Pfad
        DfnOhneDazuText3 = ST3Pfad
        NameGenerationHelperOnForAllTypes = 109
        SucheUeberAlleErweiterungen = NameGenerationHelperOnForAllTypes
        NameGenerationHelperOnForSpecialTables = 110
        DateinamenAssiÜberAlle = NameGenerationHelperOnForSpecialTables
        UseNameGenerationHelper = 111
        cfg93 = UseNameGenerationHelper
        FilenameAutoGenerate = UseNameGenerationHelper
        DateinamenAssiLetzteMethode = 112
        DateinamenAssiLfdNrAnzahlStellen = 113
        DateinamenAssiPostFixAnzahlStellen = 114
        DateinamenAssiPrefix = 115
        DateinamenAssiPrefixAnzahlStellen = 116
        cfg59 = 117
        cfg60 = 118
        cfg61 = 119

        ' revisions
        RevBaseIndex = 130
        Default_Revision = RevBaseIndex
        RevSeparator = 131
        SERevDelim = RevSeparator
        RevisionierungEinzelteileVar = RevSeparator
        UpdateRev = 132
        askifNotWatched = UpdateRev
        UseRevAssi = 133
        Assistent_fuehren = UseRevAssi
        UseDefaultUserRevText = 134
        DokumentationAktiv = UseDefaultUserRevText
        RevBezPrefix = 135
        revBezName = RevBezPrefix
        RevBezSuffix = 136
        revBezNameZ = RevBezSuffix
        RevDatumPrefix = 137
        revDatumName = RevDatumPrefix
        RevDatumPostfix = 138
        revDatumNameZ = RevDatumPostfix
        RevNamePrefix = 139
        revVonName = RevNamePrefix
        RevNamePostfix = 140
        revVonNameZ = RevNamePostfix
        RevTextPrefix = 141
        revTextName = RevTextPrefix
        RevTextPostfix = 142
        revTextNameZ = RevTextPostfix
        RevFieldLength = 143
        revTextLen = RevFieldLength
        revBez = 144
        revDatum = 145
        revName = 146
        revVon = 147
        revText = 148
        ShowLowRevisions = 149

        ' documents and templates
        RequiredFieldRev = 160
        PflichtfelderCheckbeimSpeichern = RequiredFieldRev
        FIELD_DISPLAY_REQUIREMENT = RequiredFieldRev
        update_DRAFT_AutomaticRefresh = 161
        zeichneProjectionenAutomatisch = update_DRAFT_AutomaticRefresh
        TeileTemplate = 162
        cfg101 = TeileTemplate
        STBlechTemplate = 163
        cfg102 = STBlechTemplate
        cfg_ComboAutocompleteCap = 164

        ' FFSync's file types
        filetypes_is_aton = 170
        filetypes_aton = 171
        filetypes_is_pdf = 172
        filetypes_pdf = 173
        filetypes_is_other = 174
        filetypes_other = 175

        ' mail
        MailFromAddress = 180
        SMTPServer = 181
        SMTPUser = 182
        SMTPPass = 183
    End Enum

End Class
