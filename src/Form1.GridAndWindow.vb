' Keeps a grid of file events (created, deleted, modified, renamed) up to date and manages the
' form's tray behaviour. update_grid shortens each path by replacing TextBox1's text with "...",
' then either appends a row or relabels and recolours the first matching row. Before a row's
' status cell is overwritten, update_count reads the old status and moves the shared counters
' c_cnt, d_cnt, m_cnt and r_cnt between categories. The tab captions are then rebuilt from those
' counters. Load restores saved settings and the tray menu; minimising hides the form into the
' tray, and RestoreWindow brings it back.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub update_grid(ByVal action As String, ByVal location As String, ByVal creator As String)

        Dim icount As Integer = 0
        Dim lastrow As Integer
        Dim modified_done As Integer = 0
        ' Taken before any row is added, so the final scroll lands on the row that was last before
        ' this call, not on a row appended here.
        lastrow = DataGridView1.RowCount - 1

        ' Applied to the whole string, so for a rename both halves of "old|new" are shortened
        ' before matching.
        location = Replace(location, TextBox1.Text, "...")

        Select Case UCase(action)
            Case "CREATED"
                ' update_count runs after the add, so it sees "Created" as both old and new status
                ' and increments c_cnt.
                icount = DataGridView1.Rows.Add(action, location, Now)
                update_count(icount, UCase(action))

            Case "DELETED"

                For icount = 0 To lastrow
                    ' Rows already marked Deleted are passed over, so a second delete of the same
                    ' path changes nothing.
                    If DataGridView1.Rows.Item(icount).Cells(1).Value = location And UCase(DataGridView1.Rows.Item(icount).Cells(0).Value) <> "DELETED" Then
                        update_count(icount, UCase(action))
                        DataGridView1.Rows(icount).DefaultCellStyle.BackColor = Color.Red
                        DataGridView1.Rows.Item(icount).Cells(0).Value = "Deleted"
                        ' Lets the grid repaint while a burst of events is being handled.
                        Application.DoEvents()
                        Exit For
                    End If
                Next


            Case "MODIFIED"

                For icount = 0 To lastrow
                    ' A row already marked Modified is skipped. If no other row matches, the
                    ' fallback below adds a fresh row, so each repeat modification counts again.
                    If DataGridView1.Rows.Item(icount).Cells(1).Value = location And UCase(DataGridView1.Rows.Item(icount).Cells(0).Value) <> "MODIFIED" Then
                        update_count(icount, UCase(action))
                        modified_done = 1
                        DataGridView1.Rows(icount).DefaultCellStyle.BackColor = Color.GreenYellow
                        DataGridView1.Rows.Item(icount).Cells(0).Value = "Modified"
                        Application.DoEvents()
                        Exit For
                    End If
                Next
                If modified_done = 0 Then
                    icount = DataGridView1.Rows.Add(action, location, Now)
                    DataGridView1.Rows(icount).DefaultCellStyle.BackColor = Color.GreenYellow
                    Application.DoEvents()
                    update_count(icount, UCase(action))
                End If

            Case "RENAMED"

                ' location must hold the old and new paths separated by "|"; the old path finds
                ' the row and the new path replaces its path cell.
                Dim parts As Object = Split(location, "|")
                Dim first As Object = parts(0)
                Dim second As Object = parts(1)

                For icount = 0 To lastrow
                    If DataGridView1.Rows.Item(icount).Cells(1).Value = first And UCase(DataGridView1.Rows.Item(icount).Cells(0).Value) <> "RENAMED" Then
                        update_count(icount, UCase(action))
                        DataGridView1.Rows(icount).DefaultCellStyle.BackColor = Color.Yellow
                        DataGridView1.Rows.Item(icount).Cells(0).Value = "Renamed"
                        DataGridView1.Rows.Item(icount).Cells(1).Value = second
                        Application.DoEvents()
                        Exit For
                    End If
                Next


        End Select


        TabPage3.Text = c_cnt & ":Created"
        TabPage4.Text = d_cnt & ":Deleted"
        TabPage5.Text = m_cnt & ":Modified"
        TabPage6.Text = r_cnt & ":Renamed"

        DataGridView1.FirstDisplayedScrollingRowIndex = lastrow

    End Sub

    Sub update_count(ByVal rowid As Object, ByVal action As Object)

        Dim current_status As Object
        Dim new_status As Object

        ' Must be read before update_grid overwrites the status cell. For example, a row showing
        ' "Created" hit by RENAMED gives r_cnt + 1 and c_cnt - 1, so totals move between tabs
        ' rather than grow.
        current_status = UCase(DataGridView1.Rows.Item(rowid).Cells(0).Value)
        new_status = UCase(action)

        ' Pairs not listed here, such as any action on a Deleted row or RENAMED on a Renamed row,
        ' leave every counter unchanged.
        If current_status = "CREATED" And new_status = "CREATED" Then
            c_cnt = c_cnt + 1
        End If
        If current_status = "MODIFIED" And new_status = "MODIFIED" Then
            m_cnt = m_cnt + 1
        End If

        If current_status = "CREATED" And new_status = "RENAMED" Then
            r_cnt = r_cnt + 1
            c_cnt = c_cnt - 1
        End If
        If current_status = "MODIFIED" And new_status = "RENAMED" Then
            r_cnt = r_cnt + 1
            m_cnt = m_cnt - 1
        End If

        If current_status = "RENAMED" And new_status = "DELETED" Then
            d_cnt = d_cnt + 1
            r_cnt = r_cnt - 1
        End If
        If current_status = "CREATED" And new_status = "DELETED" Then
            d_cnt = d_cnt + 1
            c_cnt = c_cnt - 1
        End If
        If current_status = "MODIFIED" And new_status = "DELETED" Then
            d_cnt = d_cnt + 1
            m_cnt = m_cnt - 1
        End If


        If current_status = "CREATED" And new_status = "MODIFIED" Then
            m_cnt = m_cnt + 1
            c_cnt = c_cnt - 1
        End If
        If current_status = "RENAMED" And new_status = "MODIFIED" Then
            m_cnt = m_cnt + 1
            r_cnt = r_cnt - 1
        End If

    End Sub

    Private Sub update_filelist(ByVal text As String)

        ' Reflects ListBox2's count at the time of the call, so it must be called again whenever
        ' the queue changes.
        Label1.Text = "Transfer Queue : " & ListBox2.Items.Count.ToString()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NotifyIcon1.Icon = Me.Icon
        ' CreateMenu fills this menu before it is attached to the tray icon.
        mobContextMenu = New System.Windows.Forms.ContextMenu()
        CreateMenu()
        NotifyIcon1.ContextMenu = mobContextMenu
        TabPage3.Text = "0:Created"
        TabPage4.Text = "0:Deleted"
        TabPage5.Text = "0:Modified"
        TabPage6.Text = "0:Renamed"

        ' If reading saved settings fails, the error is swallowed and the toolbar boxes keep
        ' whatever was copied before the failure.
        Try
            read_registry()
            ToolStripTextBox4.Text = TextBox1.Text
            ToolStripTextBox1.Text = exclude_app.Text
            ToolStripTextBox2.Text = excludelist.Text
            ToolStripTextBox3.Text = permitlist.Text
        Catch ex As Exception
        End Try


        ' Values other than "1" to "3" leave no radio button checked by this code.
        Select Case exclude_ext
            Case "1"
                RadioButton1.Checked = True
            Case "2"
                RadioButton2.Checked = True
            Case "3"
                RadioButton3.Checked = True
        End Select

    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        If Me.WindowState = FormWindowState.Minimized Then
            ' Under Mono, RestoreWindow's Show raises Resize while the window still reads as
            ' minimised; it is in the tray then, and is being brought back, not hidden again.
            If Not Me.NotifyIcon1.Visible Then
                ' Showing the icon first is what marks the form as being in the tray for the check
                ' above.
                Me.NotifyIcon1.Visible = True
                Me.Hide()
            End If
        Else
            ' Runs on every non-minimised resize, including the restore to Normal.
            Reposition_All_Elements()

        End If
    End Sub

    Private Sub RestoreWindow()
        Me.Show()
        ' Hidden only after Show, so the Resize that Show raises still finds the icon visible and
        ' does not hide the form again.
        Me.NotifyIcon1.Visible = False
        Me.WindowState = FormWindowState.Normal
        Me.Focus()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        RestoreWindow()
    End Sub

    Private Sub MenuItem1_Click(sender As Object, e As EventArgs)
        ' Restores the form the same way as double-clicking the tray icon.
        RestoreWindow()

    End Sub
    Private Sub MenuItem2_Click(sender As Object, e As EventArgs)

        ' Closes all forms and ends the application's message loop.
        Application.Exit()

    End Sub

End Class
