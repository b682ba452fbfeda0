''' <summary>
''' Only its nested FileError is in use: the file and the reason it failed, as the errors dialog
''' shows them.
''' </summary>
Public Class AddToDBForm
    Public Class FileError
        Public ReadOnly File As String
        Public ReadOnly Message As String

        Public Sub New(ByVal File As String, ByVal Message As String)
            Me.File = File
            Me.Message = Message
        End Sub
    End Class
End Class
