Imports FastFinderCommons
Imports FastFinderCommons.Configuration

''' <summary>
''' One row of the delete rights: the status icon and name, then three exclusive choices under
''' the form's headers "Nein", "in DB" and "im Verz.". PermissionChanged follows a user's choice.
''' </summary>
Public Class AnwenderUndPrueferStatusPermissions
    Inherits UserControl

    ''' <summary>
    ''' Raised only when a user checks a choice. Setting Permission from code does not raise it.
    ''' </summary>
    Public Event PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions)

    Public StatusLabel2 As New StatusLabel
    ' The choices in the order of the headers: Nein, in DB, im Verz.
    Private Choices() As RadioButton = {New RadioButton, New RadioButton, New RadioButton}
    ''' <summary>
    ''' Parallel to Choices by index. Permission maps a checked button to its value and back through
    ''' this pairing.
    ''' </summary>
    Private Values() As DeletePermission = {DeletePermission.Nein, DeletePermission.inDB, DeletePermission.imVerzeichnis}
    ''' <summary>
    ''' True only while the Permission setter runs, so that Choice_CheckedChanged stays silent.
    ''' </summary>
    Private Setting As Boolean

    Public Sub New()
        ' The label takes x 0 to 148. The buttons sit at x 152, 192 and 232, so the last one ends
        ' at 248, within the width of 262.
        Size = New Size(262, 16)
        StatusLabel2.SetBounds(0, 0, 148, 16)
        StatusLabel2.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        StatusLabel2.ImageList = FFPrepMain.imgs.imgStatus
        StatusLabel2.ImageAlign = ContentAlignment.MiddleLeft
        StatusLabel2.TextAlign = ContentAlignment.MiddleLeft
        StatusLabel2.TextDistance = 7
        StatusLabel2.UseDescription = True
        Controls.Add(StatusLabel2)
        ' All three buttons are direct children of this control, so WinForms treats them as one
        ' group and checking one unchecks the others.
        For i As Integer = 0 To 2
            Choices(i).SetBounds(152 + 40 * i, 0, 16, 16)
            Choices(i).Anchor = AnchorStyles.Top Or AnchorStyles.Right
            AddHandler Choices(i).CheckedChanged, AddressOf Choice_CheckedChanged
            Controls.Add(Choices(i))
        Next
    End Sub

    Public Property Status() As Integer
        Get
            Return StatusLabel2.Status
        End Get
        Set(ByVal value As Integer)
            StatusLabel2.Status = value
            ' The status number also serves as the index into the status image list.
            StatusLabel2.ImageIndex = value
        End Set
    End Property

    Public Property Permission() As DeletePermission
        Get
            For i As Integer = 0 To 2
                If Choices(i).Checked Then Return Values(i)
            Next
            ' When no button is checked, the row reports Nein.
            Return DeletePermission.Nein
        End Get
        Set(ByVal value As DeletePermission)
            Setting = True
            ' The value must be one of the three in Values, since its index selects the button.
            Choices(Array.IndexOf(Values, value)).Checked = True
            Setting = False
        End Set
    End Property

    Private Sub Choice_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Checking one button fires CheckedChanged twice, for the newly checked one and for the
        ' one unchecked. Only the checked one raises the event, so each choice raises it once.
        If Not Setting AndAlso CType(sender, RadioButton).Checked Then RaiseEvent PermissionChanged(Me)
    End Sub
End Class
