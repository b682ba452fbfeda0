' Wraps a Solid Edge document and maps database fields, identified by DLM.FieldIDs, onto its
' property sets, so callers read and write typed values through the default indexer SEProp. Each
' read looks up the field's column configuration. Fields without a Solid Edge property are
' computed from the path, version or status. The rest are fetched by name from the Custom set or
' by ID from other sets and wrapped in an SEPropType, and a read can rewrite a property with a
' different type as a side effect. Writes go through the same indexer, which re-reads the current
' value and skips unchanged text. The revision, weight, scale, material and ZusDoku members build
' on the indexer and on the private get, set and delete helpers at the end; a non-empty
' nextFileName replaces the document's FullName in every path-derived value.
Imports SolidEdgeFramework
Imports FastFinderCommons

Partial Friend Class FFDocument

    ''' <summary>
    ''' The wrapped document; every property read and write in this class goes through it.
    ''' </summary>
    Private _SEDocument As SolidEdgeDocument
    ''' <summary>
    ''' Pending target path; while it is empty, the path properties fall back to the document's
    ''' FullName.
    ''' </summary>
    Private _nextFileName As String
    ''' <summary>
    ''' Starts with an empty nextFileName, so the path properties report the document's own FullName
    ''' until a caller assigns one.
    ''' </summary>
    Friend Sub New(ByVal pSEDocument As SolidEdgeDocument)
        _SEDocument = pSEDocument
        _nextFileName = ""
    End Sub
    Friend ReadOnly Property SEDocument() As SolidEdgeDocument
        Get
            Return _SEDocument
        End Get

    End Property
    Friend Property nextFileName() As String
        Get
            Return _nextFileName
        End Get
        Set(ByVal value As String)
            _nextFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Resets the DLM bookkeeping before a save. The status is set back to available, the revision,
    ''' output, scale and weight fields are removed, and the DLMRev and DLMMat fields are stamped
    ''' with the current user name. With Kopie True, the number, revision designation and copy
    ''' target are cleared first, so a copy does not carry the source's identity.
    ''' </summary>
    Friend Sub updateForSave(Optional ByVal Kopie As Boolean = False)

        If Kopie Then
            Me.SEProp(DLM.FieldIDs.NummerFrei) = Nothing
            Me.SEProp(DLM.FieldIDs.DLMRevBez) = Nothing
            Me.SEProp(DLM.FieldIDs.Kopieziel) = Nothing
        End If

        ' update for DLM
        Try
            ' Setting the status may throw; the failure is swallowed so that the property resets
            ' below still run.
            _SEDocument.Status = DocumentStatus.igStatusAvailable
        Catch ex As Exception
        End Try
        Me.SEProp(DLM.FieldIDs.DLMState) = Nothing
        ' SEPropType passes the user name through the column's CellStyleFormat, so the stored text
        ' follows the DLMRev column configuration.
        Me.SEProp(DLM.FieldIDs.DLMRev) = New SEPropType(GlobalDLM.UserName, Config.DocColumn(DLM.FieldIDs.DLMRev))
        Me.SEProp(DLM.FieldIDs.DLMMat) = New SEPropType(GlobalDLM.UserName, Config.DocColumn(DLM.FieldIDs.DLMMat))
        Me.SEProp(DLM.FieldIDs.DLMRevDat) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMRevision) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMRevText) = Nothing

        Me.SEProp(DLM.FieldIDs.DLMRevTexte) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMDWG) = Nothing

        Me.SEProp(DLM.FieldIDs.DLMDWGAlt) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMPDF) = Nothing


        Me.SEProp(DLM.FieldIDs.DLMMassstab) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMGewicht) = Nothing

    End Sub
    ''' <summary>
    ''' A narrower reset than updateForSave: status, author fields and output properties are
    ''' renewed, but the revision date, author, text, scale and weight are kept, and the Kopie
    ''' fields are not touched.
    ''' </summary>
    Friend Sub updateForNewRevision()
        Try
            _SEDocument.Status = DocumentStatus.igStatusAvailable
        Catch ex As Exception
        End Try
        Me.SEProp(DLM.FieldIDs.DLMState) = Nothing

        Me.SEProp(DLM.FieldIDs.DLMRev) = New SEPropType(GlobalDLM.UserName, Config.DocColumn(DLM.FieldIDs.DLMRev))
        Me.SEProp(DLM.FieldIDs.DLMMat) = New SEPropType(GlobalDLM.UserName, Config.DocColumn(DLM.FieldIDs.DLMMat))

        Me.SEProp(DLM.FieldIDs.DLMRevTexte) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMDWG) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMDWGAlt) = Nothing
        Me.SEProp(DLM.FieldIDs.DLMPDF) = Nothing
    End Sub


    ''' <summary>
    ''' Returns the model document of a draft's first model link. Any other document type, a draft
    ''' without links, or a link whose model cannot be resolved gives Nothing. The draft branches of
    ''' the weight, unit and material members all depend on this.
    ''' </summary>
    Friend ReadOnly Property FirstModel() As SolidEdgeDocument
        Get

            If SEDocument.Type = DocumentTypeConstants.igDraftDocument Then
                Dim dr As SolidEdgeDraft.DraftDocument = SEDocument
                If dr.ModelLinks.Count > 0 Then
                    Try
                        Return dr.ModelLinks.Item(1).ModelDocument
                    Catch ex As Exception
                        Return Nothing
                    End Try
                End If
            End If
            Return Nothing

        End Get
    End Property
    ''' <summary>
    ''' Collects the Custom properties that no other member manages. It skips names with the
    ''' reserved prefixes, names that isColumnProperty maps to a column, the fixed and configured
    ''' revision, scale, weight and material names, and properties of type tillegalOLEDatum. BenDef
    ''' is built on this list, so a property filtered out here is never deleted by BenDef's setter.
    ''' </summary>
    Friend Function AllOtherCustom() As SolidEdgeFramework.Property()
        Dim prop As SolidEdgeFramework.Property
        Dim ps As Properties
        Dim al As New ArrayList
        Dim pset As PropertySets
        pset = _SEDocument.Properties()

        ps = pset.Item("Custom")
        Dim propToAdd As Boolean
        ' Property collections are 1-based, so the loop runs from 1 to Count.
        For i = 1 To ps.Count
            prop = ps.Item(i)
            ' 'Sonder'-Propertys übergehen!
            Try
                propToAdd = True

                ' A name such as DLM_Gewicht or ZusDoku_03 is excluded by its prefix alone, before
                ' the list of exact names is checked.
                If prop.Name.StartsWith("ZusDoku_") Or _
                       prop.Name.StartsWith("DLM_") Or _
                       prop.Name.StartsWith("Hauptmerkmal ") Or _
                       prop.Name.StartsWith("Hauptwert ") Or _
                       prop.Name.StartsWith("Benennung ") Or _
                       isColumnProperty(prop.Name) Then
                    propToAdd = False
                Else
                    Select Case prop.Name
                        ' The configured names are read from Config for every property, so a
                        ' configuration change takes effect on the next call.
                        Case "Erstellt_Name", "Erstellt_Datum", "Bearbeiter", Config.AsString(Configuration.ConfigItem.ecName), _
                                Config.AsString(Configuration.ConfigItem.DLMName), _
                                Config.AsString(Configuration.ConfigItem.revName), _
                                Config.AsString(Configuration.ConfigItem.revDatum), _
                                Config.AsString(Configuration.ConfigItem.revBez), _
                                Config.AsString(Configuration.ConfigItem.revText), _
                                Config.AsString(Configuration.ConfigItem.revVon), _
                                Config.AsString(Configuration.ConfigItem.massstabName), _
                                Config.AsString(Configuration.ConfigItem.gewichtName), _
                                Config.AsString(Configuration.ConfigItem.materialName)
                            propToAdd = False
                    End Select

                End If

                If propToAdd Then
                    ' The empty branch drops properties with this type code; every other property
                    ' that passed the name filters is collected.
                    If CInt(prop.Type) = CustomProperty.tillegalOLEDatum Then

                    Else
                        al.Add(prop)
                    End If
                End If
            Catch ex As Exception
                ' A property whose name or type cannot be read is logged and skipped, and the loop
                ' continues with the next index.
                Debug.WriteLine(Now & ": AllOtherCustom: " & ex.Message)
            End Try

        Next
        ' ToArray with the element type gives a typed array; when nothing matches, the result is
        ' an empty array.
        Return CType(al.ToArray(GetType(SolidEdgeFramework.Property)), SolidEdgeFramework.Property())
    End Function

    ''' <summary>
    ''' Full path that keeps whatever DLM.RemoveMemberName would strip, taken from nextFileName when
    ''' one is pending. Checksum, withPathAndName and the Ebene levels read this form.
    ''' </summary>
    Friend ReadOnly Property getPathAndNameInternal() As String
        Get
            Return If(_nextFileName.Length = 0, _SEDocument.FullName, nextFileName)

        End Get
    End Property
    Friend ReadOnly Property GetFileNameInternal() As String
        Get
            Return System.IO.Path.GetFileName(Me.getPathAndNameInternal)
        End Get
    End Property
    ''' <summary>
    ''' Uses the same choice of source as getPathAndNameInternal, passed through
    ''' DLM.RemoveMemberName. getPath, GetFileNameReal, GetFileNameWithoutExtension, GetExtension
    ''' and isWatched all derive from this form.
    ''' </summary>
    Friend ReadOnly Property getPathAndNameReal() As String
        Get
            Return If(_nextFileName.Length = 0, DLM.RemoveMemberName(_SEDocument.FullName), DLM.RemoveMemberName(nextFileName))
        End Get
    End Property
    Friend ReadOnly Property getPath() As String
        Get
            Return System.IO.Path.GetDirectoryName(Me.getPathAndNameReal)
        End Get
    End Property
    Friend ReadOnly Property GetFileNameReal() As String
        Get
            Return System.IO.Path.GetFileName(Me.getPathAndNameReal)
        End Get
    End Property
    Friend ReadOnly Property GetFileNameWithoutExtension() As String
        Get
            Return System.IO.Path.GetFileNameWithoutExtension(Me.getPathAndNameReal)
        End Get
    End Property
    Friend ReadOnly Property GetExtension() As String
        Get
            ' Lower-cased and with the leading dot that Path.GetExtension keeps, so "x.ABC" gives
            ' ".abc".
            Return System.IO.Path.GetExtension(Me.getPathAndNameReal).ToLower()
        End Get
    End Property
    Friend ReadOnly Property isSaved() As Boolean
        Get
            ' Treats the document as saved only when FullName carries more than the bare Name.
            Return Me._SEDocument.FullName <> Me._SEDocument.Name
        End Get
    End Property

    Friend ReadOnly Property isWatched() As Boolean
        Get
            ' The document counts as watched whenever getWatchedPathAndName returns a non-empty
            ' string for the real path and the configured work folder.
            Return getWatchedPathAndName(getPathAndNameReal, Config.AsString(Configuration.ConfigItem.ecWorkFolder)).Length > 0
        End Get
    End Property
    Friend ReadOnly Property hasMembers() As Boolean
        Get
            ' Checks the document's current FullName only; a pending nextFileName has no effect
            ' here, unlike the path properties.
            Return FastFinderCommons.DLM.GetMemberName(Me._SEDocument.FullName).Length <> 0
        End Get
    End Property

    Public Property mayKat() As Boolean
        Get
            Return _MayKat
        End Get
        Set(ByVal value As Boolean)
            _MayKat = value
        End Set
    End Property
    Private _MayKat As Boolean

    Partial Public Class SEPropType

        ''' <summary>
        ''' Builds a value from text according to the column type. For NVarChar the formatted text
        ''' is kept. For Int, Float, Bit and DateTime the text is converted into the matching field
        ''' and reformatted. isSet turns True only on a successful conversion, or for NVarChar on
        ''' non-empty formatted text. For an Int column, s = "12" gives _i = 12 and isSet True; s =
        ''' "abc" fails the conversion, leaves _i = 0, keeps _s = "abc" and leaves isSet False.
        ''' </summary>
        Public Sub New(ByVal s As String, ByVal cc As Configuration.ColumnConfig)
            If cc.Type = SqlDbType.NVarChar Then
                _s = Format(s, cc.CellStyleFormat)
                ' An empty result leaves isSet False, so the SEProp setter treats an empty string
                ' like an absent value.
                If _s.Length > 0 Then
                    _isSet = True
                End If
            Else
                _s = s
            End If
            If cc.Type = SqlDbType.Int Then
                Try

                    ' Implicit String-to-Integer conversion; a non-numeric or out-of-range string
                    ' throws into the Catch and leaves isSet False.
                    _i = s
                    _s = Format(_i, cc.CellStyleFormat)
                    Me._isSet = True
                Catch ex As Exception
                    _i = 0 ' Wenn nich definiert
                End Try
            ElseIf cc.Type = SqlDbType.Float Then
                Try

                    _f = s
                    _s = Format(_f, cc.CellStyleFormat)
                    Me._isSet = True

                Catch ex As Exception
                    _f = 0 ' Wenn nich definiert
                End Try
            ElseIf cc.Type = SqlDbType.Bit Then
                Try

                    _b = s
                    _s = Format(_b, cc.CellStyleFormat)
                    Me._isSet = True
                Catch ex As Exception
                    _b = False
                End Try
            ElseIf cc.Type = SqlDbType.DateTime Then
                Try
                    ' Empty text and text that fails conversion both end with _d = Nothing, which
                    ' is Date's default value, and isSet stays False.
                    If s.Length > 0 Then
                        _d = s
                        _s = Format(_d, cc.CellStyleFormat)
                        Me._isSet = True
                    Else
                        _d = Nothing
                    End If
                Catch ex As Exception
                    _d = Nothing
                End Try
            End If
            ' The field ID is kept so that Value and Equals can look up the column type again
            ' later.
            _fid = cc.DBFieldID

        End Sub
        ''' <summary>
        ''' The integer is always marked as set. If formatting returns the format string itself, the
        ''' format added nothing, and the plain decimal text of i is stored instead.
        ''' </summary>
        Public Sub New(ByVal i As Integer, ByVal cc As Configuration.ColumnConfig)

            _s = Format(i, cc.CellStyleFormat)
            If _s.Equals(cc.CellStyleFormat) Then _s = i.ToString()

            ' The matching typed field is filled as well, so Value returns a number of the
            ' column's type; for a Bit column, any non-zero i maps to True.
            If cc.Type = SqlDbType.Float Then
                _f = i
            ElseIf cc.Type = SqlDbType.Bit Then
                _b = i <> 0
            End If
            _i = i
            Me._isSet = True
            _fid = cc.DBFieldID
        End Sub
        ''' <summary>
        ''' A Double is always marked as set; the other typed fields are filled from it in the same
        ''' way as in the Integer constructor.
        ''' </summary>
        Public Sub New(ByVal f As Double, ByVal cc As Configuration.ColumnConfig)

            _s = Format(f, cc.CellStyleFormat)
            If cc.Type = SqlDbType.Int Then
                ' CInt rounds to the nearest integer with ties to even, so 2.5 becomes 2 and 3.5
                ' becomes 4; values outside the Integer range throw.
                _i = CInt(f)
            ElseIf cc.Type = SqlDbType.Bit Then
                If f = 0 Then
                    _b = False
                Else
                    _b = True
                End If
            End If
            _f = f
            Me._isSet = True
            _fid = cc.DBFieldID
        End Sub
        ''' <summary>
        ''' A Boolean is always marked as set; Int and Float columns receive 1 or 0, so numeric
        ''' reads agree with the flag.
        ''' </summary>
        Public Sub New(ByVal b As Boolean, ByVal cc As Configuration.ColumnConfig)

            _s = Format(b, cc.CellStyleFormat)
            If cc.Type = SqlDbType.Int Then
                If b Then
                    _i = 1
                Else
                    _i = 0
                End If
            ElseIf cc.Type = SqlDbType.Float Then
                If b Then
                    _f = 1
                Else
                    _f = 0
                End If
            End If
            _b = b
            Me._isSet = True
            _fid = cc.DBFieldID
        End Sub
        ''' <summary>
        ''' A Date is always marked as set, even when it is Date's default value.
        ''' </summary>
        Public Sub New(ByVal d As Date, ByVal cc As Configuration.ColumnConfig)

            _s = Format(d, cc.CellStyleFormat)
            _d = d
            Me._isSet = True
            _fid = cc.DBFieldID
        End Sub
        ''' <summary>
        ''' True only for a successful conversion or non-empty text. The SEProp setter treats an
        ''' unset value as a request to remove or blank the property.
        ''' </summary>
        Private _isSet As Boolean
        Public ReadOnly Property asString() As String
            Get
                Return _s
            End Get
        End Property
        Public ReadOnly Property asInteger() As Integer
            Get
                Return _i
            End Get
        End Property
        Public ReadOnly Property asDouble() As Double
            Get
                Return _f
            End Get
        End Property
        Public ReadOnly Property asBoolean() As Boolean
            Get
                Return _b
            End Get
        End Property
        Public ReadOnly Property asDate() As Date
            Get
                Return _d
            End Get
        End Property
        Public ReadOnly Property isSet() As Boolean
            Get
                Return _isSet
            End Get
        End Property


        ''' <summary>
        ''' Picks the field matching the column type configured at the time of the call, not the
        ''' type used at construction; an unlisted column type gives Nothing.
        ''' </summary>
        Public ReadOnly Property Value() As Object
            Get
                Select Case Config.DocColumn(_fid).Type
                    Case SqlDbType.NVarChar
                        Return _s

                    Case SqlDbType.Int
                        Return _i

                    Case SqlDbType.Float
                        Return _f

                    Case SqlDbType.DateTime
                        Return _d

                    Case SqlDbType.Bit
                        Return _b

                    Case Else
                        Return Nothing
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Compares only the field that matches the column type. For an Int column, two values
        ''' holding 5 are equal even if their formatted text differs; an unlisted column type always
        ''' compares as not equal.
        ''' </summary>
        Public Function Equals(ByVal obj As SEPropType) As Boolean
            Select Case Config.DocColumn(_fid).Type
                Case SqlDbType.NVarChar
                    If obj.asString.Equals(_s) Then
                        Return True
                    End If

                Case SqlDbType.Int
                    If obj.asInteger = _i Then
                        Return True
                    End If

                Case SqlDbType.Float
                    If obj.asDouble = _f Then
                        Return True
                    End If

                Case SqlDbType.DateTime
                    If obj.asDate = _d Then Return True

                Case SqlDbType.Bit
                    If obj.asBoolean = _b Then
                        Return True
                    End If

            End Select
            Return False
        End Function
        Private _s As String
        Private _i As Integer
        Private _f As Double
        Private _b As Boolean
        Private _d As Date
        ''' <summary>
        ''' Drives the type lookup in Value and Equals; every constructor that takes a column
        ''' configuration sets it from cc.DBFieldID.
        ''' </summary>
        Private _fid As FastFinderCommons.DLM.FieldIDs
        Private _cc As Configuration.ColumnConfig
        Public ReadOnly Property FieldID() As FastFinderCommons.DLM.FieldIDs
            Get
                Return _fid
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Reads or writes the document value for one database field. The getter first handles fields
    ''' without a Solid Edge property, which are derived on each read. It then locates the property
    ''' by name in the Custom set or by ID elsewhere, converts it to the column type and wraps it. A
    ''' missing property or an unknown property type gives SEPropType(fid). The setter writes only
    ''' changed text, and it removes or blanks the property when given Nothing or an unset value.
    ''' </summary>
    Default Public Property SEProp(ByVal fid As FastFinderCommons.DLM.FieldIDs) As SEPropType
        ' This is the indexed property
        Get

            Dim psi As FastFinderCommons.DLM.SEPropertySetNameIds
            Dim cc As Configuration.ColumnConfig = Config.DocColumn(fid)
            Dim prop As SolidEdgeFramework.Property

            ' A field whose configuration has no SEProperty is not stored in the document; its
            ' value is computed here on each read.
            Dim e As DLM.SEProperty = cc.SEProperty
            If e Is Nothing Then
                Select Case CInt(fid)
                    Case DLM.FieldIDs.withCheckSum
                        ' DLM.Checksum receives the internal path, so a pending nextFileName is
                        ' used instead of the open document's file.
                        Return New SEPropType(DLM.Checksum(getPathAndNameInternal), cc)
                    Case DLM.FieldIDs.withPathAndName
                        Return New SEPropType(getPathAndNameInternal, cc)
                    Case DLM.FieldIDs.FileName
                        Return New SEPropType(GetFileNameReal, cc)
                    Case DLM.FieldIDs.Extension
                        Return New SEPropType(GetExtension, cc)

                        ' Pseudo Ebenen
                    Case DLM.FieldIDs.Ebene1, _
                        DLM.FieldIDs.Ebene2, _
                        DLM.FieldIDs.Ebene3, _
                        DLM.FieldIDs.Ebene4, _
                            DLM.FieldIDs.Ebene5
                        ' The five Ebene fields read indexes 0 to 4 of the array returned for the
                        ' internal path and the work folder, so that array needs at least five
                        ' entries.
                        Dim eb() As String = getEbenenUnderWatchFolder(getPathAndNameInternal, Config.AsString(Configuration.ConfigItem.ecWorkFolder))
                        Select Case CInt(fid)
                            Case DLM.FieldIDs.Ebene1
                                Return New SEPropType(eb(0), cc)
                            Case DLM.FieldIDs.Ebene2
                                Return New SEPropType(eb(1), cc)
                            Case DLM.FieldIDs.Ebene3
                                Return New SEPropType(eb(2), cc)
                            Case DLM.FieldIDs.Ebene4
                                Return New SEPropType(eb(3), cc)
                            Case DLM.FieldIDs.Ebene5
                                Return New SEPropType(eb(4), cc)
                            Case Else
                                ' Nop.:
                        End Select

                    Case DLM.FieldIDs.version
                        ' Only the text before the first dot of CreatedVersion is kept; "12.3"
                        ' gives "12".
                        Return New SEPropType(_SEDocument.CreatedVersion.Split("."c)(0), cc)
                    Case DLM.FieldIDs.SEVersion
                        Return New SEPropType(SEVersion, cc)
                    ' getStatus uses the DLM state when the document is available and a DLM state
                    ' is set; otherwise it uses the document's own status code.
                    Case DLM.FieldIDs.Status

                        ' Status 2010
                        Return New SEPropType(Me.getStatus, cc)

                    Case Else

                        ' Any other field without a Solid Edge property reads as an empty, unset
                        ' value.
                        Return New SEPropType("", cc)
                End Select
            Else
                ' Stored properties continue below; psi selects the property set and whether the
                ' property is found by name or by ID.
                psi = cc.SEProperty.SetNameId
            End If
            ' Custom Property

            Dim setname As String = FastFinderCommons.DLM.SEPropertySetNames(psi)

            Dim idName As Object


            ' For the Custom set this ID is used as the property name; for the other sets it is
            ' passed to PropertyByID.
            idName = DB.Config.DocColumn(fid).SEProperty.ID ' NameId
            Select Case psi
                Case DLM.SEPropertySetNameIds.Custom
                    prop = getPropertyObject(setname, idName, True)
                Case Else
                    prop = getPropertyObject(setname, idName, False)
            End Select
            ' An absent property, or a property found by ID whose value is Nothing, gives an empty
            ' SEPropType for the field.
            If prop Is Nothing Then
                Return New SEPropType(fid)
            End If

            ' A type code outside KnownTypes, tillegalOLEDatum among them, is reported in a
            ' message box and treated as absent.
            If Not CustomProperty.KnownTypes.ContainsKey(prop.Type) Then
                Utils.ExceptionBox(String.Format("Unbekannt ({0})", prop.Type), Nothing)
                Return New SEPropType(fid)
            End If


            ' The conversion follows the column's configured type, not the stored property's own
            ' type.
            Select Case Config.DocColumn(fid).Type
                Case SqlDbType.NVarChar
                    Return New SEPropType(CStr(prop.Value), cc)

                Case SqlDbType.DateTime
                    Dim d As Date
                    Try
                        d = CDate(prop.Value)
                    Catch ex As Exception
                        d = Nothing
                    End Try

                    ' When a date column finds a property of another type, the property is
                    ' rewritten as a date so that later reads find tDate. In the Custom set it is
                    ' deleted and only recreated if a date was obtained; other sets are
                    ' overwritten in place. Failures are ignored, and the converted value is still
                    ' returned.
                    If CInt(prop.Type) <> CustomProperty.tDate Then
                        Try
                            If psi = DLM.SEPropertySetNameIds.Custom Then
                                Me.unSet(setname, CStr(idName))
                                ' Compares with Date's default value, so a value that could not be
                                ' converted leaves the Custom property deleted.
                                If d <> Nothing Then
                                    Me.setPropertyByName(setname, CStr(idName), d)
                                    ' Es ist ein Problem:
                                    ' Manchmal lässt sich die Datum Eigenschaft nicht überschreiben
                                    ' Deshalb zuerst das Löschen. Aber auch dieses schlägt fehl.
                                End If
                            Else
                                ' psi = Link, DocSum
                                Me.setPropertyByID(setname, idName, d)

                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    Return New SEPropType(d, cc)

                Case SqlDbType.Float
                    Dim f As Double
                    Try
                        f = CDbl(prop.Value)
                    Catch ex As Exception
                        f = 0
                    End Try
                    ' Numbers are rewritten the same way: a text property holding "3" becomes a
                    ' numeric Custom property holding 3. A zero or unconvertible value is not
                    ' written back, so that property ends up deleted.
                    If CInt(prop.Type) <> CustomProperty.tNumber Then
                        Try
                            If psi = DLM.SEPropertySetNameIds.Custom Then
                                Me.unSet(setname, CStr(idName))
                                If f <> 0 Then
                                    Me.setPropertyByName(setname, CStr(idName), f)
                                End If
                            Else
                                ' psi = Link, DocSum
                                Me.setPropertyByID(setname, idName, f)

                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    Return New SEPropType(f, cc)

                Case SqlDbType.Int
                    Dim i As Integer
                    Try
                        i = CInt(prop.Value)
                    Catch ex As Exception
                        i = 0
                    End Try
                    ' Integer columns are also checked against tNumber, so a numeric property read
                    ' as Int is left as it is; CInt rounds fractions, with ties going to even.
                    If CInt(prop.Type) <> CustomProperty.tNumber Then
                        Try
                            If psi = DLM.SEPropertySetNameIds.Custom Then
                                Me.unSet(setname, CStr(idName))
                                If i <> 0 Then
                                    Me.setPropertyByName(setname, CStr(idName), i)
                                End If
                            Else
                                ' psi = Link, DocSum
                                Me.setPropertyByID(setname, idName, i)

                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    Return New SEPropType(i, cc)


                Case SqlDbType.Bit
                    Dim b As Boolean
                    Try
                        b = CBool(prop.Value)
                    Catch ex As Exception
                        b = False
                    End Try
                    ' Only True is written back to the Custom set, so a False flag stored with
                    ' another type ends with the property deleted.
                    If CInt(prop.Type) <> CustomProperty.tBoolean Then
                        Try
                            If psi = DLM.SEPropertySetNameIds.Custom Then

                                Me.unSet(setname, CStr(idName))

                                If b Then
                                    Me.setPropertyByName(setname, CStr(idName), b)
                                End If
                            Else
                                ' psi = Link, DocSum

                                Me.setPropertyByID(setname, idName, b)

                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    Return New SEPropType(b, cc)

                ' Column types other than the five handled above are reported and returned as
                ' empty.
                Case Else
                    Utils.ExceptionBox(String.Format("unbehandelter Type ({0})", DB.Config.DocColumn(fid).Type), Nothing)
                    Return New SEPropType(fid)
            End Select

        End Get
        Set(ByVal value As SEPropType)
            Dim idName As Object
            ' The write uses the same column configuration as the read: psi chooses the set, and
            ' the ID gives the name or the property ID.
            Dim psi As FastFinderCommons.DLM.SEPropertySetNameIds = DB.Config.DocColumn(fid).SEProperty.SetNameId
            Dim setName As String = FastFinderCommons.DLM.SEPropertySetNames(psi)

            idName = DB.Config.DocColumn(fid).SEProperty.ID 'NameId

            ' An empty ID means the field is not stored in the document, and the assignment is
            ' ignored.
            If (idName.ToString.Length = 0) Then
                Exit Property

            End If
            ' Only a set value with non-empty text is written; Nothing, an unset value or empty
            ' text goes to the removal branch below.
            If value IsNot Nothing AndAlso value.isSet AndAlso value.asString.Length > 0 Then


                ' Re-reads the current value through the getter, which may itself rewrite the
                ' property's type. When both texts match, nothing is written, so assigning an
                ' unchanged value does not modify the document.
                Dim getProp = Me.SEProp(fid)
                If getProp.isSet Then
                    If getProp.asString.Equals(value.asString) Then
                        Exit Property
                    End If
                End If

                If psi = DLM.SEPropertySetNameIds.Custom Then
                    ' A non-text column is deleted before it is written, so the property is
                    ' created again from value.Value rather than overwritten under its old type;
                    ' text columns are overwritten in place.
                    If DB.Config.DocColumn(fid).Type <> SqlDbType.NVarChar Then _
                    Me.unSet(setName, CStr(idName))
                    Me.setPropertyByName(setName, CStr(idName), value.Value)
                Else
                    ' psi = Link, DocSum
                    Me.setPropertyByID(setName, idName, value.Value)

                End If
            Else

                ' Removal: Custom properties are deleted. Properties in other sets are not
                ' deleted; they are overwritten with Nothing, or with the unset value's Value, and
                ' only while their current value is set.
                Select Case psi
                    Case DLM.SEPropertySetNameIds.Custom

                        Me.unSet(setName, CStr(idName))
                    Case Else
                        ' Property set wird zu löschen versucht.
                        Dim getProp As SEPropType
                        ' Exceptions from the read or the write are swallowed, so a failed clear
                        ' leaves the old value in place.
                        Try
                            getProp = SEProp(fid)
                            If getProp.isSet Then

                                If value Is Nothing Then
                                    Me.setPropertyByID(setName, idName, Nothing)
                                Else
                                    Me.setPropertyByID(setName, idName, value.Value)
                                End If

                            End If
                        Catch ex As Exception
                        End Try
                End Select

            End If
        End Set

    End Property
