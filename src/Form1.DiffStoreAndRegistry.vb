' Mirrors tracked source files into a store folder, keeping each file's drive and folder layout
' under the store root, and keeps the program's settings in a per-user registry key.
' DiffStore_Transfer copies a file into the store, first keeping the existing store copy under a
' marked ";M;" name if asked to. diffstore_remove renames the store copy to a ";D;" name when the
' source is gone. Both methods take a path that is also listed in ListBox2, drop that entry when
' the work is done, report through showmessage, and record failures in the shared failed_status
' and failed_counter. The marked names use the identity values that read_registry loads into
' fields, and read_registry also writes the defaults on first run; update_registry writes the
' form's current settings back.
Imports System.IO
Imports System

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Renames the store's copy of a source file to a marked ";D;" name, but only when dosavedelete
    ''' is set and that copy exists. Otherwise it only makes sure the mirrored folder exists, and
    ''' the path stays listed.
    ''' </summary>
    Public Sub diffstore_remove(sourcefile, targetfolder, dosavedelete)
        Dim target_folderonly As String
        Dim target_dir As String
        Dim sourcefile_pos
        Dim sourcefile_name
        Dim source_file
        Dim targetdir

        target_folderonly = ""
        target_dir = ""
        ' An empty targetfolder means no store is set, so the method reports Cancelled and touches
        ' no files.
        If (targetfolder <> "") Then
            ToolStripProgressBar1.Maximum = 100
            ToolStripProgressBar1.Value = 0
            source_file = sourcefile
            ' Stripping the colon turns the drive letter into an ordinary first folder, so
            ' "C:\proj\src\a.c" becomes "C\proj\src\a.c" and lands under the store root as
            ' "C\proj\src\".
            target_dir = Replace(source_file, ":", "") 'First thing to go is the drive reference :
            ' Struct the folder only
            targetdir = Split(target_dir, IO.Path.DirectorySeparatorChar, -1, CompareMethod.Text)
            target_folderonly = "" 'Continue to create only the sub folder structure
            ' Every split part except the last one, the file name, is joined back with a trailing
            ' backslash. The example parts C, proj, src and a.c give "C\proj\src\", and a path
            ' with no separator gives an empty folder part.
            For i As Object = 0 To UBound(targetdir) - 1
                target_folderonly = target_folderonly & targetdir(i) & "\"
            Next i
            'Continue to struct the filename and its fullpath
            sourcefile_pos = InStrRev(source_file, IO.Path.DirectorySeparatorChar, -1, vbTextCompare)
            'Replicate the sub folder structure
            If (Not (System.IO.Directory.Exists(targetfolder & target_folderonly))) Then
                ' A failed folder creation is counted but does not end the method, and the file
                ' steps below run anyway.
                Try
                    showmessage("MKDIR:" & targetfolder & "\" & target_folderonly)
                    System.IO.Directory.CreateDirectory(targetfolder & "\" & target_folderonly)
                    ' failed_status holds only the outcome of the latest step, "N" after success
                    ' and "A" after failure, while failed_counter keeps adding up across calls.
                    failed_status = "N"
                    showmessage("Done!")
                Catch
                    showmessage("FAILED:" & targetfolder & "\" & target_folderonly)
                    failed_status = "A"
                    failed_counter = failed_counter + 1
                End Try
            End If
            'Constructing file and path, compensation for length
            If (sourcefile_pos > 0) Then
                ' InStrRev gives the 1-based position of the last separator, and stepping past it
                ' makes Mid start at the name. In "C:\proj\src\a.c" the separator is at 12, so Mid
                ' takes 15 - 13 + 1 = 3 characters from position 13, giving "a.c".
                sourcefile_pos = sourcefile_pos + 1
            End If
            sourcefile_name = Mid(source_file, sourcefile_pos, (Len(source_file) - sourcefile_pos + 1))
            'check if it is copyable
            If (File.Exists(targetfolder & "\" & target_folderonly & sourcefile_name)) Then
                ' Without dosavedelete, or when the store has no copy, nothing is changed and the
                ' path stays in ListBox2.
                If dosavedelete Then
                    Dim Dat As Date = Now         ' create date pattern                                         
                    Dim dat_str As String
                    ' Spaces in the formatted stamp become semicolons, so the stamp splits into
                    ' the same ;-separated fields as the rest of the name.
                    dat_str = Dat.ToString(datePatt)    ' Formate the output based on pattern                
                    dat_str = Replace(dat_str, " ", ";")
                    Dim file_n As String
                    ' With the defaults that read_registry seeds, the name is
                    ' "DT1;r1;<stamp>;D;a.c;a.c;.dsf": the identity values, the stamp, the D mark,
                    ' the file name twice, then the extension. It sits in the same folder as the
                    ' plain copy.
                    file_n = Difftracker_Version + ";" + Difftracker_Revision_Code + "1" + ";" + dat_str + ";D;" & sourcefile_name & ";" & sourcefile_name & ";" & Difftracker_File_Extension

                    Try
                        showmessage("SafeDelete " & targetfolder & "\" & target_folderonly & sourcefile_name & "... ")
                        ' The source is already gone, so the store copy is what is kept. The copy
                        ' comes before the delete, so if the copy throws, the delete is skipped
                        ' and the plain store copy stays. Overwrite is on, so a repeat within the
                        ' same stamp replaces the earlier marked copy.
                        File.Copy(targetfolder & "\" & target_folderonly & sourcefile_name, targetfolder & "\" & target_folderonly & file_n, True)
                        File.Delete(targetfolder & "\" & target_folderonly & sourcefile_name)
                        ' The item leaves the list only on success. On failure it stays listed.
                        ListBox2.Items.Remove(source_file)
                        failed_status = "N"
                        showmessage("Done!")
                    Catch
                        ' The message shows the source path, not the store path whose copy or
                        ' delete failed.
                        showmessage("FAILED:" & sourcefile)
                        failed_status = "A"
                        failed_counter = failed_counter + 1
                    End Try


                End If


            End If
            ' UI messages are pumped only while more than 20 paths remain listed, which keeps the
            ' form responsive through long batches.
            If (ListBox2.Items.Count > 20) Then
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Within one call the bar only jumps from 0 to 100 and is then reset, so it shows
            ' activity for this file rather than progress through the batch.
            ToolStripProgressBar1.Value = 100
        Else
            showmessage("Cancelled!")
        End If

        ToolStripProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Copies one source file into its mirrored store folder, overwriting the plain copy there. It
    ''' uses the same path mapping as diffstore_remove. When a plain copy already exists and
    ''' doversioning is set, that copy is first kept under a marked ";M;" name.
    ''' </summary>
    Public Sub DiffStore_Transfer(sourcefile, targetfolder, doversioning, dosavedelete)
        Dim target_folderonly As String
        Dim target_dir As String
        Dim sourcefile_pos
        Dim sourcefile_name
        Dim source_file
        Dim targetdir

        target_folderonly = ""
        target_dir = ""
        If (targetfolder <> "") Then
            ToolStripProgressBar1.Maximum = 100
            ToolStripProgressBar1.Value = 0
            source_file = sourcefile
            target_dir = Replace(source_file, ":", "") 'First thing to go is the drive reference :
            ' Struct the folder only
            targetdir = Split(target_dir, IO.Path.DirectorySeparatorChar, -1, CompareMethod.Text)
            target_folderonly = "" 'Continue to create only the sub folder structure
            For i As Object = 0 To UBound(targetdir) - 1
                target_folderonly = target_folderonly & targetdir(i) & "\"
            Next i
            'Continue to struct the filename and its fullpath
            sourcefile_pos = InStrRev(source_file, IO.Path.DirectorySeparatorChar, -1, vbTextCompare)
            'Replicate the sub folder structure
            If (Not (System.IO.Directory.Exists(targetfolder & target_folderonly))) Then
                Try
                    showmessage("MKDIR:" & targetfolder & "\" & target_folderonly)
                    System.IO.Directory.CreateDirectory(targetfolder & "\" & target_folderonly)
                    failed_status = "N"
                    showmessage("Done!")
                Catch
                    showmessage("FAILED:" & targetfolder & "\" & target_folderonly)
                    failed_status = "A"
                    failed_counter = failed_counter + 1
                End Try
            End If
            'Constructing file and path, compensation for length
            If (sourcefile_pos > 0) Then
                sourcefile_pos = sourcefile_pos + 1
            End If
            sourcefile_name = Mid(source_file, sourcefile_pos, (Len(source_file) - sourcefile_pos + 1))
            'check if you need to versioning the file
            If (File.Exists(targetfolder & "\" & target_folderonly & sourcefile_name)) Then
                ' Versioning must come before the overwrite below; otherwise the kept copy would
                ' already hold the new content.
                If doversioning Then
                    Dim Dat As Date = Now         ' create date pattern                                         
                    Dim dat_str As String
                    dat_str = Dat.ToString(datePatt)    ' Formate the output based on pattern                
                    dat_str = Replace(dat_str, " ", ";")
                    Dim file_n As String
                    ' The name has the same layout as the delete mark but uses M, for example
                    ' "DT1;r1;<stamp>;M;a.c;a.c;.dsf" with the seeded defaults.
                    file_n = Difftracker_Version + ";" + Difftracker_Revision_Code + "1" + ";" + dat_str + ";M;" & sourcefile_name & ";" & sourcefile_name & ";" & Difftracker_File_Extension

                    Try
                        showmessage("Versioning:" & file_n)
                        ' The overwrite flag is off here. If a marked copy with the same stamp
                        ' already exists, the copy throws and is counted as a failure, and the
                        ' transfer below still goes ahead.
                        File.Copy(targetfolder & "\" & target_folderonly & sourcefile_name, targetfolder & "\" & target_folderonly & file_n)
                        failed_status = "N"
                        showmessage("Done!")
                    Catch
                        showmessage("FAILED:" & file_n)
                        failed_status = "A"
                        failed_counter = failed_counter + 1
                    End Try
                End If

                Try
                    ' A source that no longer exists is reported as SKIP and removed from the list
                    ' without counting a failure, and the store copy is left as it is.
                    If (File.Exists(sourcefile)) Then
                        showmessage("Copying " & targetfolder & "\" & target_folderonly & sourcefile_name & "... ")
                        ' Overwrite is on, so the plain store copy always takes the latest
                        ' content, and the path leaves ListBox2 only after the copy succeeds.
                        File.Copy(sourcefile, targetfolder & "\" & target_folderonly & sourcefile_name, True)
                        ListBox2.Items.Remove(source_file)
                        failed_status = "N"
                        showmessage("Done!")
                    Else
                        showmessage("SKIP:" & sourcefile)
                        ListBox2.Items.Remove(source_file)
                    End If
                Catch
                    showmessage("FAILED:" & sourcefile)
                    failed_status = "A"
                    failed_counter = failed_counter + 1
                End Try

            Else
                ' There is no plain copy yet, so there is nothing to version, and this is the
                ' first copy of the file into the store.
                Try
                    If (File.Exists(sourcefile)) Then
                        ' Here the copy runs before the message, so a failing copy shows only the
                        ' FAILED line and no Copying line.
                        File.Copy(sourcefile, targetfolder & "\" & target_folderonly & sourcefile_name, True)
                        showmessage("Copying " & targetfolder & "\" & target_folderonly & sourcefile_name & "... ")
                        ListBox2.Items.Remove(source_file)
                    Else
                        showmessage("SKIP:" & sourcefile)
                        ListBox2.Items.Remove(source_file)
                    End If
                Catch
                    showmessage("FAILED:" & sourcefile)
                    failed_status = "A"
                    failed_counter = failed_counter + 1
                End Try
            End If
            If (ListBox2.Items.Count > 20) Then
                System.Windows.Forms.Application.DoEvents()
            End If
            ToolStripProgressBar1.Value = 100

        Else
            showmessage("Cancelled!")
        End If


        ToolStripProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Writes the form's settings under the UserData key in HKEY_CURRENT_USER, creating the key
    ''' first. The three identity values are reset to DT1, r and .dsf whatever the fields currently
    ''' hold.
    ''' </summary>
    Public Sub update_registry()
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\QUARAVEL\Difftracker\Preferences\UserData")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_Version", "DT1")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_Revision_Code", "r")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_File_Extension", ".dsf")

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "TrackPath", Me.TextBox1.Text)
        ' Exclude_ext is written as "1", "2" or "3" for the checked radio button; with none
        ' checked, the stored value is left unchanged.
        If (Me.RadioButton1.Checked) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_ext", "1")
        End If
        If (Me.RadioButton2.Checked) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_ext", "2")
        End If
        If (Me.RadioButton3.Checked) Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_ext", "3")
        End If

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_list", Me.excludelist.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_app", Me.exclude_app.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Permit_List", Me.permitlist.Text)

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_Path", Me.DiffstoreLocation.Text)
        ' Registry.SetValue stores a Boolean as its string, "True" or "False", which matches the
        ' string defaults that read_registry seeds and the conversion it does when reading.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_FileVersioning", Me.DS_FileVersioning.Checked)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_SafeDelete", Me.DS_SaveDelete.Checked)
    End Sub

    ''' <summary>
    ''' Seeds default settings on first run, then loads the identity values into the fields used for
    ''' marked file names and fills the form controls.
    ''' </summary>
    Public Sub read_registry()
        'Init the data first
        Difftracker_Version = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_Version", Nothing)
        ' GetValue returns Nothing for a missing value, and Nothing equals "" in a VB string
        ' comparison, so a missing version value triggers seeding. Only this one value is checked,
        ' so if it exists, other missing values are not filled in.
        If (Difftracker_Version = "") Then
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\QUARAVEL\Difftracker\Preferences\UserData")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_Version", "DT1")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_Revision_Code", "r")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_File_Extension", ".dsf")
            ' TrackPath and DiffStore_Path get no default, so on first run those boxes come back
            ' empty.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_ext", "1")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_list", "*.tmp;")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_app", "")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Permit_List", "*.c;*.h;*.sce;*.hi;*.ho;")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_FileVersioning", "True")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_SafeDelete", "True")
        End If
        ' The values are read again after seeding, so the fields hold the stored strings whether
        ' or not seeding ran.
        Difftracker_Version = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_Version", Nothing)
        Difftracker_Revision_Code = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_Revision_Code", Nothing)
        Difftracker_File_Extension = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffTracker_File_Extension", Nothing)
        ' Read the values from the registry
        Me.ServerIP.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "ServerIP", Nothing)
        ' ServerIP and Username are read here, but update_registry does not write them.
        Me.ftp_user.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Username", Nothing)
        Me.TextBox1.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "TrackPath", Nothing)
        Me.excludelist.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_list", Nothing)
        ' exclude_ext receives the stored "1", "2" or "3" code, and the radio buttons are not set
        ' from it here.
        exclude_ext = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_ext", Nothing)
        Me.exclude_app.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Exclude_app", Nothing)
        Me.permitlist.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Permit_List", Nothing)
        Me.DiffstoreLocation.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_Path", Nothing)
        ' The stored "True"/"False" string converts implicitly to Boolean, and a missing value
        ' comes back as Nothing, which converts to False.
        Me.DS_FileVersioning.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_FileVersioning", Nothing)
        Me.DS_SaveDelete.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "DiffStore_SafeDelete", Nothing)

    End Sub


End Class
