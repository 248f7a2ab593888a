Imports System.IO

''' <summary>
''' Drives the running tracker's Form1 end to end through a shared ProgramFixture: each test makes
''' files in fresh folders, starts tracking, and reads the grid, list boxes, tab texts and labels
''' back on the form's thread through OnUi. Reset runs before each test because the tests in the
''' Program collection share one fixture and its form. Where the watcher or a dialog would not act
''' on its own, the tests raise protected events by reflection or answer dialogs through Answering,
''' with False as a cancel. WaitUntil polls until the asynchronous handlers catch up.
''' </summary>
<Collection("Program")>
Public Class TrackingTests
    Private ReadOnly p As ProgramFixture
    Private ReadOnly f As Form1

    Public Sub New(ByVal p As ProgramFixture)
        Me.p = p
        f = p.Form
        ' xUnit builds a new TrackingTests for every test while the collection fixture lives on,
        ' so state left by an earlier test is cleared here.
        p.Reset()
    End Sub

    ''' <summary>The status and colour of the grid row for a location, or Nothing.</summary>
    Private Function Row(ByVal location As String) As Object
        ' Column 1 holds the shown location and column 0 the status, and the first matching row
        ' wins; a created row with no back colour gives "Created/0", since an empty Color is named
        ' "0".
        For Each r As DataGridViewRow In f.DataGridView1.Rows
            If CStr(r.Cells(1).Value) = location Then Return CStr(r.Cells(0).Value) & "/" & r.DefaultCellStyle.BackColor.Name
        Next
        Return Nothing
    End Function

    ''' <summary>The tab texts, their counts raised by added; read on the form's thread.</summary>
    Private Function Counts(Optional ByVal added As Integer = 0) As String()
        ' Each tab text has the form count:label, and the count is parsed and raised, so
        ' "2:Deleted" with added 1 becomes "3:Deleted"; the four tabs are read in order from
        ' TabPage3 to TabPage6.
        Return {f.TabPage3.Text, f.TabPage4.Text, f.TabPage5.Text, f.TabPage6.Text}.Select(Function(t) (CInt(t.Split(":"c)(0)) + added) & ":" & t.Split(":"c)(1)).ToArray()
    End Function

    Private Sub Enter(ByVal box As Control)
        ' The protected OnKeyPress is called by reflection with a carriage return, which raises
        ' the box's KeyPress handlers as if Enter had been pressed.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyPressEventArgs(ControlChars.Cr)})
    End Sub

    <Fact>
    Public Sub RecordsCreatedModifiedRenamedAndDeletedFiles()
        Dim dir As String = ProgramFixture.NewFolder()
        Dim old As String = ProgramFixture.MakeFile(dir, "m.txt")
        ProgramFixture.MakeFile(dir, "r2.txt")
        ' The expected counts are taken before tracking starts, so each of the four tab counts
        ' must rise by exactly one during this test.
        Dim expected As String() = p.OnUi(Function() Counts(1))
        p.StartTracking(dir)

        ProgramFixture.MakeFile(dir, "c.txt")
        Assert.True(p.WaitUntil(Function() Row(".../c.txt") = "Created/0"), "step 1")
        ' No other test renames, so no rename is counted yet.
        Assert.Equal("0:Renamed", p.OnUi(Function() f.TabPage6.Text))
        File.AppendAllText(old, "more")
        ' m.txt existed before tracking started, so appending to it marks it Modified in
        ' GreenYellow rather than Created.
        Assert.True(p.WaitUntil(Function() Row(".../m.txt") = "Modified/GreenYellow"), "step 2")
        ' r.txt is made and recorded first because it is the old name of the rename raised below.
        Assert.True(p.Recorded(ProgramFixture.MakeFile(dir, "r.txt")), "step 3")
        ' Mono's watcher reports a rename as a creation and a deletion, so the watcher's Renamed
        ' event is raised here as Windows raises it; the new name exists from before the start.
        Dim watchers As List(Of FileSystemWatcher) = GetType(Form1).GetField("watchers", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
        ' RenamedEventArgs takes the new name before the old, so r.txt is reported as renamed to
        ' r2.txt and its row is then looked up by r2.txt.
        GetType(FileSystemWatcher).GetMethod("OnRenamed", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(watchers(0), {New RenamedEventArgs(WatcherChangeTypes.Renamed, dir, "r2.txt", "r.txt")})
        Assert.True(p.WaitUntil(Function() Row(".../r2.txt") = "Renamed/Yellow"), "step 4")
        Dim d As String = ProgramFixture.MakeFile(dir, "d.txt")
        ' d.txt is recorded before it is deleted so that the deletion is reported against a
        ' tracked file.
        Assert.True(p.Recorded(d), "step 5")
        File.Delete(d)
        Assert.True(p.WaitUntil(Function() Row(".../d.txt") = "Deleted/Red"), "step 6")

        ' A handler's DoEvents can run the steps above before that handler counts its row.
        p.WaitUntil(Function() Counts().SequenceEqual(expected))
        ' The wait's result is ignored so that a mismatch fails here with both count lists shown.
        Assert.Equal(expected, p.OnUi(Function() Counts()))
        Assert.Equal("Transfer Queue : 3", p.OnUi(Function() f.Label1.Text))

        ' Written in place, a new file raises a creation and a change: it joins the queue once.
        ' The files are written apart, so that each one's two events reach the program together.
        For i As Integer = 1 To 5
            File.WriteAllText(Path.Combine(dir, i & ".txt"), "x")
            Threading.Thread.Sleep(100)
        Next
        ' The queue already held 3 entries, so five new files that each join once bring it to 8.
        Assert.True(p.WaitUntil(Function() f.ListBox2.Items.Count >= 8), "step 7")
        ' The pause lets any late duplicate event arrive, so a file queued twice would show as a
        ' count above 8.
        Threading.Thread.Sleep(1000)
        Assert.Equal("Transfer Queue : 8", p.OnUi(Function() f.Label1.Text))
    End Sub

    <Fact>
    Public Sub FiltersSkipExcludedFilesAndAppsAndPermitsWin()
        Dim dir As String = ProgramFixture.NewFolder()
        ' A doubled ";" leaves an empty entry, which is passed over.
        p.OnUi(Sub() f.excludelist.Text = "*.tmp;;*.c;")
        p.StartTracking(dir)
        ' y.c is waited for after x.tmp is made, which gives x.tmp's event time to be handled
        ' before the check.
        Dim skipped As String = ProgramFixture.MakeFile(dir, "x.tmp")
        Assert.True(p.Recorded(ProgramFixture.MakeFile(dir, "y.c")))
        Assert.False(p.OnUi(Function() f.ListBox1.Items.Contains(skipped)))

        ' Tracking is paused before the app filter changes and is started again below with that
        ' filter in force.
        p.OnUi(Sub() f.PauseTrackingToolStripMenuItem.PerformClick())
        p.OnUi(Sub()
                   f.RadioButton3.Checked = True
                   f.exclude_app.Text = "sleep"
               End Sub)
        Dim noext As String = Nothing
        ' While a process named sleep runs, files made under tracking must be skipped; the process
        ' is killed and awaited so that w.txt, made afterwards, is recorded again.
        Using app As Process = Process.Start("sleep", "30")
            p.StartTracking(dir)
            skipped = ProgramFixture.MakeFile(dir, "z.txt")
            ' A file with no extension matches no permit entry.
            noext = ProgramFixture.MakeFile(dir, "z")
            ' The 1.5 second wait gives the handlers for z.txt and z time to run while the process
            ' still exists.
            Threading.Thread.Sleep(1500)
            app.Kill()
            app.WaitForExit()
        End Using
        Assert.True(p.Recorded(ProgramFixture.MakeFile(dir, "w.txt")))
        Assert.False(p.OnUi(Function() f.ListBox1.Items.Contains(skipped) OrElse f.ListBox1.Items.Contains(noext)))

        ' One exclude entry with no ";" counts, and a file with no extension matches no entry.
        p.OnUi(Sub()
                   f.PauseTrackingToolStripMenuItem.PerformClick()
                   f.excludelist.Text = "*.tmp"
                   ' With the permit list empty, v, a file with no extension, gets through while
                   ' v.tmp is still excluded.
                   f.permitlist.Text = ""
               End Sub)
        p.StartTracking(dir)
        skipped = ProgramFixture.MakeFile(dir, "v.tmp")
        Assert.True(p.Recorded(ProgramFixture.MakeFile(dir, "v")))
        Assert.False(p.OnUi(Function() f.ListBox1.Items.Contains(skipped)))

        p.OnUi(Sub()
                   f.PauseTrackingToolStripMenuItem.PerformClick()
                   f.excludelist.Text = "*.obj"
                   ' Pressing Enter in the exclude box copies its text to ToolStripTextBox2 with a
                   ' trailing ";", so "*.obj" becomes "*.obj;".
                   Enter(f.excludelist)
               End Sub)
        Assert.Equal("*.obj;", p.OnUi(Function() f.ToolStripTextBox2.Text))
    End Sub

    <Fact>
    Public Sub PauseStopsRecording()
        Dim dir As String = ProgramFixture.NewFolder()
        p.StartTracking(dir)
        Assert.True(p.Recorded(ProgramFixture.MakeFile(dir, "a.txt")))
        p.OnUi(Sub() f.PauseTrackingToolStripMenuItem.PerformClick())
        Assert.Equal("DiffTracker [PAUSED TRACKING]", p.OnUi(Function() f.Text))
        p.StartTracking(dir)
        ' After tracking restarts, the tray menu's second item is clicked, which must stop
        ' tracking again before b.txt is made.
        p.OnUi(Sub() f.NotifyIcon1.ContextMenu.MenuItems(1).PerformClick())
        Dim late As String = ProgramFixture.MakeFile(dir, "b.txt")
        ' The sleep gives the watcher time to report b.txt if tracking were still running.
        Threading.Thread.Sleep(1500)
        Assert.False(p.OnUi(Function() f.ListBox1.Items.Contains(late)))
    End Sub

    <Fact>
    Public Sub DiffStoreKeepsCopiesVersionsAndSafeDeletes()
        Dim dir As String = ProgramFixture.NewFolder()
        Dim store As String = ProgramFixture.NewFolder()
        p.OnUi(Sub()
                   f.TabControl1.SelectedTab = f.TabPage2
                   f.FolderBrowserDialog1.SelectedPath = store
               End Sub)
        ' With the browser's path preset, an accepted Button4 browse sets the store; after the
        ' text is cleared, a cancelled browse must leave it empty.
        p.Answering(Sub() f.Button4.PerformClick())
        p.OnUi(Sub() f.DiffstoreLocation.Text = "")
        p.Answering(Sub() f.Button4.PerformClick(), False)
        Assert.Equal("", p.OnUi(Function() f.DiffstoreLocation.Text))
        p.OnUi(Sub()
                   ' read_registry brings back the store path, which shows that the accepted
                   ' browse saved it.
                   f.read_registry()
                   f.DS_FileVersioning.Checked = True
                   f.DS_SaveDelete.Checked = True
               End Sub)
        Assert.Equal(store, p.OnUi(Function() f.DiffstoreLocation.Text))
        Directory.CreateDirectory(Path.Combine(dir, "s"))
        p.StartTracking(dir)
        ' The timer is stopped so that a tick can be driven by hand and the queue observed before
        ' any copy.
        p.OnUi(Sub() f.Timer1.Stop())
        Dim source As String = ProgramFixture.MakeFile(dir, "s/a.c", "one")
        ' The copy lands at the store path followed by the source's full path, so a store at /x
        ' and a source at /d/s/a.c give /x/d/s/a.c.
        Dim copy As String = store & source
        Dim folder As String = Path.GetDirectoryName(copy)
        ' A file that joins an empty queue is copied once the queue has held for one tick.
        Assert.True(p.WaitUntil(Function() f.ListBox2.Items.Count = 1))
        ' One tick driven through the protected OnTick must leave no copy, because the queue has
        ' not yet held for a whole tick.
        p.OnUi(Sub() GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.Timer1, {EventArgs.Empty}))
        Assert.False(File.Exists(copy))
        p.OnUi(Sub() f.Timer1.Start())
        ' Stored once: the copy's own read of the file queues nothing, and a new file gets no "M" copy.
        Assert.True(p.WaitUntil(Function() File.Exists(copy) AndAlso f.ListBox2.Items.Count = 0))
        Threading.Thread.Sleep(1500)
        Assert.Equal(0, p.OnUi(Function() f.ListBox2.Items.Count))
        ' Versions carry ";M;" before the file name, and a file's first copy makes none.
        Assert.Empty(Directory.GetFiles(folder, "*;M;*"))
        File.WriteAllText(source, "two")
        Assert.True(p.WaitUntil(Function() File.ReadAllText(copy) = "two" AndAlso f.ListBox2.Items.Count = 0))
        Threading.Thread.Sleep(1500)
        ' Rewriting the source updates the copy and keeps the earlier content "one" as the single
        ' M version.
        Dim version As String = Assert.Single(Directory.GetFiles(folder, "*;M;a.c;*"))
        Assert.Equal("one", File.ReadAllText(version))
        ' The version name carries the current date as dd-MM-yyyy and the hour, each joined by
        ' ";".
        Assert.Contains(";" & Now.ToString("dd-MM-yyyy;HH-"), version)

        File.Delete(source)
        Assert.True(p.WaitUntil(Function() Not File.Exists(copy)))
        ' With safe delete on, deleting the source removes the copy but leaves a ";D;" version
        ' holding the last content "two".
        Assert.Contains(Directory.GetFiles(folder, "*;D;a.c;*"), Function(m) File.ReadAllText(m) = "two")
    End Sub

    <Fact>
    Public Sub UnreachableStoreShowsStoreMode()
        Dim dir As String = ProgramFixture.NewFolder()
        Dim blocker As String = ProgramFixture.MakeFile(dir, "file")
        p.OnUi(Sub()
                   ' The store path lies under a regular file, so it cannot be created, and the
                   ' first change then puts the program into store mode.
                   f.DiffstoreLocation.Text = Path.Combine(blocker, "store")
                   f.DS_FileVersioning.Checked = True
               End Sub)
        p.StartTracking(dir)
        ProgramFixture.MakeFile(dir, "a.txt")
        Assert.True(p.WaitUntil(Function() f.Text = "DiffTracker [Store Mode]"))
        ' Back to a reachable store, so the slow store-mode poll does not hold up the other tests.
        p.OnUi(Sub()
                   f.DiffstoreLocation.Text = dir
                   f.Timer1.Interval = 300
               End Sub)
        ' The interval is checked too, so the wait ends only once the program has left store mode
        ' and kept the 300 ms poll.
        Assert.True(p.WaitUntil(Function() f.Timer1.Interval = 300 AndAlso f.Text <> "DiffTracker [Store Mode]"))
    End Sub

    <Fact>
    Public Sub TrackedFoldersComeFromBrowseEnterAndMultipleDirectories()
        Dim a As String = ProgramFixture.NewFolder()
        Dim b As String = ProgramFixture.NewFolder()
        Dim c As String = ProgramFixture.NewFolder()
        p.OnUi(Sub() f.TabControl1.SelectedTab = f.TabPage1)
        p.OnUi(Sub() f.FolderBrowserDialog1.SelectedPath = c)
        p.Answering(Sub() f.BrowsePathToolStripMenuItem.PerformClick())
        Assert.Equal({c, c}, p.OnUi(Function() {f.TextBox1.Text, f.ToolStripTextBox4.Text}))
        p.OnUi(Sub()
                   f.ToolStripTextBox4.Text = a
                   ' Enter is sent to the inner TextBox of the toolbar box, which replaces the
                   ' path with a followed by ";", as the later check shows.
                   Enter(f.ToolStripTextBox4.TextBox)
               End Sub)
        ' A cancelled Browse leaves the path as it is.
        p.Answering(Sub() f.BrowsePathToolStripMenuItem.PerformClick(), False)
        ' Button2 is cancelled too and likewise leaves the path unchanged.
        p.Answering(Sub() f.Button2.PerformClick(), False)
        Assert.Equal(a & ";", p.OnUi(Function() f.TextBox1.Text))

        p.OnUi(Sub() f.Button1.PerformClick())
        ' PerformClick returned while the dialog is still open, so it is found among the open
        ' forms rather than through a modal result.
        Dim dialog As MultipleDirectory = p.OnUi(Function() Application.OpenForms.OfType(Of MultipleDirectory).Single())
        For Each folder As String In {b, c}
            p.OnUi(Sub() f.FolderBrowserDialog1.SelectedPath = folder)
            ' Each accepted Add New appends the browsed folder to the dialog's list.
            p.Answering(Sub() dialog.Button1.PerformClick())
        Next
        p.OnUi(Sub()
                   ' Item 2 is c, after a and b, so checking it and pressing Button2 removes c.
                   dialog.CheckedListBox1.SetItemChecked(2, True)
                   dialog.Button2.PerformClick()
               End Sub)
        ' A cancelled Add New adds nothing, not even the folder removed.
        p.Answering(Sub() dialog.Button1.PerformClick(), False)
        ' Button3 writes the list back to TextBox1 as a;b;, with each folder followed by ";".
        p.OnUi(Sub() dialog.Button3.PerformClick())
        Assert.Equal(a & ";" & b & ";", p.OnUi(Function() f.TextBox1.Text))

        p.OnUi(Sub() f.StartTrackingToolStripMenuItem.PerformClick())
        ' Starting tracking watches every folder in the list, so files in both a and b are
        ' recorded.
        Assert.True(p.Recorded(ProgramFixture.MakeFile(a, "1.txt")))
        Assert.True(p.Recorded(ProgramFixture.MakeFile(b, "2.txt")))
    End Sub

    <Fact>
    Public Sub ActionsSaveCopyAndClearTheList()
        ' TrackedFiles makes and records the files and returns their paths; each file holds its
        ' own name as text, as the copy checks below show.
        Dim files As String() = p.TrackedFiles("s1/a.txt", "s2/b.txt")

        Dim list As String = Path.Combine(ProgramFixture.NewFolder(), "list.txt")
        p.OnUi(Sub() f.SaveFileDialog1.FileName = list)
        p.Answering(Sub() f.SaveListToolStripMenuItem.PerformClick())
        ' Save List writes one tracked path per line, in the list's order.
        Assert.Equal(files, File.ReadAllLines(list))
        ' Cancelled, Save List writes nothing, not even to the file chosen before.
        File.WriteAllText(list, "kept")
        p.Answering(Sub() f.SaveListToolStripMenuItem.PerformClick(), False)
        Assert.Equal("kept", File.ReadAllText(list))

        Dim target As String = ProgramFixture.NewFolder()
        p.OnUi(Sub() f.FolderBrowserDialog1.SelectedPath = target)
        p.Answering(Sub() f.CopyFilesToolStripMenuItem.PerformClick())
        ' Copy Files keeps the s1 and s2 subfolders under the chosen target.
        Assert.Equal("a.txt", File.ReadAllText(Path.Combine(target, "s1/a.txt")))
        Assert.Equal("b.txt", File.ReadAllText(Path.Combine(target, "s2/b.txt")))
        Directory.Delete(target, True)
        p.Answering(Sub() f.CopyFilesToolStripMenuItem.PerformClick(), False)
        ' The target was removed first, so a cancelled copy that wrote anything would have
        ' recreated it.
        Assert.False(Directory.Exists(target))

        p.OnUi(Sub() f.ClearListToolStripMenuItem.PerformClick())
        Assert.Equal({0, 1}, p.OnUi(Function() {f.ListBox1.Items.Count, f.DataGridView1.Rows.Count}))
    End Sub

    <Fact>
    Public Sub TrayHidesAndRestoresAndVersionInfoShowsTheSplash()
        p.OnUi(Sub() f.WindowState = FormWindowState.Minimized)
        ' Minimising hides the form and shows the tray icon, and the tray menu's first item brings
        ' it back in the Normal state.
        Assert.True(p.WaitUntil(Function() Not f.Visible AndAlso f.NotifyIcon1.Visible))
        p.OnUi(Sub() f.NotifyIcon1.ContextMenu.MenuItems(0).PerformClick())
        Assert.True(p.WaitUntil(Function() f.Visible AndAlso Not f.NotifyIcon1.Visible AndAlso f.WindowState = FormWindowState.Normal))

        p.OnUi(Sub() f.VersionInfoToolStripMenuItem.PerformClick())
        Dim splash As SplashScreen1 = p.OnUi(Function() Application.OpenForms.OfType(Of SplashScreen1).Single())
        ' The splash's Version control is clicked through the protected OnClick, and the splash
        ' must then close and be disposed.
        p.OnUi(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(splash.Version, {EventArgs.Empty}))
        Assert.True(p.WaitUntil(Function() splash.IsDisposed))
    End Sub

    <Fact>
    Public Sub WindowKeepsItsWidthAndLaysOutItsParts()
        p.OnUi(Sub() f.Width = 500)
        ' A width of 500 ends at 640, the width the form keeps to.
        Assert.True(p.WaitUntil(Function() f.Width = 640))
        p.OnUi(Sub() f.Height = 600)
        Assert.True(p.WaitUntil(Function() f.Height = 600))
        ' At height 600 the tab control's top is 130 above the form's height and its width 25 less
        ' than the form's, giving 470 and 615.
        Assert.Equal({600 - 130, 640 - 25}, p.OnUi(Function() {f.TabControl1.Top, f.TabControl1.Width}))
    End Sub
End Class
