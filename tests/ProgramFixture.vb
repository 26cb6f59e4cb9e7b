Imports System.Linq
Imports System.Reflection
Imports Elvira

''' <summary>
''' Shows the program's main form once, as the program starts it (its Load reads the ini file, opens the
''' English database beside the program and builds every frame), so that each test runs through the
''' running program. The start-up file handler, which reads a project named on the command line, is
''' unhooked: the runner's own arguments are not a project file.
''' </summary>
Public Class ProgramFixture
    Public ReadOnly Main As FormMain

    Public Sub New()
        Main = Elvira.My.MyProject.Forms.FormMain
        Main.Show()
        RemoveHandler Application.Idle, CType([Delegate].CreateDelegate(GetType(EventHandler), Main, "StartupHandler"), EventHandler)
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

''' <summary>What the tests reach of the program that it keeps to itself, and what a user at the screen does.</summary>
Public Module Reach
    Public Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>A field of O's class or of a base class, or the property VB makes of a WithEvents field.</summary>
    Public Function Member(O As Object, Name As String) As Object
        Dim T As Type = O.GetType
        While T IsNot Nothing
            Dim F = T.GetField(Name, Flags Or BindingFlags.DeclaredOnly)
            If F IsNot Nothing Then Return F.GetValue(O)
            Dim P = T.GetProperty(Name, Flags Or BindingFlags.DeclaredOnly)
            If P IsNot Nothing Then Return P.GetValue(O)
            T = T.BaseType
        End While
        Throw New MissingMemberException(O.GetType.Name, Name)
    End Function

    Public Sub SetMember(O As Object, Name As String, Value As Object)
        O.GetType.GetField(Name, Flags).SetValue(O, Value)
    End Sub

    ''' <summary>Calls the method of O's class or of a base class, private ones included, that takes as many
    ''' arguments as are given.</summary>
    Public Function Run(O As Object, Name As String, ParamArray Args() As Object) As Object
        Dim T As Type = O.GetType
        Do
            Dim M = T.GetMethods(Flags Or BindingFlags.DeclaredOnly).FirstOrDefault(Function(X) X.Name = Name AndAlso X.GetParameters.Length = Args.Length)
            If M IsNot Nothing Then Return M.Invoke(O, Args)
            T = T.BaseType
        Loop
    End Function

    ''' <summary>Runs Action while a user answers each modal window it opens, once: Answer handles the windows it
    ''' knows (and says so); in the others the user presses Save or OK (a file dialog keeps the file name given it
    ''' beforehand), or closes the window with OK where it has neither.</summary>
    Public Sub Answering(Action As Action, Optional Answer As Func(Of Form, Boolean) = Nothing)
        Dim Answered As New HashSet(Of Form)
        Using T As New Timer With {.Interval = 100}
            AddHandler T.Tick, Sub()
                                   For Each F In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso Answered.Add(X)).ToList
                                       ' After the tick: Mono ticks no timer again while a tick's handler runs.
                                       F.BeginInvoke(Sub()
                                                         If Answer IsNot Nothing AndAlso Answer(F) Then Exit Sub
                                                         Dim Press = Buttons(F).FirstOrDefault(Function(B) {"Save", "OK"}.Contains(B.Text.Replace("&", "")))
                                                         If Press IsNot Nothing Then Press.PerformClick() Else F.DialogResult = DialogResult.OK
                                                     End Sub)
                                   Next
                               End Sub
            T.Start()
            Action()
        End Using
    End Sub

    Private Iterator Function Buttons(C As Control) As IEnumerable(Of Button)
        For Each X As Control In C.Controls
            If TypeOf X Is Button Then Yield CType(X, Button)
            For Each B In Buttons(X)
                Yield B
            Next
        Next
    End Function

    ''' <summary>Drags with the left button: presses it at From in Source and moves past the drag size. Once the
    ''' program's drag has begun, the system's drag loop is left (Escape, posted from another thread) and, as Mono
    ''' does after that loop, the drop comes at To in Target: DragOver, then DragDrop with the drag's data where
    ''' DragOver accepts it. Then the button is released.</summary>
    Public Sub Drag(Source As Control, From As Drawing.Point, Target As Control, [To] As Drawing.Point)
        Dim State As Integer, Handle = Source.Handle
        Dim Past = From + New Drawing.Size(SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)
        Run(Source, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, From.X, From.Y, 0))
        Threading.Tasks.Task.Delay(500).ContinueWith(Sub()
                                                         If Threading.Interlocked.CompareExchange(State, 1, 0) = 0 Then Escape(Handle)
                                                     End Sub)
        Run(Source, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, Past.X, Past.Y, 0))
        If Threading.Interlocked.CompareExchange(State, 2, 0) = 1 Then
            Cursor.Position = Target.PointToScreen([To])
            Dim E As New DragEventArgs(New DataObject(Source), 1, Cursor.Position.X, Cursor.Position.Y, DragDropEffects.All, DragDropEffects.None)
            Run(Target, "OnDragOver", E)
            If E.Effect <> DragDropEffects.None Then Run(Target, "OnDragDrop", E)
        End If
        Run(Source, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, Past.X, Past.Y, 0))
    End Sub

    ''' <summary>Puts an Escape key press in the window's message queue (Mono's XplatUI.PostMessage).</summary>
    Private Sub Escape(Handle As IntPtr)
        Dim Forms = GetType(Control).Assembly, Msg = Forms.GetType("System.Windows.Forms.Msg")
        Forms.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing,
            {GetType(IntPtr), Msg, GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {Handle, [Enum].ToObject(Msg, &H100), New IntPtr(27), IntPtr.Zero})
    End Sub
End Module
