Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' The FTP server that stands in for the DiffServer: Debian's pyftpdlib on 127.0.0.1, port 21 (the
''' port Button8 connects on), with Difftracker/projA/1, projA/2 and projB under its root.
''' </summary>
Public Class FtpServer
    Implements IDisposable

    ''' <summary>
    ''' Each FtpServer gets its own fresh temporary root, so uploads from an earlier run never
    ''' appear in the listings.
    ''' </summary>
    Public ReadOnly Root As String = ProgramFixture.NewFolder()
    Private ReadOnly server As Process

    Public Sub New()
        For Each folder As String In {"projA/1", "projA/2", "projB"}
            ' CreateDirectory also makes the missing parent folders. projA ends up with versions 1
            ' and 2, and projB with none.
            Directory.CreateDirectory(Path.Combine(Root, "Difftracker", folder))
        Next
        ' -w grants write access, which the transfer test needs. -u and -P set the only login, so
        ' any other password is refused.
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 21 -w -d " & Root & " -u dt -P secret") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Standard error is redirected and read asynchronously so the server's log output cannot
        ' fill the pipe and stall it.
        server.BeginErrorReadLine()
        ' This polls every 200 ms until port 21 accepts a TCP connection. After 15 seconds the
        ' When filter stops catching, so the SocketException ends the constructor.
        Dim until As Date = Now.AddSeconds(15)
        Do
            Try
                Using client As New TcpClient("127.0.0.1", 21)
                End Using
                Exit Do
            Catch ex As SocketException When Now < until
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose waits for the killed process to exit so the server is gone before it returns.
        server.Kill()
        server.WaitForExit()
    End Sub
End Class

<Collection("Program")>
Public Class DiffServerTests
    Implements IClassFixture(Of FtpServer)

    Private ReadOnly p As ProgramFixture
    Private ReadOnly f As Form1
    Private ReadOnly root As String

    ''' <summary>
    ''' Reset clears whatever earlier tests in the shared Program collection left on the form.
    ''' </summary>
    Public Sub New(ByVal p As ProgramFixture, ByVal server As FtpServer)
        Me.p = p
        f = p.Form
        root = Path.Combine(server.Root, "Difftracker")
        p.Reset()
        p.OnUi(Sub() f.TabControl1.SelectedTab = f.TabPage8)
    End Sub

    Private Sub Connect(ByVal password As String)
        p.OnUi(Sub()
                   f.ServerIP.Text = "127.0.0.1"
                   f.ftp_user.Text = "dt"
                   f.ftp_pass.Text = password
                   f.Button8.PerformClick()
               End Sub)
    End Sub

    Private Function Items(ByVal box As ComboBox) As String()
        ' Items are sorted ordinally so the listing order does not matter. "." sorts before digits
        ' and letters, so ".." always comes first, as in {"..", "projA", "projB"}.
        Return p.OnUi(Function() box.Items.Cast(Of String).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
    End Function

    <Fact>
    Public Sub ConnectListsProjectsAndSavesTheServer()
        Connect("wrong")
        ' 530 is the FTP reply for a refused login.
        Assert.StartsWith("530", p.OnUi(Function() f.ToolStripStatusLabel1.Text))

        p.OnUi(Sub()
                   f.ftp_pass.Text = "secret"
                   ' OnKeyUp is protected, so it is invoked by reflection to raise the password
                   ' box's KeyUp with Enter, as a key press would. The following assertions expect
                   ' this to connect.
                   GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.ftp_pass, {New KeyEventArgs(Keys.Enter)})
               End Sub)
        Assert.Equal({"..", "projA", "projB"}, Items(f.ComboBox1))
        Assert.Equal("DiffServer [Connected]", p.OnUi(Function() f.TabPage8.Text))

        p.OnUi(Sub()
                   f.ServerIP.Text = ""
                   f.ftp_user.Text = ""
                   ' The boxes are emptied before read_registry so that the assertion shows the
                   ' successful connect saved the server and user.
                   f.read_registry()
               End Sub)
        Assert.Equal({"127.0.0.1", "dt"}, p.OnUi(Function() {f.ServerIP.Text, f.ftp_user.Text}))
    End Sub

    <Fact>
    Public Sub ChoosingAProjectListsItsVersions()
        Connect("secret")
        p.OnUi(Sub() f.ComboBox1.SelectedItem = "projA")
        Dim versions = Directory.GetDirectories(Path.Combine(root, "projA")).Select(Function(v) Path.GetFileName(v))
        ' With versions 1 and 2 on disk, the expected list is "..", "1", "2".
        Assert.Equal(versions.Concat({".."}).OrderBy(Function(s) s, StringComparer.Ordinal), Items(f.ComboBox2))
    End Sub

    <Fact>
    Public Sub TransferUploadsTheTrackedFilesIntoANewOrAChosenVersion()
        p.TrackedFiles("s1/a.c", "s2/b.h")
        Connect("secret")
        ' With 1 and 2 present this starts at 3, so Nothing uploads into 3 and ".." into 4, while
        ' "1" reuses the existing folder.
        Dim next_version As Integer = Directory.GetDirectories(Path.Combine(root, "projA")).Length + 1

        ' No version chosen makes a new one in the project, as ".." does, each time anew.
        For Each chosen As String In {Nothing, "..", "1"}
            p.OnUi(Sub()
                       f.ComboBox1.SelectedItem = "projA"
                       f.ComboBox2.SelectedItem = chosen
                       f.Button7.PerformClick()
                   End Sub)
            Dim version As String = Path.Combine(root, "projA", If(chosen = "1", "1", next_version.ToString()))
            next_version += 1
            Assert.Equal("Transfer completed.", p.OnUi(Function() f.ToolStripStatusLabel1.Text))
            ' TrackedFiles fills each file with its own name, and the s1 and s2 subfolders are
            ' kept under the version folder.
            Assert.Equal("a.c", File.ReadAllText(Path.Combine(version, "s1", "a.c")))
            Assert.Equal("b.h", File.ReadAllText(Path.Combine(version, "s2", "b.h")))
        Next
    End Sub

    <Fact>
    Public Sub DisconnectClosesTheConnection()
        Connect("secret")
        p.OnUi(Sub() f.Button9.PerformClick())
        ' Button9 drops the [Connected] mark from the tab title.
        Assert.Equal({"DiffServer Config", "Disconnected from server!"}, p.OnUi(Function() {f.TabPage8.Text, f.ToolStripStatusLabel1.Text}))
    End Sub
End Class
