' Prepares the target path for copying a document under a new file name, and lets the user open
' frmAssiDateiname to build that name. Callers set either Daten, from an existing FFDocument, or
' Extension, from a bare extension. Both setters fill myExtension, GeneratedFileName and
' myPathAndName, and both store the resulting extension in ButtonAssi.Tag. When cfg93 is on, the
' name comes from frmAssiDateiname.AutoGenerateFileName, so Erweiterung is set before each such
' call. ButtonAssi_Click later reads tbFilename or the Tag to prime the same frmAssiDateiname
' instance.
Imports FastFinderCommons.Configuration

Friend Class CopyFilenameForm
    Friend frmAssiDateiname As FFedge.frmAssiDateiname
    ''' <summary>
    ''' Holds the file name with a leading backslash, so it can be appended directly to a folder
    ''' taken from Config or from getPath.
    ''' </summary>
    Dim GeneratedFileName As String = ""

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This single instance is reused by both property setters and by ButtonAssi_Click.
        Me.frmAssiDateiname = New frmAssiDateiname
        'Add any initialization after the InitializeComponent() call

    End Sub

    Friend Overridable WriteOnly Property Daten() As FFDocument
        Set(ByVal Value As FFDocument)
            ' The extension is resolved first because both branches below pass it to
            ' frmAssiDateiname or append it to the generated name.
            Me.myExtension = getExtensionFromDocumentTypeConstants(Value.SEDocument.Type)
            If Value.isSaved Then


                If Config.AsBoolean(ConfigItem.cfg93) Then
                    Me.frmAssiDateiname.Erweiterung = myExtension
                    Me.frmAssiDateiname.AutoGenerateFileName()
                    GeneratedFileName = "\" & Me.frmAssiDateiname.GenFilename
                Else
                    GeneratedFileName = "\" & Value.GetFileNameReal
                End If

                OriginalFolder = Value.getPath
                myPathAndName = Value.getPath & GeneratedFileName
            Else
                'Wenn das Template noch nicht gespeichert wurde.
                Dim tmpPathAndName As String = ""
                ' An unsaved document has no folder of its own, so the target folder is chosen by
                ' extension further down.
                Me.tbFilename.Text = ""
                OriginalFolder = Nothing
                If Config.AsBoolean(ConfigItem.cfg93) Then
                    Me.frmAssiDateiname.Erweiterung = myExtension
                    Me.frmAssiDateiname.AutoGenerateFileName()
                    GeneratedFileName = "\" & Me.frmAssiDateiname.GenFilename
                Else
                    ' Example: with myExtension ".par" and cfg93 off, GeneratedFileName becomes
                    ' "\neu.par".
                    GeneratedFileName = "\neu" & myExtension
                End If

                ' If anything in here throws, tmpPathAndName stays empty, so myPathAndName becomes
                ' an empty string.
                Try
                    Select Case myExtension
                        Case ".dft"
                            Try
                                ' A draft takes its path from its first model: a model at
                                ' C:\P\a.par gives C:\P\a.dft. If building that document fails,
                                ' the cfg59 folder is used instead.
                                Dim tmpDoc As FFDocument = New FFDocument(Value.FirstModel)
                                If Not tmpDoc Is Nothing Then
                                    tmpPathAndName = System.IO.Path.ChangeExtension(tmpDoc.getPathAndNameReal, ".dft")
                                Else
                                    tmpPathAndName = Config.AsString(ConfigItem.cfg59) & GeneratedFileName
                                End If
                            Catch
                                tmpPathAndName = Config.AsString(ConfigItem.cfg59) & GeneratedFileName
                            End Try
                        Case ".asm", ".pwd"
                            tmpPathAndName = Config.AsString(ConfigItem.cfg61) & GeneratedFileName
                        Case Else
                            tmpPathAndName = Config.AsString(ConfigItem.cfg60) & GeneratedFileName
                    End Select
                Catch
                End Try

                myPathAndName = tmpPathAndName
            End If
            ' The Tag keeps only the extension, e.g. ".dft", and ButtonAssi_Click falls back on it
            ' when tbFilename is empty.
            Me.ButtonAssi.Tag = System.IO.Path.GetExtension(myPathAndName)
        End Set
    End Property

    Friend WriteOnly Property Extension() As String
        Set(ByVal Value As String)
            ' Accepts the extension with or without a leading dot: "asm" and ".asm" both give
            ' ".asm".
            If Value.StartsWith(".") Then
                myExtension = Value
            Else
                myExtension = "." & Value
            End If

            If Config.AsBoolean(ConfigItem.cfg93) Then
                Me.frmAssiDateiname.Erweiterung = myExtension
                Me.frmAssiDateiname.AutoGenerateFileName()
                GeneratedFileName = "\" & Me.frmAssiDateiname.GenFilename
            Else
                GeneratedFileName = "\neu" & myExtension
            End If

            ' Unlike Daten, no document path exists here, so the folder always comes from cfg59,
            ' cfg61 or cfg60 according to the extension.
            Select Case myExtension
                Case ".dft"
                    Me.myPathAndName = Config.AsString(ConfigItem.cfg59) & GeneratedFileName
                Case ".asm", ".pwd"
                    Me.myPathAndName = Config.AsString(ConfigItem.cfg61) & GeneratedFileName
                Case Else
                    Me.myPathAndName = Config.AsString(ConfigItem.cfg60) & GeneratedFileName
            End Select
            Me.ButtonAssi.Tag = System.IO.Path.GetExtension(myPathAndName)
        End Set
    End Property

    Private Sub ButtonAssi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAssi.Click
        Dim tmpFrm As frmAssiDateiname = Me.frmAssiDateiname

        ' The extension passed on is taken first from what the user typed, then from the Tag set
        ' by Daten or Extension, and is otherwise left empty.
        If Me.tbFilename.Text.Length > 0 Then
            tmpFrm.Erweiterung = System.IO.Path.GetExtension(Me.tbFilename.Text)
        ElseIf Not (Me.ButtonAssi.Tag Is Nothing) Then
            tmpFrm.Erweiterung = CStr(Me.ButtonAssi.Tag)
        Else
            tmpFrm.Erweiterung = ""
        End If

        ' tbFilename is only overwritten when the dialog ends with OK, so cancelling keeps the
        ' typed name.
        If tmpFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.tbFilename.Text = tmpFrm.GenFilename
        End If
        tmpFrm = Nothing
    End Sub

    Private Sub CopyFilenameForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The button caption is set on each load through trans.late with key 856.
        Me.ButtonAssi.Text = trans.late(856, "Assistent...")
    End Sub
End Class
