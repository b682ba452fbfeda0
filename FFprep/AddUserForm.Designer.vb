Partial Class AddUserForm
    Inherits Form

    Private lblName As New Label
    Private cbDomain As New ComboBox
    Private tbName As New TextBox
    Private WithEvents BtnOK As New Button
    Private BtnAbbrechen As New Button

    Private Sub InitializeComponent()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(330, 92)
        lblName.Bounds = New Rectangle(8, 12, 90, 20)
        Dim sep As New Label With {.Text = "\", .Bounds = New Rectangle(206, 12, 12, 20)}
        cbDomain.SetBounds(100, 10, 104, 21)
        tbName.SetBounds(220, 10, 102, 20)
        BtnOK.SetBounds(166, 56, 75, 23)
        BtnAbbrechen.SetBounds(247, 56, 75, 23)
        BtnAbbrechen.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lblName, cbDomain, sep, tbName, BtnOK, BtnAbbrechen})
        AcceptButton = BtnOK
        CancelButton = BtnAbbrechen
    End Sub
End Class
