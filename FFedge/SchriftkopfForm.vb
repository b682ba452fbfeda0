Imports FastFinderCommons
Imports FastFinderCommons.DLM

''' <summary>
''' "Schriftkopf ausfüllen": shows the draft's title-block fields, one row each with the field's
''' configured name, and on OK writes the changed ones into the draft's properties (an emptied
''' field is removed). The file is not saved.
''' </summary>
Friend Class SchriftkopfForm
    Friend Shared ReadOnly Felder() As FieldIDs = {FieldIDs.Titel, FieldIDs.Thema, FieldIDs.UserDef1, FieldIDs.UserDef2, _
        FieldIDs.UserDef3, FieldIDs.Nummer, FieldIDs.Revision, FieldIDs.Projekt, FieldIDs.Firma, FieldIDs.Manager, _
        FieldIDs.Autor, FieldIDs.Kommentar}

    Private ReadOnly _Document As FFDocument
    Private ReadOnly Original(Felder.Length - 1) As String

    Public Sub New(ByVal doc As SolidEdgeFramework.SolidEdgeDocument)
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(693, "Schriftkopf ausfüllen")
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        _Document = New FFDocument(doc)
        For i As Integer = 0 To Felder.Length - 1
            Labels(i).Text = DB.Config.UserFriendlyName(Felder(i)) & ":"
            Original(i) = _Document(Felder(i)).asString
            Werte(i).Text = Original(i)
        Next
    End Sub

    ''' <summary>
    ''' Writes every field whose text differs from the value shown at the start.
    ''' </summary>
    Friend Sub Schreiben()
        For i As Integer = 0 To Felder.Length - 1
            If Werte(i).Text <> Original(i) Then
                If Werte(i).Text.Length = 0 Then
                    _Document(Felder(i)) = Nothing
                Else
                    _Document(Felder(i)) = New FFDocument.SEPropType(Werte(i).Text, DB.Config.DocColumn(Felder(i)))
                End If
            End If
        Next
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        Schreiben()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