#Region "DLM"
    ''' <summary>
    ''' Integer state stored as text in the DLMState field. Reading an absent or non-numeric value
    ''' returns -1, and writing -1 removes the property; writing 3 stores the text "3", and a later
    ''' read returns 3.
    ''' </summary>
    Public Property DLMStatus() As Integer
        Get
            Try
                Dim statusProp As SEPropType = Me.SEProp(DLM.FieldIDs.DLMState)
                If statusProp.isSet AndAlso statusProp.asString.Length > 0 Then

                    Return CInt(statusProp.asString)
                Else
                    Return -1
                End If

            Catch ex As Exception
                Return -1
            End Try
        End Get
        Set(ByVal value As Integer)
            If value = -1 Then
                Me.SEProp(DLM.FieldIDs.DLMState) = Nothing
            Else

                Me.SEProp(DLM.FieldIDs.DLMState) = New SEPropType(CStr(value), Config.DocColumn(DLM.FieldIDs.DLMState))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns DLMStatus when getStatusByDLM holds; otherwise it returns the document's status enum
    ''' converted to an integer.
    ''' </summary>
    Public ReadOnly Property getStatus() As Integer
        Get
            If Me.getStatusByDLM Then
                Return Me.DLMStatus
            Else

                Return CInt(Me.SEDocument.Status)
            End If
        End Get
    End Property
    Public ReadOnly Property getStatusByDLM() As Boolean
        Get
            ' Needs both conditions: the document status is available, which updateForSave and
            ' updateForNewRevision set, and a DLM state of 0 or more.
            Return _SEDocument.Status = SolidEdgeFramework.DocumentStatus.igStatusAvailable AndAlso Me.DLMStatus > -1
        End Get
    End Property
    ''' <summary>
    ''' The getter reads DLMRevBez back. The setter also stamps the revision date with Now and sets
    ''' the revision author. When documentation is active, it writes per-revision Custom properties
    ''' whose names wrap the designation in configured prefixes and suffixes.
    ''' </summary>
    Property RevBez() As String
        Get
            Return Me.SEProp(DLM.FieldIDs.DLMRevBez).asString
        End Get
        Set(ByVal value As String)
            Me.SEProp(DLM.FieldIDs.DLMRevBez) = New SEPropType(value, Config.DocColumn(DLM.FieldIDs.DLMRevBez))
            Me.SEProp(DLM.FieldIDs.DLMRevDat) = New SEPropType(Now(), Config.DocColumn(DLM.FieldIDs.DLMRevDat))
            ' ALTE Version.
            Me.RevisionVon = Config.AsString(Configuration.ConfigItem.aktAutor)
            ' An empty configured author makes the assignment above remove DLMRevision. The getter
            ' then falls back to the per-revision author property, and only when that is empty too
            ' is the user name used.
            If Me.RevisionVon.Length = 0 Then Me.RevisionVon = GlobalDLM.UserName
            ' /ALTE Version.

            If Config.AsBoolean(Configuration.ConfigItem.DokumentationAktiv) Then
                Dim idName As String
                ' With a prefix "Rev_" and an empty suffix, the designation "B" gives the Custom
                ' name "Rev_B"; RevBez is read back from the document here, not taken from value.
                idName = Config.AsString(Configuration.ConfigItem.revBezName) & RevBez & Config.AsString(Configuration.ConfigItem.revBezNameZ)
                ' Nothing is written for an empty designation, for "0", " " or "_", or when the
                ' prefix and suffix are both empty, because the name would then equal the
                ' designation itself.
                If idName <> RevBez _
                            And RevBez.Length > 0 _
                                And RevBez <> "0" _
                                    And RevBez <> " " _
                                        And RevBez <> "_" _
                                            Then
                    Me.setPropertyByName("Custom", idName, value)
                End If

                idName = Config.AsString(Configuration.ConfigItem.revDatumName) & RevBez & Config.AsString(Configuration.ConfigItem.revDatumNameZ)
                If idName <> RevBez _
                            And RevBez.Length > 0 _
                                And RevBez <> "0" _
                                    And RevBez <> " " _
                                        And RevBez <> "_" _
                                            Then
                    ' The date is stored as day.month.year text, separately from the DLMRevDat
                    ' field set above.
                    Me.setPropertyByName( _
                            "Custom", _
                            idName, _
                            Format(Now, "dd.MM.yyyy"))
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns DLMRevText when it is set. Otherwise it reads the per-revision Custom text for the
    ''' current designation and, if that is non-empty, copies it into DLMRevText, so a read can
    ''' modify the document.
    ''' </summary>
    Property RevText() As String
        Get
            Dim sp As SEPropType = Me.SEProp(DLM.FieldIDs.DLMRevText)
            If sp.isSet Then
                Return sp.asString
            Else
                Dim nn As String = Config.AsString(Configuration.ConfigItem.revTextName) & RevBez & Config.AsString(Configuration.ConfigItem.revTextNameZ)
                Dim txt As String = CStr(Me.getPropertyByName("Custom", nn, ""))
                If txt.Length > 0 Then
                    Me.SEProp(DLM.FieldIDs.DLMRevText) = New SEPropType(txt, Config.DocColumn(DLM.FieldIDs.DLMRevText))
                End If
                Return txt
            End If
        End Get
        Set(ByVal value As String)
            Me.SEProp(DLM.FieldIDs.DLMRevText) = New SEPropType(value, Config.DocColumn(DLM.FieldIDs.DLMRevText))
            If Config.AsBoolean(Configuration.ConfigItem.DokumentationAktiv) Then
                Dim idName As String
                idName = Config.AsString(Configuration.ConfigItem.revTextName) & RevBez & Config.AsString(Configuration.ConfigItem.revTextNameZ)
                If idName <> RevBez _
                            And RevBez.Length > 0 _
                                And RevBez <> "0" _
                                    And RevBez <> " " _
                                        And RevBez <> "_" _
                                            Then
                    ' revTextLen limits only the per-revision copy, and 0 means no limit; with a
                    ' limit of 10, a 25-character text is stored there as its first 10 characters,
                    ' while DLMRevText keeps the full text.
                    Dim lenRevText As Integer = Config.AsInteger(Configuration.ConfigItem.revTextLen)
                    If lenRevText = 0 _
                        Or value.Length <= lenRevText _
                        Then
                        Me.setPropertyByName("Custom", idName, value)
                    Else
                        Me.setPropertyByName("Custom", idName, value.Substring(0, lenRevText))
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works like RevText for the revision author: DLMRevision is read first, and when it is unset
    ''' the per-revision Custom property is read and copied into it.
    ''' </summary>
    Property RevisionVon() As String
        Get
            Dim sp As SEPropType = Me.SEProp(DLM.FieldIDs.DLMRevision)
            If sp.isSet Then
                Return sp.asString
            Else

                Dim nn As String = Config.AsString(Configuration.ConfigItem.revVonName) & Me.RevBez & Config.AsString(Configuration.ConfigItem.revVonNameZ)
                Dim txt As String = CStr(Me.getPropertyByName("Custom", nn, ""))
                If txt.Length > 0 Then
                    Me.SEProp(DLM.FieldIDs.DLMRevision) = New SEPropType(txt, Config.DocColumn(DLM.FieldIDs.DLMRevision))
                End If

                Return txt
            End If

        End Get
        Set(ByVal value As String)
            ' Writes DLMRevision first, then, with documentation active, the per-revision author
            ' property under the same naming rules as RevBez.
            Me.SEProp(DLM.FieldIDs.DLMRevision) = New SEPropType(value, Config.DocColumn(DLM.FieldIDs.DLMRevision))


            If Config.AsBoolean(Configuration.ConfigItem.DokumentationAktiv) Then

                Dim idName As String
                idName = Config.AsString(Configuration.ConfigItem.revVonName) & RevBez & Config.AsString(Configuration.ConfigItem.revVonNameZ)
                If idName <> RevBez _
                            And RevBez.Length > 0 _
                                And RevBez <> "0" _
                                    And RevBez <> " " _
                                        And RevBez <> "_" _
                                            Then
                    Me.setPropertyByName("Custom", idName, value)
                End If
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' A draft takes the material from its first linked model when that model is a part,
    ''' sheet-metal or weldment type. Assemblies, other types and any failure give an empty string.
    ''' The setter applies the material through the application's material table.
    ''' </summary>
    Property Material() As String
        Get
            Select Case CInt(Me.SEDocument.Type)

                Case DocumentTypeConstants.igDraftDocument
                    Try
                        Dim PartModel As SolidEdgeDocument = Me.FirstModel
                        If PartModel IsNot Nothing Then
                            Select Case PartModel.Type
                                Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument, DocumentTypeConstants.igWeldmentAssemblyDocument
                                    Return ""
                                Case DocumentTypeConstants.igPartDocument, DocumentTypeConstants.igSyncPartDocument, DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument, DocumentTypeConstants.igWeldmentDocument
                                    ' A temporary wrapper gives the model the same field mapping;
                                    ' reading through it may rewrite the type of the model's
                                    ' property.
                                    Dim ffd As New FFDocument(PartModel)
                                    Return ffd.SEProp(DLM.FieldIDs.Material).asString
                                Case Else
                                    Return ""
                            End Select
                        Else
                            Return ""
                        End If
                    Catch
                        Return ""
                    End Try

                Case Else
                    Try
                        ' Other documents are read only when DB classifies their type as
                        ' mechanical modeling.
                        If DB.isMechanicalModelingTypeFromDocumentTypeConstants(SEDocument.Type) Then
                            Return Me.SEProp(DLM.FieldIDs.Material).asString
                        Else
                            Return ""
                        End If
                    Catch ex As Exception
                        Return ""
                    End Try
            End Select

        End Get
        Set(ByVal value As String)
            Try
                Dim i As Integer
                ' Reads the third dot-separated part of seApp.Version; a version string with fewer
                ' parts throws, and the Catch below then skips the whole assignment without a
                ' message.
                i = CInt(Split(seApp.Version, ".")(2))
                If SEVersion = 107 And i = 2 Then
                    ' 5.1.2 S.E.2018
                Else
                    seApp.GetMaterialTable().ApplyMaterial(SEDocument, value)

                    seApp.StartCommand(CType(32876, SolidEdgeCommandConstants))
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    ' Gewicht
    ' 1. ist Pflicht
    ' 2. aus der DLM-Property
    ' 3. aus SolidEdge-Eigenschaft
    ' 4. neue DLM_Gewicht's (Wenn neu und nicht geändert wurde)

    Private Function getGewichtPartDocument(ByVal SEPartDocument As SolidEdgePart.PartDocument) As Double
        ' Output buffers for GetPhysicalProperties; only status and masse are evaluated
        ' afterwards.
        Dim d1, d3, d4 As Double
        Dim d2() As Double = {0, 0, 0} 'Zentripunkt
        Dim d5() As Double = {0, 0, 0} 'Inertiemoment relativ zum Masstab
        Dim d6 As Double
        Dim d7 As Double                'Dichte
        Dim d8() As Double = {0, 0, 0, 0, 0, 0} ' 6 Werte, Aträgheitsmoment
        Dim d9(5) As Double
        Dim d10(2) As Double
        Dim d11(8) As Double
        Dim d12(2) As Double
        Dim d13(2) As Double 'Vektor Trägheitsachse
        Dim d14(2) As Double 'Vektor Trägheitsachse
        Dim d15(2) As Double 'Vektor Trägheitsachse
        Dim d16(2) As Double
        Dim status As Integer ' G
        Dim masse As Double ' Masse
        ' Es wird nur das erste Modell ausgewertet!!!

        For i = 1 To SEPartDocument.Models.Count
            Dim m As SolidEdgePart.Model = SEPartDocument.Models.Item(i)
            Try
                ' The first model whose status equals 1 supplies the mass; models whose call
                ' throws are skipped.
                m.GetPhysicalProperties(status, d4, d1, d7, d3, masse, d2, d5, d8, d10, d11, _
                d12, d6)
                If status = 1 Then
                    Return masse
                End If
            Catch ex As Exception

            End Try

        Next
        If masse = 0 Then
            ' Kein Part ist up to date
            ' Vllt die User-Eigenschaft:

            Try
                ' The user-defined mass is returned even when it is 0; getGewicht then falls back
                ' to DLM_Gewicht.
                SEPartDocument.GetUserPhysicalProperties(d7, d3, masse, d2, d5, d8, d10, d11, _
                d12)
                Return masse

            Catch ex As System.Exception
                ' Wird eine User-Eigenschaft nicht gefunden, wird eine COM-Exception ausgelöst().
            End Try

        End If
        ' 0 signals to getGewicht that no computed mass is available.
        Return 0

    End Function
    ' Gewicht durch  GetPhysicalProperties ermitteln
    Private Function getGewichtAssemblyDocument(ByVal SEAssemblyDocument As SolidEdgeAssembly.AssemblyDocument) As Double
        ' masse receives the assembly mass; the other variables only take up the remaining outputs
        ' of GetAssemblyPhysicalProperties.
        Dim masse As Double ' Ergebnis
        Dim d2, d3, d4 As Double
        Dim d5() As Double = {0, 0, 0}
        Dim d6() As Double = {0, 0, 0}
        Dim d7() As Double = {0, 0, 0}
        Dim d8, d9, d10, d11 As Double
        Dim d12(5) As Double
        Dim d13() As Double = {0, 0, 0}
        Dim d14() As Double = {0, 0, 0, 0, 0, 0}
        Dim d15() As Double = {0, 0, 0}
        Dim d16() As Double = {0, 0, 0, 0, 0, 0, 0, 0, 0}
        Dim d17() As Double = {0, 0, 0}
        Dim d18() As Double = {0, 0, 0}
        Dim d19() As Double = {0, 0, 0}
        Dim d21() As Double = {0, 0, 0}

        Dim f1, gueltig As Boolean

        ' Only up-to-date assembly physical properties are used. Otherwise, or when gueltig is
        ' False, the result is 0 and getGewicht falls back to DLM_Gewicht.
        If SEAssemblyDocument.PhysicalProperties.IsUpToDate Then

            Dim a As SolidEdgeAssembly.PhysicalProperties = SEAssemblyDocument.PhysicalProperties
            a.GetAssemblyPhysicalProperties(masse, d8, d2, d6, d7, d12, d17, d18, d19, d13, _
            d21, f1, gueltig)

            ' Wenn Ergebnis > 0 und gueltig = true
            If gueltig Then
                Return masse

            Else

                Return 0

            End If

        Else

            ' Geht nur während einer Sitzung exakt

            Return 0
        End If
    End Function
    ''' <summary>
    ''' Follows the same pattern as the part version: the first model with status 1 supplies the
    ''' mass, and the user physical properties are the fallback.
    ''' </summary>
    Private Function getGewichtSheetMetalDocument(ByVal SESheetMetalDocument As SolidEdgePart.SheetMetalDocument) As Double
        Dim d1, d2, d5 As Double
        Dim d3() As Double 'Zentripunkt
        Dim d4() As Double 'Inertiemoment relativ zum Masstab
        Dim d6 As Double
        Dim masse As Double                ' Masse
        Dim d8 As Double                'Dichte
        Dim d9 As Double
        Dim d10() As Double
        Dim d11() As Double
        Dim d12() As Double
        Dim d13() As Double
        Dim d14() As Double 'Vektor Trägheitsachse
        Dim d15() As Double 'Vektor Trägheitsachse
        Dim d16() As Double 'Vektor Trägheitsachse
        Dim d17() As Double
        Dim status As Integer ' G
        ' Es wird nur das erste Modell ausgewertet!!!
        For i = 1 To SESheetMetalDocument.Models.Count
            Dim m As SolidEdgePart.Model = SESheetMetalDocument.Models.Item(i)

            Try
                m.GetPhysicalProperties(status, d2, d5, d9, d6, masse, d3, d4, d10, d12, d11, _
                d13, d8)
            Catch ex As Exception
            End Try

            ' As for parts, the first model with status = 1 supplies the mass.
            If status = 1 Then
                Return masse
            End If
        Next

        If masse = 0 Then
            ' Kein Part ist up to date
            ' Vllt die User-Eigenschaft:

            Try
                SESheetMetalDocument.GetUserPhysicalProperties(d9, d6, masse, d3, d4, d10, d12, d11, _
                                                         d13)
                Return masse

            Catch ex As System.Exception
                ' Wird eine User-Eigenschaft nicht gefunden, wird eine COM-Exception ausgelöst().
            End Try

        End If
        Return 0

    End Function
    ''' <summary>
    ''' Reads the WeldmentModels collection with its own GetPhysicalProperties signature, using
    ''' fresh buffers for each model, then falls back to the user physical properties like the other
    ''' part types.
    ''' </summary>
    Private Function getGewichtWeldmentDocument(ByVal SEWeldmentDocument As SolidEdgePart.WeldmentDocument) As Double
        Dim d1, d2, masse As Double
        Dim d3() As Double = {0, 0, 0} 'Zentripunkt
        Dim d4() As Double = {0, 0, 0} 'Inertiemoment relativ zum Masstab
        Dim d6() As Double = {0, 0, 0}
        Dim d8 As Double                'Dichte
        Dim d9() As Double = {0, 0, 0, 0, 0, 0} ' 6 Werte, Aträgheitsmoment
        Dim d10(5) As Double
        Dim d11(2) As Double
        Dim d12(8) As Double
        Dim d13(2) As Double
        Dim d14(2) As Double 'Vektor Trägheitsachse
        Dim d15(2) As Double 'Vektor Trägheitsachse
        Dim d16(2) As Double 'Vektor Trägheitsachse
        Dim d17(2) As Double
        Dim f As Integer ' G
        ' Es wird nur das erste Modell ausgewertet!!!
        For i = 1 To SEWeldmentDocument.WeldmentModels.Count
            Dim m As SolidEdgePart.WeldmentModel = SEWeldmentDocument.WeldmentModels.Item(i)
            Dim wd1(2), wd4(2), wd6(5), wd9(2), wd10(8), wd15(2) As Double
            Dim wd2, wd3, wMasse, wd8 As Double
            Dim wStatus As Integer
            m.GetPhysicalProperties(wStatus, wd2, wd3, wMasse, wd1, wd4, wd6, wd9, wd10, wd15, wd8)
            ' The first weldment model with wStatus = 1 returns its mass wMasse. An exception here is
            ' not caught in this loop and reaches the handler in getGewicht, which turns it into 0.
            If wStatus = 1 Then
                Return wMasse
            End If
        Next

        If masse = 0 Then
            ' Kein Part ist up to date
            ' Vllt die User-Eigenschaft:

            Try
                SEWeldmentDocument.GetUserPhysicalProperties(d1, d2, masse, d3, d4, d9, d11, d12, d13)
                Return masse

            Catch ex As System.Exception
                ' Wird eine User-Eigenschaft nicht gefunden, wird eine COM-Exception ausgelöst().
            End Try

        End If
        Return 0

    End Function

    ''' <summary>
    ''' False after a getGewicht call that had to use DLM_Gewicht; it is True before any weight has
    ''' been read.
    ''' </summary>
    Private _GewichtIsUpToDate As Boolean = True
    Public ReadOnly Property isGewichtUpToDate() As Boolean
        Get
            Return _GewichtIsUpToDate
        End Get
    End Property
    ''' <summary>
    ''' Dispatches on the document type to the matching mass routine, and a draft recurses into its
    ''' first model. An exception, an unknown type or a zero mass gives 0, which switches to the
    ''' stored Custom DLM_Gewicht (default 0) and marks the weight as not current.
    ''' </summary>
    Private Function getGewicht(ByVal SEDoc As SolidEdgeDocument) As Double
        Dim Gewicht As Double = 0

        ' Diese Funktion gilt erst in Version >= 1.3
        ' Problem Custom 'Gobal.DLM.Gewicht' löst Fehler aus:
        ' Wahrscheinlich Getypten im this-Indexer

        ' Gewicht aus dem Document
        ' Set before the computation, so a draft keeps the False that the call for its model
        ' leaves when that model's weight is not current.
        _GewichtIsUpToDate = True
        Try

            Select Case CInt(SEDoc.Type)
                Case DocumentTypeConstants.igPartDocument
                    Gewicht = getGewichtPartDocument(CType(SEDoc, SolidEdgePart.PartDocument))
                Case DocumentTypeConstants.igDraftDocument
                    Dim FirstModel As SolidEdgeDocument = Me.FirstModel
                    If FirstModel IsNot Nothing Then
                        ' The fallback inside this recursive call, and the one after it, both read
                        ' DLM_Gewicht from this draft, not from the model, because the property
                        ' helpers use _SEDocument.
                        Gewicht = getGewicht(FirstModel)
                    Else
                        Gewicht = 0
                    End If
                Case DocumentTypeConstants.igAssemblyDocument
                    Gewicht = getGewichtAssemblyDocument(CType(SEDoc, SolidEdgeAssembly.AssemblyDocument))
                Case DocumentTypeConstants.igSheetMetalDocument
                    Gewicht = getGewichtSheetMetalDocument(CType(SEDoc, SolidEdgePart.SheetMetalDocument))
                Case DocumentTypeConstants.igUnknownDocument
                    Gewicht = 0
                Case DocumentTypeConstants.igWeldmentDocument
                    Gewicht = getGewichtWeldmentDocument(CType(SEDoc, SolidEdgePart.WeldmentDocument))
                Case DocumentTypeConstants.igWeldmentAssemblyDocument
                    Gewicht = getGewichtAssemblyDocument(CType(SEDoc, SolidEdgeAssembly.AssemblyDocument))
                Case DocumentTypeConstants.igSyncPartDocument
                    Gewicht = getGewichtPartDocument(CType(SEDoc, SolidEdgePart.PartDocument))
                Case DocumentTypeConstants.igSyncSheetMetalDocument
                    Gewicht = getGewichtSheetMetalDocument(CType(SEDoc, SolidEdgePart.SheetMetalDocument))
                Case DocumentTypeConstants.igSyncAssemblyDocument
                    Gewicht = getGewichtAssemblyDocument(CType(SEDoc, SolidEdgeAssembly.AssemblyDocument))
                Case Else
                    Gewicht = 0
            End Select
        Catch ex As Exception
            Gewicht = 0
        End Try
        ' A real mass of exactly 0 cannot be told apart from a failure, so it also takes the
        ' stored value.
        If Gewicht = 0 Then
            _GewichtIsUpToDate = False
            Return CDbl(Me.getPropertyByName("Custom", "DLM_Gewicht", 0))
        Else
            Return Gewicht
        End If
    End Function
    Public ReadOnly Property getGewichtNormiert() As Double
        Get
            ' The value is in kg, the unit that getGewichtInGewichtsEinheit converts from.
            Return getGewicht(SEDocument)
        End Get
    End Property

    ' Das größte Problem sind die Assemblys.
    ' Hier können die Module verschiedene Gewichtsmasse haben.
    ' Welche soll genommen werden? Als Trick nimmt man einfach das erste Modul
    ' Alternativ wäre es möglich die Assembly in ihrer UserSit abzuspeichern und dann zu verwenden.

    Private Function getPositionOfMass() As Integer
        ' Index of the mass entry in UnitsOfMeasure; the unit, label, precision and conversion
        ' helpers all share it.
        Return 5 ' Masse
    End Function
    ''' <summary>
    ''' Unit code of the mass entry; a draft uses its first model, and a draft without a model
    ''' reports 5, which the conversion treats as kg.
    ''' </summary>
    Public ReadOnly Property getGewichts_Einheit() As Integer
        Get
            If SEDocument.Type = DocumentTypeConstants.igDraftDocument Then
                Dim d As SolidEdgeDocument = Me.FirstModel
                If d IsNot Nothing Then 'Gewicht aus dem Document
                    Dim u As SolidEdgeFramework.UnitOfMeasure = d.UnitsOfMeasure.Item(getPositionOfMass)
                    Return u.Units
                Else
                    Return 5 ' Kein Modell: kg
                End If

            Else
                Return Me.SEDocument.UnitsOfMeasure.Item(getPositionOfMass).Units
            End If

        End Get
    End Property
    Public ReadOnly Property getGewichtInGewichtsEinheit() As Double
        Get
            Dim g As Double = 0, ge As Integer
            ' Liest die Gewichtseinheit von SE und wandelt von kg in die akt.
            ' Konvertierungsfaktoren aus dem SE-Entwicklerhandbuch
            ge = getGewichts_Einheit
            ' Converts the kg value by a fixed factor for each unit code: 2.5 kg with code 6 gives
            ' 2500, and an unlisted code gives 0. The unit and the weight are both read again on
            ' every call.
            g = Me.getGewichtNormiert
            Select Case ge
                Case 6 ' g
                    Return 1000.0 * g
                Case 5 ' kg
                    Return g
                Case 7 ' Mg
                    Return 0.001 * g
                Case 4
                    Return g * 0.001102311311
                Case 2 ' lbm
                    Return g / 0.45359237
                Case 1
                    Return g * 0.005710147155
                Case 0 ' Slug
                    Return g / 14.5939
                Case 3
                    Return g * 0.000984206528
                Case 8 ' Tonne
                    Return g * 0.001
                Case Else
                    Return 0
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Stores the current computed weight in Custom DLM_Gewicht. A missing property, or one that is
    ''' not a number, is deleted and created again; a number is rewritten only when it differs.
    ''' Without a computable mass, getGewichtNormiert returns DLM_Gewicht itself, so the stored
    ''' value stays the same.
    ''' </summary>
    Public Sub setGewicht()
        Dim gewichtProp As New CustomProperty(getPropertyObject("Custom", "DLM_Gewicht", True))
        ' A CustomProperty built from Nothing has type tUnKnown, so a missing property also takes
        ' this branch.
        If gewichtProp.Type <> CustomProperty.tNumber Then ' Falscher Type oder leer
            Me.unSet("Custom", "DLM_Gewicht")
            Me.setPropertyByName("Custom", "DLM_Gewicht", getGewichtNormiert)
        Else
            Dim gewicht As Double = getGewichtNormiert
            If CDbl(gewichtProp.Value) <> gewicht Then
                Me.setPropertyByName("Custom", "DLM_Gewicht", getGewichtNormiert)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Maps the document's mass unit code to the label shown after the number; an unlisted code
    ''' gives an empty label.
    ''' </summary>
    Private Function getGewichtseinheit(ByVal SEDoc As SolidEdgeDocument) As String
        Dim einheit As Integer
        einheit = SEDoc.UnitsOfMeasure.Item(getPositionOfMass).Units
        Select Case einheit
            Case 6
                Return "g"
            Case 5
                Return "kg"
            Case 7
                Return "Mg"
            Case 4
                Return "NettoTonne"
            Case 2
                Return "lbm"
            Case 1
                Return "SlInch"
            Case 0
                Return "Slug"
            Case 3
                Return "Tonne(US)"
            Case 8
                Return "Tonne"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' A draft without a model gets an empty label here, while getGewichts_Einheit reports code 5
    ''' for the same case, so the number is converted as kg but shown without a unit.
    ''' </summary>
    Private Function getGewichtseinheit() As String
        If SEDocument.Type = DocumentTypeConstants.igDraftDocument Then
            Dim d As SolidEdgeDocument = Me.FirstModel
            If d IsNot Nothing Then 'Gewicht aus dem Document
                Return getGewichtseinheit(d)
            Else
                Return ""
            End If
        Else
            ' Alles andere ist IMO erlaubt
            Return getGewichtseinheit(Me.SEDocument)

        End If
    End Function

    ''' <summary>
    ''' Builds the display text from a format with as many decimals as the unit's Precision,
    ''' followed by the unit label; Precision 2, 2.5 kg and code 5 give "2.50 kg", with the decimal
    ''' separator of the current culture.
    ''' </summary>
    Public ReadOnly Property getGewichtsAnzeige() As String
        Get
            ' Rückgabewert : Stellen nach dem Komma
            Dim stellen As Integer
            If Me.SEDocument.Type = DocumentTypeConstants.igDraftDocument Then
                Dim d As SolidEdgeDocument = Me.FirstModel
                If d IsNot Nothing Then ' Gewicht aus dem Document
                    stellen = d.UnitsOfMeasure.Item(getPositionOfMass).Precision
                Else
                    stellen = 0
                End If

            Else
                stellen = Me.SEDocument.UnitsOfMeasure.Item(getPositionOfMass).Precision
            End If
            Dim ms As String = "0."
            ' With Precision 0 no decimal digits are added to the format.
            For i As Integer = 1 To stellen
                ms = ms & "0"
            Next
            Return Format(getGewichtInGewichtsEinheit, ms) & " " & getGewichtseinheit()
        End Get
    End Property


#Region "Hauptwert"
    ''' <summary>
    ''' Reads a main value from the document variable named by DLM.HauptwertColumn. If that is
    ''' unavailable, it reads the Custom property named by DLM.HauptwertPropertyName, and otherwise
    ''' returns 0. FromVariables is True only when the variable supplied the value.
    ''' </summary>
    Public Function getHauptwert(ByVal hw As DLM.Hauptwert, _
                                 Optional ByRef FromVariables As Boolean = False) As Double
        ' Neue Version 2016.07
        Try
            Dim hwTempKonv As Double
            Dim v As Variables = SEDocument.Variables
            Dim columnName As String = DLM.HauptwertColumn(hw)
            Try
                ' Variable values are multiplied by 1000, so 0.25 becomes 250; the Custom fallback
                ' below is returned unscaled.
                hwTempKonv = v.Translate(columnName).Value * 1000
                FromVariables = True
                Return hwTempKonv
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        FromVariables = False
        Try
            ' A missing property returns Nothing, which CDbl turns into 0; non-numeric text throws
            ' and also ends in 0.
            Return CDbl(getPropertyByName("Custom", DLM.HauptwertPropertyName(hw), Nothing))
        Catch ex As Exception
        End Try
        Return 0

    End Function
