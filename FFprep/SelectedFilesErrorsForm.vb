Imports FastFinderCommons.Configuration

''' <summary>
''' Lists the failed files (relative to the watch folder) with their reason. Entries can be
''' discarded from the list; with ShowRetryButton the remaining ones can be retried.
''' </summary>
Public Class SelectedFilesErrorsForm
    Public ShowRetryButton As Boolean
    Private Errors As ArrayList

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Returns the entries still failing when Retry was chosen, else Nothing.</summary>
    Public Function Execute(ByVal Errors As ArrayList, ByVal WatchFolder As String, ByVal trans As TranslationClass) As ArrayList
        Me.Errors = Errors
        Text = trans.late(660, "Fehlergründe ansehen")
        With lvErrors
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
        BtnRetry.Visible = ShowRetryButton
        BtnOK.Text = trans.late(193, "OK")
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
