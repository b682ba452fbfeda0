Imports FastFinderCommons
Imports SolidEdgeFramework

''' <summary>
''' The add-in's shared state (host application, configuration, database access) and the
''' database work of the add-in: document rows, reservations, open-file records, revisions,
''' mandatory-field and category tables.
''' </summary>
Friend Module DB

    Friend Const ProductName As String = "FFedge"
    Friend seApp As SolidEdgeFramework.Application
    Friend SEVersion As Integer
    Friend Lizenz As Licence
    Friend FirstOnConnectToEnvironment As Boolean = True

    Private _dlm As DLM
    Private _config As Configuration.ConfigClass
    Private _available As Boolean?
    Private _kat As New Dictionary(Of String, DataTable)

    ''' <summary>
    ''' Created on first use; New DLM takes the server name from the registry itself.
    ''' </summary>
    Friend ReadOnly Property GlobalDLM As DLM
        Get
            If _dlm Is Nothing Then _dlm = New DLM
            Return _dlm
        End Get
    End Property

    ''' <summary>
    ''' Loaded for the login user on first use. Without a database the defaults stay, so texts
    ''' and settings still work offline.
    ''' </summary>
    Friend ReadOnly Property Config As Configuration.ConfigClass
        Get
            If _config Is Nothing Then
                _config = New Configuration.ConfigClass
                Try
                    _config.Load(GlobalDLM.LoginName)
                Catch ex As Exception
                    Debug.WriteLine(Now & ": Config.Load: " & ex.Message)
                End Try
            End If
            Return _config
        End Get
    End Property

    Friend ReadOnly Property trans As Configuration.TranslationClass
        Get
            Return Config.trans
        End Get
    End Property

    ''' <summary>
    ''' Tests the database once and keeps the answer, because every menu refresh asks. True
    ''' (once per session) tests again while unavailable and tells the user.
    ''' </summary>
    Friend Function isDataAvailable(ByVal report As Boolean) As Boolean
        If _available Is Nothing OrElse (report AndAlso Not _available.Value) Then
            Try
                GlobalDLM.SQLExecute("SELECT COUNT(*) FROM " & DLM.tsDoks.Name, 2, "DLM_SE", Nothing)
                _available = True
            Catch ex As Exception
                _available = False
                If report Then MsgBox(trans.late(1021, "Keine Verbindung zur Datenbank.") & Configuration.neueZeile & ex.Message, MsgBoxStyle.Exclamation, ProductName)
            End Try
        End If
        Return _available.Value
    End Function

