''' <summary>
''' Chooses the status of a reversible FastFinder release: released, baselined, obsolete, or
''' igStatusAvailable, which onFreigabe treats as "verworfen" (release discarded). Status is set to
''' the current status before the dialog and holds the choice after OK.
''' </summary>
Friend Class FreigabeForm
    ' Solid Edge's DocumentStatus of each list entry.
    Private Shared ReadOnly Stati() As Integer = {SolidEdgeFramework.DocumentStatus.igStatusReleased, SolidEdgeFramework.DocumentStatus.igStatusBaselined, _
        SolidEdgeFramework.DocumentStatus.igStatusObsolete, SolidEdgeFramework.DocumentStatus.igStatusAvailable}
    Private _status As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(32, "Freigabe")
        lblStatus.Text = DB.trans.late(1109, "Status") & ":"
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        cbStatus.Items.Add(DB.trans.late(1110, "Freigegeben"))
        cbStatus.Items.Add(DB.trans.late(1111, "Basislinie"))
        cbStatus.Items.Add(DB.trans.late(1112, "Veraltet"))
        cbStatus.Items.Add(DB.trans.late(1113, "Freigabe verwerfen"))
        cbStatus.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Setting a release status (3 to 5) preselects it; any other leaves "Freigegeben" selected,
    ''' so discarding is never the default.
    ''' </summary>
    Public Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _status = value
            Dim i As Integer = Array.IndexOf(Stati, value)
            If i >= 0 AndAlso value > 0 Then cbStatus.SelectedIndex = i
        End Set
    End Property

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        _status = Stati(cbStatus.SelectedIndex)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
