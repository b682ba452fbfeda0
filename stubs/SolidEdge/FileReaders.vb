' Stand-in for Solid Edge (not a CAD program): the file readers SolidEdgeFileProperties and
' RevisionManager over the stand-in's XML document files, and Scripting.FileSystemObject.
Imports SolidEdgeStandIn

Namespace SolidEdgeFileProperties

    Public Class [Property]
        Inherits XmlProperty
    End Class

    Public Class Properties
        Inherits XmlProperties(Of [Property])
    End Class

    ''' <summary>The property sets of "file" or "file.asm!member", read from disk.</summary>
    Public Class PropertySets
        Inherits XmlPropertySets(Of [Property], Properties)

        Public Sub Open(FileName As String, Optional [ReadOnly] As Boolean = True)
            Root = FileFormat.PropertyRoot(FileName)
        End Sub

        Public Sub Close()
            Root = Nothing
        End Sub

        Public Sub IsFileFamilyOfAssembly(FileName As String, ByRef IsFamily As Boolean)
            IsFamily = XDocument.Load(FileName).Root.Elements("Member").Any()
        End Sub

        Public Sub GetFamilyOfAssemblyMemberNames(FileName As String, ByRef NumberOfMembers As Integer, ByRef MemberNames As Object)
            Dim names = XDocument.Load(FileName).Root.Elements("Member").Select(Function(m) CStr(m.Attribute("name"))).ToArray()
            NumberOfMembers = names.Length
            MemberNames = names
        End Sub
    End Class

    Public Class PropertySetsClass
        Inherits PropertySets
    End Class
End Namespace

Namespace RevisionManager

    Public Enum DocFOPStatus
        NotFOP = 0
    End Enum

    Public Class Application
        Public Function Open(FileName As String) As Document
            Dim root = XDocument.Load(FileFormat.BaseName(FileName)).Root
            Return New Document With {.FullName = FileName, .Root = root, .Fop = CInt(FileFormat.Num(root, "fop"))}
        End Function

        Public Sub GetCreatedSEFileVersion(FileName As String, ByRef Version As Integer)
            Version = FileFormat.Major(CStr(XDocument.Load(FileFormat.BaseName(FileName)).Root.Attribute("created")))
        End Sub

        Public Sub GetSavedSEFileVersion(FileName As String, ByRef Version As Integer)
            Dim root = XDocument.Load(FileFormat.BaseName(FileName)).Root
            Version = FileFormat.Major(If(CStr(root.Attribute("saved")), CStr(root.Attribute("created"))))
        End Sub

        Public Sub Quit()
        End Sub
    End Class

    ''' <summary>A document, or one of its links (FullName, use count, FOP status).</summary>
    Public Class Document
        Public Property FullName As String
        Public Property Occurrences As Integer = 1
        Friend Fop As Integer
        Friend Root As XElement

        Public Function IsDocumentFOP(ByRef Status As Integer) As Integer
            Status = Fop
            Return Fop
        End Function

        Public ReadOnly Property LinkedDocuments As LinkedDocuments
            Get
                Return New LinkedDocuments(Root.Elements("Link").Select(Function(l) New Document With {
                    .FullName = FileFormat.Resolve(FullName, CStr(l.Attribute("path"))),
                    .Occurrences = CInt(FileFormat.Num(l, "count", 1)), .Fop = CInt(FileFormat.Num(l, "fop"))}))
            End Get
        End Property
    End Class

    Public Class LinkedDocuments
        Inherits SeCollection(Of Document)

        Public Sub New(items As IEnumerable(Of Document))
            MyBase.New(items)
        End Sub
    End Class
End Namespace

Namespace Scripting

    ''' <summary>No mapped network drives here: Drives is empty.</summary>
    Public Class FileSystemObject
        ''' <summary>
        ''' Drives is always empty in this stub, unlike Scripting.FileSystemObject, whose Drives
        ''' lists the machine's drives, mapped network drives included.
        ''' </summary>
        Public ReadOnly Property Drives As New List(Of Drive)
    End Class

    Public Class Drive
        Public Property Path As String
        Public Property ShareName As String
    End Class
End Namespace
