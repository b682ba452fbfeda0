Imports FastFinderCommons.Configuration

''' <summary>
''' Lists the selected files; the selected entries can be dropped from that same list.
''' </summary>
Public Class SelectedFilesForm
    Private Files As ArrayList

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Execute(ByVal Files As ArrayList, ByVal Config As ConfigClass)
        Dim trans As TranslationClass = FFPrepMain.trans
        Me.Files = Files
        Text = trans.late(567, "Dateien ausgewählt")
        lbFiles.Items.AddRange(Files.ToArray)
        BtnEntfernen.Text = trans.late(416, "Entfernen")
        BtnOK.Text = trans.late(193, "OK")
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
