Imports FastFinderCommons.Configuration

''' <summary>
''' Lists the failed files (relative to the watch folder) with their reason. Entries can be
''' discarded from the list; with ShowRetryButton the remaining ones can be retried.
''' </summary>
Public Class SelectedFilesErrorsForm
    Inherits Form

    Public ShowRetryButton As Boolean
    Private lvErrors As New ListView
    Private WithEvents BtnVerwerfen As New Button
    Private BtnRetry As New Button
    Private BtnOK As New Button
    Private Errors As ArrayList

    ''' <summary>Returns the entries still failing when Retry was chosen, else Nothing.</summary>
    Public Function Execute(ByVal Errors As ArrayList, ByVal WatchFolder As String, ByVal trans As TranslationClass) As ArrayList
        Me.Errors = Errors
        Text = trans.late(660, "Fehlergründe ansehen")
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        ClientSize = New Size(600, 320)
        With lvErrors
            .View = View.Details
            .FullRowSelect = True
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .SetBounds(8, 8, 584, 270)
            .Columns.Add(trans.late(2004, "Datei"), 300)
            .Columns.Add(trans.late(2005, "Fehlergrund"), 270)
            For Each FE As AddToDBForm.FileError In Errors
                Dim Name As String = FE.File
                If WatchFolder.Length > 0 AndAlso Name.StartsWith(WatchFolder, StringComparison.OrdinalIgnoreCase) Then Name = Name.Substring(WatchFolder.Length).TrimStart("\"c)
                .Items.Add(Name).SubItems.Add(FE.Message)
            Next
        End With
        BtnVerwerfen.Text = trans.late(2006, "Verwerfen")
        BtnRetry.Text = trans.late(2007, "Erneut versuchen")
        BtnRetry.DialogResult = DialogResult.Retry
        BtnRetry.Visible = ShowRetryButton
        BtnOK.Text = trans.late(193, "OK")
        BtnOK.DialogResult = DialogResult.OK
        For Each b As Button In {BtnVerwerfen, BtnRetry, BtnOK}
            b.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Next
        BtnVerwerfen.SetBounds(316, 288, 75, 23)
        BtnRetry.SetBounds(397, 288, 114, 23)
        BtnOK.SetBounds(517, 288, 75, 23)
        Controls.AddRange(New Control() {lvErrors, BtnVerwerfen, BtnRetry, BtnOK})
        CancelButton = BtnOK
        If ShowDialog() = DialogResult.Retry Then Return Errors
        Return Nothing
    End Function

    Private Sub BtnVerwerfen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnVerwerfen.Click
        For Each i As Integer In lvErrors.SelectedIndices.Cast(Of Integer).OrderByDescending(Function(x) x).ToArray
            Errors.RemoveAt(i)
            lvErrors.Items.RemoveAt(i)
        Next
    End Sub
End Class
