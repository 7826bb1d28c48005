<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocWatcher
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtMoveTo As System.Windows.Forms.TextBox
    Friend WithEvents btnMinimize As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstAssociationsType As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstDirectoriesToMonitor As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkRunAtStartup As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSwitch As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSelectDirectory As System.Windows.Forms.Button
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents picStatus As System.Windows.Forms.PictureBox
    Friend WithEvents picHeader As System.Windows.Forms.PictureBox
    Friend WithEvents btnAddDirectory As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkAllSameDirectory As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tmrCheckEnabledSettingsCorrect As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents fbdSelectNewDirectory As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblUpdateCheck As System.Windows.Forms.Label
    Friend WithEvents pbarDownload As System.Windows.Forms.ProgressBar
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents chkProcessReq_None As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtProcessName As System.Windows.Forms.TextBox
    Friend WithEvents tipInformation As System.Windows.Forms.ToolTip
    Friend WithEvents chkProcessReq_Running As System.Windows.Forms.RadioButton
    Friend WithEvents chkProcessReq_NotRunning As System.Windows.Forms.RadioButton
    Friend WithEvents ofdImport As System.Windows.Forms.OpenFileDialog
    Friend WithEvents contextAssociations As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddRule As System.Windows.Forms.MenuItem
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents mnuImportData As System.Windows.Forms.MenuItem

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDocWatcher))
        Me.grpStatus = New System.Windows.Forms.GroupBox
        Me.picStatus = New System.Windows.Forms.PictureBox
        Me.btnSwitch = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkRunAtStartup = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtProcessName = New System.Windows.Forms.TextBox
        Me.chkProcessReq_Running = New System.Windows.Forms.RadioButton
        Me.chkProcessReq_NotRunning = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkProcessReq_None = New System.Windows.Forms.RadioButton
        Me.btnSelectDirectory = New System.Windows.Forms.Button
        Me.btnAddDirectory = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.chkAllSameDirectory = New System.Windows.Forms.CheckBox
        Me.txtMoveTo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstDirectoriesToMonitor = New System.Windows.Forms.CheckedListBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstAssociationsType = New System.Windows.Forms.ListBox
        Me.contextAssociations = New System.Windows.Forms.ContextMenu
        Me.mnuAddRule = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuImportData = New System.Windows.Forms.MenuItem
        Me.Label3 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.btnMinimize = New System.Windows.Forms.Button
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.tmrCheckEnabledSettingsCorrect = New System.Windows.Forms.Timer(Me.components)
        Me.fbdSelectNewDirectory = New System.Windows.Forms.FolderBrowserDialog
        Me.lblUpdateCheck = New System.Windows.Forms.Label
        Me.pbarDownload = New System.Windows.Forms.ProgressBar
        Me.tipInformation = New System.Windows.Forms.ToolTip(Me.components)
        Me.ofdImport = New System.Windows.Forms.OpenFileDialog
        Me.grpStatus.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpStatus
        '
        Me.grpStatus.Controls.Add(Me.picStatus)
        Me.grpStatus.Controls.Add(Me.btnSwitch)
        Me.grpStatus.Controls.Add(Me.lblStatus)
        Me.grpStatus.Location = New System.Drawing.Point(8, 72)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(658, 56)
        Me.grpStatus.TabIndex = 0
        Me.grpStatus.TabStop = False
        Me.grpStatus.Text = "Status"
        '
        'picStatus
        '
        Me.picStatus.Location = New System.Drawing.Point(8, 16)
        Me.picStatus.Name = "picStatus"
        Me.picStatus.Size = New System.Drawing.Size(32, 32)
        Me.picStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picStatus.TabIndex = 2
        Me.picStatus.TabStop = False
        '
        'btnSwitch
        '
        Me.btnSwitch.Location = New System.Drawing.Point(546, 16)
        Me.btnSwitch.Name = "btnSwitch"
        Me.btnSwitch.Size = New System.Drawing.Size(104, 32)
        Me.btnSwitch.TabIndex = 1
        Me.btnSwitch.Text = "Deactivate"
        Me.tipInformation.SetToolTip(Me.btnSwitch, "Changes whether or not DocWatcher is watching files.")
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(40, 16)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(504, 32)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "DocWatcher is Active"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipInformation.SetToolTip(Me.lblStatus, "Shows the status on whether or not DocWatcher is monitoring folders.")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkRunAtStartup)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(658, 56)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General Options"
        '
        'chkRunAtStartup
        '
        Me.chkRunAtStartup.Location = New System.Drawing.Point(8, 16)
        Me.chkRunAtStartup.Name = "chkRunAtStartup"
        Me.chkRunAtStartup.Size = New System.Drawing.Size(192, 32)
        Me.chkRunAtStartup.TabIndex = 0
        Me.chkRunAtStartup.Text = "Run at Startup"
        Me.tipInformation.SetToolTip(Me.chkRunAtStartup, "Should DocWatcher start when Windows does?")
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtProcessName)
        Me.GroupBox2.Controls.Add(Me.chkProcessReq_Running)
        Me.GroupBox2.Controls.Add(Me.chkProcessReq_NotRunning)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.chkProcessReq_None)
        Me.GroupBox2.Controls.Add(Me.btnSelectDirectory)
        Me.GroupBox2.Controls.Add(Me.btnAddDirectory)
        Me.GroupBox2.Controls.Add(Me.PictureBox4)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.chkAllSameDirectory)
        Me.GroupBox2.Controls.Add(Me.txtMoveTo)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lstDirectoriesToMonitor)
        Me.GroupBox2.Controls.Add(Me.btnDelete)
        Me.GroupBox2.Controls.Add(Me.btnAdd)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lstAssociationsType)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.LinkLabel1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(658, 434)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Associations"
        '
        'txtProcessName
        '
        Me.txtProcessName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcessName.Location = New System.Drawing.Point(328, 368)
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.Size = New System.Drawing.Size(320, 20)
        Me.txtProcessName.TabIndex = 21
        Me.txtProcessName.Text = ""
        Me.tipInformation.SetToolTip(Me.txtProcessName, "The name of the process.  Only available in the plus edition.")
        '
        'chkProcessReq_Running
        '
        Me.chkProcessReq_Running.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkProcessReq_Running.Location = New System.Drawing.Point(544, 328)
        Me.chkProcessReq_Running.Name = "chkProcessReq_Running"
        Me.chkProcessReq_Running.Size = New System.Drawing.Size(104, 32)
        Me.chkProcessReq_Running.TabIndex = 20
        Me.chkProcessReq_Running.Text = "Process must be running"
        Me.tipInformation.SetToolTip(Me.chkProcessReq_Running, "Allows you to specify a process that must be running in order for the rule to tak" & _
                "e effect.  Applies to all directories.  Only available in the plus edition.")
        '
        'chkProcessReq_NotRunning
        '
        Me.chkProcessReq_NotRunning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkProcessReq_NotRunning.Location = New System.Drawing.Point(436, 328)
        Me.chkProcessReq_NotRunning.Name = "chkProcessReq_NotRunning"
        Me.chkProcessReq_NotRunning.Size = New System.Drawing.Size(104, 32)
        Me.chkProcessReq_NotRunning.TabIndex = 19
        Me.chkProcessReq_NotRunning.Text = "Process must not be running"
        Me.tipInformation.SetToolTip(Me.chkProcessReq_NotRunning, "Allows you to specify a process that must not be running for the rule to take eff" & _
                "ect.  Applies to all directories.  Only available in the plus edition.  Useful i" & _
                "n case an application holds a handle on files that it is working with.")
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(328, 304)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(320, 1)
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(328, 312)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(320, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Additional settings:"
        '
        'chkProcessReq_None
        '
        Me.chkProcessReq_None.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkProcessReq_None.Location = New System.Drawing.Point(328, 328)
        Me.chkProcessReq_None.Name = "chkProcessReq_None"
        Me.chkProcessReq_None.Size = New System.Drawing.Size(104, 32)
        Me.chkProcessReq_None.TabIndex = 16
        Me.chkProcessReq_None.Text = "No process requirements"
        Me.tipInformation.SetToolTip(Me.chkProcessReq_None, "There are no process running/not running requirements for this rule to be in effe" & _
                "ct.  Applies to all directories.  Only available in the plus edition.")
        '
        'btnSelectDirectory
        '
        Me.btnSelectDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectDirectory.Location = New System.Drawing.Point(616, 276)
        Me.btnSelectDirectory.Name = "btnSelectDirectory"
        Me.btnSelectDirectory.Size = New System.Drawing.Size(32, 20)
        Me.btnSelectDirectory.TabIndex = 15
        Me.btnSelectDirectory.Text = "..."
        Me.tipInformation.SetToolTip(Me.btnSelectDirectory, "Change the directory files will be moved to.  In the basic edition of DocWatcher," & _
                " you can only select directories under the My Documents directory (or the My Doc" & _
                "uments directory itself).")
        '
        'btnAddDirectory
        '
        Me.btnAddDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddDirectory.Location = New System.Drawing.Point(496, 168)
        Me.btnAddDirectory.Name = "btnAddDirectory"
        Me.btnAddDirectory.Size = New System.Drawing.Size(152, 24)
        Me.btnAddDirectory.TabIndex = 14
        Me.btnAddDirectory.Text = "Add Directory"
        Me.tipInformation.SetToolTip(Me.btnAddDirectory, "Adds a directory to the directory list.  You cannot use this in the basic edition" & _
                " of DocWatcher.")
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Location = New System.Drawing.Point(328, 243)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(320, 1)
        Me.PictureBox4.TabIndex = 13
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Location = New System.Drawing.Point(328, 200)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(320, 1)
        Me.PictureBox3.TabIndex = 12
        Me.PictureBox3.TabStop = False
        '
        'chkAllSameDirectory
        '
        Me.chkAllSameDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllSameDirectory.Location = New System.Drawing.Point(328, 206)
        Me.chkAllSameDirectory.Name = "chkAllSameDirectory"
        Me.chkAllSameDirectory.Size = New System.Drawing.Size(320, 32)
        Me.chkAllSameDirectory.TabIndex = 11
        Me.chkAllSameDirectory.Text = "Move files to the directory below, regardless of where they were originally locat" & _
            "ed"
        Me.tipInformation.SetToolTip(Me.chkAllSameDirectory, "Sets all the directories checked above to move files to the directory below.")
        '
        'txtMoveTo
        '
        Me.txtMoveTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMoveTo.Enabled = False
        Me.txtMoveTo.Location = New System.Drawing.Point(328, 276)
        Me.txtMoveTo.Name = "txtMoveTo"
        Me.txtMoveTo.ReadOnly = True
        Me.txtMoveTo.Size = New System.Drawing.Size(288, 20)
        Me.txtMoveTo.TabIndex = 10
        Me.txtMoveTo.Text = ""
        Me.tipInformation.SetToolTip(Me.txtMoveTo, "Shows the directory files will be moved to.")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(328, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(320, 48)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "These are the settings for the specified filetype, including which directories sh" & _
            "ould be monitored, and what subdirectory they should be moved to."
        '
        'lstDirectoriesToMonitor
        '
        Me.lstDirectoriesToMonitor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstDirectoriesToMonitor.IntegralHeight = False
        Me.lstDirectoriesToMonitor.Items.AddRange(New Object() {"My Documents", "Desktop"})
        Me.lstDirectoriesToMonitor.Location = New System.Drawing.Point(328, 64)
        Me.lstDirectoriesToMonitor.Name = "lstDirectoriesToMonitor"
        Me.lstDirectoriesToMonitor.Size = New System.Drawing.Size(320, 96)
        Me.lstDirectoriesToMonitor.TabIndex = 7
        Me.tipInformation.SetToolTip(Me.lstDirectoriesToMonitor, "The directories with checks next to them indicate that they are being monitored.  " & _
                "Click the box next to the directory name to change whether or not it is monitore" & _
                "d.")
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(168, 400)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(152, 24)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete Rule"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(8, 400)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(152, 24)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add Rule"
        Me.tipInformation.SetToolTip(Me.btnAdd, "Adds a rule to the list.")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 48)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You must define rules which DocWatcher to meet and handle differently, and where " & _
            "files matching the rule should be moved too.  Any files that don't match any rul" & _
            "es are handled in <Other>."
        '
        'lstAssociationsType
        '
        Me.lstAssociationsType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstAssociationsType.ContextMenu = Me.contextAssociations
        Me.lstAssociationsType.IntegralHeight = False
        Me.lstAssociationsType.Location = New System.Drawing.Point(8, 64)
        Me.lstAssociationsType.Name = "lstAssociationsType"
        Me.lstAssociationsType.Size = New System.Drawing.Size(312, 328)
        Me.lstAssociationsType.TabIndex = 2
        Me.tipInformation.SetToolTip(Me.lstAssociationsType, "See the help file for more information on this list.")
        '
        'contextAssociations
        '
        Me.contextAssociations.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddRule, Me.MenuItem3, Me.mnuImportData})
        '
        'mnuAddRule
        '
        Me.mnuAddRule.Index = 0
        Me.mnuAddRule.Text = "Add Rule"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuImportData
        '
        Me.mnuImportData.Index = 2
        Me.mnuImportData.Text = "Import Settings"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(328, 253)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(320, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Files with this filetype and directory will be moved to:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.LinkLabel1.LinkArea = New System.Windows.Forms.LinkArea(0, 49)
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(376, 392)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(272, 24)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = ""
        Me.LinkLabel1.Text = "Help?"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.Black
        '
        'btnMinimize
        '
        Me.btnMinimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMinimize.Location = New System.Drawing.Point(522, 640)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.Size = New System.Drawing.Size(144, 24)
        Me.btnMinimize.TabIndex = 3
        Me.btnMinimize.Text = "Minimize To System Tray"
        '
        'picHeader
        '
        Me.picHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.picHeader.Location = New System.Drawing.Point(0, 0)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(674, 64)
        Me.picHeader.TabIndex = 4
        Me.picHeader.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(0, 64)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(680, 1)
        Me.PictureBox2.TabIndex = 5
        Me.PictureBox2.TabStop = False
        '
        'tmrCheckEnabledSettingsCorrect
        '
        Me.tmrCheckEnabledSettingsCorrect.Enabled = True
        '
        'lblUpdateCheck
        '
        Me.lblUpdateCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUpdateCheck.BackColor = System.Drawing.Color.LightBlue
        Me.lblUpdateCheck.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUpdateCheck.Location = New System.Drawing.Point(8, 640)
        Me.lblUpdateCheck.Name = "lblUpdateCheck"
        Me.lblUpdateCheck.Size = New System.Drawing.Size(288, 24)
        Me.lblUpdateCheck.TabIndex = 6
        Me.lblUpdateCheck.Text = "Checking for updates..."
        Me.lblUpdateCheck.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbarDownload
        '
        Me.pbarDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarDownload.Enabled = False
        Me.pbarDownload.Location = New System.Drawing.Point(304, 640)
        Me.pbarDownload.Name = "pbarDownload"
        Me.pbarDownload.Size = New System.Drawing.Size(208, 24)
        Me.pbarDownload.TabIndex = 7
        '
        'ofdImport
        '
        Me.ofdImport.Filter = "DocWatcher Import Files|*.dwif|All Files|*.*"
        Me.ofdImport.Title = "Import Data"
        '
        'frmDocWatcher
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(674, 671)
        Me.Controls.Add(Me.pbarDownload)
        Me.Controls.Add(Me.lblUpdateCheck)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnMinimize)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpStatus)
        Me.Controls.Add(Me.picHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(680, 696)
        Me.Name = "frmDocWatcher"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DocWatcher"
        Me.grpStatus.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