#End Region

#Region "Zus Doku"
    ''' <summary>
    ''' Exposes the Custom properties ZusDoku_00 to ZusDoku_99 as an array of strings.
    ''' </summary>
    Property ZusDoku() As String()
        Get
            Dim MaxZusDoku As Integer = 99 ' DLMExportTools.ZusDokuCount
            ' t(99) declares 100 elements, with indexes 0 to 99, one for each name.
            Dim t(MaxZusDoku) As String
            For i = 0 To MaxZusDoku
                t(i) = CStr(Me.getPropertyByName("Custom", "ZusDoku_" & Format(i, "00"), Nothing))
            Next
            Return t
        End Get
        Set(ByVal value As String())
            Dim i As Integer
            Dim s As String
            For i = 0 To value.Length - 1
                ' Names use two digits, so index 7 becomes ZusDoku_07; index 100 and above would
                ' get three digits.
                s = "ZusDoku_" & Format(i, "00")
                ' Nothing deletes that slot. Slots beyond the array's length are left unchanged,
                ' so a shorter array does not clear the higher properties.
                If value(i) Is Nothing Then
                    Me.unSet("Custom", s)
                Else
                    Me.setPropertyByName("Custom", s, value(i))
                End If
            Next
        End Set
    End Property
#End Region


#Region "Schneiden"
    ''' <summary>
    ''' Flag stored by ID 14 in ExtendedSummaryInformation, used only for the types that
    ''' hasNichtSchneiden accepts; other types read False and ignore writes.
    ''' </summary>
    Public Property NichtSchneiden() As Boolean
        Get
            If Me.hasNichtSchneiden(Me.SEDocument.Type) Then
                ' A missing property, or one whose value is Nothing, reads as the default False.
                Return Me.getPropertyByID("ExtendedSummaryInformation", 14, False)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If Me.hasNichtSchneiden(Me.SEDocument.Type) Then
                Me.setPropertyByID("ExtendedSummaryInformation", 14, value)
            End If
        End Set


    End Property

    ''' <summary>
    ''' Accepts part and sheet-metal documents, including their sync variants; every other type
    ''' gives False.
    ''' </summary>
    Friend Function hasNichtSchneiden(ByVal Type As DocumentTypeConstants) As Boolean
        Try
            Select Case Type
                Case DocumentTypeConstants.igPartDocument, _
                    DocumentTypeConstants.igSheetMetalDocument, _
                    DocumentTypeConstants.igSyncPartDocument, _
                    DocumentTypeConstants.igSyncSheetMetalDocument
                    Return True
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Maßstab"

    ''' <summary>
    ''' Lists the distinct scales of the views on the draft's active sheet as ratio text separated
    ''' by "; ". The result is copied to the clipboard and returned. Non-drafts give an empty
    ''' string, and at most 50 views are read, after a warning box.
    ''' </summary>
    Public ReadOnly Property getMassstab() As String
        Get
            If Me.SEDocument.Type <> DocumentTypeConstants.igDraftDocument Then
                Return ""
            Else
                Dim d As SolidEdgeDraft.DraftDocument = CType(Me.SEDocument, SolidEdgeDraft.DraftDocument)
                ' The array has 51 slots; index cDV, which the duplicate loop reads, is never
                ' filled and stays 0.
                Dim ms(50) As Double
                Dim cDV As Integer = d.ActiveSheet.DrawingViews.Count
                If cDV > 50 Then
                    MsgBox("Es werden maximal 50 Ansichten verarbeitet!", MsgBoxStyle.Exclamation, "50 Ansichten")
                    cDV = 50
                End If

                Dim i1 As Integer = 1
                Dim dv As SolidEdgeDraft.DrawingView
                For i1 = 1 To cDV
                    Try
                        dv = d.ActiveSheet.DrawingViews.Item(i1)
                    Catch ex As Exception
                        Debug.WriteLine(Now() & ": " & ex.Message)

                    End Try
                    dv = d.ActiveSheet.DrawingViews.Item(i1)


                    ' The scale of view i1 goes to slot i1 - 1, so slots 0 to cDV - 1 hold the
                    ' views in order.
                    ms(i1 - 1) = dv.ScaleFactor
                Next
                ' Avoid double-entries
                If cDV > 1 Then
                    For i1 = 0 To cDV - 1
                        For i2 = i1 + 1 To cDV
                            ' Scales are compared after rounding to hundredths: 0.333 and 0.334
                            ' both give 34, so the later one is zeroed and left out of the list.
                            If CInt((ms(i2) + 0.005) * 100) = CInt((ms(i1) + 0.005) * 100) Then
                                ms(i2) = 0
                            End If
                        Next
                    Next
                End If

                Dim ret As String = ""
                For i = 0 To cDV - 1
                    If ms(i) <> 0 Then
                        ' Scales above 1 are written as n:1 and others as 1:n, so 2 gives "2:1"
                        ' and 0.25 gives "1:4"; zeroed duplicates are skipped.
                        If ms(i) > 1 Then
                            ret = ret & Format(ms(i), "0.##") & ":1; "
                        Else
                            ret = ret & "1:" & Format(1 / ms(i), "0.##") & "; "
                        End If
                    End If

                Next
                Dim l As Integer = ret.Length
                ' Drops the "; " after the last entry; an empty list stays empty.
                If l > 2 Then ret = ret.Substring(0, l - 2)
                ' Every read of this property replaces the clipboard contents, including the read
                ' made by setMassstab.
                System.Windows.Forms.Clipboard.Clear()
                System.Windows.Forms.Clipboard.SetDataObject(ret)

                Return ret
            End If
        End Get
    End Property

    Public Sub setMassstab()
        ' Stores the scale text in Custom DLM_Massstab; as a side effect, getMassstab also puts
        ' that text on the clipboard.
        Me.setPropertyByName("Custom", "DLM_Massstab", getMassstab)
    End Sub
