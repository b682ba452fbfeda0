' Stand-in for Solid Edge (not a CAD program): the SolidEdgeFramework interop names the add-in uses -
' the add-in contract, the application with its events and the document properties.
Imports System.Runtime.InteropServices
Imports SolidEdgeStandIn

Namespace SolidEdgeFramework

    Public Enum DocumentTypeConstants
        igPartDocument = 1
        igDraftDocument = 2
        igAssemblyDocument = 3
        igSheetMetalDocument = 4
        igUnknownDocument = 5
        igWeldmentDocument = 6
        igWeldmentAssemblyDocument = 7
        igSyncPartDocument = 8
        igSyncSheetMetalDocument = 9
        igSyncAssemblyDocument = 10
    End Enum

    Public Enum DocumentStatus
        igStatusAvailable = 0
        igStatusInWork = 1
        igStatusInReview = 2
        igStatusReleased = 3
        igStatusBaselined = 4
        igStatusObsolete = 5
    End Enum

    Public Enum ApplicationGlobalConstants
        seApplicationGlobalUserPath = 1
        seApplicationGlobalRevision = 33
    End Enum

    Public Enum SeButtonStyle
        seButtonAutomatic = 0
        seButtonIconAndCaptionBelow = 1
    End Enum

    Public Enum SeConnectMode
        seConnectAtStartup = 0
    End Enum

    Public Enum SeDisconnectMode
        seDisconnectAtShutdown = 0
    End Enum

    Public Enum SolidEdgeCommandConstants
        seNoCommand = 0
    End Enum

    Public Interface ISolidEdgeAddIn
        Sub OnConnection(Application As Object, ConnectMode As SeConnectMode, AddInInstance As AddIn)
        Sub OnConnectToEnvironment(EnvCatID As String, pEnvironmentDispatch As Object, bFirstTime As Boolean)
        Sub OnDisconnection(DisconnectMode As SeDisconnectMode)
    End Interface

    <Guid("0F539244-4816-11D2-B5AC-080036E8B802")>
    Public Interface ISEAddInEvents
        Sub OnCommand(CommandID As Integer)
        Sub OnCommandHelp(hFrameWnd As Integer, HelpCommandID As Integer, CommandID As Integer)
        Sub OnCommandUpdateUI(CommandID As Integer, ByRef CommandFlags As Integer, ByRef MenuItemText As String, ByRef BitmapID As Integer)
    End Interface

    Public Interface ISEApplicationEvents_Event
        Event AfterActiveDocumentChange(theDocument As Object)
        Event AfterDocumentOpen(theDocument As Object)
        Event BeforeDocumentClose(theDocument As Object)
        Event BeforeDocumentSave(theDocument As Object)
        Event BeforeQuit()
    End Interface

    Public Interface DISEFileUIEvents_Event
        Event OnCreateInPlacePartUI(ByRef Filename As String, ByRef AppendToTitle As String, ByRef Template As String)
    End Interface

    Public Interface SolidEdgeDocument
        ReadOnly Property Type As DocumentTypeConstants
        Property Status As DocumentStatus
        ReadOnly Property FullName As String
        ReadOnly Property Name As String
        ReadOnly Property [ReadOnly] As Boolean
        ReadOnly Property Dirty As Boolean
        ReadOnly Property CreatedVersion As String
        ReadOnly Property Properties As PropertySets
        ReadOnly Property UnitsOfMeasure As SolidEdgeStandIn.UnitsOfMeasure
        ReadOnly Property Variables As Variables
        ReadOnly Property Application As Application
        Sub Save()
        Sub SaveAs(NewName As String)
        Sub SaveCopyAs(NewName As String)
        Sub Close(Optional SaveChanges As Boolean = False)
    End Interface

    Public Class [Property]
        Inherits XmlProperty
    End Class

    Public Class Properties
        Inherits XmlProperties(Of [Property])
    End Class

    Public Class PropertySets
        Inherits XmlPropertySets(Of [Property], Properties)
    End Class

    Public Class UnitOfMeasure
        Public Property Units As Integer
        Public Property Precision As Integer
    End Class

    Public Class Variables
        Friend Root As XElement

        ''' <summary>Value of a Variable element; a missing name throws.</summary>
        Public Function Translate(Name As String) As Object
            Dim v = Root.Elements("Variable").FirstOrDefault(Function(x) CStr(x.Attribute("name")) = Name)
            If v Is Nothing Then Throw New ArgumentException("No variable named " & Name)
            Return New Variable With {.Value = FileFormat.Num(v, "value")}
        End Function
    End Class

    Public Class CommandBarButton
        Public Property Style As SeButtonStyle
    End Class

    ''' <summary>The host's add-in object: keeps the registered commands and the command sink.</summary>
    Public Class AddIn
        Implements ComTypes.IConnectionPointContainer
        Public Property GuiVersion As Integer
        Public Property Description As String
        ''' <summary>Command id -> "name id, text, description, tooltip" (vbLf separated) from SetAddInInfo.</summary>
        Public ReadOnly Property Commands As New SortedDictionary(Of Integer, String)
        Public Property Sink As ISEAddInEvents

        Public Sub SetAddInInfo(InstanceHandle As Integer, EnvCatID As String, CategoryName As String, IDColorBitmapMedium As Integer,
                IDColorBitmapLarge As Integer, IDMonochromeBitmapMedium As Integer, IDMonochromeBitmapLarge As Integer,
                NumberOfCommands As Integer, CommandNames As Array, ByRef CommandIDs As Array)
            For i = 0 To NumberOfCommands - 1
                Commands(CInt(CommandIDs.GetValue(i))) = CStr(CommandNames.GetValue(i))
            Next
        End Sub

        Public Function AddCommandBarButton(EnvCatID As String, CommandBarName As String, CommandID As Integer) As CommandBarButton
            ' The button returned here is a new object attached to no command bar, and every
            ' argument is ignored; in Solid Edge the call adds a button to the named bar.
            Return New CommandBarButton
        End Function

        Public Sub FindConnectionPoint(ByRef riid As Guid, ByRef ppCP As ComTypes.IConnectionPoint) Implements ComTypes.IConnectionPointContainer.FindConnectionPoint
            ' An unknown interface id gives Nothing here, whereas a COM connection point container
            ' reports the CONNECT_E_NOCONNECTION error.
            ppCP = If(riid = GetType(ISEAddInEvents).GUID, New ConnectionPoint(Me), Nothing)
        End Sub

        Public Sub EnumConnectionPoints(ByRef ppEnum As ComTypes.IEnumConnectionPoints) Implements ComTypes.IConnectionPointContainer.EnumConnectionPoints
            ' This always throws in this stub; a COM connection point container returns an
            ' enumerator of its connection points.
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>The host application: documents, active document, events and global settings.</summary>
    Public Class Application
        ''' <summary>
        ''' The version is fixed in this stub, while Solid Edge reports the version actually
        ''' installed.
        ''' </summary>
        Public Property Version As String = "110.00.00.00"
        Public ReadOnly Property Documents As SolidEdgeStandIn.Documents
        Public ReadOnly Events As New AppEvents
        Public ReadOnly FileUI As New SolidEdgeStandIn.FileUIEvents
        Public ReadOnly Property Materials As New List(Of String) From {"Stahl", "Aluminium", "Messing"}
        Public ReadOnly Property GlobalParameters As New Dictionary(Of ApplicationGlobalConstants, Object) From {
            {ApplicationGlobalConstants.seApplicationGlobalRevision, "-"}}
        Public Property HasQuit As Boolean
        Friend Active As Doc
        Friend NewCount As Integer

        Public Sub New()
            Documents = New SolidEdgeStandIn.Documents(Me)
        End Sub

        Public ReadOnly Property ActiveDocument As Object
            Get
                Return Active
            End Get
        End Property

        Public ReadOnly Property ActiveDocumentType As DocumentTypeConstants
            Get
                Return If(Active Is Nothing, DocumentTypeConstants.igUnknownDocument, Active.Type)
            End Get
        End Property

        ''' <summary>"Application" without a document, else the environment of the active document.</summary>
        Public ReadOnly Property ActiveEnvironment As String
            Get
                If Active Is Nothing Then Return "Application"
                Select Case Doc.Extension(Active.Type)
                    Case ".dft" : Return "Detail"
                    Case ".asm" : Return "Assembly"
                    Case ".psm" : Return "SheetMetal"
                    Case ".pwd" : Return If(Active.Type = DocumentTypeConstants.igWeldmentDocument, "DMWeldment", "Assembly")
                    Case Else : Return "Part"
                End Select
            End Get
        End Property

        Public ReadOnly Property ApplicationEvents As Object
            Get
                Return Events
            End Get
        End Property

        Public ReadOnly Property FileUIEvents As Object
            Get
                Return FileUI
            End Get
        End Property

        ''' <summary>Makes a document (or Nothing) active and raises AfterActiveDocumentChange.</summary>
        Public Sub Activate(doc As Object)
            Active = CType(doc, Doc)
            If doc IsNot Nothing Then Events.Raise("AfterActiveDocumentChange", doc)
        End Sub

        Public Sub GetGlobalParameter(Parameter As ApplicationGlobalConstants, ByRef Value As Object)
            Value = If(GlobalParameters.ContainsKey(Parameter), GlobalParameters(Parameter), Nothing)
        End Sub

        Public Function GetMaterialTable() As MaterialTable
            Return New MaterialTable With {.App = Me}
        End Function

        ''' <summary>
        ''' Does nothing in this stub; Solid Edge starts the given command.
        ''' </summary>
        Public Sub StartCommand(Command As SolidEdgeCommandConstants)
        End Sub

        ''' <summary>
        ''' This stub only raises BeforeQuit and sets HasQuit; the documents stay open and no
        ''' process ends, unlike Solid Edge, which shuts down.
        ''' </summary>
        Public Sub Quit()
            Events.Raise("BeforeQuit", Nothing)
            HasQuit = True
        End Sub
    End Class
End Namespace
