Option Strict On

Partial Friend Class MultiComboBox
    Inherits System.Windows.Forms.UserControl

#Region " System.ComponentModel.IContainer Verwaltet "

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            ' The drop-down form (and its list box) is no child of this control.
            DropDownForm.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private WithEvents TextBox1 As System.Windows.Forms.TextBox

    Private WithEvents Panel1 As System.Windows.Forms.Panel

#End Region

#Region "Vom Windows Form-Designer generierter Code"

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private WithEvents ButtonDropDown As System.Windows.Forms.Button
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ButtonDropDown = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.AutoSize = False
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(1, 1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(223, 16)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "TextBox1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.ButtonDropDown)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(248, 21)
        Me.Panel1.TabIndex = 1
        '
        'ButtonDropDown
        '
        Me.ButtonDropDown.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDropDown.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonDropDown.Location = New System.Drawing.Point(224, 0)
        Me.ButtonDropDown.Name = "ButtonDropDown"
        Me.ButtonDropDown.Size = New System.Drawing.Size(20, 17)
        Me.ButtonDropDown.TabIndex = 1
        Me.ButtonDropDown.Text = "+"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.DockPadding.Left = 1
        Me.Panel2.DockPadding.Top = 1
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(224, 17)
        Me.Panel2.TabIndex = 2
        '
        'MultiComboBox
        '
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MultiComboBox"
        Me.Size = New System.Drawing.Size(248, 21)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
