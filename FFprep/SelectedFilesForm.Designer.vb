Partial Class SelectedFilesForm
    Inherits Form

    Private lbFiles As New ListBox
    Private WithEvents BtnEntfernen As New Button
    Private BtnOK As New Button

    Private Sub InitializeComponent()
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        ClientSize = New Size(520, 320)
        lbFiles.SelectionMode = SelectionMode.MultiExtended
        lbFiles.HorizontalScrollbar = True
        lbFiles.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lbFiles.SetBounds(8, 8, 504, 270)
        BtnOK.DialogResult = DialogResult.OK
        For Each b As Button In {BtnEntfernen, BtnOK}
            b.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Next
        BtnEntfernen.SetBounds(356, 288, 75, 23)
        BtnOK.SetBounds(437, 288, 75, 23)
        Controls.AddRange(New Control() {lbFiles, BtnEntfernen, BtnOK})
        AcceptButton = BtnOK
        CancelButton = BtnOK
    End Sub
End Class
