Imports System.IO
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As New creates the instance together with the form. WithEvents lets Handles clauses bind to
    ''' its events from the start.
    ''' </summary>
    Private WithEvents myFTP As New KFTP.FTP
    Public Shared datePatt As String = "dd-mm-yyyy hh-mm-ss"
    Dim TrackerStatus As String = ""
    Dim socket_cmd As String = ""
    Dim exclude_ext As String = "1"
    ''' <summary>
    ''' GetValue returns Nothing when the key or the value is missing, so these three fields can be
    ''' Nothing rather than "". Callers must check for that before using string members.
    ''' </summary>
    Dim Difftracker_Version As String = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Difftracker_Version", Nothing), String)
    Dim Difftracker_Revision_Code As String = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Difftracker_Revision_Code", Nothing), String)
    Dim Difftracker_File_Extension As String = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Difftracker_File_Extension", Nothing), String)
    ''' <summary>
    ''' Without an As clause, the type follows the initializer only when Option Infer is on.
    ''' Otherwise this and the similar fields below are Object.
    ''' </summary>
    Dim log_counter = 0
    Dim log_height = 0
    Dim log_on As Object = False
    Dim transfer_status As String = ""
    Dim old_queue = -1
    Dim new_queue = -1
    Dim Global_Tracking_Status As String = "P"
    Dim tracking_caption = "NOT STARTED"
    Dim oldTrackerStatus = ""
    Dim failed_counter = 0
    Dim failed_status As Object = "N"
    ''' <summary>
    ''' These Object fields start as Nothing and are late bound. Arithmetic or comparisons on them
    ''' before assignment act on Nothing, not on zero or False.
    ''' </summary>
    Dim c_cnt, d_cnt, m_cnt, r_cnt, diffstore_enabled As Object
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Dim version_number As String = My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString _
                         & "." & My.Application.Info.Version.MajorRevision.ToString & "." & My.Application.Info.Version.MinorRevision.ToString

    ''' <summary>
    ''' Field initializers run before this line, so the registry reads and the FTP object exist
    ''' before any control is created. They cannot depend on control values.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. components stays Nothing when no
        ' designer component needed a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run on every path so the form's own handle and resources are
        ' released.
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' This field has no initializer, so it stays Nothing and raises no events until something
    ''' assigns it.
    ''' </summary>
    Private WithEvents mobContextMenu As ContextMenu
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents excludelist As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents errorlistbox As System.Windows.Forms.ListBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ftp_user As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ServerIP As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents FTPLIST_File As System.Windows.Forms.ListBox
    Friend WithEvents FTPList_DIR As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ftp_pass As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents permitlist As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents exclude_app As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrackPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DisconnectDiffServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectDiffServerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeAppsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PermitListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripTextBox3 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BrowsePathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox4 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TrackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DiffstoreLocation As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DS_SaveDelete As System.Windows.Forms.CheckBox
    Friend WithEvents DS_FileVersioning As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' A Windows.Forms.Timer ticks on the UI thread, so its handler can touch controls directly. A
    ''' slow tick blocks the form.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TransferBOX As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents StartTrackingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PauseTrackingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' FileSystemWatcher raises its events on a thread-pool thread unless SynchronizingObject is
    ''' set. Handlers that touch controls rely on that property, or they need Invoke.
    ''' </summary>
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher

End Class
