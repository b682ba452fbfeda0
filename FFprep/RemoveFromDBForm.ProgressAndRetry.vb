Partial Class RemoveFromDBForm

    Private Sub RemoveFromDBForm_PageActive(ByVal Sender As Object, ByVal Page As TabPage)
        ' The progress page does the work and then moves on to the result.
        If Page Is PageProgress Then
            DoRemoveFiles()
            ShowPage(PageSuccess, True)
        End If
    End Sub

    Private Sub ButtonRetryErrors_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The failed files become the selection and are removed once more.
        SelectedFiles.Clear()
        For Each FE As AddToDBForm.FileError In ErrorsList
            SelectedFiles.Add(FE.File)
        Next
        ShowPage(PageProgress, True)
    End Sub
End Class
