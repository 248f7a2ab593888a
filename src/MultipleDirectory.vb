''' <summary>
''' Lets the user edit the semicolon-separated directory list held in Form1.TextBox1, keeping Form1
''' disabled until this form saves or is disposed. On load, the text is split into unique, non-empty
''' entries in a checked list. Folders picked in Form1's folder browser are added, and checked
''' entries can be removed. Saving joins every entry back with semicolons, passes the result through
''' Form1.pad_semicolon, and mirrors it into ToolStripTextBox4.
''' </summary>
Public Class MultipleDirectory
    Dim form1_tracking_dir As String = ""
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim k As Object
        Dim form1_tracking_dir As String = ""
        For k = 0 To CheckedListBox1.Items.Count - 1
            ' Each entry gets a trailing semicolon, so "C:\a" and "C:\b" become "C:\a;C:\b;".
            form1_tracking_dir = form1_tracking_dir & (CheckedListBox1.Items(k).ToString) & ";"
        Next k
        Form1.TextBox1.Text = Form1.pad_semicolon(form1_tracking_dir)
        Form1.ToolStripTextBox4.Text = Form1.TextBox1.Text
        Form1.Enabled = True
        Me.Close()
    End Sub

    Private Sub MultipleDirectory_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.Visible = False
        Form1.Enabled = True
        Form1.BringToFront()
        Me.Close()
    End Sub

    Private Sub MultipleDirectory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim arrdirs, arrlen As Object
        Dim n As Object
        arrdirs = Split(Form1.TextBox1.Text, ";", -1, CompareMethod.Text)
        'UBound is function which will return one less than the length of a array where array index begins at zero.
        arrlen = UBound(arrdirs)
        Form1.Enabled = False
        CheckedListBox1.CheckOnClick = True

        For n = 0 To arrlen
            'Avoid adding duplicate entries in CheckedList
            If CheckedListBox1.Items.Contains(arrdirs(n)) = False Then
                ' Consecutive or trailing semicolons yield empty pieces, as "a;;b;" splits into
                ' "a", "", "b", "".
                If (arrdirs(n) <> "") Then
                    CheckedListBox1.Items.Add((arrdirs(n)), False)
                End If
            End If
        Next n
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim folder_dir As String = ""
        ' A cancelled dialog leaves folder_dir empty, so nothing is added.
        If Form1.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then folder_dir = Form1.FolderBrowserDialog1.SelectedPath.ToString
        If folder_dir.Length > 0 Then
            If CheckedListBox1.Items.Contains(folder_dir) = False Then
                 CheckedListBox1.Items.Add((folder_dir), False)
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim list_of_items_to_remove As String = ""
        Dim my_items(1) As Object
        ' Names are gathered first because removing items while iterating CheckedItems would
        ' change that collection mid-loop.
        For Each items As Object In CheckedListBox1.CheckedItems
            list_of_items_to_remove = list_of_items_to_remove & items.ToString & ";"
        Next

        ReDim my_items(CheckedListBox1.CheckedItems.Count)
        my_items = Split(list_of_items_to_remove, ";")
        Dim k As Object
        ' The trailing semicolon leaves an empty last piece, so two checked items split into three
        ' elements and only indices 0 and 1 are removed.
        For k = 0 To UBound(my_items) - 1
            CheckedListBox1.Items.Remove(my_items(k))
        Next
    End Sub

End Class
