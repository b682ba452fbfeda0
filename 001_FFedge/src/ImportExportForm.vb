Imports FastFinderCommons
Imports ClosedXML.Excel

''' <summary>
''' "Excel Import / Export": writes the document's properties to an Excel workbook (one row per
''' property: set, name, value) and reads such a workbook back into the document. On import,
''' Custom properties are updated or added, properties of the other sets only updated. The file
''' is not saved.
''' </summary>
Friend Class ImportExportForm
    Inherits System.Windows.Forms.Form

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
                    _Document.setCustomProperty(name, value)
                    count += 1
                Else
                    Try
                        Dim props As Object = _Document.SEDocument.Properties.Item(setName)
                        For i As Integer = 1 To props.Count
                            If props.Item(i).Name = name Then
                                props.Item(i).Value = value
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

    Private WithEvents lblDatei As System.Windows.Forms.Label
    Private WithEvents ButtonExport As System.Windows.Forms.Button
    Private WithEvents ButtonImport As System.Windows.Forms.Button
    Private WithEvents ButtonClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDatei = New System.Windows.Forms.Label
        Me.ButtonExport = New System.Windows.Forms.Button
        Me.ButtonImport = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDatei
        '
        Me.lblDatei.AutoEllipsis = True
        Me.lblDatei.Location = New System.Drawing.Point(12, 12)
        Me.lblDatei.Name = "lblDatei"
        Me.lblDatei.Size = New System.Drawing.Size(400, 32)
        '
        'ButtonExport
        '
        Me.ButtonExport.Location = New System.Drawing.Point(12, 52)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(120, 23)
        Me.ButtonExport.TabIndex = 0
        Me.ButtonExport.Text = "Exportieren..."
        '
        'ButtonImport
        '
        Me.ButtonImport.Location = New System.Drawing.Point(138, 52)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(120, 23)
        Me.ButtonImport.TabIndex = 1
        Me.ButtonImport.Text = "Importieren..."
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(332, 52)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(80, 23)
        Me.ButtonClose.TabIndex = 2
        Me.ButtonClose.Text = "Schließen"
        '
        'ImportExportForm
        '
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(424, 87)
        Me.Controls.Add(Me.lblDatei)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.ButtonImport)
        Me.Controls.Add(Me.ButtonClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportExportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
