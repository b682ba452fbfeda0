Partial Class SelectedFilesErrorsForm
    Inherits Form

    Private lvErrors As New ListView
    Private WithEvents BtnVerwerfen As New Button
    Private BtnRetry As New Button
    Private BtnOK As New Button

    Private Sub InitializeComponent()
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        ClientSize = New Size(600, 320)
        With lvErrors
            .View = View.Details
            .FullRowSelect = True
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .SetBounds(8, 8, 584, 270)
        End With
        BtnRetry.DialogResult = DialogResult.Retry
        BtnOK.DialogResult = DialogResult.OK
        For Each b As Button In {BtnVerwerfen, BtnRetry, BtnOK}
            b.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Next
        BtnVerwerfen.SetBounds(316, 288, 75, 23)
        BtnRetry.SetBounds(397, 288, 114, 23)
        BtnOK.SetBounds(517, 288, 75, 23)
        Controls.AddRange(New Control() {lvErrors, BtnVerwerfen, BtnRetry, BtnOK})
        CancelButton = BtnOK
    End Sub
End Class
