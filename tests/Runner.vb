' Runs each test in a process of its own, with a fresh CMAFE.sdf made from the project's schema
' and a Mono registry of its own, then prints "N passed, N failed".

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
            Dim registry As String = Path.Combine(Path.GetTempPath(), "cmafe-registry-" & Guid.NewGuid().ToString())
            start.EnvironmentVariables("MONO_REGISTRY_PATH") = registry
            Using child As Process = Process.Start(start)
                If Not child.WaitForExit(120000) Then
                    child.Kill()
                    Console.WriteLine("FAIL " & test.Name & ": timed out")
                End If
                If child.HasExited AndAlso child.ExitCode = 0 Then passed += 1 Else failed += 1
            End Using
            If Directory.Exists(registry) Then Directory.Delete(registry, True)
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

    ''' <summary>
    ''' Adds a vehicle in Menu > Edit Vehicles as a user types it, and closes the dialog without
    ''' saving again.
    ''' </summary>
    Sub AddVehicle(ByVal year As String, ByVal brand As String, ByVal model As String)
        Modal(Of frmEditVehicles)(AddressOf Forms.frmMain.mnuEditVehicles.PerformClick,
            Sub()
                With Forms.frmEditVehicles
                    .mnuInsert.PerformClick()
                    .cboYear.Text = year
                    .txtBrand.Text = brand
                    .txtModel.Text = model
                    .mnuSave.PerformClick()
                End With
                Answers.Enqueue(DialogResult.No)
            End Sub)
    End Sub

    ''' <summary>Picks the item whose text starts with the label, as a user picks it in the list.</summary>
    Sub Pick(ByVal list As ComboBox, ByVal label As String)
        list.SelectedIndex = list.Items.Cast(Of Object).ToList().FindIndex(Function(item) item.ToString().StartsWith(label & Space(100)))
    End Sub

    ''' <summary>Types a value into a field and leaves it.</summary>
    Sub TypeInto(ByVal field As Control, ByVal text As String)
        field.Focus()
        field.Text = text
        field.Parent.Focus()
    End Sub

    ''' <summary>Saves a new entry on the main window for the vehicle and event picked by label.</summary>
    Sub AddEntry(ByVal vehicle As String, ByVal eventName As String, ByVal day As Date, ByVal miles As String, ByVal gallons As String, ByVal price As String)
        With Forms.frmMain
            Pick(.cboVehicle, vehicle)
            Pick(.cboEvent, eventName)
            .mcEventDate.SelectionStart = day
            TypeInto(.txtMiles, miles)
            TypeInto(.txtGallons, gallons)
            TypeInto(.txtPrice, price)
            .mnuSave.PerformClick()
        End With
    End Sub

    ''' <summary>The rows of the report that the menu item opens, each as "cell|cell|...".</summary>
    Function Report(ByVal menu As MenuItem) As List(Of String)
        Dim rows As New List(Of String)
        Modal(Of frmReports)(AddressOf menu.PerformClick,
            Sub()
                For Each row As ListViewItem In Forms.frmReports.lvwReport.Items
                    rows.Add(String.Join("|", row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text)))
                Next
            End Sub)
        Return rows
    End Function

End Module
