Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the test bodies on one UI thread, against the database that stubs/postgres.sh makes from
''' tests/schema.sql, with preferences kept in a folder of the test run's own.
''' </summary>
Friend Module Ui
    ''' <summary>
    ''' The database name and host come from SPGEN_TEST_DB and PGHOST when they are set, otherwise
    ''' spgen_test on localhost. The server value is quoted inside the string.
    ''' </summary>
    Public ReadOnly Connection As String = "Database=" & If(Environment.GetEnvironmentVariable("SPGEN_TEST_DB"), "spgen_test") &
        ";server='" & If(Environment.GetEnvironmentVariable("PGHOST"), "localhost") & "';"
    ''' <summary>
    ''' This is one fixed folder under the temp path. It is emptied at start, so separate runs share
    ''' no saved state.
    ''' </summary>
    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "spgenerator-tests")
    ''' <summary>
    ''' Test bodies wait here for the UI thread: Run adds them, and the thread takes them in order.
    ''' </summary>
    Private ReadOnly Work As New BlockingCollection(Of Action)
    ''' <summary>
    ''' The thread starts when the module is first used, so the folder is reset and the thread is
    ''' ready before any body runs.
    ''' </summary>
    Private ReadOnly UiThread As Thread = StartThread()

    Private Function StartThread() As Thread
        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
        Directory.CreateDirectory(DataFolder)
        ' Configuration written under the config home therefore lands inside DataFolder, where
        ' ForgetPreferences searches recursively.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", DataFolder)
        Dim thread As New Thread(Sub()
                                     ' The loop blocks while the queue is empty and runs bodies
                                     ' one at a time. The forms, timers and dialogs of every test
                                     ' thus share this one thread.
                                     For Each item As Action In Work.GetConsumingEnumerable()
                                         item()
                                     Next
                                 End Sub)
        ' Windows Forms and the clipboard need a single-threaded apartment.
        thread.SetApartmentState(ApartmentState.STA)
        ' As a background thread, the blocked loop does not keep the test process alive.
        thread.IsBackground = True
        thread.Start()
        Return thread
    End Function

    ''' <summary>
    ''' Runs body on the UI thread and blocks the caller until it ends, then rethrows on the
    ''' caller's thread any exception the body raised.
    ''' </summary>
    Public Sub Run(ByVal body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             ' The exception is captured here rather than thrown, because one
                             ' escaping on the UI thread would not reach the waiting test.
                             failure = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            ' Two minutes bounds a body that hangs, for instance on a modal dialog nobody answers.
            If Not done.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The UI thread did not finish")
        End Using
        ' Rethrows the exception with its original stack trace.
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>Removes the saved preferences, as on a machine where none were saved.</summary>
    Public Sub ForgetPreferences()
        For Each file As String In Directory.GetFiles(DataFolder, "SPGeneratorPreferences.xml", SearchOption.AllDirectories)
            IO.File.Delete(file)
        Next
    End Sub

    ''' <summary>A wizard behind the licence, as the tests and tries open it, shown; with no
    ''' preferences saved unless keepPreferences.</summary>
    Public Function ShowWizard(Optional ByVal table As String = "", Optional ByVal keepPreferences As Boolean = False) As frmSPGenerator
        ' By default the wizard starts without saved preferences, so it opens with its default
        ' settings.
        If Not keepPreferences Then ForgetPreferences()
        ' With a table named, Database is set empty; otherwise the test database is named.
        Dim wizard As New frmSPGenerator With {.ConnectionString = Connection, .Database = If(table = "", "spgen_test", ""), .Table = table}
        ' Show, unlike ShowDialog, returns at once, so the test can drive the open form.
        wizard.Show()
        Return wizard
    End Function

    ''' <summary>What body writes to standard output.</summary>
    Public Function Output(ByVal body As Action) As String
        Dim original As TextWriter = Console.Out
        Dim writer As New StringWriter
        Console.SetOut(writer)
        Try
            body()
        Finally
            ' The original writer is restored even when body throws.
            Console.SetOut(original)
        End Try
        Return writer.ToString()
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' All nested controls are searched. Single fails the test when the name matches none or
        ' several.
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function
End Module

''' <summary>
''' While it lives, answers the forms that open: each message box is recorded and closed, and
''' every other form is handed to the answer once; a failed answer closes its form and fails the
''' test when the dialogs end.
''' </summary>
Friend NotInheritable Class Dialogs
    Implements IDisposable

    ''' <summary>
    ''' A forms timer ticks on the thread running the message loop, here the UI thread, so the
    ''' handler can touch forms directly.
    ''' </summary>
    Private ReadOnly _timer As New Windows.Forms.Timer With {.Interval = 50}
    ''' <summary>
    ''' Holds the forms already handled. Add returns False for a form seen before, which skips it.
    ''' </summary>
    Private ReadOnly _answered As New HashSet(Of Form)
    Private _failure As ExceptionDispatchInfo
    Public ReadOnly Messages As New List(Of String)

    Public Sub New(Optional ByVal answer As Action(Of Form) = Nothing)
        AddHandler _timer.Tick, Sub()
                                    For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        ' Hidden forms are left alone until they show.
                                        If Not form.Visible OrElse Not _answered.Add(form) Then Continue For
                                        ' A form whose type has a private msgbox_text field counts
                                        ' as a message box: its text is recorded and the form is
                                        ' closed.
                                        Dim text As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                        If text IsNot Nothing Then
                                            Messages.Add(CStr(text.GetValue(form)))
                                            form.Close()
                                        ElseIf answer IsNot Nothing Then
                                            ' The answer is posted to the form's message queue
                                            ' rather than run inside the tick, so it runs after
                                            ' the handler returns.
                                            form.BeginInvoke(New Action(Sub()
                                                                            Try
                                                                                answer(form)
                                                                            Catch ex As Exception
                                                                                ' Only the first failure is kept. Closing the form
                                                                                ' stops a caller waiting on it modally from waiting
                                                                                ' forever.
                                                                                _failure = If(_failure, ExceptionDispatchInfo.Capture(ex))
                                                                                form.Close()
                                                                            End Try
                                                                        End Sub))
                                        End If
                                    Next
                                End Sub
        _timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        ' The timer is stopped first, then the first failed answer is rethrown into the test.
        If _failure IsNot Nothing Then _failure.Throw()
    End Sub
End Class