#End Region

    ''' <summary>
    ''' Holds the name, value and type code of one property apart from the document; BenDef passes
    ''' these to callers and takes them back. The constants are the codes compared with
    ''' Property.Type, and KnownTypes gives their display names.
    ''' </summary>
    Public Class CustomProperty

        ''' <summary>
        ''' Type given to a CustomProperty built from Nothing.
        ''' </summary>
        Public Const tUnKnown As Integer = -1
        Public Const tNumber As Integer = 3
        Public Const tNumber1 As Integer = 5
        Public Const tBoolean As Integer = 11
        Public Const tString As Integer = 30
        Public Const tString1 As Integer = 31
        Public Const tDate As Integer = 64
        ''' <summary>
        ''' AllOtherCustom skips this type code, and KnownTypes does not list it, so SEProp reports
        ''' it as unknown.
        ''' </summary>
        Public Const tillegalOLEDatum As Integer = 7


        Private _name As String
        Private _value As Object
        Private _type As Integer
        ''' <summary>
        ''' Shared table from type code to display name, built on the first call to KnownTypes.
        ''' </summary>
        Private Shared _knowntypes As Hashtable = Nothing

        Public Sub New(ByVal name As String, ByVal value As Object, ByVal type As Integer)
            Me._name = name
            Me._value = value
            Me._type = type
        End Sub
        ''' <summary>
        ''' Reads the name, value and type once, when the object is built.
        ''' </summary>
        Public Sub New(ByVal p As SolidEdgeFramework.Property)

            If p IsNot Nothing Then
                Me._name = p.Name
                Me._value = p.Value
                Me._type = CInt(p.Type)

            Else
                Me._name = ""
                Me.Value = Nothing
                Me._type = CustomProperty.tUnKnown
            End If
        End Sub
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                Me._name = value
            End Set
        End Property

        Public Property Type() As Integer
            Get
                Return Me._type
            End Get
            Set(ByVal value As Integer)
                Me._type = value
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                Me._value = value
            End Set
        End Property
        ''' <summary>
        ''' The setter parses the text according to Type. Numbers and Booleans fall back to 0 and
        ''' False, dates fall back to Date.MinValue for empty or invalid text, and every other type
        ''' keeps the text as given; with tNumber, "abc" stores 0.
        ''' </summary>
        Public Property ValueAsString() As String
            Get
                Return Me.Value.ToString()
            End Get
            Set(ByVal value As String)
                Select Case Me.Type
                    Case CustomProperty.tNumber
                        Try

                            Me.Value = CDbl(value)
                        Catch ex As Exception
                            Me.Value = CDbl("0")
                        End Try
                    Case CustomProperty.tBoolean
                        Try
                            Me.Value = CBool(value)
                        Catch ex As Exception
                            Me.Value = False
                        End Try
                    Case CustomProperty.tDate
                        Try

                            If value.Length > 0 Then
                                Me.Value = CDate(value)
                            Else
                                Me.Value = Date.MinValue
                            End If
                        Catch ex As Exception
                            Me.Value = Date.MinValue
                        End Try
                    Case CustomProperty.tString, CustomProperty.tString1
                        Me.Value = value
                    Case Else
                        Me.Value = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' tDate gives "Datum", and a code of 7 gives "Unbekannt (7)".
        ''' </summary>
        Public ReadOnly Property TypeAsString() As String
            Get
                If CustomProperty.KnownTypes.ContainsKey(Me.Type) Then
                    Return CStr(CustomProperty.KnownTypes(Me.Type))
                Else
                    Return String.Format("Unbekannt ({0})", Me.Type)
                End If
            End Get
        End Property


        ''' <summary>
        ''' "Text" and "Zahl" each appear under two codes, so a display name does not identify a
        ''' single code.
        ''' </summary>
        Public Shared Function KnownTypes() As Hashtable
            If _knowntypes Is Nothing Then


                Dim h As New Hashtable
                h.Add(CustomProperty.tString, "Text")
                h.Add(CustomProperty.tString1, "Text")
                h.Add(CustomProperty.tNumber, "Zahl")
                h.Add(CustomProperty.tNumber1, "Zahl")
                h.Add(CustomProperty.tBoolean, "Ja oder Nein")
                h.Add(CustomProperty.tDate, "Datum")

                _knowntypes = h
            End If
            Return _knowntypes
        End Function
    End Class

