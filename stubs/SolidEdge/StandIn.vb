' Stand-in for Solid Edge (not a CAD program): the one plain XML file format of .par/.psm/.pwd/.asm/.dft
' documents and the in-process document objects. The host stand-in, SolidEdgeFileProperties and
' RevisionManager all read and write these files through the classes below.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports SolidEdgeFramework

Namespace SolidEdgeStandIn

    ''' <summary>File layout: root SolidEdgeDocument (kind, status, created, saved, fop, mass, userMass,
    ''' massUnit, precision) holding PropertySet(name)/Property(name|id, type, clr), Variable(name, value),
    ''' Link(path, count, fop), View(scale, upToDate) and Member(name) with its own PropertySets.</summary>
    Public Module FileFormat
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Public Function NewDocument(kind As DocumentTypeConstants, version As String) As XDocument
            Return New XDocument(New XElement("SolidEdgeDocument", New XAttribute("kind", CInt(kind)),
                New XAttribute("status", 0), New XAttribute("created", version)))
        End Function

        ''' <summary>The element holding the property sets of "file" or "file.asm!member".</summary>
        Public Function PropertyRoot(FileName As String) As XElement
            Dim file = BaseName(FileName)
            Dim root = XDocument.Load(file).Root
            If file = FileName Then Return root
            Dim member = FileName.Substring(file.Length + 1)
            Return root.Elements("Member").First(Function(m) CStr(m.Attribute("name")) = member)
        End Function

        Public Function BaseName(FileName As String) As String
            Dim i = FileName.LastIndexOf("!"c)
            Return If(i > 0, FileName.Substring(0, i), FileName)
        End Function

        Public Function Resolve(baseFile As String, p As String) As String
            If Path.IsPathRooted(p) OrElse baseFile Is Nothing Then Return p
            Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(BaseName(baseFile)), p))
        End Function

        Public Function Num(e As XElement, name As String, Optional def As Double = 0) As Double
            Dim a = e.Attribute(name)
            Return If(a Is Nothing, def, Double.Parse(a.Value, Inv))
        End Function

        Public Function Major(version As String) As Integer
            Return CInt(Split(If(version, "0"), ".")(0))
        End Function

        Friend Function ClrName(v As Object) As String
            Select Case System.Type.GetTypeCode(v.GetType)
                Case TypeCode.Boolean : Return "Boolean"
                Case TypeCode.DateTime : Return "DateTime"
                Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.UInt16 : Return "Int32"
                Case TypeCode.Int64, TypeCode.UInt32, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal : Return "Double"
                Case Else : Return "String"
            End Select
        End Function

        ''' <summary>Solid Edge property type codes: 3 number, 11 boolean, 64 date, 30 text.</summary>
        Friend Function TypeNumber(clr As String) As Integer
            Select Case clr
                Case "Int32", "Double" : Return 3
                Case "Boolean" : Return 11
                Case "DateTime" : Return 64
                Case Else : Return 30
            End Select
        End Function

        Friend Function ToText(v As Object, clr As String) As String
            Select Case clr
                Case "Boolean" : Return If(CBool(v), "true", "false")
                Case "DateTime" : Return CDate(v).ToString("o", Inv)
                Case "Int32" : Return CInt(v).ToString(Inv)
                Case "Double" : Return CDbl(v).ToString("R", Inv)
                Case Else : Return v.ToString
            End Select
        End Function

        Friend Function Parse(clr As String, text As String) As Object
            Select Case clr
                Case Nothing : Return Nothing
                Case "Boolean" : Return Boolean.Parse(text)
                Case "DateTime" : Return DateTime.Parse(text, Inv, DateTimeStyles.RoundtripKind)
                Case "Int32" : Return Integer.Parse(text, Inv)
                Case "Double" : Return Double.Parse(text, Inv)
                Case Else : Return text
            End Select
        End Function
    End Module

    ''' <summary>One Property element; an element not yet in the file is added on the first write.</summary>
    Public Class XmlProperty
        Friend Element As XElement
        Friend Attach As Action

        Public ReadOnly Property Name As String
            Get
                Return If(CStr(Element.Attribute("name")), "")
            End Get
        End Property

        Public ReadOnly Property Type As Integer
            Get
                Dim a = Element.Attribute("type")
                Return If(a Is Nothing, 30, CInt(a.Value))
            End Get
        End Property

        Public Property Value As Object
            Get
                Return FileFormat.Parse(CStr(Element.Attribute("clr")), Element.Value)
            End Get
            Set(v As Object)
                Attach()
                If v Is Nothing Then
                    Element.SetAttributeValue("clr", Nothing)
                    Element.Value = ""
                Else
                    Dim clr = FileFormat.ClrName(v)
                    Element.SetAttributeValue("clr", clr)
                    Element.SetAttributeValue("type", FileFormat.TypeNumber(clr))
                    Element.Value = FileFormat.ToText(v, clr)
                End If
            End Set
        End Property

        Public Sub Delete()
            If Element.Parent IsNot Nothing Then Element.Remove()
        End Sub
    End Class

    ''' <summary>One PropertySet element: Item by 1-based index or name, PropertyByID, Add.</summary>
    Public Class XmlProperties(Of T As {XmlProperty, New})
        Implements IEnumerable
        Friend Element As XElement
        Friend Owner As XElement

        Public ReadOnly Property Name As String
            Get
                Return CStr(Element.Attribute("name"))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Element.Elements("Property").Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As T
            Get
                If TypeOf index Is String Then
                    Dim x = Element.Elements("Property").FirstOrDefault(Function(p) CStr(p.Attribute("name")) = CStr(index))
                    If x Is Nothing Then Throw New ArgumentException("No property named " & CStr(index))
                    Return Wrap(x)
                End If
                Return Wrap(Element.Elements("Property").ElementAt(CInt(index) - 1))
            End Get
        End Property

        ''' <summary>A String ID also matches the name. A missing ID gives an empty property (Value Nothing),
        ''' which is written into the file when a value is set.</summary>
        Public Function PropertyByID(ID As Object) As T
            Dim key = CStr(ID), name As String = Nothing
            If TypeOf ID Is String Then name = key Else StandardNames.TryGetValue(Me.Name & "|" & key, name)
            Dim x = Element.Elements("Property").FirstOrDefault(Function(p) CStr(p.Attribute("id")) = key OrElse
                (name IsNot Nothing AndAlso CStr(p.Attribute("name")) = name))
            If x Is Nothing Then
                x = New XElement("Property", New XAttribute("id", key))
                If name IsNot Nothing Then x.SetAttributeValue("name", name)
            End If
            Return Wrap(x)
        End Function

        ''' <summary>The names that the summary property sets give their numbered properties.</summary>
        Private Shared ReadOnly StandardNames As New Dictionary(Of String, String) From {
            {"SummaryInformation|2", "Title"}, {"SummaryInformation|3", "Subject"}, {"SummaryInformation|4", "Author"},
            {"SummaryInformation|5", "Keywords"}, {"SummaryInformation|6", "Comments"}, {"SummaryInformation|8", "Last Author"},
            {"SummaryInformation|12", "Creation Date"}, {"SummaryInformation|13", "Last Save Date"},
            {"DocumentSummaryInformation|2", "Category"}, {"DocumentSummaryInformation|14", "Manager"},
            {"DocumentSummaryInformation|15", "Company"}}

        Public Function Add(Name As String, Value As Object) As T
            Dim p = Wrap(New XElement("Property", New XAttribute("name", Name)))
            p.Value = Value
            Return p
        End Function

        Private Function Wrap(x As XElement) As T
            Dim p As New T
            p.Element = x
            p.Attach = Sub()
                           If Element.Parent Is Nothing Then Owner.Add(Element)
                           If x.Parent Is Nothing Then Element.Add(x)
                       End Sub
            Return p
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Element.Elements("Property").Select(Function(x) Wrap(x)).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>The property sets under a document (or member) element; unknown names give an empty set.</summary>
    Public Class XmlPropertySets(Of TP As {XmlProperty, New}, TS As {XmlProperties(Of TP), New})
        Implements IEnumerable
        Friend Root As XElement

        Public Function Item(SetName As String) As TS
            Dim x = Root.Elements("PropertySet").FirstOrDefault(Function(s) CStr(s.Attribute("name")) = SetName)
            Return Wrap(If(x, New XElement("PropertySet", New XAttribute("name", SetName))))
        End Function

        Private Function Wrap(x As XElement) As TS
            Dim s As New TS
            s.Element = x
            s.Owner = Root
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Root.Elements("PropertySet").Select(Function(x) Wrap(x)).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>1-based read-only collection (Count, Item, For Each).</summary>
    Public Class SeCollection(Of T)
        Implements IEnumerable(Of T)
        Private ReadOnly L As List(Of T)

        Public Sub New(items As IEnumerable(Of T))
            L = items.ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return L(index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return L.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return L.GetEnumerator()
        End Function
    End Class

    ''' <summary>An open document of any kind (one class, so every cast the add-in makes works).</summary>
    Public Class Doc
        Implements SolidEdgePart.PartDocument, SolidEdgePart.SheetMetalDocument, SolidEdgePart.WeldmentDocument,
            SolidEdgeAssembly.AssemblyDocument, SolidEdgeDraft.DraftDocument

        Friend ReadOnly App As SolidEdgeFramework.Application
        Public ReadOnly X As XDocument
        Friend ReadOnly PropRoot As XElement
        Private _file As String
        Private ReadOnly _member As String
        Private ReadOnly _newName As String
        Private _readOnly As Boolean
        Private _dirty As Boolean

        ''' <summary>Opens "file" or "file.asm!member", or makes a new unsaved document when FileName is Nothing.</summary>
        Public Sub New(app As SolidEdgeFramework.Application, FileName As String, Optional kind As DocumentTypeConstants = DocumentTypeConstants.igPartDocument)
            Me.App = app
            If FileName Is Nothing Then
                X = FileFormat.NewDocument(kind, app.Version)
                app.NewCount += 1
                _newName = kind.ToString.Substring(2).Replace("Document", "") & app.NewCount & Extension(kind)
                PropRoot = X.Root
            Else
                _file = Path.GetFullPath(FileFormat.BaseName(FileName))
                X = XDocument.Load(_file)
                If FileName.Length > FileFormat.BaseName(FileName).Length Then _member = FileName.Substring(FileFormat.BaseName(FileName).Length + 1)
                PropRoot = If(_member Is Nothing, X.Root, X.Root.Elements("Member").First(Function(m) CStr(m.Attribute("name")) = _member))
                _readOnly = (File.GetAttributes(_file) And FileAttributes.ReadOnly) <> 0
            End If
            AddHandler X.Changed, Sub(s, e) _dirty = True
        End Sub

        Public Shared Function Extension(kind As DocumentTypeConstants) As String
            Select Case kind
                Case DocumentTypeConstants.igDraftDocument : Return ".dft"
                Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument : Return ".asm"
                Case DocumentTypeConstants.igSheetMetalDocument, DocumentTypeConstants.igSyncSheetMetalDocument : Return ".psm"
                Case DocumentTypeConstants.igWeldmentDocument, DocumentTypeConstants.igWeldmentAssemblyDocument : Return ".pwd"
                Case Else : Return ".par"
            End Select
        End Function

        Public ReadOnly Property Type As DocumentTypeConstants Implements SolidEdgeDocument.Type
            Get
                Return CType(CInt(X.Root.Attribute("kind")), DocumentTypeConstants)
            End Get
        End Property

        Public Property Status As DocumentStatus Implements SolidEdgeDocument.Status
            Get
                Return CType(CInt(FileFormat.Num(X.Root, "status")), DocumentStatus)
            End Get
            Set(value As DocumentStatus)
                X.Root.SetAttributeValue("status", CInt(value))
            End Set
        End Property

        Public ReadOnly Property FullName As String Implements SolidEdgeDocument.FullName
            Get
                If _file Is Nothing Then Return _newName
                Return If(_member Is Nothing, _file, _file & "!" & _member)
            End Get
        End Property

        Public ReadOnly Property Name As String Implements SolidEdgeDocument.Name
            Get
                Return Path.GetFileName(FullName)
            End Get
        End Property

        Public ReadOnly Property [ReadOnly] As Boolean Implements SolidEdgeDocument.ReadOnly
            Get
                Return _readOnly
            End Get
        End Property

        Public ReadOnly Property Dirty As Boolean Implements SolidEdgeDocument.Dirty
            Get
                Return _dirty
            End Get
        End Property

        Public ReadOnly Property CreatedVersion As String Implements SolidEdgeDocument.CreatedVersion
            Get
                Return CStr(X.Root.Attribute("created"))
            End Get
        End Property

        Public ReadOnly Property Properties As PropertySets Implements SolidEdgeDocument.Properties
            Get
                Return New PropertySets With {.Root = PropRoot}
            End Get
        End Property

        Public ReadOnly Property UnitsOfMeasure As UnitsOfMeasure Implements SolidEdgeDocument.UnitsOfMeasure
            Get
                Return New UnitsOfMeasure With {.Root = X.Root}
            End Get
        End Property

        Public ReadOnly Property Variables As Variables Implements SolidEdgeDocument.Variables
            Get
                Return New Variables With {.Root = X.Root}
            End Get
        End Property

        Public ReadOnly Property Application As SolidEdgeFramework.Application Implements SolidEdgeDocument.Application
            Get
                Return App
            End Get
        End Property

        Public Sub Save() Implements SolidEdgeDocument.Save
            If _file Is Nothing Then Throw New InvalidOperationException("A new document needs SaveAs.")
            App.Events.Raise("BeforeDocumentSave", Me)
            Write(_file)
            _dirty = False
        End Sub

        Public Sub SaveAs(NewName As String) Implements SolidEdgeDocument.SaveAs
            App.Events.Raise("BeforeDocumentSave", Me)
            Write(NewName)
            _file = Path.GetFullPath(NewName)
            _readOnly = False
            _dirty = False
        End Sub

        Public Sub SaveCopyAs(NewName As String) Implements SolidEdgeDocument.SaveCopyAs
            App.Events.Raise("BeforeDocumentSave", Me)
            Dim wasDirty = _dirty
            Write(NewName)
            _dirty = wasDirty
        End Sub

        Private Sub Write(target As String)
            If File.Exists(target) AndAlso (File.GetAttributes(target) And FileAttributes.ReadOnly) <> 0 Then
                Throw New UnauthorizedAccessException("The file is write-protected: " & target)
            End If
            X.Root.SetAttributeValue("saved", App.Version)
            X.Save(target)
        End Sub

        Public Sub Close(Optional SaveChanges As Boolean = False) Implements SolidEdgeDocument.Close
            If SaveChanges Then Save()
            App.Events.Raise("BeforeDocumentClose", Me)
            App.Documents.List.Remove(Me)
            If App.Active Is Me Then App.Activate(App.Documents.List.LastOrDefault())
        End Sub

        Friend Function Links() As IEnumerable(Of XElement)
            Return X.Root.Elements("Link")
        End Function

        Public ReadOnly Property Models As SeCollection(Of SolidEdgePart.Model) Implements SolidEdgePart.PartDocument.Models, SolidEdgePart.SheetMetalDocument.Models
            Get
                Return New SeCollection(Of SolidEdgePart.Model)({New SolidEdgePart.Model With {.Root = X.Root}})
            End Get
        End Property

        Public ReadOnly Property WeldmentModels As SeCollection(Of SolidEdgePart.WeldmentModel) Implements SolidEdgePart.WeldmentDocument.WeldmentModels
            Get
                Return New SeCollection(Of SolidEdgePart.WeldmentModel)({New SolidEdgePart.WeldmentModel With {.Root = X.Root}})
            End Get
        End Property

        ''' <summary>Mass = userMass; a document without one throws, as Solid Edge does.</summary>
        Public Sub GetUserPhysicalProperties(ByRef Density As Double, ByRef Accuracy As Double, ByRef Mass As Double,
                ByRef CenterOfGravity As Double(), ByRef CenterOfVolume As Double(), ByRef GlobalMomentsOfInteria As Double(),
                ByRef PrincipalMomentsOfInteria As Double(), ByRef PrincipalAxes As Double(), ByRef RadiiOfGyration As Double()) _
                Implements SolidEdgePart.PartDocument.GetUserPhysicalProperties, SolidEdgePart.SheetMetalDocument.GetUserPhysicalProperties,
                SolidEdgePart.WeldmentDocument.GetUserPhysicalProperties
            If X.Root.Attribute("userMass") Is Nothing Then Throw New COMException("No user-defined physical properties.")
            Mass = FileFormat.Num(X.Root, "userMass")
        End Sub

        Public ReadOnly Property PhysicalProperties As SolidEdgeAssembly.PhysicalProperties Implements SolidEdgeAssembly.AssemblyDocument.PhysicalProperties
            Get
                Return New SolidEdgeAssembly.PhysicalProperties With {.Root = X.Root}
            End Get
        End Property

        Public ReadOnly Property Occurrences As SeCollection(Of SolidEdgeAssembly.Occurrence) Implements SolidEdgeAssembly.AssemblyDocument.Occurrences
            Get
                ' a link placed "count" times is that many occurrences
                Return New SeCollection(Of SolidEdgeAssembly.Occurrence)(Links.SelectMany(Function(l) Enumerable.Repeat(l, CInt(FileFormat.Num(l, "count", 1)))).
                    Select(Function(l) New SolidEdgeAssembly.Occurrence With {.Element = l, .Owner = Me}))
            End Get
        End Property

        Public ReadOnly Property ModelLinks As SeCollection(Of SolidEdgeDraft.ModelLink) Implements SolidEdgeDraft.DraftDocument.ModelLinks
            Get
                Return New SeCollection(Of SolidEdgeDraft.ModelLink)(Links.Select(Function(l) New SolidEdgeDraft.ModelLink With {.Element = l, .Owner = Me}))
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As SolidEdgeDraft.Sheet Implements SolidEdgeDraft.DraftDocument.ActiveSheet
            Get
                Return New SolidEdgeDraft.Sheet With {.Root = X.Root}
            End Get
        End Property
    End Class

    ''' <summary>A Link element seen as an assembly occurrence or a draft model link.</summary>
    Public Class LinkBase
        Friend Element As XElement
        Friend Owner As Doc

        Friend ReadOnly Property Target As String
            Get
                Return FileFormat.Resolve(Owner.FullName, CStr(Element.Attribute("path")))
            End Get
        End Property

        Friend Function TargetDocument() As Object
            Return Owner.App.Documents.Linked(Target)
        End Function

        Friend Sub Retarget(NewFileName As String)
            Element.SetAttributeValue("path", NewFileName)
        End Sub
    End Class

    ''' <summary>The open main documents (1-based), plus documents loaded through links.</summary>
    Public Class Documents
        Implements IEnumerable
        Friend ReadOnly App As SolidEdgeFramework.Application
        Friend ReadOnly List As New List(Of Doc)
        Private ReadOnly LinkedDocs As New Dictionary(Of String, Doc)
        Public Property TemplatePath As String = ""

        Friend Sub New(app As SolidEdgeFramework.Application)
            Me.App = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function Item(index As Object) As Object
            Return List(CInt(index) - 1)
        End Function

        ''' <summary>A new unsaved document, made active.</summary>
        Public Function Add(Optional Kind As DocumentTypeConstants = DocumentTypeConstants.igPartDocument) As Object
            Dim d As New Doc(App, Nothing, Kind)
            List.Add(d)
            App.Activate(d)
            Return d
        End Function

        ''' <summary>Opens (or finds) a document, raises AfterDocumentOpen and makes it active.</summary>
        Public Function Open(FileName As String) As Object
            Dim d = Find(FileName)
            If d Is Nothing Then
                d = New Doc(App, FileName)
                List.Add(d)
                App.Events.Raise("AfterDocumentOpen", d)
            End If
            App.Activate(d)
            Return d
        End Function

        Private Function Find(FileName As String) As Doc
            Dim full = Path.GetFullPath(FileFormat.BaseName(FileName)) & FileName.Substring(FileFormat.BaseName(FileName).Length)
            Return List.FirstOrDefault(Function(x) x.FullName = full)
        End Function

        Friend Function Linked(FileName As String) As Doc
            Dim d = Find(FileName)
            If d Is Nothing AndAlso Not LinkedDocs.TryGetValue(FileName, d) Then
                d = New Doc(App, FileName)
                LinkedDocs(FileName) = d
            End If
            Return d
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>Raises the application events; a handler's exception is reported, not passed on.</summary>
    Public Class AppEvents
        Implements ISEApplicationEvents_Event
        Public Event AfterActiveDocumentChange(theDocument As Object) Implements ISEApplicationEvents_Event.AfterActiveDocumentChange
        Public Event AfterDocumentOpen(theDocument As Object) Implements ISEApplicationEvents_Event.AfterDocumentOpen
        Public Event BeforeDocumentClose(theDocument As Object) Implements ISEApplicationEvents_Event.BeforeDocumentClose
        Public Event BeforeDocumentSave(theDocument As Object) Implements ISEApplicationEvents_Event.BeforeDocumentSave
        Public Event BeforeQuit() Implements ISEApplicationEvents_Event.BeforeQuit

        Public Sub Raise(name As String, doc As Object)
            Try
                Select Case name
                    Case "AfterActiveDocumentChange" : RaiseEvent AfterActiveDocumentChange(doc)
                    Case "AfterDocumentOpen" : RaiseEvent AfterDocumentOpen(doc)
                    Case "BeforeDocumentClose" : RaiseEvent BeforeDocumentClose(doc)
                    Case "BeforeDocumentSave" : RaiseEvent BeforeDocumentSave(doc)
                    Case "BeforeQuit" : RaiseEvent BeforeQuit()
                End Select
            Catch ex As Exception
                Console.Error.WriteLine("Solid Edge stand-in: the " & name & " handler threw: " & ex.Message)
            End Try
        End Sub
    End Class

    Public Class FileUIEvents
        Implements DISEFileUIEvents_Event
        Public Event OnCreateInPlacePartUI(ByRef Filename As String, ByRef AppendToTitle As String, ByRef Template As String) Implements DISEFileUIEvents_Event.OnCreateInPlacePartUI

        Public Sub RaiseCreateInPlacePartUI(ByRef Filename As String, ByRef AppendToTitle As String, ByRef Template As String)
            RaiseEvent OnCreateInPlacePartUI(Filename, AppendToTitle, Template)
        End Sub
    End Class

    Public Class UnitsOfMeasure
        Friend Root As XElement

        ''' <summary>Every index gives the mass unit (code 5 = kg unless massUnit says otherwise).</summary>
        Public Function Item(index As Integer) As UnitOfMeasure
            ' The index is ignored here. In Solid Edge it selects the unit type whose unit and
            ' precision are returned.
            Return New UnitOfMeasure With {.Units = CInt(FileFormat.Num(Root, "massUnit", 5)), .Precision = CInt(FileFormat.Num(Root, "precision", 3))}
        End Function
    End Class

    Public Class Variable
        Public Property Value As Double
    End Class

    Public Class MaterialTable
        Friend App As SolidEdgeFramework.Application

        Public Sub GetMaterialList(ByRef NumMaterials As Integer, ByRef MaterialList As Object)
            MaterialList = App.Materials.ToArray()
            NumMaterials = App.Materials.Count
        End Sub

        ''' <summary>Stores the name as property "Material" of the set "MechanicalModeling".</summary>
        Public Sub ApplyMaterial(pDocument As Object, MaterialName As String)
            ' Only the name is stored, while Solid Edge also applies the material's density and
            ' other properties to the document.
            CType(pDocument, Doc).Properties.Item("MechanicalModeling").PropertyByID("Material").Value = MaterialName
        End Sub
    End Class

    Public Class ConnectionPoint
        Implements ComTypes.IConnectionPoint
        Private ReadOnly Owner As AddIn

        Friend Sub New(owner As AddIn)
            Me.Owner = owner
        End Sub

        Public Sub Advise(pUnkSink As Object, ByRef pdwCookie As Integer) Implements ComTypes.IConnectionPoint.Advise
            ' A single sink is kept, and a later Advise replaces it. COM connection points keep
            ' every advised sink and hand out a distinct cookie for each.
            Owner.Sink = CType(pUnkSink, ISEAddInEvents)
            pdwCookie = 1
        End Sub

        Public Sub Unadvise(dwCookie As Integer) Implements ComTypes.IConnectionPoint.Unadvise
            ' The cookie is ignored and the one sink is dropped, whereas COM removes only the
            ' connection that cookie names.
            Owner.Sink = Nothing
        End Sub

        Public Sub GetConnectionInterface(ByRef pIID As Guid) Implements ComTypes.IConnectionPoint.GetConnectionInterface
            pIID = GetType(ISEAddInEvents).GUID
        End Sub

        Public Sub GetConnectionPointContainer(ByRef ppCPC As ComTypes.IConnectionPointContainer) Implements ComTypes.IConnectionPoint.GetConnectionPointContainer
            ppCPC = Owner
        End Sub

        Public Sub EnumConnections(ByRef ppEnum As ComTypes.IEnumConnections) Implements ComTypes.IConnectionPoint.EnumConnections
            ' COM connection points return an enumerator of the current connections here, but this
            ' stub throws.
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
