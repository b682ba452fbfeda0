' Connects a Solid Edge add-in to the host application and keeps document metadata in step with a
' database. OnConnection checks the licence and the commons library version, stores the
' application in the shared DB state and subscribes to application and file-UI events.
' OnConnectToEnvironment then registers the command list and adds the buttons for each
' environment. On save, workflow, release and creation fields are stamped, mandatory fields are
' prompted for, and the document path is marked in DirtyFlagCache; on close, marked documents are
' written to the database and unmarked. Opening and closing top-level documents is recorded as
' file use, a custom dialog picks name and template for in-place parts, and shared functions write
' and remove the registry keys that make Solid Edge load the class.
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports FastFinderCommons

''' <summary>
''' RegisterFunction builds the registry key from this Guid through t.GUID, so changing the Guid
''' changes the CLSID key Solid Edge looks up.
''' </summary>
<ProgId("FFedge.Addin"), Guid("CC2D7FD3-B5D1-4C1B-9845-6D4296B695FD")> _
Public Class Addin
    Implements SolidEdgeFramework.ISolidEdgeAddIn


    ''' <summary>
    ''' Created from the add-in instance at the end of OnConnection and disposed first in
    ''' OnDisconnection.
    ''' </summary>
    Dim addinEventsHandler As AddinEventsHandler

    ''' <summary>
    ''' Assigning this WithEvents field at the end of OnConnection attaches the Handles methods
    ''' below; no application event reaches them before that.
    ''' </summary>
    Private WithEvents applicationEvents As SolidEdgeFramework.ISEApplicationEvents_Event

    ''' <summary>
    ''' Same pattern as applicationEvents; once assigned, it routes in-place part creation to
    ''' OnCreateInPlacePartUI.
    ''' </summary>
    Private WithEvents FileUIEvents As SolidEdgeFramework.DISEFileUIEvents_Event

    ''' <summary>
    ''' Loads a library by path and returns its handle as Integer; used only to load the icon
    ''' library whose handle goes to SetAddInInfo.
    ''' </summary>
    Public Declare Function api_LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer

    ''' <summary>
    ''' Set in OnConnection and used by OnConnectToEnvironment for SetAddInInfo and
    ''' AddCommandBarButton, so OnConnection must run first.
    ''' </summary>
    Dim objaddin As SolidEdgeFramework.AddIn

    ''' <summary>
    ''' Holds the file name chosen in OnCreateInPlacePartUI; AfterDocumentOpen compares each opened
    ''' document with it, saves a match to the database once and resets it to "".
    ''' </summary>
    Dim OnCreateInPlacePartFilename As String = ""


