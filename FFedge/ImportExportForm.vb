Imports FastFinderCommons
Imports ClosedXML.Excel

''' <summary>
''' "Excel Import / Export": writes the document's properties to an Excel workbook (one row per
''' property: set, name, value) and reads such a workbook back into the document. On import,
''' Custom properties are updated or added, properties of the other sets only updated. The file
''' is not saved.
''' </summary>
Friend Class ImportExportForm
    Private ReadOnly _Document As FFDocument

    Public Sub New(ByVal doc As SolidEdgeFramework.SolidEdgeDocument)
        MyBase.New()
        InitializeComponent()
        _Document = New FFDocument(doc)
        Me.Text = DB.trans.late(687, "Excel Import / Export")
        ButtonExport.Text = DB.trans.late(1122, "Exportieren...")
        ButtonImport.Text = DB.trans.late(1123, "Importieren...")
        ButtonClose.Text = DB.trans.late(1124, "Schließen")
        lblDatei.Text = _Document.getPathAndNameInternal
    End Sub

    ''' <summary>
    ''' Writes every named property with a value of every property set to the sheet "Eigenschaften".
    ''' </summary>
    Friend Sub Export(ByVal xlsxPath As String)
        Using wb As New XLWorkbook()
            Dim ws As IXLWorksheet = wb.Worksheets.Add("Eigenschaften")
            ws.Cell(1, 1).Value = DB.trans.late(1125, "Eigenschaftensatz")
            ws.Cell(1, 2).Value = DB.trans.late(1126, "Name")
            ws.Cell(1, 3).Value = DB.trans.late(1127, "Wert")
            Dim row As Integer = 1
            For Each setName As String In DLM.SEPropertySetNames
                Dim props As Object
                Try
                    props = _Document.SEDocument.Properties.Item(setName)
                Catch ex As Exception
                    Continue For
                End Try
                For i As Integer = 1 To props.Count
                    Dim p As Object = props.Item(i)
                    If p.Value Is Nothing OrElse CStr(p.Name).Length = 0 Then Continue For
                    row += 1
                    ws.Cell(row, 1).Value = setName
                    ws.Cell(row, 2).Value = CStr(p.Name)
                    Try
                        ws.Cell(row, 3).Value = XLCellValue.FromObject(p.Value)
                    Catch ex As Exception
                        ws.Cell(row, 3).Value = CStr(p.Value)
                    End Try
                Next
            Next
            wb.SaveAs(xlsxPath)
        End Using
    End Sub

    ''' <summary>
    ''' Reads rows (set, name, value) from the first sheet, below the header row. Rows with an
    ''' empty value and properties of other sets that the document lacks are skipped.
    ''' Returns the number of properties written.
    ''' </summary>
    Friend Function Import(ByVal xlsxPath As String) As Integer
        Dim count As Integer = 0
        Using wb As New XLWorkbook(xlsxPath)
            For Each r As IXLRow In wb.Worksheet(1).RowsUsed()
                If r.RowNumber = 1 Then Continue For
                Dim setName As String = r.Cell(1).GetString()
                Dim name As String = r.Cell(2).GetString()
                Dim c As XLCellValue = r.Cell(3).Value
                Dim value As Object
                Select Case c.Type
                    Case XLDataType.Number : value = c.GetNumber()
                    Case XLDataType.Boolean : value = c.GetBoolean()
                    Case XLDataType.DateTime : value = c.GetDateTime()
                    Case XLDataType.Text : value = c.GetText()
                    Case Else : Continue For
                End Select
                If setName = DLM.SEPropertySetNames(DLM.SEPropertySetNameIds.Custom) Then
                    _Document.setCustomProperty(name, Typed(_Document.SEDocument.Properties.Item(setName), name, value))
                    count += 1
                Else
                    Try
                        Dim props As Object = _Document.SEDocument.Properties.Item(setName)
                        For i As Integer = 1 To props.Count
                            If props.Item(i).Name = name Then
                                props.Item(i).Value = Typed(props, name, value)
                                count += 1
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        Debug.WriteLine(Now & ": Import " & setName & "/" & name & ": " & ex.Message)
                    End Try
                End If
            Next
        End Using
        Return count
    End Function

    ''' <summary>
    ''' A whole number read into a property that holds an Integer stays an Integer (the workbook
    ''' gives every number as a Double).
    ''' </summary>
    Private Shared Function Typed(ByVal props As Object, ByVal name As String, ByVal value As Object) As Object
        If Not TypeOf value Is Double OrElse CDbl(value) <> Math.Truncate(CDbl(value)) Then Return value
        For i As Integer = 1 To props.Count
            If props.Item(i).Name = name AndAlso TypeOf props.Item(i).Value Is Integer Then Return CInt(value)
        Next
        Return value
    End Function

    Private Sub ButtonExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonExport.Click
        Using sfd As New SaveFileDialog
            sfd.Filter = "Excel (*.xlsx)|*.xlsx"
            sfd.InitialDirectory = _Document.getPath
            sfd.FileName = IO.Path.GetFileNameWithoutExtension(_Document.getPathAndNameInternal) & ".xlsx"
            If sfd.ShowDialog(Me) <> DialogResult.OK Then Return
            Try
                Export(sfd.FileName)
                lblDatei.Text = String.Format(DB.trans.late(1128, "Exportiert nach {0}"), sfd.FileName)
            Catch ex As Exception
                Utils.ExceptionBox(DB.trans.late(1129, "Fehler beim Export"), ex)
            End Try
        End Using
    End Sub

    Private Sub ButtonImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonImport.Click
        Using ofd As New OpenFileDialog
            ofd.Filter = "Excel (*.xlsx)|*.xlsx"
            ofd.InitialDirectory = _Document.getPath
            If ofd.ShowDialog(Me) <> DialogResult.OK Then Return
            Try
                Dim n As Integer = Import(ofd.FileName)
                lblDatei.Text = String.Format(DB.trans.late(1130, "{0} Eigenschaften importiert aus {1}"), n, ofd.FileName)
            Catch ex As Exception
                Utils.ExceptionBox(DB.trans.late(1131, "Fehler beim Import"), ex)
            End Try
        End Using
    End Sub
End Class
