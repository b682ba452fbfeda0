' Dispatches the FFedge add-in menu commands to handlers. Most handlers wrap the active Solid Edge
' document in an FFDocument, show a dialog, and then write document properties, the file and
' FastFinder database records. OnCommandWithoutDocument serves the few commands that work without
' a document environment, while OnCommandWithDocument reads ActiveDocument first and routes every
' command. The save-as and revision paths run in a common order: optional save of pending changes,
' file-name dialog, Solid Edge SaveAs, property update, save, DB.SaveDocToDB, then
' DB.setFileIsClosed and DB.setFileIsOpened so the database follows the path now open. OnDebug
' toggles the debug fields that OnCommandUpdateUI reads to refresh its menu text.
Imports FastFinderCommons
Imports Configuration = FastFinderCommons.Configuration
Imports SolidEdgeAssembly
Imports SolidEdgeFramework

Partial Class AddinEventsHandler
    ''' <summary>
    ''' Reached from OnCommand when the active environment is "Application". Only four command IDs
    ''' act here, and any other ID does nothing. Reserving a file name passes Nothing, so the user
    ''' has to pick an extension instead of taking one from a document.
    ''' </summary>
    Private Sub OnCommandWithoutDocument(ByVal CommandID As Integer)
        Select Case CommandID
            Case Is = FFEdgeCommand.DateinamenReservieren 'Reserve File name
                OnReserveFileName(Nothing)
            Case Is = FFEdgeCommand.FFViewer 'FF-Viewer
                OnFFViewer()
            Case Is = FFEdgeCommand.Fehlersuchmodus 'Fehlersuchmodus
                OnDebug()
            Case Is = FFEdgeCommand.Ueber 'about
                ' Without a document the about box shows only the general OnUeber text, with no
                ' permission or watch-state lines.
                MsgBox(OnUeber(), MsgBoxStyle.Information, DB.trans.late(758, "Über FFedge"))
        End Select
    End Sub
    ''' <summary>
    ''' Reached for every command while a document environment is active. ActiveDocument and its
    ''' Status are read before dispatch, and a failure there propagates to OnCommand, which shows
    ''' the message. Metadata, import/export, title block and categorization first call
    ''' DB.isDataAvailable(False) and silently do nothing when it is false. Save, revision, release
    ''' and link commands do not make that check here.
    ''' </summary>
    Private Sub OnCommandWithDocument(ByVal CommandID As Integer)
        ' Get a handle to the active document and find out which type.
        Dim aDoc As SolidEdgeDocument = DB.seApp.ActiveDocument
        Dim status As DocumentStatus = aDoc.Status
        Select Case CommandID
            Case Is = FFEdgeCommand.Metadaten 'Metadaten
                If DB.isDataAvailable(False) Then
                    Dim mydialog As MetadatenForm = New MetadatenForm(aDoc)
                    mydialog.Text = DB.trans.late(684, "Metadaten bearbeiten")
                    mydialog.ShowDialog()

                End If
            Case Is = FFEdgeCommand.ImportExport 'Importieren/Exportieren
                If DB.isDataAvailable(False) Then
                    Dim mydialog As ImportExportForm = New ImportExportForm(aDoc)
                    mydialog.ShowDialog()
                End If
            Case FFEdgeCommand.Schriftkopf 'schriftkopf in Zeichnung
                If DB.isDataAvailable(False) Then
                    Dim mydialog As SchriftkopfForm = New SchriftkopfForm(aDoc)
                    mydialog.ShowDialog()
                End If
            Case Is = FFEdgeCommand.Kategorisierung 'Kategorisierung
                If DB.isDataAvailable(False) Then
                    onKategorisierung(aDoc)
                End If
            Case Is = FFEdgeCommand.Freigabe 'freigabe
                onFreigabe(aDoc)
            Case Is = FFEdgeCommand.SpeichernUnter 'Speichern unter
                onSaveAs(aDoc)
            Case Is = FFEdgeCommand.Revision '6 New version (Revision) 
                onRevision(aDoc)
            Case Is = FFEdgeCommand.LinkAustauschen 'link Update
                ' Link replacement is skipped without any message when the document is read-only.
                If Not aDoc.ReadOnly Then
                    OnReplaceLink(aDoc)
                End If

            Case Is = FFEdgeCommand.KopieSpeichernUnter 'SaveCopy als (für eine neue Teil-Nr. oder für eine Zeichnung zu einem neuen Modell)
                onSaveCopyAs(aDoc)
            Case Is = FFEdgeCommand.DateinamenReservieren 'reserve File name
                OnReserveFileName(Nothing)
            Case Is = FFEdgeCommand.InDB 'SE Datei direkt einfügen
                OnInDB(aDoc)
            Case Is = FFEdgeCommand.Massstab 'Maßstab
                ' The scale command builds a temporary FFDocument and does not check data
                ' availability first.
                Dim mydoc As FFDocument = New FFDocument(aDoc)
                mydoc.setMassstab()
            Case Is = FFEdgeCommand.Pruefung 'Pruefung
                OnPruefung(aDoc)
            Case Is = FFEdgeCommand.FFViewer 'FF-viewer
                OnFFViewer()
            Case Is = FFEdgeCommand.Fehlersuchmodus 'Fehlersuchmodus
                OnDebug()
            Case Is = FFEdgeCommand.Ueber    ' Info zum Dokument
                ' Appends categorization permission, document type and watch state to the OnUeber
                ' text. The permission rules match the Kategorisierung case of OnCommandUpdateUI.
                ' Benutzerverwalter may always categorize, and Prüfer follow PrueferRights.MayKat.
                ' Anwender may categorize with MayKatAll, or with MayKat alone only when the
                ' document's CreatorID equals the current DLM user name. Any other group leaves
                ' mayKat as FFDocument sets it.
                Dim aDocument = New FFDocument(aDoc)
                Dim gr As Configuration.UserGroup = DB.Config.AsInteger(Configuration.ConfigItem.UserGroup)
                Dim ret As Boolean = True
                Select Case gr
                    Case Configuration.UserGroup.Benutzerverwalter
                        aDocument.mayKat = True
                    Case Configuration.UserGroup.Prüfer
                        Dim prueferRechte As Configuration.PrueferPermissions = DB.Config.AsObject(Configuration.ConfigItem.PrueferRights)
                        aDocument.mayKat = prueferRechte.MayKat
                    Case Configuration.UserGroup.Anwender
                        Dim anwenderRechte As Configuration.AnwenderPermissions = DB.Config.AsObject(Configuration.ConfigItem.AnwenderRights)
                        If anwenderRechte.MayKat Then
                            If anwenderRechte.MayKatAll Then
                                aDocument.mayKat = True
                            ElseIf anwenderRechte.MayKat Then
                                If aDocument(FastFinderCommons.DLM.FieldIDs.CreatorID).asString = DB.GlobalDLM.UserName Then
                                    aDocument.mayKat = True
                                End If
                            End If
                        End If
                End Select
                ret = ret AndAlso aDocument.mayKat   ' entweder ich darf alles kategorisieren oder nichts
                ' typ stays 0 if reading Type fails, and since 0 is not igUnknownDocument (5) such
                ' a document is reported as an SE document.
                Dim typ As Integer
                Try
                    typ = aDoc.Type
                    ret = ret AndAlso typ <> DocumentTypeConstants.igUnknownDocument
                Catch ex As Exception
                End Try
                Dim katDarf As String = ""
                If aDocument.mayKat Then
                    katDarf = DB.trans.late(746, "darf Kategorisieren!")
                Else
                    katDarf = DB.trans.late(747, "darf nicht Kategorisieren!")
                End If
                Dim dtypeString = ""
                ' For example, a draft reports the SE text, and typ 5 reports the unknown-document
                ' text.
                If typ <> DocumentTypeConstants.igUnknownDocument Then
                    dtypeString = DB.trans.late(748, "SE - Dokument")
                Else
                    dtypeString = DB.trans.late(749, "unbekanntes Dokument")
                End If

                Dim FF_Uberwacher As String = DB.trans.late(750, "wird vom Fastfinder nicht überwacht.")
                ' The watch state comes from FFDocument.isWatched. The "not watched" text is the
                ' default and is replaced only when isWatched is true.
                If aDocument.isWatched Then
                    FF_Uberwacher = DB.trans.late(751, "wird vom Fastfinder überwacht.")
                End If
                ' OnUeber already ends with a line break, so the three document lines follow
                ' directly, each also closed by Configuration.neueZeile.
                Dim nachricht As String = OnUeber() & _
                    DB.trans.late(755, "Berechtigung zum Kategorisieren") & ": " & katDarf & Configuration.neueZeile & _
                    DB.trans.late(756, "DocumentType") & ": " & dtypeString & Configuration.neueZeile & _
                    DB.trans.late(757, "Das Dokument ") & FF_Uberwacher & Configuration.neueZeile
                MsgBox(nachricht, MsgBoxStyle.Information, DB.trans.late(758, "Über FFedge"))
        End Select
    End Sub
    ''' <summary>
    ''' Maps the Solid Edge document type to a KatType through DB and gives the dialog the matching
    ''' category table: assemblies, parts or drafts. For any type without a mapping, an information
    ''' box appears and the dialog is never shown, although it has already been created. Callers
    ''' check DB.isDataAvailable first.
    ''' </summary>
    Private Sub onKategorisierung(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim mydoc As FFDocument = New FFDocument(theDocument)
        Dim mydialog As KategorisierungForm = New KategorisierungForm()
        Select Case DB.getKatTypeFromDocumentTypeConstants(mydoc.SEDocument.Type)
            Case FastFinderCommons.Configuration.KatType.tAsm
                mydialog.KatTable = DB.KatAssemb
            Case FastFinderCommons.Configuration.KatType.tParts
                mydialog.KatTable = DB.KatPart
            Case FastFinderCommons.Configuration.KatType.tDraft
                mydialog.KatTable = DB.KatDraft
            Case Else
                MsgBox(DB.trans.late(767, "Dokumente diesen Typs werden nicht kategorisiert."), MsgBoxStyle.Information)
                Return
        End Select
        ' The dialog gets the document only after its category table has been chosen.
        mydialog.Document = mydoc
        mydialog.ShowDialog()
    End Sub
    ''' <summary>
    ''' Creates a new revision by saving the open document to a new path. The user can first save
    ''' pending changes. NewRevisionForm supplies the target path, the revision label, the revision
    ''' text and the in-work flag. After SaveAs, the revision properties are written through doc,
    ''' which wraps the same Solid Edge document, so they land in the file at the new path. That
    ''' file is then saved and recorded in the database. A released source file gets its read-only
    ''' attribute back, and the open-file bookkeeping moves from the old path to the new one.
    ''' Nothing happens when DB.isDataAvailable is false.
    ''' </summary>
    Private Sub onRevision(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim doc As FFDocument = New FFDocument(theDocument)
        If DB.isDataAvailable(False) Then
            ' Pending changes of a saved, writable document can be saved to its current file
            ' first. No continues without saving, because the changes go into the new revision
            ' anyway. Cancel aborts.
            If doc.SEDocument.Dirty AndAlso Not doc.SEDocument.ReadOnly AndAlso doc.isSaved Then
                ' Offered only for dirty, writable documents that already have a file. Unsaved or
                ' read-only documents go straight to the revision dialog.
                Select Case MsgBox(String.Format(DB.trans.late(768, "Möchten Sie die Änderungen in {0} speichern?{1}Hinweis:{1} 1. Sie sollten auf jeden Fall speichern, wenn Sie den Dokumentnamen geändert haben.{1} 2. Auch wenn Sie das momentane Dokument nicht speichern, werden alle Änderungen in die neue Revision übernommen."), doc.getPathAndNameReal, Configuration.neueZeile, Configuration.neueZeile), MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, DB.trans.late(769, "Änderungen speichern?"))
                    Case MsgBoxResult.Yes
                        ' Yes saves the current file and records it in the database before the
                        ' revision. A database error is only shown, and the revision still
                        ' proceeds.
                        doc.SEDocument.Save()
                        Try
                            DB.SaveDocToDB(doc, False)
                        Catch ex As Exception
                            Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
                        End Try
                    Case MsgBoxResult.Cancel
                        Return
                End Select
            End If
            Dim revision_dialog As NewRevisionForm = New NewRevisionForm
            revision_dialog.Daten = doc
            If revision_dialog.ShowDialog = DialogResult.OK Then
                Try
                    ' Captured before SaveAs, so the source path stays available for the read-only
                    ' restore and for setFileIsClosed after the document has moved.
                    Dim myInternalName As String = doc.getPathAndNameInternal
                    ' A source with DLMStatus Released (3) or higher counts as released. If its file is
                    ' writable at the end, it gets the read-only attribute again.
                    Dim wasReleased As Boolean = False
                    If doc.DLMStatus >= DLM.Status.Released Then
                        wasReleased = True
                    End If
                    Try
                        ' When SaveAs fails on a released source, the document is closed without
                        ' saving and the read-only attribute is removed from the source file. The
                        ' user is then asked to reopen it, and the method returns without any
                        ' property or database update. For a source that is not released, the
                        ' exception goes up to OnCommand.
                        theDocument.SaveAs(revision_dialog.myPathAndName)
                    Catch ex As Exception
                        If wasReleased Then
                            theDocument.Close(False)
                            ' Uses And Not ReadOnly, so only that flag is cleared and the other
                            ' attributes of the file stay as they were.
                            IO.File.SetAttributes(myInternalName, IO.File.GetAttributes(myInternalName) And (Not IO.FileAttributes.ReadOnly))
                            MsgBox(DB.trans.late(772, "Bitte das Modell noch einmal öffnen!"), MsgBoxStyle.Information, DB.trans.late(510, "Revisionierung"))
                            Return
                        End If
                        Throw ex
                    End Try
                    ' These assignments take effect on the document that now lives at the new
                    ' path, not on the source file.
                    doc.RevBez = revision_dialog.Revision
                    doc.updateForNewRevision()
                    doc.RevText = revision_dialog.RevText
                    If revision_dialog.MarkAsInWork Then
                        ' The in-work status is set before the save below so that the save writes
                        ' it into the new file.
                        theDocument.Status = SolidEdgeFramework.DocumentStatus.igStatusInWork
                    End If
                    Select Case theDocument.Type
                        Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                            Dim ds As SolidEdgeDraft.DraftDocument
                            ds = theDocument
                            ' For drafts, the read-only attribute is removed from every linked
                            ' model file before the draft is saved. An error for a single link,
                            ' such as a missing file, is ignored, and the loop continues with the
                            ' next link.
                            For Each link As SolidEdgeDraft.ModelLink In ds.ModelLinks
                                Try
                                    IO.File.SetAttributes(link.FileName, IO.File.GetAttributes(link.FileName) And (Not IO.FileAttributes.ReadOnly))
                                Catch ex As Exception
                                End Try
                            Next
                            ds.Save()
                        Case Else
                            theDocument.Save()
                    End Select
                    Try
                        ' A new FFDocument is built from the just-saved document, so the database
                        ' record reflects its new path and properties.
                        DB.SaveDocToDB(New FFDocument(theDocument), False)
                    Catch ex As Exception
                        Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
                    End Try
                    If wasReleased Then
                        ' Mask test on the attributes. For example, ReadOnly plus Archive (1 + 32)
                        ' And ReadOnly gives 1, which is not 0, so the file is not writable and is
                        ' left alone. Only a writable file gets ReadOnly added back.
                        Dim isWritable As Boolean = (IO.File.GetAttributes(myInternalName) And IO.FileAttributes.ReadOnly) = 0
                        If isWritable Then
                            Try
                                IO.File.SetAttributes(myInternalName, IO.File.GetAttributes(myInternalName) Or IO.FileAttributes.ReadOnly)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    ' The old path is marked closed and the new path opened, since the open
                    ' document now refers to the new file.
                    DB.setFileIsClosed(myInternalName)
                    DB.setFileIsOpened(revision_dialog.myPathAndName)
                Catch ex As Exception
                    ' Any failure in the revision steps goes up to OnCommand, which shows its
                    ' message.
                    Throw ex
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves the document under a new name. iswatched is true only when the document has a file and
    ''' is watched; plain And evaluates both parts. The database record for the new name is written
    ''' first, through a wrapper with nextFileName set. A watched document is saved to the new path
    ''' and then updated with updateForSave(True) and saved again. An unwatched document is updated
    ''' with updateForSave(False) before a single SaveAs. Afterwards come the optional in-work
    ''' status, a second database write and the open-file bookkeeping.
    ''' </summary>
    Private Sub onSaveAs(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim doc As FFDocument = New FFDocument(theDocument)
        Dim iswatched As Boolean = doc.isSaved And doc.isWatched
        ' Offered only for watched, writable, dirty documents. No keeps the pending changes in
        ' memory, and they still go into the new file.
        If iswatched AndAlso Not theDocument.ReadOnly AndAlso theDocument.Dirty Then
            Select Case MsgBox(String.Format(DB.trans.late(776, "Möchten Sie die Änderungen in {0} speichern?{1}Hinweis: Auch wenn Sie das momentane Dokument nicht speichern, werden alle Änderungen in die Kopie übernommen."), doc.getPathAndNameReal, Configuration.neueZeile), MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, DB.trans.late(769, "Änderungen speichern?"))
                Case MsgBoxResult.Yes
                    theDocument.Save()
                Case MsgBoxResult.Cancel
                    Return
            End Select
        End If
        Dim fileNameDialog As CopyFilenameForm = New CopyFilenameForm
        fileNameDialog.Text = DB.trans.late(761, "Speichern unter")
        fileNameDialog.Daten = doc
        If fileNameDialog.ShowDialog = DialogResult.OK Then

            Try
                ' This wrapper covers the same Solid Edge document, with nextFileName set to the
                ' chosen path. It is recorded before any file exists at that path, and a failure
                ' here is only shown.
                Dim neuerDok = New FFDocument(theDocument)
                neuerDok.nextFileName = fileNameDialog.myPathAndName
                DB.SaveDocToDB(neuerDok, False)
            Catch ex As Exception
                Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
            End Try

            Try
                Dim myInternalName As String = doc.getPathAndNameInternal
                If iswatched Then
                    theDocument.SaveAs(fileNameDialog.myPathAndName)
                    ' In the watched branch, the properties are updated after the document has
                    ' moved, so they are written by the following save and not into the old file.
                    doc.updateForSave(True)
                    Select Case theDocument.Type
                        Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                            Dim ds As SolidEdgeDraft.DraftDocument
                            ds = theDocument
                            For Each link As SolidEdgeDraft.ModelLink In ds.ModelLinks
                                Try
                                    IO.File.SetAttributes(link.FileName, IO.File.GetAttributes(link.FileName) And (Not IO.FileAttributes.ReadOnly))
                                Catch ex As Exception
                                End Try
                            Next
                            ds.Save()
                        Case Else
                            theDocument.Save()
                    End Select
                Else
                    ' In the unwatched branch, the properties are updated before SaveAs, so the
                    ' single save carries them.
                    doc.updateForSave(False)
                    theDocument.SaveAs(fileNameDialog.myPathAndName)
                End If
                If fileNameDialog.MarkAsInWork Then
                    ' A status change needs a further save to reach the file.
                    theDocument.Status = SolidEdgeFramework.DocumentStatus.igStatusInWork
                    theDocument.Save()
                End If
                Try
                    DB.SaveDocToDB(New FFDocument(theDocument), False)
                Catch ex As Exception
                    Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
                End Try
                ' The close notice for the old path is sent only in the watched branch. The new
                ' path is marked opened in both branches.
                If iswatched Then
                    DB.setFileIsClosed(myInternalName)
                End If
                DB.setFileIsOpened(fileNameDialog.myPathAndName)
            Catch ex As Exception
                ' Any failure from SaveAs onward is reported here with the target path appended,
                ' and the method then ends.
                Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank") + ":" + fileNameDialog.myPathAndName, ex)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Writes a copy of the document under a new name while the open document keeps its own
    ''' identity. Documents without a file return silently. Fifteen property values and the Solid
    ''' Edge status are saved from daten first. A second wrapper on the same document then gets
    ''' updateForSave(True), the current time as CreatedDate and a creator name, and the copy is
    ''' written and recorded in the database. Finally the saved values and the status are written
    ''' back through daten.
    ''' </summary>
    Private Sub onSaveCopyAs(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim daten As FFDocument = New FFDocument(theDocument)
        If Not daten.isSaved Then
            Return
        End If

        Dim fileNameDialog = New CopyFilenameForm()
        fileNameDialog.Text = DB.trans.late(760, "Kopie speichern unter...")
        fileNameDialog.Daten = daten
        If fileNameDialog.ShowDialog = DialogResult.OK Then
            ' Snapshot of the fields that are restored on the open document once the copy exists.
            Dim bezeichnung As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.Bezeichnung)
            Dim revbez As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.RevisionsBez)
            Dim zeichnungsnummer As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.Zeichnungsnummer)
            Dim revdatum As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.Datum)
            Dim dlmState As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.DLMState)
            Dim creator As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.CreatorID)
            Dim revtext1 As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.RevText1)
            Dim revtext2 As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.RevText2)
            Dim revtext3 As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.RevText3)
            Dim benennFeld As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.BenennFeld)
            Dim sachnummer As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.Sachnummer)
            Dim pruefDatum As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.PruefDatum)
            Dim pruefer As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.Pruefer)
            Dim createddate As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.CreatedDate)
            Dim creatorName As FFDocument.SEPropType = daten(FastFinderCommons.DLM.FieldIDs.CreatorName)
            Dim docStatus = daten.SEDocument.Status

            Dim firstRevisionErstellerUser As String
            Dim neuerDok = New FFDocument(theDocument)
            neuerDok.nextFileName = fileNameDialog.myPathAndName
            neuerDok.updateForSave(True)
            firstRevisionErstellerUser = DB.Config.AsString(Configuration.ConfigItem.CopySavedByUser)
            ' The creator name comes from the CopySavedByUser setting, and falls back to the DLM
            ' user name when that setting is empty.
            If firstRevisionErstellerUser.Length = 0 Then firstRevisionErstellerUser = DB.GlobalDLM.UserName
            neuerDok(FastFinderCommons.DLM.FieldIDs.CreatedDate) = New FFDocument.SEPropType(Now, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.CreatedDate))
            neuerDok(FastFinderCommons.DLM.FieldIDs.CreatorName) = New FFDocument.SEPropType(firstRevisionErstellerUser, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.CreatorName))
            Try

                ' A failed copy only shows a message. The database record for the copy is still
                ' written, and the original values are still restored.
                theDocument.SaveCopyAs(fileNameDialog.myPathAndName)
            Catch ex As Exception
                MsgBox(fileNameDialog.myPathAndName + ":" + Configuration.neueZeile + ex.Message, MsgBoxStyle.Critical, DB.trans.late(782, "Menü FFedge : Save or Copy!"))
            End Try
            Try
                DB.SaveDocToDB(neuerDok, False)
            Catch ex As Exception
                Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
            End Try
            ' Restores, field by field, the values saved before the copy, so the open document
            ' shows its earlier data again.
            daten(FastFinderCommons.DLM.FieldIDs.Bezeichnung) = bezeichnung
            daten(FastFinderCommons.DLM.FieldIDs.RevisionsBez) = revbez
            daten(FastFinderCommons.DLM.FieldIDs.Zeichnungsnummer) = zeichnungsnummer
            daten(FastFinderCommons.DLM.FieldIDs.Datum) = revdatum
            daten(FastFinderCommons.DLM.FieldIDs.DLMState) = dlmState
            daten(FastFinderCommons.DLM.FieldIDs.CreatorID) = creator
            daten(FastFinderCommons.DLM.FieldIDs.RevText1) = revtext1
            daten(FastFinderCommons.DLM.FieldIDs.RevText2) = revtext2
            daten(FastFinderCommons.DLM.FieldIDs.RevText3) = revtext3
            daten(FastFinderCommons.DLM.FieldIDs.BenennFeld) = benennFeld
            daten(FastFinderCommons.DLM.FieldIDs.Sachnummer) = sachnummer
            daten(FastFinderCommons.DLM.FieldIDs.PruefDatum) = pruefDatum
            daten(FastFinderCommons.DLM.FieldIDs.Pruefer) = pruefer
            daten(FastFinderCommons.DLM.FieldIDs.CreatedDate) = createddate
            daten(FastFinderCommons.DLM.FieldIDs.CreatorName) = creatorName
            daten.SEDocument.Status = docStatus
        End If
    End Sub
    ''' <summary>
    ''' Reserves a target file name in the database and copies it to the clipboard. With Nothing,
    ''' which both callers pass, the user first picks one of five Solid Edge extensions. The last
    ''' choice is kept in LastExtension and becomes the next default. With a document, the dialog
    ''' gets its data instead. The in-work option and the overwrite question are turned off, since
    ''' no file is written.
    ''' </summary>
    Private Sub OnReserveFileName(ByVal theDocument As SolidEdgeDocument)
        Dim fileNameDialog As CopyFilenameForm = New CopyFilenameForm()
        fileNameDialog.MarkAsInWorkIsVisible = False
        fileNameDialog.AskForOverwrite = False
        fileNameDialog.Text = DB.trans.late(1019, "Dateinamen reservieren")


        If theDocument Is Nothing Then
            Dim exList As List(Of String) = New List(Of String)
            exList.Add(".asm")
            exList.Add(".dft")
            exList.Add(".par")
            exList.Add(".psm")
            exList.Add(".pwd")
            LastExtension = Utils.Auswahl(DB.trans, DB.trans.late(61, "für") & " " & DB.trans.late(351, "Erweiterung"), False, exList, ComboBoxStyle.DropDownList, fileNameDialog.Text, LastExtension)
            fileNameDialog.Extension = LastExtension
        Else
            fileNameDialog.Daten = New FFDocument(theDocument)
        End If
        If fileNameDialog.ShowDialog() = DialogResult.OK Then
            Try
                DB.SaveReservationToDB(fileNameDialog.myPathAndName)
                ' The clipboard changes only after the reservation has been stored. If
                ' SaveReservationToDB throws, the clipboard is left as it was.
                Clipboard.Clear()
                Clipboard.SetDataObject(fileNameDialog.myPathAndName)
            Catch ex As Exception
                Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Hands a document to a reviewer or returns it to the editor. Only getStatus values 0, 1 and 2
    ''' act, the same values for which OnCommandUpdateUI enables the menu entry. The dialog must end
    ''' with OK and a non-empty user name. Both outcomes set DLMStatus to -1 and then open the mail
    ''' dialog with the document. Nothing here writes to the database.
    ''' </summary>
    Private Sub OnPruefung(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim daten = New FFDocument(theDocument)
        Select Case daten.getStatus
            Case 0, 1, 2 'in Konstruktion,in Pürfung 
                Dim prueferDialog = New PrueferForm()
                If (prueferDialog.ShowDialog() = DialogResult.OK And prueferDialog.UserName.Length > 0) Then
                    ' A fixed German text chosen in the dialog means "return to editor". It makes
                    ' the document available again and leaves the reviewer fields as they are.
                    If prueferDialog.UserName = "an Bearbeiter zurückgeben" Then
                        daten.DLMStatus = -1
                        daten.SEDocument.Status = DocumentStatus.igStatusAvailable
                    Else
                        daten.DLMStatus = -1
                        ' Every other name puts the document in review and records that name and
                        ' the current time as reviewer and review date.
                        daten.SEDocument.Status = DocumentStatus.igStatusInReview
                        daten(FastFinderCommons.DLM.FieldIDs.Pruefer) = New FFDocument.SEPropType(prueferDialog.UserName, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Pruefer))
                        daten(FastFinderCommons.DLM.FieldIDs.PruefDatum) = New FFDocument.SEPropType(Now, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.PruefDatum))
                    End If
                    Dim mailer = New E_Mail(daten, "")
                    mailer.ShowDialog()
                End If
            Case Else
                'nothing to do
        End Select
    End Sub
    ''' <summary>
    ''' Changes the release status through FreigabeForm and saves it to the database. A released
    ''' document, judged by the DLM, is refused when its file exists and is read-only. An empty
    ''' Bezeichnung triggers a question: Yes returns so the user can enter the metadata, No
    ''' continues. Nothing is saved when the dialog is cancelled or the status is unchanged.
    ''' </summary>
    Private Sub onFreigabe(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim myDocument As FFDocument = New FFDocument(theDocument)
        ' getStatusByDLM must be true before DLMStatus is compared with Released.
        If myDocument.getStatusByDLM AndAlso myDocument.DLMStatus >= DLM.Status.Released Then
            Dim mypathandname As String = myDocument.getPathAndNameInternal
            ' A non-zero result of the mask means the read-only flag is set. A missing file skips
            ' this check.
            If IO.File.Exists(mypathandname) AndAlso ((IO.File.GetAttributes(mypathandname) And IO.FileAttributes.ReadOnly) > 0) Then
                MsgBox(DB.trans.late(645, "Diese Funktion steht für schreibgeschützte Dateien nicht zur Verfügung."))
                Return
            End If
        End If
        If myDocument(FastFinderCommons.DLM.FieldIDs.Bezeichnung).asString.Length = 0 Then
            Dim frage As String = String.Format(DB.trans.late(655, "Für eine möglich spätere Revisionierung sollte ein {0} eingegeben sein!") & Configuration.neueZeile & DB.trans.late(707, "Wollen Sie den {0} jetzt eingeben?") & Configuration.neueZeile & DB.trans.late(722, "Dann starten Sie die Metadateneingabe nachdem Sie auf Ja geklickt haben!"), DB.Config.UserFriendlyName(FastFinderCommons.DLM.FieldIDs.Bezeichnung))
            If MsgBox(frage, MsgBoxStyle.YesNo, DB.trans.late(32, "Freigabe")) = MsgBoxResult.Yes Then
                Return
            End If
        End If
        Dim myDialog As FreigabeForm = New FreigabeForm()
        Dim status As Integer = myDocument.getStatus
        myDialog.Status = myDocument.getStatus
        If myDialog.ShowDialog() = DialogResult.OK Then
            If Not status = myDialog.Status Then
                Select Case myDialog.Status
                    ' Discarding resets DLMStatus to -1 and clears the reviewer and the review
                    ' date.
                    Case DocumentStatus.igStatusAvailable 'verworfen
                        myDocument.DLMStatus = -1
                        myDocument.SEDocument.Status = DocumentStatus.igStatusAvailable
                        myDocument(FastFinderCommons.DLM.FieldIDs.PruefDatum) = Nothing
                        myDocument(FastFinderCommons.DLM.FieldIDs.Pruefer) = Nothing
                    Case Else
                        ' For any other chosen status, the Solid Edge status is still set to
                        ' available, and the chosen value is stored only in DLMStatus, together
                        ' with the current date and the reviewer name.
                        myDocument.SEDocument.Status = DocumentStatus.igStatusAvailable
                        myDocument(FastFinderCommons.DLM.FieldIDs.PruefDatum) = New FFDocument.SEPropType(Now, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.PruefDatum))
                        ' The reviewer name follows the same rule as the creator in onSaveCopyAs:
                        ' the CopySavedByUser setting, or the DLM user name when that setting is
                        ' empty.
                        Dim PrueferName As String = DB.Config.AsString(Configuration.ConfigItem.CopySavedByUser)
                        If PrueferName.Length = 0 Then PrueferName = DB.GlobalDLM.UserName
                        myDocument(FastFinderCommons.DLM.FieldIDs.Pruefer) = New FFDocument.SEPropType(PrueferName, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Pruefer))
                        myDocument.DLMStatus = myDialog.Status
                End Select
                Try
                    ' The wait box is closed on both paths, and on failure it closes before the
                    ' error box appears.
                    Utils.WaitBox()
                    DB.SaveDocToDB(myDocument, False)
                    Utils.closeWaitBox()
                Catch ex As Exception
                    Utils.closeWaitBox()
                    Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
                End Try

            End If
        End If
    End Sub
    ''' <summary>
    ''' Lets the user swap the files an assembly or a draft refers to. For each referenced file, the
    ''' revisions are looked up by Bezeichnung and extension. When none are found, a single revision
    ''' describing the current file is used, so each link offers at least one choice. Assembly
    ''' families are refused, and document types other than assembly and draft throw, which
    ''' OnCommand reports. On OK, assembly occurrences are replaced, while draft links get a new
    ''' source and their views updated. OnCommand skips its garbage collection after this command.
    ''' </summary>
    Private Sub OnReplaceLink(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Dim myDocument As FFDocument = New FFDocument(theDocument)
        Dim replaceDialog As SelRevisionsForm = New SelRevisionsForm()
        Dim linkList As List(Of DB.Link) = New List(Of DB.Link)
        replaceDialog.InitialDirectory = myDocument.getPath
        Dim docType As Integer = theDocument.Type
        Select Case docType
            Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument
                ' Held as Object, so Occurrences and the occurrence members are reached by late
                ' binding.
                Dim myAsm As Object = theDocument
                If myDocument.hasMembers Then
                    MsgBox(DB.trans.late(736, "Kein Austausch bei Baugruppefamlilien automatisiert."), MsgBoxStyle.Information, DB.trans.late(737, "Schade :"))
                    Return
                End If
                Utils.WaitBox()
                ' The COM collections are walked from 1 to Count. Occurrences whose file does not
                ' exist are left out. The wait box closes also when a lookup throws.
                Try
                    ' Each kept occurrence opens its document through OccurrenceDocument to read
                    ' the properties.
                    For index As Integer = 1 To myAsm.Occurrences.Count
                        Dim occ As Object = myAsm.Occurrences.Item(index)
                        Dim occDocName As String
                        occDocName = occ.OccurrenceFileName
                        If IO.File.Exists(occDocName) Then
                            Dim tmpModel As SolidEdgeFramework.SolidEdgeDocument = occ.OccurrenceDocument
                            Dim tmpDoc = New FFDocument(tmpModel)
                            Dim rlist As List(Of DB.Revision) = DB.findRevisions(tmpDoc(FastFinderCommons.DLM.FieldIDs.Bezeichnung).asString, tmpDoc.GetExtension)
                            If rlist.Count = 0 Then
                                rlist = New List(Of DB.Revision)
                                rlist.Add(New DB.Revision(tmpDoc(FastFinderCommons.DLM.FieldIDs.Bezeichnung).asString, tmpDoc.RevBez, tmpDoc.getPathAndNameInternal, tmpDoc(FastFinderCommons.DLM.FieldIDs.Zeichnungsnummer).asString, tmpDoc(FastFinderCommons.DLM.FieldIDs.Benennung).asString))
                            End If
                            ' The occurrence object itself is stored in the Link, so the replace
                            ' step after the dialog can act on it.
                            linkList.Add(New DB.Link(tmpDoc.getPathAndNameInternal, tmpDoc(FastFinderCommons.DLM.FieldIDs.Bezeichnung).asString, rlist, occ))
                        End If
                    Next
                Finally
                    Utils.closeWaitBox()
                End Try
            Case DocumentTypeConstants.igDraftDocument
                ' A draft with unsaved changes must be saved before links can be replaced.
                ' Answering No ends the method with no change.
                If theDocument.Dirty Then
                    If MsgBox(DB.trans.late(770, "Zum Austausch eines Modells müssen Änderungen an der Zeichnung gespeichert werden. Änderungen jetzt speichern?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, DB.trans.late(769, "Änderungen speichern?")) = MsgBoxResult.No Then
                        Return
                    Else
                        Utils.WaitBox()
                        theDocument.Save()
                        Utils.closeWaitBox()
                    End If
                End If
                Dim myDraft As SolidEdgeDraft.DraftDocument = theDocument
                Dim linkCount As Integer = myDraft.ModelLinks.Count
                Utils.WaitBox()
                For index As Integer = 1 To myDraft.ModelLinks.Count
                    Dim mylink As SolidEdgeDraft.ModelLink
                    mylink = myDraft.ModelLinks.Item(index)
                    Dim myModeldocument As FFDocument = Nothing
                    Dim rList As List(Of DB.Revision)
                    ' If the linked model cannot be opened, myModeldocument stays Nothing and the
                    ' link is left out. If only the revision lookup throws, the list is empty and
                    ' gets the fallback revision below.
                    Try
                        Dim tmpModel As SolidEdgeFramework.SolidEdgeDocument = mylink.ModelDocument
                        myModeldocument = New FFDocument(tmpModel)
                        rList = DB.findRevisions(myModeldocument(FastFinderCommons.DLM.FieldIDs.Bezeichnung).asString, myModeldocument.GetExtension)
                    Catch ex As Exception
                        rList = New List(Of DB.Revision)
                    End Try
                    If Not myModeldocument Is Nothing Then
                        If rList.Count = 0 Then
                            rList.Add(New DB.Revision(myModeldocument(FastFinderCommons.DLM.FieldIDs.Bezeichnung).asString, myModeldocument.RevBez, myModeldocument.getPathAndNameInternal, myModeldocument(FastFinderCommons.DLM.FieldIDs.Zeichnungsnummer).asString, myModeldocument(FastFinderCommons.DLM.FieldIDs.Benennung).asString))
                        End If
                        ' The ModelLink is stored in the Link, so ChangeSource can be called on it
                        ' after the dialog.
                        linkList.Add(New DB.Link(myModeldocument.getPathAndNameInternal, myModeldocument(FastFinderCommons.DLM.FieldIDs.Bezeichnung).asString, rList, mylink))
                    End If
                Next

                Utils.closeWaitBox()

            Case Else
                Throw New NotImplementedException(String.Format(DB.trans.late(771, "AutoUpdate von Dokumenten des Typs {0} nicht implementiert."), theDocument.Type))

        End Select
        ' The list can be empty, for example an assembly whose occurrence files are all missing.
        ' The dialog is still shown.
        replaceDialog.Links = linkList
        If replaceDialog.ShowDialog = DialogResult.OK Then

            Select Case docType
                Case DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igSyncAssemblyDocument
                    For Each myLink As DB.Link In replaceDialog.SelectedLinks
                        ' The object stored when the list was built is cast back according to the
                        ' document type: an Occurrence for assemblies, a ModelLink for drafts.
                        Dim myOcc As Occurrence = myLink.Occurrence
                        ' Replace receives the path chosen in the dialog, with False as the second
                        ' argument.
                        myOcc.Replace(myLink.SelectedLink, False)
                    Next
                Case DocumentTypeConstants.igDraftDocument
                    For Each myLink As DB.Link In replaceDialog.SelectedLinks
                        Dim myLinkAble As SolidEdgeDraft.ModelLink = myLink.Occurrence
                        myLinkAble.ChangeSource(myLink.SelectedLink)
                        myLinkAble.UpdateViews()
                    Next
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Writes the current document's record to the database. The wait box closes after both success
    ''' and a shown error.
    ''' </summary>
    Private Sub OnInDB(ByVal theDocument As SolidEdgeFramework.SolidEdgeDocument)
        Utils.WaitBox()
        Try
            DB.SaveDocToDB(New FFDocument(theDocument), False)
        Catch ex As Exception
            Utils.ExceptionBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank"), ex)
        End Try
        Utils.closeWaitBox()

    End Sub
    ''' <summary>
    ''' The configured path is started as it is. Start failures are ignored without a message.
    ''' </summary>
    Private Sub OnFFViewer()
        Dim viewerProcess As New Process
        ' With shell execute, the configured path is opened through the Windows shell rather than
        ' as a direct process image.
        viewerProcess.StartInfo.UseShellExecute = True
        viewerProcess.StartInfo.RedirectStandardOutput = False
        viewerProcess.StartInfo.FileName = DB.Config.AsString(Configuration.ConfigItem.FFViewerPath)
        Try
            viewerProcess.Start()
            ' The main window exists only once the viewer waits for input.
            viewerProcess.WaitForInputIdle(5000)
            SetForegroundWindow(viewerProcess.MainWindowHandle)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Turns debug logging on or off. On creates FFEdgeLog.txt in the local user application data
    ''' folder, overwriting any earlier log. It then adds a trace listener on that file with auto
    ''' flush, so each entry reaches the disk at once. Off clears every trace listener, not only the
    ''' one added here, and closes the file. FehlersuchModusChanged tells OnCommandUpdateUI to
    ''' refresh the menu text once.
    ''' </summary>
    Private Sub OnDebug()
        FehlersuchModusEingeschaltet = Not FehlersuchModusEingeschaltet
        FehlersuchModusChanged = True
        If FehlersuchModusEingeschaltet Then
            Configuration.FFEdgeLogFile = IO.File.Create(System.Windows.Forms.Application.LocalUserAppDataPath & "\FFEdgeLog.txt")
            Trace.Listeners.Add(New TextWriterTraceListener(Configuration.FFEdgeLogFile))
            Trace.AutoFlush = True
        Else
            Trace.Listeners.Clear()
            Configuration.FFEdgeLogFile.Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds the common about text: product name, fixed version, commons version and the
    ''' description of the configured user group. Every line, including the last, ends with
    ''' Configuration.neueZeile, so callers can append more lines directly.
    ''' </summary>
    Private Function OnUeber() As String
        Dim gr As Configuration.UserGroup = DB.Config.AsInteger(Configuration.ConfigItem.UserGroup)
        Dim gruppenName As String = Configuration.UserGroupDescription(gr)

        Return "FFedge" _
                    & Configuration.neueZeile & DB.trans.late(752, "Version") & ": 5.500.34.96" _
                    & Configuration.neueZeile & DB.trans.late(753, "CommonsVersion") & ": " & Configuration.FFCVersion() _
                    & Configuration.neueZeile & DB.trans.late(754, "Benutzergruppe") & ": " & gruppenName _
                    & Configuration.neueZeile
    End Function
End Class
