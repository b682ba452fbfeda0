''' <summary>
''' Chooses the status of a reversible FastFinder release: released, baselined, obsolete, or
''' igStatusAvailable, which onFreigabe treats as "verworfen" (release discarded). Status is set to
''' the current status before the dialog and holds the choice after OK.
''' </summary>
Friend Class FreigabeForm
    Inherits System.Windows.Forms.Form

    ' Solid Edge's DocumentStatus numbers: released 3, baselined 4, obsolete 5, available 0.
    Private Shared ReadOnly Stati() As Integer = {3, 4, 5, 0}
    Private _status As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(32, "Freigabe")
        lblStatus.Text = DB.trans.late(1109, "Status") & ":"
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        cbStatus.Items.Add(DB.trans.late(1110, "Freigegeben"))
        cbStatus.Items.Add(DB.trans.late(1111, "Basislinie"))
        cbStatus.Items.Add(DB.trans.late(1112, "Veraltet"))
        cbStatus.Items.Add(DB.trans.late(1113, "Freigabe verwerfen"))
        cbStatus.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Setting a release status (3 to 5) preselects it; any other leaves "Freigegeben" selected,
    ''' so discarding is never the default.
    ''' </summary>
    Public Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            _status = value
            Dim i As Integer = Array.IndexOf(Stati, value)
            If i >= 0 AndAlso value > 0 Then cbStatus.SelectedIndex = i
        End Set
    End Property

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        _status = Stati(cbStatus.SelectedIndex)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblStatus = New System.Windows.Forms.Label
        Me.cbStatus = New System.Windows.Forms.ComboBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 15)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(70, 16)
        Me.lblStatus.Text = "Status:"
        '
        'cbStatus
        '
        Me.cbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStatus.Location = New System.Drawing.Point(88, 12)
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(184, 21)
        Me.cbStatus.TabIndex = 0
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(116, 48)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(197, 48)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'FreigabeForm
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(284, 83)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cbStatus)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FreigabeForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
