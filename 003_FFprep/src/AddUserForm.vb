Imports FastFinderCommons
Imports FastFinderCommons.Configuration

''' <summary>
''' Asks for the Windows account of a new user as DOMAIN\name, offering the known domains.
''' </summary>
Public Class AddUserForm
    Inherits Form

    Public Domains As ArrayList
    Private cbDomain As New ComboBox
    Private tbName As New TextBox
    Private WithEvents BtnOK As New Button
    Private BtnAbbrechen As New Button

    Public Property UserName() As String
        Get
            Return cbDomain.Text.Trim & "\" & tbName.Text.Trim
        End Get
        Set(ByVal value As String)
            Dim i As Integer = value.LastIndexOf("\")
            cbDomain.Text = value.Substring(0, Math.Max(i, 0))
            tbName.Text = value.Substring(i + 1)
        End Set
    End Property

    Public Function Execute(ByVal dlm As DLM, ByVal config As ConfigClass) As DialogResult
        Dim trans As TranslationClass = FFPrepMain.trans
        Text = trans.late(335, "Hinzufügen")
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(330, 92)
        Dim lbl As New Label With {.Text = trans.late(482, "Benutzername:"), .Bounds = New Rectangle(8, 12, 90, 20)}
        Dim sep As New Label With {.Text = "\", .Bounds = New Rectangle(206, 12, 12, 20)}
        cbDomain.SetBounds(100, 10, 104, 21)
        tbName.SetBounds(220, 10, 102, 20)
        Dim Text0 As String = cbDomain.Text
        If Domains IsNot Nothing Then cbDomain.Items.AddRange(Domains.ToArray)
        cbDomain.Text = Text0
        BtnOK.Text = trans.late(193, "OK")
        BtnOK.SetBounds(166, 56, 75, 23)
        BtnAbbrechen.Text = trans.late(192, "Abbrechen")
        BtnAbbrechen.SetBounds(247, 56, 75, 23)
        BtnAbbrechen.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lbl, cbDomain, sep, tbName, BtnOK, BtnAbbrechen})
        AcceptButton = BtnOK
        CancelButton = BtnAbbrechen
        ActiveControl = tbName
        Return ShowDialog()
    End Function

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOK.Click
        ' Both parts are needed for a Windows account.
        If cbDomain.Text.Trim.Length > 0 AndAlso tbName.Text.Trim.Length > 0 Then DialogResult = DialogResult.OK
    End Sub
End Class
