' Runs the configuration dialog. Execute loads a working copy into TempConfig, fills the user list
' and the language choices, and binds each editing control to one ConfigItem through the Assign
' helpers. Each helper stores the item in the control's Tag and attaches a change handler that
' writes edits back to TempConfig. DuringInit is held true while the controls are filled, so the
' handlers ignore the change events this causes. After the modal dialog closes with OK, each name
' in UpdateDatabaseUsers is granted or revoked SQL Server users, logins and role memberships
' through _dlm, and then TempConfig is saved; any other result skips both steps.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports FastFinderCommons
Imports FastFinderCommons.Configuration
Imports System.Environment
Imports System.Data.SqlClient

Partial Public Class ConfigForm
    Inherits Form

    ''' <summary>
    ''' Drives one full dialog session. _dlm is set first because the database calls made after OK,
    ''' and the self-removal checks, go through it.
    ''' </summary>
    Sub Execute(ByVal pdlm As DLM)

        Me._dlm = pdlm
        CreateRoles()

        Height = 574

        ' TempConfig must be loaded before the status labels and the Assign calls below read from
        ' it.
        TempConfig.Load()

        Dim StatusLabels() As StatusLabel = {AnwenderStatus0Perm.StatusLabel2, AnwenderStatus1Perm.StatusLabel2, AnwenderStatus2Perm.StatusLabel2, AnwenderStatus3Perm.StatusLabel2, AnwenderStatus4Perm.StatusLabel2, AnwenderStatus5Perm.StatusLabel2, PrueferStatus0Perm.StatusLabel2, PrueferStatus1Perm.StatusLabel2, PrueferStatus2Perm.StatusLabel2, PrueferStatus3Perm.StatusLabel2, PrueferStatus4Perm.StatusLabel2, PrueferStatus5Perm.StatusLabel2, lbb1, lbb2, lbb3, lbb4, lbb5, lbb6}

        ' Points each status label at the working copy, so they use the same object that is saved
        ' on OK.
        For Each StatusLabel In StatusLabels
            StatusLabel.Config = TempConfig
        Next

        BtnOK.Enabled = False

        ' While this is true, every change handler below returns without writing. Filling the
        ' controls from TempConfig therefore neither writes values back nor unsets defaults.
        DuringInit = True


        With lvBenutzer
            .BeginUpdate()
            .Items.Clear()
            ' The four default group rows come first, and their Tag holds the group. User rows get
            ' Tag -1 in SetUserItem.
            SetDefaultUserItem(.Items.Add(""), Configuration.UserGroup.Anwender)
            SetDefaultUserItem(.Items.Add(""), Configuration.UserGroup.Prüfer)
            SetDefaultUserItem(.Items.Add(""), Configuration.UserGroup.Betrachter)
            SetDefaultUserItem(.Items.Add(""), Configuration.UserGroup.Benutzerverwalter)

            ' Iterates over a copy of LoadedUsers and skips empty names and users without a
            ' Userrights entry.
            For Each User As String In New ArrayList(TempConfig.LoadedUsers())
                If User <> "" AndAlso TempConfig.IsSet(ConfigItem.Userrights, User) Then
                    SetUserItem(.Items.Add(""), User)
                End If
            Next

            ' A width of -1 makes each column fit its longest entry, so it is set only after all
            ' rows have been added.
            ColumnHeaderName.Width = -1
            ColumnHeaderGruppe.Width = -1
            .EndUpdate()
        End With

        cbSprache.Items.Clear()
        ' Offers one language for each matching .txt file in the executable's folder, lowercased;
        ' for example, DE.txt becomes de.
        For Each file In IO.Directory.GetFiles(IO.Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location), "??.txt")
            cbSprache.Items.Add(IO.Path.GetFileNameWithoutExtension(file).ToLower)
        Next

        AssignTextBox(TextBoxDokuBez, ConfigItem.DokuBez)
        AssignTextBox(TextBoxArtikelNr, ConfigItem.ArtikelNr)

        AssignTextBox(tbUserFld01, ConfigItem.UserFld01)
        AssignTextBox(tbUserFld02, ConfigItem.UserFld02)
        AssignTextBox(tbUserFld03, ConfigItem.UserFld03)
        AssignTextBox(tbUserFld04, ConfigItem.UserFld04)
        AssignTextBox(tbUserFld05, ConfigItem.UserFld05)
        AssignTextBox(tbUserFld06, ConfigItem.UserFld06)
        AssignTextBox(tbUserFld07, ConfigItem.UserFld07)
        AssignTextBox(tbUserFld08, ConfigItem.UserFld08)
        AssignTextBox(tbUserFld09, ConfigItem.UserFld09)
        AssignTextBox(tbUserFld10, ConfigItem.UserFld10)

        AssignTextBox(TextBoxProjekt, ConfigItem.Project)
        AssignTextBox(TextBoxThema, ConfigItem.Theme)
        AssignTextBox(TextBoxTitel, ConfigItem.Title)
        AssignTextBox(TextBoxManager, ConfigItem.Manager)
        AssignTextBox(TextBoxFirma, ConfigItem.Company)
        AssignTextBox(TextBoxKommentar, ConfigItem.Comment)
        AssignTextBox(TextBoxKategorie, ConfigItem.Keywords)
        AssignTextBox(TextBoxMaterial, ConfigItem.Material)
        AssignTextBox(TextBoxAuthor, ConfigItem.Author)


        AssignCheckBox(cbST1, ConfigItem.ST1)
        AssignTextBox(tbST1Name, ConfigItem.ST1Name)
        AssignTextBox(tbST1Path, ConfigItem.ST1Pfad)

        AssignCheckBox(cbST2, ConfigItem.ST2)
        AssignTextBox(tbST2Name, ConfigItem.ST2Name)
        AssignTextBox(tbST2Path, ConfigItem.ST2Pfad)

        AssignCheckBox(cbST3, ConfigItem.ST3)
        AssignTextBox(tbST3Name, ConfigItem.ST3Name)
        AssignTextBox(tbST3Path, ConfigItem.ST3Pfad)

        ' Keywords and categories are stored as string arrays, while the watched folders use
        ' directory mode and a semicolon-joined string.
        AssignStringList(gbSchluesselwoerterList, ConfigItem.Schlüsselwörter, trans.late(495, "Liste der ") & TempConfig.UserFriendlyName(DLM.FieldIDs.Keywords))
        AssignStringList(gbKategorieList, ConfigItem.Kategorien, trans.late(495, "Liste der ") & TempConfig.UserFriendlyName(DLM.FieldIDs.Category))
        AssignStringList(gbWatchFolder, ConfigItem.ParallelDirs, trans.late(500, "Überwachte Verzeichnisse"), True)

        AssignTextBox(TBLizenzpfad, ConfigItem.Lizenzpfad)

        AssignCheckBox(cbDraftAutomatischAktualisieren, ConfigItem.update_DRAFT_AutomaticRefresh)
        AssignCheckBox(cbPflichtfeld, ConfigItem.RequiredFieldRev)

        AssignCheckBox(cbDateinamenAssiUeberAlleTypen, ConfigItem.NameGenerationHelperOnForAllTypes)
        AssignCheckBox(cbDateinamenAssiUeberSondertabellen, ConfigItem.NameGenerationHelperOnForSpecialTables)
        AssignCheckBox(cbUseDateinamenAssi, ConfigItem.UseNameGenerationHelper)

        AssignTextBox(EmailAbsender, ConfigItem.MailFromAddress)
        AssignTextBox(smtpServer, ConfigItem.SMTPServer)
        AssignTextBox(smtpUser, ConfigItem.SMTPUser)
        AssignTextBox(smtpPasswort, ConfigItem.SMTPPass)

        AssignTextBox(tbRevBaseIndex, ConfigItem.RevBaseIndex)
        AssignTextBox(tbRevTrennZchn, ConfigItem.RevSeparator)

        AssignCheckBox(cbNeueRevision, ConfigItem.UpdateRev)
        AssignCheckBox(cbAssiForName, ConfigItem.UseRevAssi)
        AssignCheckBox(cbUseBenRev, ConfigItem.UseDefaultUserRevText)

        AssignTextBox(tbRevBezPrefix, ConfigItem.RevBezPrefix)
        AssignTextBox(tbRevBezPostfix, ConfigItem.RevBezSuffix)
        AssignTextBox(tbRevDatumPrefix, ConfigItem.RevDatumPrefix)
        AssignTextBox(tbRevDatumPostfix, ConfigItem.RevDatumPostfix)
        AssignTextBox(tbRevNamePrefix, ConfigItem.RevNamePrefix)
        AssignTextBox(tbRevNamePostfix, ConfigItem.RevNamePostfix)
        AssignTextBox(tbRevTextPrefix, ConfigItem.RevTextPrefix)
        AssignTextBox(tbRevTextPostfix, ConfigItem.RevTextPostfix)

        AssignNumericalUpDown(NUPDTextLength, ConfigItem.RevFieldLength)

        ' The three buttons share ShowLowRevisions, and the one whose value (0, 1 or 2) equals the
        ' stored integer starts checked.
        AssignRadioButton(rbOlderRevisionsHide, ConfigItem.ShowLowRevisions, 0)
        AssignRadioButton(rbOlderRevisionsShowDimmed, ConfigItem.ShowLowRevisions, 1)
        AssignRadioButton(rbOlderRevisionsShowNormal, ConfigItem.ShowLowRevisions, 2)

        DuringInit = False

        ' Cleared before the dialog opens, so only the names added to it during this session are
        ' processed after OK.
        UpdateDatabaseUsers.Clear()
        ' Any result other than OK leaves both the database and the saved configuration untouched.
        If ShowDialog() = DialogResult.OK Then
            If UpdateDatabaseUsers.Count > 0 Then
                Cursor = Cursors.WaitCursor
                ' One Try covers the whole loop, so an exception escaping UpdateDBUser or
                ' RemoveDBUser stops the remaining users. The configuration is still saved
                ' afterwards.
                Try
                    For Each User As String In UpdateDatabaseUsers
                        Dim Domain As String = UserDomainName
                        ' A user whose Userrights entry is no longer set is removed from the
                        ' database. Otherwise the stored integer is taken as the group to grant.
                        If TempConfig.IsSet(ConfigItem.Userrights, User) Then
                            UpdateDBUser(User, TempConfig.AsInteger(ConfigItem.Userrights, User))
                        Else
                            RemoveDBUser(User)
                        End If
                    Next
                Catch Ex As Exception
                    ExceptionBox(trans.late(537, "Fehler beim Anpassen der Benutzerberechtigungen."), Ex)
                Finally
                    Cursor = Cursors.Default
                End Try
            End If
            ' Runs after the database step whether or not that step reported an error.
            TempConfig.Save(_dlm)
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the login has a database user, then walks every UserGroup value so that only the
    ''' role for Group is added and every other role, including sysadmin, is dropped.
    ''' </summary>
    Private Sub UpdateDBUser(ByVal UserName As String, ByVal Group As Configuration.UserGroup)
        Dim VBUserName As String, DBuserName As String
        VBUserName = UserName
        DBuserName = UserName
        Dim sql As String
        Try
            ' Closing brackets are doubled so that a name containing ] stays inside the bracketed
            ' identifier. The database user and the login share the same name.
            sql = "CREATE USER [" & Replace(DBuserName, "]", "]]") & "] FOR LOGIN [" & Replace(VBUserName, "]", "]]") & "]"
            _dlm.SQLExecute(sql, 1, "DLM_SE", Nothing)
        Catch ex As SqlException
            ' Errors 15023 and 15063 are tolerated and processing continues. With 15063 the name
            ' becomes dbo, which skips all database role changes below while the sysadmin step
            ' still runs. Any other SqlException is shown, and role changes are still attempted.
            If ex.Number = 15063 Or ex.Number = 15023 Then
                If ex.Number = 15063 Then DBuserName = "dbo"
            Else
                ExceptionBox("DB.User.Add", ex)
            End If
        End Try
        ' A failure in any pass stops the remaining group values, so later roles keep their
        ' previous membership.
        Try

            Dim GrpStr As String
            ' For example, with Group Prüfer the users role is dropped, the Pruefer role is added,
            ' the viewers role is dropped, and sysadmin is dropped for each remaining group value.
            For Each GrpVal As Configuration.UserGroup In [Enum].GetValues(GetType(Configuration.UserGroup))

                ' Reset on each pass so that values handled by Case Else leave no database role to
                ' change.
                GrpStr = Nothing
                Select Case GrpVal
                    Case Configuration.UserGroup.Anwender
                        GrpStr = "DLM_SldEdgeUsers"
                    Case Configuration.UserGroup.Prüfer
                        GrpStr = "DLM_SldEdgePruefer"
                    Case Configuration.UserGroup.Betrachter
                        GrpStr = "DLM_SldEdgeViewers"
                    ' Every group other than the three database-role groups is mapped to the
                    ' sysadmin server role.
                    Case Else
                        If GrpVal = Group Then
                            _dlm.SQLExecute("sp_addsrvrolemember '" & Replace(VBUserName, "'", "''") & "', 'sysadmin'", 1, "DLM_SE", Nothing)
                        Else
                            ' A name that ends with the current user's name, compared without
                            ' case, counts as the current user, so the drop needs a Yes first.
                            ' Answering No leaves sysadmin in place.
                            If VBUserName.ToLower.EndsWith(_dlm.UserName.ToLower) Then
                                If MsgBox(trans.late(538, "Wollen Sie sich selber aus der Gruppe der Administratoren entfernen ?"), MsgBoxStyle.YesNo, trans.late(539, "Achtung Vorsicht")) = MsgBoxResult.Yes Then
                                    _dlm.SQLExecute("sp_dropsrvrolemember '" & Replace(VBUserName, "'", "''") & "', 'sysadmin'", 1, "DLM_SE", Nothing)
                                End If
                            Else
                                _dlm.SQLExecute("sp_dropsrvrolemember '" & Replace(VBUserName, "'", "''") & "', 'sysadmin'", 1, "DLM_SE", Nothing)
                            End If
                        End If
                End Select

                If Not DBuserName.Equals("dbo") Then
                    If Not GrpStr Is Nothing Then
                        If GrpVal = Group Then
                            ' Single quotes in the user name are doubled; the role names are fixed
                            ' literals.
                            _dlm.SQLExecute("sp_addrolemember '" & GrpStr & "', '" & Replace(DBuserName, "'", "''") & "'", 1, "DLM_SE", Nothing)
                        Else
                            _dlm.SQLExecute("sp_droprolemember '" & GrpStr & "', '" & Replace(DBuserName, "'", "''") & "'", 1, "DLM_SE", Nothing)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ExceptionBox("DB.rolemember.add " & UserName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A self-removal, detected by the same name-suffix test used in UpdateDBUser, needs
    ''' confirmation. Answering No leaves the database unchanged.
    ''' </summary>
    Private Sub RemoveDBUser(ByVal UserName As String)
        If UserName.ToLower.EndsWith(_dlm.UserName.ToLower) Then
            If MsgBox(trans.late(540, "Wollen Sie sich selber entfernen ?"), MsgBoxStyle.YesNo, trans.late(539, "Achtung Vorsicht")) <> MsgBoxResult.Yes Then Exit Sub
        End If

        Dim VBUserName As String = UserName, DBuserName As String = UserName

        Try
            Dim sql = "DROP USER [" & Replace(DBuserName, "]", "]]") & "]"
            _dlm.SQLExecute(sql, 1, "DLM_SE", Nothing)
        Catch ex As SqlException
            ExceptionBox("DB.User.DROP", ex)
            ' If the database user cannot be dropped, the login is kept as well, so the login is
            ' never dropped while its user still exists.
            Exit Sub
        End Try

        Try
            Dim sql = "DROP LOGIN [" & Replace(VBUserName, "]", "]]") & "]"
            _dlm.SQLExecute(sql, 1, "DLM_SE", Nothing)
        Catch ex As SqlException
            ExceptionBox("DB.LOGIN.DROP", ex)
        End Try
    End Sub

    Private Sub AssignStringList(ByVal List As StringListEditControl, ByVal CI As ConfigItem, ByVal Title As String, Optional ByVal DirDialog As Boolean = False)
        ' In directory mode, an empty stored string leaves List.Items as it was. Otherwise the
        ' stored object is assigned directly.
        If DirDialog Then
            Dim DirList As String = TempConfig.AsString(CI)
            If DirList.Length > 0 Then
                List.Items = DirList.Split(";"c)
            End If
        Else
            List.Items = TempConfig.AsObject(CI)
        End If
        ' The Tag carries the ConfigItem that StringList_Changed reads back when the list changes.
        List.Tag = CI
        List.setup(TempConfig, trans, Title, DirDialog)
        AddHandler List.ItemsChanged, AddressOf StringList_Changed
    End Sub

    Private Sub StringList_Changed(ByVal Sender As StringListEditControl)
        If Not DuringInit Then
            Dim CI As ConfigItem = Sender.Tag
            Dim NewItems As New ArrayList(Sender.Items())

            ' Watched folders are trimmed, blanks are dropped and the rest are joined with
            ' semicolons; for example, {" a ", "", "b"} gives "a;b". Other lists are stored as a
            ' String array.
            If CI = ConfigItem.ParallelDirs Then
                Dim DirList As String = ""
                For Each e As String In NewItems
                    e = e.Trim
                    If e.Length > 0 Then
                        If DirList.Length > 0 Then DirList &= ";"
                        DirList &= e
                    End If
                Next
                TempConfig.AsString(CI) = DirList
            Else
                TempConfig.AsObject(CI) = NewItems.ToArray(GetType(String))
            End If
        End If
    End Sub

    Private Sub AssignTextBox(ByVal TextBox As TextBox, ByVal CI As ConfigItem)
        TextBox.Text = TempConfig.AsString(CI)
        TextBox.Tag = CI
        AddHandler TextBox.TextChanged, AddressOf TextBox_Changed
    End Sub

    Private Sub TextBox_Changed(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim TextBox As TextBox = Sender
            ' Typing the default value back unsets the item, so it holds no explicit value instead
            ' of a copy of the default.
            If TextBox.Text = CStr(TempConfig.DefaultValue(TextBox.Tag)) Then
                TempConfig.Unset(TextBox.Tag)
            Else
                TempConfig.AsString(TextBox.Tag) = TextBox.Text
            End If
        End If
    End Sub

    Private Sub AssignCheckBox(ByVal CheckBox As CheckBox, ByVal CI As ConfigItem)
        CheckBox.Checked = TempConfig.AsBoolean(CI)
        CheckBox.Tag = CI
        AddHandler CheckBox.CheckedChanged, AddressOf CheckBox_Changed
    End Sub

    Private Sub CheckBox_Changed(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim CheckBox As CheckBox = Sender
            TempConfig.AsBoolean(CheckBox.Tag) = CheckBox.Checked
        End If
    End Sub

    ''' <summary>
    ''' _global selects either the shared value or the value for the name in tbUsername. The U
    ''' handlers read that box again at each change, so edits go to whichever name it holds at that
    ''' moment.
    ''' </summary>
    Private Sub AssignComboBox(ByVal ComboBox As ComboBox, ByVal CI As ConfigItem, ByVal _global As Boolean)
        Dim data As String
        If _global Then
            data = TempConfig.AsString(CI)
        Else
            data = TempConfig.AsString(CI, tbUsername.Text)
        End If
        ' A stored value missing from the list is added and selected in a DropDownList, because
        ' that style cannot show free text. Editable boxes simply show the value as text.
        If ComboBox.Items.Contains(data) Then
            ComboBox.SelectedIndex = ComboBox.Items.IndexOf(data)
        Else
            If ComboBox.DropDownStyle = ComboBoxStyle.DropDownList Then
                ComboBox.SelectedIndex = ComboBox.Items.Add(data)
            Else
                ComboBox.Text = data
            End If
        End If
        ComboBox.Tag = CI
        ' Both events write the value, so either selecting an entry or typing updates TempConfig.
        If _global Then
            AddHandler ComboBox.SelectedIndexChanged, AddressOf ComboBoxG_SelectedIndexChanged
            AddHandler ComboBox.TextChanged, AddressOf ComboBoxG_TextChanged
        Else
            AddHandler ComboBox.SelectedIndexChanged, AddressOf ComboBoxU_SelectedIndexChanged
            AddHandler ComboBox.TextChanged, AddressOf ComboBoxU_TextChanged
        End If
    End Sub

    Private Sub ComboBoxG_TextChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim ComboBox As ComboBox = Sender
            TempConfig.AsString(ComboBox.Tag) = ComboBox.Text
        End If
    End Sub

    Private Sub ComboBoxG_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim ComboBox As ComboBox = Sender
            TempConfig.AsString(ComboBox.Tag) = CStr(ComboBox.Items(ComboBox.SelectedIndex))
        End If
    End Sub

    Private Sub ComboBoxU_TextChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim ComboBox As ComboBox = Sender
            TempConfig.AsString(ComboBox.Tag, tbUsername.Text) = ComboBox.Text
        End If
    End Sub

    Private Sub ComboBoxU_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim ComboBox As ComboBox = Sender
            ' A user whose value is not in the list selects nothing, and nothing is written.
            If ComboBox.SelectedIndex >= 0 Then TempConfig.AsString(ComboBox.Tag, tbUsername.Text) = CStr(ComboBox.Items(ComboBox.SelectedIndex))
        End If
    End Sub

    Private Sub AssignRadioButton(ByVal RadioButton As RadioButton, ByVal CI As ConfigItem, ByVal value As Integer)
        ' The button starts checked only when the stored integer equals this button's value.
        RadioButton.Checked = TempConfig.AsInteger(CI) = value
        ' The Tag pairs the ConfigItem with the button's value, so a single handler serves every
        ' button in the group.
        RadioButton.Tag = New DictionaryEntry(CI, value)
        AddHandler RadioButton.CheckedChanged, AddressOf RadioButton_Changed
    End Sub

    Private Sub RadioButton_Changed(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim RadioButton As RadioButton = Sender
            With CType(RadioButton.Tag, DictionaryEntry)
                TempConfig.AsInteger(.Key) = .Value
            End With
        End If
    End Sub

    Private Sub AssignNumericalUpDown(ByVal NumericUpDown As NumericUpDown, ByVal CI As ConfigItem)
        ' NumericUpDown rejects values outside its Minimum to Maximum range, so the stored integer
        ' must lie within that range.
        NumericUpDown.Value = TempConfig.AsInteger(CI)
        NumericUpDown.Tag = CI
        AddHandler NumericUpDown.ValueChanged, AddressOf NumericalUpDown_Changed
    End Sub

    Private Sub NumericalUpDown_Changed(ByVal Sender As Object, ByVal e As EventArgs)
        If Not DuringInit Then
            Dim NumericUpDown As NumericUpDown = Sender
            TempConfig.AsInteger(NumericUpDown.Tag) = NumericUpDown.Value
        End If
    End Sub

    Private Sub SetUserItem(ByVal Item As ListViewItem, ByVal UserName As String)
        ' The stored Userrights object is read as the group, and Tag -1 marks a real user row as
        ' opposed to a default group row.
        Dim Group As Configuration.UserGroup = TempConfig.AsObject(ConfigItem.Userrights, UserName)
        Item.SubItems.Clear()
        Item.Text = UserName
        Item.SubItems.Add(Configuration.UserGroupDescription(Group))
        Item.Tag = -1
    End Sub

    Private Sub SetDefaultUserItem(ByVal Item As ListViewItem, ByVal Group As Configuration.UserGroup)
        Dim GroupDesc As String = Configuration.UserGroupDescription(Group)
        ' Turning off shared styling lets the default font apply to the name only, while the group
        ' column keeps its own style.
        Item.UseItemStyleForSubItems = False
        Item.SubItems.Clear()
        Item.Text = String.Format(trans.late(541, "Standard {0}"), GroupDesc)
        Item.SubItems.Add(GroupDesc)
        Item.Font = DefaultUserFont
        Item.Tag = Group
    End Sub

    Private Sub ColumnClick(ByVal o As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvBenutzer.ColumnClick
        ' A click on any column toggles between ascending order and no sorting.
        If lvBenutzer.Sorting = Windows.Forms.SortOrder.None Then
            lvBenutzer.Sorting = Windows.Forms.SortOrder.Ascending
        Else
            lvBenutzer.Sorting = Windows.Forms.SortOrder.None
        End If
    End Sub

End Class
