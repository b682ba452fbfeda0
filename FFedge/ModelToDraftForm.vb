Imports FastFinderCommons
Imports FastFinderCommons.DLM

''' <summary>
''' "Von Modell übernehmen...": lists the filled values of the draft's first model, text fields by
''' their DFN name, the category main values (prjAHW-prjGHW) and the custom properties, and
''' returns the ticked ones in Results for MetadatenForm to put into its controls.
''' </summary>
Friend Class ModelToDraftForm
    Public Enum SpecKind
        StringKind
        CharKind
        CustomKind
    End Enum

    Public Class PropertySpec
        Public Kind As SpecKind
        Public Name As String
        Public Value As String
        Public Custom As FFDocument.CustomProperty
    End Class

    Private Shared ReadOnly StringFields() As FieldIDs = {FieldIDs.DokuBez, FieldIDs.RevBez, FieldIDs.Titel, FieldIDs.Thema, _
        FieldIDs.Manager, FieldIDs.Firma, FieldIDs.Kategorie, FieldIDs.Stichwort, FieldIDs.Anmerkung, FieldIDs.Projekt, _
        FieldIDs.UserDef1, FieldIDs.UserDef2, FieldIDs.UserDef3, FieldIDs.UserDef4, FieldIDs.Nummer, FieldIDs.RevText, FieldIDs.RevDatum, _
        FieldIDs.prjA, FieldIDs.prjB, FieldIDs.prjC, FieldIDs.prjD, FieldIDs.prjE, FieldIDs.prjF, FieldIDs.prjG}
    Private Shared ReadOnly CharFields() As FieldIDs = {FieldIDs.prjAHW, FieldIDs.prjBHW, FieldIDs.prjCHW, FieldIDs.prjDHW, _
        FieldIDs.prjEHW, FieldIDs.prjFHW, FieldIDs.prjGHW}

    Private _Document As FFDocument
    Private ReadOnly Specs As New List(Of PropertySpec)
    Private _Results As New ArrayList

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(1121, "Von Modell übernehmen")
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
    End Sub

    ''' <summary>
    ''' The draft; its first model's values are listed.
    ''' </summary>
    Public WriteOnly Property Document() As FFDocument
        Set(ByVal value As FFDocument)
            _Document = value
            Specs.Clear()
            clbWerte.Items.Clear()
            Dim model As SolidEdgeFramework.SolidEdgeDocument = value.FirstModel
            If model Is Nothing Then Return
            Dim m As New FFDocument(model)
            lblModell.Text = m.getPathAndNameInternal
            For Each fid As FieldIDs In StringFields
                AddSpec(SpecKind.StringKind, fid, m(fid).asString)
            Next
            For Each fid As FieldIDs In CharFields
                AddSpec(SpecKind.CharKind, fid, m(fid).asString)
            Next
            For Each cp As FFDocument.CustomProperty In m.BenDef
                Specs.Add(New PropertySpec With {.Kind = SpecKind.CustomKind, .Name = cp.Name, .Value = cp.ValueAsString, .Custom = cp})
                clbWerte.Items.Add(cp.Name & ": " & cp.ValueAsString)
            Next
        End Set
    End Property

    Private Sub AddSpec(ByVal kind As SpecKind, ByVal fid As FieldIDs, ByVal value As String)
        If value.Length = 0 Then Return
        Specs.Add(New PropertySpec With {.Kind = kind, .Name = DFN(fid), .Value = value})
        clbWerte.Items.Add(DB.Config.UserFriendlyName(fid) & ": " & value)
    End Sub

    ''' <summary>
    ''' The ticked values as PropertySpec, filled when the dialog ends with OK.
    ''' </summary>
    Public ReadOnly Property Results() As ArrayList
        Get
            Return _Results
        End Get
    End Property

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        _Results = New ArrayList
        For Each i As Integer In clbWerte.CheckedIndices
            _Results.Add(Specs(i))
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