#Region "Document rows"
    ''' <summary>
    ''' Replaces the database row of the document (key: getPathAndNameInternal, so a pending
    ''' nextFileName wins) with its values as they are in memory, plus its custom properties and
    ''' links. The file need not exist yet.
    ''' </summary>
    Friend Sub SaveDocToDB(ByVal doc As FFDocument, ByVal flag As Boolean)
        Dim path As String = doc.getPathAndNameInternal
        GlobalDLM.SQLParam(DLM.tsDoks, DFN(DFNint.Path_and_filename), path)
        GlobalDLM.SQLExecute(String.Format("DELETE FROM {0} WHERE {1} = @{1}", DLM.tsDoks.Name, DFN(DFNint.Path_and_filename)), 1, "DLM_SE", Nothing)
        Dim id As Guid = InsertDok(path, doc)
        For Each c As FFDocument.CustomProperty In doc.BenDef
            GlobalDLM.SQLParam(DLM.tsBenutzDef, "DokId", id)
            GlobalDLM.SQLParam(DLM.tsBenutzDef, "Name", c.Name)
            For i = 0 To DLM.cBenType.Length - 1
                GlobalDLM.SQLParam(DLM.tsBenutzDef, DLM.cBenWert(i), If(c.Value IsNot Nothing AndAlso DLM.cBenTypes(i) Is c.Value.GetType, c.Value, DBNull.Value))
            Next
            GlobalDLM.SQLParam(DLM.tsBenutzDef, "Type", c.Type)
            GlobalDLM.SQLExecute(GlobalDLM.CreateInsertCommandText(DLM.tsBenutzDef), 1, "DLM_SE", Nothing)
        Next
        InsertLinks(doc, id)
        GlobalDLM.DBRevision = Now
    End Sub

    ''' <summary>
    ''' A reserved name gets a placeholder row, so the filename assistant sees it as used; a
    ''' name already in the database keeps its row.
    ''' </summary>
    Friend Sub SaveReservationToDB(ByVal pathAndName As String)
        GlobalDLM.SQLParam(DLM.tsDoks, DFN(DFNint.Path_and_filename), pathAndName)
        If CInt(GlobalDLM.SQLExecute(String.Format("SELECT COUNT(*) FROM {0} WHERE {1} = @{1}", DLM.tsDoks.Name, DFN(DFNint.Path_and_filename)), 2, "DLM_SE", Nothing)) > 0 Then Return
        InsertDok(pathAndName, Nothing)
    End Sub

    ''' <summary>
    ''' Inserts one tsDoks row; without a document every property column gets its empty value.
    ''' </summary>
    Private Function InsertDok(ByVal path As String, ByVal doc As FFDocument) As Guid
        Dim id As Guid = Guid.NewGuid
        Dim d As DLM = GlobalDLM
        d.SQLParam(DLM.tsDoks, DFN(DFNint.Devguid), id)
        d.SQLParam(DLM.tsDoks, DFN(DFNint.Scan_Date_Time), Now)
        d.SQLParam(DLM.tsDoks, DFN(DFNint.Scan_User_Name), d.UserName)
        d.SQLParam(DLM.tsDoks, DFN(DFNint.FileName), IO.Path.GetFileName(path))
        d.SQLParam(DLM.tsDoks, DFN(DFNint.FileType), IO.Path.GetExtension(DLM.RemoveMemberName(path)).ToLower)
        d.SQLParam(DLM.tsDoks, DFN(DFNint.Path_and_filename), path)
        d.SQLParam(DLM.tsDoks, DFN(DFNint.ChkSumAll), DLM.Checksum(path))
        Dim eb() As String = getEbenenUnderWatchFolder(path, Config.AsString(Configuration.ConfigItem.ecWorkFolder))
        Dim ebCols() As DFNint = {DFNint.Ebene_01, DFNint.Ebene_02, DFNint.Ebene_03, DFNint.Ebene_04, DFNint.Ebene_05}
        For i = 0 To 4
            d.SQLParam(DLM.tsDoks, DFN(ebCols(i)), eb(i))
        Next
        Dim created As Integer = -1
        If doc IsNot Nothing Then Integer.TryParse(doc.SEDocument.CreatedVersion.Split("."c)(0), created)
        d.SQLParam(DLM.tsDoks, DFN(DFNint.SEFileVersionCreated), created)
        d.SQLParam(DLM.tsDoks, DFN(DFNint.SEFileVersionSaved), If(doc Is Nothing, -1, SEVersion))
        d.SQLParam(DLM.tsDoks, DFN(DFNint.FOPStatus), If(doc Is Nothing, -1, 0))
        For Each f As FieldSpec In DLM.tsDoks.Fields
            If TypeOf f Is SEPropertyField Then
                Dim sf As SEPropertyField = CType(f, SEPropertyField)
                d.SQLParam(DLM.tsDoks, sf.Name, FieldValue(If(doc Is Nothing, Nothing, doc(sf.FieldID)), sf.SqlDBType))
            End If
        Next
        d.SQLExecute(d.CreateInsertCommandText(DLM.tsDoks), 1, "DLM_SE", Nothing)
        ' The columns left out of the INSERT (AdditionalField) are the add-in's own.
        For Each f As FieldSpec In DLM.tsDoks.Fields
            If doc IsNot Nothing AndAlso TypeOf f Is AdditionalField Then
                d.SQLParam(DLM.tsDoks, f.Name, FieldValue(doc(f.FieldID), f.SqlDBType))
                d.SQLParam(DLM.tsDoks, DFN(DFNint.Devguid), id)
                d.SQLExecute(String.Format("UPDATE {0} SET [{1}] = @{1} WHERE {2} = @{2}", DLM.tsDoks.Name, f.Name, DFN(DFNint.Devguid)), 1, "DLM_SE", Nothing)
            End If
        Next
        Return id
    End Function

    ''' <summary>
    ''' Unset values: text "", Bit False, everything else NULL (also dates before 1753).
    ''' </summary>
    Private Function FieldValue(ByVal p As FFDocument.SEPropType, ByVal t As SqlDbType) As Object
        Dim isSet As Boolean = p IsNot Nothing AndAlso p.isSet
        Select Case t
            Case SqlDbType.NVarChar : Return If(isSet, p.asString, "")
            Case SqlDbType.Bit : Return isSet AndAlso p.asBoolean
            Case SqlDbType.Int : If isSet Then Return p.asInteger
            Case SqlDbType.Float : If isSet Then Return p.asDouble
            Case SqlDbType.DateTime : If isSet AndAlso p.asDate.Year >= 1753 Then Return p.asDate
            Case Else : If isSet Then Return p.asString
        End Select
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' Assemblies list their occurrences, drafts their model links; repeated paths are counted
    ''' in one row, as FFSync does.
    ''' </summary>
    Private Sub InsertLinks(ByVal doc As FFDocument, ByVal id As Guid)
        Dim links As New Dictionary(Of String, Integer)
        Dim table As TableSpec
        Select Case getExtensionFromDocumentTypeConstants(doc.SEDocument.Type)
            Case ".asm"
                table = DLM.tsVerbAssembPart
                Dim asm As Object = doc.SEDocument
                For i = 1 To asm.Occurrences.Count
                    Dim n As String = asm.Occurrences.Item(i).OccurrenceFileName
                    links(n) = If(links.ContainsKey(n), links(n), 0) + 1
                Next
            Case ".dft"
                table = DLM.tsVerbDraftModell
                Dim dft As SolidEdgeDraft.DraftDocument = CType(doc.SEDocument, SolidEdgeDraft.DraftDocument)
                For i = 1 To dft.ModelLinks.Count
                    Dim n As String = dft.ModelLinks.Item(i).FileName
                    links(n) = If(links.ContainsKey(n), links(n), 0) + 1
                Next
            Case Else
                Return
        End Select
        For Each l In links
            GlobalDLM.SQLParam(table, DFN(DFNint.Devguid), id)
            GlobalDLM.SQLParam(table, "LinkDateiname", IO.Path.GetFileName(l.Key))
            GlobalDLM.SQLParam(table, "LinkPathAndName", l.Key)
            GlobalDLM.SQLParam(table, DFN(DFNint.ChkSumAll), DLM.Checksum(l.Key))
            GlobalDLM.SQLParam(table, "Anzahl", l.Value)
            GlobalDLM.SQLParam(table, "LinkTyp", 0)
            GlobalDLM.SQLExecute(GlobalDLM.CreateInsertCommandText(table), 1, "DLM_SE", Nothing)
        Next
    End Sub
#End Region

#Region "Open-file records"
    ''' <summary>
    ''' One row per file and user in tsOpenDoks: path, user, time of opening. Without a
    ''' database there are no records.
    ''' </summary>
    Friend Sub setFileIsOpened(ByVal pathAndName As String)
        If Not isDataAvailable(False) Then Return
        setFileIsClosed(pathAndName)
        GlobalDLM.SQLParam(DLM.tsOpenDoks, DFN(DFNint.Path_and_filename), pathAndName)
        GlobalDLM.SQLParam(DLM.tsOpenDoks, DFN(DFNint.Scan_User_Name), GlobalDLM.UserName)
        GlobalDLM.SQLParam(DLM.tsOpenDoks, DFN(DFNint.Scan_Date_Time), Now)
        GlobalDLM.SQLExecute(GlobalDLM.CreateInsertCommandText(DLM.tsOpenDoks), 1, "DLM_SE", Nothing)
    End Sub

    Friend Sub setFileIsClosed(ByVal pathAndName As String)
        CloseRecords(pathAndName)
    End Sub

    Friend Sub setAllFilesAreClosed()
        CloseRecords(Nothing)
    End Sub

    ''' <summary>
    ''' Removes the user's record of one file, or with Nothing all of the user's records.
    ''' </summary>
    Private Sub CloseRecords(ByVal pathAndName As String)
        If Not isDataAvailable(False) Then Return
        Dim sql As String = String.Format("DELETE FROM {0} WHERE {1} = @{1}", DLM.tsOpenDoks.Name, DFN(DFNint.Scan_User_Name))
        If pathAndName IsNot Nothing Then
            GlobalDLM.SQLParam(DLM.tsOpenDoks, DFN(DFNint.Path_and_filename), pathAndName)
            sql &= String.Format(" AND {0} = @{0}", DFN(DFNint.Path_and_filename))
        End If
        GlobalDLM.SQLParam(DLM.tsOpenDoks, DFN(DFNint.Scan_User_Name), GlobalDLM.UserName)
        GlobalDLM.SQLExecute(sql, 1, "DLM_SE", Nothing)
    End Sub
#End Region

#Region "Revisions"
    ''' <summary>
    ''' The database documents with the same Bezeichnung and extension; empty when none.
    ''' </summary>
    Friend Function findRevisions(ByVal bezeichnung As String, ByVal extension As String) As List(Of Revision)
        Dim list As New List(Of Revision)
        Dim cols() As String = {Column(FieldIDs.Bezeichnung), Column(FieldIDs.DLMRevBez), Column(FieldIDs.withPathAndName), Column(FieldIDs.Zeichnungsnummer), Column(FieldIDs.Benennung)}
        If cols(0) = "''" Then Return list
        GlobalDLM.SQLParam(DLM.tsDoks, DFN(FieldIDs.Bezeichnung), bezeichnung)
        GlobalDLM.SQLParam(DLM.tsDoks, DFN(DFNint.FileType), extension)
        Dim r As IDataReader = GlobalDLM.SQLExecute(String.Format("SELECT {0}, {1}, {2}, {3}, {4} FROM {5} WHERE {0} = @{6} AND {7} = @{7} ORDER BY {1}", cols(0), cols(1), cols(2), cols(3), cols(4), DLM.tsDoks.Name, DFN(FieldIDs.Bezeichnung), DFN(DFNint.FileType)), 3, "DLM_SE", Nothing)
        Try
            While r.Read
                list.Add(New Revision(Text(r(0)), Text(r(1)), Text(r(2)), Text(r(3)), Text(r(4))))
            End While
        Finally
            r.Close()
            GlobalDLM.SQLExecute("", 6, "DLM_SE", Nothing)
        End Try
        Return list
    End Function

    ''' <summary>
    ''' The tsDoks column of a field in brackets, or '' when the table has none.
    ''' </summary>
    Private Function Column(ByVal fid As FieldIDs) As String
        Dim n As String = DFN(fid)
        Return If(DLM.tsDoks.Fields.Any(Function(f) f.Name = n), "[" & n & "]", "''")
    End Function

    Private Function Text(ByVal o As Object) As String
        Return If(o Is DBNull.Value, "", CStr(o))
    End Function

    ''' <summary>
    ''' Row 0 of column i holds the revision code of revision i; no revisions give an empty
    ''' second dimension.
    ''' </summary>
    Friend Function getAllRevisionsFromDB(ByVal dokuBez As String, ByVal ext As String) As String(,)
        Dim list As List(Of Revision) = findRevisions(dokuBez, ext)
        Dim a(1, list.Count - 1) As String
        For i = 0 To list.Count - 1
            a(0, i) = list(i).RevBez
            a(1, i) = list(i).PathAndName
        Next
        Return a
    End Function

    Friend Class Revision
        Public Bezeichnung, RevBez, PathAndName, Zeichnungsnummer, Benennung As String
        Public Sub New(ByVal bezeichnung As String, ByVal revBez As String, ByVal pathAndName As String, ByVal zeichnungsnummer As String, ByVal benennung As String)
            Me.Bezeichnung = bezeichnung
            Me.RevBez = revBez
            Me.PathAndName = pathAndName
            Me.Zeichnungsnummer = zeichnungsnummer
            Me.Benennung = benennung
        End Sub
    End Class

    ''' <summary>
    ''' A used part or model with its known revisions; the dialog fills SelectedLink.
    ''' </summary>
    Friend Class Link
        Public PathAndName, Bezeichnung As String
        Public Revisions As List(Of Revision)
        Public Occurrence As Object
        Public SelectedLink As String = ""
        Public Sub New(ByVal pathAndName As String, ByVal bezeichnung As String, ByVal revisions As List(Of Revision), ByVal occurrence As Object)
            Me.PathAndName = pathAndName
            Me.Bezeichnung = bezeichnung
            Me.Revisions = revisions
            Me.Occurrence = occurrence
        End Sub
    End Class
#End Region

#Region "Tables"
    ''' <summary>
    ''' The rows of a property table such as "Pflichtfeld.par" (Ja_Nein, ID_Nr, Bezeichnung);
    ''' an empty table when it has none.
    ''' </summary>
    Friend Function fuellenEigenschaftsTabelle(ByVal name As String) As DataTable
        GlobalDLM.SQLParam(DLM.tsEigenschaften, "Tabelle", name)
        Return ReadTable("SELECT Ja_Nein, ID_Nr, Bezeichnung FROM " & DLM.tsEigenschaften.Name & " WHERE Tabelle = @Tabelle")
    End Function

    Private Function ReadTable(ByVal sql As String) As DataTable
        Dim t As New DataTable
        Dim r As IDataReader = GlobalDLM.SQLExecute(sql, 3, "DLM_SE", Nothing)
        Try
            t.Load(r)
        Finally
            r.Close()
            GlobalDLM.SQLExecute("", 6, "DLM_SE", Nothing)
        End Try
        Return t
    End Function

    ''' <summary>
    ''' The category tables are read once per session.
    ''' </summary>
    Private Function KatTable(ByVal table As TableSpec) As DataTable
        If Not _kat.ContainsKey(table.Name) Then _kat(table.Name) = ReadTable("SELECT * FROM " & table.Name)
        Return _kat(table.Name)
    End Function

    Friend ReadOnly Property KatAssemb As DataTable
        Get
            Return KatTable(DLM.tsAsmKat)
        End Get
    End Property

    Friend ReadOnly Property KatPart As DataTable
        Get
            Return KatTable(DLM.tsPartKat)
        End Get
    End Property

    Friend ReadOnly Property KatDraft As DataTable
        Get
            Return KatTable(DLM.tsDftKat)
        End Get
    End Property
#End Region

#Region "Document types"
    Friend Function getExtensionFromDocumentTypeConstants(ByVal type As DocumentTypeConstants) As String
        Select Case type
            Case DocumentTypeConstants.igPartDocument, DocumentTypeConstants.igSyncPartDocument : Return ".par"
            Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument : Return ".psm"
            Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument, DocumentTypeConstants.igWeldmentAssemblyDocument : Return ".asm"
            Case DocumentTypeConstants.igDraftDocument : Return ".dft"
            Case DocumentTypeConstants.igWeldmentDocument : Return ".pwd"
        End Select
        Return ""
    End Function

    Friend Function getKatTypeFromDocumentTypeConstants(ByVal type As DocumentTypeConstants) As Configuration.KatType
        Select Case getExtensionFromDocumentTypeConstants(type)
            Case ".asm" : Return Configuration.KatType.tAsm
            Case ".par", ".psm", ".pwd" : Return Configuration.KatType.tParts
            Case ".dft" : Return Configuration.KatType.tDraft
        End Select
        Return Configuration.KatType.none
    End Function

    Friend Function isMechanicalModelingTypeFromDocumentTypeConstants(ByVal type As DocumentTypeConstants) As Boolean
        Select Case getExtensionFromDocumentTypeConstants(type)
            Case ".par", ".psm", ".pwd" : Return True
        End Select
        Return False
    End Function
#End Region

#Region "Watch folders"
    ''' <summary>
    ''' The entry of the ";"-list whose folder holds the path (case-insensitive prefix), or "".
    ''' </summary>
    Friend Function getWatchedPathAndName(ByVal pathAndName As String, ByVal configuredList As String) As String
        For Each conf As String In configuredList.Split(";"c)
            If conf.Trim.Length > 0 AndAlso pathAndName.ToLower.StartsWith(conf.Trim.ToLower) Then Return conf.Trim
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The first five folder levels below the watch folder, "" where absent: watch folder
    ''' "\\srv\cad" and "\\srv\cad\A\B\x.par" give {"A","B","","",""}.
    ''' </summary>
    Friend Function getEbenenUnderWatchFolder(ByVal pathAndName As String, ByVal configuredList As String) As String()
        Dim eb() As String = {"", "", "", "", ""}
        Dim w As String = getWatchedPathAndName(pathAndName, configuredList)
        If w.Length = 0 Then Return eb
        Dim parts() As String = pathAndName.Substring(w.Length).Split("\"c, "/"c).Where(Function(s) s.Length > 0).ToArray
        For i = 0 To Math.Min(parts.Length - 2, 4)
            eb(i) = parts(i)
        Next
        Return eb
    End Function
#End Region

End Module
