' Watches one or more directory trees for files being created, changed, deleted or renamed, and
' records each accepted path in two list boxes, a grid and a file list. The start handler splits
' TextBox1 on semicolons, creates one FileSystemWatcher per path, keeps it in the shared watchers
' list and sets Global_Tracking_Status to "R". The pause handler disposes the watchers, re-enables
' the settings and sets the status to "P". Every watcher event first calls runpause, which leaves
' "P" or "R" in the shared TrackerStatus, and the handler acts only when TrackerStatus holds no
' "P". ListBox2 records the paths already seen, so each file is logged once until it is deleted or
' the lists are cleared.
Imports System.IO
Imports System.IO.Compression
Imports System.IO.Packaging
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting
Imports Microsoft.Win32
Imports System.Reflection.BindingFlags
Imports KFTP
Imports Microsoft.VisualBasic.ControlChars
Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides whether the event for filestr is ignored by leaving "P" or "R" in TrackerStatus, but
    ''' only while Global_Tracking_Status is "R"; otherwise TrackerStatus keeps its last value. The
    ''' order of steps sets the priority: the process checks come first, a matching exclude entry
    ''' then sets "P", and a matching permit entry afterwards sets "R". A permitted extension
    ''' therefore overrides both a busy process and the exclude list. For example, with exclude
    ''' "*.tmp;" and permit "*.tmp;", the file "a.tmp" ends as "R".
    ''' </summary>
    Sub runpause(ByVal filestr)

        If Global_Tracking_Status = "R" Then

            Dim x As Object

            Dim running As System.Diagnostics.Process() = Nothing

            ' Each radio button picks the process name that marks the work as busy, and any
            ' running process with that name gives "P".
            If RadioButton1.Checked = True Then
                running = System.Diagnostics.Process.GetProcessesByName("make")
            End If
            If RadioButton2.Checked = True Then
                running = System.Diagnostics.Process.GetProcessesByName("bash")
            End If
            If RadioButton3.Checked = True Then
                running = System.Diagnostics.Process.GetProcessesByName("")
            End If

            If running.Length <> 0 Then
                TrackerStatus = "P"
            Else
                TrackerStatus = "R"
            End If

            ' With RadioButton3 the names in exclude_app decide the status instead. The first name
            ' with a running process sets "P" and ends the loop, and if none is running the last
            ' pass leaves "R". If the list yields no names, the earlier result stands.
            If RadioButton3.Checked = True Then
                Dim exapp
                exapp = Split(pad_semicolon(exclude_app.Text), ";")
                Try
                    ' A ";" is appended to the text box when it is missing. The Try swallows the
                    ' exception Substring throws when the text is empty, because the start index
                    ' is then -1.
                    If exclude_app.Text.Substring(Len(exclude_app.Text) - 1, 1) <> ";" Then
                        exclude_app.Text = exclude_app.Text + ";"
                    End If
                Catch
                End Try

                ' The loop stops at UBound - 1 because the list was split with a ";" at its end,
                ' which leaves an empty last element.
                For x = 0 To UBound(exapp) - 1
                    running = System.Diagnostics.Process.GetProcessesByName(exapp(x))
                    If running.Length <> 0 Then
                        TrackerStatus = "P"
                        Exit For
                    Else
                        TrackerStatus = "R"
                    End If
                Next
                running = System.Diagnostics.Process.GetProcessesByName("")
            End If

            Dim excluded_ext As String
            If filestr <> "" Then
                Dim excludefiles
                Dim wildcard As String
                excludefiles = Split(pad_semicolon(excludelist.Text), ";")
                ' A UBound of 0 means the split gave a single element, and the list is then
                ' skipped.
                If UBound(excludefiles) <> 0 Then
                    If excludelist.Text.Substring(Len(excludelist.Text) - 1, 1) <> ";" Then
                        excludelist.Text = excludelist.Text + ";"
                    End If
                    For x = 0 To UBound(excludefiles) - 1
                        ' Only entries that begin with "*." are used, and getext turns "*.obj"
                        ' into ".obj".
                        wildcard = Mid(excludefiles(x).ToString, 1, 2)
                        excluded_ext = getext(excludefiles(x).ToString)
                        If wildcard = "*." Then
                            ' This is a substring search of the file's extension inside the
                            ' entry's extension, not an equality test. With "*.obj", a file
                            ' "x.obj" matches, and so does "x.o", because ".o" occurs inside
                            ' ".obj". A file with no extension matches no entry.
                            If getext(filestr) <> "" AndAlso InStrRev(excluded_ext, getext(filestr)) <> 0 Then
                                TrackerStatus = "P"
                            End If
                        End If

                    Next
                End If

            End If

            If filestr <> "" Then
                Dim permitfiles
                Dim wildcard As String
                Dim permitted_ext As String
                permitfiles = Split(pad_semicolon(permitlist.Text), ";")
                ' Uses the same matching as the exclude list, but a hit sets "R". Because this
                ' loop runs after the exclude loop, a file that matches both lists is tracked.
                If UBound(permitfiles) <> 0 Then
                    If permitlist.Text.Substring(Len(permitlist.Text) - 1, 1) <> ";" Then
                        permitlist.Text = permitlist.Text + ";"
                    End If
                    For x = 0 To UBound(permitfiles) - 1
                        wildcard = Mid(permitfiles(x).ToString, 1, 2)
                        permitted_ext = getext(permitfiles(x).ToString)
                        If wildcard = "*." Then
                            If getext(filestr) <> "" AndAlso InStrRev(permitted_ext, getext(filestr)) <> 0 Then
                                TrackerStatus = "R"
                            End If
                        End If
                    Next
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the text from the last "." to the end, dot included, or "" when there is no dot, so
    ''' "C:\src\a.b.c" gives ".c". A dot in a folder name counts too: "C:\d.x\file" gives ".x\file".
    ''' On Error Resume Next lets any failure fall through, and the input is then added to
    ''' errorlistbox.
    ''' </summary>
    Function getext(ByVal str As Object) As Object
        On Error Resume Next
        Dim ch As Integer = 0
        Dim retstr As Object
        ch = InStrRev(str, ".")
        If ch <> 0 Then
            retstr = (str.ToString.Substring(ch - 1, Len(str) - (ch - 1)))
        Else
            retstr = ""
        End If
        If Err.Number <> 0 Then
            Me.errorlistbox.Items.Add(str)
        End If
        Return retstr
    End Function

    ''' <summary>
    ''' Clears both path lists and the grid, then rebuilds the file list through update_filelist.
    ''' Once ListBox2 is cleared, the next event on a path records it again.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.ListBox1.Items.Clear()
        Me.ListBox2.Items.Clear()
        Me.DataGridView1.Rows.Clear()
        update_filelist("")

    End Sub

    ''' <summary>
    ''' Writes each path in ListBox1 to the chosen file, one per line. CreateText replaces any file
    ''' that already exists there.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x
        Dim filepath As Object
        Dim file As System.IO.StreamWriter
        If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName.ToString.Length > 0 Then
            filepath = SaveFileDialog1.FileName.ToString
            file = System.IO.File.CreateText(filepath)
            For x = 0 To ListBox1.Items.Count - 1
                file.WriteLine(ListBox1.Items.Item(x).ToString)
            Next
            file.Flush()
            file.Close()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole of TextBox1, including any semicolon-separated list, with the single
    ''' chosen folder.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso FolderBrowserDialog1.SelectedPath.ToString.Length > 0 Then
            Me.TextBox1.Text = FolderBrowserDialog1.SelectedPath.ToString
        End If

    End Sub

    ''' <summary>
    ''' May be called from any thread. Off the UI thread it calls itself again through Me.Invoke,
    ''' which blocks until the label has been set. Refresh repaints the strip at once instead of
    ''' waiting for the message loop.
    ''' </summary>
    Sub showmessage(ByVal txtstr As String)

        If StatusStrip1.InvokeRequired Then
            Dim d As New showmessage_callback(AddressOf showmessage)
            Me.Invoke(d, New Object() {txtstr})
        Else
            ToolStripStatusLabel1.Text = txtstr
            StatusStrip1.Refresh()
        End If

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MultipleDirectory.Show()

    End Sub

    ''' <summary>
    ''' Runs only when TextBox1 holds text. It disables every settings control so the lists and
    ''' server fields cannot change while watchers run. It then saves the settings through
    ''' update_registry and starts one watcher per non-empty path.
    ''' </summary>
    Private Sub DiffTracker_StartTracking(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox1.Text.Length > 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
            TextBox1.Enabled = False
            excludelist.Enabled = False
            permitlist.Enabled = False
            DiffstoreLocation.Enabled = False
            ServerIP.Enabled = False
            ftp_user.Enabled = False
            ftp_pass.Enabled = False
            Button8.Enabled = False
            ComboBox1.Enabled = False
            ComboBox2.Enabled = False
            Button7.Enabled = False
            Button9.Enabled = False
            ToolStripTextBox1.Enabled = False
            ToolStripTextBox2.Enabled = False
            ToolStripTextBox3.Enabled = False
            TrackPathToolStripMenuItem.Enabled = False
            Dim pathlist
            Dim path
            Dim i As Object
            Dim x As Object
            ' Splitting "C:\a;C:\b;" gives "C:\a", "C:\b" and "", and the empty entry is skipped
            ' below.
            pathlist = Split(TextBox1.Text, ";", , CompareMethod.Text)
            update_registry()
            i = UBound(pathlist)
            For x = 0 To i
                path = pathlist(x)
                If path <> "" Then
                    If Mid(path, Len(path), 1) = ";" Then
                        path = Mid(path, 1, Len(path) - 1)
                    End If
                    Multi_Difftracker_StartTracking(path)
                    ' Global_Tracking_Status becomes "R" only if at least one path was non-empty.
                    Global_Tracking_Status = "R"
                End If
            Next
        End If
    End Sub

    ' The watchers that the start started, so that the pause can stop them.
    Dim watchers As New List(Of FileSystemWatcher)

    Sub Multi_Difftracker_StartTracking(ByVal path)
        Dim watcher As New FileSystemWatcher()
        watcher.Path = path
        watcher.IncludeSubdirectories = True
        ' Watch for changes in LastWrite times and in file names. A read of a file is not a
        ' change, and the program reads the files it copies.
        watcher.NotifyFilter = NotifyFilters.LastWrite _
           Or NotifyFilters.FileName
        ' The handlers run one at a time on the form's thread.
        watcher.SynchronizingObject = Me

        ' Add event handlers.
        AddHandler watcher.Changed, AddressOf OnChanged
        AddHandler watcher.Created, AddressOf OnCreated
        AddHandler watcher.Deleted, AddressOf OnDeleted
        AddHandler watcher.Renamed, AddressOf OnRenamed

        ' Begin watching.
        watcher.EnableRaisingEvents = True
        ' Stored so that DiffTracker_PauseTracking can dispose it and stop its events.
        watchers.Add(watcher)
    End Sub

    Private Sub DiffTracker_RestoreWindow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RestoreWindow()
    End Sub

    ''' <summary>
    ''' Reverses StartTracking. Disposing and clearing every watcher means a later start does not
    ''' put a second set of watchers on the same paths. The handler then re-enables the controls,
    ''' sets the status to "P", saves the settings and refreshes the service status.
    ''' </summary>
    Private Sub DiffTracker_PauseTracking(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox1.Text.Length > 0 Then
            For Each watcher As FileSystemWatcher In watchers
                watcher.Dispose()
            Next
            watchers.Clear()
            Button1.Enabled = True
            Button2.Enabled = True
            TextBox1.Enabled = True
            excludelist.Enabled = True
            permitlist.Enabled = True
            DiffstoreLocation.Enabled = True
            ServerIP.Enabled = True
            ftp_user.Enabled = True
            ftp_pass.Enabled = True
            Button8.Enabled = True
            ComboBox1.Enabled = True
            ComboBox2.Enabled = True
            Button7.Enabled = True
            Button9.Enabled = True
            ToolStripTextBox1.Enabled = True
            ToolStripTextBox2.Enabled = True
            ToolStripTextBox3.Enabled = True
            TrackPathToolStripMenuItem.Enabled = True
            Global_Tracking_Status = "P"
            update_registry()
            GetServiceStatus()
        End If
    End Sub

    ''' <summary>
    ''' Hides and disposes the tray icon before exiting so that it does not linger in the
    ''' notification area.
    ''' </summary>
    Private Sub DiffTracker_ExitTracking(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            NotifyIcon1.Visible = False
            NotifyIcon1.Dispose()
            Application.Exit()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.Exit()
    End Sub

    ''' <summary>
    ''' runpause must run first because it sets TrackerStatus for this path. A path is recorded only
    ''' if the file still exists and ListBox2 does not yet hold it. Events for folders fail the
    ''' File.Exists test and are dropped.
    ''' </summary>
    Private Sub OnCreated(ByVal source As Object, ByVal e As FileSystemEventArgs)
        Dim str As String = e.FullPath.ToString
        runpause(str)
        If TrackerStatus.Contains("P") = False Then
            If System.IO.File.Exists(str) = True Then
                If Me.ListBox2.Items.Contains(str) = False Then
                    Me.ListBox1.Items.Add(str)
                    Me.ListBox2.Items.Add(str)
                    ' A watcher without a SynchronizingObject raises its events on a worker thread;
                    ' there, grid and file list updates are marshalled to the UI thread through Invoke.
                    If Me.DataGridView1.InvokeRequired Then
                        Dim d As New update_gridCallback(AddressOf update_grid)
                        Me.Invoke(d, New Object() {"Created", str, ""})
                        Dim c As New update_filelistcallback(AddressOf update_filelist)
                        Me.Invoke(c, New Object() {""})
                    Else
                        update_grid("Created", str, "")
                        update_filelist("")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The status bar shows the deletion before any filter applies, so excluded files are reported
    ''' too. Only a path already in ListBox1 is removed from both lists, logged in the grid and
    ''' passed to DiffStore_Processor with "DEL".
    ''' </summary>
    Private Sub OnDeleted(ByVal source As Object, ByVal e As FileSystemEventArgs)
        Dim str As String = e.FullPath.ToString
        showmessage("Deleted:" & str)
        runpause(str)
        If TrackerStatus.Contains("P") = False Then
            If Me.ListBox1.Items.Contains(str) = True Then
                Me.ListBox1.Items.Remove(str)
                Me.ListBox2.Items.Remove(str)
                If Me.DataGridView1.InvokeRequired Then
                    Dim d As New update_gridCallback(AddressOf update_grid)
                    Me.Invoke(d, New Object() {"DELETED", str, ""})
                    Dim c As New update_filelistcallback(AddressOf update_filelist)
                    Me.Invoke(c, New Object() {""})
                    Dim di As New DiffStore_ProcessorCallBack(AddressOf DiffStore_Processor)
                    Me.Invoke(di, New Object() {"DEL", str})
                Else
                    update_grid("Deleted", str, "")
                    update_filelist("")
                    DiffStore_Processor("DEL", str)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like OnCreated but logs "Modified". A file saved many times is logged once, because
    ''' ListBox2 holds it after the first event.
    ''' </summary>
    Private Sub OnChanged(ByVal source As Object, ByVal e As FileSystemEventArgs)

        Dim str As String = e.FullPath.ToString
        runpause(str)
        If TrackerStatus.Contains("P") = False Then
            If System.IO.File.Exists(str) = True Then
                If Me.ListBox2.Items.Contains(str) = False Then
                    Me.ListBox1.Items.Add(str)
                    Me.ListBox2.Items.Add(str)
                    If Me.DataGridView1.InvokeRequired Then
                        Dim d As New update_gridCallback(AddressOf update_grid)
                        Me.Invoke(d, New Object() {"Modified", str, ""})
                        Dim c As New update_filelistcallback(AddressOf update_filelist)
                        Me.Invoke(c, New Object() {""})
                    Else
                        update_grid("Modified", str, "")
                        update_filelist("")
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' runpause receives "old|new" as one string, so getext works on the text after its last dot,
    ''' normally the new name's extension. The lists swap the old path for the new one only when the
    ''' old path was recorded. The grid, however, gets a "Renamed" row with "old|new" whenever the
    ''' new file exists. Exceptions from the marshalled updates are discarded.
    ''' </summary>
    Private Sub OnRenamed(ByVal source As Object, ByVal e As RenamedEventArgs)
        Dim str As Object
        str = e.OldFullPath.ToString & "|" & e.FullPath.ToString
        runpause(str)
        If TrackerStatus.Contains("P") = False Then
            If System.IO.File.Exists(e.FullPath.ToString) = True Then
                If Me.ListBox2.Items.Contains(e.OldFullPath.ToString) = True Then
                    Me.ListBox1.Items.Remove(e.OldFullPath.ToString)
                    Me.ListBox1.Items.Add(e.FullPath.ToString)
                    Me.ListBox2.Items.Remove(e.OldFullPath.ToString)
                    Me.ListBox2.Items.Add(e.FullPath.ToString)
                End If
                If Me.DataGridView1.InvokeRequired Then
                    Try
                        Dim d As New update_gridCallback(AddressOf update_grid)
                        Me.Invoke(d, New Object() {"Renamed", str, ""})
                        Dim c As New update_filelistcallback(AddressOf update_filelist)
                        Me.Invoke(c, New Object() {""})
                    Catch

                    End Try
                Else
                    update_grid("Renamed", str, "")
                    update_filelist("")
                End If
            End If
        End If
    End Sub


End Class
