' Stand-in for the Solid Edge host program (not a CAD program). It makes stand-in documents, loads the
' add-in FFedge.dll (class with ProgId "FFedge.Addin"), connects it as Solid Edge does, runs its commands
' and raises the document events through the add-in's handlers.
'
'   SolidEdgeHost new FILE [--kind N] [--status N] [--mass KG] [--user-mass KG] [--link PATH[*COUNT]]...
'                 [--view SCALE]... [--member NAME]... [--var NAME=VALUE]... [--prop "SET|NAME=VALUE"]...
'                 (NAME "#14" = property id 14; the kind follows the extension .par .psm .pwd .asm .dft)
'   SolidEdgeHost run [--addin FFedge.dll] [--version 110.00.00.00] [FILE...] [ACTION...]
'     ACTION: --list | --command ID | --open FILE | --activate FILE | --new EXT | --save | --saveas FILE
'             | --savecopyas FILE | --close | --inplace | --quit
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports SolidEdgeFramework
Imports SolidEdgeStandIn

''' <summary>
''' Works as a command-line host with two modes chosen in Main: "new" builds one document, writes
''' the options into its XML root and property sets and saves it, while "run" connects an add-in and
''' replays actions against it; Main returns 2 on bad usage and 1 when an exception reaches it. Run
''' first opens a scratch part so that a document is active at connect, creates the add-in by
''' reflection, and connects it at startup and to the Part environment. It then opens the listed
''' files and performs each action in order. After every step EnsureEnvironment uses the shared
''' Connected set, so each environment in EnvIds gets OnConnectToEnvironment only once. Commands
''' reach the add-in through the sink it advised on AddInObj, and a command runs only when
''' OnCommandUpdateUI sets bit 1 of its flags.
''' </summary>
Public Module Host
    Private ReadOnly EnvIds As New Dictionary(Of String, String) From {
        {"Part", "{26618394-09D6-11d1-BA07-080036230602}"}, {"Detail", "{26618395-09D6-11D1-BA07-080036230602}"},
        {"Assembly", "{08244193-B78D-11D2-9216-00C04F79BE98}"}, {"SheetMetal", "{26618396-09D6-11D1-BA07-080036230602}"},
        {"DMWeldment", "{26618398-09D6-11D1-BA07-080036230602}"}}
    Private ReadOnly Connected As New HashSet(Of String)
    Private App As SolidEdgeFramework.Application
    Private AddInObj As AddIn
    Private Plugin As ISolidEdgeAddIn

    <STAThread>
    Public Function Main(args As String()) As Integer
        Try
            If args.Length >= 2 AndAlso args(0) = "new" Then
                MakeDocument(args)
            ElseIf args.Length >= 1 AndAlso args(0) = "run" Then
                Run(args.Skip(1).ToList())
            Else
                Console.Error.WriteLine("usage: SolidEdgeHost new FILE [options] | SolidEdgeHost run [--addin DLL] [FILE...] [ACTION...]")
                Return 2
            End If
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("SolidEdgeHost: " & ex.ToString())
            Return 1
        End Try
    End Function

    Private Function KindOf(ext As String) As DocumentTypeConstants
        Select Case ext.ToLower()
            Case ".dft" : Return DocumentTypeConstants.igDraftDocument
            Case ".asm" : Return DocumentTypeConstants.igAssemblyDocument
            Case ".psm" : Return DocumentTypeConstants.igSheetMetalDocument
            Case ".pwd" : Return DocumentTypeConstants.igWeldmentDocument
            Case Else : Return DocumentTypeConstants.igPartDocument
        End Select
    End Function

    ''' <summary>Integer, number (invariant "."), true/false, else text.</summary>
    Private Function Typed(s As String) As Object
        Dim i As Integer, d As Double, b As Boolean
        If Integer.TryParse(s, i) Then Return i
        If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
        If Boolean.TryParse(s, b) Then Return b
        Return s
    End Function

    Private Sub MakeDocument(args As String())
        Dim file = args(1)
        Dim doc As New Doc(New SolidEdgeFramework.Application(), Nothing, KindOf(Path.GetExtension(file)))
        Dim root = doc.X.Root
        For i = 2 To args.Length - 2 Step 2
            Dim v = args(i + 1)
            Select Case args(i)
                Case "--kind", "--status", "--mass", "--user-mass"
                    root.SetAttributeValue(If(args(i) = "--user-mass", "userMass", args(i).Substring(2)), v)
                Case "--link"
                    Dim p = v.Split("*"c)
                    root.Add(New XElement("Link", New XAttribute("path", p(0)), New XAttribute("count", If(p.Length > 1, p(1), "1"))))
                Case "--view" : root.Add(New XElement("View", New XAttribute("scale", v)))
                Case "--member" : root.Add(New XElement("Member", New XAttribute("name", v)))
                Case "--var"
                    root.Add(New XElement("Variable", New XAttribute("name", v.Split("="c)(0)), New XAttribute("value", v.Split("="c)(1))))
                Case "--prop"
                    Dim setName = v.Substring(0, v.IndexOf("|"c)), rest = v.Substring(v.IndexOf("|"c) + 1)
                    Dim name = rest.Substring(0, rest.IndexOf("="c)), value = Typed(rest.Substring(rest.IndexOf("="c) + 1))
                    Dim props = doc.Properties.Item(setName)
                    If name.StartsWith("#") Then props.PropertyByID(CInt(name.Substring(1))).Value = value Else props.Add(name, value)
                Case Else : Throw New ArgumentException("unknown option " & args(i))
            End Select
        Next
        doc.SaveAs(file)
        Console.WriteLine("made " & doc.FullName & " (" & doc.Type.ToString() & ")")
    End Sub

    Private Sub Run(args As List(Of String))
        App = New SolidEdgeFramework.Application()
        Dim dll = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FFedge.dll")
        Dim i = 0
        Do While i < args.Count - 1 AndAlso (args(i) = "--addin" OrElse args(i) = "--version")
            If args(i) = "--addin" Then dll = args(i + 1) Else App.Version = args(i + 1)
            i += 2
        Loop

        ' Solid Edge starts with a document window: the add-in sees an active (throw-away) document at connect.
        Dim scratch = App.Documents.Add(DocumentTypeConstants.igPartDocument)
        Plugin = CreateAddIn(dll)
        AddInObj = New AddIn()
        Plugin.OnConnection(App, SeConnectMode.seConnectAtStartup, AddInObj)
        Connected.Add("Part")
        Plugin.OnConnectToEnvironment(EnvIds("Part"), App, True)
        If App.Documents.Cast(Of Object).Contains(scratch) Then CType(scratch, Doc).Close(False)

        Do While i < args.Count AndAlso Not args(i).StartsWith("--") AndAlso Not App.HasQuit
            App.Documents.Open(args(i))
            EnsureEnvironment()
            i += 1
        Loop
        Do While i < args.Count AndAlso Not App.HasQuit
            Dim arg = If(i + 1 < args.Count, args(i + 1), Nothing)
            Dim active = CType(App.ActiveDocument, Doc)
            Console.WriteLine("> " & args(i) & If(arg Is Nothing OrElse arg.StartsWith("--"), "", " " & arg))
            Try ' a failing action (e.g. saving a read-only file) is reported, as the host would, and the run goes on
                Select Case args(i)
                    Case "--list" : ListCommands()
                    Case "--command" : RunCommand(CInt(arg)) : i += 1
                    Case "--open" : App.Documents.Open(arg) : i += 1
                    Case "--activate"
                        App.Activate(App.Documents.Cast(Of Doc).First(Function(d) d.FullName = Path.GetFullPath(arg)))
                        i += 1
                    Case "--new" : App.Documents.Add(KindOf(arg)) : i += 1
                    Case "--save" : active.Save()
                    Case "--saveas" : active.SaveAs(arg) : i += 1
                    Case "--savecopyas" : active.SaveCopyAs(arg) : i += 1
                    Case "--close" : active.Close(False)
                    Case "--inplace" : InPlacePart(active)
                    Case "--quit" : App.Quit()
                    Case Else : Throw New ArgumentException("unknown action " & args(i))
                End Select
            Catch ex As Exception When Not TypeOf ex Is ArgumentException
                Console.WriteLine("  failed: " & ex.Message)
                If arg IsNot Nothing AndAlso Not arg.StartsWith("--") Then i += 1
            End Try
            EnsureEnvironment()
            i += 1
        Loop
        If Not App.HasQuit Then App.Quit()
        Plugin.OnDisconnection(SeDisconnectMode.seDisconnectAtShutdown)
        Console.WriteLine("done; open documents: " & String.Join(", ", App.Documents.Cast(Of Doc).Select(Function(d) d.Name)))
    End Sub

    ''' <summary>No COM here: the class is found by its ProgId attribute (or full name) in the loaded dll.</summary>
    Private Function CreateAddIn(dll As String) As ISolidEdgeAddIn
        Dim asm = Assembly.LoadFrom(Path.GetFullPath(dll))
        Dim t = asm.GetTypes().First(Function(x) x.FullName = "FFedge.Addin" OrElse
            x.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute).Any(Function(p) p.Value = "FFedge.Addin"))
        Return CType(Activator.CreateInstance(t), ISolidEdgeAddIn)
    End Function

    ''' <summary>OnConnectToEnvironment once per environment, when a document of that kind is first active.</summary>
    Private Sub EnsureEnvironment()
        Dim env = App.ActiveEnvironment
        If App.HasQuit OrElse Not EnvIds.ContainsKey(env) OrElse Not Connected.Add(env) Then Return
        Plugin.OnConnectToEnvironment(EnvIds(env), App, True)
    End Sub

    Private Function UpdateUI(id As Integer, ByRef text As String) As Boolean
        Dim flags = 0, bitmap = 0
        If AddInObj.Sink Is Nothing Then Throw New InvalidOperationException("the add-in did not advise a command sink")
        AddInObj.Sink.OnCommandUpdateUI(id, flags, text, bitmap)
        Return (flags And 1) <> 0
    End Function

    Private Sub ListCommands()
        For Each c In AddInObj.Commands
            Dim text = c.Value.Split(vbLf(0))(1)
            Dim enabled = UpdateUI(c.Key, text)
            Console.WriteLine(String.Format("{0,3} {1,-8} {2}", c.Key, If(enabled, "enabled", "disabled"), text))
        Next
    End Sub

    Private Sub RunCommand(id As Integer)
        Dim text = ""
        If Not UpdateUI(id, text) Then
            Console.WriteLine("command " & id & " is disabled here")
            Return
        End If
        AddInObj.Sink.OnCommand(id)
    End Sub

    ''' <summary>FileUIEvents.OnCreateInPlacePartUI on the active assembly; the new part is written, linked and opened.</summary>
    Private Sub InPlacePart(assembly As Doc)
        Dim fileName As String = Nothing, title As String = Nothing, template As String = Nothing
        Try
            App.FileUI.RaiseCreateInPlacePartUI(fileName, title, template)
        Catch ex As Exception
            Console.WriteLine("in-place part cancelled: " & ex.Message)
            Return
        End Try
        If String.IsNullOrEmpty(fileName) Then
            Console.WriteLine("no in-place part file name came back")
            Return
        End If
        Dim part = If(template IsNot Nothing AndAlso File.Exists(template), XDocument.Load(template),
            FileFormat.NewDocument(DocumentTypeConstants.igPartDocument, App.Version))
        part.Save(fileName)
        assembly.X.Root.Add(New XElement("Link", New XAttribute("path", Path.GetFullPath(fileName)), New XAttribute("count", 1)))
        App.Documents.Open(fileName)
    End Sub
End Module
