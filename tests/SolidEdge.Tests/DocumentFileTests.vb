Imports SolidEdgeFramework

Public Class DocumentFileTests
    Implements IDisposable
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "se-tests-" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub PropertiesSurviveSaveAndReopen()
        Dim app As New Application()
        AddHandler app.Events.BeforeDocumentSave, Sub(d) CType(d, SolidEdgeDocument).Properties.Item("Custom").Add("DLM_Gewicht", 2.5)
        Dim doc = CType(app.Documents.Add(DocumentTypeConstants.igPartDocument), SolidEdgeDocument)
        Dim custom = doc.Properties.Item("Custom")
        custom.Add("Bezeichnung", "Welle")
        custom.Add("Anzahl", 3)
        custom.Add("Geprueft", True)
        custom.Add("Datum", New Date(2024, 5, 6, 7, 8, 9))
        doc.Properties.Item("ExtendedSummaryInformation").PropertyByID(14).Value = True
        Dim file = Path.Combine(Folder, "a.par")
        doc.SaveAs(file)

        Dim reopened = CType(New Application().Documents.Open(file), SolidEdgeDocument)
        Dim props = reopened.Properties.Item("Custom")
        Assert.Equal({"Bezeichnung", "Anzahl", "Geprueft", "Datum", "DLM_Gewicht"}, props.Cast(Of [Property]).Select(Function(p) p.Name))
        Assert.Equal({30, 3, 11, 64, 3}, props.Cast(Of [Property]).Select(Function(p) p.Type))
        Assert.Equal(3, props.Item("Anzahl").Value)
        Assert.Equal(2.5, props.Item("DLM_Gewicht").Value)
        Assert.Equal(New Date(2024, 5, 6, 7, 8, 9), props.Item("Datum").Value)
        Assert.Equal(True, reopened.Properties.Item("ExtendedSummaryInformation").PropertyByID(14).Value)
        Assert.Null(reopened.Properties.Item("SummaryInformation").PropertyByID(2).Value)
        Assert.False(reopened.Dirty)
        props.Item("Anzahl").Delete()
        Assert.True(reopened.Dirty)
    End Sub

    <Fact>
    Public Sub FileReadersSeeWhatTheDocumentWrote()
        Dim file = Path.Combine(Folder, "x.asm")
        IO.File.WriteAllText(file, "<SolidEdgeDocument kind='3' created='104.00.00.00' fop='1'>" &
            "<Link path='a.par' count='2'/><Link path='/abs/b.par' fop='1'/><Member name='M1'/><Member name='M2'/></SolidEdgeDocument>")
        Dim member = CType(New Application().Documents.Open(file & "!M2"), SolidEdgeDocument)
        member.Properties.Item("Custom").Add("Variante", "lang")
        member.Save()

        Dim sets As SolidEdgeFileProperties.PropertySets = New SolidEdgeFileProperties.PropertySetsClass
        Dim isFamily As Boolean, count As Integer, names As Object = Nothing
        sets.IsFileFamilyOfAssembly(file, isFamily)
        sets.GetFamilyOfAssemblyMemberNames(file, count, names)
        Assert.True(isFamily)
        Assert.Equal({"M1", "M2"}, CType(names, String()))
        sets.Open(file & "!M2", True)
        Assert.Equal({"Custom"}, sets.Cast(Of SolidEdgeFileProperties.Properties).Select(Function(s) s.Name))
        Assert.Equal("lang", sets.Item("Custom")("Variante").Value)
        sets.Close()

        Dim rm As New RevisionManager.Application()
        Dim version, fop As Integer
        rm.GetCreatedSEFileVersion(file & "!M1", version)
        Dim links = rm.Open(file).LinkedDocuments.Cast(Of RevisionManager.Document).ToList()
        links(1).IsDocumentFOP(fop)
        Assert.Equal(104, version)
        Assert.Equal({Path.Combine(Folder, "a.par"), "/abs/b.par"}, links.Select(Function(l) l.FullName))
        Assert.Equal({2, 1}, links.Select(Function(l) l.Occurrences))
        Assert.Equal(1, fop)
    End Sub
End Class
