Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Starts DiffTracker as its Sub Main does, through My.Application (splash, then Form1), on a
''' thread of its own with an empty registry, and runs the tests' steps on the form's thread.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Friend ReadOnly Form As Form1
    ''' <summary>The settings boxes as the first run's Form1_Load left them.</summary>
    Public ReadOnly FirstRun As Object()
    Private ReadOnly ui As Thread
    ''' <summary>My.Application of the form's thread (each thread has its own).</summary>
    Private Shared app As ApplicationServices.WindowsFormsApplicationBase
    ''' <summary>The tests' steps, run one at a time by a timer of the form's thread.</summary>
    Private ReadOnly steps As New Concurrent.ConcurrentQueue(Of Action)

    Public Sub New()
        Registry.CurrentUser.DeleteSubKeyTree("Software\QUARAVEL\Difftracker", False)
        ui = New Thread(Sub()
                            app = Global.DiffTracker.My.MyProject.Application
                            app.Run(New String() {})
                        End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Dim until As Date = Now.AddSeconds(30)
        Do
            If app IsNot Nothing Then Form = TryCast(MainForm(), Form1)
            If Form IsNot Nothing AndAlso Form.IsHandleCreated AndAlso Form.Visible Then Exit Do
            If Now > until Then Throw New TimeoutException("Form1 did not show")
            Thread.Sleep(100)
        Loop
        Form.Invoke(Sub()
                        Dim pump As New Windows.Forms.Timer With {.Interval = 20}
                        AddHandler pump.Tick, Sub()
                                                  Dim stepAction As Action = Nothing
                                                  If steps.TryDequeue(stepAction) Then stepAction()
                                              End Sub
                        pump.Start()
                    End Sub)
        FirstRun = OnUi(Function() New Object() {Form.excludelist.Text, Form.permitlist.Text, Form.DS_FileVersioning.Checked, Form.DS_SaveDelete.Checked})
    End Sub

    ''' <summary>The main form that My.Application runs.</summary>
    Public Shared Function MainForm() As Form
        Return CType(GetType(ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(app), Form)
    End Function

    ''' <summary>
    ''' Runs f on the form's thread from the program's own message loop, as a user's click runs
    ''' there. A control's Invoke runs in another call context, where the default form instances
    ''' (My.Forms) are not the program's.
    ''' </summary>
    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        Dim result As T
        If Not Post(Sub() result = f())(60000) Then Throw New TimeoutException("the step did not end")
        Return result
    End Function

    Public Sub OnUi(ByVal a As Action)
        OnUi(Function()
                 a()
                 Return True
             End Function)
    End Sub

    ''' <summary>True once cond holds on the form's thread, False after the time is up.</summary>
    Public Function WaitUntil(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            If OnUi(cond) Then Return True
            Thread.Sleep(100)
        Loop While Now < until
        Return False
    End Function

    ''' <summary>
    ''' Runs a step on the form's thread and answers each modal dialog that it opens (folder and
    ''' file choosers, message boxes) with the dialog's accept button, or its cancel button, as a
    ''' user would.
    ''' </summary>
    Public Sub Answering(ByVal stepAction As Action, Optional ByVal accept As Boolean = True)
        Dim ended As Func(Of Integer, Boolean) = Post(stepAction)
        Dim until As Date = Now.AddSeconds(30)
        Do Until ended(300)
            If Now > until Then Throw New TimeoutException("the step did not end")
            Form.Invoke(Sub()
                            For Each f As Form In Application.OpenForms
                                Dim answer As IButtonControl = If(accept OrElse f.CancelButton Is Nothing, f.AcceptButton, f.CancelButton)
                                If f.Modal AndAlso answer IsNot Nothing Then answer.PerformClick() : Exit For
                            Next
                        End Sub)
        Loop
    End Sub

    ''' <summary>
    ''' Queues a step for the form's thread. The returned wait is True once the step has run
    ''' (rethrowing what it threw), False if it has not within the milliseconds given.
    ''' </summary>
    Private Function Post(ByVal stepAction As Action) As Func(Of Integer, Boolean)
        Dim done As New ManualResetEventSlim()
        Dim err As Exception = Nothing
        steps.Enqueue(Sub()
                          Try
                              stepAction()
                          Catch ex As Exception
                              err = ex
                          End Try
                          done.Set()
                      End Sub)
        Return Function(ms)
                   If Not done.Wait(ms) Then Return False
                   If err IsNot Nothing Then Throw New Exception("the step failed", err)
                   Return True
               End Function
    End Function

    ''' <summary>Pauses tracking and empties the lists and the grid, so a test starts quiet.</summary>
    Public Sub Reset()
        OnUi(Sub()
                 If Form.TextBox1.Text = "" Then Form.TextBox1.Text = Path.GetTempPath()
                 Form.PauseTrackingToolStripMenuItem.PerformClick()
                 Form.ListBox1.Items.Clear()
                 Form.ListBox2.Items.Clear()
                 Form.DataGridView1.Rows.Clear()
                 Form.DiffstoreLocation.Text = ""
                 Form.DS_FileVersioning.Checked = False
                 Form.RadioButton1.Checked = True
                 Form.excludelist.Text = "*.tmp;"
                 Form.permitlist.Text = "*.c;*.h;"
             End Sub)
    End Sub

    Public Sub StartTracking(ByVal folders As String)
        OnUi(Sub()
                 Form.TextBox1.Text = folders
                 Form.StartTrackingToolStripMenuItem.PerformClick()
             End Sub)
    End Sub

    ''' <summary>
    ''' Tracks a new folder, makes the files (each holding its own name) one after the other until
    ''' each is recorded, then pauses. Their subfolders are made before the start.
    ''' </summary>
    Public Function TrackedFiles(ByVal ParamArray names As String()) As String()
        Dim dir As String = NewFolder()
        For Each name As String In names
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(dir, name)))
        Next
        StartTracking(dir)
        Dim files As New List(Of String)
        For Each name As String In names
            files.Add(MakeFile(dir, name, Path.GetFileName(name)))
            Assert.True(Recorded(files.Last()))
        Next
        OnUi(Sub() Form.PauseTrackingToolStripMenuItem.PerformClick())
        Return files.ToArray()
    End Function

    Public Function Recorded(ByVal file As String) As Boolean
        Return WaitUntil(Function() Form.ListBox1.Items.Contains(file))
    End Function

    Public Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "dt-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes the file beside the folder and moves it in, so that the watcher sees one creation:
    ''' Mono's watcher hands a write's creation and change to the form in no fixed order.
    ''' </summary>
    Public Shared Function MakeFile(ByVal folder As String, ByVal name As String, Optional ByVal text As String = "x") As String
        Dim file As String = Path.Combine(folder, name)
        Dim outside As String = Path.GetTempFileName()
        IO.File.WriteAllText(outside, text)
        IO.File.Move(outside, file)
        Return file
    End Function

    ''' <summary>Exit in the File menu ends the program.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        steps.Enqueue(Sub() Form.ExitToolStripMenuItem.PerformClick())
        If Not ui.Join(15000) Then Throw New TimeoutException("Exit did not end the program")
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
