Imports SolidEdgeFramework
Imports FastFinderCommons

Partial Friend Class FFDocument

    Partial Public Class SEPropType
        ''' <summary>
        ''' An unset value of the field: text "", numbers 0.
        ''' </summary>
        Public Sub New(ByVal fid As FastFinderCommons.DLM.FieldIDs)
            _s = ""
            _fid = fid
        End Sub
    End Class

    ''' <summary>
    ''' True for a custom property that holds a column of tsDoks; the form shows it in that field.
    ''' </summary>
    Private Function isColumnProperty(ByVal name As String) As Boolean
        Return DLM.tsDoks.Fields.Any(Function(f)
                                         If f.FieldID = DLM.FieldIDs.none Then Return False
                                         Dim p As DLM.SEProperty = Config.DocColumn(f.FieldID).SEProperty
                                         Return p IsNot Nothing AndAlso p.SetNameId = DLM.SEPropertySetNameIds.Custom AndAlso CStr(p.ID) = name
                                     End Function)
    End Function

    ''' <summary>
    ''' The default indexer SEProp under the names Addin.vb and MetadatenForm use.
    ''' </summary>
    Public Property Item(ByVal fid As FastFinderCommons.DLM.FieldIDs) As SEPropType
        Get
            Return SEProp(fid)
        End Get
        Set(ByVal value As SEPropType)
            SEProp(fid) = value
        End Set
    End Property

    Public Property PropertyItems(ByVal fid As FastFinderCommons.DLM.FieldIDs) As SEPropType
        Get
            Return SEProp(fid)
        End Get
        Set(ByVal value As SEPropType)
            SEProp(fid) = value
        End Set
    End Property

    ''' <summary>
    ''' By name (Custom): overwrites an existing property or adds it. By id: sets the value of
    ''' the property with that id, Nothing included.
    ''' </summary>
    Private Sub setProperty(ByVal setName As String, ByVal idName As Object, ByVal value As Object, ByVal byName As Boolean)
        Dim props As Properties = CType(_SEDocument.Properties, PropertySets).Item(setName)
        If Not byName Then
            props.PropertyByID(idName).Value = value
        ElseIf hasPropertyByName(props, CStr(idName)) Then
            props.Item(idName).Value = value
        Else
            props.Add(CStr(idName), value)
        End If
    End Sub
End Class
