''' <summary>The configuration dialog, driven as a user would, checked against what a new ConfigClass loads and the server holds.</summary>
Public Class ConfigFormTests
    ''' <summary>
    ''' Values written by a run carry this suffix, so they can be told apart from entries earlier
    ''' runs left in the configuration. That is why some assertions use EndsWith or Contains.
    ''' </summary>
    Private ReadOnly Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)

    ''' <summary>
    ''' The handler is registered before Execute shows the dialog, so it acts on the form once it is
    ''' shown. Any message starting with FAILED fails the test.
    ''' </summary>
    Private Sub Run(ByVal dlm As DLM, ByVal Act As Action(Of ConfigForm))
        OnShown(Of ConfigForm)(Act)
        Call New ConfigForm().Execute(dlm)
        Assert.DoesNotContain(Messages, Function(m) m.StartsWith("FAILED"))
    End Sub

    ''' <summary>
    ''' Adds a user with a new random name and the given group, saves the configuration, and returns
    ''' the name so tests can find the user's row.
    ''' </summary>
    Private Function Seed(ByVal dlm As DLM, ByVal Group As UserGroup) As String
        Dim c As ConfigClass = Reload()
        Dim User As String = "TESTDOM\u" & Guid.NewGuid.ToString("N").Substring(0, 6)
        c.AsObject(ConfigItem.UserGroup, User) = Group
        c.Save(dlm)
        Return User
    End Function

    Private Sub SelectRow(ByVal f As ConfigForm, ByVal Text As String)
        Ctl(Of TabControl)(f, "tcConfig").SelectedTab = Ctl(Of TabPage)(f, "tpBenutzer")
        ' First throws if no row carries the text, so a missing user fails the test here.
        Ctl(Of ListView)(f, "lvBenutzer").Items.Cast(Of ListViewItem).First(Function(i) i.Text = Text).Selected = True
    End Sub

    ''' <summary>A count from the SQL stand-in's own security tables (_grants, _principals, _members, srv.logins); @UserName is the given user.</summary>
    Private Function Count(ByVal dlm As DLM, ByVal Sql As String, Optional ByVal User As String = "") As Integer
        ' The parameter is set even when empty, and queries without @UserName ignore it.
        dlm.SQLParam(DLM.tsConfig, "UserName", User)
        Return CInt(dlm.SQLExecute(Sql, 2, "DLM_SE", Nothing))
    End Function

    <Fact>
    Public Sub StartGrantsRightsAndCaptionsTabs()
        Dim dlm As DLM = Prep(), Tabs As String = ""
        Run(dlm, Sub(f)
                     For Each p As TabPage In Ctl(Of TabControl)(f, "tcConfig").TabPages
                         Tabs &= p.Text & ";"
                     Next
                     ' The dialog is cancelled, yet the grants are checked afterwards, so they are
                     ' in place whether or not OK is pressed.
                     Click(f, "BtnAbbrechen")
                 End Sub)
        Assert.Equal("Allgemein;Benutzer;Sondertabellen;Auswahllisten;Bezeichnungen;Benutzerfelder;E-Mail;Revisionierung;", Tabs)
        ' There must be at least one SELECT grant for each role and table pair.
        Assert.True(Count(dlm, "SELECT COUNT(*) FROM _grants WHERE priv = 'SELECT'") >= DLM.Roles.Count * DLM.Tables.Count)
    End Sub

    <Fact>
    Public Sub GeneralTabSavedOnOkNotOnCancel()
        Dim dlm As DLM = Prep()
        ' The flag is set to the opposite of the stored value, so the assertion can only pass if
        ' OK saved it.
        Dim Flag As Boolean = Not Reload().AsBoolean(ConfigItem.RequiredFieldRev)
        Run(dlm, Sub(f)
                     AddListItem(f, "gbWatchFolder", "/tmp/w1" & Id)
                     AddListItem(f, "gbWatchFolder", "/tmp/w2" & Id)
                     Ctl(Of TextBox)(f, "TBLizenzpfad").Text = "/tmp/lic" & Id
                     Ctl(Of CheckBox)(f, "cbPflichtfeld").Checked = Flag
                     Click(f, "BtnOK")
                 End Sub)
        ' The licence path changed here must not replace the one saved before, because the dialog
        ' is cancelled.
        Run(dlm, Sub(f)
                     Ctl(Of TextBox)(f, "TBLizenzpfad").Text = "/tmp/other"
                     Click(f, "BtnAbbrechen")
                 End Sub)
        Dim c As ConfigClass = Reload()
        ' The watch folders are stored as one string joined with ";", and the new ones come last.
        Assert.EndsWith("/tmp/w1" & Id & ";/tmp/w2" & Id, c.AsString(ConfigItem.ParallelDirs))
        Assert.Equal("/tmp/lic" & Id, c.AsString(ConfigItem.Lizenzpfad))
        Assert.Equal(Flag, c.AsBoolean(ConfigItem.RequiredFieldRev))
    End Sub

    <Fact>
    Public Sub UsersEditedRemovedAndSyncedToServer()
        Dim dlm As DLM = Prep()
        Dim Anna As String = Seed(dlm, UserGroup.Anwender), Bert As String = Seed(dlm, UserGroup.Anwender)
        ' A language is offered when its text file lies beside the program.
        Dim Lang As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ConfigForm).Assembly.Location), "en.txt")
        ' The empty file only has to exist for en to be offered; it is deleted once the dialog
        ' closes.
        IO.File.WriteAllText(Lang, "")
        Run(dlm, Sub(f)
                     SelectRow(f, Bert)
                     ' The group combo's index is the UserGroup value.
                     Ctl(Of ComboBox)(f, "cbGroup").SelectedIndex = UserGroup.Betrachter
                     SelectRow(f, Anna)
                     Ctl(Of ComboBox)(f, "cbGroup").SelectedIndex = UserGroup.Prüfer
                     Ctl(Of TextBox)(f, "tbEMail").Text = "anna@example.org"
                     Ctl(Of TextBox)(f, "tbAlias").Text = "Anna"
                     Ctl(Of ComboBox)(f, "cbSprache").SelectedItem = "en"
                     ' Unchecking the standard gives the user their own permissions. Choice 1 for
                     ' status 2 becomes inDB for this user, while the group default, read with an
                     ' empty user, stays Nein.
                     Ctl(Of CheckBox)(f, "CBStandardBeibehalten").Checked = False
                     Ctl(Of RadioButton())(f, "PrueferStatus2Perm", "Choices")(1).Checked = True
                     Click(f, "BtnOK")
                 End Sub)
        IO.File.Delete(Lang)
        Dim c As ConfigClass = Reload()
        Assert.Equal(UserGroup.Prüfer, CType(c.AsInteger(ConfigItem.UserGroup, Anna), UserGroup))
        Assert.Equal("anna@example.org", c.AsString(ConfigItem.UserEMail, Anna))
        Assert.Equal("Anna", c.AsString(ConfigItem.UserAlias, Anna))
        Assert.Equal("en", c.AsString(ConfigItem.UserLanguage, Anna))
        Assert.Equal(DeletePermission.inDB, CType(c.AsObject(ConfigItem.PrueferPermissions, Anna), PrueferPermissions).MayDeleteStatus(2))
        Assert.Equal(DeletePermission.Nein, CType(c.AsObject(ConfigItem.PrueferPermissions, ""), PrueferPermissions).MayDeleteStatus(2))
        ' The new group shows on the server as membership in the matching role.
        Assert.Equal(1, Count(dlm, "SELECT COUNT(*) FROM _members WHERE role = 'DLM_SldEdgePruefer' AND member = @UserName", Anna))
        ' Anna's own language shows; remove Bert; adding a user is refused without a valid licence.
        Dim Shown As String = ""
        Run(dlm, Sub(f)
                     SelectRow(f, Anna)
                     Shown = Ctl(Of ComboBox)(f, "cbSprache").Text
                     SelectRow(f, Bert)
                     Click(f, "BtnEntfernen")
                     ' Adding a user is tried after the removal; the licence message it raises
                     ' must not block the OK that follows.
                     Click(f, "BtnHinzufuegen")
                     Click(f, "BtnOK")
                 End Sub)
        Assert.Equal("en", Shown)
        Assert.Contains("Überprüfen Sie die Lizenzdatei!", Messages)
        ' Removing a user deletes the configuration entry as well as the server principal and
        ' login.
        Assert.False(Reload().LoadedUsers.Cast(Of String).Contains(Bert))
        Assert.Equal(0, Count(dlm, "SELECT COUNT(*) FROM _principals WHERE name = @UserName", Bert))
        Assert.Equal(0, Count(dlm, "SELECT COUNT(*) FROM srv.logins WHERE name = @UserName", Bert))
    End Sub

    <Fact>
    Public Sub TablesListsLabelsAndUserFieldsSaved()
        Dim dlm As DLM = Prep()
        Run(dlm, Sub(f)
                     Ctl(Of CheckBox)(f, "cbST1").Checked = True
                     Ctl(Of TextBox)(f, "tbST1Name").Text = "Normteile" & Id
                     Ctl(Of TextBox)(f, "tbST1Path").Text = "/tmp/norm" & Id
                     AddListItem(f, "gbSchluesselwoerterList", "Welle" & Id)
                     AddListItem(f, "gbKategorieList", "Guss" & Id)
                     Ctl(Of TextBox)(f, "TextBoxProjekt").Text = "Vorhaben" & Id
                     Ctl(Of TextBox)(f, "tbUserFld01").Text = "Lieferant" & Id
                     Click(f, "BtnOK")
                 End Sub)
        Dim c As ConfigClass = Reload()
        Assert.True(c.AsBoolean(ConfigItem.ST1))
        Assert.Equal("Normteile" & Id, c.AsString(ConfigItem.ST1Name))
        Assert.Equal("/tmp/norm" & Id, c.AsString(ConfigItem.ST1Pfad))
        Assert.Contains("Welle" & Id, CType(c.AsObject(ConfigItem.Schlüsselwörter), String()))
        Assert.Contains("Guss" & Id, CType(c.AsObject(ConfigItem.Kategorien), String()))
        Assert.Equal("Vorhaben" & Id, c.AsString(ConfigItem.Project))
        Assert.Equal("Lieferant" & Id, c.AsString(ConfigItem.UserFld01))
    End Sub

    <Fact>
    Public Sub MailAccountAndRevisionSchemeSaved()
        Dim dlm As DLM = Prep()
        Run(dlm, Sub(f)
                     Ctl(Of TextBox)(f, "EmailAbsender").Text = "cad" & Id & "@example.org"
                     Ctl(Of TextBox)(f, "smtpServer").Text = "mail.example.org"
                     Ctl(Of TextBox)(f, "tbRevBaseIndex").Text = "A" & Id
                     Ctl(Of TextBox)(f, "tbRevTrennZchn").Text = "_"
                     Ctl(Of RadioButton)(f, "rbOlderRevisionsShowDimmed").Checked = True
                     Click(f, "BtnOK")
                 End Sub)
        Dim c As ConfigClass = Reload()
        Assert.Equal("cad" & Id & "@example.org", c.AsString(ConfigItem.MailFromAddress))
        Assert.Equal("mail.example.org", c.AsString(ConfigItem.SMTPServer))
        Assert.Equal("A" & Id, c.AsString(ConfigItem.RevBaseIndex))
        Assert.Equal("_", c.AsString(ConfigItem.RevSeparator))
        Assert.Equal(1, c.AsInteger(ConfigItem.ShowLowRevisions))
    End Sub

    ''' <summary>A user who leaves the standard starts from the group's stored default.</summary>
    <Fact>
    Public Sub UserLeavingStandardStartsFromGroupDefault()
        Dim dlm As DLM = Prep()
        Dim c As ConfigClass = Reload()
        ' An empty user name addresses the group's default entry, and MayKatAll is switched on
        ' there.
        Dim Group As AnwenderPermissions = CType(c.AsObject(ConfigItem.AnwenderPermissions, ""), AnwenderPermissions)
        Group.MayKatAll = True
        c.AsObject(ConfigItem.AnwenderPermissions, "") = Group
        c.Save(dlm)
        Dim User As String = Seed(dlm, UserGroup.Anwender)
        Run(dlm, Sub(f)
                     SelectRow(f, User)
                     ' Leaving the standard copies the group's stored default to the user, so the
                     ' user's own entry is set and carries MayKatAll.
                     Ctl(Of CheckBox)(f, "CBStandardBeibehalten").Checked = False
                     Click(f, "BtnOK")
                 End Sub)
        c = Reload()
        Assert.True(c.IsSet(ConfigItem.AnwenderPermissions, User))
        Assert.True(CType(c.AsObject(ConfigItem.AnwenderPermissions, User), AnwenderPermissions).MayKatAll)
    End Sub

    ''' <summary>The admin group becomes sysadmin and leaves the database roles; an existing database user is kept.</summary>
    <Fact>
    Public Sub AdminGroupGetsSysadminInsteadOfRole()
        Dim dlm As DLM = Prep()
        Dim User As String = Seed(dlm, UserGroup.Anwender)
        For Each g As UserGroup In {UserGroup.Anwender, UserGroup.Benutzerverwalter}
            Run(dlm, Sub(f)
                         SelectRow(f, User)
                         ' Each pass sets the group twice. For Anwender the user passes through
                         ' Prüfer and back, and Benutzerverwalter is simply set twice.
                         Ctl(Of ComboBox)(f, "cbGroup").SelectedIndex = If(g = UserGroup.Anwender, UserGroup.Prüfer, g)
                         Ctl(Of ComboBox)(f, "cbGroup").SelectedIndex = g
                         Click(f, "BtnOK")
                     End Sub)
        Next
        ' After both passes, the user keeps one principal, holds a sysadmin login and belongs to
        ' no database role.
        Assert.Equal(1, Count(dlm, "SELECT COUNT(*) FROM _principals WHERE name = @UserName", User))
        Assert.Equal(1, Count(dlm, "SELECT COUNT(*) FROM srv.logins WHERE sysadmin = 1 AND name = @UserName", User))
        Assert.Equal(0, Count(dlm, "SELECT COUNT(*) FROM _members WHERE member = @UserName", User))
    End Sub
End Class
