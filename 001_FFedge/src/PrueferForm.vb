Imports FastFinderCommons
Imports FastFinderCommons.Configuration

''' <summary>
''' Chooses the checker a document goes to for review, or the fixed entry "an Bearbeiter
''' zurückgeben" that hands it back to its editor. OnPruefung compares that entry literally, so it
''' is not translated.
''' </summary>
Friend Class PrueferForm
    Inherits System.Windows.Forms.Form

    Friend Const AnBearbeiter As String = "an Bearbeiter zurückgeben"
    Private _userName As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(1101, "Zur Prüfung geben an...")
        lblPruefer.Text = DB.trans.late(1102, "Prüfer") & ":"
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        lbPruefer.Items.Add(AnBearbeiter)
        For Each name As String In Pruefer()
            lbPruefer.Items.Add(name)
        Next
    End Sub

    ''' <summary>
    ''' The chosen entry. It stays "" unless the dialog ends with OK and an entry selected, because
    ''' OnPruefung reads its Length even after Cancel.
    ''' </summary>
    Public ReadOnly Property UserName() As String
        Get
            Return _userName
        End Get
    End Property

    ''' <summary>
    ''' The configured users of group Prüfer or above, by account name without the domain, the way
    ''' DLM.UserName stamps them into documents.
    ''' </summary>
    Private Shared Function Pruefer() As List(Of String)
        Dim alle As New ConfigClass
        alle.Load()
        Dim ret As New List(Of String)
        For Each key As String In alle.LoadedUsers
            If key.Length > 0 AndAlso alle.AsInteger(ConfigItem.UserGroup, key) >= UserGroup.Prüfer Then
                Dim name As String = key.Substring(key.LastIndexOf("\"c) + 1)
                If Not ret.Contains(name) Then ret.Add(name)
            End If
        Next
        ret.Sort()
        Return ret
    End Function

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        If lbPruefer.SelectedItem Is Nothing Then Return
        _userName = CStr(lbPruefer.SelectedItem)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lbPruefer_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbPruefer.DoubleClick
        ButtonOK.PerformClick()
    End Sub

    Private WithEvents lblPruefer As System.Windows.Forms.Label
    Private WithEvents lbPruefer As System.Windows.Forms.ListBox
    Private WithEvents ButtonOK As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPruefer = New System.Windows.Forms.Label
        Me.lbPruefer = New System.Windows.Forms.ListBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPruefer
        '
        Me.lblPruefer.Location = New System.Drawing.Point(12, 9)
        Me.lblPruefer.Name = "lblPruefer"
        Me.lblPruefer.Size = New System.Drawing.Size(260, 16)
        Me.lblPruefer.Text = "Prüfer:"
        '
        'lbPruefer
        '
        Me.lbPruefer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPruefer.Location = New System.Drawing.Point(12, 28)
        Me.lbPruefer.Name = "lbPruefer"
        Me.lbPruefer.Size = New System.Drawing.Size(260, 186)
        Me.lbPruefer.TabIndex = 0
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(116, 226)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(197, 226)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'PrueferForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Controls.Add(Me.lblPruefer)
        Me.Controls.Add(Me.lbPruefer)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "PrueferForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
