Partial Public NotInheritable Class Configuration

    ''' <summary>
    ''' Numbered texts. The texts of a language "xx" are in the file xx.txt (any case) beside the
    ''' executable, one "id=text" a line (UTF-8); a text not found there is the German text given.
    ''' </summary>
    Public Class TranslationClass

        Private Shared ReadOnly Files As New Dictionary(Of String, Dictionary(Of Integer, String))(StringComparer.OrdinalIgnoreCase)
        ''' <summary>The language last chosen; new instances start with it.</summary>
        Private Shared LastLanguage As String = "de"
        Private _Language As String = LastLanguage

        Public Property Language As String
            Get
                Return _Language
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then value = "de"
                _Language = value
                LastLanguage = value
            End Set
        End Property

        Public Function late(ByVal id As Integer, ByVal text As String) As String
            Dim t As String = Nothing
            If Texts(_Language).TryGetValue(id, t) Then Return t
            Return text
        End Function

        Private Shared Function Texts(ByVal lang As String) As Dictionary(Of Integer, String)
            SyncLock Files
                Dim d As Dictionary(Of Integer, String) = Nothing
                If Files.TryGetValue(lang, d) Then Return d
                d = New Dictionary(Of Integer, String)
                Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
                For Each f As String In IO.Directory.GetFiles(dir, "*.txt")
                    If IO.Path.GetFileNameWithoutExtension(f).Equals(lang, StringComparison.OrdinalIgnoreCase) Then
                        For Each line As String In IO.File.ReadAllLines(f, Text.Encoding.UTF8)
                            Dim p As Integer = line.IndexOf("="c)
                            Dim id As Integer
                            If p > 0 AndAlso Integer.TryParse(line.Substring(0, p).Trim, id) Then d(id) = line.Substring(p + 1)
                        Next
                    End If
                Next
                Files(lang) = d
                Return d
            End SyncLock
        End Function
    End Class

End Class
