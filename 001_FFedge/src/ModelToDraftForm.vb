Imports FastFinderCommons
Imports FastFinderCommons.DLM

''' <summary>
''' "Von Modell übernehmen...": lists the filled values of the draft's first model, text fields by
''' their DFN name, the category main values (prjAHW-prjGHW) and the custom properties, and
''' returns the ticked ones in Results for MetadatenForm to put into its controls.
''' </summary>
Friend Class ModelToDraftForm
    Inherits System.Windows.Forms.Form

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
        FieldIDs.UserDef1, FieldIDs.UserDef2, FieldIDs.UserDef3, FieldIDs.UserDef4, FieldIDs.Nummer, FieldIDs.RevText, _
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

    Private WithEvents lblModell As System.Windows.Forms.Label
    Friend WithEvents clbWerte As System.Windows.Forms.CheckedListBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblModell = New System.Windows.Forms.Label
        Me.clbWerte = New System.Windows.Forms.CheckedListBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblModell
        '
        Me.lblModell.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModell.AutoEllipsis = True
        Me.lblModell.Location = New System.Drawing.Point(12, 9)
        Me.lblModell.Name = "lblModell"
        Me.lblModell.Size = New System.Drawing.Size(410, 16)
        '
        'clbWerte
        '
        Me.clbWerte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbWerte.CheckOnClick = True
        Me.clbWerte.Location = New System.Drawing.Point(12, 28)
        Me.clbWerte.Name = "clbWerte"
        Me.clbWerte.Size = New System.Drawing.Size(410, 289)
        Me.clbWerte.TabIndex = 0
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(266, 326)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(347, 326)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'ModelToDraftForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(434, 361)
        Me.Controls.Add(Me.lblModell)
        Me.Controls.Add(Me.clbWerte)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Name = "ModelToDraftForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
