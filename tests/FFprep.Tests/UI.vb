Imports System.Reflection

''' <summary>
''' Drives the program's modal dialogs from timers in their own message loop, and opens the
''' database the way the programs do.
''' </summary>
Module UI
    Public Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>What a test types into the next file dialog's name box.</summary>
    Public FileNames As String
    Private Boxes As Timer

    Function Prep() As DLM
        Dim dlm As New DLM()
        Dim cfg As New ConfigClass
        cfg.Load(dlm.LoginName)
        FFPrepMain.trans = cfg.trans
        Messages.Clear()
        Answer = DialogResult.Yes
        FileNames = Nothing
        Return dlm
    End Function

    Function Reload() As ConfigClass
        Dim c As New ConfigClass
        c.Load()
        Return c
    End Function

    ''' <summary>Runs Act once on the first shown form of type T; message boxes are recorded and answered with Answer, file and folder dialogs with OK.</summary>
    Sub OnShown(Of T As Form)(ByVal Act As Action(Of T))
        If Boxes IsNot Nothing Then Boxes.Dispose()
        Boxes = New Timer With {.Interval = 50}
        AddHandler Boxes.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                       If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then Messages.Add(CStr(Member(f, "msgbox_text"))) : f.DialogResult = Answer
                                       ' A file or folder dialog takes its preset choice, or the names typed into a file dialog.
                                       If f.GetType.Name = "DialogForm" AndAlso f.Visible Then
                                           If FileNames IsNot Nothing Then Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileNames
                                           If TypeOf f.AcceptButton Is Button Then CType(f.AcceptButton, Button).PerformClick() Else f.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
        Boxes.Start()
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        Try
                                            Act(CType(f, T))
                                        Catch ex As Exception
                                            Messages.Add("FAILED " & ex.ToString)
                                            f.Close()
                                        End Try
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    Private Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    ''' <summary>A private field or property of the program's classes, by name.</summary>
    Function Member(ByVal o As Object, ByVal Name As String) As Object
        Const F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim t As Type = o.GetType
        Do While t IsNot Nothing
            Dim p As PropertyInfo = t.GetProperty(Name, F Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            Dim fi As FieldInfo = t.GetField(Name, F Or BindingFlags.DeclaredOnly)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        Loop
        Throw New MissingMemberException(Name)
    End Function

    Function Ctl(Of T)(ByVal o As Object, ByVal ParamArray Path() As String) As T
        For Each n As String In Path
            o = Member(o, n)
        Next
        Return CType(o, T)
    End Function

    ''' <summary>Clicks a button as the user would (also when it is on a hidden tab page).</summary>
    Sub Click(ByVal o As Object, ByVal ParamArray Path() As String)
        Dim b As Control = Ctl(Of Control)(o, Path)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b, {EventArgs.Empty})
    End Sub

    ''' <summary>Calls a private method of the program's classes.</summary>
    Function [Call](ByVal o As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return o.GetType.GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(o, Args)
    End Function

    ''' <summary>Types an entry into a list editor and adds it.</summary>
    Sub AddListItem(ByVal f As Form, ByVal List As String, ByVal Text As String)
        Ctl(Of TextBox)(f, List, "tbItem").Text = Text
        Click(f, List, "btnAdd")
    End Sub
End Module
