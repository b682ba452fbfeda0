Namespace Drawing

    ''' <summary>
    ''' Preview images of documents. There is no shell thumbnail under Mono, so the preview is a plain
    ''' image showing the file's extension.
    ''' </summary>
    Public NotInheritable Class FileThumbnail

        Public Shared Function ExtractThumbNail(ByVal file As IO.FileInfo, ByVal size As Size) As Bitmap
            Dim bmp As New Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.DrawRectangle(Pens.Gray, 0, 0, bmp.Width - 1, bmp.Height - 1)
                Using f As New Font(FontFamily.GenericSansSerif, Math.Max(6, bmp.Height \ 6), FontStyle.Bold, GraphicsUnit.Pixel)
                    Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString(file.Extension.TrimStart("."c).ToUpperInvariant, f, Brushes.DimGray, New RectangleF(0, 0, bmp.Width, bmp.Height), sf)
                    End Using
                End Using
            End Using
            Return bmp
        End Function
    End Class

End Namespace
