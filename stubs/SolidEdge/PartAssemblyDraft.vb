' Stand-in for Solid Edge (not a CAD program): the SolidEdgePart, SolidEdgeAssembly and SolidEdgeDraft
' interop names the add-in uses. Masses, links and drawing views come from the XML document file.
Imports SolidEdgeFramework
Imports SolidEdgeStandIn

Namespace SolidEdgePart

    Public Interface PartDocument
        Inherits SolidEdgeDocument
        ReadOnly Property Models As SeCollection(Of Model)
        Sub GetUserPhysicalProperties(ByRef Density As Double, ByRef Accuracy As Double, ByRef Mass As Double,
            ByRef CenterOfGravity As Double(), ByRef CenterOfVolume As Double(), ByRef GlobalMomentsOfInteria As Double(),
            ByRef PrincipalMomentsOfInteria As Double(), ByRef PrincipalAxes As Double(), ByRef RadiiOfGyration As Double())
    End Interface

    Public Interface SheetMetalDocument
        Inherits SolidEdgeDocument
        ReadOnly Property Models As SeCollection(Of Model)
        Sub GetUserPhysicalProperties(ByRef Density As Double, ByRef Accuracy As Double, ByRef Mass As Double,
            ByRef CenterOfGravity As Double(), ByRef CenterOfVolume As Double(), ByRef GlobalMomentsOfInteria As Double(),
            ByRef PrincipalMomentsOfInteria As Double(), ByRef PrincipalAxes As Double(), ByRef RadiiOfGyration As Double())
    End Interface

    Public Interface WeldmentDocument
        Inherits SolidEdgeDocument
        ReadOnly Property WeldmentModels As SeCollection(Of WeldmentModel)
        Sub GetUserPhysicalProperties(ByRef Density As Double, ByRef Accuracy As Double, ByRef Mass As Double,
            ByRef CenterOfGravity As Double(), ByRef CenterOfVolume As Double(), ByRef GlobalMomentsOfInteria As Double(),
            ByRef PrincipalMomentsOfInteria As Double(), ByRef PrincipalAxes As Double(), ByRef RadiiOfGyration As Double())
    End Interface

    ''' <summary>Status 1 and the mass when the file has a "mass" attribute, else status 0.</summary>
    Public Class Model
        Friend Root As XElement

        Public Sub GetPhysicalProperties(ByRef Status As Integer, ByRef Density As Double, ByRef Accuracy As Double,
                ByRef Volume As Double, ByRef Area As Double, ByRef Mass As Double, ByRef CenterOfGravity As Double(),
                ByRef CenterOfVolume As Double(), ByRef GlobalMomentsOfInteria As Double(), ByRef PrincipalMomentsOfInteria As Double(),
                ByRef PrincipalAxes As Double(), ByRef RadiiOfGyration As Double(), ByRef RelativeAccuracyAchieved As Double)
            ' Only Status and Mass are set. The other outputs keep the caller's values, whereas
            ' Solid Edge fills them with the computed properties.
            Status = If(Root.Attribute("mass") Is Nothing, 0, 1)
            Mass = FileFormat.Num(Root, "mass")
        End Sub
    End Class

    Public Class WeldmentModel
        Friend Root As XElement

        Public Sub GetPhysicalProperties(ByRef Status As Integer, ByRef Density As Double, ByRef Accuracy As Double,
                ByRef Mass As Double, ByRef CenterOfGravity As Double(), ByRef CenterOfVolume As Double(),
                ByRef GlobalMomentsOfInteria As Double(), ByRef PrincipalMomentsOfInteria As Double(),
                ByRef PrincipalAxes As Double(), ByRef RadiiOfGyration As Double(), ByRef RelativeAccuracyAchieved As Double)
            Status = If(Root.Attribute("mass") Is Nothing, 0, 1)
            Mass = FileFormat.Num(Root, "mass")
        End Sub
    End Class
End Namespace

Namespace SolidEdgeAssembly

    Public Interface AssemblyDocument
        Inherits SolidEdgeDocument
        ReadOnly Property PhysicalProperties As PhysicalProperties
        ReadOnly Property Occurrences As SeCollection(Of Occurrence)
    End Interface

    ''' <summary>Up to date (and valid) when the file has a "mass" attribute.</summary>
    Public Class PhysicalProperties
        Friend Root As XElement

        Public ReadOnly Property IsUpToDate As Boolean
            Get
                Return Root.Attribute("mass") IsNot Nothing
            End Get
        End Property

        Public Sub GetAssemblyPhysicalProperties(ByRef Mass As Double, ByRef Volume As Double, ByRef Area As Double,
                ByRef CenterOfGravity As Double(), ByRef CenterOfVolume As Double(), ByRef GlobalMomentsOfInteria As Double(),
                ByRef PrincipalMomentsOfInteria As Double(), ByRef PrincipalAxes As Double(), ByRef RadiiOfGyration As Double(),
                ByRef Vector1 As Double(), ByRef Vector2 As Double(), ByRef UserDefined As Boolean, ByRef Valid As Boolean)
            ' Only Mass and Valid are set. The other outputs stay as passed in, unlike Solid Edge.
            Mass = FileFormat.Num(Root, "mass")
            Valid = IsUpToDate
        End Sub
    End Class

    Public Class Occurrence
        Inherits LinkBase

        Public ReadOnly Property OccurrenceFileName As String
            Get
                Return Target
            End Get
        End Property

        Public ReadOnly Property OccurrenceDocument As Object
            Get
                Return TargetDocument()
            End Get
        End Property

        Public Sub Replace(NewFileName As String, ReplaceAll As Boolean)
            ' ReplaceAll is ignored, and every occurrence sharing this Link element moves with it.
            ' In Solid Edge, ReplaceAll False replaces only this occurrence.
            Retarget(NewFileName)
        End Sub
    End Class
End Namespace

Namespace SolidEdgeDraft

    Public Interface DraftDocument
        Inherits SolidEdgeDocument
        ReadOnly Property ModelLinks As SeCollection(Of ModelLink)
        ReadOnly Property ActiveSheet As Sheet
    End Interface

    Public Class Sheet
        Friend Root As XElement

        Public ReadOnly Property DrawingViews As SeCollection(Of DrawingView)
            Get
                Return New SeCollection(Of DrawingView)(Root.Elements("View").Select(Function(v) New DrawingView With {.Element = v}))
            End Get
        End Property
    End Class

    Public Class DrawingView
        Friend Element As XElement

        Public ReadOnly Property ScaleFactor As Double
            Get
                Return FileFormat.Num(Element, "scale", 1)
            End Get
        End Property

        Public ReadOnly Property IsUpToDate As Boolean
            Get
                Return CStr(Element.Attribute("upToDate")) <> "false"
            End Get
        End Property

        Public Sub Update()
            ' Only clears the stale flag, while Solid Edge regenerates the view.
            Element.SetAttributeValue("upToDate", Nothing)
        End Sub
    End Class

    Public Class ModelLink
        Inherits LinkBase

        Public ReadOnly Property FileName As String
            Get
                Return Target
            End Get
        End Property

        Public ReadOnly Property ModelDocument As Object
            Get
                Return TargetDocument()
            End Get
        End Property

        Public Sub ChangeSource(NewFileName As String)
            Retarget(NewFileName)
        End Sub

        Public Sub UpdateViews()
            ' Clears the flag on every View of the owner document, not only on this link's views
            ' as in Solid Edge.
            For Each v In Owner.X.Root.Elements("View")
                v.SetAttributeValue("upToDate", Nothing)
            Next
        End Sub
    End Class
End Namespace
