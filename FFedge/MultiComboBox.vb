' A control that pairs a text box with a drop-down button opening a separate floating form holding
' a list box. Picking an item in the list appends it to the control's text, joined by Separator.
' The control's Text and TextBox1's text are kept in step in both directions. The drop-down form
' is built once in the constructor, toggled by the button, and hides itself when it loses
' activation.
Option Strict On

Partial Friend Class MultiComboBox

    Private DropDownForm As System.Windows.Forms.Form
    Private DropDownListBox As System.Windows.Forms.ListBox

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' Comparing first stops the two change handlers from re-triggering each other endlessly.
        If Me.TextBox1.Text <> Me.Text Then
            Me.TextBox1.Text = Me.Text
        End If
        MyBase.OnTextChanged(e)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If Me.TextBox1.Text <> Me.Text Then
            Me.Text = Me.TextBox1.Text
        End If
    End Sub

    ''' <summary>
    ''' Returns the list box's own collection, so items added here appear directly in the drop-down.
    ''' </summary>
    Public ReadOnly Property Items() As ListBox.ObjectCollection
        Get
            Return DropDownListBox.Items
        End Get
    End Property

    ''' <summary>
    ''' Stays 0 until the constructor copies the control's width at that moment; later resizing does
    ''' not update it.
    ''' </summary>
    Private sDropDownWidth As Integer
    Public Property DropDownWidth() As Integer
        Get
            Return sDropDownWidth
        End Get
        Set(ByVal Value As Integer)
            sDropDownWidth = Value
        End Set
    End Property

    Public Property ItemHeight() As Integer
        Get
            Return DropDownListBox.ItemHeight
        End Get
        Set(ByVal Value As Integer)
            DropDownListBox.ItemHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Number of rows the drop-down is sized to show; defaults to 8.
    ''' </summary>
    Private sMaxDropDownItems As Integer = 8
    Public Property MaxDropDownItems() As Integer
        Get
            Return sMaxDropDownItems
        End Get
        Set(ByVal Value As Integer)
            sMaxDropDownItems = Value
        End Set
    End Property

    Public Sub New()

        'Dieser Aufruf ist für den Windows.Forms-Formular-Designer erforderlich.
        InitializeComponent()

        'Initialisierungen nach dem Aufruf InitializeComponent() hinzufügen
        Me.DropDownWidth = Width

        ' Manual start position makes the form honour the Location set when the button opens it.
        DropDownForm = New System.Windows.Forms.Form
        With DropDownForm
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            .ShowInTaskbar = False
            .MinimizeBox = False
            .MaximizeBox = False
            .ControlBox = False
            .StartPosition = System.Windows.Forms.FormStartPosition.Manual
            .BackColor = System.Drawing.SystemColors.Window
            AddHandler .Deactivate, AddressOf Me.DropDownDeactivate
        End With

        DropDownListBox = New System.Windows.Forms.ListBox
        DropDownForm.Controls.Add(DropDownListBox)
        With DropDownListBox
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .Dock = System.Windows.Forms.DockStyle.Fill
            ' Each selection change, including resets to -1, goes through DropDownItemSelect.
            AddHandler .SelectedIndexChanged, AddressOf DropDownItemSelect
        End With

    End Sub

    Private Sub ButtonDropDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDropDown.Click
        If DropDownForm.Visible Then
            DropDownForm.Hide()
        Else
            DropDownForm.Width = Me.DropDownWidth
            ' With ItemHeight 13 and 8 rows, the height is 13*8+2 = 106.
            DropDownForm.Height = Me.ItemHeight * Me.MaxDropDownItems + 2
            ' Right-aligns the list under the control: control width 100 and list width 150 give x
            ' = -50, so the list extends left.
            DropDownForm.Location = Me.PointToScreen(New System.Drawing.Point(Me.Width - DropDownForm.Width, Me.Height))

            ' This clears any old selection; the resulting -1 event is ignored by
            ' DropDownItemSelect.
            DropDownListBox.SelectedIndex = -1
            DropDownForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Without the mouse check, deactivation would hide the form and the button click would
    ''' immediately show it again.
    ''' </summary>
    Private Sub DropDownDeactivate(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A click on the button itself closes the list in ButtonDropDown_Click.
        If ButtonDropDown.RectangleToScreen(ButtonDropDown.ClientRectangle).Contains(Control.MousePosition) Then Return
        CType(sender, System.Windows.Forms.Form).Hide()

    End Sub

    ''' <summary>
    ''' Left unset it is Nothing, which &amp; treats as empty, so items are joined with nothing
    ''' between them.
    ''' </summary>
    Private sSeparator As String
    Public Property Separator() As String
        Get
            Return sSeparator
        End Get
        Set(ByVal Value As String)
            sSeparator = Value
        End Set
    End Property

    Private Sub DropDownItemSelect(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Box As System.Windows.Forms.ListBox
        Box = CType(sender, System.Windows.Forms.ListBox)
        If Box.SelectedIndex >= 0 Then
            ' With Text "a", Separator ", " and "b" chosen, the result is "a, b".
            If Me.Text.Length = 0 Then
                Me.Text = CStr(Box.SelectedItem)
            Else
                Me.Text &= Me.Separator & CStr(Box.SelectedItem)
            End If
            ' Clearing the selection lets the same item be picked again; the -1 event this raises
            ' is skipped by the check above.
            DropDownListBox.SelectedIndex = -1
        End If
    End Sub


End Class