#Region " Component Factory Registration "

    ''' <summary>
    ''' Runs when Solid Edge loads the add-in. The steps run in order inside one Try, so any
    ''' exception shows a message and skips everything after it, including the event subscriptions
    ''' at the end.
    ''' </summary>
    Private Sub OnConnection(ByVal Application As Object, _
                             ByVal ConnectMode As SolidEdgeFramework.SeConnectMode, _
                             ByVal AddInInstance As SolidEdgeFramework.AddIn) _
        Implements SolidEdgeFramework.ISolidEdgeAddIn.OnConnection

        Dim licenceResult As String
        Dim licenceFolder As String
        Dim commonsDllPath As String
        Dim addinFolder As String
        Dim myDocument As SolidEdgeFramework.SolidEdgeDocument

        Try
            ' Provide the GUI version to Microsoft Solid Edge.
            AddInInstance.GuiVersion = CInt(Split("5.500.34.96", ".")(1))

            AddInInstance.Description = vbLf & DB.ProductName
            objaddin = AddInInstance

            ' DB.seApp is the shared application reference that every handler and IsMainDocument
            ' use; OnDisconnection releases it.
            DB.seApp = DirectCast(Application, SolidEdgeFramework.Application)
            ' Only the part before the first dot is kept, so a version "20.00.1234" gives 20.
            ' Later code uses it to choose the button layout (above 20) and the part template
            ' (below 21).
            DB.SEVersion = CInt(Split(DB.seApp.Version, ".")(0))

            If DB.isDataAvailable(False) Then
            End If

            ' Verify Lizenzierung:
            licenceFolder = DB.Config.AsString(Configuration.ConfigItem.ProgramData)
            ' An empty ProgramData setting falls back to the folder of this assembly for the
            ' licence files.
            If licenceFolder.Length = 0 Then
                licenceFolder = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            End If
            DB.Lizenz = New FastFinderCommons.Licence(licenceFolder)
            ' An empty result shows nothing, a result starting with "-" shows the no-licence
            ' message, and any other text is shown as the end of validity. In none of these cases
            ' does loading stop.
            licenceResult = DB.Lizenz.VerifyLicence(DB.SEVersion)
            If licenceResult.Length > 0 Then
                If licenceResult.StartsWith("-") Then
                    MsgBox(DB.trans.late(19, "Sie haben keine gültige FastFinder Lizenz für diese Version von Solid Edge.") _
                           & vbLf & licenceResult, MsgBoxStyle.OkOnly, DB.trans.late(20, "Keine Lizenz"))
                Else
                    MsgBox(DB.trans.late(63, "Ende der Gültigkeit am ") & vbLf & licenceResult, _
                           MsgBoxStyle.OkOnly, DB.trans.late(60, "Lizenz"))
                End If
            End If

            ' Verify correctversion of dll
            commonsDllPath = String.Concat(System.IO.Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory), _
                                            "\FastFinderCommons.dll")
            ' Or evaluates both sides. GetDirectoryName on a base directory ending in a backslash,
            ' such as "C:\App\", returns "C:\App", so the library is expected directly in the base
            ' directory.
            If System.IO.File.Exists(commonsDllPath) = False Or "5.500.34.96" <> Configuration.FFCVersion Then
                MsgBox(String.Concat(DB.trans.late(724, "Die Datei FastFinderCommons.DLL existiert nicht oder hat eine falsche Version."), Configuration.neueZeile, _
                                    DB.trans.late(725, "Beenden Sie Solid Edge. Es wird dann ein Update durchgefürt."), Configuration.neueZeile, _
                                    DB.trans.late(726, "Starten Sie anschliessend Solid Edge erneut."), Configuration.neueZeile, _
                                    DB.trans.late(727, "Falls das Problem weiterhin besteht, deaktivieren Sie das Fastfinder ADD-In"), Configuration.neueZeile, _
                                    DB.trans.late(728, "und setzen sich mit dem Support in Verbindung.")), _
                       MsgBoxStyle.Exclamation, DB.trans.late(729, "FFCommons Fehler"))

                ' The updater is started from the add-in folder with that folder as its argument;
                ' a failure to start it is ignored.
                addinFolder = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
                Try
                    Process.Start(String.Concat(addinFolder, "\myupdate.exe"), addinFolder)
                Catch ex As Exception
                End Try

                ' Closes the active document without saving. If there is no active document, the
                ' cast gives Nothing, Close throws, and the outer Catch skips the event
                ' subscriptions.
                myDocument = DirectCast(DB.seApp.ActiveDocument, SolidEdgeFramework.SolidEdgeDocument)
                myDocument.Close(False)
            End If

            ' The subscriptions come last, so they also run after a failed version check as long
            ' as nothing threw.
            addinEventsHandler = New AddinEventsHandler(AddInInstance)
            applicationEvents = DirectCast(DB.seApp.ApplicationEvents, SolidEdgeFramework.ISEApplicationEvents_Event)
            FileUIEvents = DirectCast(DB.seApp.FileUIEvents, SolidEdgeFramework.DISEFileUIEvents_Event)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, DB.trans.late(730, "Keine Verbindung zu Solid Edge"))
        End Try
    End Sub

    ''' <summary>
    ''' Called for each environment Solid Edge opens. Builds four parallel arrays indexed by command
    ''' ID, registers the commands through SetAddInInfo on every call, and adds buttons only when
    ''' bFirstTime is set.
    ''' </summary>
    Public Sub OnConnectToEnvironment(ByVal EnvCatID As String, _
        ByVal pEnvironmentDispatch As Object, _
        ByVal bFirstTime As Boolean) _
        Implements SolidEdgeFramework.ISolidEdgeAddIn.OnConnectToEnvironment

        Try
            ' Add a command bar button to the SolidEdge Part environment.
            Dim conDescription As Char = CChar(vbLf)
            ' In the layout for versions up to 20, a backslash before a button text starts a new
            ' group in the flat list.
            Dim conDirectory As Char = ChrW(92)  '  "\"

            ' maxButtonIndex is the field count of FFEdgeCommand minus 2. The texts below fill
            ' indices 0 to 15, so with 17 fields maxButtonIndex is 15 and 16 commands are
            ' registered. A smaller maxButtonIndex makes those assignments throw, and a larger
            ' one leaves entries as Nothing.
            Dim maxButtonIndex As Integer = GetType(FFEdgeCommand).GetFields.Length - 2

            ' Each array has maxButtonIndex + 1 entries, one per command ID.
            Dim buttonText(maxButtonIndex) As String
            Dim description(maxButtonIndex) As String
            Dim buttonClassification(maxButtonIndex) As String
            Dim tooltip(maxButtonIndex) As String

            ' The array index becomes the command ID registered below, so moving an entry to
            ' another index changes which ID carries this text.
            buttonText(0) = DB.trans.late(684, "Metadaten bearbeiten")
            description(0) = DB.trans.late(685, "Metadaten bearbeiten!")
            tooltip(0) = DB.trans.late(686, "Metadaten bearbeiten.")
            buttonClassification(0) = DB.trans.late(217, "Eigenschaften")

            buttonText(1) = DB.trans.late(687, "Excel Import / Export")
            description(1) = DB.trans.late(688, "Excel Import / Export!")
            tooltip(1) = DB.trans.late(689, "Import / Export.")
            buttonClassification(1) = DB.trans.late(217, "Eigenschaften")

            buttonText(2) = DB.trans.late(690, "Kategorisierung")
            description(2) = DB.trans.late(691, "Kategorisierung des Solid Edge-Dokuments!")
            tooltip(2) = DB.trans.late(692, "Kategorisierung des Solid Edge-Dokuments.")
            buttonClassification(2) = DB.trans.late(217, "Eigenschaften")

            buttonText(3) = DB.trans.late(693, "Schriftkopf ausfüllen")
            description(3) = DB.trans.late(694, "Schriftkopf ausfüllen!")
            tooltip(3) = DB.trans.late(695, "Schriftkopf ausfüllen.")
            buttonClassification(3) = DB.trans.late(696, "Schriftfeld")

            buttonText(4) = DB.trans.late(712, "Maßstab")
            description(4) = DB.trans.late(713, "Maßstab setzen!")
            tooltip(4) = DB.trans.late(714, "Maßstab setzen.")
            buttonClassification(4) = DB.trans.late(696, "Schriftfeld")

            buttonText(5) = DB.trans.late(761, "Speichern unter...")
            description(5) = DB.trans.late(705, "Speichern unter mit Dateinamen-Assistent!")
            tooltip(5) = DB.trans.late(706, "Speichert die Datei unter einem neuen Namen und hilft beim Finden eines eindeutigen Dateinamens.")
            buttonClassification(5) = DB.trans.late(704, "Speichern")

            buttonText(6) = DB.trans.late(701, "Revisionierung")
            description(6) = DB.trans.late(702, "Revisionierung!")
            tooltip(6) = DB.trans.late(703, "Revision erstellen.")
            buttonClassification(6) = DB.trans.late(704, "Speichern")

            ' This button text is a literal rather than a translated text.
            buttonText(7) = "<Link austauschen ... Zur Laufzeit>"
            description(7) = DB.trans.late(717, "Verwendete Teile oder Modelle durch neue Revisionen ersetzen.")
            tooltip(7) = DB.trans.late(718, "Verwendete Teile oder Modelle austauschen...")
            buttonClassification(7) = DB.trans.late(704, "Speichern")

            buttonText(8) = DB.trans.late(760, "Kopie speichern unter...")
            description(8) = DB.trans.late(705, "Speichern unter mit Dateinamen-Assistent!")
            tooltip(8) = DB.trans.late(706, "Speichert die Datei unter einem neuen Namen und hilft beim Finden eines eindeutigen Dateinamens.")
            buttonClassification(8) = DB.trans.late(704, "Speichern")

            buttonText(9) = DB.trans.late(1019, "Dateinamen reservieren")
            description(9) = DB.trans.late(1020, "Dateinamen reservieren mit Dateinamen-Assistent!")
            tooltip(9) = DB.trans.late(1020, "Dateinamen reservieren mit Dateinamen-Assistent!")
            buttonClassification(9) = DB.trans.late(704, "Speichern")

            ' Index 11 is filled before index 10; only the index matters, not the order of
            ' assignment.
            buttonText(11) = DB.trans.late(697, "FastFinder-Freigabe")
            description(11) = DB.trans.late(698, "Reversible Freigabe des Solid Edge-Dokuments mit FastFinder!")
            tooltip(11) = DB.trans.late(699, "Reversible Freigabe des Solid Edge-Dokuments mit FastFinder.")
            buttonClassification(11) = DB.trans.late(700, "Workflow")

            buttonText(10) = "<Prüfung ... zur Laufzeit>"
            description(10) = DB.trans.late(715, "Zur Prüfung geben oder Prüfung beenden!")
            tooltip(10) = DB.trans.late(716, "Gibt ein Dokument zur Prüfung oder gibt es zurück an den Bearbeiter.")
            buttonClassification(10) = DB.trans.late(700, "Workflow")

            buttonText(12) = DB.trans.late(708, "in DB eintragen")
            description(12) = DB.trans.late(709, "in DB eintragen!")
            tooltip(12) = DB.trans.late(710, "in DB eintragen.")
            buttonClassification(12) = DB.trans.late(711, "Sonstiges")

            buttonText(13) = DB.trans.late(65, "FFViewer")
            description(13) = DB.trans.late(65, "FFViewer") & "!"
            tooltip(13) = DB.trans.late(65, "FFViewer") & "."
            buttonClassification(13) = DB.trans.late(711, "Sonstiges")

            buttonText(14) = DB.trans.late(1016, "Fehlersuchmodus") & " " & DB.trans.late(1017, "einschalten")
            description(14) = DB.trans.late(1016, "Fehlersuchmodus") & "!"
            tooltip(14) = DB.trans.late(1016, "Fehlersuchmodus") & "."
            buttonClassification(14) = DB.trans.late(711, "Sonstiges")

            buttonText(15) = DB.trans.late(719, "über")
            description(15) = DB.trans.late(720, "Version!")
            tooltip(15) = DB.trans.late(721, "Versionsinfo.")
            buttonClassification(15) = DB.trans.late(711, "Sonstiges")


            ' commandStrings and IDs are filled in the same order, so position n in one belongs to
            ' position n in the other.
            Dim commandStrings As New ArrayList
            Dim IDs As New ArrayList
            Dim commandString As String

            ' if 2007 then create dropdown-menü
            If DB.SEVersion > 20 Then
                ' Von 0 bis maxButtonIndex
                For i = 0 To maxButtonIndex
                    ' Create the list of button commands.
                    commandString = DB.ProductName & _
                        i.ToString & conDescription & _
                        buttonText(i) & conDescription & _
                        description(i) & conDescription & _
                        tooltip(i)

                    ' For index 3 the string is ProductName followed by "3", then a line feed and
                    ' "Schriftkopf ausfüllen", then the description and the tooltip, each after a
                    ' line feed.
                    commandStrings.Add(commandString)

                    IDs.Add(i)
                    ' The classification now starts with a line feed, so the bar name built at the
                    ' button loop becomes ProductName, a line feed and the group text. Buttons
                    ' with the same group text get the same bar name. This loop must run before
                    ' that one.
                    buttonClassification(i) = conDescription & buttonClassification(i)
                Next
            Else
                ' For versions up to 20, one flat list is built. A backslash goes before the text
                ' whenever the group differs from the previous index: index 3 ("Schriftfeld" after
                ' "Eigenschaften") gets one, index 4 does not, and index 0 never does.
                For i = 0 To maxButtonIndex
                    If i = 0 Then
                        ' Create the list of button commands.
                        commandString = DB.ProductName & _
                            i.ToString & conDescription & _
                            buttonText(i) & conDescription & _
                            description(i) & conDescription & _
                            tooltip(i)

                        commandStrings.Add(commandString)

                        IDs.Add(i)
                    Else
                        ' The comparison is on translated texts, and entries of one group use the
                        ' same translation key, so they compare equal.
                        If buttonClassification(i).Equals(buttonClassification(i - 1)) Then
                            ' Create the list of button commands.
                            commandString = DB.ProductName & _
                                i.ToString & conDescription & _
                                buttonText(i) & conDescription & _
                                description(i) & conDescription & _
                                tooltip(i)

                            commandStrings.Add(commandString)

                            IDs.Add(i)
                        Else
                            ' Create the list of button commands.
                            commandString = DB.ProductName & _
                                i.ToString & conDescription & _
                                conDirectory & _
                                buttonText(i) & conDescription & _
                                description(i) & conDescription & _
                                tooltip(i)
                            commandStrings.Add(commandString)

                            IDs.Add(i)
                        End If
                    End If
                Next
            End If

            ' Converts the lists to typed String and Integer arrays before they are passed to
            ' SetAddInInfo.
            Dim items As Array = commandStrings.ToArray(GetType(String))
            Dim id As Array = IDs.ToArray(GetType(Integer))

            ' Get the Assembly and check for FFedgeIcons.dll
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim iconfn As String = asm.Location
            ' The icon library is expected beside this assembly under the name FFEdgeIcons.dll.
            iconfn = Path.GetDirectoryName(iconfn) + "\FFEdgeIcons.dll"
            ' Stays 0 when the file is absent, and 0 is passed on as the icon library handle.
            Dim dllHandle As Integer = 0
            If File.Exists(iconfn) Then
                dllHandle = api_LoadLibrary(iconfn)
            End If

            ' Call SetAddInInfo to pass information about the add-in back to Solid Edge.  
            Dim setaddininfomodifiers As New System.Reflection.ParameterModifier(10)
            ' The arguments are passed in this order: icon library handle (0 when there is
            ' none), environment, name, resource numbers, command count (maxButtonIndex + 1),
            ' command strings and command IDs.
            Dim SetAddInInfoargs() As Object = New Object() {dllHandle, EnvCatID, "FastFinder", 101, 102, 101, 102, maxButtonIndex + 1, items, id}
            ' Ten modifiers match the ten arguments; index 9 marks the tenth argument, the ID
            ' array, as passed by reference in the late-bound call.
            setaddininfomodifiers(9) = True
            Dim parammods(0) As System.Reflection.ParameterModifier
            parammods(0) = setaddininfomodifiers
            ' SetAddInInfo is called late-bound through reflection so that the parameter modifiers
            ' can be applied.
            objaddin.GetType.InvokeMember("SetAddInInfo", System.Reflection.BindingFlags.InvokeMethod, Nothing, objaddin, SetAddInInfoargs, parammods, Nothing, Nothing)


            ' Create the command bar buttons.
            If bFirstTime Then
                ' Newer versions get one button per command on a bar named after its group, with
                ' the caption below the icon; older versions put every command on a single bar
                ' named ProductName.
                If DB.SEVersion > 20 Then
                    For i = 0 To maxButtonIndex
                        Dim commandBarButton As SolidEdgeFramework.CommandBarButton
                        ' IDs.Item(i) equals i, because IDs was filled with 0 to
                        ' maxButtonIndex in order.
                        commandBarButton = objaddin.AddCommandBarButton(EnvCatID, DB.ProductName & buttonClassification(i), CInt(IDs.Item(i)))
                        commandBarButton.Style = SolidEdgeFramework.SeButtonStyle.seButtonIconAndCaptionBelow
                    Next
                Else
                    For i = 0 To maxButtonIndex
                        objaddin.AddCommandBarButton(EnvCatID, DB.ProductName, CInt(IDs.Item(i)))
                    Next
                End If
            End If

            ' Check for license data in ini-file
            If DB.FirstOnConnectToEnvironment Then
                ' The flag is cleared before the call, so isDataAvailable(True) runs only once
                ' while the flag stays False, even though several environments connect.
                DB.FirstOnConnectToEnvironment = False
                DB.isDataAvailable(True)
            End If

        Catch ex As Exception
            ' ex.ToString includes the stack trace, unlike the other handlers, which show only the
            ' message.
            MsgBox(ex.ToString, MsgBoxStyle.Critical, DB.trans.late(723, "Keine Verbindung zur Anwendungsumgebung"))
        End Try

    End Sub

    ''' <summary>
    ''' Disposes the event handler, saves the configuration with the global DLM and fully releases
    ''' the application wrapper. An exception shows a message and returns before the forced
    ''' collection.
    ''' </summary>
    Private Sub OnDisconnection(ByVal DisconnectMode As SolidEdgeFramework.SeDisconnectMode) _
        Implements SolidEdgeFramework.ISolidEdgeAddIn.OnDisconnection

        ' Perform cleanup when Microsoft Solid EdgeDocument unloads your component.

        Try
            ' Dispose of the commandbar event handler(s).
            addinEventsHandler.Dispose()
            ' Configuration changes made during the session are saved here.
            DB.Config.Save(DB.GlobalDLM)

            If Not DB.seApp Is Nothing Then
                ' ReleaseComObject returns the remaining reference count, so the loop ends only
                ' when the wrapper holds no more references. After that, DB.seApp cannot be used
                ' and is set to Nothing.
                While Marshal.ReleaseComObject(DB.seApp) > 0
                End While
                DB.seApp = Nothing
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, DB.trans.late(731, "Fehler beim Schliessen der Anwendung"))
            Return
        End Try

        ' The forced collection and wait for finalizers let other wrappers that are no longer
        ' referenced release their COM objects.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

#End Region

#Region " COM Registration "

    'http://msdn2.microsoft.com/en-us/library/ms228829(vs.80).aspx

    'This file contains a class that defines a Solid Edge Add-in.

    <ComRegisterFunction()> _
     Public Overloads Shared Sub RegisterFunction(ByVal t As Type)

        'This function will be called when the class is registered for COM interopability.
        ' The code below makes the registry entries for the Solid Edge Add-in.

        Try

            ' Creates the entries for a Solid Edge Addin Component
            Dim key As Microsoft.Win32.RegistryKey
            Dim keyName As String

            ' Creates the key named after the class Guid, or opens it if it already exists, under
            ' HKEY_CLASSES_ROOT\CLSID.
            key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\{" & t.GUID.ToString & "}")

            ' Debug

            keyName = key.ToString


            ' All values and subkeys are written only when the key was obtained.
            If key IsNot Nothing Then
                'This makes the addin auto-connectable;
                ' every time you open Solid Edge this
                ' addin will be loaded.
                key.SetValue("AutoConnect", 1)

                ' Stores the display name in the value named 409; the Summary subkey below gets
                ' its description the same way.
                key.SetValue("409", "FastFinder")

                ' Creates the Implemented Categories key;
                ' this is the tag that designates this as
                ' a Solid Edge addin.
                key.CreateSubKey("Implemented Categories\{26B1D2D1-2B03-11d2-B589-080036E8B802}")

                ' These are entrys into the registry telling
                ' Solid Edge in which environments you will be
                ' expecting the commands to appear when the addin
                ' is in the auto load mode.

                'Part Environment
                key.CreateSubKey("Environment Categories\{26618394-09D6-11d1-BA07-080036230602}")
                ' Draft Environment
                key.CreateSubKey("Environment Categories\{26618395-09D6-11D1-BA07-080036230602}")
                ' Assembly Environment
                key.CreateSubKey("Environment Categories\{08244193-B78D-11D2-9216-00C04F79BE98}")
                ' Sheet Metal Environment
                key.CreateSubKey("Environment Categories\{26618396-09D6-11D1-BA07-080036230602}")

                'Weldment Environment
                key.CreateSubKey("Environment Categories\{26618398-09D6-11D1-BA07-080036230602}")

                'Harness/Wire Routing Environment
                key.CreateSubKey("Environment Categories\{7313526A-276F-11D4-B64E-00C04F79B2BF}")

                'Cable Bundle Environment
                key.CreateSubKey("Environment Categories\{2C3C2A72-3A4A-471D-98B5-E3A8CFA4A2BF}")

                'Tube And Pipe Environment
                key.CreateSubKey("Environment Categories\{D9B0BB85-3A6C-4086-A0BB-88A1AAD57A58}")

                'Pipe Routing Environment
                key.CreateSubKey("Environment Categories\{9CBF2809-FF80-4DBC-98F2-B82DABF3530F}")

                Dim fileinfokey As Microsoft.Win32.RegistryKey
                ' The trailing backslash in "Summary\" still yields the Summary subkey, which
                ' holds the add-in description.
                fileinfokey = key.CreateSubKey("Summary\")
                fileinfokey.SetValue("409", "Verwaltung von Solid Edge Dokumenten")
                fileinfokey.Close()

                ' Close the registry entry.
                key.Close()
            End If

        Catch ex As Exception
            ' The exception is shown and not rethrown, so the registering tool does not see the
            ' failure.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Eintrag der Registrierung")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the whole CLSID key with all its subkeys, including the categories and the summary
    ''' written by RegisterFunction. If the key does not exist, DeleteSubKeyTree throws and the
    ''' message box shows it.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Overloads Shared Sub UnregisterFunction(ByVal t As Type)

        ' This function will be called when the class is unregistered and can be used to
        ' reverse any changes that were made during the RegisterFunction call.

        Try

            'Yank our function code GUIDed entry out of the registry.
            'nb: HKEY_CLASS_ROOT\CLSID\{...guid...}
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("CLSID\{" & t.GUID.ToString & "}")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Löschen der Registrierung")
        End Try

    End Sub

#End Region

#Region "Solid Edge Events"

    ''' <summary>
    ''' When the automatic projection option is on and the new active document is a draft, it brings
    ''' the out-of-date views on the active sheet up to date. It then releases the document wrapper
    ''' and forces a collection, whatever DoManualGC holds.
    ''' </summary>
    Private Sub applicationEvents_AfterActiveDocumentChange(ByVal theDocument As Object) Handles applicationEvents.AfterActiveDocumentChange

        Dim myDocument As SolidEdgeFramework.SolidEdgeDocument
        Dim draft As SolidEdgeDraft.DraftDocument
        Dim view As SolidEdgeDraft.DrawingView

        If Not theDocument Is Nothing Then

            myDocument = CType(theDocument, SolidEdgeFramework.SolidEdgeDocument)
            If myDocument.Type = SolidEdgeFramework.DocumentTypeConstants.igDraftDocument And DB.Config.AsBoolean(Configuration.ConfigItem.zeichneProjectionenAutomatisch) Then
                draft = CType(theDocument, SolidEdgeDraft.DraftDocument)
                ' Only the views of the active sheet are checked, not those on other sheets.
                For Each view In draft.ActiveSheet.DrawingViews
                    If Not view.IsUpToDate Then
                        view.Update()
                    End If
                Next
            End If


            ' myDocument and draft refer to the same wrapper as theDocument, so neither may be
            ' used after this release.
            Marshal.ReleaseComObject(theDocument)
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If

    End Sub

    ''' <summary>
    ''' Records the file as opened for top-level documents and saves a newly created in-place part
    ''' to the database.
    ''' </summary>
    Private Sub applicationEvents_AfterDocumentOpen(ByVal theDocument As Object) Handles applicationEvents.AfterDocumentOpen

        ' The wrapper is built before the check because the in-place comparison below needs it for
        ' every document.
        Dim myDocument As FFDocument = New FFDocument(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument))

        ' Only documents found in the application's Documents collection are recorded as opened;
        ' others skip the usage entry.
        If IsMainDocument(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument)) Then
            Try
                DB.setFileIsOpened(myDocument.getPathAndNameInternal)
            Catch ex As Exception
                MsgBox(DB.trans.late(732, "Fehler bei Eintrag Verwendung in InitOnOpen von ") & Configuration.neueZeile & myDocument.getPathAndNameInternal, MsgBoxStyle.Critical, DB.trans.late(733, "Verwendung"))
            End Try
        End If

        ' Compares the real path with the name chosen in OnCreateInPlacePartUI. The pending name
        ' is cleared after the attempt, whether or not the save worked.
        If OnCreateInPlacePartFilename = myDocument.getPathAndNameReal Then
            Try
                DB.SaveDocToDB(myDocument, False)
            Catch ex As Exception
                MsgBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank") & Configuration.neueZeile & ex.Message, MsgBoxStyle.Critical, DB.trans.late(735, "Speichern in Datenbank"))
            End Try
            OnCreateInPlacePartFilename = ""
        End If

    End Sub

    ''' <summary>
    ''' Maps a document's internal path to True once BeforeDocumentSave has finished its steps.
    ''' BeforeDocumentClose reads and removes the entry. A missing key yields Nothing, and
    ''' CBool(Nothing) is False, so documents that were never saved are skipped.
    ''' </summary>
    Private DirtyFlagCache As New Hashtable

    ''' <summary>
    ''' Records the close for top-level documents. For documents saved in this session, it sets the
    ''' file read-only where the status requires it, writes the document to the database and drops
    ''' the cache entry. Every failure is swallowed except the two shown in message boxes.
    ''' </summary>
    Private Sub applicationEvents_BeforeDocumentClose(ByVal theDocument As Object) Handles applicationEvents.BeforeDocumentClose

        Dim myDocument As FFDocument
        Dim filename As String

        Try
            myDocument = New FFDocument(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument))
            If IsMainDocument(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument)) Then
                Try
                    DB.setFileIsClosed(myDocument.getPathAndNameInternal)
                Catch ex As Exception
                    MsgBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank") & Configuration.neueZeile & myDocument.getPathAndNameInternal & Configuration.neueZeile & ex.Message, MsgBoxStyle.Critical, DB.trans.late(733, "Verwendung"))
                End Try
            End If

            If CBool(DirtyFlagCache(myDocument.getPathAndNameInternal)) Then
                Try
                    ' When the status is managed by the DLM and lies beyond Released in the status
                    ' order, the file gets the read-only attribute before the database save.
                    ' Errors here are ignored.
                    If myDocument.getStatusByDLM Then
                        If myDocument.getStatus > FastFinderCommons.DLM.Status.Released Then
                            filename = myDocument.getPathAndNameReal
                            ' The read-only flag is added only when it is absent, and Or keeps the
                            ' other attributes.
                            If (File.GetAttributes(filename) And FileAttributes.ReadOnly) = 0 Then
                                File.SetAttributes(filename, File.GetAttributes(filename) Or FileAttributes.ReadOnly)
                            End If
                        Else
                        End If
                    End If
                Catch
                End Try

                Try
                    DB.SaveDocToDB(myDocument, False)
                Catch ex As Exception
                    MsgBox(DB.trans.late(734, "Fehler beim Speichern in Datenbank") & Configuration.neueZeile & ex.Message, MsgBoxStyle.Critical, DB.trans.late(735, "Speichern in Datenbank"))
                End Try
                ' The entry is removed even when the database save failed, so a later close does
                ' not try again.
                DirtyFlagCache.Remove(myDocument.getPathAndNameInternal)
            End If
        Catch
        End Try


        ' DoManualGC is a shared field set to True and not changed in this class.
        If Addin.DoManualGC Then
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If


    End Sub

    ''' <summary>
    ''' Fills the metadata before Solid Edge writes the file, in this order: workflow fields,
    ''' release fields, creation fields, weight, scale, mandatory-field dialogs, then the mark in
    ''' DirtyFlagCache. An exception anywhere skips the mark, so the close handler will not save the
    ''' document to the database.
    ''' </summary>
    Private Sub applicationEvents_BeforeDocumentSave(ByVal theDocument As Object) Handles applicationEvents.BeforeDocumentSave

        Dim myDocument As FFDocument
        Dim benutzer As String
        Dim myResult As DialogResult
        Dim myWin As MetadatenForm
        Dim FeldName As String
        Dim DT As DataTable
        Dim myWin2 As MetadatenForm

        Try
            myDocument = New FFDocument(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument))

            If myDocument.getStatus = FastFinderCommons.DLM.Status.Checking _
                OrElse myDocument.getStatus = FastFinderCommons.DLM.Status.inWork Then
                ' In Checking or inWork, the last-changed field always gets the DLM user name, not
                ' the configured BenutzerName.
                myDocument.Item(FastFinderCommons.DLM.FieldIDs.Letzte_Aenderung_von) = New FFDocument.SEPropType(DB.GlobalDLM.UserName _
                            , DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Letzte_Aenderung_von))
            End If

            If myDocument.getStatus = FastFinderCommons.DLM.Status.Checking Then
                ' The checker and the check date are stamped only on the first save in Checking.
                ' Once the status leaves Checking, the next save clears both.
                If Not myDocument.Item(FastFinderCommons.DLM.FieldIDs.Checker).isSet Then

                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Checker) = New FFDocument.SEPropType( _
                        DB.GlobalDLM.UserName, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Checker))

                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Gepr_ft_am) = _
                        New FFDocument.SEPropType(Now, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Gepr_ft_am))

                End If
            Else
                If myDocument.Item(FastFinderCommons.DLM.FieldIDs.Checker).isSet Then
                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Checker) = Nothing
                End If
                If myDocument.Item(FastFinderCommons.DLM.FieldIDs.Gepr_ft_am).isSet Then
                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Gepr_ft_am) = Nothing
                End If
            End If

            ' A non-empty configured user name overrides the DLM user for the releaser and creator
            ' fields below.
            benutzer = DB.Config.AsString(Configuration.ConfigItem.BenutzerName)
            If benutzer.Length = 0 Then
                benutzer = DB.GlobalDLM.UserName
            End If


            ' At Released or above, the date and releaser are stamped only while the releaser is
            ' unset. Below Released, both are cleared, so a document taken back and released again
            ' gets a new stamp.
            If myDocument.getStatus >= FastFinderCommons.DLM.Status.Released Then

                If Not myDocument.Item(FastFinderCommons.DLM.FieldIDs.Freigebender).isSet Then

                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Freigabedatum) = New FFDocument.SEPropType(Now _
                        , DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Freigabedatum))

                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Freigebender) = New FFDocument.SEPropType( _
                                    benutzer _
                                    , DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Freigebender))

                End If
            Else
                If myDocument.Item(FastFinderCommons.DLM.FieldIDs.Freigebender).isSet Then
                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Freigebender) = Nothing
                End If
                If myDocument.Item(FastFinderCommons.DLM.FieldIDs.Freigabedatum).isSet Then
                    myDocument.Item(FastFinderCommons.DLM.FieldIDs.Freigabedatum) = Nothing
                End If

            End If

            ' The creator and creation date are written once and never cleared, whatever the
            ' status.
            If Not myDocument.Item(FastFinderCommons.DLM.FieldIDs.Eingestellt_von).isSet Then
                myDocument.Item(FastFinderCommons.DLM.FieldIDs.Eingestellt_von) = New FFDocument.SEPropType(benutzer, _
                     DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Eingestellt_von))
            End If

            If Not myDocument.Item(FastFinderCommons.DLM.FieldIDs.Datum_Eingestellt).isSet Then
                myDocument.Item(FastFinderCommons.DLM.FieldIDs.Datum_Eingestellt) = _
                    New FFDocument.SEPropType(Now, DB.Config.DocColumn(FastFinderCommons.DLM.FieldIDs.Datum_Eingestellt))
            End If

            ' The weight is recomputed on every save; the scale only for drafts.
            myDocument.setGewicht()

            If myDocument.SEDocument.Type = SolidEdgeFramework.DocumentTypeConstants.igDraftDocument Then
                myDocument.setMassstab()
            End If


            ' Starts as OK; any dialog result other than OK ends this loop and every later prompt
            ' loop, including the configured mandatory-field loop.
            myResult = DialogResult.OK

            If DB.Lizenz.Kind = Licence.eKind.Professional Then
                ' The form is shown again until Material is set or the user closes it with a
                ' result other than OK; a cancel here also skips the Titel loop.
                Do Until myDocument.Item(FastFinderCommons.DLM.FieldIDs.Material).isSet Or myResult <> DialogResult.OK
                    myWin = New MetadatenForm(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument))
                    myWin.Text = String.Concat(DB.trans.late(738, "Pflichtfeldeingabe ("), myDocument.SEDocument.Name, "): ", DB.Config.UserFriendlyName(FastFinderCommons.DLM.FieldIDs.Material))
                    myResult = myWin.ShowDialog

                Loop

                Do Until myDocument.Item(FastFinderCommons.DLM.FieldIDs.Titel).isSet Or myResult <> DialogResult.OK
                    myWin2 = New MetadatenForm(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument))
                    myWin2.Text = String.Concat(DB.trans.late(738, "Pflichtfeldeingabe ("), myDocument.SEDocument.Name, "): ", DB.Config.UserFriendlyName(FastFinderCommons.DLM.FieldIDs.Titel))
                    myResult = myWin2.ShowDialog
                Loop
            End If


            If DB.isDataAvailable(False) Then

                If DB.Config.AsBoolean(Configuration.ConfigItem.PflichtfelderCheckbeimSpeichern) Then
                    FeldName = ""
                    Try
                        ' The table for the document type is tried first and the generic
                        ' "Pflichtfeld" table is used when it is empty. If both are empty,
                        ' PflichtfeldMissing finds no rows and returns False.
                        DT = DB.fuellenEigenschaftsTabelle("Pflichtfeld" & DB.getExtensionFromDocumentTypeConstants(myDocument.SEDocument.Type))
                        If DT.Rows.Count = 0 Then
                            DT = DB.fuellenEigenschaftsTabelle("Pflichtfeld")
                            If DT.Rows.Count = 0 Then
                                ' no entries in table
                            End If
                        End If
                        ' PflichtfeldMissing writes the name of the first missing field into
                        ' FeldName by reference, and that name becomes the dialog title.
                        Do While PflichtfeldMissing(myDocument, DT, FeldName) And myResult = DialogResult.OK
                            myWin = New MetadatenForm(CType(theDocument, SolidEdgeFramework.SolidEdgeDocument))
                            myWin.Text = String.Concat(DB.trans.late(738, "Pflichtfeldeingabe ("), myDocument.SEDocument.Name, "): ", FeldName)
                            myResult = myWin.ShowDialog
                        Loop
                    Catch ex As Exception
                        MsgBox(String.Concat(ex.Message, DB.trans.late(739, " Fehler Pflichtfelder.")))
                    End Try
                End If

            End If

            ' Reached only when every earlier step succeeded; the close handler depends on this
            ' mark.
            DirtyFlagCache(myDocument.getPathAndNameInternal) = True
        Catch ex As Exception
            MsgBox(String.Concat(DB.trans.late(740, "Fehler beim Speichern des Dokuments"), Configuration.neueZeile, _
                                 ex.Message), MsgBoxStyle.Critical, DB.trans.late(741, "Speichern des Dokuments"))
        End Try

        If Addin.DoManualGC Then
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' Marks all files as closed in the database; On Error Resume Next skips any failing statement
    ''' so quitting is not interrupted.
    ''' </summary>
    Private Sub applicationEvents_BeforeQuit() Handles applicationEvents.BeforeQuit

        On Error Resume Next

        DB.setAllFilesAreClosed()

        If Addin.DoManualGC Then
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If


    End Sub

