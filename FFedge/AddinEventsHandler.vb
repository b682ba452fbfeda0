' COM event sink through which Solid Edge delivers the FFedge add-in's menu events. The
' constructor subscribes to the add-in's connection point by a fixed event interface GUID and
' keeps the cookie, and Dispose uses it to unsubscribe. OnCommand routes each command to the
' handlers of the partial class. OnCommandUpdateUI decides for each command whether it is active
' and which text it shows, from data availability, user group, document status and document type.
' The debug-mode fields are shared between OnDebug and OnCommandUpdateUI.
Imports System.Runtime.InteropServices
Imports FastFinderCommons
Imports Configuration = FastFinderCommons.Configuration
Imports SolidEdgeAssembly
Imports SolidEdgeFramework
Imports SolidEdgePart


Partial Public Class AddinEventsHandler
    Implements ISEAddInEvents, IDisposable
    ''' <summary>
    ''' Kept after Advise, so Dispose can call Unadvise on the same connection point with the same
    ''' cookie.
    ''' </summary>
    Private connectionPoint As ComTypes.IConnectionPoint
    Private Intcookie As Integer
    ''' <summary>
    ''' Toggled by OnDebug. FehlersuchModusChanged stays true until OnCommandUpdateUI has written
    ''' the matching menu text.
    ''' </summary>
    Private FehlersuchModusEingeschaltet As Boolean = False
    Private FehlersuchModusChanged As Boolean = False
    ''' <summary>
    ''' Start value of the extension choice in OnReserveFileName, replaced by each choice the user
    ''' makes.
    ''' </summary>
    Private LastExtension As String = ".par"  'default und wenn etwas neues aus der liste gewählt muß hier auch der zuletzt gewällte Wert stehen.
    ''' <summary>
    ''' Used by OnFFViewer to bring the viewer's main window to the front.
    ''' </summary>
    Friend Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Integer
    Friend Sub New(ByVal AddInInstance As SolidEdgeFramework.AddIn)
        ' With On Error Resume Next, any failure, such as a failed cast or a missing connection
        ' point, leaves connectionPoint as Nothing. In that case no events arrive and the
        ' constructor does not throw.
        On Error Resume Next
        Dim eventGuid As Guid
        Dim connectionPointContainer As ComTypes.IConnectionPointContainer
        connectionPointContainer = CType(AddInInstance, ComTypes.IConnectionPointContainer)

        ' Setup a connection point callbacks from Solid Edge
        eventGuid = New Guid("0F539244-4816-11D2-B5AC-080036E8B802")
        connectionPointContainer.FindConnectionPoint(eventGuid, connectionPoint)
        If Not connectionPoint Is Nothing Then
            connectionPoint.Advise(Me, Intcookie)
        End If

        Return
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        On Error Resume Next
        ' Terminate the connection to Solid Edge
        If Not connectionPoint Is Nothing Then
            connectionPoint.Unadvise(Intcookie)
        End If

        Return
    End Sub
    Public Sub OnCommand(ByVal CommandID As Integer) Implements SolidEdgeFramework.ISEAddInEvents.OnCommand
        Try
            ' "Application" is the environment in which commands go to the no-document handler.
            ' Every other environment reads ActiveDocument.
            If DB.seApp.ActiveEnvironment.Equals("Application") Then
                OnCommandWithoutDocument(CommandID)
            Else
                OnCommandWithDocument(CommandID)
            End If
        Catch ex As Exception
            ' Any exception from a handler ends here as a critical message box, so it never goes
            ' back to Solid Edge.
            MsgBox(ex.Message, MsgBoxStyle.Critical, DB.trans.late(759, "Menü FFedge"))
        Finally
            ' Runs garbage collection and waits for finalizers after every command except link
            ' replacement, so the wrappers a handler created are finalized before control returns.
            If CommandID <> FFEdgeCommand.LinkAustauschen Then
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Help requests are accepted and ignored.
    ''' </summary>
    Public Sub OnCommandHelp(ByVal hFrameWnd As Integer, ByVal HelpCommandID As Integer, ByVal CommandID As Integer) Implements SolidEdgeFramework.ISEAddInEvents.OnCommandHelp
    End Sub
    ''' <summary>
    ''' ret starts from DB.isDataAvailable(False), and most cases only narrow it further with
    ''' AndAlso. The command's bit 1 ends up set exactly when ret is true. Menu texts are set for
    ''' the debug toggle, review and link replacement.
    ''' </summary>
    Public Sub OnCommandUpdateUI(ByVal CommandID As Integer, ByRef CommandFlags As Integer, ByRef MenuItemText As String, ByRef BitmapID As Integer) Implements SolidEdgeFramework.ISEAddInEvents.OnCommandUpdateUI
        Dim ret As Boolean = DB.isDataAvailable(False)
        Dim gr As Configuration.UserGroup = DB.Config.AsInteger(Configuration.ConfigItem.UserGroup)
        If CommandID = FFEdgeCommand.Fehlersuchmodus Then
            ' The debug menu text is rewritten only once after each toggle. Later calls leave
            ' MenuItemText untouched.
            If FehlersuchModusChanged Then
                FehlersuchModusChanged = False
                If FehlersuchModusEingeschaltet Then
                    Debug.WriteLine(Now & ": ist ein")
                    MenuItemText = DB.trans.late(1016, "Fehlersuchmodus") & " " & DB.trans.late(1018, "ausschalten")
                Else
                    Debug.WriteLine(Now & ": ist aus")
                    MenuItemText = DB.trans.late(1016, "Fehlersuchmodus") & " " & DB.trans.late(1017, "einschalten")
                End If
                CommandFlags = CommandFlags Or 4
            End If
        End If

        If DB.seApp.ActiveEnvironment.Equals("Application") Then
            Select Case CommandID
                ' Reservation needs the Anwender group or higher. The viewer, debug and about
                ' commands keep only the data-availability result, and all other commands are
                ' switched off here.
                Case Is = FFEdgeCommand.DateinamenReservieren 'reserve File name  9
                    ret = ret AndAlso gr >= Configuration.UserGroup.Anwender
                Case FFEdgeCommand.FFViewer, FFEdgeCommand.Fehlersuchmodus, FFEdgeCommand.Ueber
                    'FF-Viewer, Fehlersuchmodus, Über
                Case Else
                    ret = False
            End Select
        Else
            ' Get a handle to the active document and find out which type.
            Dim aDoc As SolidEdgeDocument = DB.seApp.ActiveDocument
            ' A new FFDocument is built on every call, for whatever command is being updated.
            Dim aDocument As New FFDocument(aDoc)
            Dim status As DocumentStatus
            Try
                ' If Status cannot be read, the user is told the document is broken and Solid Edge
                ' is asked to quit.
                status = aDoc.Status
            Catch ex As Exception
                status = DocumentStatus.igStatusAvailable
                MsgBox(DB.trans.late(1014, "Dieses Dokument hat einen nicht behebbaren Fehler und sollte gelöscht werden!"), MsgBoxStyle.Information)
                DB.seApp.Quit()
            End Try

            Select Case CommandID
                Case FFEdgeCommand.Metadaten  'Metadaten
                    ret = ret AndAlso gr >= Configuration.UserGroup.Anwender
                Case FFEdgeCommand.Schriftkopf, FFEdgeCommand.Massstab  'Schriftkopf, Maßstab
                    ' Title block and scale are active only for drafts and the Anwender group or
                    ' higher. A failing Type read switches them off.
                    Try
                        Dim typ As Integer = aDoc.Type
                        ret = ret AndAlso typ = DocumentTypeConstants.igDraftDocument
                    Catch ex As Exception
                        ret = False
                    End Try
                    ret = ret AndAlso gr >= Configuration.UserGroup.Anwender
                Case FFEdgeCommand.Kategorisierung  'Kategorisieren
                    ' The same permission rules as in the about box: Benutzerverwalter always,
                    ' Prüfer by PrueferRights.MayKat, and Anwender by MayKatAll or as creator with
                    ' MayKat.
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
                    Try
                        Dim typ As Integer = aDoc.Type
                        ' Unknown documents (type 5) are excluded. If reading Type fails, ret is left
                        ' unchanged.
                        ret = ret AndAlso typ <> DocumentTypeConstants.igUnknownDocument
                    Catch ex As Exception
                    End Try
                Case FFEdgeCommand.SpeichernUnter, FFEdgeCommand.KopieSpeichernUnter, FFEdgeCommand.DateinamenReservieren  'Speichern unter, Kopie speichern unter, Dateinamen reservieren
                    ret = ret AndAlso gr >= Configuration.UserGroup.Anwender
                Case FFEdgeCommand.Revision 'Revision
                    ' A revision needs a non-empty Bezeichnung. When askifNotWatched is set,
                    ' getStatus must also be Released (3) or higher.
                    ret = ret AndAlso gr >= Configuration.UserGroup.Anwender AndAlso aDocument(DLM.FieldIDs.Bezeichnung).asString.Length > 0
                    If ret Then

                        If DB.Config.AsBoolean(Configuration.ConfigItem.askifNotWatched) Then
                            ret = aDocument.getStatus >= DLM.Status.Released
                        End If
                    End If

                Case FFEdgeCommand.Pruefung 'Pruefung
                    ' getStatus 2 shows the text for continuing or ending the review and needs a
                    ' group above Anwender. Values 0 and 1 show the hand-over text and need
                    ' Anwender or higher. Any other value shows the hand-over text but switches
                    ' the command off.
                    Select Case aDocument.getStatus
                        Case 2
                            MenuItemText = DB.trans.late(762, "Zur weiteren Prüfung geben oder Prüfung beenden")
                            ret = ret AndAlso gr > Configuration.UserGroup.Anwender
                        Case 0, 1
                            MenuItemText = DB.trans.late(763, "Zur Prüfung geben an...")
                            ret = ret AndAlso gr >= Configuration.UserGroup.Anwender
                        Case Else
                            MenuItemText = DB.trans.late(763, "Zur Prüfung geben an...")
                            ret = False
                    End Select
                    CommandFlags = CommandFlags Or 4

                Case FFEdgeCommand.Freigabe 'Freigabe
                    ' Release needs a Solid Edge status no higher than InReview and a group above
                    ' Anwender.
                    ret = ret AndAlso status <= DocumentStatus.igStatusInReview
                    ret = ret AndAlso gr > Configuration.UserGroup.Anwender
                Case FFEdgeCommand.LinkAustauschen 'Verlinkung ersetzen
                    ret = ret AndAlso gr >= Configuration.UserGroup.Anwender
                    ' Any status at or above InReview switches link replacement off, whatever the
                    ' group.
                    If status >= DocumentStatus.igStatusInReview Then
                        ret = False
                    End If
                    Try
                        Dim typ As Integer = aDoc.Type
                        ' Synchronous assemblies (type 10) are handled like assemblies, as in
                        ' OnReplaceLink. Other types get the generic text and are switched off. If
                        ' Type throws, neither text nor ret changes here.
                        Select Case typ
                            Case SolidEdgeFramework.DocumentTypeConstants.igAssemblyDocument, SolidEdgeFramework.DocumentTypeConstants.igSyncAssemblyDocument
                                MenuItemText = DB.trans.late(764, "Verwendete Teile austauschen...")
                                CommandFlags = CommandFlags Or 4
                            Case SolidEdgeFramework.DocumentTypeConstants.igDraftDocument
                                MenuItemText = DB.trans.late(765, "Verwendete Modelle austauschen...")
                                CommandFlags = CommandFlags Or 4
                            Case Else
                                MenuItemText = DB.trans.late(766, "Verwendete Teile/Modelle austauschen...")
                                CommandFlags = CommandFlags Or 4
                                ret = False
                        End Select
                    Catch ex As Exception

                    End Try

            End Select
        End If

        ' Bit 1 of CommandFlags is set when ret is true and cleared otherwise. All other bits,
        ' including those set above, are kept.
        If ret Then
            CommandFlags = CommandFlags Or 1
        Else
            CommandFlags = CommandFlags And Not 1
        End If

        Return
    End Sub
End Class
