''' <summary>A combo box that completes typed text from its items.</summary>
Public Class AutoCompleteCombobox
    Inherits ComboBox

    ''' <summary>Whether the typed text must match an item's case.</summary>
    Public Property CaseSensitive As Boolean

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse DropDownStyle = ComboBoxStyle.DropDownList Then Return
        Dim typed As String = Text.Substring(0, SelectionStart) & e.KeyChar
        Dim cmp As StringComparison = If(CaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For Each item As Object In Items
            Dim s As String = GetItemText(item)
            If s.StartsWith(typed, cmp) Then
                e.Handled = True
                Text = s
                SelectionStart = typed.Length
                SelectionLength = s.Length - typed.Length
                Return
            End If
        Next
    End Sub
End Class
