Imports System.Xml.Serialization

Partial Public NotInheritable Class Configuration

    ''' <summary>
    ''' The settings, kept per user in the table tsConfig (UserName, Item, Wert) and edited in memory
    ''' until Save. User names: "*" in the table is the general value (user Nothing), "" the group
    ''' default, any other name that user's own value. A name falls back to the group default, then the
    ''' general value, then DefaultValue. After Load(login), Nothing means that user's view.
    ''' Values are held as text and converted on every read, so a reader always gets its own copy.
    ''' </summary>
    Public Class ConfigClass

        ''' <summary>
        ''' ValueChanged carries only the item. ValueChangedEx also passes the user argument exactly
        ''' as given (Nothing for the current view) and the new value (Nothing after Unset). Neither
        ''' event is raised while disable calls outnumber enable calls.
        ''' </summary>
        Public Event ValueChanged(ByVal Sender As ConfigClass, ByVal which As ConfigItem)
        Public Event ValueChangedEx(ByVal Sender As ConfigClass, ByVal which As ConfigItem, ByVal UserName As String, ByVal NewValue As Object)

        ''' <summary>
        ''' Marks the general value both in keys and in the table's UserName column. A NULL UserName
        ''' read from the table is treated the same way.
        ''' </summary>
        Private Const GeneralUser As String = "*"
        ''' <summary>
        ''' Key is user, tab, item number; for example, user "u1" and item 7 give "u1" &amp; vbTab
        ''' &amp; "7". Keys compare case-insensitively, so user names that differ only in case share
        ''' one entry.
        ''' </summary>
        Private ReadOnly Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Keys set or removed since Load. Save rewrites exactly these keys and no others.
        ''' </summary>
        Private ReadOnly Changed As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Nothing after Load() without a login. Reads and writes that give no user then use the
        ''' general value.
        ''' </summary>
        Private Login As String
        ''' <summary>
        ''' Nesting count of disableConfigChangedEvent calls not yet matched by an enable call.
        ''' </summary>
        Private EventsOff As Integer
        ''' <summary>
        ''' Cache for DocColumn. It is reset by Load and by every Set or Unset, since column
        ''' settings or user field names may have changed.
        ''' </summary>
        Private Columns As ColumnConfig()
        Private ReadOnly _trans As New TranslationClass

        Public ReadOnly Property trans As TranslationClass
            Get
                Return _trans
            End Get
        End Property

#Region "Load and save"

        ''' <summary>Loads all users' settings, or (login given) that user's view: own, group default and general values.</summary>
        Public Sub Load(Optional ByVal login As String = Nothing)
            Dim d As New DLM
            Values.Clear()
            Changed.Clear()
            Columns = Nothing
            Me.Login = login
            Dim r As SqlDataReader = d.SQLExecute("SELECT UserName, Item, Wert FROM " & DLM.tsConfig.Name, 3, "DLM_SE", Nothing)
            Try
                While r.Read
                    ' A NULL UserName becomes "*", so it is read as the general value.
                    Dim user As String = If(IsDBNull(r("UserName")), GeneralUser, CStr(r("UserName")))
                    ' With a login, rows are kept only for that user (compared
                    ' case-insensitively), the group default "" and the general value. Without a
                    ' login, every row is kept.
                    If login Is Nothing OrElse user = "" OrElse user = GeneralUser OrElse String.Equals(user, login, StringComparison.OrdinalIgnoreCase) Then
                        ' A NULL Wert is stored as "". An empty string still ends the fallback
                        ' chain in Lookup, so a String item reads "", while a Boolean item fails
                        ' Boolean.Parse in FromText and gets its default. A later row with the
                        ' same key overwrites an earlier one.
                        Values(user & vbTab & CStr(r("Item"))) = If(IsDBNull(r("Wert")), "", CStr(r("Wert")))
                    End If
                End While
            Finally
                ' The reader is closed even when reading fails, before the second SQLExecute call.
                r.Close()
                d.SQLExecute("", 6, "DLM_SE", Nothing)
            End Try
            ' the user's language; Load() keeps the current one, with which the group names are compared
            If login IsNot Nothing Then _trans.Language = AsString(ConfigItem.Language)
        End Sub

        ''' <summary>Writes the entries changed since Load to tsConfig.</summary>
        Public Sub Save(ByVal dlm As DLM)
            ' Without a connection object, a new DLM is created.
            If dlm Is Nothing Then dlm = New DLM
            ' Each changed key is first deleted from the table, then inserted again only if it
            ' still has a value. Keys removed by Unset are therefore only deleted. Since every
            ' write deletes first, saving a key twice leaves a single row.
            For Each key As String In Changed
                ' p(0) is the user ("*" for general, "" for group default) and p(1) the item
                ' number. The general value is written with UserName "*", which Load reads back as
                ' general.
                Dim p As String() = key.Split(vbTab(0))
                dlm.SQLParam(DLM.tsConfig, "UserName", p(0))
                dlm.SQLParam(DLM.tsConfig, "Item", p(1))
                dlm.SQLExecute("DELETE FROM " & DLM.tsConfig.Name & " WHERE UserName = @UserName AND Item = @Item", 1, "DLM_SE", Nothing)
                If Values.ContainsKey(key) Then
                    dlm.SQLParam(DLM.tsConfig, "UserName", p(0))
                    dlm.SQLParam(DLM.tsConfig, "Item", p(1))
                    dlm.SQLParam(DLM.tsConfig, "Wert", Values(key))
                    dlm.SQLExecute(dlm.CreateInsertCommandText(DLM.tsConfig), 1, "DLM_SE", Nothing)
                End If
            Next
            ' Changed is cleared only after every key has been written. If a write throws, all
            ' keys stay marked and a later Save writes them again.
            Changed.Clear()
        End Sub

        ''' <summary>The users with stored settings ("" for the group defaults).</summary>
        Public Function LoadedUsers() As ICollection
            ' Collects each distinct user in key order, leaving out "*" but keeping "" for the
            ' group defaults. After Load(login), at most that login and "" can appear.
            Dim users As New List(Of String)
            For Each key As String In Values.Keys
                Dim user As String = key.Substring(0, key.IndexOf(vbTab))
                If user <> GeneralUser AndAlso Not users.Contains(user) Then users.Add(user)
            Next
            Return users
        End Function

