' Sets up creating a new part in place next to a saved assembly. Original derives the target path
' by swapping the assembly's extension for ".par", and Template holds the template file path. Load
' runs after these are set, so it can open the template picker when Template ends in "*.*" and
' then give frmAssiDateiname the template's extension before filling tbFilename. Picking another
' template through BtnVorlage also changes the extension of myPathAndName and stores the choice in
' Config.
Imports FastFinderCommons.Configuration

Friend Class CreateInPlacePartForm

    ' Created with the form, so Load and ButtonAssi_Click find it also when Original was set with
    ' an unsaved document or not at all.
    Private frmAssiDateiname As New FFedge.frmAssiDateiname

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    WriteOnly Property Original() As FFDocument
        Set(ByVal Value As FFDocument)
            If Value.isSaved Then

                Me.tbFilename.Text = ""
                Me.OriginalFolder = Nothing
                Me.Text = trans.late(859, "Fastfinder : Vor Ort erstellen")
                Me.myPathAndName = System.IO.Path.ChangeExtension(Value.getPathAndNameReal, ".par")
                Me.ButtonAssi.Tag = System.IO.Path.GetExtension(Me.myPathAndName)
            Else
                ' For an unsaved document only a message is shown, and myPathAndName and the Tag
                ' keep their earlier values.
                MsgBox("Warum ist die Assembly nicht gespeichert?")
            End If
        End Set
    End Property

    Private _Template As String = ""
    Property Template() As String
        Get
            Return Me._Template
        End Get
        Set(ByVal Value As String)
            Me._Template = Value
        End Set
    End Property

    Private Sub ButtonAssi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAssi.Click
        Dim tmpFrm As frmAssiDateiname = Me.frmAssiDateiname
        ' Same order as in CopyFilenameForm: typed name first, then the Tag, then an empty
        ' extension.
        If Me.tbFilename.Text.Length > 0 Then
            tmpFrm.Erweiterung = System.IO.Path.GetExtension(Me.tbFilename.Text)
        ElseIf Not (Me.ButtonAssi.Tag Is Nothing) Then
            tmpFrm.Erweiterung = Me.ButtonAssi.Tag.ToString
        Else
            tmpFrm.Erweiterung = ""
        End If

        ' Only an OK result replaces tbFilename.
        If tmpFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.tbFilename.Text = tmpFrm.GenFilename
        End If
        tmpFrm = Nothing
    End Sub

    Private Sub BtnVorlage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnVorlage.Click
        VorlagendateiAuswaehlen()
    End Sub

    Private Sub VorlagendateiAuswaehlen()
        ' The picker opens in the current template's folder with its file name preselected.
        Me.OpenFileDialog1.FileName = System.IO.Path.GetFileName(Me.Template)
        Me.OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(Me.Template)
        Me.OpenFileDialog1.Title = "Vorlagendatei auswählen"
        If Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Template = Me.OpenFileDialog1.FileName
            Me.myPathAndName = System.IO.Path.ChangeExtension(Me.myPathAndName, System.IO.Path.GetExtension(Me.Template))
            ' The chosen template is remembered under cfg102 when ActiveDocumentType is 10,
            ' otherwise under cfg101.
            If seApp.ActiveDocumentType = 10 Then
                Config.AsString(ConfigItem.cfg102) = Me.Template
            Else
                Config.AsString(ConfigItem.cfg101) = Me.Template
            End If

        End If

    End Sub

    Private Sub CreateInPlacePartForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ButtonAssi.Text = trans.late(856, "Assistent...")
        Me.BtnVorlage.Text = trans.late(857, "Vorlage auswählen")

        ' A Template ending in "*.*" names no single file, so the picker is opened first. If it is
        ' cancelled, the extension taken below is ".*".
        If Me.Template.ToLower.EndsWith("*.*") Then
            VorlagendateiAuswaehlen()
        End If
        Me.frmAssiDateiname.Erweiterung = System.IO.Path.GetExtension(Me.Template)

        ' With cfg93 off, tbFilename receives the full myPathAndName path with the template's
        ' extension, not just a file name.
        If Config.AsBoolean(ConfigItem.cfg93) Then
            Me.frmAssiDateiname.AutoGenerateFileName()
            Me.tbFilename.Text = Me.frmAssiDateiname.GenFilename
        Else
            Me.tbFilename.Text = System.IO.Path.ChangeExtension(Me.myPathAndName, System.IO.Path.GetExtension(Me.Template))
        End If
    End Sub
End Class
