Imports FastFinderCommons.Configuration

''' <summary>
''' Lists the selected files; the selected entries can be dropped from that same list.
''' </summary>
Public Class SelectedFilesForm
    Inherits Form

    Private lbFiles As New ListBox
    Private WithEvents BtnEntfernen As New Button
    Private BtnOK As New Button
    Private Files As ArrayList

    Public Sub Execute(ByVal Files As ArrayList, ByVal Config As ConfigClass)
        Dim trans As TranslationClass = FFPrepMain.trans
        Me.Files = Files
        Text = trans.late(567, "Dateien ausgewählt")
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        ClientSize = New Size(520, 320)
        lbFiles.SelectionMode = SelectionMode.MultiExtended
        lbFiles.HorizontalScrollbar = True
        lbFiles.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lbFiles.SetBounds(8, 8, 504, 270)
        lbFiles.Items.AddRange(Files.ToArray)
        BtnEntfernen.Text = trans.late(416, "Entfernen")
        BtnOK.Text = trans.late(193, "OK")
        BtnOK.DialogResult = DialogResult.OK
        For Each b As Button In {BtnEntfernen, BtnOK}
            b.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Next
        BtnEntfernen.SetBounds(356, 288, 75, 23)
        BtnOK.SetBounds(437, 288, 75, 23)
        Controls.AddRange(New Control() {lbFiles, BtnEntfernen, BtnOK})
        AcceptButton = BtnOK
        CancelButton = BtnOK
        ShowDialog()
    End Sub

    Private Sub BtnEntfernen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEntfernen.Click
        ' Highest index first, so the lower indexes stay valid.
        For Each i As Integer In lbFiles.SelectedIndices.Cast(Of Integer).OrderByDescending(Function(x) x).ToArray
            Files.RemoveAt(i)
            lbFiles.Items.RemoveAt(i)
        Next
    End Sub
End Class
