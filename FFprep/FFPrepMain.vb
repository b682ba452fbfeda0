Imports FastFinderCommons
Imports FastFinderCommons.Configuration

''' <summary>
''' Start of FFprep: "FFprep" opens the configuration, "FFprep remove" (any one argument) the
''' wizard that removes documents from the database.
''' </summary>
Public Module FFPrepMain
    Public trans As TranslationClass
    Public imgs As New StatusImages
    Public OpenSolidEdgeFiles As New OpenFileDialog With {.Multiselect = True}
    Public WatchFolderBrowser As New FolderBrowserDialog

    ''' <summary>Holds the status icons, index = status 0-5.</summary>
    Public Class StatusImages
        Public imgStatus As New ImageList

        Public Sub New()
            For Each c As Color In {Color.White, Color.Yellow, Color.Orange, Color.Blue, Color.Green, Color.Gray}
                Dim bmp As New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.FillEllipse(New SolidBrush(c), 3, 3, 10, 10)
                End Using
                imgStatus.Images.Add(bmp)
            Next
        End Sub
    End Class

    Public Sub Main(ByVal Args() As String)
        Application.EnableVisualStyles()
        Dim dlm As New DLM()
        Dim config As New ConfigClass
        config.Load(dlm.LoginName)
        trans = config.trans
        If Args.Length = 1 Then
            Call New RemoveFromDBForm().Execute(dlm, config)
        Else
            Call New ConfigForm().Execute(dlm)
        End If
    End Sub
End Module
