Imports System.Security.Cryptography
Imports System.IO

Partial Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub StatusStrip1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusStrip1.DoubleClick
        ' Flips the log display, then lays the form out again so the change shows.
        If log_on Then
            log_on = False
        Else
            log_on = True
        End If
        Reposition_All_Elements()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' we can not let it has a transaction with different parameters, (such as the first transaction is a copy,
        ' the next one is paste. Seriously , it is not (honestly it can not)
        ' we just put it on queue (listbox2) then wait for each line to be processed.

        ' perform Queue monitoring
        ' if the queue count increase then Transfer
        ' if the queue count is not increasing then process with lucid mode
        GetServiceStatus()
        ' new_queue is the last index, so an empty queue gives -1 and two items give 1.
        ' old_queue takes this value at the end of every tick, so a file that joins an empty
        ' queue reads as growth and waits one tick.
        new_queue = ListBox2.Items.Count - 1
        ' Seeded only on the first tick.
        If old_queue Is Nothing Then old_queue = new_queue ' init

        ' if the old queue is not equal with the new queue
        ' then the file pool are increased and will be transfered
        ' regardless of the file handle will be tracked by __FlleSystemWatcher__EVENTS

        If old_queue <> new_queue Then
            transfer_status = "P"
        Else
            ' if the old and new queue number are equal , then the
            ' tracking is not progress. The transfer is declared as Transfered (T)

            transfer_status = "T"

        End If
        ' if the old tracker status is same as current status , then declare it as "I"
        ' meaning the prerequisite status is ready to be performed.


        If TrackerStatus = oldTrackerStatus Then TrackerStatus = "I"
        oldTrackerStatus = TrackerStatus
        old_queue = new_queue
        ' This runs after old_queue is updated, so an empty queue leaves -1 for the next tick.
        If ListBox2.Items.Count = 0 Then ' file queue is emtpy
            If TrackerStatus = "T" Then TrackerStatus = "I"
            Exit Sub
        End If

        ' "P" means the queue grew since the last tick. Nothing is copied until the count holds
        ' steady for one whole tick.
        Select Case transfer_status.ToUpper
            Case "P"

            Case "T"

                TrackerStatus = "T"
                Dim nextfile As String
                Dim dsloc As String
                Dim willversioning As Boolean
                Dim willdelete As Boolean
                ' Only the last item in the queue is handled per tick.
                nextfile = ListBox2.Items(ListBox2.Items.Count - 1)
                dsloc = DiffstoreLocation.Text
                willversioning = DS_FileVersioning.Checked
                willdelete = DS_SaveDelete.Checked

                ' In state "A" nothing is copied. The tick only probes the store, polling every 15
                ' s while it is missing and returning to 300 ms once it is found.
                If failed_status = "A" Then ' need to write on Diffstore
                    TrackerStatus = "S" ' store
                    Me.Text = "DiffTracker [Detecting Diffstore]"
                    If Directory.Exists(dsloc) = True Then ' verify datastore location make sure its accessible
                        ' Reaching the store clears the failure count and state, so the "S"
                        ' caption starts again from zero.
                        failed_counter = 0
                        failed_status = "N"
                        TrackerStatus = "T"
                        ' The fast poll rate resumes once the store is back.
                        Timer1.Interval = 300

                    Else
                        Me.Text = "DiffTracker [Store Mode]"
                        ' While the store cannot be reached, polling slows to 15 s.
                        Timer1.Interval = 15000
                    End If
                Else
                    If willversioning Then
                        DiffStore_Transfer(nextfile, dsloc, willversioning, willdelete)

                    End If
                End If
                update_filelist("")

            Case Else


        End Select

    End Sub

    ''' <summary>
    ''' The order of these items fixes the indexes used in GetServiceStatus: 0 Restore, 1 Stop, 2
    ''' Start, 3 the separator, 4 Exit. Inserting or moving an item shifts which one gets enabled.
    ''' </summary>
    Private Sub CreateMenu()

        Try
            mobContextMenu.MenuItems.Add(New MenuItem("Restore", New EventHandler(AddressOf DiffTracker_RestoreWindow)))
            mobContextMenu.MenuItems.Add(New MenuItem("Stop Tracking", New EventHandler(AddressOf DiffTracker_PauseTracking)))
            mobContextMenu.MenuItems.Add(New MenuItem("Start Tracking", New EventHandler(AddressOf DiffTracker_StartTracking)))
            mobContextMenu.MenuItems.Add("-")
            mobContextMenu.MenuItems.Add(New MenuItem("Exit", New EventHandler(AddressOf DiffTracker_ExitTracking)))

        Catch ex As Exception

            Throw ex

        End Try
    End Sub
    Private Sub GetServiceStatus()
        'Monitor the tracking-status and if its "P," change the tray icon.

        Try
            Select Case TrackerStatus

                Case "P"
                    NotifyIcon1.Icon = My.Resources.diffT_disable02
                    mobContextMenu.MenuItems(0).Enabled = True
                    mobContextMenu.MenuItems(1).Enabled = False 'Pause Tracking
                    mobContextMenu.MenuItems(2).Enabled = True
                    mobContextMenu.MenuItems(3).Enabled = True
                    tracking_caption = "SKIPPED"
                Case "R"
                    'tracking is running
                    NotifyIcon1.Icon = My.Resources.diffT_main
                    mobContextMenu.MenuItems(0).Enabled = True
                    mobContextMenu.MenuItems(1).Enabled = True 'Pause Tracking
                    mobContextMenu.MenuItems(2).Enabled = False
                    mobContextMenu.MenuItems(3).Enabled = True
                    tracking_caption = "TRACKING"
                Case "T"
                    NotifyIcon1.Icon = My.Resources.diffT_transfer
                    tracking_caption = "TRANSFERING"
                    If DS_FileVersioning.Checked <> True Then
                        ' Without versioning the "T" state shows the queue size instead of
                        ' "TRANSFERING".
                        tracking_caption = "STORED:" & ListBox2.Items.Count.ToString & " file(s). Idle"
                    End If

                Case "I"
                    NotifyIcon1.Icon = My.Resources.diffT_Idle
                    tracking_caption = "IDLE"

                Case "S"
                    NotifyIcon1.Icon = My.Resources.diffT_transfer
                    ' In store mode the count comes from failed_counter, not from the queue.
                    tracking_caption = "STORED:" & failed_counter & " file(s). Idle"


            End Select

            ' This runs after the Select so that a global pause overrides whatever icon, menu
            ' state and caption the tracker status set. Button1 is usable only while paused.
            If Global_Tracking_Status = "P" Then
                NotifyIcon1.Icon = My.Resources.diffT_disable02
                mobContextMenu.MenuItems(0).Enabled = True
                mobContextMenu.MenuItems(1).Enabled = False 'Pause Tracking
                mobContextMenu.MenuItems(2).Enabled = True
                mobContextMenu.MenuItems(3).Enabled = True
                tracking_caption = "PAUSED TRACKING"
                Button1.Enabled = True
            Else
                Button1.Enabled = False

            End If
            Me.Text = "DiffTracker [" & tracking_caption & "]"
            ' NotifyIcon.Text must stay under 64 characters, or setting it throws and lands in the
            ' Catch below. The version and the "STORED:" captions add to the length.
            NotifyIcon1.Text = "DiffTracker " & version_number & vbCrLf &
            "Status :" & tracking_caption

        Catch ex As Exception

            MsgBox("something wrong!")

        End Try


    End Sub

    Private Sub StartTrackingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartTrackingToolStripMenuItem.Click
        DiffTracker_StartTracking(sender, e)
    End Sub

    Private Sub PauseTrackingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseTrackingToolStripMenuItem.Click
        DiffTracker_PauseTracking(sender, e)
    End Sub

    Private Sub VersionInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionInfoToolStripMenuItem.Click

        SplashScreen1.Show()


    End Sub

    ''' <summary>
    ''' Each list has a form box and a tray menu box; pressing Enter in either
    ''' one pads it and copies it to its partner (exclude_app with box 1, excludelist with 2,
    ''' permitlist with 3, TextBox1 with 4).
    ''' </summary>
    Private Sub exclude_app_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles exclude_app.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            exclude_app.Text = pad_semicolon(exclude_app.Text)
            ToolStripTextBox1.Text = exclude_app.Text
        End If
    End Sub

    ''' <summary>
    ''' Adds a trailing ";" only to non-empty text: "call1" becomes "call1;", "call1;" is unchanged
    ''' and "" stays "".
    ''' </summary>
    Function pad_semicolon(ByVal str)
        ' if input is "call1" then output must be "call1;"
        ' add semicolon when typing is enter

        ' if the last string is ";"  then do nothing (already padded) 
        If Len(str) > 0 AndAlso Mid(str, Len(str), 1) <> ";" Then
            ' if the last string is not padded semicolon then pad semicolon
            pad_semicolon = str & ";"
        Else
            ' if the last string is padded semicolon then do nothing 
            pad_semicolon = str

        End If
        Return pad_semicolon

    End Function
    Private Sub ToolStripTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ToolStripTextBox1.Text = pad_semicolon(ToolStripTextBox1.Text)
            exclude_app.Text = ToolStripTextBox1.Text
        End If
    End Sub

    Private Sub excludelist_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles excludelist.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            excludelist.Text = pad_semicolon(excludelist.Text)
            ToolStripTextBox2.Text = excludelist.Text
        End If
    End Sub

    Private Sub ToolStripTextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox2.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ToolStripTextBox2.Text = pad_semicolon(ToolStripTextBox2.Text)
            excludelist.Text = ToolStripTextBox2.Text
        End If
    End Sub

    Private Sub permitlist_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles permitlist.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            permitlist.Text = pad_semicolon(permitlist.Text)
            ToolStripTextBox3.Text = permitlist.Text
        End If
    End Sub

    Private Sub ToolStripTextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox3.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ToolStripTextBox3.Text = pad_semicolon(ToolStripTextBox3.Text)
            permitlist.Text = ToolStripTextBox3.Text
        End If
    End Sub

    Private Sub ToolStripTextBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox4.Click

    End Sub

    Private Sub ToolStripTextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox4.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ToolStripTextBox4.Text = pad_semicolon(ToolStripTextBox4.Text)
            TextBox1.Text = ToolStripTextBox4.Text
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            TextBox1.Text = pad_semicolon(TextBox1.Text)
            ToolStripTextBox4.Text = TextBox1.Text
        End If
    End Sub

    Public Delegate Sub DiffStore_ProcessorCallBack(ByVal action As String, ByVal parameter As String)
    Public Delegate Sub showmessage_callback(ByVal action As String)
    Public Delegate Sub update_filelistcallback(ByVal text As String)
    Public Delegate Sub update_gridCallback(ByVal action As String, ByVal location As String, ByVal creator As String)
End Class