#End Region

#Region "Values"

        Private Function Key(ByVal item As ConfigItem, ByVal user As String) As String
            ' A missing user means the login's own entry, or "*" when there is no login. Writes
            ' without a user therefore never reach the group default.
            If user Is Nothing Then user = If(Login, GeneralUser)
            Return user & vbTab & CInt(item).ToString
        End Function

        ''' <summary>The stored text along the fallback chain, Nothing when none is stored.</summary>
        Private Function Lookup(ByVal item As ConfigItem, ByVal user As String) As String
            ' Fallback order is user, then group default "", then general "*". For example, with
            ' login "u1" and a value stored only under "", that group value is returned. With no
            ' login and no user, only "*" is checked.
            If user Is Nothing Then user = Login
            Dim text As String = Nothing
            For Each u As String In If(user Is Nothing, {GeneralUser}, {user, "", GeneralUser})
                If u IsNot Nothing AndAlso Values.TryGetValue(u & vbTab & CInt(item).ToString, text) Then Return text
            Next
            Return Nothing
        End Function

        Public Function IsSet(ByVal item As ConfigItem, ByVal user As String) As Boolean
            ' Checks only the exact key, with no fallback, so a value inherited from the group or
            ' general level does not count as set.
            Return Values.ContainsKey(Key(item, user))
        End Function

        Public Sub Unset(ByVal item As ConfigItem, Optional ByVal user As String = Nothing)
            Dim k As String = Key(item, user)
            ' Remove returns False when nothing was stored, in which case nothing is marked and no
            ' event is raised.
            If Values.Remove(k) Then
                Changed.Add(k)
                Columns = Nothing
                Notify(item, user, Nothing)
            End If
        End Sub

        Public Property AsObject(ByVal item As ConfigItem, Optional ByVal user As String = Nothing) As Object
            Get
                ' Missing text gives the default. Otherwise the text is parsed anew on each read,
                ' according to the type of the item's default.
                Dim text As String = Lookup(item, user)
                If text Is Nothing Then Return DefaultValue(item)
                Return FromText(item, text)
            End Get
            Set(ByVal value As Object)
                Dim k As String = Key(item, user)
                ' The value is turned into text at once, so later changes to the passed object do
                ' not reach the stored setting.
                Values(k) = ToText(item, value)
                Changed.Add(k)
                Columns = Nothing
                Notify(item, user, value)
            End Set
        End Property

        Public Property AsString(ByVal item As ConfigItem, Optional ByVal user As String = Nothing) As String
            Get
                Dim v As Object = AsObject(item, user)
                ' A string array is joined with ";"; for example, {"a","b"} gives "a;b".
                If TypeOf v Is String() Then Return String.Join(";", CType(v, String()))
                ' Enum values such as UserGroup come out as their number.
                If TypeOf v Is [Enum] Then Return CInt(v).ToString
                ' Booleans give "True" or "False", and integers their digits.
                Return CStr(v)
            End Get
            Set(ByVal value As String)
                AsObject(item, user) = value
            End Set
        End Property

        Public Property AsBoolean(ByVal item As ConfigItem, Optional ByVal user As String = Nothing) As Boolean
            Get
                Dim b As Boolean
                ' Missing or unreadable text reads as False. Boolean.TryParse accepts "True" and
                ' "False" in any case.
                Return Boolean.TryParse(AsString(item, user), b) AndAlso b
            End Get
            Set(ByVal value As Boolean)
                AsObject(item, user) = value
            End Set
        End Property

        Public Property AsInteger(ByVal item As ConfigItem, Optional ByVal user As String = Nothing) As Integer
            Get
                Dim i As Integer
                ' When parsing fails, i keeps 0, so unreadable text reads as 0.
                Integer.TryParse(AsString(item, user), i)
                Return i
            End Get
            Set(ByVal value As Integer)
                ' Stored through ToText: an item whose default is an Integer keeps the plain
                ' digits.
                AsObject(item, user) = value
            End Set
        End Property

        Public Sub disableConfigChangedEvent()
            ' Calls nest, so events resume only when every disable has been matched by an enable.
            EventsOff += 1
        End Sub

        Public Sub enableConfigChangedEvent()
            ' The count never drops below zero, so extra enable calls have no effect.
            If EventsOff > 0 Then EventsOff -= 1
        End Sub

        Private Sub Notify(ByVal item As ConfigItem, ByVal user As String, ByVal value As Object)
            If EventsOff > 0 Then Return
            RaiseEvent ValueChanged(Me, item)
            RaiseEvent ValueChangedEx(Me, item, user, value)
        End Sub

        ''' <summary>The value an item has when nothing is stored; a new object on every call.</summary>
        Public Function DefaultValue(ByVal item As ConfigItem) As Object
            ' The type returned here also decides how FromText parses and ToText writes the item.
            ' Items not listed fall through to "" and are handled as plain text.
            Select Case item
                Case ConfigItem.UserGroup : Return UserGroup.Anwender
                Case ConfigItem.AnwenderPermissions : Return New AnwenderPermissions
                Case ConfigItem.PrueferPermissions : Return New PrueferPermissions
                Case ConfigItem.ViewerPermissions : Return New ViewerPermissions
                Case ConfigItem.ColumnInfoCFG : Return DefaultColumns()
                Case ConfigItem.Kategorien, ConfigItem.Schlüsselwörter : Return New String() {}
                Case ConfigItem.Language : Return "de"
                Case ConfigItem.UserFld01 To ConfigItem.UserFld10
                    ' the custom property of the user field, as DLM names it
                    Return DLM.DFN(DLM.DFNint.Drawing_Name + (item - ConfigItem.UserFld01))
                Case ConfigItem.DokuBez : Return "Dokumentname"
                Case ConfigItem.ArtikelNr : Return "Artikelnummer"
                Case ConfigItem.Project : Return "Projekt"
                Case ConfigItem.Theme : Return "Thema"
                Case ConfigItem.Title : Return "Titel"
                Case ConfigItem.Manager : Return "Manager"
                Case ConfigItem.Company : Return "Firma"
                Case ConfigItem.Comment : Return "Kommentar"
                Case ConfigItem.Keywords : Return "Kategorie"
                Case ConfigItem.Material : Return "Material"
                Case ConfigItem.Author : Return "Autor"
                ' the add-in's own custom properties: the name under which it writes the matching field
                Case ConfigItem.ecName : Return DocColumn(DLM.FieldIDs.CreatorID).SEProperty.ID
                Case ConfigItem.DLMName : Return DocColumn(DLM.FieldIDs.DLMState).SEProperty.ID
                Case ConfigItem.revName : Return DocColumn(DLM.FieldIDs.DLMRev).SEProperty.ID
                Case ConfigItem.revDatum : Return DocColumn(DLM.FieldIDs.RevDatum).SEProperty.ID
                Case ConfigItem.revBez : Return DocColumn(DLM.FieldIDs.RevBez).SEProperty.ID
                Case ConfigItem.revText : Return DocColumn(DLM.FieldIDs.RevText).SEProperty.ID
                Case ConfigItem.revVon : Return DocColumn(DLM.FieldIDs.DLMRevision).SEProperty.ID
                Case ConfigItem.massstabName : Return DocColumn(DLM.FieldIDs.DLMMassstab).SEProperty.ID
                Case ConfigItem.gewichtName : Return DocColumn(DLM.FieldIDs.DLMGewicht).SEProperty.ID
                Case ConfigItem.materialName : Return DocColumn(DLM.FieldIDs.DLMMat).SEProperty.ID
                Case ConfigItem.RevBaseIndex : Return "A"
                Case ConfigItem.filetypes_aton : Return ".par;.psm;.asm;.dft;.pwd"
                Case ConfigItem.filetypes_pdf : Return ".pdf"
                Case ConfigItem.filetypes_is_aton : Return True
                Case ConfigItem.ST1, ConfigItem.ST2, ConfigItem.ST3, ConfigItem.NameGenerationHelperOnForAllTypes,
                     ConfigItem.NameGenerationHelperOnForSpecialTables, ConfigItem.UseNameGenerationHelper, ConfigItem.UpdateRev,
                     ConfigItem.UseRevAssi, ConfigItem.UseDefaultUserRevText, ConfigItem.RequiredFieldRev,
                     ConfigItem.update_DRAFT_AutomaticRefresh, ConfigItem.filetypes_is_pdf, ConfigItem.filetypes_is_other
                    Return False
                Case ConfigItem.cfg_ComboAutocompleteCap : Return 5
                Case ConfigItem.DateinamenAssiLfdNrAnzahlStellen : Return 4
                Case ConfigItem.ShowLowRevisions : Return 1
                Case ConfigItem.DateinamenAssiLetzteMethode, ConfigItem.DateinamenAssiPrefixAnzahlStellen,
                     ConfigItem.DateinamenAssiPostFixAnzahlStellen, ConfigItem.RevFieldLength
                    Return 0
            End Select
            Return ""
        End Function

        Private Function ToText(ByVal item As ConfigItem, ByVal value As Object) As String
            ' Nothing is stored as "". It reads back as "" for text items; for other items,
            ' parsing "" fails and the default is used.
            If value Is Nothing Then Return ""
            If TypeOf value Is String Then Return CStr(value)
            ' CStr gives "True" or "False", which Boolean.Parse in FromText reads back.
            If TypeOf value Is Boolean Then Return CStr(value)
            If TypeOf value Is [Enum] Then Return CInt(value).ToString
            ' Entries are joined with a line feed, the same character FromText splits on.
            If TypeOf value Is String() Then Return String.Join(vbLf, CType(value, String()))
            If TypeOf value Is ColumnConfig() Then
                Dim lines As New List(Of String)
                For Each c As ColumnConfig In CType(value, ColumnConfig())
                    Dim p As DLM.SEProperty = c.SEProperty
                    ' One line per column with six tab-separated fields: field id, SQL type,
                    ' format, display name, property set id (or ""), and property id. A text
                    ' property id gets an "s" prefix and a numeric one an "i", so "Material"
                    ' becomes "sMaterial" and 5 becomes "i5".
                    lines.Add(String.Join(vbTab, CInt(c.DBFieldID), CInt(c.Type), c.CellStyleFormat, c.UserFriendlyName,
                        If(p Is Nothing, "", CInt(p.SetNameId).ToString), If(p Is Nothing, "", If(TypeOf p.ID Is String, "s", "i") & CStr(p.ID))))
                Next
                Return String.Join(vbLf, lines)
            End If
            If TypeOf value Is IConvertible Then
                ' Items whose default is an Integer are stored as rounded whole numbers through
                ' CInt; for example, 2.6 becomes "3".
                If TypeOf DefaultValue(item) Is Integer Then Return CInt(value).ToString
                ' Invariant culture keeps "." as the decimal separator whatever the machine's
                ' settings.
                Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            End If
            ' Any other object, such as the permission classes, is stored as XML of its runtime
            ' type.
            Using w As New IO.StringWriter
                Dim s As New XmlSerializer(value.GetType)
                s.Serialize(w, value)
                Return w.ToString
            End Using
        End Function

        Private Function FromText(ByVal item As ConfigItem, ByVal text As String) As Object
            ' The default is built on each call only to learn which type to parse into. It is also
            ' the fallback when parsing fails.
            Dim def As Object = DefaultValue(item)
            Try
                If TypeOf def Is String Then Return text
                If TypeOf def Is Boolean Then Return Boolean.Parse(text)
                ' Parsed as Decimal with the invariant culture, then rounded by CInt, so "4" gives
                ' 4 and "2.5" gives 2.
                If TypeOf def Is Integer Then Return CInt(Decimal.Parse(text, Globalization.CultureInfo.InvariantCulture))
                If TypeOf def Is UserGroup Then Return CType(Integer.Parse(text), UserGroup)
                ' Empty text gives an empty array rather than one empty entry.
                If TypeOf def Is String() Then Return If(text.Length = 0, New String() {}, text.Split(vbLf(0)))
                If TypeOf def Is ColumnConfig() Then
                    Dim cols As New List(Of ColumnConfig)
                    For Each line As String In text.Split(vbLf(0))
                        Dim p As String() = line.Split(vbTab(0))
                        ' A line with fewer than six fields makes p(4) or p(5) go out of range,
                        ' and the catch below then returns the whole default column list.
                        Dim c As New ColumnConfig With {.DBFieldID = CType(CInt(p(0)), DLM.FieldIDs), .Type = CType(CInt(p(1)), SqlDbType),
                                                        .CellStyleFormat = p(2), .UserFriendlyName = p(3)}
                        If p(4).Length > 0 Then
                            ' "s" marks a text property id, and any other prefix is read as a
                            ' number after its first character.
                            c.SEProperty = New DLM.SEProperty(CType(CInt(p(4)), DLM.SEPropertySetNameIds), If(p(5).StartsWith("s"), CObj(p(5).Substring(1)), CInt(p(5).Substring(1))))
                        End If
                        cols.Add(c)
                    Next
                    Return cols.ToArray
                End If
                Using r As New IO.StringReader(text)
                    ' The XML is read back as the default's type, so stored XML of a different
                    ' type fails and gives the default.
                    Return New XmlSerializer(def.GetType).Deserialize(r)
                End Using
            Catch ex As Exception
                ' Any parse error is only traced. The stored text stays unchanged, and this read
                ' returns the default.
                Trace.WriteLine(Now & ": setting " & item.ToString & " unreadable, default used: " & ex.Message)
                Return def
            End Try
        End Function

