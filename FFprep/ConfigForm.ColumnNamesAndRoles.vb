' Keeps each loaded user's column definitions in step when a column's display label or a Solid
' Edge standard property name is edited in the temporary configuration, and collects user names in
' UpdateDatabaseUsers when their DB_SE setting changes. It also builds the database roles by
' issuing GRANT statements, with per-table privileges, for every role in DLM.Roles on every table
' in DLM.Tables. The remaining handlers pick a license folder and three special-table folders
' through one shared FolderBrowserDialog, and switch masking of the SMTP password box on or off.
Imports SolidEdgeFileProperties, Scripting
Imports FastFinderCommons
Imports FastFinderCommons.Configuration
Imports System.Runtime.InteropServices
Imports FastFinderCommons.WindowsLogonUserDialog
Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' wird ausgelöst, wenn sich ein Wert geändert hat.
    ''' </summary>
    Private Sub TempConfig_ValueChangedEx(ByVal Sender As FastFinderCommons.Configuration.ConfigClass, ByVal which As ConfigItem, ByVal UserName As String, ByVal NewValue As Object) Handles TempConfig.ValueChangedEx
        ' Testen ob es Datenbankbenutzer sind, für die keine Datenbankrolle angelegt wurde
        If which = ConfigItem.DB_SE Then
            ' User überprüfen, nicht zweimal aufnehmen
            If Not UpdateDatabaseUsers.Contains(UserName) Then
                ' The Contains check keeps each name once, so a user whose DB_SE value changes
                ' several times is listed only once.
                UpdateDatabaseUsers.Add(UserName)
            End If
        End If

        ' Es muss auch brücksichtigt werden, wenn die Anzeigenamen umbenannt werden.
        Dim FieldID As FastFinderCommons.DLM.FieldIDs = DLM.FieldIDs.none
        Dim IDTextID As FastFinderCommons.DLM.FieldIDs = DLM.FieldIDs.none

        ' Display-label items set FieldID. Because which equals at most one item, the order of
        ' these tests does not change the result.
        If which = ConfigItem.DrawNumber_Name Then
            FieldID = DLM.FieldIDs.DrawNumber
        ElseIf which = ConfigItem.RevisionMinor_Name Then
            FieldID = DLM.FieldIDs.RevisionMinor
        ElseIf which = ConfigItem.RevisionMajor_Name Then
            FieldID = DLM.FieldIDs.RevisionMajor
        ElseIf which = ConfigItem.Title1_Name Then
            FieldID = DLM.FieldIDs.Title1
        ElseIf which = ConfigItem.Title2_Name Then
            FieldID = DLM.FieldIDs.Title2
        ElseIf which = ConfigItem.Title3_Name Then
            FieldID = DLM.FieldIDs.Title3
        ElseIf which = ConfigItem.NumberOfSheets_Name Then
            FieldID = DLM.FieldIDs.NumberOfSheets
        ElseIf which = ConfigItem.Size_Name Then
            FieldID = DLM.FieldIDs.FileSize
        ElseIf which = ConfigItem.DefaultDirectory_Name Then
            FieldID = DLM.FieldIDs.RootDirectory
        ElseIf which = ConfigItem.Project_Name Then
            FieldID = DLM.FieldIDs.Project
        ElseIf which = ConfigItem.Revision_Name Then
            FieldID = DLM.FieldIDs.SheetRevision


        ElseIf which = ConfigItem.SE_RevisionStandardProperty Then
            ' Standard-property items set IDTextID instead, so the loop below also rewrites the
            ' column's SEProperty.ID along with its label.
            IDTextID = DLM.FieldIDs.RSDescription
        ElseIf which = ConfigItem.SE_ChangeDateStandardProperty Then
            IDTextID = DLM.FieldIDs.ChangeDate
        ElseIf which = ConfigItem.SE_CheckDateStandardProperty Then
            IDTextID = DLM.FieldIDs.CheckDate
        ElseIf which = ConfigItem.SE_ApprovalDateStandardProperty Then
            IDTextID = DLM.FieldIDs.ApprovalDate
        ElseIf which = ConfigItem.SE_OwnerStandardProperty Then
            IDTextID = DLM.FieldIDs.OwnerName
        ElseIf which = ConfigItem.SE_CreatorStandardProperty Then
            IDTextID = DLM.FieldIDs.Creator
        ElseIf which = ConfigItem.SE_CheckerStandardProperty Then
            IDTextID = DLM.FieldIDs.Checker
        ElseIf which = ConfigItem.SE_ApproverStandardProperty Then
            IDTextID = DLM.FieldIDs.Approver
        ElseIf which = ConfigItem.SE_ChangerStandardProperty Then
            IDTextID = DLM.FieldIDs.Changer
        ElseIf which = ConfigItem.SE_ProjectStandardProperty Then
            IDTextID = DLM.FieldIDs.ProjectStandardProperty
        End If

        Dim ColumnInfos As ColumnConfig()
        ' Both IDs stay none (0, Nothing for an enum) unless which is one of the label items
        ' above. The If/ElseIf chain sets at most one of them, so each event renames only one kind
        ' of column.
        If FieldID <> Nothing Or IDTextID <> Nothing Then
            ' Each loaded user holds its own copy of the column array, so the rename is applied
            ' once per user. An empty user name is skipped.
            For Each user As String In TempConfig.LoadedUsers
                If user.Length > 0 Then
                    ' The array is read, one entry is changed, and then the whole array is stored
                    ' back through the same AsObject key.
                    ColumnInfos = CType(TempConfig.AsObject(ConfigItem.ColumnInfoCFG, user), ColumnConfig())
                    For i As Integer = 0 To ColumnInfos.Length - 1
                        Dim CC As ColumnConfig = ColumnInfos(i)
                        ' Only the first column whose DBFieldID matches is updated, because Exit
                        ' For then moves on to the next user.
                        If CC.DBFieldID = FieldID Then
                            ' Falls englische Sprache noch übersetzen
                            If Not NewValue Is Nothing AndAlso CType(NewValue, String).Length > 0 Then
                                ' A non-empty new value is used verbatim as the column label.
                                CC.UserFriendlyName = NewValue
                            Else
                                ' Englisch
                                Dim OldLang As String = trans.Language
                                ' An empty or Nothing value restores the default label, translated
                                ' into this user's configured language rather than the form's. The
                                ' form's language is saved and then restored on the next lines, so
                                ' the UI language does not change.
                                trans.Language = TempConfig.AsString(ConfigItem.Language, user)
                                CC.UserFriendlyName = trans.late(DLM.tID(FieldID), "can not happen")
                                trans.Language = OldLang
                            End If
                            ' The modified CC is assigned back at index i. This makes the change
                            ' land in the array even if ColumnConfig is a value type.
                            ColumnInfos(i) = CC
                            ' Den Eintrag aktualisieren
                            TempConfig.disableConfigChangedEvent()
                            ' Change events are switched off around the write, so storing the
                            ' array does not raise ValueChangedEx again. They are switched back on
                            ' right after.
                            TempConfig.AsObject(ConfigItem.ColumnInfoCFG, user) = ColumnInfos
                            TempConfig.enableConfigChangedEvent()
                            Exit For
                        End If
                        If CC.DBFieldID = IDTextID Then
                            If Not NewValue Is Nothing AndAlso CType(NewValue, String).Length > 0 Then
                                CC.UserFriendlyName = NewValue
                                ' The typed name becomes both the column label and the Solid Edge
                                ' property ID, so the two stay identical.
                                CC.SEProperty.ID = CStr(NewValue)
                            Else
                                ' On an empty value, both label and property ID fall back to what
                                ' TempConfig returns for which with no user name.
                                CC.UserFriendlyName = TempConfig.AsString(which, Nothing)
                                CC.SEProperty.ID = TempConfig.AsString(which, Nothing)
                            End If
                            ColumnInfos(i) = CC
                            ' Den Eintrag aktualisieren
                            TempConfig.disableConfigChangedEvent()
                            TempConfig.AsObject(ConfigItem.ColumnInfoCFG, user) = ColumnInfos
                            TempConfig.enableConfigChangedEvent()
                            Exit For
                        End If
                    Next
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' legt die Rollen für alle Tabellen an.
    ''' </summary>
    Private Sub CreateRoles()
        ' The loops call CreateRole for every role against every table. For example, 3 roles and
        ' 10 tables give 30 calls.
        For Each RoleName As String In DLM.Roles
            For Each TS As DLM.TableSpec In DLM.Tables
                Me.CreateRole(TS, RoleName)
            Next
        Next
    End Sub

    ''' <summary>
    ''' legt einmalig die Rolle an
    ''' </summary>
    Private Sub CreateRole(ByVal TS As DLM.TableSpec, ByVal RoleName As String)
        ' SELECT is granted before the table-specific rights. The catalog tables, which return
        ' early below, therefore end up with SELECT only.
        Grant("SELECT", TS.Name, RoleName)
        Select Case TS.Name
            Case DLM.tsDBStatus.Name
                Grant("UPDATE", TS.Name, RoleName)

            Case DLM.tsDoks.Name
                ' Manipulieren-Recht für Viewer auf die Tabelle Doks verhindern
                If RoleName <> "DLM_SldEdgeViewers" Then
                    Grant("INSERT", TS.Name, RoleName)
                    Grant("DELETE", TS.Name, RoleName)
                End If
                ' UPDATE on Doks is granted to every role, including DLM_SldEdgeViewers. Only
                ' INSERT and DELETE are withheld from that role.
                Grant("UPDATE", TS.Name, RoleName)

            Case DLM.tsBenutzDef.Name, DLM.tsPartLinks.Name, DLM.tsVerbAssembPart.Name, DLM.tsVerbDraftModell.Name
                ' Manipulieren-Recht für Viewer auf die Tabellen verhindern
                If RoleName <> "DLM_SldEdgeViewers" Then
                    Grant("INSERT", TS.Name, RoleName)
                    Grant("DELETE", TS.Name, RoleName)
                    Grant("UPDATE", TS.Name, RoleName)
                End If

            ' OpenDoks gets INSERT, UPDATE and DELETE for every role, viewers included.
            Case DLM.tsOpenDoks.Name
                Grant("INSERT", TS.Name, RoleName)
                Grant("UPDATE", TS.Name, RoleName)
                Grant("DELETE", TS.Name, RoleName)

            Case DLM.tsPartKat.Name, DLM.tsAsmKat.Name, DLM.tsDftKat.Name
                ' Leaving here after the SELECT grant keeps the three catalog tables read-only for
                ' every role.
                Return

            Case DLM.tsConfig.Name
                Grant("UPDATE", TS.Name, RoleName)
                Grant("DELETE", TS.Name, RoleName)
                Grant("INSERT", TS.Name, RoleName)

            Case Else
                ' Any table not listed above receives ALL privileges.
                Grant("ALL", TS.Name, RoleName)

        End Select
    End Sub

    ''' <summary>
    ''' Rechte vergeben; INCLUDE ROLE gibts erst ab FB 4.5
    ''' </summary>
    Private Sub Grant(ByVal PRIVILEGE_TYPE As String, ByVal Table As String, ByVal RoleName As String)
        ' The statement is built by plain concatenation. For example, Grant("UPDATE", "DOKS", "R")
        ' sends "GRANT UPDATE ON DOKS TO R" to _dlm.SQLExecute.
        _dlm.SQLExecute("GRANT " & PRIVILEGE_TYPE & " ON " & Table & " TO " & RoleName, 1, "DLM_SE", Nothing)
    End Sub

    ''' <summary>
    ''' Den Ordner für die Lizenz auswählen.
    ''' </summary>
    ''' <param name="sender">wird nicht benötigt</param>
    ''' <param name="e">wird nicht benötigt</param>
    Private Sub BtnLizenzpfad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLizenzpfad.Click
        With FolderBrowserDialog1
            ' The dialog opens at the current path only when the box is non-empty. On cancel, the
            ' text is left unchanged.
            If TBLizenzpfad.Text.Length > 0 Then .SelectedPath = TBLizenzpfad.Text
            If .ShowDialog() = DialogResult.OK Then
                TBLizenzpfad.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub ShowPassword_CheckedChanged(sender As Object, e As System.EventArgs) Handles ShowPassword.CheckedChanged
        ' When the box is checked, the password is shown in clear text. When it is unchecked, it
        ' is masked with the system password character.
        smtpPasswort.UseSystemPasswordChar = Not (ShowPassword.Checked)
    End Sub

    ''' <summary>
    ''' If the path box is empty, the dialog starts at TempConfig.firstWatchFolder.
    ''' </summary>
    Private Sub BtnSondertabelle1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnST1.Click
        With FolderBrowserDialog1
            If tbST1Path.Text.Length > 0 Then : .SelectedPath = tbST1Path.Text
            Else : .SelectedPath = TempConfig.firstWatchFolder
            End If
            If .ShowDialog() = DialogResult.OK Then
                tbST1Path.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same steps as BtnSondertabelle1_Click, but for tbST2Path.
    ''' </summary>
    Private Sub BtnSondertabelle2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnST2.Click
        With FolderBrowserDialog1
            If tbST2Path.Text.Length > 0 Then : .SelectedPath = tbST2Path.Text
            Else : .SelectedPath = TempConfig.firstWatchFolder
            End If
            If .ShowDialog() = DialogResult.OK Then
                tbST2Path.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same steps as BtnSondertabelle1_Click, but for tbST3Path.
    ''' </summary>
    Private Sub BtnSondertabelle3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnST3.Click
        With FolderBrowserDialog1
            If tbST3Path.Text.Length > 0 Then : .SelectedPath = tbST3Path.Text
            Else : .SelectedPath = TempConfig.firstWatchFolder
            End If
            If .ShowDialog() = DialogResult.OK Then
                tbST3Path.Text = .SelectedPath
            End If
        End With
    End Sub
End Class
