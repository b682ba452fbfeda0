Imports FastFinderCommons.Configuration

''' <summary>
''' A titled list of strings: type an entry (or pick a folder with "..." when DirDialog is set),
''' add it, change the selected entry or remove it. ItemsChanged follows every edit.
''' </summary>
Public Class StringListEditControl
    Inherits UserControl

    ''' <summary>
    ''' Raised after an Add, Change or Remove click that alters the list, with the control as sender
    ''' so one handler can serve several lists. Setting Items from code does not raise it.
    ''' </summary>
    Public Event ItemsChanged(ByVal Sender As StringListEditControl)

    Private gbList As New GroupBox
    Private WithEvents lbItems As New ListBox
    Private WithEvents tbItem As New TextBox
    Private WithEvents btnBrowse As New Button
    Private WithEvents btnAdd As New Button
    Private WithEvents btnChange As New Button
    Private WithEvents btnRemove As New Button
    Private FolderBrowser As New FolderBrowserDialog

    Public Sub New()
        Size = New Size(568, 170)
        gbList.Size = Size
        ' The group box fills the control, so resizing the control resizes the box, and the
        ' anchored text box and list then grow with it.
        gbList.Dock = DockStyle.Fill
        ' Entry line, then the buttons at the left (they stay in view however wide the box gets), then the list.
        tbItem.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        tbItem.SetBounds(8, 18, 552, 20)
        lbItems.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lbItems.SetBounds(8, 72, 552, 90)
        btnBrowse.Text = "..."
        btnBrowse.Visible = False
        ' The buttons step 106 pixels apart (100 wide plus a 6 pixel gap), giving x = 8, 114, 220
        ' and 326. The 30-pixel browse button takes the fourth slot, right after Remove.
        Dim x As Integer = 8
        For Each b As Button In {btnAdd, btnChange, btnRemove, btnBrowse}
            b.SetBounds(x, 44, If(b Is btnBrowse, 30, 100), 23)
            x += 106
        Next
        gbList.Controls.AddRange(New Control() {lbItems, tbItem, btnBrowse, btnAdd, btnChange, btnRemove})
        Controls.Add(gbList)
    End Sub

    ''' <summary>
    ''' Title serves as both the group box caption and the folder dialog's description. DirDialog
    ''' only shows or hides the "..." button; it does not change how entries are added.
    ''' </summary>
    Public Sub setup(ByVal config As ConfigClass, ByVal trans As TranslationClass, ByVal Title As String, ByVal DirDialog As Boolean)
        gbList.Text = Title
        btnAdd.Text = trans.late(335, "Hinzufügen")
        btnChange.Text = trans.late(917, "Ändern")
        btnRemove.Text = trans.late(416, "Entfernen")
        btnBrowse.Visible = DirDialog
        FolderBrowser.Description = Title
    End Sub

    Public Property Items() As String()
        Get
            ' Builds a new array on each read by converting every list entry with CStr.
            Return lbItems.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
        End Get
        Set(ByVal value As String())
            lbItems.Items.Clear()
            ' Nothing leaves the list empty. No ItemsChanged event follows.
            If value IsNot Nothing Then lbItems.Items.AddRange(value)
        End Set
    End Property

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        ' The dialog opens at the typed path when there is one, otherwise at its last or default
        ' folder.
        If tbItem.Text.Length > 0 Then FolderBrowser.SelectedPath = tbItem.Text
        If FolderBrowser.ShowDialog(Me) = DialogResult.OK Then tbItem.Text = FolderBrowser.SelectedPath
    End Sub

    Private Sub lbItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbItems.SelectedIndexChanged
        ' Copies the chosen entry into the text box so that Change can edit it. When the selection
        ' is cleared (index -1), the text box keeps its text.
        If lbItems.SelectedIndex >= 0 Then tbItem.Text = CStr(lbItems.SelectedItem)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        ' Blank or whitespace-only text is ignored. Entries are stored trimmed, and duplicates are
        ' allowed.
        If tbItem.Text.Trim.Length = 0 Then Exit Sub
        ' Add returns the index of the new entry. Selecting that entry lets Change and Remove act
        ' on it at once, and the selection handler copies it back into the text box.
        lbItems.SelectedIndex = lbItems.Items.Add(tbItem.Text.Trim)
        RaiseEvent ItemsChanged(Me)
    End Sub

    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChange.Click
        ' Change needs both a selected entry and non-blank text. Otherwise nothing changes and no
        ' event is raised.
        If lbItems.SelectedIndex < 0 OrElse tbItem.Text.Trim.Length = 0 Then Exit Sub
        lbItems.Items(lbItems.SelectedIndex) = tbItem.Text.Trim
        RaiseEvent ItemsChanged(Me)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        If lbItems.SelectedIndex < 0 Then Exit Sub
        lbItems.Items.RemoveAt(lbItems.SelectedIndex)
        ' The text box is emptied so it no longer shows the removed entry.
        tbItem.Text = ""
        RaiseEvent ItemsChanged(Me)
    End Sub
End Class
