''' <summary>
''' Small dialogs shared by the programs. A Module, so that ExceptionBox is callable unqualified
''' where FastFinderCommons is imported.
''' </summary>
Public Module Utils

    Private Wait As Form

    ''' <summary>Shows an error message; ex may be Nothing.</summary>
    Public Sub ExceptionBox(ByVal message As String, ByVal ex As Exception)
        Dim text As String = message
        If ex IsNot Nothing Then
            If text.Length > 0 Then text &= Configuration.neueZeile
            text &= ex.Message
        End If
        Trace.WriteLine(Now & ": " & text & If(ex Is Nothing, "", Configuration.neueZeile & ex.ToString))
        MessageBox.Show(text, "FastFinder", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>Shows a "please wait" box until closeWaitBox.</summary>
    Public Sub WaitBox()
        closeWaitBox()
        Wait = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ControlBox = False, .ShowInTaskbar = False,
                              .TopMost = True, .StartPosition = FormStartPosition.CenterScreen, .Size = New Size(260, 80)}
        Wait.Controls.Add(New Label With {.Text = New Configuration.TranslationClass().late(561, "Bitte warten ..."),
                                         .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        Wait.Show()
        Wait.Refresh()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    ''' <summary>Closes the wait box; does nothing when none is shown.</summary>
    Public Sub closeWaitBox()
        If Wait IsNot Nothing Then
            Wait.Close()
            Wait.Dispose()
            Wait = Nothing
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' A choice dialog: prompt and a combo box of items. Returns the chosen entry, or preselect when
    ''' the dialog is cancelled.
    ''' </summary>
    Public Function Auswahl(ByVal trans As Configuration.TranslationClass, ByVal prompt As String, ByVal flag As Boolean,
                            ByVal items As List(Of String), ByVal style As ComboBoxStyle, ByVal title As String,
                            ByVal preselect As String) As String
        Using f As New Form With {.Text = title, .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False,
                                  .MaximizeBox = False, .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(320, 110)}
            Dim cb As New ComboBox With {.DropDownStyle = style, .Location = New Point(12, 36), .Width = 296}
            cb.Items.AddRange(items.ToArray)
            If items.Contains(preselect) Then cb.SelectedItem = preselect Else If style <> ComboBoxStyle.DropDownList Then cb.Text = preselect
            If cb.SelectedIndex < 0 AndAlso style = ComboBoxStyle.DropDownList AndAlso cb.Items.Count > 0 Then cb.SelectedIndex = 0
            Dim ok As New Button With {.Text = trans.late(562, "OK"), .DialogResult = DialogResult.OK, .Location = New Point(152, 72)}
            Dim cancel As New Button With {.Text = trans.late(563, "Abbrechen"), .DialogResult = DialogResult.Cancel, .Location = New Point(233, 72)}
            f.Controls.AddRange(New Control() {New Label With {.Text = prompt, .Location = New Point(12, 12), .AutoSize = True}, cb, ok, cancel})
            f.AcceptButton = ok
            f.CancelButton = cancel
            If f.ShowDialog() = DialogResult.OK Then Return cb.Text
            Return preselect
        End Using
    End Function

End Module
