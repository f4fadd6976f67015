Imports System.Threading
Imports BralaRo.GeoVIS

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program, started once for all tests the way My.Application starts it (its services, then
''' the main window, whose Load runs as written), on one UI thread that every test step runs on.
''' Modal dialogs that a step opens are answered in turn by the answers the test queued; a dialog
''' with no answer left is cancelled and the step fails.
''' </summary>
Friend NotInheritable Class ProgramHost

    Private Shared context As SynchronizationContext
    Private Shared ReadOnly answers As New Queue(Of Action(Of Form))
    Private Shared ReadOnly unexpected As New List(Of String)
    Private Shared ReadOnly answered As New HashSet(Of Form)

    ''' <summary>The main window (the program's default instance); use it inside Run.</summary>
    Public Shared ReadOnly Property Main As BralaRo.MainForm
        Get
            Return BralaRo.My.MyProject.Forms.MainForm
        End Get
    End Property

    ''' <summary>Sends a request to the map editor of the main window.</summary>
    Public Shared Function Request(ByVal text As String) As String
        Return Run(Function() Main.ShArcMF.TNLrequest(text))
    End Function

    ''' <summary>A folder of its own for a test's files.</summary>
    Public Shared Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "BralaRoTests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Queues the answer to the next modal dialog, e.g. Answer(DialogResult.Yes).</summary>
    Public Shared Sub Answer(ByVal result As DialogResult)
        answers.Enqueue(Sub(f) f.DialogResult = result)
    End Sub

    ''' <summary>Queues a step that fills in and closes the next modal dialog itself.</summary>
    Public Shared Sub Answer(ByVal handler As Action(Of Form))
        answers.Enqueue(handler)
    End Sub

    ''' <summary>Queues the answer to the next file dialog: the file name typed, then OK.</summary>
    Public Shared Sub AnswerFile(ByVal fileName As String)
        answers.Enqueue(Sub(f)
                            Dim box As Control = AllControls(f).First(Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList OrElse TypeOf c Is TextBox)
                            box.Text = fileName
                            AllControls(f).OfType(Of Button)().First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save").PerformClick()
                        End Sub)
    End Sub

    Public Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Runs a step on the program's UI thread.</summary>
    Public Shared Sub Run(ByVal action As Action)
        Run(Function()
                action()
                Return True
            End Function)
    End Sub

    ''' <summary>Runs a step on the program's UI thread and returns its result.</summary>
    Public Shared Function Run(Of T)(ByVal func As Func(Of T)) As T
        Start()
        Dim result As T = Nothing
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        context.Post(Sub()
                         Try
                             result = func()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub, Nothing)
        If Not done.WaitOne(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The step did not end; open dialogs: " & OpenDialogs())
        Dim leftover As Integer = answers.Count
        answers.Clear()
        If failure IsNot Nothing Then Throw New InvalidOperationException("The step failed: " & failure.Message, failure)
        If unexpected.Count > 0 Then
            Dim titles As String = String.Join(", ", unexpected)
            unexpected.Clear()
            Throw New InvalidOperationException("Unexpected dialog: " & titles)
        End If
        If leftover > 0 Then Throw New InvalidOperationException(leftover & " queued answer(s) were not used")
        Return result
    End Function

    ''' <summary>Runs a command the way a menu, toolbar or the actions tree runs it.</summary>
    Public Shared Sub Execute(ByVal command As String)
        Run(Sub() MainInterface.ExecuteFunction(command, "Test"))
    End Sub

    Private Shared Sub Start()
        If context IsNot Nothing Then Return
        Dim started As New ManualResetEvent(False)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                                     context = New WindowsFormsSynchronizationContext()
                                     SynchronizationContext.SetSynchronizationContext(context)
                                     ' no last project to offer, so the start makes a new empty one
                                     MainInterface.SaveSetting("Interface", "LastProject0", "")
                                     Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler timer.Tick, AddressOf AnswerDialogs
                                     timer.Start()
                                     BralaRo.My.MyApplication.CreateServices()
                                     ' the data beside the program: under the test host, beside this assembly
                                     Settings.DirSupport = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "Support") & "\"
                                     Settings.DirImages = Settings.DirSupport
                                     BralaRo.My.MyProject.Forms.MainForm.Show()
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                                 started.Set()
                                 Application.Run()
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ' when the tests end, the program's thread ends its message loop before it is torn down
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                             context.Post(Sub() Application.ExitThread(), Nothing)
                                                             ui.Join(5000)
                                                         End Sub
        started.WaitOne()
        If failure IsNot Nothing Then Throw New InvalidOperationException("The program did not start: " & failure.ToString())
    End Sub

    Private Shared Function OpenDialogs() As String
        Return String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & If(f.Modal, "*", "")))
    End Function

    Private Shared Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse answered.Contains(f) Then Continue For
            answered.Add(f)
            If answers.Count > 0 Then
                answers.Dequeue()(f)
            Else
                unexpected.Add(f.Text & " " & String.Join(" ", AllControls(f).OfType(Of Label).Select(Function(l) l.Text)))
                f.DialogResult = DialogResult.Cancel
            End If
        Next
        answered.RemoveWhere(Function(f) f.IsDisposed OrElse Not f.Visible)
    End Sub

End Class