#End Region

#Region "Document columns"

        ''' <summary>The computed fields, which have no Solid Edge property.</summary>
        Private Shared ReadOnly Computed As DLM.FieldIDs() = {DLM.FieldIDs.none, DLM.FieldIDs.withPathAndName, DLM.FieldIDs.FileName,
            DLM.FieldIDs.Extension, DLM.FieldIDs.withCheckSum, DLM.FieldIDs.Ebene1, DLM.FieldIDs.Ebene2, DLM.FieldIDs.Ebene3,
            DLM.FieldIDs.Ebene4, DLM.FieldIDs.Ebene5, DLM.FieldIDs.version, DLM.FieldIDs.SEVersion, DLM.FieldIDs.Status}

        ''' <summary>One column per document property of tsDoks.</summary>
        Private Function DefaultColumns() As ColumnConfig()
            ' Only fields of tsDoks that carry a Solid Edge property become columns, in field
            ' order. Each column gets its own new SEProperty, and its name is translated with the
            ' field name as fallback.
            Dim cols As New List(Of ColumnConfig)
            For Each f As DLM.FieldSpec In DLM.tsDoks.Fields
                Dim pf As DLM.SEPropertyField = TryCast(f, DLM.SEPropertyField)
                If pf IsNot Nothing Then
                    cols.Add(New ColumnConfig With {.DBFieldID = pf.FieldID, .Type = pf.SqlDBType, .CellStyleFormat = "",
                        .SEProperty = New DLM.SEProperty(pf.SEProperty.SetNameId, pf.SEProperty.ID),
                        .UserFriendlyName = _trans.late(DLM.tID(pf.FieldID), pf.Name)})
                End If
            Next
            Return cols.ToArray
        End Function

        ''' <summary>
        ''' The column of a field in the current view. A field without a column is a text; it has a
        ''' custom property of its name unless it is computed.
        ''' </summary>
        Public Function DocColumn(ByVal fid As DLM.FieldIDs) As ColumnConfig
            ' The list is built once and reused until Load, Set or Unset clears it.
            If Columns Is Nothing Then
                ' AsObject builds a new array here, so the renaming below changes only the cached
                ' columns, not the stored setting.
                Dim cols As ColumnConfig() = CType(AsObject(ConfigItem.ColumnInfoCFG), ColumnConfig())
                For i As Integer = 0 To cols.Length - 1
                    ' the user fields read the custom property named in UserFld01..10
                    Dim n As Integer = cols(i).DBFieldID - DLM.FieldIDs.UserDef1
                    If cols(i).DBFieldID >= DLM.FieldIDs.UserDef1 AndAlso cols(i).DBFieldID <= DLM.FieldIDs.UserDef10 AndAlso cols(i).SEProperty IsNot Nothing Then
                        Dim name As String = AsString(ConfigItem.UserFld01 + n)
                        ' An empty name setting keeps the column's own property id.
                        If name.Length > 0 Then cols(i).SEProperty.ID = name
                    End If
                Next
                Columns = cols
            End If
            ' With duplicate field ids, the first column in the list wins.
            For Each c As ColumnConfig In Columns
                If c.DBFieldID = fid Then Return c
            Next
            ' A field without a column becomes an NVarChar column named by translation, with the
            ' enum name as fallback. Computed fields such as FileName get no property; any other
            ' field gets a custom property named after its enum name.
            Return New ColumnConfig With {.DBFieldID = fid, .Type = SqlDbType.NVarChar, .CellStyleFormat = "",
                .UserFriendlyName = _trans.late(DLM.tID(fid), [Enum].GetName(GetType(DLM.FieldIDs), fid)),
                .SEProperty = If(Array.IndexOf(Computed, fid) >= 0, Nothing, New DLM.SEProperty(DLM.SEPropertySetNameIds.Custom, [Enum].GetName(GetType(DLM.FieldIDs), fid)))}
        End Function

        ''' <summary>The column of a tsDoks column name; an unknown name gives DBFieldID none.</summary>
        Public Function DocColumn(ByVal columnName As String) As ColumnConfig
            For Each f As DLM.FieldSpec In DLM.tsDoks.Fields
                ' The name comparison ignores case, and fields with id none are skipped, so the
                ' match can never yield the none column.
                If f.FieldID <> DLM.FieldIDs.none AndAlso String.Equals(f.Name, columnName, StringComparison.OrdinalIgnoreCase) Then Return DocColumn(f.FieldID)
            Next
            Return New ColumnConfig With {.DBFieldID = DLM.FieldIDs.none, .Type = SqlDbType.NVarChar, .CellStyleFormat = "", .UserFriendlyName = columnName}
        End Function

        ''' <summary>The display name of a field: its name setting where it has one, else its column's name.</summary>
        Public Function UserFriendlyName(ByVal fid As DLM.FieldIDs) As String
            ' Fields not listed below leave item at 0 and go straight to their column's name.
            Dim item As ConfigItem
            Select Case fid
                Case DLM.FieldIDs.DokuBez : item = ConfigItem.DokuBez
                Case DLM.FieldIDs.Nummer : item = ConfigItem.ArtikelNr
                Case DLM.FieldIDs.Projekt : item = ConfigItem.Project
                Case DLM.FieldIDs.Thema : item = ConfigItem.Theme
                Case DLM.FieldIDs.Titel : item = ConfigItem.Title
                Case DLM.FieldIDs.Manager : item = ConfigItem.Manager
                Case DLM.FieldIDs.Firma : item = ConfigItem.Company
                Case DLM.FieldIDs.Kommentar : item = ConfigItem.Comment
                Case DLM.FieldIDs.Kategorie : item = ConfigItem.Keywords
                Case DLM.FieldIDs.Material : item = ConfigItem.Material
                Case DLM.FieldIDs.Autor : item = ConfigItem.Author
                ' For example, UserDef4 maps to UserFld04.
                Case DLM.FieldIDs.UserDef1 To DLM.FieldIDs.UserDef10 : item = ConfigItem.UserFld01 + (fid - DLM.FieldIDs.UserDef1)
            End Select
            ' A non-empty name setting wins. An empty one falls back to the column's display name.
            If item <> 0 AndAlso AsString(item).Length > 0 Then Return AsString(item)
            Return DocColumn(fid).UserFriendlyName
        End Function

        ''' <summary>The first of the watched folders (a semicolon list).</summary>
        Public ReadOnly Property firstWatchFolder As String
            Get
                ' An empty setting splits into one empty entry, giving "". Otherwise the first
                ' entry is returned trimmed; for example, "C:\A; D:\B" gives "C:\A".
                Return AsString(ConfigItem.ParallelDirs).Split(";"c)(0).Trim
            End Get
        End Property

#End Region

    End Class

End Class
