' Runs the user page of the configuration form. It shows a list of users and group entries, a
' detail area and one permission panel per group, and all of them read and write TempConfig keyed
' by user name, with the empty name holding the group-wide standard values. The list selection
' handler fills the controls while DuringSet is raised, so the change events that filling fires do
' not write the loaded values back. Afterwards the change handlers push edits into TempConfig, and
' the permission writers do so only for a user that owns a specific set. The group combo, the
' standard checkbox and the add and remove buttons change stored settings and then rerun the
' selection handler to redraw, while selection and adding both compare user and viewer counts
' against the licence stored in the configuration.
Imports FastFinderCommons

Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the selected list entry into the detail controls, shows its group's option panel and
    ''' then recounts the whole list against the licence. An item tagged -1 is a single user keyed
    ''' by its text. Any other tag is cast to a UserGroup, and that entry edits the standard values
    ''' stored under the empty user name. The group, standard and add handlers also call this
    ''' directly to redraw after they change TempConfig.
    ''' </summary>
    Private Sub lvBenutzer_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvBenutzer.SelectedIndexChanged
        ' Raised while controls are filled, because every CheckedChanged, TextChanged and
        ' PermissionChanged handler here tests DuringSet and must not write the values being
        ' loaded back into TempConfig.
        DuringSet = True

        If lvBenutzer.SelectedItems.Count > 0 Then
            Dim ausgewählt As ListViewItem = lvBenutzer.SelectedItems(0)
            Dim Username As String
            Dim Gruppe As Configuration.UserGroup

            ' markierter Eintrag ist ein Benutzer
            If CType(ausgewählt.Tag, Integer) = -1 Then

                Username = ausgewählt.Text
                ' Must be set before the permission controls below change, since
                ' CBStandardBeibehalten_CheckedChanged and the Set...Permissions writers take the
                ' current user from this text box, not from the list.
                Me.tbUsername.Text = Username

                ' The language combo is filled only once; a Tag of Nothing is taken to mean it has
                ' not been assigned yet.
                If Me.cbSprache.Tag Is Nothing Then
                    AssignComboBox(Me.cbSprache, Configuration.ConfigItem.UserLanguage, False)
                End If

                ' The group enum value is used directly as the combo index, so the combo items
                ' must be in enum order.
                Gruppe = TempConfig.AsObject(Configuration.ConfigItem.UserGroup, Username)
                ' This raises cbGroup.SelectedIndexChanged. That handler reads the same group back
                ' from TempConfig, finds no difference and writes nothing.
                Me.cbGroup.SelectedIndex = Gruppe
                Me.cbGroup.Enabled = True

                Me.tbEMail.Text = TempConfig.AsString(Configuration.ConfigItem.UserEMail, Username)
                Me.tbEMail.Enabled = True

                Me.cbSprache.SelectedItem = TempConfig.AsString(Configuration.ConfigItem.UserLanguage, Username)

                Me.tbAlias.Text = TempConfig.AsString(Configuration.ConfigItem.UserAlias, Username)
                Me.tbAlias.Enabled = True

                Me.BtnEntfernen.Enabled = True

                ' Whenever an entry is selected, the add button carries the copy caption, and
                ' addUser compares this caption to decide whether to copy settings from the
                ' selection.
                Me.BtnHinzufuegen.Text = trans.late(39, "Kopieren")
                setUserItem(ausgewählt, Username)
            Else
                ' einen eintrag ausgewählt z.B. Administratoren
                Username = ""
                ' For a group entry the user name is empty, so every TempConfig read below and
                ' every later write addresses the group's standard values under the key "".
                Me.tbUsername.Text = Username

                If Me.cbSprache.Tag Is Nothing Then
                    AssignComboBox(Me.cbSprache, Configuration.ConfigItem.UserLanguage, False)
                End If

                Gruppe = CType(ausgewählt.Tag, Configuration.UserGroup)
                Me.cbGroup.SelectedIndex = Gruppe
                ' A group entry's group is fixed, so the combo is disabled; email and alias exist
                ' only per user, and their handlers also ignore an empty user name.
                Me.cbGroup.Enabled = False

                Me.tbEMail.Enabled = False
                Me.tbEMail.Text = ""

                Me.tbAlias.Enabled = False
                Me.tbAlias.Text = ""

                ' The language shown for a group entry is the one stored under the empty name.
                Me.cbSprache.SelectedItem = TempConfig.AsString(Configuration.ConfigItem.UserLanguage, "")

                Me.BtnEntfernen.Enabled = False

                Me.BtnHinzufuegen.Text = trans.late(39, "Kopieren")
            End If

            ' Each case shows the user's own permission set if one is stored, otherwise the
            ' standard set stored under "". CBStandardBeibehalten is always set to the opposite of
            ' IsSet, and its handler acts only when IsSet equals Checked, so these assignments
            ' never change the store.
            Select Case Gruppe
                Case Configuration.UserGroup.Anwender
                    Dim Rechte As Configuration.AnwenderPermissions
                    If TempConfig.IsSet(Configuration.ConfigItem.AnwenderPermissions, Username) Then
                        Rechte = _
                           TempConfig.AsObject(Configuration.ConfigItem.AnwenderPermissions, Username)

                        Me.CBStandardBeibehalten.Checked = False
                        ' The option box is editable only while a specific set exists; with the
                        ' standard in use the writer would ignore edits anyway.
                        gbAnwenderOptions.Enabled = True
                    Else
                        Rechte = _
                           TempConfig.AsObject(Configuration.ConfigItem.AnwenderPermissions, "")

                        Me.CBStandardBeibehalten.Checked = True
                        gbAnwenderOptions.Enabled = False
                    End If

                    ' Status controls 0 to 5 map one to one onto MayDeleteStatus indexes 0 to 5,
                    ' matching SetAnwenderPermissions.
                    Me.AnwenderStatus0Perm.Permission = Rechte.MayDeleteStatus(0)
                    Me.AnwenderStatus1Perm.Permission = Rechte.MayDeleteStatus(1)
                    Me.AnwenderStatus2Perm.Permission = Rechte.MayDeleteStatus(2)
                    Me.AnwenderStatus3Perm.Permission = Rechte.MayDeleteStatus(3)
                    Me.AnwenderStatus4Perm.Permission = Rechte.MayDeleteStatus(4)
                    Me.AnwenderStatus5Perm.Permission = Rechte.MayDeleteStatus(5)

                    Me.CBAnwMayKat.Checked = Rechte.MayKat

                    Me.CBAnwMayUndoFreigabe.Checked = Rechte.UndoFreigabe
                    Me.CBAnwKatALL.Checked = Rechte.MayKatAll
                    Me.CBAnwMayUndoFreigabeAll.Checked = Rechte.UndoFreigabeAll

                    ' The group option panels share one place on the page, and z-order picks the
                    ' visible one.
                    gbAnwenderOptions.BringToFront()
                Case Configuration.UserGroup.Prüfer
                    Dim Rechte As Configuration.PrueferPermissions
                    If TempConfig.IsSet(Configuration.ConfigItem.PrueferPermissions, Username) Then
                        Rechte = _
                           TempConfig.AsObject(Configuration.ConfigItem.PrueferPermissions, Username)

                        Me.CBStandardBeibehalten.Checked = False
                        gbPrueferOptions.Enabled = True
                    Else
                        Rechte = _
                           TempConfig.AsObject(Configuration.ConfigItem.PrueferPermissions, "")

                        Me.CBStandardBeibehalten.Checked = True
                        gbPrueferOptions.Enabled = False
                    End If

                    Me.PrueferStatus0Perm.Permission = Rechte.MayDeleteStatus(0)
                    Me.PrueferStatus1Perm.Permission = Rechte.MayDeleteStatus(1)
                    Me.PrueferStatus2Perm.Permission = Rechte.MayDeleteStatus(2)
                    Me.PrueferStatus3Perm.Permission = Rechte.MayDeleteStatus(3)
                    Me.PrueferStatus4Perm.Permission = Rechte.MayDeleteStatus(4)
                    Me.PrueferStatus5Perm.Permission = Rechte.MayDeleteStatus(5)

                    Me.CBPruefMayKat.Checked = Rechte.MayKat

                    Me.CBPruefMayUndoFreigabe.Checked = Rechte.MayUndoFreigabe

                    gbPrueferOptions.BringToFront()
                Case Configuration.UserGroup.Benutzerverwalter
                    ' This group has no permission object, so only the checkbox is set and the
                    ' admin panel is brought forward.
                    Me.CBStandardBeibehalten.Checked = True
                    gbAdminOptions.BringToFront()

                Case Configuration.UserGroup.Betrachter
                    Dim Rechte As Configuration.ViewerPermissions
                    If TempConfig.IsSet(Configuration.ConfigItem.ViewerPermissions, Username) Then
                        Rechte = _
                           TempConfig.AsObject(Configuration.ConfigItem.ViewerPermissions, Username)

                        Me.CBStandardBeibehalten.Checked = False
                        gbViewerOptions.Enabled = True
                    Else
                        Rechte = _
                        TempConfig.AsObject(Configuration.ConfigItem.ViewerPermissions, "")

                        Me.CBStandardBeibehalten.Checked = True
                        gbViewerOptions.Enabled = False
                    End If

                    ' The checkbox names count from one: CheckBoxViewerStatus1 holds
                    ' MayViewStatus(0), through CheckBoxViewerStatus6 on index 5, the same mapping
                    ' SetViewerPermissions writes back.
                    Me.CheckBoxViewerStatus1.Checked = Rechte.MayViewStatus(0)
                    Me.CheckBoxViewerStatus2.Checked = Rechte.MayViewStatus(1)
                    Me.CheckBoxViewerStatus3.Checked = Rechte.MayViewStatus(2)
                    Me.CheckBoxViewerStatus4.Checked = Rechte.MayViewStatus(3)
                    Me.CheckBoxViewerStatus5.Checked = Rechte.MayViewStatus(4)
                    Me.CheckBoxViewerStatus6.Checked = Rechte.MayViewStatus(5)

                    gbViewerOptions.BringToFront()
            End Select

            Me.LabelNoSelection.Visible = False
            Me.PanelSelection.Visible = True
        Else
            ' With nothing selected, removal is off and the caption returns to add, so addUser
            ' creates a plain user without copying.
            Me.BtnEntfernen.Enabled = False
            Me.BtnHinzufuegen.Text = trans.late(335, "Hinzufügen")

            Me.PanelSelection.Visible = False
            Me.LabelNoSelection.Visible = True
        End If

        '### Anzahl Benutzer überprüfen ###'
        Dim anzahlUser As Integer = -3
        Dim anzahlViewer As Integer = -1
        ' An item counts as a viewer when its second column shows exactly the string
        ' trans.late(542) returns; every other item counts as a user, starting from the initial
        ' values above. Example: eight items, two of them viewers, end with anzahlViewer 1 and
        ' anzahlUser 3.
        For index As Integer = 0 To lvBenutzer.Items.Count - 1
            If lvBenutzer.Items(index).SubItems(1).Text = trans.late(542, "Betrachter") Then
                anzahlViewer += 1
            Else
                anzahlUser += 1
            End If
        Next

        ' Add is re-enabled on every pass and turned off again only when a limit below is
        ' exceeded.
        Me.BtnHinzufuegen.Enabled = True
        Dim lizenz As New Licence(TempConfig.AsString(Configuration.ConfigItem.Lizenz, ""))

        ' A licence count of zero or less skips that check. Example: AnzahlUser 5 against a
        ' counted 6 disables Add and OK and shows the message, while AnzahlUser 0 shows nothing.
        ' The message reappears on every selection change while the list stays over the limit.
        If (lizenz.AnzahlUser < anzahlUser) Then
            If (lizenz.AnzahlUser > 0) Then
                Me.BtnHinzufuegen.Enabled = False
                Me.BtnOK.Enabled = False
                MsgBox(trans.late(543, "Anzahl Benutzer überschritten. (Lizenz)"), MsgBoxStyle.Information, trans.late(544, "Lizenzprüfung"))
            End If
        End If

        ' The same rule as above applies to viewers.
        If (lizenz.AnzahlViewer < anzahlViewer) Then
            If (lizenz.AnzahlViewer > 0) Then
                Me.BtnHinzufuegen.Enabled = False
                Me.BtnOK.Enabled = False
                MsgBox(trans.late(545, "Anzahl Betrachter überschritten. (Lizenz)"), MsgBoxStyle.Information, trans.late(544, "Lizenzprüfung"))
            End If
        End If

        ' Cleared at the end. When another handler called this method, that caller continues with
        ' DuringSet already false.
        DuringSet = False

    End Sub

    ''' <summary>
    ''' When a new group is picked for a user entry, the handler stores it and reruns the selection
    ''' handler, so the matching permission panel and standard state appear. The old/new comparison
    ''' keeps the loader's own SelectedIndex assignment from writing or recursing.
    ''' </summary>
    Private Sub ComboBoxGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGroup.SelectedIndexChanged
        If lvBenutzer.SelectedItems.Count > 0 Then
            Dim ausgewählt As ListViewItem = lvBenutzer.SelectedItems(0)
            ' markierter Eintrag ist ein Benutzer
            If CType(ausgewählt.Tag, Integer) = -1 Then
                Dim Username As String = ausgewählt.Text
                Dim newValue As Configuration.UserGroup = CType(Me.cbGroup.SelectedIndex, Configuration.UserGroup)
                Dim oldValue As Configuration.UserGroup = TempConfig.AsObject(Configuration.ConfigItem.UserGroup, Username)
                If (oldValue <> newValue) Then
                    TempConfig.AsObject(Configuration.ConfigItem.UserGroup, Username) = newValue
                    Me.lvBenutzer_SelectedIndexChanged(Me.lvBenutzer, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the current entry between the group standard and its own permission set. The
    ''' Set...Permissions call first saves the controls if a specific set already exists. The store
    ''' changes only when IsSet equals Checked, that is, when the checkbox now disagrees with what
    ''' is stored. The loader always leaves the two in disagreement, so its assignments pass through
    ''' with no effect.
    ''' </summary>
    Private Sub CBStandardBeibehalten_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBStandardBeibehalten.CheckedChanged
        Dim Username As String = Me.tbUsername.Text
        Dim Gruppe As Configuration.UserGroup = Me.cbGroup.SelectedIndex
        Dim ConfigItem As Configuration.ConfigItem
        Select Case Gruppe
            Case Configuration.UserGroup.Anwender
                ConfigItem = Configuration.ConfigItem.AnwenderPermissions
                SetAnwenderPermissions()
            Case Configuration.UserGroup.Prüfer
                ConfigItem = Configuration.ConfigItem.PrueferPermissions
                SetPrueferPermissions()
            Case Configuration.UserGroup.Betrachter
                ConfigItem = Configuration.ConfigItem.ViewerPermissions
                SetViewerPermissions()
            Case Configuration.UserGroup.Benutzerverwalter
                ConfigItem = Nothing
        End Select
        ' The Benutzerverwalter case leaves ConfigItem at Nothing, the enum's zero value, and that
        ' skips the block.
        If ConfigItem <> Nothing Then
            If TempConfig.IsSet(ConfigItem, Username) = Me.CBStandardBeibehalten.Checked Then
                If Me.CBStandardBeibehalten.Checked Then
                    ' With the user's key removed, the loader falls back to the set under the
                    ' empty name.
                    TempConfig.Unset(ConfigItem, Username) ' gleiche bedeutung für Nothing (Not Set) und Standard(Checked)
                Else

                    Dim copyfrom As Boolean
                    If Username = "" OrElse Not (TempConfig.IsSet(ConfigItem, "")) Then
                        copyfrom = False
                    Else
                        copyfrom = True
                    End If
                    If copyfrom Then
                        TempConfig.AsObject(ConfigItem, Username) = TempConfig.AsObject(ConfigItem, "")
                    Else
                        TempConfig.AsObject(ConfigItem, Username) = TempConfig.DefaultValue(ConfigItem)
                    End If
                End If

                ' Redraws, so that the checkbox and the option box's enabled state follow the new
                ' stored state.
                Me.lvBenutzer_SelectedIndexChanged(Me.lvBenutzer, Nothing)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes all Anwender controls into the current user's permission object, but only outside
    ''' loading and only when that user owns a set; otherwise edits are dropped. The object is read,
    ''' changed and assigned back through AsObject, so the store receives it through its setter
    ''' rather than relying on the fetched object being shared.
    ''' </summary>
    Private Sub SetAnwenderPermissions()
        If Not DuringSet Then ' sonst: Änderung kommt aus Configuration
            Dim Username As String = Me.tbUsername.Text

            If TempConfig.IsSet(Configuration.ConfigItem.AnwenderPermissions, Username) Then
                Dim Rechte As Configuration.AnwenderPermissions = _
                   TempConfig.AsObject(Configuration.ConfigItem.AnwenderPermissions, Username)

                Rechte.MayDeleteStatus(0) = Me.AnwenderStatus0Perm.Permission
                Rechte.MayDeleteStatus(1) = Me.AnwenderStatus1Perm.Permission
                Rechte.MayDeleteStatus(2) = Me.AnwenderStatus2Perm.Permission
                Rechte.MayDeleteStatus(3) = Me.AnwenderStatus3Perm.Permission
                Rechte.MayDeleteStatus(4) = Me.AnwenderStatus4Perm.Permission
                Rechte.MayDeleteStatus(5) = Me.AnwenderStatus5Perm.Permission

                Rechte.MayKatAll = Me.CBAnwKatALL.Checked
                Rechte.MayKat = Me.CBAnwMayKat.Checked

                Rechte.UndoFreigabeAll = Me.CBAnwMayUndoFreigabeAll.Checked
                Rechte.UndoFreigabe = Me.CBAnwMayUndoFreigabe.Checked

                TempConfig.AsObject(Configuration.ConfigItem.AnwenderPermissions, Username) = Rechte
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each status control's change rewrites the whole permission object from all controls, not
    ''' just the one that changed.
    ''' </summary>
    Private Sub AnwenderStatus0Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles AnwenderStatus0Perm.PermissionChanged
        SetAnwenderPermissions()
    End Sub

    Private Sub AnwenderStatus1Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles AnwenderStatus1Perm.PermissionChanged
        SetAnwenderPermissions()
    End Sub

    Private Sub AnwenderStatus2Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles AnwenderStatus2Perm.PermissionChanged
        SetAnwenderPermissions()
    End Sub

    Private Sub AnwenderStatus3Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles AnwenderStatus3Perm.PermissionChanged
        SetAnwenderPermissions()
    End Sub


    Private Sub AnwenderStatus4Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles AnwenderStatus4Perm.PermissionChanged
        SetAnwenderPermissions()
    End Sub

    Private Sub AnwenderStatus5Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles AnwenderStatus5Perm.PermissionChanged
        SetAnwenderPermissions()
    End Sub

    Private Sub CBAnwMayKat_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBAnwMayKat.CheckedChanged
        ' Keeps the rule that KatAll implies MayKat. Clearing MayKat clears KatALL, whose own
        ' handler also writes, so one click can save twice.
        If Not Me.CBAnwMayKat.Checked Then
            Me.CBAnwKatALL.Checked = False
        End If
        SetAnwenderPermissions()
    End Sub

    Private Sub CBAnwKatALL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBAnwKatALL.CheckedChanged
        ' This is the reverse half of the rule: checking KatALL forces MayKat on.
        If Me.CBAnwKatALL.Checked Then
            Me.CBAnwMayKat.Checked = True
        End If
        SetAnwenderPermissions()
    End Sub

    Private Sub CBAnwMayUndoFreigabe_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBAnwMayUndoFreigabe.CheckedChanged
        ' Keeps the same rule for undo: UndoFreigabeAll implies UndoFreigabe, in both directions,
        ' through the two handlers.
        If Not Me.CBAnwMayUndoFreigabe.Checked Then
            Me.CBAnwMayUndoFreigabeAll.Checked = False
        End If
        SetAnwenderPermissions()
    End Sub

    Private Sub CBAnwMayUndoFreigabeAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBAnwMayUndoFreigabeAll.CheckedChanged
        If Me.CBAnwMayUndoFreigabeAll.Checked Then
            Me.CBAnwMayUndoFreigabe.Checked = True
        End If
        SetAnwenderPermissions()
    End Sub

    ''' <summary>
    ''' Works like SetAnwenderPermissions for the Prüfer panel, which has no "all" flags. Edits are
    ''' saved only outside loading and only for a user with an own set.
    ''' </summary>
    Private Sub SetPrueferPermissions()
        If Not DuringSet Then ' sonst: Änderung kommt aus Configuration
            Dim Username As String = Me.tbUsername.Text

            If TempConfig.IsSet(Configuration.ConfigItem.PrueferPermissions, Username) Then
                Dim Rechte As Configuration.PrueferPermissions = _
                   TempConfig.AsObject(Configuration.ConfigItem.PrueferPermissions, Username)

                Rechte.MayDeleteStatus(0) = Me.PrueferStatus0Perm.Permission
                Rechte.MayDeleteStatus(1) = Me.PrueferStatus1Perm.Permission
                Rechte.MayDeleteStatus(2) = Me.PrueferStatus2Perm.Permission
                Rechte.MayDeleteStatus(3) = Me.PrueferStatus3Perm.Permission
                Rechte.MayDeleteStatus(4) = Me.PrueferStatus4Perm.Permission
                Rechte.MayDeleteStatus(5) = Me.PrueferStatus5Perm.Permission

                Rechte.MayKat = Me.CBPruefMayKat.Checked
                Rechte.MayUndoFreigabe = Me.CBPruefMayUndoFreigabe.Checked

                TempConfig.AsObject(Configuration.ConfigItem.PrueferPermissions, Username) = Rechte
            Else
            End If
        End If
    End Sub

    Private Sub PrueferStatus5Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles PrueferStatus5Perm.PermissionChanged
        SetPrueferPermissions()
    End Sub

    Private Sub PrueferStatus4Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles PrueferStatus4Perm.PermissionChanged
        SetPrueferPermissions()
    End Sub

    Private Sub PrueferStatus3Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles PrueferStatus3Perm.PermissionChanged
        SetPrueferPermissions()
    End Sub

    Private Sub PrueferStatus2Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles PrueferStatus2Perm.PermissionChanged
        SetPrueferPermissions()
    End Sub


    Private Sub PrueferStatus1Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles PrueferStatus1Perm.PermissionChanged
        SetPrueferPermissions()
    End Sub

    Private Sub PrueferStatus0Perm_PermissionChanged(ByVal Sender As AnwenderUndPrueferStatusPermissions) Handles PrueferStatus0Perm.PermissionChanged
        SetPrueferPermissions()
    End Sub

    ''' <summary>
    ''' Unlike the Anwender checkboxes, the two Prüfer checkboxes are independent and enforce no
    ''' rule between them.
    ''' </summary>
    Private Sub CBPruefMayKat_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBPruefMayKat.CheckedChanged
        SetPrueferPermissions()
    End Sub

    Private Sub CBPruefMayUndoFreigabe_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBPruefMayUndoFreigabe.CheckedChanged
        SetPrueferPermissions()
    End Sub

    ''' <summary>
    ''' Works like the other writers for viewers, mapping the six one-based checkboxes onto
    ''' MayViewStatus indexes 0 to 5.
    ''' </summary>
    Private Sub SetViewerPermissions()
        If Not DuringSet Then ' sonst: Änderung kommt aus Configuration
            Dim Username As String = Me.tbUsername.Text

            If TempConfig.IsSet(Configuration.ConfigItem.ViewerPermissions, Username) Then
                Dim Rechte As Configuration.ViewerPermissions = _
                   TempConfig.AsObject(Configuration.ConfigItem.ViewerPermissions, Username)

                Rechte.MayViewStatus(0) = Me.CheckBoxViewerStatus1.Checked
                Rechte.MayViewStatus(1) = Me.CheckBoxViewerStatus2.Checked
                Rechte.MayViewStatus(2) = Me.CheckBoxViewerStatus3.Checked
                Rechte.MayViewStatus(3) = Me.CheckBoxViewerStatus4.Checked
                Rechte.MayViewStatus(4) = Me.CheckBoxViewerStatus5.Checked
                Rechte.MayViewStatus(5) = Me.CheckBoxViewerStatus6.Checked
                TempConfig.AsObject(Configuration.ConfigItem.ViewerPermissions, Username) = Rechte
            Else
            End If
        End If
    End Sub

    Private Sub CheckBoxViewerStatus1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxViewerStatus1.CheckedChanged
        SetViewerPermissions()
    End Sub

    Private Sub CheckBoxViewerStatus2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxViewerStatus2.CheckedChanged
        SetViewerPermissions()
    End Sub

    Private Sub CheckBoxViewerStatus3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxViewerStatus3.CheckedChanged
        SetViewerPermissions()
    End Sub

    Private Sub CheckBoxViewerStatus4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxViewerStatus4.CheckedChanged
        SetViewerPermissions()
    End Sub

    Private Sub CheckBoxViewerStatus5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxViewerStatus5.CheckedChanged
        SetViewerPermissions()
    End Sub
    Private Sub CheckBoxViewerStatus6_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxViewerStatus6.CheckedChanged
        SetViewerPermissions()
    End Sub

    ''' <summary>
    ''' Stores the alias only outside loading and only for a named user; a group entry has an empty
    ''' name, and its alias box is disabled.
    ''' </summary>
    Private Sub TextBoxAlias_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbAlias.TextChanged
        If Not DuringSet Then
            Dim username As String = Me.tbUsername.Text
            If username.Length > 0 Then
                Me.TempConfig.AsString(Configuration.ConfigItem.UserAlias, username) = tbAlias.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rules as the alias handler to the email address.
    ''' </summary>
    Private Sub TBEMail_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbEMail.TextChanged
        If Not DuringSet Then
            Dim username As String = Me.tbUsername.Text
            If username.Length > 0 Then

                Me.TempConfig.AsString(Configuration.ConfigItem.UserEMail, username) = tbEMail.Text
            End If
        End If
    End Sub

    Private Sub BtnHinzufuegen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnHinzufuegen.Click
        addUser()
    End Sub

    ''' <summary>
    ''' Creates a new user through AddUserForm after the licence checks. If the button shows the
    ''' copy caption, the new user also takes the selected entry's settings, and the new list item
    ''' is then selected.
    ''' </summary>
    Private Sub addUser()
        Dim lizenz As New Licence(TempConfig.AsString(Configuration.ConfigItem.Lizenz, ""))
        ' An invalid licence stops here, before any counts are read.
        If lizenz.isInValid Then
            MsgBox(trans.late(496, "Überprüfen Sie die Lizenzdatei!"), MsgBoxStyle.Exclamation, trans.late(544, "Lizenzprüfung"))
            Exit Sub
        End If

        Dim loadedUsers As ArrayList = New ArrayList(TempConfig.LoadedUsers)

        'Anzahl
        Dim anzahlViewer As Integer
        Dim anzahlUser As Integer

        ' A count that cannot be read from the licence is treated as 0.
        Try
            anzahlUser = lizenz.AnzahlUser
        Catch ex As Exception
            anzahlUser = 0
        End Try

        Try
            anzahlViewer = lizenz.AnzahlViewer
        Catch ex As Exception
            anzahlViewer = 0
        End Try


        ' The default domain is the server name up to its first backslash, so "CORP\SRV01" gives
        ' "CORP". The loop below replaces it with the domain of the last loaded user that has one.
        Dim mydomain As String = _dlm.ServerName
        mydomain = mydomain.Split("\"c)(0)
        Dim bestehendeViewer As Integer = 0

        Dim domains As New ArrayList
        For Each entry As String In loadedUsers
            ' Every loaded entry longer than two characters counts toward one total that mixes
            ' users and viewers.
            If entry.Length > 2 Then
                bestehendeViewer += 1
            End If
            Dim index As Integer = entry.LastIndexOf("\")
            If index >= 0 Then
                Dim domain As String = entry.Substring(0, index)
                If Not domains.Contains(domain) Then
                    domains.Add(domain)
                End If
                mydomain = domain
            End If

        Next


        ' Adding is blocked once the existing entries reach the combined allowance. Example: 3
        ' users plus 2 viewers allow 5, so five entries block and four pass. If either count
        ' equals Integer.MaxValue, the check is skipped.
        If anzahlUser >= 0 And anzahlViewer >= 0 Then
            Dim maximalerViewer As Integer = Math.Max(0, anzahlViewer)
            Dim maximalerUser As Integer = Math.Max(0, anzahlUser)
            If maximalerUser = Integer.MaxValue Or maximalerViewer = Integer.MaxValue Then

            Else
                If bestehendeViewer >= maximalerUser + maximalerViewer Then
                    MsgBox(trans.late(546, "Es können keine weiteren Benutzer angelegt werden. Bitte die Lizenz erweitern."), MsgBoxStyle.Exclamation, trans.late(544, "Lizenzprüfung"))
                    Exit Sub
                End If
            End If
        End If

        ' The dialog offers the collected domains and starts with the chosen domain and a
        ' backslash filled in.
        Dim frm As New AddUserForm
        frm.Domains = domains
        frm.UserName = mydomain + "\"
        If frm.Execute(_dlm, TempConfig) = Windows.Forms.DialogResult.OK Then
            Dim newUsername As String = frm.UserName
            ' A name is rejected only when it is among the loaded users and also has a group
            ' stored in TempConfig.
            If loadedUsers.Contains(newUsername) AndAlso TempConfig.IsSet(Configuration.ConfigItem.UserGroup, newUsername) Then
                MsgBox(String.Format(trans.late(547, "Es existiert bereits ein Benutzer mit dem Name '{0}'."), newUsername), MsgBoxStyle.Critical, trans.late(548, "Benutzer bereits vorhanden"))
            Else
                ' The group is stored first, so the new user exists in the store even when nothing
                ' is copied.
                TempConfig.AsObject(Configuration.ConfigItem.UserGroup, newUsername) = _
                  TempConfig.DefaultValue(Configuration.ConfigItem.UserGroup)

                ' The copy caption means an entry was selected when the button was pressed, so
                ' SelectedItems(0) exists here.
                If Me.BtnHinzufuegen.Text.Equals(trans.late(39, "Kopieren")) Then
                    Dim ausgewählt As ListViewItem = lvBenutzer.SelectedItems(0)
                    ' markierter Eintrag ist ein Benutzer
                    If CType(ausgewählt.Tag, Integer) = -1 Then
                        Dim Username As String = ausgewählt.Text
                        ' Every item set for the source user is copied, including its group, which
                        ' overwrites the default stored above. Email, alias and password are left
                        ' out.
                        Dim Items() As Configuration.ConfigItem = _
                            [Enum].GetValues(GetType(Configuration.ConfigItem))
                        For index As Integer = 0 To Items.Length - 1
                            If TempConfig.IsSet(Items(index), Username) Then
                                If Not (Items(index) = Configuration.ConfigItem.UserEMail) And _
                                   Not (Items(index) = Configuration.ConfigItem.UserAlias) And _
                                   Not (Items(index) = Configuration.ConfigItem.UserPassword) Then
                                    TempConfig.AsObject(Items(index), newUsername) = TempConfig.AsObject(Items(index), Username)
                                End If
                            End If
                        Next
                    Else
                        ' When a group entry is selected, the new user joins that group and keeps
                        ' the standard permissions.
                        TempConfig.AsObject(Configuration.ConfigItem.UserGroup, newUsername) = CType(ausgewählt.Tag, Configuration.UserGroup)
                    End If
                End If

                ' Selecting the new item raises the selection handler, which loads the new user
                ' into the controls.
                Dim item As ListViewItem = lvBenutzer.Items.Add(newUsername)
                setUserItem(item, newUsername)
                item.Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes only single-user entries, after confirmation. Every ConfigItem stored under that
    ''' name is unset before the list item is removed, and group entries cannot be removed here.
    ''' </summary>
    Private Sub BtnEntfernen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEntfernen.Click

        If lvBenutzer.SelectedItems.Count > 0 Then
            Dim ausgewählt As ListViewItem = lvBenutzer.SelectedItems(0)
            ' markierter Eintrag ist ein Benutzer
            If CType(ausgewählt.Tag, Integer) = -1 Then
                If MsgBox(String.Format(trans.late(549, "Benutzer '{0}' unwiederruflich löschen?"), ausgewählt.Text), MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.YesNo, trans.late(550, "Bestätigen")) = MsgBoxResult.Yes Then

                    Dim Items() As Configuration.ConfigItem = _
                       [Enum].GetValues(GetType(Configuration.ConfigItem))
                    For index As Integer = 0 To Items.Length - 1
                        If TempConfig.IsSet(Items(index), ausgewählt.Text) Then
                            TempConfig.Unset(Items(index), ausgewählt.Text)
                        End If
                    Next

                    Me.lvBenutzer.Items.Remove(ausgewählt)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any change to the temporary configuration enables OK, so that the edits can be confirmed.
    ''' </summary>
    Private Sub TempConfig_ValueChanged(ByVal Sender As Configuration.ConfigClass, ByVal which As Configuration.ConfigItem) Handles TempConfig.ValueChanged
        Me.BtnOK.Enabled = True
    End Sub


End Class
