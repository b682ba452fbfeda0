''' <summary>A label showing a document status (0..5) as its icon (ImageList/ImageIndex) and its name.</summary>
Public Class StatusLabel
    Inherits Label

    Private _Status As Integer
    Private _UseDescription As Boolean
    Private _TextDistance As Integer
    Private _Config As Configuration.ConfigClass

    ''' <summary>Gives the texts their language; Nothing uses the current language.</summary>
    Public Property Config As Configuration.ConfigClass
        Get
            Return _Config
        End Get
        Set(ByVal value As Configuration.ConfigClass)
            _Config = value
            ShowStatus()
        End Set
    End Property

    Public Property Status As Integer
        Get
            Return _Status
        End Get
        Set(ByVal value As Integer)
            _Status = value
            ShowStatus()
        End Set
    End Property

    ''' <summary>Space in pixels between the icon and the text.</summary>
    Public Property TextDistance As Integer
        Get
            Return _TextDistance
        End Get
        Set(ByVal value As Integer)
            _TextDistance = value
            ShowStatus()
        End Set
    End Property

    ''' <summary>True: the status name; False: its number.</summary>
    Public Property UseDescription As Boolean
        Get
            Return _UseDescription
        End Get
        Set(ByVal value As Boolean)
            _UseDescription = value
            ShowStatus()
        End Set
    End Property

    Private Sub ShowStatus()
        Dim t As Configuration.TranslationClass = If(_Config Is Nothing, New Configuration.TranslationClass, _Config.trans)
        Dim names As String() = {t.late(555, "Verfügbar"), t.late(556, "In Arbeit"), t.late(557, "In Prüfung"),
                                 t.late(558, "Freigegeben"), t.late(559, "Baseline"), t.late(560, "Veraltet")}
        If _UseDescription AndAlso _Status >= 0 AndAlso _Status < names.Length Then Text = names(_Status) Else Text = CStr(_Status)
        Dim iconWidth As Integer = If(ImageList Is Nothing, 0, ImageList.ImageSize.Width)
        Padding = New Padding(iconWidth + _TextDistance, 0, 0, 0)
        Invalidate()
    End Sub

    ''' <summary>Draws the icon and, after Padding, the text itself: Mono's Label ignores Padding.</summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If ImageList IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < ImageList.Images.Count Then
            e.Graphics.DrawImage(ImageList.Images(ImageIndex), 0, (Height - ImageList.ImageSize.Height) \ 2)
        End If
        TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(Padding.Left, 0, Math.Max(0, Width - Padding.Left), Height), ForeColor,
                              TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
    End Sub
End Class
