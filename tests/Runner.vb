' Runs each test in a process of its own, with a fresh CMAFE.sdf made from the project's schema
' and a Mono registry of its own, then prints "N passed, N failed".
Imports System.IO
Imports System.Reflection

Module Runner

    ''' <summary>The program's default form instances.</summary>
    Friend ReadOnly Property Forms As CarMaintenanceAndFuelEfficiency.My.MyProject.MyForms
        Get
            Return CarMaintenanceAndFuelEfficiency.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>The text of every message box shown, in order.</summary>
    Friend Messages As New List(Of String)
    ''' <summary>The buttons to press in the next message boxes; OK once empty.</summary>
    Friend Answers As New Queue(Of DialogResult)

    <STAThread>
    Function Main(ByVal args() As String) As Integer
        If args.Length = 1 Then Return RunOne(args(0))

        Dim passed As Integer = 0
        Dim failed As Integer = 0
        For Each test As MethodInfo In GetType(Runner).Assembly.GetTypes().Where(Function(t) t.Name.EndsWith("Tests")).SelectMany(Function(t) t.GetMethods(BindingFlags.Public Or BindingFlags.Static))
            Dim start As New ProcessStartInfo("mono", """" & Assembly.GetExecutingAssembly().Location & """ " & test.DeclaringType.Name & "." & test.Name) With {.UseShellExecute = False}
            start.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Path.GetTempPath(), "cmafe-registry-" & Guid.NewGuid().ToString())
            Using child As Process = Process.Start(start)
                If Not child.WaitForExit(120000) Then
                    child.Kill()
                    Console.WriteLine("FAIL " & test.Name & ": timed out")
                End If
                If child.HasExited AndAlso child.ExitCode = 0 Then passed += 1 Else failed += 1
            End Using
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    Private Function RunOne(ByVal name As String) As Integer
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        File.Delete(Path.Combine(folder, "CMAFE.sdf"))
        Process.Start(New ProcessStartInfo("sqlite3", "-bail CMAFE.sdf "".read CMAFE.sql""") With {.WorkingDirectory = folder, .UseShellExecute = False}).WaitForExit()

        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, AddressOf AnswerMessageBoxes
        closer.Start()
        Try
            GetType(Runner).Assembly.GetType("CarMaintenanceAndFuelEfficiency.Tests." & name.Split("."c)(0)).GetMethod(name.Split("."c)(1)).Invoke(Nothing, Nothing)
            Console.WriteLine("PASS " & name)
            Return 0
        Catch ex As TargetInvocationException
            Console.WriteLine("FAIL " & name & ": " & ex.InnerException.ToString())
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Mono's message box is a form: its text is recorded and the next answer pressed.
    ''' </summary>
    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) IsMessageBox(f) AndAlso f.DialogResult = DialogResult.None).ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            box.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
        Next
    End Sub

    Private Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm" AndAlso f.Visible
    End Function

    ''' <summary>Mono's mark that a form has loaded and is up, set again at each showing.</summary>
    Private ReadOnly ShownRaised As FieldInfo = GetType(Form).GetField("shown_raised", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>
    ''' Calls show, which waits while a form of type T is open, and once that form has loaded and is up, with no
    ''' message box over it, runs steps; then closes the form if the steps left it open.
    ''' </summary>
    Sub Modal(Of T As Form)(ByVal show As Action, ByVal steps As Action)
        Dim failure As Exception = Nothing
        Dim waiter As New Timer With {.Interval = 50}
        AddHandler waiter.Tick,
            Sub()
                Dim shown As Form = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso CBool(ShownRaised.GetValue(f)))
                If shown Is Nothing OrElse Application.OpenForms.Cast(Of Form).Any(AddressOf IsMessageBox) Then Return
                waiter.Stop()
                Try
                    steps()
                Catch ex As Exception
                    failure = ex
                End Try
                If shown.Visible Then shown.Close()
            End Sub
        waiter.Start()
        show()
        waiter.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Sub Assert(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception(what)
    End Sub

    ''' <summary>
    ''' Starts the program as its own start does, through My.Application with frmMain as the main
    ''' form, runs steps on the main window and closes it.
    ''' </summary>
    Sub Program(ByVal steps As Action)
        Modal(Of frmMain)(Sub() CarMaintenanceAndFuelEfficiency.My.MyApplication.Main(New String() {}), steps)
    End Sub

End Module
