' Lays out the main window's controls from its current size and drives a DiffServer tab that talks
' to an FTP server. Connecting saves the server address and user name under the current user's
' registry, opens a passive session on port 21 and moves to /Difftracker, whose subfolders become
' the project choices in ComboBox1. Picking a project lists its subfolders as versions in
' ComboBox2, then returns to /Difftracker. Uploading sends each path in ListBox1 into a project's
' version folder, using the path with TextBox1's text removed as the remote relative path.
' Progress is reported through showmessage, TabPage8's caption and the status progress bar.
Imports KFTP

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting Width here raises SizeChanged again, and that second call passes the check and lays
    ''' the form out at the 640 width.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.Width < 640 Then Me.Width = 640
        Reposition_All_Elements()
    End Sub
    ''' <summary>
    ''' Every size and position is an offset from the form's size. For example, a height of 600 with
    ''' log_height 100 gives the grid 600 - 270 = 330 pixels.
    ''' </summary>
    Sub Reposition_All_Elements()
        DataGridView1.Height = Me.Height - (170 + log_height)
        DataGridView1.Width = Me.Width - 25

        TabControl1.Top = Me.Height - 130
        TabControl1.Width = Me.Width - 25
        TabControl1.Height = 77
        Label1.Top = Me.Height - 130
        Label1.Left = Me.Width - 165

        excludelist.Width = Me.SplitContainer1.Panel2.Width - 100
        permitlist.Width = Me.TabPage11.Width - 100
        Label4.Left = 5
        ' ServerIP takes whatever panel width the other four fields and an 80 pixel margin leave.
        ' Each later label or field starts 5 pixels after the previous one, so these lines must
        ' run in this order.
        ServerIP.Width = Me.SplitContainer2.Panel1.Width - (ftp_user.Width + ftp_pass.Width + Label5.Width + Label6.Width + 80)
        Label5.Left = ServerIP.Left + ServerIP.Width + 5
        ftp_user.Left = Label5.Left + Label5.Width + 5
        Label6.Left = ftp_user.Left + ftp_user.Width + 5
        ftp_pass.Left = Label6.Left + Label6.Width + 5

        ' With a tab width of 800 and both buttons 75 wide, TextBox1 gets 800 - 150 - 30 = 620,
        ' Button1 starts at 710 and Button2 at 630.
        TextBox1.Width = (TabControl1.Width) - (Button2.Width + Button1.Width) - 30
        Button1.Left = (TabControl1.Width) - (Button1.Width + 15)
        Button2.Left = (Button1.Left) - (Button2.Width + 5)
    End Sub

    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Reruns the layout so widths taken from the selected page's panels are recomputed.
        Form1_SizeChanged(sender, e)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            ' The key is created first so the SetValue calls have somewhere to write. Only the
            ' address and user name are stored, not the password.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\QUARAVEL\Difftracker\Preferences\UserData")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "ServerIP", ServerIP.Text)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Username", ftp_user.Text)
            TabPage8.Text = "DiffServer [connecting...]"
            showmessage("Connecting to server...")
            ' On failure, the server's last response is shown on one line, with its line breaks
            ' turned into commas.
            If myFTP.ConnectToServer(ServerIP.Text, 21, FTP.ConnectionModes.Passive, ftp_user.Text, ftp_pass.Text) = True Then
                TabPage8.Text = "DiffServer [Retriving file...]"
                showmessage("Getting filelist...")
                ' Project names are read from /Difftracker, and the ComboBox1 handler returns here
                ' after each lookup.
                myFTP.SetWorkingDir("/Difftracker")
                getproject()
            Else
                showmessage(Replace(myFTP.GetLastInternetResponse.ToString, vbCrLf, ","))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Refills both lists from the current working directory. A listing of Nothing leaves that list
    ''' empty.
    ''' </summary>
    Private Sub getlists()
        FTPList_DIR.Items.Clear()
        FTPLIST_File.Items.Clear()
        ComboBox1.Items.Clear()

        Dim dirListing As Object = myFTP.GetDirectoryList

        If Not dirListing Is Nothing Then FTPList_DIR.BeginUpdate() : FTPList_DIR.Items.AddRange(dirListing) : FTPList_DIR.EndUpdate()

        dirListing = myFTP.GetFileList

        If Not dirListing Is Nothing Then FTPLIST_File.BeginUpdate() : FTPLIST_File.Items.AddRange(myFTP.GetFileList) : FTPLIST_File.EndUpdate()
    End Sub
    ''' <summary>
    ''' Directory names in the current working directory become the project choices.
    ''' </summary>
    Private Sub getproject()
        ComboBox1.Items.Clear()

        Dim dirListing As Object = myFTP.GetDirectoryList
        If Not dirListing Is Nothing Then ComboBox1.Items.AddRange(dirListing)

        dirListing = myFTP.GetFileList

        TabPage8.Text = "DiffServer [Connected]"
        showmessage("Done.")
    End Sub
    ''' <summary>
    ''' Directory names in the current working directory become the version choices.
    ''' </summary>
    Private Sub getversion()
        ComboBox2.Items.Clear()

        Dim dirListing As Object = myFTP.GetDirectoryList
        If Not dirListing Is Nothing Then ComboBox2.Items.AddRange(dirListing)

        dirListing = myFTP.GetFileList

        TabPage8.Text = "DiffServer [Connected]"
        showmessage("Done.")
    End Sub

    ''' <summary>
    ''' Pressing Enter in the password box acts like clicking the connect button.
    ''' </summary>
    Private Sub ftp_pass_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ftp_pass.KeyUp
        If e.KeyCode = Keys.Enter Then
            Button8_Click(sender, e)
        End If
    End Sub

    Private Sub ftp_pass_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles ftp_pass.MaskInputRejected

    End Sub


    Private Sub TabPage8_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage8.GotFocus
        MsgBox("ok")

    End Sub
    ''' <summary>
    ''' Copies each path in ListBox1 into a chosen local folder and rebuilds the folder structure
    ''' below TextBox1's root. With On Error Resume Next, a failed step, such as copying onto a file
    ''' that already exists, is passed over and the loop goes on.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim i
        Dim curr, all As String
        Dim newpath As String = ""
        Dim subf() As String

        all = ""
        curr = ""
        Dim j As String = ""
        Dim t As Integer = 0
        Dim ct As Integer = 0
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then j = FolderBrowserDialog1.SelectedPath.ToString

        If j <> "" Then
            ToolStripProgressBar1.Maximum = ListBox1.Items.Count - 1
            For t = 0 To ListBox1.Items.Count - 1
                ToolStripProgressBar1.Value = t
                curr = ListBox1.Items(t).ToString
                all = Replace(curr, TextBox1.Text, "")
                ' With TextBox1 set to C:\src and curr set to C:\src\a\b\f.txt, the split gives
                ' "", "a", "b", "f.txt". Index 0 (empty) and the last index (the file name) are
                ' skipped, so newpath is a\b\.
                subf = Split(all, "\", , CompareMethod.Text)
                newpath = ""
                For i = 1 To UBound(subf) - 1
                    newpath = newpath & subf.GetValue(i) & "\"
                Next
                Dim pos As Object = InStrRev(curr, "\", , CompareMethod.Text)
                If Not IO.Directory.Exists(j & newpath) Then
                    IO.Directory.CreateDirectory(j & "\" & newpath)
                End If
                ' Moves past the last backslash, so fn becomes f.txt in the example above.
                If pos > 0 Then pos += 1
                Dim fn = Mid(curr, pos, Len(curr) - pos + 1)

                IO.File.Copy(curr, j & "\" & newpath & fn)
                showmessage("Copying " & j & "\" & newpath & fn & "...")

                Application.DoEvents()
                ct = ct + 1
            Next
            MsgBox("Done!")
        Else
            MsgBox("Cancelled!")
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        myFTP.CloseConnection()
        TabPage8.Text = "DiffServer Config"
        showmessage("Disconnected from server!")

    End Sub

    ''' <summary>
    ''' The project name resolves relative to /Difftracker. Going back there afterwards keeps the
    ''' next selection resolving the same way.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        myFTP.SetWorkingDir(ComboBox1.SelectedItem.ToString)
        getversion()
        myFTP.SetWorkingDir("/Difftracker")
    End Sub

    ''' <summary>
    ''' Uploads every path in ListBox1 into the selected project and version on the server, creating
    ''' a new version folder when none is picked.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim i
        Dim curr, all As String
        Dim newpath As String = ""
        Dim subf() As String
        Dim pos As Object
        Dim fn As Object
        all = ""
        curr = ""
        Dim proj As String = ""
        Dim ver As String = ".."
        Dim t As Integer = 0
        Dim ct As Integer = 0
        ' SelectedItem is Nothing when no entry is picked. The Catch then sets ver to "..", which
        ' forces a new version folder in the project picked.
        Try
            proj = ComboBox1.SelectedItem.ToString
            ver = ComboBox2.SelectedItem.ToString
        Catch ex As Exception
            ver = ".."
        End Try
        ' A new version is named after the count of existing entries. With versions 0, 1 and 2
        ' listed, it becomes 3.
        If ver = ".." Or ver = "" Then
            Dim chkver As Integer
            chkver = ComboBox2.Items.Count
            ver = chkver.ToString
            ' The working directory may be the version folder of an earlier transfer. The new
            ' version joins the list, so the next new one counts one more.
            myFTP.SetWorkingDir("/Difftracker/" & proj & "/")
            myFTP.CreateDirectory(ver)
            ComboBox2.Items.Add(ver)
        End If
        ' Every remote path below is relative to this version folder.
        myFTP.SetWorkingDir("/Difftracker/" & proj & "/" & ver & "/")
        ' t becomes the last index, or 0 for an empty list, and serves as both the progress
        ' maximum and the loop bound.
        t = ListBox1.Items.Count
        If t <> 0 Then t = t - 1

        ToolStripProgressBar1.Maximum = t
        If ListBox1.Items.Count <> 0 Then
            ' The bound is read once when the loop starts, so reusing t as the counter still
            ' visits each item.
            For t = 0 To t
                ToolStripProgressBar1.Value = t
                curr = ListBox1.Items(t).ToString
                all = Replace(curr, TextBox1.Text, "")
                subf = Split(all, IO.Path.DirectorySeparatorChar, , CompareMethod.Text)
                newpath = ""
                For i = 1 To UBound(subf) - 1
                    newpath = newpath & subf.GetValue(i) & "\"
                    ' Creates each level in turn, first a\ and then a\b\, before the file is put
                    ' there.
                    myFTP.CreateDirectory(newpath)
                Next
                pos = InStrRev(curr, IO.Path.DirectorySeparatorChar, , CompareMethod.Text)
                If pos > 0 Then pos += 1
                fn = Mid(curr, pos, Len(curr) - pos + 1)
                showmessage("Transfering " & newpath & fn & "...")
                ' Lets the status text and progress bar repaint between uploads.
                Application.DoEvents()
                myFTP.PutFile(curr, newpath & fn)
                ct += 1

            Next
            ' After the loop, t has stepped one past the last index, which equals the item count.
            ' ct also reaches that count once every PutFile call has returned.
            If ct = t Then showmessage("Transfer completed.")

        Else
            showmessage("Nothing to transfer")
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, so either one moves focus to
        ' exclude_app.
        exclude_app.Focus()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

    End Sub

End Class
