Imports FastFinderCommons
Imports FastFinderCommons.Configuration

''' <summary>
''' Chooses the checker a document goes to for review, or the fixed entry "an Bearbeiter
''' zurückgeben" that hands it back to its editor. OnPruefung compares that entry literally, so it
''' is not translated.
''' </summary>
Friend Class PrueferForm
    Friend Const AnBearbeiter As String = "an Bearbeiter zurückgeben"
    Private _userName As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(1101, "Zur Prüfung geben an...")
        lblPruefer.Text = DB.trans.late(1102, "Prüfer") & ":"
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        lbPruefer.Items.Add(AnBearbeiter)
        For Each name As String In Pruefer()
            lbPruefer.Items.Add(name)
        Next
    End Sub

    ''' <summary>
    ''' The chosen entry. It stays "" unless the dialog ends with OK and an entry selected, because
    ''' OnPruefung reads its Length even after Cancel.
    ''' </summary>
    Public ReadOnly Property UserName() As String
        Get
            Return _userName
        End Get
    End Property

    ''' <summary>
    ''' The configured users of group Prüfer or above, by account name without the domain, the way
    ''' DLM.UserName stamps them into documents.
    ''' </summary>
    Private Shared Function Pruefer() As List(Of String)
        Dim alle As New ConfigClass
        alle.Load()
        Dim ret As New List(Of String)
        For Each key As String In alle.LoadedUsers
            If key.Length > 0 AndAlso alle.AsInteger(ConfigItem.UserGroup, key) >= UserGroup.Prüfer Then
                Dim name As String = key.Substring(key.LastIndexOf("\"c) + 1)
                If Not ret.Contains(name) Then ret.Add(name)
            End If
        Next
        ret.Sort()
        Return ret
    End Function

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        If lbPruefer.SelectedItem Is Nothing Then Return
        _userName = CStr(lbPruefer.SelectedItem)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lbPruefer_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbPruefer.DoubleClick
        ButtonOK.PerformClick()
    End Sub
End Class
