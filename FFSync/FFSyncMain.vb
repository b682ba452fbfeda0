' Brings the document table in the database in line with the files under one watch folder: rows
' whose file has vanished are deleted, new files are inserted, and files written since their last
' scan are deleted and inserted again. Main fixes the order of work. It loads the configuration
' and runs removeFromDB over the whole table. It then checks the folder against the ';'-separated
' BasePath list, collects candidates recursively and passes them to addFilesToDb, which sends each
' file through addFileToDB to AddSldEdgeDoks or AddDok. Module-level state ties these calls
' together: the counters decide the exit code and the revision stamp, errorList gathers messages,
' and CustomProperties and oPropSets carry the open property sets of the current document into
' GetProp. The nested unc class translates between drive-letter and share paths so a path matches
' a BasePath entry in either form.
Option Explicit On

Imports FastFinderCommons
Imports FastFinderCommons.DLM
Imports FastFinderCommons.Configuration
Imports SolidEdgeFileProperties
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.SqlClient
Imports Sm = System.Math


Module FFSyncMain
    ''' <summary>
    ''' Created in Main before any other method runs; every query, parameter and insert of the
    ''' module goes through this one instance.
    ''' </summary>
    Private theDLM As DLM
    Private config As ConfigClass
    Private trans As TranslationClass
    ''' <summary>
    ''' The counters are raised by DeleteDokFromDB and addFileToDB and read only in Main. A stale
    ''' file that is re-added counts once here and once in UpdateCount, because its old row is
    ''' removed through DeleteDokFromDB.
    ''' </summary>
    Private DeleteCount As Long = 0
    Private AddCount As Long = 0
    Private UpdateCount As Long = 0
    ''' <summary>
    ''' Per-file messages from every stage; the file name is empty for failures not tied to one
    ''' file.
    ''' </summary>
    Private errorList As List(Of FileError)
    Private dbg As Boolean = False


    Public Function Main() As Integer
        Dim watchfolder As String = ""
        Dim result As Integer = 0
        ' The word 'debug' in any letter case switches on the log file; every other argument is
        ' taken as the watch folder, so with several the last one wins.
        For Each s As String In My.Application.CommandLineArgs
            If s.ToLower.Equals("debug") Then
                dbg = True
                ' File.Create overwrites the previous log, and AutoFlush pushes each line to the
                ' file as it is written.
                Dim fs As Stream = IO.File.Create(Application.LocalUserAppDataPath & "\FFSyncLog.txt")
                Trace.Listeners.Add(New TextWriterTraceListener(fs))
                Trace.AutoFlush = True
            Else
                watchfolder = s
            End If
        Next
        ' Debug.WriteLine calls are compiled only when DEBUG is defined; they share the listener
        ' collection with Trace, so in such builds they reach the log file added above.
        Debug.WriteLine(Now & ": Start FFSync at " & CStr(Now))
        Try
            theDLM = New DLM
            theDLM.ServerName = FastFinderCommons.Configuration.GetServernameFromRegistry
            config = New ConfigClass
            config.Load(theDLM.LoginName)
            trans = config.trans

            ' Without a folder argument the first configured watch folder is scanned.
            If watchfolder.Length = 0 Then watchfolder = config.firstWatchFolder

            errorList = New List(Of FileError)
            ' Cleanup of vanished files covers the whole table and runs before the watch-folder
            ' check, so it happens even when the folder is not watched.
            removeFromDB()

            ' The folder must lie under one of the BasePath entries; otherwise nothing is scanned
            ' and only an error entry is recorded.
            If isWatched(watchfolder, config.AsString(ConfigItem.BasePath, Nothing)) Then
                Dim selectedFiles As List(Of String)
                ' An exception while listing any folder, such as a directory without access,
                ' propagates to the Catch below, so no file of this run is added; deletions
                ' already done stay.
                selectedFiles = addFolderFilesToSelectionList(watchfolder, True)
                If selectedFiles.Count > 0 Then addFilesToDb(selectedFiles)
            Else
                errorList.Add(New FileError("", "kein überwachtes Verzeichnis angegeben"))
            End If
        Catch ex As Exception
            Debug.WriteLine(Now & ": " & ex.Message)
        End Try

        theDLM.SQLExecute("", 6, "DLM_SE", Nothing)
        Try
            ' Any change stamps the database revision with the current time and yields exit code
            ' 0; a run that changed nothing returns 1, with or without errors.
            If DeleteCount + AddCount + UpdateCount > 0 Then
                theDLM.DBRevision = Now
                If DeleteCount > 0 Then Debug.WriteLine(Now & ": " & DeleteCount.ToString & " nicht mehr vorhandene Dateien gelöscht.")
                If UpdateCount > 0 Then Debug.WriteLine(Now & ": " & UpdateCount.ToString & " geänderte Dateien in DB aktualisiert.")
                If AddCount > 0 Then Debug.WriteLine(Now & ": " & AddCount.ToString & " neue Dateien zur DB hinzugefügt.")
                result = 0
            Else
                ' Error entries are written only here, so they reach the log only in debug runs
                ' that changed no row.
                If (dbg) Then
                    For Each fe As FileError In errorList
                        Debug.WriteLine(Now & ": " & fe.Filename & ": " & fe.Message)
                    Next
                End If
                result = 1
            End If

        Catch ex As Exception
        End Try

        Debug.WriteLine(Now & ": Stop FFSync at " & CStr(Now))

        Return result
    End Function

    ''' <summary>
    ''' Pairs a file name, empty when the failure concerns no single file, with its message.
    ''' </summary>
    Private Structure FileError
        ReadOnly Filename As String
        ReadOnly Message As String

        Sub New(Filename As String, Message As String)
            Me.Filename = Filename
            Me.Message = Message
        End Sub
    End Structure


    ''' <summary>
    ''' Löscht alle nicht mehr vorhandenen Dateien aus der Datenbank
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub removeFromDB()
        ' Paths are gathered while the reader is open and deleted only after dr.Close. A file
        ' counts as vanished whenever File.Exists is False, which also holds when the path is
        ' unreachable or access is denied.
        Dim missingFiles As New List(Of String)
        Dim mySql As String
        Dim dr As SqlDataReader
        Try
            mySql = "SELECT " & DFN(DFNint.Path_and_filename) & " FROM " & tsDoks.Name
            dr = theDLM.SQLExecute(mySql, 3, "DLM_SE", Nothing)
            Try
                Do While dr.Read
                    ' Null paths are skipped. Member rows ('file.asm!member') name no real file
                    ' and are removed by DeleteDokFromDB together with their base file.
                    If dr.Item(0) Is DBNull.Value Then Continue Do
                    If CStr(dr.Item(0)).Contains("!") Then Continue Do 'assembly member - see AddSldEdgeDoks
                    If Not System.IO.File.Exists(CStr(dr.Item(0))) Then
                        missingFiles.Add(CStr(dr.Item(0)))
                    End If
                Loop
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
            ' A failing query or read is recorded once; the paths gathered before the failure are
            ' still deleted below.
            errorList.Add(New FileError("", ex.Message))
        End Try
        For Each f As String In missingFiles
            Dim res As String = DeleteDokFromDB(f)
            ' A path stored twice is removed by its first call; the second finds no row and
            ' records the 'not in the database' message.
            If res.Length > 0 Then errorList.Add(New FileError(f, res))
            Application.DoEvents()
        Next
        missingFiles.Clear()
    End Sub


    ''' <summary>
    ''' Found all Files in the given folder and adds them to a list
    ''' </summary>
    ''' <param name="Path">The folder to search</param>
    ''' <param name="IncludeSubFolders">True: The search includes also al subfolders of the given path</param>
    ''' <returns>List of filenames</returns>
    ''' <remarks>since 5.000.800 09.07.2011: called recusively to find all files in subfolders also</remarks>
    Private Function addFolderFilesToSelectionList(Path As String, IncludeSubFolders As Boolean) As List(Of String)
        ' Depth-first: the matching files of Path come first, then those of each subfolder.
        ' Entries are built as Path & '\' & name, so they keep the folder in the form it was
        ' passed in.
        Dim selectedFiles As New List(Of String)
        Dim di As New IO.DirectoryInfo(Path)
        For Each fi As System.IO.FileInfo In di.GetFiles()
            ' The filter sees only the bare file name here, so its '~' test catches temporary
            ' files in every folder.
            If IsFileToAdd(fi.Name) Then selectedFiles.Add(Path & "\" & fi.Name)
        Next
        Application.DoEvents()
        If IncludeSubFolders Then
            For Each subpath As String In Directory.GetDirectories(Path)
                selectedFiles.AddRange(addFolderFilesToSelectionList(subpath, IncludeSubFolders))
            Next
        End If

        Return selectedFiles
    End Function


    ''' <summary>
    ''' Fügt alle Dateien des selektierten Pfades in die Datenbank ein, falls sie noch nicht vorhanden sind. 
    ''' </summary>
    Private Sub addFilesToDb(selectedFiles As List(Of String))
        ' One RevisionManager instance serves the whole batch and is passed down to AddSldEdgeDoks
        ' and InsertLinksInDB; it is quit only after the last file.
        Dim oRevManager As RevisionManager.Application
        Try
            oRevManager = New RevisionManager.Application
        Catch ex As Exception
            errorList.Add(New FileError("", ex.Message))
            ' Without RevisionManager no file is added at all, not even those that would go
            ' through AddDok.
            Exit Sub
        End Try


        Try
            For Each f As String In selectedFiles
                Dim res As String = addFileToDB(f, oRevManager)

                If res.Length > 0 Then errorList.Add(New FileError(f, res))

                Application.DoEvents()
            Next
        Finally
            Try
                ' The forced collection and finalizer wait release the runtime wrappers of the COM
                ' objects created during the batch right away; errors during shutdown are ignored.
                oRevManager.Quit()
                oRevManager = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Catch ex As Exception
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Returns "" on success or when nothing is to be done, otherwise the message for errorList.
    ''' The counters rise before the insert is tried, so a file whose insert then fails is still
    ''' counted.
    ''' </summary>
    Private Function addFileToDB(PathAndName As String, oRevManager As RevisionManager.Application) As String
        Try
            Dim exists As Boolean
            Dim uptodate As Boolean
            ' Stored and up to date returns at once; stored but written since its last scan is
            ' deleted and re-added; not stored is added.
            exists = exitstsInDB(PathAndName, uptodate)
            If exists Then
                If uptodate Then
                    Return ""
                Else
                    Dim deleteResult = DeleteDokFromDB(PathAndName)
                    ' If the old rows cannot be deleted, the file is not inserted again, so it
                    ' never gets a second row.
                    If deleteResult.Length > 0 Then Return deleteResult
                    UpdateCount += 1
                End If
            Else
                AddCount += 1
            End If

            ' The five extensions of IsSolidEdgeFile take the property-reading path; any other
            ' file passing the configured lists gets a row of defaults from AddDok.
            If IsSolidEdgeFile(PathAndName) Then
                Return AddSldEdgeDoks(PathAndName, oRevManager)
            End If

            If IsFileToAdd(PathAndName) Then
                Return AddDok(PathAndName)
            End If

        Catch ex As Exception
            Return (String.Format(trans.late(607, "Unerwarteter Ausnahmefehler: {0}"), ex.Message))
        End Try
        Return ""
    End Function

    Private Function IsSolidEdgeFile([Filename] As String) As Boolean
        ' The extension test ignores letter case, so 'X.PAR' counts; names starting with '~' are
        ' refused, judged on the file name part only.
        Dim ext As String = IO.Path.GetExtension(Filename).ToLower
        Select Case ext
            Case ".par", ".psm", ".pwd", ".asm", ".dft"
                Return Not IO.Path.GetFileName(Filename).StartsWith("~")
            Case Else
                Return False
        End Select
    End Function

    Private Function IsFileToAdd([Filename] As String) As Boolean

        ' Called with a bare name during the scan and with the full path from addFileToDB; the '~'
        ' test looks at the start of whichever string arrives.
        If Filename.StartsWith("~") Then Return False
        Dim extension As String = IO.Path.GetExtension(Filename).ToLower
        ' A name without extension, such as 'README', is never added.
        If extension.Length = 0 Then Return False
        ' Drops the dot: 'Plan.PDF' gives 'pdf', which is then compared with the configured lists.
        extension = extension.Substring(1)
        Select Case extension
            ' 'cfg' is refused even when a configured list names it, because this case is tested
            ' before the lists.
            Case "cfg"
                Return False
            ' These five are accepted regardless of the configured lists and flags.
            Case "par", "psm", "pwd", "asm", "dft"
                Return True
            Case Else
                ' And binds tighter than Or, so each list counts only when its own flag is set.
                ' The extension must equal one entry of the configured list.
                Return config.AsBoolean(ConfigItem.filetypes_is_aton, Nothing) And isListed(config.AsString(ConfigItem.filetypes_aton, Nothing), extension) _
                Or config.AsBoolean(ConfigItem.filetypes_is_pdf, Nothing) And isListed(config.AsString(ConfigItem.filetypes_pdf, Nothing), extension) _
                Or config.AsBoolean(ConfigItem.filetypes_is_other, Nothing) And isListed(config.AsString(ConfigItem.filetypes_other, Nothing), extension)
        End Select

    End Function

    ''' <summary>
    ''' True when extension (without dot) is one of the ";"-separated entries of list, each with or
    ''' without its leading dot.
    ''' </summary>
    Private Function isListed(list As String, extension As String) As Boolean
        ' Example: list 'DOC; .Pdf ;txt' with extension 'pdf' splits into 'doc', ' .pdf ', 'txt';
        ' the second trims to 'pdf' and matches.
        For Each entry As String In list.ToLower.Split(";"c)
            If entry.Trim.TrimStart("."c) = extension Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Writes one tsDoks row per entry, then its custom-property rows and, for the main file, its
    ''' link rows. An exception ends the method with its message; rows already inserted for earlier
    ''' entries stay.
    ''' </summary>
    Private Function AddSldEdgeDoks(BaseFileName As String, oRevManager As RevisionManager.Application) As String

        Try
            ' Both fields are shared with GetProp and start empty for each file, so nothing read
            ' from the previous document is reused.
            CustomProperties = Nothing
            oPropSets = Nothing
            Dim coll As New List(Of String)

            coll.Add(BaseFileName)

            Dim IsFileFamilyOfAssembly As Boolean

            ' Only an assembly can be a family: each member name becomes an extra entry such as
            ' 'C:\p\frame.asm!short', inserted as a row of its own.
            If BaseFileName.ToLower.EndsWith(".asm") Then
                oPropSets = New SolidEdgeFileProperties.PropertySets
                oPropSets.IsFileFamilyOfAssembly(BaseFileName, IsFileFamilyOfAssembly)
                Dim membercount As Integer
                Dim memberNames As Array = Nothing
                If IsFileFamilyOfAssembly Then
                    oPropSets.GetFamilyOfAssemblyMemberNames(BaseFileName, membercount, memberNames)
                    For Each member As String In memberNames
                        coll.Add(BaseFileName & "!" & member)
                    Next
                End If
            End If


            For Each FileName As String In coll

                ' Cleared per entry so the first GetProp call opens the property sets under this
                ' entry's name.
                oPropSets = Nothing
                ' The custom-property and link rows written below carry this Guid as their
                ' reference.
                Dim devGuid As Guid = Guid.NewGuid
                theDLM.SQLParam(tsDoks, DFN(DFNint.Devguid), devGuid)
                theDLM.SQLParam(tsDoks, DFN(DFNint.Scan_Date_Time), Now)
                theDLM.SQLParam(tsDoks, DFN(DFNint.Scan_User_Name), theDLM.UserName)
                theDLM.SQLParam(tsDoks, DFN(DFNint.FileName), IO.Path.GetFileName(FileName))
                ' The type comes from the base file, so member rows share '.asm'.
                theDLM.SQLParam(tsDoks, DFN(DFNint.FileType), IO.Path.GetExtension(BaseFileName).ToLower)
                theDLM.SQLParam(tsDoks, DFN(DFNint.Path_and_filename), FileName)
                theDLM.SQLParam(tsDoks, DFN(DFNint.ChkSumAll), Checksum(FileName))
                Dim Ebenen() As String = getEbenenUnderWatchFolder(FileName, config.AsString(ConfigItem.BasePath, Nothing))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_01), Ebenen(0))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_02), Ebenen(1))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_03), Ebenen(2))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_04), Ebenen(3))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_05), Ebenen(4))
                Dim version As Integer
                ' version is filled by each call and read right after it; the same variable is
                ' reused for the saved version and then for the FOP status.
                oRevManager.GetCreatedSEFileVersion(FileName, version)
                theDLM.SQLParam(tsDoks, DFN(DFNint.SEFileVersionCreated), version)
                oRevManager.GetSavedSEFileVersion(FileName, version)
                theDLM.SQLParam(tsDoks, DFN(DFNint.SEFileVersionSaved), version)
                Dim fopStatus As RevisionManager.DocFOPStatus = CType(0, RevisionManager.DocFOPStatus)
                ' RemoveMemberName leaves a plain path unchanged, so this is True for ordinary
                ' files and the family's base file, and False for member entries, which keep FOP
                ' status 0 and get no link rows.
                Dim isMainfileOrNoAsm As Boolean = RemoveMemberName(FileName).Equals(FileName)
                If isMainfileOrNoAsm Then
                    Dim oDocument As RevisionManager.Document = oRevManager.Open(FileName)
                    ' The status is taken from the value written back into version, not from the
                    ' call's return value.
                    Dim res = oDocument.IsDocumentFOP(version)
                    fopStatus = CType(version, RevisionManager.DocFOPStatus)
                End If
                theDLM.SQLParam(tsDoks, DFN(DFNint.FOPStatus), fopStatus)

                ' Besides returning values, GetProp builds CustomProperties when a field reads the
                ' Custom set; the block after the insert depends on that.
                For Each MyField As FieldSpec In tsDoks.Fields
                    If TypeOf (MyField) Is AdditionalField Then
                        'Do nothing
                    ElseIf TypeOf (MyField) Is SEPropertyField Then
                        Dim SePropField As SEPropertyField = CType(MyField, SEPropertyField)
                        Dim meinValue = GetProp(FileName, SePropField)
                        theDLM.SQLParam(tsDoks, SePropField.Name, meinValue)
                    Else

                    End If
                Next
                oPropSets.Close()
                Dim insert As String = theDLM.CreateInsertCommandText(tsDoks)
                theDLM.SQLExecute(insert, 1, "DLM_SE", Nothing)

                ' Reads as (CustomProperties Is Nothing) = False. The dictionary exists only if
                ' some field read the Custom set and holds just the properties no mapped field
                ' consumed.
                If CustomProperties Is Nothing = False Then
                    For Each prop As KeyValuePair(Of String, SEFileProperty) In CustomProperties
                        'Benutzerdefinierte Eigenschaften
                        'Return DokId, (String) Name, (String) Type, (String) Value() {int, string,int, bool, date, double}
                        'Value() {Value_String, Value_Integer,Value_Text,Value_Date,Value_Double}
                        theDLM.SQLParam(tsBenutzDef, "DokId", devGuid)
                        theDLM.SQLParam(tsBenutzDef, "Name", prop.Key)
                        ' The value column whose cBenType equals the property's ID gets the value;
                        ' every other value column gets DBNull.
                        For i = 0 To DLM.cBenType.Length - 1
                            If cBenType(i) = prop.Value.ID Then
                                theDLM.SQLParam(tsBenutzDef, cBenWert(i), prop.Value.Value)
                            Else
                                theDLM.SQLParam(tsBenutzDef, cBenWert(i), DBNull.Value)

                            End If
                        Next
                        theDLM.SQLParam(tsBenutzDef, "Type", prop.Value.ID)
                        insert = theDLM.CreateInsertCommandText(tsBenutzDef)
                        theDLM.SQLExecute(insert, 1, "DLM_SE", Nothing)
                    Next
                End If

                If isMainfileOrNoAsm Then
                    ' The link table follows the base file's extension: .asm and .pwd go to
                    ' tsVerbAssembPart, .dft to tsVerbDraftModell, any other to tsPartLinks.
                    Select Case System.IO.Path.GetExtension(BaseFileName).ToLower
                        Case ".asm", ".pwd"
                            InsertLinksInDB(tsVerbAssembPart, FileName, devGuid, oRevManager)
                        Case ".dft"
                            InsertLinksInDB(tsVerbDraftModell, FileName, devGuid, oRevManager)
                        Case Else
                            InsertLinksInDB(tsPartLinks, FileName, devGuid, oRevManager)
                    End Select
                End If

            Next
        Catch ex As Exception
            Return (ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' One custom property collected by GetProp; ID holds the cBenType entry matching the value's
    ''' runtime type.
    ''' </summary>
    Public Structure SEFileProperty
        Public Name As String
        Public Value As Object
        Public ID As Integer
    End Structure

    ''' <summary>
    ''' Per-document state shared by AddSldEdgeDoks, AddDok and GetProp: custom properties not yet
    ''' consumed, and the property sets GetProp opens on demand.
    ''' </summary>
    Private CustomProperties As Dictionary(Of String, SEFileProperty) = Nothing
    Private oPropSets As SolidEdgeFileProperties.PropertySets = Nothing

    ''' <summary>
    ''' Returns one SEPropertyField value for FileName, converted to the field's SQL type, or DBNull
    ''' when the set or property is missing. Custom-set fields go through the CustomProperties
    ''' dictionary; all other sets are read directly.
    ''' </summary>
    Private Function GetProp(FileName As String, df As SEPropertyField) As Object
        ' Opened on first use per entry; AddSldEdgeDoks clears oPropSets before each entry and
        ' closes it after the field loop.
        If oPropSets Is Nothing Then
            oPropSets = New SolidEdgeFileProperties.PropertySetsClass
            Debug.WriteLine(Now & ": [AddSldEdgeDoks]" & FileName)
            oPropSets.Open(FileName, True)
        End If

        Dim pSetName As String = SEPropertySetNames(df.SEProperty.SetNameId)
        Dim pPropId As Object = df.SEProperty.ID
        Dim myValue As Object

        myValue = Nothing
        'summary
        Dim isSetInFile As Boolean = False
        ' For assemblies, MechanicalModeling fields are not read: the empty branch leaves
        ' isSetInFile False, so they come out empty.
        If pSetName.Equals(SEPropertySetNames(SEPropertySetNameIds.MechanicalModeling)) And FileName.ToLower.EndsWith(".asm") Then

        Else


            For Each pset As SolidEdgeFileProperties.Properties In oPropSets
                Dim Name As String
                Try
                    ' A set whose name cannot be read counts as unnamed and never matches.
                    Name = pset.Name
                Catch ex As Exception
                    Name = ""
                End Try
                ' Only a set that actually exists in the file is read. Otherwise isSetInFile stays
                ' False and the field gets its empty value.
                If Name.Equals(pSetName) Then
                    isSetInFile = True
                    Exit For
                End If
            Next
        End If
        If isSetInFile Then
            If pSetName.Equals(SEPropertySetNames(SEPropertySetNameIds.Custom)) Then
                ' Built once per document; later Custom fields only look up and remove entries.
                If CustomProperties Is Nothing Then
                    'Benutzerdefinierte Eigenschaften
                    'Return DokId, (String) Name, (Integer) Type, (String) Value() {(Integer) Value_String, (String) Value_Integer,(String) Value_Text,(String) Value_Date,(String) Value_Double}
                    'Value() {Value_String, Value_Integer,Value_Text,Value_Date,Value_Double}

                    'add beside process
                    '1) get dictionary of custom properties
                    'do exactly as long as there are deviating propertynames on 
                    '2) try to get value for deviating propertyname from dictionary
                    '3) try to get property with propertyname from dictionary 
                    '4) if type of property is reckognised add value to dictionary
                    '5) test if there is a deviating field for propertyname
                    '6) Isn't there one
                    '7) There is one - assignment
                    '8) add value to field
                    ' in all other cases (custom property couldn't be read or isn't reckognised type, nothing of that happens


                    '1) 
                    CustomProperties = New Dictionary(Of String, SEFileProperty)
                    Dim myProperties As SolidEdgeFileProperties.Properties = Nothing
                    myProperties = CType(oPropSets.Item(pSetName), SolidEdgeFileProperties.Properties)
                    For Each prop As SolidEdgeFileProperties.Property In myProperties
                        '...Aufruf der Schleife
                        Dim propertyvalue As SEFileProperty
                        Try
                            propertyvalue.Value = prop.Value

                            If Not (prop.Name Is Nothing) Then
                                propertyvalue.Name = prop.Name
                                propertyvalue.Value = prop.Value
                                For i = 0 To DLM.cBenType.Length - 1
                                    '4)
                                    If prop.Value.GetType Is DLM.cBenTypes(i) Then
                                        propertyvalue.ID = cBenType(i)
                                        ' A second property with the same name makes Add throw and
                                        ' is skipped by the Catch, so the first one wins; a value
                                        ' of Nothing throws at GetType and is skipped the same
                                        ' way.
                                        CustomProperties.Add(propertyvalue.Name, propertyvalue)
                                        Exit For
                                    End If
                                Next
                            End If
                        Catch ex As Exception
                        End Try

                    Next '...Ende der Schleife
                End If
                '2) 
                Dim deviatingPropertyname As String = CType(pPropId, String)
                ' Ten fields read a custom property named in configuration: Drawing_Name,
                ' Drawing_Number, Drawing_Status and Benutzer_Feld_01 to 07 map to
                ' scancustomfield_1 to 10 in that order. Example: with scancustomfield_2 set to
                ' 'PartNo', Drawing_Number gets the custom property 'PartNo'. Any other field uses
                ' its own ID as the name.
                If deviatingPropertyname.Equals(DFN(DFNint.Drawing_Name)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_1, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Drawing_Number)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_2, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Drawing_Status)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_3, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Benutzer_Feld_01)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_4, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Benutzer_Feld_02)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_5, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Benutzer_Feld_03)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_6, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Benutzer_Feld_04)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_7, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Benutzer_Feld_05)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_8, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Benutzer_Feld_06)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_9, Nothing)
                ElseIf deviatingPropertyname.Equals(DFN(DFNint.Benutzer_Feld_07)) Then
                    deviatingPropertyname = config.AsString(ConfigItem.scancustomfield_10, Nothing)
                End If
                ' A consumed property is removed so it is not written again as a separate custom
                ' row; a second field with the same lookup name then finds nothing.
                If CustomProperties.ContainsKey(deviatingPropertyname) Then
                    Dim myProperty = CustomProperties(deviatingPropertyname)
                    myValue = myProperty.Value
                    CustomProperties.Remove(deviatingPropertyname)
                End If
            Else
                Dim myProperty As SolidEdgeFileProperties.Property = Nothing
                Dim myProperties As SolidEdgeFileProperties.Properties = Nothing
                ' Other sets are looked up per field: by name when the ID is a string, otherwise
                ' through PropertyByID. A lookup that throws counts as a missing property.
                myProperties = CType(oPropSets.Item(pSetName), SolidEdgeFileProperties.Properties)
                Try
                    If TypeOf (pPropId) Is String Then
                        myProperty = myProperties(pPropId)
                    Else
                        myProperty = myProperties.PropertyByID(pPropId)
                    End If
                Catch ex As Exception
                    myProperty = Nothing
                End Try

                If IsNothing(myProperty) OrElse IsNothing(myProperty.Value) Then
                    myValue = Nothing
                Else
                    myValue = myProperty.Value
                End If
            End If
        End If

        Select Case df.SqlDBType
            ' Text fields never get null: a missing value becomes "", any other type its ToString
            ' text, e.g. 12 becomes '12'.
            Case SqlDbType.NVarChar
                If Not TypeOf (myValue) Is String Then
                    If myValue Is Nothing Then
                        myValue = ""
                    Else
                        myValue = myValue.ToString
                    End If
                End If
            Case SqlDbType.Int
                ' A value CInt cannot convert, such as 'abc', throws out of GetProp, and
                ' AddSldEdgeDoks returns the message before this entry is inserted.
                If myValue IsNot Nothing Then myValue = CInt(myValue)
            Case SqlDbType.DateTime
                If IsDate(myValue) Then
                    Dim myDate As DateTime = CDate(myValue)
                    ' Years before 1753 lie below the range of the SQL Server datetime type, so
                    ' such dates are stored as null.
                    If myDate.Year < 1753 Then
                        myValue = Nothing
                    End If
                Else
                    myValue = Nothing
                End If
            Case SqlDbType.Float
                If myValue IsNot Nothing Then myValue = CDbl(myValue)
            Case SqlDbType.Bit
                ' Bits never become null: a missing value is stored as False.
                If myValue Is Nothing Then
                    myValue = False
                Else
                    myValue = CBool(myValue)
                End If
        End Select

        If myValue Is Nothing Then myValue = DBNull.Value

        Return myValue
    End Function

    ''' <summary>
    ''' Writes one row per distinct linked document of ParentFileName into Table, all referencing
    ''' docId. Links are first gathered in a dictionary keyed by the normalized path, so repeated
    ''' links merge into one row.
    ''' </summary>
    Private Sub InsertLinksInDB(Table As TableSpec, ParentFileName As String, docId As Guid, oRevManager As RevisionManager.Application)
        Dim oDocument As RevisionManager.Document = oRevManager.Open(ParentFileName)
        Dim oLinkedDocsAuto As RevisionManager.LinkedDocuments = oDocument.LinkedDocuments
        Dim links As New Dictionary(Of String, Integer())

        Dim pStorage As String = Path.GetDirectoryName(ParentFileName)
        For Each oLinkedDocAuto As RevisionManager.Document In oLinkedDocsAuto
            Dim linkFileFullNamePath As String
            Dim fopStatus As Integer
            Dim linkName As String = oLinkedDocAuto.FullName
            Dim linkDocStatus As Integer = oLinkedDocAuto.IsDocumentFOP(fopStatus)

            ' 20.3 patch 5.500.17.02.24
            ' DB check aborted sometimes because Link (Linkname) with memberName
            ' FullName is returned by Revison Manager instead of original linkname
            ' member name must be removed and checked if to link name differs from just the file name
            ' In this case the the original filename will be checked for existens 'linkName'and not Filename.
            ' If exiting the file name part 'linkName' is valid
            ' Otehrise the full name 'linkName' will cause a unwanted FileCount Increase
            linkFileFullNamePath = RemoveMemberName(linkName)

            Dim linkFileName As String = IO.Path.GetFileName(linkFileFullNamePath)
            ' Example: parent 'C:\p\top.asm' links 'D:\old\sub.par'. If 'C:\p\sub.par' exists, the
            ' link is stored as that path; otherwise 'D:\old\sub.par' stays. Equals is
            ' case-sensitive, so a path differing only in letter case also goes through this
            ' check.
            Dim linkOriginalFileName As String = IO.Path.Combine(pStorage, linkFileName)
            If Not linkOriginalFileName.Equals(linkFileFullNamePath) Then
                'origianlfilemane differs from linkFileNewName, it is checked if of datafile exists
                If IO.File.Exists(linkOriginalFileName) Then
                    'if datafile exists, it the old linkFilename is treated
                    linkName = IO.Path.Combine(pStorage, IO.Path.GetFileName(linkName))
                End If
            End If
            'if datafile does not exist, the fullfileName is treated

            Dim countAndType As Integer() = New Integer() {0, 0}

            ' Repeated links add up: entries with 3 and 2 Occurrences give one row with Anzahl 5.
            If links.ContainsKey(linkName) Then
                countAndType = links(linkName)
                links.Remove(linkName)
                countAndType(0) += oLinkedDocAuto.Occurrences
                ' The FOP status of the first occurrence is kept; a differing later status is only
                ' logged.
                If Not countAndType(1) = fopStatus Then
                    Debug.WriteLine(Now & ": " & linkName & " different FOP - Information")
                End If
                links.Add(linkName, countAndType)
            Else
                countAndType(0) = oLinkedDocAuto.Occurrences
                countAndType(1) = fopStatus
                links.Add(linkName, countAndType)
            End If
        Next

        ' Each distinct link gets its own row with file name, full path, checksum, count and FOP
        ' status as LinkTyp.
        For Each KeyValue In links
            ' Veknpfungen in die Datenbank speichern
            Dim insert As String = theDLM.CreateInsertCommandText(Table)
            theDLM.SQLParam(Table, DFN(DFNint.Devguid), docId)
            theDLM.SQLParam(Table, "LinkDateiname", IO.Path.GetFileName(KeyValue.Key))
            theDLM.SQLParam(Table, "LinkPathAndName", KeyValue.Key)
            theDLM.SQLParam(Table, DFN(DFNint.ChkSumAll), Checksum(KeyValue.Key))
            theDLM.SQLParam(Table, "Anzahl", KeyValue.Value(0))
            theDLM.SQLParam(Table, "LinkTyp", KeyValue.Value(1))
            Try
                theDLM.SQLExecute(insert, 1, "DLM_SE", Nothing)
            Catch ex As SqlException
                ' A SqlException with Number 2627 is ignored so the remaining links are still
                ' inserted; any other leaves the method and ends AddSldEdgeDoks for this file.
                If ex.Number = 2627 Then
                Else
                    Throw ex
                End If
            End Try
        Next
    End Sub


    ''' <summary>
    ''' Looks for a given path and filename in DB 
    ''' </summary>
    ''' <param name="strFilename">the path and filename to search for</param>
    ''' <returns>Returns True if found</returns>
    ''' <remarks></remarks>
    Private Function exitstsInDB(strFilename As String, ByRef IsUpToDate As Boolean) As Boolean
        ' True when a row holds strFilename; IsUpToDate then compares that row's scan time with
        ' the file's last write time.
        Dim LastScanDate As Date
        Dim LastModifiedDOKID As Guid
        ' Single quotes are doubled to keep the literal intact, e.g. "it's.par" becomes
        ' "it''s.par".
        Dim mySql As String = "SELECT " & DFN(DFNint.Scan_Date_Time) & ", " & DFN(DFNint.Devguid) & " FROM " & tsDoks.Name & " WHERE " & DFN(DFNint.Path_and_filename) & " = '" & strFilename.Replace("'", "''") & "'"
        Dim dr As SqlDataReader = theDLM.SQLExecute(mySql, 3, "DLM_SE", Nothing)
        Try
            If dr.HasRows Then
                ' With several rows for one path, the last row read decides.
                While dr.Read
                    LastScanDate = CDate(dr.Item(DFN(DFNint.Scan_Date_Time)))
                    LastModifiedDOKID = CType(dr.Item(DFN(DFNint.Devguid)), Guid)
                End While

                Dim LastWriteTime = IO.File.GetLastWriteTime(strFilename)
                ' Current when the last scan is not earlier than the last write: scanned at 10:00
                ' and written at 09:30 stays; written at 10:05 it is re-added.
                IsUpToDate = Date.Compare(LastScanDate, LastWriteTime) >= 0
                Return True
            End If
            ' Without a row IsUpToDate is not touched and keeps the caller's value.
            Return False
        Finally
            dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes a document as well as all referencing links from the DB, 
    ''' If a link still references the deleted document and is reached while deleting the document object, no deletion is performed because there is an integrity violation
    ''' </summary>
    ''' <param name="PathAndName">Filename inc. path as specified in the DB</param>
    ''' <returns>returns an error message or an empty string</returns>
    ''' <remarks></remarks>
    Private Function DeleteDokFromDB(PathAndName As String) As String
        ' The row of PathAndName goes together with the family-of-assembly member rows stored as
        ' "file.asm!member"; other files whose path merely starts with it stay. Quotes are doubled
        ' and [, % and _ are bracketed so they match literally in the LIKE pattern.
        Dim likePattern As String = PathAndName.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
        ' Example: 'C:\p\a_b.asm' becomes 'C:\p\a[_]b.asm', so the statement deletes that row and
        ' 'C:\p\a_b.asm!m1', but not 'C:\p\axb.asm'.
        Dim mySql As String = "DELETE FROM " & tsDoks.Name & " WHERE " & DFN(DFNint.Path_and_filename) & " LIKE '" & likePattern & "' OR " & DFN(DFNint.Path_and_filename) & " LIKE '" & likePattern & "!%'"
        Try
            ' A zero row count is reported as "not in the database". DeleteCount goes up once per
            ' call, not once per deleted row. An exception returns its message, so the caller
            ' does not add the file again.
            If CInt(theDLM.SQLExecute(mySql, 1, "DLM_SE", Nothing)) = 0 Then Return trans.late(677, "Dokument ist nicht in der Datenbank enthalten")
            DeleteCount += 1
        Catch ex As Exception
            Return ex.Message
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Inserts one tsDoks row without the property and revision libraries: path, checksum and
    ''' Ebenen are real, each SEPropertyField gets a default by SQL type, and no custom-property or
    ''' link rows are written.
    ''' </summary>
    Private Function AddDok(pFileName As String) As String
        Try
            CustomProperties = Nothing
            oPropSets = Nothing

            Dim coll As New List(Of String)
            coll.Add(pFileName)

            For Each FileName As String In coll

                oPropSets = Nothing

                Dim devGuid As Guid = Guid.NewGuid
                theDLM.SQLParam(tsDoks, DFN(DFNint.Devguid), devGuid)
                theDLM.SQLParam(tsDoks, DFN(DFNint.Scan_Date_Time), Now)
                theDLM.SQLParam(tsDoks, DFN(DFNint.Scan_User_Name), theDLM.UserName)
                theDLM.SQLParam(tsDoks, DFN(DFNint.FileName), IO.Path.GetFileName(FileName))
                theDLM.SQLParam(tsDoks, DFN(DFNint.FileType), IO.Path.GetExtension(pFileName).ToLower)
                theDLM.SQLParam(tsDoks, DFN(DFNint.Path_and_filename), FileName)
                theDLM.SQLParam(tsDoks, DFN(DFNint.ChkSumAll), Checksum(FileName))
                Dim Ebenen() As String = getEbenenUnderWatchFolder(FileName, config.AsString(ConfigItem.BasePath, Nothing))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_01), Ebenen(0))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_02), Ebenen(1))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_03), Ebenen(2))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_04), Ebenen(3))
                theDLM.SQLParam(tsDoks, DFN(DFNint.Ebene_05), Ebenen(4))

                ' -1 goes into the columns where AddSldEdgeDoks stores what it reads through
                ' RevisionManager.
                theDLM.SQLParam(tsDoks, DFN(DFNint.SEFileVersionCreated), -1)
                theDLM.SQLParam(tsDoks, DFN(DFNint.SEFileVersionSaved), -1)
                theDLM.SQLParam(tsDoks, DFN(DFNint.FOPStatus), -1)

                Dim AdditionalFileinfos = New FileInfo(FileName)

                For Each MyField As FieldSpec In tsDoks.Fields
                    If TypeOf (MyField) Is AdditionalField Then
                        'Do nothing
                    ElseIf TypeOf (MyField) Is SEPropertyField Then
                        Dim SePropField As SEPropertyField = CType(MyField, SEPropertyField)
                        ' Defaults: "" for text and unlisted types, the current time for dates
                        ' except creation and last write taken from the file system, 0 for
                        ' integers, True for bits, 0.0 for floats.
                        If SePropField.SqlDBType = SqlDbType.NVarChar Then
                            theDLM.SQLParam(tsDoks, SePropField.Name, "")
                        ElseIf SePropField.SqlDBType = SqlDbType.DateTime Then
                            Dim lDate As DateTime = Now
                            If SePropField.FieldID = FieldIDs.Dokument_Erstellt Then lDate = AdditionalFileinfos.CreationTime
                            If SePropField.FieldID = FieldIDs.Letzte_Aenderung Then lDate = AdditionalFileinfos.LastWriteTime
                            theDLM.SQLParam(tsDoks, SePropField.Name, lDate)
                        ElseIf SePropField.SqlDBType = SqlDbType.Int Then
                            theDLM.SQLParam(tsDoks, SePropField.Name, 0)
                        ElseIf SePropField.SqlDBType = SqlDbType.Bit Then
                            theDLM.SQLParam(tsDoks, SePropField.Name, True)
                        ElseIf SePropField.SqlDBType = SqlDbType.Float Then
                            theDLM.SQLParam(tsDoks, SePropField.Name, 0.0)
                        Else
                            theDLM.SQLParam(tsDoks, SePropField.Name, "")
                        End If
                    Else

                    End If
                Next

                Dim insert As String = theDLM.CreateInsertCommandText(tsDoks)
                theDLM.SQLExecute(insert, 1, "DLM_SE", Nothing)

            Next
        Catch ex As Exception
            Return ex.Message
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' True when PathToCheck starts with any ';'-separated entry, ignoring case. UNC entries are
    ''' compared with the UNC form of the path, others with its drive-letter form, so a mapped drive
    ''' matches either kind.
    ''' </summary>
    Private Function isWatched(PathToCheck As String, configWatchFolder As String) As Boolean
        ' An empty entry, such as one left by a trailing ';', is a prefix of every path and
        ' accepts any folder.
        Dim confSplit() As String = configWatchFolder.Split(";"c)
        Dim confUNC As String = Nothing
        Dim confLocal As String = Nothing
        For Each conf As String In confSplit
            If unc.isUNC(conf) Then
                ' Each form of the path is computed once, on the first entry needing it, since
                ' each conversion enumerates the drives.
                If confUNC Is Nothing Then confUNC = unc.toUNC(PathToCheck)
                If confUNC.ToLower.StartsWith(conf.ToLower.Trim) Then
                    Return True
                End If
            Else
                If confLocal Is Nothing Then confLocal = unc.toLocal(PathToCheck)
                If confLocal.ToLower.StartsWith(conf.ToLower.Trim) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same matching as isWatched, returning the first matching entry trimmed, or "" when none
    ''' matches.
    ''' </summary>
    Private Function getWatchFolderOf(PathToCheck As String, configWatchFolder As String) As String
        Dim confSplit() As String = configWatchFolder.Split(";"c)
        Dim confUNC As String = Nothing
        Dim confLocal As String = Nothing
        For Each conf As String In confSplit
            If unc.isUNC(conf) Then
                If confUNC Is Nothing Then confUNC = unc.toUNC(PathToCheck)
                If confUNC.ToLower.StartsWith(conf.ToLower.Trim) Then
                    Return conf.Trim
                End If
            Else
                If confLocal Is Nothing Then confLocal = unc.toLocal(PathToCheck)
                If confLocal.ToLower.StartsWith(conf.ToLower.Trim) Then
                    Return conf.Trim
                End If
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Splits the folder part of PathToCheck below the first matching entry into five levels.
    ''' </summary>
    Private Function getEbenenUnderWatchFolder(PathToCheck As String, configWatchFolder As String) As String()
        Dim confSplit() As String = configWatchFolder.Split(";"c)
        Dim confUNC As String = Nothing
        Dim confLocal As String = Nothing
        Dim relativePath As String = ""
        For Each conf As String In confSplit
            If unc.isUNC(conf) Then
                If confUNC Is Nothing Then confUNC = unc.toUNC(PathToCheck)
                If confUNC.ToLower.StartsWith(conf.ToLower.Trim) Then
                    relativePath = confUNC.Substring(conf.Trim.Length)
                    Exit For
                End If
            Else
                If confLocal Is Nothing Then confLocal = unc.toLocal(PathToCheck)
                If confLocal.ToLower.StartsWith(conf.ToLower.Trim) Then
                    relativePath = confLocal.Substring(conf.Trim.Length)
                    Exit For
                End If
            End If
        Next


        ' Example: entry 'D:\Data', file 'D:\Data\A\B\x.par': the rest '\A\B\x.par' loses its
        ' leading '\', GetDirectoryName gives 'A\B', and the result is 'A', 'B', "", "", "". A
        ' file directly in 'D:\Data' gives five empty levels.
        If relativePath.StartsWith("\") Then relativePath = relativePath.Substring(1) ' ab 1.7.2008
        relativePath = IO.Path.GetDirectoryName(relativePath)
        Dim Ebenen(4) As String
        Ebenen(0) = ""
        Ebenen(1) = ""
        Ebenen(2) = ""
        Ebenen(3) = ""
        Ebenen(4) = ""
        Dim folders() As String = relativePath.Split("\"c)
        Dim UBound As Integer = folders.Length - 1
        ' Only the first five levels are kept: 'A\B\C\D\E\F' drops 'F'.
        If UBound > 4 Then UBound = 4
        For i = 0 To UBound
            Ebenen(i) = folders(i)
        Next
        Return Ebenen
    End Function


    ''' <summary>
    ''' Converts between drive-letter and UNC paths using the drives Scripting.FileSystemObject
    ''' reports; only drives with a non-empty ShareName take part.
    ''' </summary>
    Public Class unc


        Shared Function isUNC(Filename As String) As Boolean
            Return Filename.StartsWith("\\")
        End Function
        Shared Function toUNC(Filename As String) As String

            If isUNC(Filename) Then Return Filename
            Dim fs As New Scripting.FileSystemObject

            ' Drives with a ShareName (local drives have none, or an empty one) are tried in turn.
            ' Example: share "\\srv\proj" on "Z:" turns "Z:\a\b.par" into "\\srv\proj\a\b.par". The
            ' input is returned unchanged when no drive matches.
            For Each d As Scripting.Drive In fs.Drives
                ' Example: share '\\srv\proj' on 'Z:' turns 'Z:\a\b.par' into
                ' '\\srv\proj\a\b.par'; the first matching drive wins.
                If Not String.IsNullOrEmpty(d.ShareName) AndAlso Filename.ToLower.StartsWith(d.Path.ToLower) Then
                    Dim rest = Filename.Substring(d.Path.Length)
                    If rest.StartsWith("\") Then
                        Return d.ShareName & rest
                    Else
                        Return d.ShareName & "\" & rest
                    End If
                End If
            Next
            Return Filename
        End Function

        Shared Function toLocal(Filename As String) As String
            If isUNC(Filename) Then
                Dim fs As New Scripting.FileSystemObject

                ' Reverse of toUNC: with share '\\srv\proj' on 'Z:', '\\srv\proj\a\b.par' becomes
                ' 'Z:\a\b.par'. The share prefix is compared ignoring case; without a matching
                ' drive the path comes back unchanged.
                For Each d As Scripting.Drive In fs.Drives
                    If Not String.IsNullOrEmpty(d.ShareName) AndAlso Filename.ToLower.StartsWith(d.ShareName.ToLower) Then
                        Dim rest As String = Filename.Substring(d.ShareName.Length)
                        If rest.StartsWith("\") Then
                            Return d.Path & rest
                        Else
                            Return d.Path & "\" & rest
                        End If

                    End If
                Next
                Return Filename
            Else
                Return Filename
            End If
        End Function
    End Class

End Module
