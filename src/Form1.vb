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
    ''' <summary>
    ''' Shared, so one value serves every Form1 instance and any change to it reaches them all. The
    ''' time part uses hyphens instead of colons, which Windows does not allow in file names, so
    ''' text formatted with it can go into a file name; 9:05:07 in the evening formats as 21-05-07.
    ''' Case matters: MM is month and mm is minutes, so swapping them breaks the date part.
    ''' </summary>
    Public Shared datePatt As String = "dd-MM-yyyy HH-mm-ss"
    Dim TrackerStatus As String = ""
    Dim socket_cmd As String = ""
    ''' <summary>
    ''' Held as the text "1", not a number, so any comparison against it compares strings unless the
    ''' other side converts it.
    ''' </summary>
    Dim exclude_ext As String = "1"
    ''' <summary>
    ''' GetValue returns Nothing when the key or the value is missing, so these three fields can be
    ''' Nothing rather than "". Callers must check for that before using string members.
    ''' </summary>
    Dim Difftracker_Version As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Difftracker_Version", Nothing)
    ''' <summary>
    ''' Assigning the Object from GetValue straight to a String field is an implicit narrowing
    ''' conversion, so these declarations compile only with Option Strict Off. All three reads use
    ''' the same per-user key path, so moving the key means changing all of them together.
    ''' </summary>
    Dim Difftracker_Revision_Code As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Difftracker_Revision_Code", Nothing)
    Dim Difftracker_File_Extension As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QUARAVEL\Difftracker\Preferences\UserData", "Difftracker_File_Extension", Nothing)
    ''' <summary>
    ''' Without an As clause, the type follows the initializer only when Option Infer is on.
    ''' Otherwise this and the similar fields below are Object.
    ''' </summary>
    Dim log_counter = 0
    Dim log_height = 0
    ''' <summary>
    ''' A boxed Boolean in an Object field, so every test of it goes through late binding rather
    ''' than a compiled Boolean check.
    ''' </summary>
    Dim log_on As Object = False
    Dim transfer_status As String = ""
    ''' <summary>
    ''' old_queue starts as Nothing and new_queue as -1. In a late-bound numeric comparison Nothing
    ''' acts as 0, so the two are unequal at startup. -1 also differs from the 0 that Label1 shows
    ''' at first.
    ''' </summary>
    Dim old_queue = Nothing
    Dim new_queue = -1
    Dim Global_Tracking_Status As String = "P"
    ''' <summary>
    ''' Matches the starting state: InitializeComponent sets FileSystemWatcher1.EnableRaisingEvents
    ''' to False, so no file events arrive until something turns it on.
    ''' </summary>
    Dim tracking_caption = "NOT STARTED"
    ''' <summary>
    ''' Starts equal to TrackerStatus, since both are "".
    ''' </summary>
    Dim oldTrackerStatus = ""
    Dim failed_counter = 0
    Dim failed_status As Object = "N"
    ''' <summary>
    ''' These Object fields are late bound. The four counts start at 0, as the tab texts do;
    ''' diffstore_enabled starts as Nothing.
    ''' </summary>
    Dim c_cnt As Object = 0, d_cnt As Object = 0, m_cnt As Object = 0, r_cnt As Object = 0, diffstore_enabled As Object
    ''' <summary>
    ''' Declared here rather than with the other designer fields, but InitializeComponent still
    ''' creates it, so it exists once New returns.
    ''' </summary>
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
            ' NotifyIcon1 and Timer1 are the only components constructed with Me.components, so
            ' they are the ones disposed here. The other controls are released through the
            ' Controls collection by the base call.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label10 = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.exclude_app = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.excludelist = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.Label9 = New System.Windows.Forms.Label
        Me.permitlist = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label11 = New System.Windows.Forms.Label
        Me.DiffstoreLocation = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.DS_FileVersioning = New System.Windows.Forms.CheckBox
        Me.DS_SaveDelete = New System.Windows.Forms.CheckBox
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Label4 = New System.Windows.Forms.Label
        Me.ServerIP = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ftp_user = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ftp_pass = New System.Windows.Forms.MaskedTextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.FTPList_DIR = New System.Windows.Forms.ListBox
        Me.FTPLIST_File = New System.Windows.Forms.ListBox
        Me.TransferBOX = New System.Windows.Forms.ListBox
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.errorlistbox = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StartTrackingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PauseTrackingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.DisconnectDiffServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ActionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.DisconnectDiffServerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExcludesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExcludeAppsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.ExcludeListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.PermitListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox3 = New System.Windows.Forms.ToolStripTextBox
        Me.TrackPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox4 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.BrowsePathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TrackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VersionInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Location = New System.Drawing.Point(5, 331)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(775, 77)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(767, 51)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Track Path"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(5, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(620, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(630, 10)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Browse..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(710, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Multi"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.SplitContainer1)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(767, 51)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Excludes"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadioButton1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadioButton2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadioButton3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.exclude_app)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.excludelist)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Size = New System.Drawing.Size(767, 51)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Skip while running:"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(110, 4)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "make"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(170, 4)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "bash"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(3, 28)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.Text = "Apps:"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'exclude_app
        '
        Me.exclude_app.Location = New System.Drawing.Point(110, 26)
        Me.exclude_app.Name = "exclude_app"
        Me.exclude_app.Size = New System.Drawing.Size(180, 20)
        Me.exclude_app.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Exclude:"
        '
        'excludelist
        '
        Me.excludelist.Location = New System.Drawing.Point(60, 3)
        Me.excludelist.Name = "excludelist"
        Me.excludelist.Size = New System.Drawing.Size(360, 20)
        Me.excludelist.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(57, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Extensions, e.g. *.tmp;*.obj;"
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.Label9)
        Me.TabPage11.Controls.Add(Me.permitlist)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(767, 51)
        Me.TabPage11.TabIndex = 2
        Me.TabPage11.Text = "Permits"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Permit:"
        '
        'permitlist
        '
        Me.permitlist.Location = New System.Drawing.Point(60, 12)
        Me.permitlist.Name = "permitlist"
        Me.permitlist.Size = New System.Drawing.Size(660, 20)
        Me.permitlist.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.DiffstoreLocation)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(767, 51)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "DiffStore"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "DiffStore:"
        '
        'DiffstoreLocation
        '
        Me.DiffstoreLocation.Location = New System.Drawing.Point(60, 12)
        Me.DiffstoreLocation.Name = "DiffstoreLocation"
        Me.DiffstoreLocation.Size = New System.Drawing.Size(330, 20)
        Me.DiffstoreLocation.TabIndex = 1
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(395, 10)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Browse..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DS_FileVersioning)
        Me.Panel1.Controls.Add(Me.DS_SaveDelete)
        Me.Panel1.Location = New System.Drawing.Point(480, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 50)
        Me.Panel1.TabIndex = 3
        '
        'DS_FileVersioning
        '
        Me.DS_FileVersioning.AutoSize = True
        Me.DS_FileVersioning.Location = New System.Drawing.Point(3, 4)
        Me.DS_FileVersioning.Name = "DS_FileVersioning"
        Me.DS_FileVersioning.Size = New System.Drawing.Size(100, 17)
        Me.DS_FileVersioning.TabIndex = 0
        Me.DS_FileVersioning.Text = "File Versioning"
        Me.DS_FileVersioning.UseVisualStyleBackColor = True
        '
        'DS_SaveDelete
        '
        Me.DS_SaveDelete.AutoSize = True
        Me.DS_SaveDelete.Location = New System.Drawing.Point(3, 27)
        Me.DS_SaveDelete.Name = "DS_SaveDelete"
        Me.DS_SaveDelete.Size = New System.Drawing.Size(100, 17)
        Me.DS_SaveDelete.TabIndex = 1
        Me.DS_SaveDelete.Text = "Safe Delete"
        Me.DS_SaveDelete.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.SplitContainer2)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(767, 51)
        Me.TabPage8.TabIndex = 4
        Me.TabPage8.Text = "DiffServer Config"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ServerIP)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ftp_user)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ftp_pass)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button8)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ComboBox1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ComboBox2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button7)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button9)
        Me.SplitContainer2.Size = New System.Drawing.Size(767, 51)
        Me.SplitContainer2.SplitterDistance = 24
        Me.SplitContainer2.SplitterWidth = 1
        Me.SplitContainer2.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Server:"
        '
        'ServerIP
        '
        Me.ServerIP.Location = New System.Drawing.Point(50, 2)
        Me.ServerIP.Name = "ServerIP"
        Me.ServerIP.Size = New System.Drawing.Size(300, 20)
        Me.ServerIP.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(355, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "User:"
        '
        'ftp_user
        '
        Me.ftp_user.Location = New System.Drawing.Point(392, 2)
        Me.ftp_user.Name = "ftp_user"
        Me.ftp_user.Size = New System.Drawing.Size(120, 20)
        Me.ftp_user.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(517, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Password:"
        '
        'ftp_pass
        '
        Me.ftp_pass.Location = New System.Drawing.Point(578, 2)
        Me.ftp_pass.Name = "ftp_pass"
        Me.ftp_pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ftp_pass.Size = New System.Drawing.Size(120, 20)
        Me.ftp_pass.TabIndex = 5
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(5, 1)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 0
        Me.Button8.Text = "Connect"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(90, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Project:"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(138, 2)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(150, 21)
        Me.ComboBox1.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(298, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Version:"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(348, 2)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox2.TabIndex = 4
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(458, 1)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "Transfer"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(538, 1)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 23)
        Me.Button9.TabIndex = 6
        Me.Button9.Text = "Disconnect"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.FTPList_DIR)
        Me.TabPage9.Controls.Add(Me.FTPLIST_File)
        Me.TabPage9.Controls.Add(Me.TransferBOX)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(767, 51)
        Me.TabPage9.TabIndex = 5
        Me.TabPage9.Text = "Server Files"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'FTPList_DIR
        '
        Me.FTPList_DIR.Location = New System.Drawing.Point(3, 3)
        Me.FTPList_DIR.Name = "FTPList_DIR"
        Me.FTPList_DIR.Size = New System.Drawing.Size(200, 43)
        Me.FTPList_DIR.TabIndex = 0
        '
        'FTPLIST_File
        '
        Me.FTPLIST_File.Location = New System.Drawing.Point(208, 3)
        Me.FTPLIST_File.Name = "FTPLIST_File"
        Me.FTPLIST_File.Size = New System.Drawing.Size(200, 43)
        Me.FTPLIST_File.TabIndex = 1
        '
        'TransferBOX
        '
        Me.TransferBOX.Location = New System.Drawing.Point(413, 3)
        Me.TransferBOX.Name = "TransferBOX"
        Me.TransferBOX.Size = New System.Drawing.Size(200, 43)
        Me.TransferBOX.TabIndex = 2
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.ListBox1)
        Me.TabPage10.Controls.Add(Me.ListBox2)
        Me.TabPage10.Controls.Add(Me.ListBox3)
        Me.TabPage10.Controls.Add(Me.errorlistbox)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(767, 51)
        Me.TabPage10.TabIndex = 6
        Me.TabPage10.Text = "Lists"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(3, 3)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(200, 43)
        Me.ListBox1.TabIndex = 0
        '
        'ListBox2
        '
        Me.ListBox2.Location = New System.Drawing.Point(208, 3)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(200, 43)
        Me.ListBox2.TabIndex = 1
        '
        'ListBox3
        '
        Me.ListBox3.Location = New System.Drawing.Point(413, 3)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(150, 43)
        Me.ListBox3.TabIndex = 2
        '
        'errorlistbox
        '
        Me.errorlistbox.Location = New System.Drawing.Point(568, 3)
        Me.errorlistbox.Name = "errorlistbox"
        Me.errorlistbox.Size = New System.Drawing.Size(150, 43)
        Me.errorlistbox.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(619, 331)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Transfer Queue : 0"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "DiffTracker"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 439)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 4
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel1.Text = "Ready"
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView1.Location = New System.Drawing.Point(5, 46)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(775, 290)
        Me.DataGridView1.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Action"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 80
        '
        'Column2
        '
        Me.Column2.HeaderText = "Location"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 480
        '
        'Column3
        '
        Me.Column3.HeaderText = "Time"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 140
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Location = New System.Drawing.Point(5, 26)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(775, 22)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "0:Created"
        '
        'TabPage4
        '
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "0:Deleted"
        '
        'TabPage5
        '
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.TabIndex = 2
        Me.TabPage5.Text = "0:Modified"
        '
        'TabPage6
        '
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.TabIndex = 3
        Me.TabPage6.Text = "0:Renamed"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ActionsToolStripMenuItem, Me.ExcludesToolStripMenuItem, Me.TrackPathToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.MenuStrip1.TabIndex = 5
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartTrackingToolStripMenuItem, Me.PauseTrackingToolStripMenuItem, Me.ToolStripMenuItem5, Me.DisconnectDiffServerToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExitToolStripMenuItem})
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Text = "&File"
        '
        'StartTrackingToolStripMenuItem
        '
        Me.StartTrackingToolStripMenuItem.Name = "StartTrackingToolStripMenuItem"
        Me.StartTrackingToolStripMenuItem.Text = "&Start Tracking"
        '
        'PauseTrackingToolStripMenuItem
        '
        Me.PauseTrackingToolStripMenuItem.Name = "PauseTrackingToolStripMenuItem"
        Me.PauseTrackingToolStripMenuItem.Text = "&Pause Tracking"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        '
        'DisconnectDiffServerToolStripMenuItem
        '
        Me.DisconnectDiffServerToolStripMenuItem.Name = "DisconnectDiffServerToolStripMenuItem"
        Me.DisconnectDiffServerToolStripMenuItem.Text = "Disconnect DiffServer"
        Me.DisconnectDiffServerToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Visible = False
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ActionsToolStripMenuItem
        '
        Me.ActionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearListToolStripMenuItem, Me.SaveListToolStripMenuItem, Me.CopyFilesToolStripMenuItem, Me.ToolStripMenuItem1, Me.DisconnectDiffServerToolStripMenuItem1})
        Me.ActionsToolStripMenuItem.Name = "ActionsToolStripMenuItem"
        Me.ActionsToolStripMenuItem.Text = "&Actions"
        '
        'ClearListToolStripMenuItem
        '
        Me.ClearListToolStripMenuItem.Name = "ClearListToolStripMenuItem"
        Me.ClearListToolStripMenuItem.Text = "&Clear List"
        '
        'SaveListToolStripMenuItem
        '
        Me.SaveListToolStripMenuItem.Name = "SaveListToolStripMenuItem"
        Me.SaveListToolStripMenuItem.Text = "&Save List..."
        '
        'CopyFilesToolStripMenuItem
        '
        Me.CopyFilesToolStripMenuItem.Name = "CopyFilesToolStripMenuItem"
        Me.CopyFilesToolStripMenuItem.Text = "C&opy Files..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Visible = False
        '
        'DisconnectDiffServerToolStripMenuItem1
        '
        Me.DisconnectDiffServerToolStripMenuItem1.Name = "DisconnectDiffServerToolStripMenuItem1"
        Me.DisconnectDiffServerToolStripMenuItem1.Text = "Disconnect DiffServer"
        Me.DisconnectDiffServerToolStripMenuItem1.Visible = False
        '
        'ExcludesToolStripMenuItem
        '
        Me.ExcludesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcludeAppsToolStripMenuItem, Me.ExcludeListToolStripMenuItem, Me.ToolStripMenuItem3, Me.PermitListToolStripMenuItem})
        Me.ExcludesToolStripMenuItem.Name = "ExcludesToolStripMenuItem"
        Me.ExcludesToolStripMenuItem.Text = "&Excludes"
        '
        'ExcludeAppsToolStripMenuItem
        '
        Me.ExcludeAppsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1})
        Me.ExcludeAppsToolStripMenuItem.Name = "ExcludeAppsToolStripMenuItem"
        Me.ExcludeAppsToolStripMenuItem.Text = "Exclude &Apps"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(250, 23)
        '
        'ExcludeListToolStripMenuItem
        '
        Me.ExcludeListToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2})
        Me.ExcludeListToolStripMenuItem.Name = "ExcludeListToolStripMenuItem"
        Me.ExcludeListToolStripMenuItem.Text = "Exclude &List"
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(250, 23)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'PermitListToolStripMenuItem
        '
        Me.PermitListToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox3})
        Me.PermitListToolStripMenuItem.Name = "PermitListToolStripMenuItem"
        Me.PermitListToolStripMenuItem.Text = "&Permit List"
        '
        'ToolStripTextBox3
        '
        Me.ToolStripTextBox3.Name = "ToolStripTextBox3"
        Me.ToolStripTextBox3.Size = New System.Drawing.Size(250, 23)
        '
        'TrackPathToolStripMenuItem
        '
        Me.TrackPathToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox4, Me.ToolStripMenuItem4, Me.BrowsePathToolStripMenuItem, Me.TrackToolStripMenuItem})
        Me.TrackPathToolStripMenuItem.Name = "TrackPathToolStripMenuItem"
        Me.TrackPathToolStripMenuItem.Text = "&Track Path"
        '
        'ToolStripTextBox4
        '
        Me.ToolStripTextBox4.Name = "ToolStripTextBox4"
        Me.ToolStripTextBox4.Size = New System.Drawing.Size(250, 23)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        '
        'BrowsePathToolStripMenuItem
        '
        Me.BrowsePathToolStripMenuItem.Name = "BrowsePathToolStripMenuItem"
        Me.BrowsePathToolStripMenuItem.Text = "&Browse Path..."
        '
        'TrackToolStripMenuItem
        '
        Me.TrackToolStripMenuItem.Name = "TrackToolStripMenuItem"
        Me.TrackToolStripMenuItem.Text = "&Track"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VersionInfoToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "A&bout"
        '
        'VersionInfoToolStripMenuItem
        '
        Me.VersionInfoToolStripMenuItem.Name = "VersionInfoToolStripMenuItem"
        Me.VersionInfoToolStripMenuItem.Text = "&Version Info"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 300
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = False
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = Global.DiffTracker.My.Resources.Resources.diffT_main
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "DiffTracker"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Holds seven pages, each with a 767 by 51 content area, so anything placed on a page must fit
    ''' in that height.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Sits at the same height as TabControl1 and is added to Controls before it. Earlier entries
    ''' are in front, so it overlaps the right end of the tab header row.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Has three columns: Action, Location and Time.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Only 22 pixels high, so little more than the tab headers shows. Its pages carry no controls;
    ''' they only present the four counts as tab text.
    ''' </summary>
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
    ''' <summary>
    ''' The three radio buttons share SplitContainer1.Panel1 and so form one group. RadioButton1
    ''' starts checked, and checking any one clears the others.
    ''' </summary>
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
    ''' <summary>
    ''' Visual Basic ignores case in identifiers, but FTPLIST_File and FTPList_DIR are still two
    ''' different names because their suffixes differ.
    ''' </summary>
    Friend WithEvents FTPLIST_File As System.Windows.Forms.ListBox
    Friend WithEvents FTPList_DIR As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' PasswordChar is set to ChrW(42), an asterisk. This only masks what is shown on screen; the
    ''' Text property still returns the typed password.
    ''' </summary>
    Friend WithEvents ftp_pass As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents Button9 As System.Windows.Forms.Button
    ''' <summary>
    ''' Both combo boxes use DropDownList, so the user can only choose an existing item. With no
    ''' item chosen, SelectedIndex is -1 and Text is empty.
    ''' </summary>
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
    ''' <summary>
    ''' Both Disconnect DiffServer items start hidden, as do the separators ToolStripMenuItem2 and
    ''' ToolStripMenuItem1 beside them. Showing an item without its separator leaves the menu
    ''' without that divider.
    ''' </summary>
    Friend WithEvents DisconnectDiffServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectDiffServerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeAppsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PermitListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The four ToolStripTextBox fields are 250-wide text boxes hosted inside menu drop-downs.
    ''' Their text is separate from the Excludes, Permits and Track Path tab text boxes unless code
    ''' copies it across.
    ''' </summary>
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
    ''' <summary>
    ''' These menu items define no click behaviour here. Any action comes from Handles clauses on
    ''' these WithEvents fields.
    ''' </summary>
    Friend WithEvents StartTrackingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PauseTrackingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Together with ListBox1, ListBox2 and errorlistbox, it sits on the Lists tab with 43-pixel
    ''' heights, so only a few rows show without scrolling.
    ''' </summary>
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' FileSystemWatcher raises its events on a thread-pool thread unless SynchronizingObject is
    ''' set. Handlers that touch controls rely on that property, or they need Invoke.
    ''' </summary>
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher

End Class