#End Region


    ''' <summary>
    ''' Walks the 1-based Documents collection and compares references with Is, so only the same COM
    ''' object counts, not a document with an equal name.
    ''' </summary>
    Private Function IsMainDocument(ByVal Document As SolidEdgeFramework.SolidEdgeDocument) As Boolean

        Dim i As Integer

        For i = 1 To DB.seApp.Documents.Count
            If DB.seApp.Documents.Item(i) Is Document Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' Returns True as soon as one active row of Table has no value in the document, with the
    ''' field's display name in Feldname. Read-only documents and paths outside the watched list
    ''' always return False.
    ''' </summary>
    Private Function PflichtfeldMissing(ByVal Doc As FFDocument, ByVal Table As DataTable, ByRef Feldname As String) As Boolean

        If Doc.SEDocument.ReadOnly Then Return False

        ' A non-empty result means the document's real path matches the configured watch list.
        If DB.getWatchedPathAndName(Doc.getPathAndNameReal, DB.Config.AsString(Configuration.ConfigItem.PathAndNamesToWatch)).Length > 0 Then

            Dim FieldValue As Object
            Dim bezeichnung As String
            Dim FieldID As String
            Dim docValue As FFDocument.SEPropType

            For Each row As DataRow In Table.Rows

                ' The non-empty placeholder lets rows whose Ja_Nein flag is off pass the emptiness
                ' check below.
                FieldValue = "egal"

                If CBool(row("Ja_Nein")) Then

                    Try
                        ' A missing or null ID_Nr makes CStr throw, and the row is then handled as
                        ' a standard field rather than a custom property.
                        FieldID = CStr(row("ID_Nr"))
                    Catch ex As Exception
                        FieldID = ""
                    End Try

                    bezeichnung = CStr(row("Bezeichnung"))
                    ' Feldname is set before the lookup, so it still names the row when an unknown
                    ' field returns True below.
                    Feldname = bezeichnung

                    If FieldID.ToLower.Equals("custom") Then
                        FieldValue = Doc.getCustomProperty(bezeichnung)
                        Feldname = String.Concat(bezeichnung, DB.trans.late(742, " (Benutzerdefiniert)"))
                    Else
                        docValue = Doc.Item(DB.Config.DocColumn(bezeichnung).DBFieldID)
                        ' A description that maps to no field counts as missing, so the row cannot
                        ' pass.
                        If docValue.FieldID = FastFinderCommons.DLM.FieldIDs.none Then
                            Debug.WriteLine(String.Concat(CStr(Now), ": fehlerhafte Definition Pflichtfelder ", Feldname))
                            Return True
                        End If
                        Feldname = DB.Config.UserFriendlyName(docValue.FieldID)
                        FieldValue = docValue.asString
                    End If
                End If
                ' Whitespace-only values count as missing, because of Trim.
                If FieldValue.ToString.Trim.Length = 0 Then Return True
            Next

        End If
        Return False

    End Function

    ''' <summary>
    ''' Hex literals with the high bit set are negative Integer values, so they fit this Integer
    ''' enum. ThrowExceptionForHR turns E_NOTIMPL into a COM exception that reaches Solid Edge as
    ''' the failing result of the event.
    ''' </summary>
    Enum HRESULT As Integer
        S_OK = 0
        S_FALSE = 1
        E_NOTIMPL = &H80004001
        E_INVALIDARG = &H80070057
        E_NOINTERFACE = &H80004002
        E_FAIL = &H80004005
        E_UNEXPECTED = &H8000FFFF
    End Enum


    Private Shared DoManualGC As Boolean = True

    ''' <summary>
    ''' Picks a part template, shows the creation dialog and returns the chosen file name and
    ''' template through the ByRef arguments. A cancel or any exception raises E_NOTIMPL. When no
    ''' data is available, no dialog appears, Filename stays Nothing and the computed Template is
    ''' returned normally.
    ''' </summary>
    Private Sub OnCreateInPlacePartUI(ByRef Filename As String, ByRef AppendToTitle As String, ByRef Template As String) Handles FileUIEvents.OnCreateInPlacePartUI

        ' Create the Part
        Filename = Nothing
        ' Both outputs are reset first, so a stale value from Solid Edge is never handed back.
        AppendToTitle = Nothing

        Try

            AppendToTitle = ""

            Dim userPathValue As Object ' Object - since passed in via refernec, late-binding is used - UserPath is retrieved as Object, and (because Option Strict is turned on and Object Late Binding is used) is explicity cast as String
            userPathValue = Nothing
            ' The user path comes back through the by-reference Object argument and stays Nothing
            ' when none is set.
            DB.seApp.GetGlobalParameter(SolidEdgeFramework.ApplicationGlobalConstants.seApplicationGlobalUserPath, userPathValue)
            Dim UserPath As String
            UserPath = ""
            If Not userPathValue Is Nothing Then
                UserPath = userPathValue.ToString
            End If

            ' We need to call a method that returns a path and filename of
            ' an existing  SolidEdge part(template).
            ' The Template does not have to be a part file as it
            ' could be an English, German, or French template

            If DB.seApp.ActiveDocumentType = SolidEdgeFramework.DocumentTypeConstants.igSyncPartDocument Then
                ' For synchronous parts, the configured template is used; if it is empty, "din
                ' part.par" is taken from the user path or, when that is empty, from the template
                ' path.
                Template = DB.Config.AsString(Configuration.ConfigItem.STBlechTemplate)
                If Template.Length = 0 Then
                    If UserPath.Length = 0 Then
                        Template = DB.seApp.Documents.TemplatePath & "\din part.par"
                    Else
                        Template = UserPath & "\din part.par"
                    End If
                End If
            Else
                Template = DB.Config.AsString(Configuration.ConfigItem.TeileTemplate)
                If Template.Length = 0 Then
                    ' For other parts without a configured template, version 20 or lower picks
                    ' "normal.par" and 21 or higher picks "din part.par".
                    If DB.SEVersion < 21 Then
                        If UserPath.Length = 0 Then
                            Template = DB.seApp.Documents.TemplatePath & "\normal.par"
                        Else
                            Template = UserPath & "\normal.par"
                        End If
                    Else
                        If UserPath.Length = 0 Then
                            Template = DB.seApp.Documents.TemplatePath & "\din part.par"
                        Else
                            Template = UserPath & "\din part.par"
                        End If
                    End If
                End If
            End If

            ' If the chosen file does not exist, Template becomes a wildcard in the same base
            ' folder, such as "C:\T\*.*".
            If Not File.Exists(Template) Then
                If UserPath.Length = 0 Then
                    Template = DB.seApp.Documents.TemplatePath & "\*.*"
                Else
                    Template = UserPath & "\*.*"
                End If
            End If


            If DB.isDataAvailable(False) Then
                Dim inPlaceDialog As CreateInPlacePartForm
                inPlaceDialog = New CreateInPlacePartForm

                ' The active document, where the part is created in place, is passed to the dialog
                ' as the original.
                inPlaceDialog.Original = New FFDocument(CType(DB.seApp.ActiveDocument, SolidEdgeFramework.SolidEdgeDocument))

                ' Collapses doubled backslashes, so "C:\T\\din part.par" becomes "C:\T\din
                ' part.par"; the leading "\\" of a share path ("\\srv\vorlagen\teil.par") stays.
                inPlaceDialog.Template = If(Template.StartsWith("\\"), "\", "") & Template.Replace("\\", "\")

                If inPlaceDialog.ShowDialog = DialogResult.OK Then
                    Try
                        ' The name is also kept in OnCreateInPlacePartFilename, so
                        ' AfterDocumentOpen saves the new part to the database when Solid Edge
                        ' opens it.
                        Filename = inPlaceDialog.myPathAndName
                        OnCreateInPlacePartFilename = Filename
                        Template = inPlaceDialog.Template
                    Catch ex As Exception
                        Marshal.ThrowExceptionForHR(HRESULT.E_NOTIMPL)
                    End Try
                Else
                    ' The E_NOTIMPL raised on cancel is caught by the outer Catch, which raises
                    ' E_NOTIMPL again, so Solid Edge receives the same result.
                    Marshal.ThrowExceptionForHR(HRESULT.E_NOTIMPL)
                End If
            End If

        Catch ex As Exception
            Marshal.ThrowExceptionForHR(HRESULT.E_NOTIMPL)
        End Try
    End Sub

End Class