#Region "CustomPorperties"

    Public Property BenDef() As CustomProperty()
        Get
            Dim al As New ArrayList
            Dim type As Integer
            Dim value As Object

            ' Takes one snapshot of each property that AllOtherCustom returns.
            For Each p As SolidEdgeFramework.Property In AllOtherCustom()
                value = p.Value
                type = CInt(p.Type)

                al.Add(New CustomProperty(p.Name, value, type))

            Next
            Return CType(al.ToArray(GetType(CustomProperty)), CustomProperty())

        End Get
        Set(ByVal value As CustomProperty())

            'Get all Defined Custom Properties
            Dim al As New ArrayList
            ' Makes the user-defined Custom properties match the array: each entry is written by
            ' name, and each previously present user-defined property missing from the array is
            ' deleted. Reserved and column properties never appear in the old list, so they are
            ' never deleted here, but they are overwritten if the array names them.
            Dim c As CustomProperty
            For Each c In Me.BenDef
                al.Add(c.Name)
            Next
            For Each c In value
                ' Names still in al after this loop are the ones deleted at the end.
                If al.Contains(c.Name) Then      ' Property wird gesetzt
                    al.Remove(c.Name)
                End If
                ' Written whether or not the value has changed.
                Me.setPropertyByName("Custom", c.Name, c.Value)

            Next
            ' Properties die nicht mehr existieren sollen werden jetzt
            ' gelöscht
            For Each name As String In al
                Me.unSet("Custom", name)
            Next

        End Set
    End Property
