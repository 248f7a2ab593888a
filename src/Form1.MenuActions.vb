' Menu and button handlers for the main form. They clear, save and copy the file list held in
' ListBox1, choose the watched folder, start tracking, and store diff store settings in the
' current user's registry. ListBox1 is the shared state: saving writes its entries to a text file,
' and copying rebuilds each entry's folder path, relative to the TextBox1 root, under an output
' folder. DiffStore_Processor sends change actions to handlers using the path and checkboxes that
' Button4 saves. GetRandomString supplies the random names for new project keys.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ClearListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearListToolStripMenuItem.Click

        ListBox1.Items.Clear()
        DataGridView1.Rows.Clear()
        update_filelist("")
    End Sub

    Private Sub SaveListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveListToolStripMenuItem.Click
        Dim myFile As IO.StreamWriter
        Dim i
        Dim fspath

        ' The save only runs when the dialog is confirmed and a name is given. CreateText replaces
        ' any existing file, and each list entry becomes one line.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName.ToString.Length > 0 Then
            fspath = SaveFileDialog1.FileName.ToString
            myFile = IO.File.CreateText(fspath)
            For i = 0 To ListBox1.Items.Count - 1 Step 1
                myFile.WriteLine(ListBox1.Items(i).ToString)
            Next
            myFile.Flush()
            myFile.Close()
        End If


    End Sub

    Private Sub CopyFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyFilesToolStripMenuItem.Click
        ' With this in effect, a copy that throws (for example when File.Copy finds the target
        ' already exists) is skipped, and the loop continues to the next item.
        On Error Resume Next


        Dim i
        Dim j

        Dim file_path As String
        Dim fn
        Dim item As Object

        Dim disp_path As String

        disp_path = ""
        file_path = ""

        Dim outputpath = ""
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then outputpath = FolderBrowserDialog1.SelectedPath.ToString

        If outputpath <> "" Then

            ' The maximum is Count - 1 because Value is set to the zero-based index, so the bar is
            ' full on the last item.
            ToolStripProgressBar1.Maximum = ListBox1.Items.Count - 1



            For i = 0 To ListBox1.Items.Count - 1 Step 1
                ToolStripProgressBar1.Value = i
                item = ListBox1.Items(i).ToString
                ' The root is removed from the entry to get the relative path. For example, root
                ' C:\proj and entry C:\proj\src\a.txt give "\src\a.txt". Splitting that gives "",
                ' "src", "a.txt", and the loop keeps only the middle parts, giving disp_path
                ' "src\".
                file_path = Replace(item, TextBox1.Text, "")
                Dim path_ar = Split(file_path, IO.Path.DirectorySeparatorChar)
                disp_path = ""
                For j = 1 To UBound(path_ar) - 1 Step 1
                    disp_path = disp_path & path_ar(j) & "\"
                Next
                ' This is the position of the last separator. Moving one past it and taking the
                ' rest with Mid leaves just the file name, "a.txt" in the example above.
                fn = InStrRev(item, IO.Path.DirectorySeparatorChar)

                ' CreateDirectory also creates any missing parent folders under the output folder.
                If IO.Directory.Exists(outputpath & disp_path) = False Then IO.Directory.CreateDirectory(outputpath & "\" & disp_path)
                If fn > 0 Then fn = fn + 1
                fn = Mid(item, fn, Len(item) - fn + 1)
                IO.File.Copy(item, outputpath & "\" & disp_path & fn)

                showmessage("Copying " & outputpath & "\" & disp_path & fn & "...")
                ' This lets the progress bar and status message repaint during a long copy loop.
                Application.DoEvents()
            Next
            MsgBox("Done!")

        Else
            MsgBox("Cancelled!")
        End If
        ToolStripProgressBar1.Value = 0
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub BrowsePathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowsePathToolStripMenuItem.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso FolderBrowserDialog1.SelectedPath.ToString.Length > 0 Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath.ToString()
            ' The root folder is copied to both boxes so they show the same path.
            ToolStripTextBox4.Text = FolderBrowserDialog1.SelectedPath.ToString()
        End If
    End Sub

    Private Sub TrackToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackToolStripMenuItem.Click
        ' Tracking is started only when a root folder has been set.
        If TextBox1.Text.Length > 0 Then
            DiffTracker_StartTracking(sender, e)
        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each save creates a new project subkey named with 16 random capital letters.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\QUARAVEL\Difftracker\Projects\" & GetRandomString(16))

    End Sub

    ''' <summary>
    ''' This pads the whole-number part of Number with zeros up to the given width. Zero or a
    ''' negative number returns "00". For example, (7, 3) gives "007", while (1234, 3) is already
    ''' wider than 3 and is returned as "1234".
    ''' </summary>
    Function LeadingZeros(ByVal Number, ByVal NumberOfLeadingDigits) As Object
        If Number <= 0 Then
            LeadingZeros = "00"
        Else
            Number = CStr(Int(Number))
            Dim NumberOFDigits = Len(Number)
            If NumberOFDigits > NumberOfLeadingDigits Then
                LeadingZeros = Number
            Else
                NumberOfLeadingDigits = NumberOfLeadingDigits - NumberOFDigits
                LeadingZeros = Number
                While NumberOfLeadingDigits <> 0
                    LeadingZeros = "0" & LeadingZeros
                    NumberOfLeadingDigits = NumberOfLeadingDigits - 1
                End While
            End If
        End If

    End Function

    Function GetRandomString(ByVal Length) As Object

        ' This seeds Rnd from the system timer, so the string differs on each run.
        Randomize()
        Dim Random_String = ""
        While Length <> 0
            ' Rnd() * 26, cut down to a whole number, is 0 to 25. Adding 65 gives the character
            ' codes for "A" to "Z".
            Random_String = Random_String & Chr(Int(Rnd() * 26) + 65)
            Length = Length - 1
        End While
        GetRandomString = Random_String

    End Function

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso FolderBrowserDialog1.SelectedPath.ToString.Length > 0 Then
            DiffstoreLocation.Text = FolderBrowserDialog1.SelectedPath.ToString()
            ' The chosen path and both checkbox states are written together, so the stored
            ' preferences stay consistent with the form.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_Path", DiffstoreLocation.Text)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_FileVersioning", DS_FileVersioning.Checked)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_SafeDelete", DS_SaveDelete.Checked)
        End If
    End Sub

    Private Sub DiffStore_Processor(ByVal action As String, ByVal parameters As String)
        If DiffstoreLocation.Text <> "" Then
            Dim diffstore_path As String = DiffstoreLocation.Text
            Dim versioning As Boolean = DS_FileVersioning.Checked
            Dim safedel As Boolean = DS_SaveDelete.Checked
            showmessage(UCase(action) & ":" & parameters & "...")
            ' The action is matched without regard to case because it is converted with UCase.
            ' Here DEL passes its parameters, the store path and the safe delete flag to
            ' diffstore_remove.
            Select Case UCase(action)
                Case "ADD"


                Case "DEL"
                    diffstore_remove(parameters, diffstore_path, safedel)
                Case "MODIFIED"


                Case "RENAMED"
                    ' The parameters are expected as "old|new". A value with no "|" leaves p with
                    ' one element, so p(1) is out of range.
                    Dim p = Split(parameters, "|")
                    Dim old_name = p(0)
                    Dim new_name = p(1)

            End Select

        Else
            ' When no store path is set, the action is only logged and nothing else happens.
            showmessage("Diffstore path not set, skipping... " & UCase(action) & ":" & parameters)

        End If
        Return

    End Sub

End Class
