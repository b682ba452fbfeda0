Imports FastFinderCommons
Imports FastFinderCommons.Configuration

' Settings round trips run against the SQL Server stand-in named in the registry.
Public Class ConfigTests

    ''' <summary>
    ''' A random eight-character suffix keeps this test's user apart from other runs that share the
    ''' database; the Finally block removes every entry written for it.
    ''' </summary>
    Private ReadOnly User As String = "TEST\u" & Guid.NewGuid().ToString("N").Substring(0, 8)

    <Fact>
    Public Sub SavedSettingsAreLoadedWithFallback()
        Dim writer As New ConfigClass
        writer.Load()
        ' An empty user name addresses the group-wide value, which is expected back for any user
        ' without an own entry, including an unknown one such as TEST\other.
        writer.AsString(ConfigItem.SMTPUser, "") = "group"
        writer.AsString(ConfigItem.SMTPUser, User) = "mine"
        writer.AsObject(ConfigItem.PrueferPermissions, User) = New PrueferPermissions With {.MayKat = False}
        writer.Save(New DLM)
        Try
            Dim userView As New ConfigClass
            ' After Load(User), reads that pass no user argument are expected to return that
            ' user's own value.
            userView.Load(User)
            Assert.Equal("mine", userView.AsString(ConfigItem.SMTPUser))
            Assert.Equal("group", userView.AsString(ConfigItem.SMTPUser, ""))
            Assert.Equal("group", userView.AsString(ConfigItem.SMTPUser, "TEST\other"))
            ' Nothing in this test writes filetypes_pdf, yet ".pdf" is expected for the user.
            Assert.Equal(".pdf", userView.AsString(ConfigItem.filetypes_pdf, User))
            ' The object was written as PrueferPermissions for User but is read as
            ' cfg_PrueferPermissions with no user, so both names are expected to reach one entry.
            Assert.False(CType(userView.AsObject(ConfigItem.cfg_PrueferPermissions), PrueferPermissions).MayKat)
        Finally
            ' Runs even when an assertion fails, so the shared database keeps neither the group
            ' nor the user entries.
            writer.Unset(ConfigItem.SMTPUser, "")
            writer.Unset(ConfigItem.SMTPUser, User)
            writer.Unset(ConfigItem.PrueferPermissions, User)
            writer.Save(New DLM)
        End Try
        Dim reloaded As New ConfigClass
        reloaded.Load()
        ' Once all of the user's entries are unset, a fresh load is expected not to list the user
        ' at all, and an unset string reads as "".
        Assert.DoesNotContain(User, reloaded.LoadedUsers.Cast(Of String))
        Assert.Equal("", reloaded.AsString(ConfigItem.SMTPUser, User))
    End Sub

    <Fact>
    Public Sub AliasNamesReachOneValue()
        Dim c As New ConfigClass
        Dim listed As Object = Nothing
        ' The handler keeps the user argument only for changes reported as DB_SE; the next
        ' assertion expects setting UserGroup to raise such a change for the test user.
        AddHandler c.ValueChangedEx, Sub(s, which, u, v) If which = ConfigItem.DB_SE Then listed = u
        c.AsObject(ConfigItem.UserGroup, User) = UserGroup.Prüfer
        Assert.Equal(User, listed)
        Assert.True(c.IsSet(ConfigItem.Userrights, User))
        ' Userrights and cfg_UserGroup reach the same entry, and Prüfer is expected to be stored
        ' as the integer 2.
        Assert.Equal(2, c.AsInteger(ConfigItem.cfg_UserGroup, User))
        c.AsString(ConfigItem.ParallelDirs) = "/a;/b"
        ' The watch-folder list is read back under BasePath, and firstWatchFolder is expected to
        ' be the part before the first semicolon: "/a;/b" gives "/a".
        Assert.Equal("/a;/b", c.AsString(ConfigItem.BasePath, Nothing))
        Assert.Equal("/a", c.firstWatchFolder)
        ' A ConfigClass that was never loaded is expected to give an empty array of possible
        ' categories.
        Assert.Empty(CType(c.AsObject(ConfigItem.cfg_PossibleCategories), String()))
    End Sub

    <Fact>
    Public Sub EditingAUsersCopyLeavesTheGroupDefault()
        Dim c As New ConfigClass
        c.AsObject(ConfigItem.AnwenderPermissions, "") = c.DefaultValue(ConfigItem.AnwenderPermissions)
        ' The user's entry starts from the group's object; the last assertion expects editing the
        ' user's object to leave the group's MayDeleteStatus(1) at Nein.
        c.AsObject(ConfigItem.AnwenderPermissions, User) = c.AsObject(ConfigItem.AnwenderPermissions, "")
        Dim mine As AnwenderPermissions = c.AsObject(ConfigItem.AnwenderPermissions, User)
        mine.MayDeleteStatus(1) = DeletePermission.inDB
        c.AsObject(ConfigItem.AnwenderPermissions, User) = mine
        ' Read back under AnwenderRights, which is expected to be the same entry as
        ' AnwenderPermissions.
        Assert.Equal(DeletePermission.inDB, CType(c.AsObject(ConfigItem.AnwenderRights, User), AnwenderPermissions).MayDeleteStatus(1))
        Assert.Equal(DeletePermission.Nein, CType(c.AsObject(ConfigItem.AnwenderPermissions, ""), AnwenderPermissions).MayDeleteStatus(1))
    End Sub

    <Fact>
    Public Sub TextsComeFromTheLanguageFileElseGerman()
        ' The language file is named after the language code, lies beside the test binaries and
        ' holds lines of the form number=text.
        Dim file As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xq.txt")
        IO.File.WriteAllLines(file, {"542=Viewer"})
        Dim t As New TranslationClass
        Try
            t.Language = "xq"
            Assert.Equal("Viewer", t.late(542, "Betrachter"))
            ' An id that is missing from the file falls back to the text passed in.
            Assert.Equal("Hallo", t.late(9999, "Hallo"))
        Finally
            ' German is restored before the file is deleted, so later tests never see the
            ' temporary language.
            t.Language = "de"
            IO.File.Delete(file)
        End Try
        Assert.Equal(t.late(542, "Betrachter"), UserGroupDescription(UserGroup.Betrachter))
    End Sub

    <Fact>
    Public Sub LicenceRefusesWithoutAValidLicence()
        ' A new empty folder, so no licence can be found; Directory.Delete without recursion also
        ' fails if Licence left any file there.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Try
            Dim l As New Licence(folder)
            ' A refused licence is expected to give a result starting with "-", to mark itself
            ' invalid and to allow zero users.
            Assert.StartsWith("-", l.VerifyLicence(20))
            Assert.True(l.isInValid)
            Assert.Equal(0, l.AnzahlUser)
        Finally
            IO.Directory.Delete(folder)
        End Try
    End Sub

End Class