#End Region


#Region "Property Customs"
    Friend Function getCustomProperty( _
             ByVal Name As String) As Object
        ' Returns the Custom property's value, or an empty string when no property of that name
        ' exists.
        Return getProperty("Custom", Name, "", True)
    End Function
    Friend Sub setCustomProperty( _
            ByVal Name As String, _
            ByVal Value As Object)
        Me.setPropertyByName("Custom", Name, Value)
    End Sub
#End Region

#Region "Property Funktionen"
    ' NameID: Wenn ByName true, dann Name, ansonsten ByID

    Private Function getPropertyObject(ByVal SetName As String, ByVal IDName As Object, ByVal ByName As Boolean) As SolidEdgeFramework.Property
        ' By-name lookups scan the names first, so a missing name returns Nothing instead of
        ' calling Item. By-ID lookups return Nothing when the value is Nothing. Any exception,
        ' such as an unknown set name, also gives Nothing.
        Try
            Dim propS As PropertySets = CType(_SEDocument.Properties, PropertySets)
            Dim propertySet As Properties = propS.Item(SetName)
            If ByName Then
                If Me.hasPropertyByName(propertySet, CStr(IDName)) Then
                    Return propertySet.Item(IDName)

                Else
                    Return Nothing
                End If
            Else
                Dim t As SolidEdgeFramework.Property = propertySet.PropertyByID(IDName)

                If t.Value Is Nothing Then
                    Return Nothing
                Else
                    Return propertySet.PropertyByID(IDName)
                End If
            End If


        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function getProperty( _
          ByVal SetName As String, _
          ByVal IDName As Object, _
           ByVal DefaultValue As Object, _
            ByVal ByName As Boolean _
        ) As Object

        ' A missing property gives DefaultValue; a property found by name returns its value, even
        ' when that value is Nothing.
        Dim p As SolidEdgeFramework.Property = Me.getPropertyObject(SetName, IDName, ByName)

        If p Is Nothing Then
            Return DefaultValue
        Else

            Return p.Value
        End If
    End Function
    Private Function getPropertyByName( _
           ByVal SetName As String, _
           ByVal Name As String, _
            ByVal DefaultValue As Object _
        ) As Object
        Return Me.getProperty(SetName, Name, DefaultValue, True)
    End Function

    Private Function getPropertyByID( _
            ByVal SetName As String, _
            ByVal ID As Object, _
             ByVal DefaultValue As Object _
         ) As Object
        Return Me.getProperty(SetName, ID, DefaultValue, False)

    End Function
    ''' <summary>
    ''' Linear scan of the 1-based collection; getPropertyObject, isSet and unSet repeat it on every
    ''' call.
    ''' </summary>
    Private Function hasPropertyByName(ByVal properties As Properties, ByVal Name As String) As Boolean
        Dim p As SolidEdgeFramework.Property
        For i = 1 To properties.Count
            p = properties.Item(i)
            If p.Name = Name Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub setPropertyByName( _
          ByVal SetName As String, _
          ByVal Name As String, _
           ByVal Value As Object _
       )
        Me.setProperty(SetName, Name, Value, True)

    End Sub
    Private Sub setPropertyByID( _
    ByVal SetName As String, _
    ByVal ID As Object, _
    ByVal Value As Object _
    )
        Me.setProperty(SetName, ID, Value, False)

    End Sub

    ''' <summary>
    ''' Unlike unSet and getPropertyObject, lets an exception from an unknown set name reach the
    ''' caller.
    ''' </summary>
    Private Function isSet(ByVal SetName As String, ByVal Name As String) As Boolean
        Dim propSet As SolidEdgeFramework.PropertySets
        propSet = CType(_SEDocument.Properties, SolidEdgeFramework.PropertySets)
        Dim Prop As SolidEdgeFramework.Properties = propSet.Item(SetName)
        Return hasPropertyByName(Prop, Name)

    End Function
    ''' <summary>
    ''' Deletes a property by name when it is present. Missing properties and failures of Delete are
    ''' both ignored, so callers cannot tell whether the property is gone; the SEProp getter and
    ''' setter call it before creating a property again with another type.
    ''' </summary>
    Private Sub unSet(ByVal SetName As String, ByVal Name As String)
        Try


            Dim propSet As SolidEdgeFramework.PropertySets
            propSet = CType(_SEDocument.Properties, SolidEdgeFramework.PropertySets)
            Dim Prop As SolidEdgeFramework.Properties = propSet.Item(SetName)
            If hasPropertyByName(Prop, Name) Then
                Dim p As SolidEdgeFramework.Property = Prop.Item(Name)
                p.Delete()
            End If
        Catch
        End Try
    End Sub
#End Region




End Class
