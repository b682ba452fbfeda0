Imports System.Reflection
Imports CI = FastFinderCommons.Configuration.ConfigItem

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The add-in connected to a stand-in application as the host connects it, and a timer that notes
''' the caption of every dialog and acts on the dialogs a test expects, in turn, as a user would;
''' other dialogs are closed (a file dialog of the add-in with OK). Needs the SQL stand-in named in
''' the registry and a display (xvfb).
''' </summary>
Public MustInherit Class AddinTest
    Implements IDisposable
    Protected ReadOnly App As New SolidEdgeFramework.Application
    Protected ReadOnly Host As New SolidEdgeFramework.AddIn
    Private ReadOnly Plugin As ISolidEdgeAddIn = New FFedge.Addin
    Protected ReadOnly Dir As String = Path.Combine(Path.GetTempPath, "ffedge-" & Guid.NewGuid.ToString("N"))
    Protected ReadOnly Bez As String = "W" & Guid.NewGuid.ToString("N").Substring(0, 8)
    Protected ReadOnly Dialogs As New List(Of String)
    Private ReadOnly Steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private ReadOnly Ticks As New Dictionary(Of Form, Integer)
    Private WithEvents Clicker As New Timer With {.Interval = 100}

    Protected Sub New(group As Configuration.UserGroup)
        Directory.CreateDirectory(Dir)
        FFedge.DB.Config.AsString(CI.ParallelDirs) = Dir
        FFedge.DB.Config.AsString(CI.cfg60) = Dir
        FFedge.DB.Config.AsString(CI.cfg61) = Dir
        FFedge.DB.Config.AsInteger(CI.UserGroup) = group
        Clicker.Start()
        App.Documents.Add()
        Plugin.OnConnection(App, SeConnectMode.seConnectAtStartup, Host)
        Plugin.OnConnectToEnvironment("{26618394-09D6-11d1-BA07-080036230602}", App, True)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Clicker.Dispose()
    End Sub

    ''' <summary>The next dialog whose caption contains title gets act.</summary>
    Protected Sub Expect(title As String, act As Action(Of Form))
        Steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(title, act))
    End Sub

    Private Sub Clicker_Tick(sender As Object, e As EventArgs) Handles Clicker.Tick
        Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible)
        If f Is Nothing Then Return
        Dim n = If(Ticks.ContainsKey(f), Ticks(f), 0) + 1
        Ticks(f) = n
        If n = 1 Then Dialogs.Add(f.Text)
        If n >= 2 AndAlso Steps.Count > 0 AndAlso f.Text.Contains(Steps.Peek.Key) Then
            Ticks(f) = -1000
            Dim act = Steps.Dequeue.Value
            f.BeginInvoke(New Action(Sub()
                                         act(f)
                                         Ticks(f) = 0
                                     End Sub))
        ElseIf n = If(Steps.Count = 0, 2, 15) Then
            If TypeOf f Is FFedge.FileForm Then CType(f, FFedge.FileForm).ButtonOK.PerformClick() Else f.Close()
        End If
    End Sub

    Protected Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Types a file name into a file dialog and takes it.</summary>
    Protected Shared Sub Choose(f As Form, name As String)
        Dim box = AllControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        box.Text = name
        CType(f.AcceptButton, Button).PerformClick()
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Clicks or enters a control also on a tab page that is not shown.</summary>
    Protected Shared Sub Raise(c As Control, Optional what As String = "OnClick")
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A document file made outside the connected application, so no event reaches the add-in.
    ''' Content: a text and the value after it are a custom property; anything else goes into the file.
    ''' </summary>
    Protected Function NewFile(name As String, kind As DocumentTypeConstants, ParamArray content As Object()) As String
        Dim d As New Doc(New SolidEdgeFramework.Application, Nothing, kind)
        Dim i = 0
        While i < content.Length
            If TypeOf content(i) Is String Then
                d.Properties.Item("Custom").Add(CStr(content(i)), content(i + 1))
                i += 1
            Else
                d.X.Root.Add(content(i))
            End If
            i += 1
        End While
        d.SaveAs(Path.Combine(Dir, name))
        Return d.FullName
    End Function

    ''' <summary>A new part, assembly (.asm) or draft (.dft) opened in the connected application.</summary>
    Protected Function Open(name As String, ParamArray content As Object()) As Doc
        Dim kind = If(name.EndsWith(".dft"), DocumentTypeConstants.igDraftDocument, If(name.EndsWith(".asm"), DocumentTypeConstants.igAssemblyDocument, DocumentTypeConstants.igPartDocument))
        Return CType(App.Documents.Open(NewFile(name, kind, content)), Doc)
    End Function

    Protected Shared Function Custom(d As Doc, name As String) As Object
        Dim p = d.Properties.Item("Custom").Cast(Of SolidEdgeFramework.Property).FirstOrDefault(Function(x) x.Name = name)
        Return If(p Is Nothing, Nothing, p.Value)
    End Function

    Protected Shared Function Rows(table As DLM.TableSpec, column As String, value As String, Optional what As String = "COUNT(*)") As Object
        Dim d As New DLM
        d.SQLParam(table, column, value)
        Return d.SQLExecute(String.Format("SELECT {2} FROM {0} WHERE {1} = @{1}", table.Name, column, what), 2, "DLM_SE", Nothing)
    End Function
End Class
