Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.lblUpdate = New System.Windows.Forms.Label
        Me.cmdFolderAnalyze = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdFeedback = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboCompType = New System.Windows.Forms.ComboBox
        Me.cmdStart = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.tmrDot = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblupdating = New System.Windows.Forms.Label
        Me.lblLoading = New System.Windows.Forms.Label
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.clmServerName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ClmOS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmSP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmIE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmIIS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLockout = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLocLockoutDuration = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomLockout = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomLockoutDuration = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmMinPasswdLen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomMinPassLen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmMaxPasswdAge = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomMaxPasswdAge = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmMinPasswdAge = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomMinPasswdAge = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmPasswdHist = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomPasswdHist = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmComplex = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmNIST1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomNIST1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmNist2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomNIST2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditAccountLogon = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditLogonEvents = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditAccountManagement = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditObjectAccess = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditPrivilegeUse = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditPolicyChange = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditSystemEvents = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditDSAccess = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAuditProcessTracking = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm90dayidle = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm30ilde = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLocalGuest = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomainGuest = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLocalAdmin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDomainAdmin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAV = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmJava = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLMHASH = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLastUser = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAutoUpdate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmShavlik = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.DGVadUsers = New System.Windows.Forms.DataGridView
        Me.clmUsername = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmUser = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmCompany = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAccountExpires = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmAdmin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLogonCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmLastLogin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmPassChange = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmNoPass = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmNoExpire = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmMemberOf = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DialUp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.statsBrowser = New System.Windows.Forms.WebBrowser
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtLicense = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.polDuration = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.polThreshold = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.polHist = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.polMaxAge = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.polMinAge = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.polMinLen = New System.Windows.Forms.NumericUpDown
        Me.txtProxyPort = New System.Windows.Forms.TextBox
        Me.txtProxyServer = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkUseProxy = New System.Windows.Forms.CheckBox
        Me.chkPorts = New System.Windows.Forms.CheckBox
        Me.chkShowInstalledUps = New System.Windows.Forms.CheckBox
        Me.chkStats = New System.Windows.Forms.CheckBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.DGVadUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.polDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.polThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.polHist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.polMaxAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.polMinAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.polMinLen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 512)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(734, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(200, 16)
        '
        'lblStatus
        '
        Me.lblStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.lblStatus.Size = New System.Drawing.Size(211, 17)
        Me.lblStatus.Text = "Please select a configuration dump file"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.WebBrowser1)
        Me.GroupBox1.Controls.Add(Me.cmdUpdate)
        Me.GroupBox1.Controls.Add(Me.lblUpdate)
        Me.GroupBox1.Controls.Add(Me.cmdFolderAnalyze)
        Me.GroupBox1.Controls.Add(Me.cmdSave)
        Me.GroupBox1.Controls.Add(Me.cmdFeedback)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboCompType)
        Me.GroupBox1.Controls.Add(Me.cmdStart)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Controls.Add(Me.cmdBrowse)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(734, 66)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Analyze Windows Dump File"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.CausesValidation = False
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(137, 31)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(381, 25)
        Me.WebBrowser1.TabIndex = 11
        Me.WebBrowser1.Visible = False
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(612, 10)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(114, 24)
        Me.cmdUpdate.TabIndex = 9
        Me.cmdUpdate.Text = "Download Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        Me.cmdUpdate.Visible = False
        '
        'lblUpdate
        '
        Me.lblUpdate.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblUpdate.Location = New System.Drawing.Point(4, 10)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(620, 53)
        Me.lblUpdate.TabIndex = 8
        Me.lblUpdate.Text = resources.GetString("lblUpdate.Text")
        Me.lblUpdate.Visible = False
        '
        'cmdFolderAnalyze
        '
        Me.cmdFolderAnalyze.Location = New System.Drawing.Point(460, 33)
        Me.cmdFolderAnalyze.Name = "cmdFolderAnalyze"
        Me.cmdFolderAnalyze.Size = New System.Drawing.Size(190, 23)
        Me.cmdFolderAnalyze.TabIndex = 10
        Me.cmdFolderAnalyze.Text = "Browse && analyze all dumps in folder"
        Me.cmdFolderAnalyze.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(651, 10)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdFeedback
        '
        Me.cmdFeedback.Location = New System.Drawing.Point(651, 33)
        Me.cmdFeedback.Name = "cmdFeedback"
        Me.cmdFeedback.Size = New System.Drawing.Size(75, 23)
        Me.cmdFeedback.TabIndex = 6
        Me.cmdFeedback.Text = "Feedback"
        Me.cmdFeedback.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Select Computer Type:"
        '
        'cboCompType
        '
        Me.cboCompType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCompType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCompType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompType.FormattingEnabled = True
        Me.cboCompType.Items.AddRange(New Object() {"Home Computer", "Staff Workstation", "Student Computer Lab Workstation", "Application Server", "Web Server", "Database Server", "File Server", "Print Server", "Mail Server", "Backup Server", "Domain Controller", "Unknown"})
        Me.cboCompType.Location = New System.Drawing.Point(129, 35)
        Me.cboCompType.MaxDropDownItems = 12
        Me.cboCompType.Name = "cboCompType"
        Me.cboCompType.Size = New System.Drawing.Size(232, 21)
        Me.cboCompType.TabIndex = 3
        '
        'cmdStart
        '
        Me.cmdStart.Enabled = False
        Me.cmdStart.Location = New System.Drawing.Point(558, 9)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(92, 23)
        Me.cmdStart.TabIndex = 4
        Me.cmdStart.Text = "Analyze 1 dump"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select Dump File:"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(129, 12)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(325, 20)
        Me.txtFileName.TabIndex = 1
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(460, 9)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(97, 23)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "Browse 1 dump"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'tmrDot
        '
        Me.tmrDot.Enabled = True
        Me.tmrDot.Interval = 500
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 66)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(734, 446)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblupdating)
        Me.TabPage1.Controls.Add(Me.lblLoading)
        Me.TabPage1.Controls.Add(Me.WebBrowser2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(726, 420)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Detailed Server Results"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblupdating
        '
        Me.lblupdating.AutoSize = True
        Me.lblupdating.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblupdating.Location = New System.Drawing.Point(3, 3)
        Me.lblupdating.Name = "lblupdating"
        Me.lblupdating.Size = New System.Drawing.Size(182, 20)
        Me.lblupdating.TabIndex = 8
        Me.lblupdating.Text = "Downloading updates"
        '
        'lblLoading
        '
        Me.lblLoading.AutoSize = True
        Me.lblLoading.Location = New System.Drawing.Point(2, 2)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(197, 13)
        Me.lblLoading.TabIndex = 7
        Me.lblLoading.Text = "Downloading from www.jordanpike.example"
        Me.lblLoading.Visible = False
        '
        'WebBrowser2
        '
        Me.WebBrowser2.AllowWebBrowserDrop = False
        Me.WebBrowser2.CausesValidation = False
        Me.WebBrowser2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser2.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser2.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.ScriptErrorsSuppressed = True
        Me.WebBrowser2.Size = New System.Drawing.Size(720, 414)
        Me.WebBrowser2.TabIndex = 6
        Me.WebBrowser2.WebBrowserShortcutsEnabled = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridView1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(726, 420)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Summary"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmServerName, Me.ClmOS, Me.clmSP, Me.clmIE, Me.clmIIS, Me.clmLockout, Me.clmLocLockoutDuration, Me.clmDomLockout, Me.clmDomLockoutDuration, Me.clmMinPasswdLen, Me.clmDomMinPassLen, Me.clmMaxPasswdAge, Me.clmDomMaxPasswdAge, Me.clmMinPasswdAge, Me.clmDomMinPasswdAge, Me.clmPasswdHist, Me.clmDomPasswdHist, Me.clmComplex, Me.clmNIST1, Me.clmDomNIST1, Me.clmNist2, Me.clmDomNIST2, Me.clmAuditAccountLogon, Me.clmAuditLogonEvents, Me.clmAuditAccountManagement, Me.clmAuditObjectAccess, Me.clmAuditPrivilegeUse, Me.clmAuditPolicyChange, Me.clmAuditSystemEvents, Me.clmAuditDSAccess, Me.clmAuditProcessTracking, Me.clm90dayidle, Me.clm30ilde, Me.clmLocalGuest, Me.clmDomainGuest, Me.clmLocalAdmin, Me.clmDomainAdmin, Me.clmAV, Me.clmJava, Me.clmLMHASH, Me.clmLastUser, Me.clmAutoUpdate, Me.clmShavlik})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.Size = New System.Drawing.Size(720, 414)
        Me.DataGridView1.TabIndex = 0
        '
        'clmServerName
        '
        Me.clmServerName.HeaderText = "Server"
        Me.clmServerName.Name = "clmServerName"
        Me.clmServerName.ReadOnly = True
        Me.clmServerName.ToolTipText = "Server Name"
        Me.clmServerName.Width = 63
        '
        'ClmOS
        '
        Me.ClmOS.HeaderText = "OS"
        Me.ClmOS.Name = "ClmOS"
        Me.ClmOS.ReadOnly = True
        Me.ClmOS.ToolTipText = "Operating System Version"
        Me.ClmOS.Width = 47
        '
        'clmSP
        '
        Me.clmSP.FillWeight = 40.0!
        Me.clmSP.HeaderText = "SP"
        Me.clmSP.Name = "clmSP"
        Me.clmSP.ReadOnly = True
        Me.clmSP.ToolTipText = "Service Pack"
        Me.clmSP.Width = 46
        '
        'clmIE
        '
        Me.clmIE.FillWeight = 50.0!
        Me.clmIE.HeaderText = "IE ver"
        Me.clmIE.Name = "clmIE"
        Me.clmIE.ReadOnly = True
        Me.clmIE.ToolTipText = "Internet Explorer Version"
        Me.clmIE.Width = 56
        '
        'clmIIS
        '
        Me.clmIIS.FillWeight = 50.0!
        Me.clmIIS.HeaderText = "IIS ver"
        Me.clmIIS.Name = "clmIIS"
        Me.clmIIS.ReadOnly = True
        Me.clmIIS.ToolTipText = "IIS (provides web and FTP services version).  Version 0 indicates that IIS is not" & _
            " installed"
        Me.clmIIS.Width = 59
        '
        'clmLockout
        '
        Me.clmLockout.HeaderText = "Loc Lockout Threshold"
        Me.clmLockout.Name = "clmLockout"
        Me.clmLockout.ReadOnly = True
        Me.clmLockout.ToolTipText = "Local password lockout threshold.  This is used to prevent brute-force attacks"
        Me.clmLockout.Width = 130
        '
        'clmLocLockoutDuration
        '
        Me.clmLocLockoutDuration.HeaderText = "Loc Lockout Duration"
        Me.clmLocLockoutDuration.Name = "clmLocLockoutDuration"
        Me.clmLocLockoutDuration.ReadOnly = True
        Me.clmLocLockoutDuration.Width = 124
        '
        'clmDomLockout
        '
        Me.clmDomLockout.HeaderText = "Dom Lockout Threshold"
        Me.clmDomLockout.Name = "clmDomLockout"
        Me.clmDomLockout.ReadOnly = True
        Me.clmDomLockout.ToolTipText = "Domain l password lockout threshold.  This is used to prevent brute-force attack" & _
            "s"
        Me.clmDomLockout.Width = 133
        '
        'clmDomLockoutDuration
        '
        Me.clmDomLockoutDuration.HeaderText = "Dom Lockout Duration"
        Me.clmDomLockoutDuration.Name = "clmDomLockoutDuration"
        Me.clmDomLockoutDuration.ReadOnly = True
        Me.clmDomLockoutDuration.Width = 127
        '
        'clmMinPasswdLen
        '
        Me.clmMinPasswdLen.HeaderText = "Loc Min Passwd Length"
        Me.clmMinPasswdLen.Name = "clmMinPasswdLen"
        Me.clmMinPasswdLen.ReadOnly = True
        Me.clmMinPasswdLen.ToolTipText = "Minimum Local Password Length"
        Me.clmMinPasswdLen.Width = 133
        '
        'clmDomMinPassLen
        '
        Me.clmDomMinPassLen.HeaderText = "Dom Min Passwd Length"
        Me.clmDomMinPassLen.Name = "clmDomMinPassLen"
        Me.clmDomMinPassLen.ReadOnly = True
        Me.clmDomMinPassLen.ToolTipText = "Minimum Domain Password Length"
        Me.clmDomMinPassLen.Width = 107
        '
        'clmMaxPasswdAge
        '
        Me.clmMaxPasswdAge.HeaderText = "Loc Max Passwd Age"
        Me.clmMaxPasswdAge.Name = "clmMaxPasswdAge"
        Me.clmMaxPasswdAge.ReadOnly = True
        Me.clmMaxPasswdAge.ToolTipText = "Local Maximum Password Age"
        Me.clmMaxPasswdAge.Width = 106
        '
        'clmDomMaxPasswdAge
        '
        Me.clmDomMaxPasswdAge.HeaderText = "Dom Max Passwd Age"
        Me.clmDomMaxPasswdAge.Name = "clmDomMaxPasswdAge"
        Me.clmDomMaxPasswdAge.ReadOnly = True
        Me.clmDomMaxPasswdAge.ToolTipText = "Domain l Maximum Password Age"
        Me.clmDomMaxPasswdAge.Width = 110
        '
        'clmMinPasswdAge
        '
        Me.clmMinPasswdAge.HeaderText = "Loc Min Passwd Age"
        Me.clmMinPasswdAge.Name = "clmMinPasswdAge"
        Me.clmMinPasswdAge.ReadOnly = True
        Me.clmMinPasswdAge.ToolTipText = "Minimum Local Password Age (used to enforce history. An age of 0 or less will all" & _
            "ow users to reset their passwords to previous passwords in the same day)."
        Me.clmMinPasswdAge.Width = 104
        '
        'clmDomMinPasswdAge
        '
        Me.clmDomMinPasswdAge.HeaderText = "Dom Min Passwd Age"
        Me.clmDomMinPasswdAge.Name = "clmDomMinPasswdAge"
        Me.clmDomMinPasswdAge.ReadOnly = True
        Me.clmDomMinPasswdAge.ToolTipText = "Minimum Domain Password Age (used to enforce history. An age of 0 or less will al" & _
            "low users to reset their passwords to previous passwords in the same day)."
        Me.clmDomMinPasswdAge.Width = 107
        '
        'clmPasswdHist
        '
        Me.clmPasswdHist.HeaderText = "Loc Passwd History"
        Me.clmPasswdHist.Name = "clmPasswdHist"
        Me.clmPasswdHist.ReadOnly = True
        Me.clmPasswdHist.ToolTipText = "Enforce Local Password History. This prevents users from using previously used pa" & _
            "sswords."
        Me.clmPasswdHist.Width = 115
        '
        'clmDomPasswdHist
        '
        Me.clmDomPasswdHist.HeaderText = "Dom passwd History"
        Me.clmDomPasswdHist.Name = "clmDomPasswdHist"
        Me.clmDomPasswdHist.ReadOnly = True
        Me.clmDomPasswdHist.ToolTipText = "Enforce Domain Password History. This prevents users from using previously used p" & _
            "asswords."
        Me.clmDomPasswdHist.Width = 117
        '
        'clmComplex
        '
        Me.clmComplex.HeaderText = "Complex Passwd"
        Me.clmComplex.Name = "clmComplex"
        Me.clmComplex.ReadOnly = True
        Me.clmComplex.ToolTipText = "Enforce password complexity requirements."
        Me.clmComplex.Width = 103
        '
        'clmNIST1
        '
        Me.clmNIST1.HeaderText = "Loc NIST lvl 1 passwd"
        Me.clmNIST1.Name = "clmNIST1"
        Me.clmNIST1.ReadOnly = True
        Me.clmNIST1.ToolTipText = "Local passwords pass NIST Special Publication 800-63 level one requirements (whic" & _
            "h do not provide sufficient assurance for unsensitive information."
        Me.clmNIST1.Width = 95
        '
        'clmDomNIST1
        '
        Me.clmDomNIST1.HeaderText = "Dom NIST lvl 1 passwd"
        Me.clmDomNIST1.Name = "clmDomNIST1"
        Me.clmDomNIST1.ReadOnly = True
        Me.clmDomNIST1.ToolTipText = "Domain passwords pass NIST Special Publication 800-63 level one requirements (whi" & _
            "ch do not provide sufficient assurance for unsensitive information."
        Me.clmDomNIST1.Width = 90
        '
        'clmNist2
        '
        Me.clmNist2.HeaderText = "Loc NIST lvl 2 passwd"
        Me.clmNist2.Name = "clmNist2"
        Me.clmNist2.ReadOnly = True
        Me.clmNist2.ToolTipText = resources.GetString("clmNist2.ToolTipText")
        Me.clmNist2.Width = 95
        '
        'clmDomNIST2
        '
        Me.clmDomNIST2.HeaderText = "Dom NIST lvl 2 passwd"
        Me.clmDomNIST2.Name = "clmDomNIST2"
        Me.clmDomNIST2.ReadOnly = True
        Me.clmDomNIST2.ToolTipText = resources.GetString("clmDomNIST2.ToolTipText")
        Me.clmDomNIST2.Width = 90
        '
        'clmAuditAccountLogon
        '
        Me.clmAuditAccountLogon.HeaderText = "Audit Account Logon"
        Me.clmAuditAccountLogon.Name = "clmAuditAccountLogon"
        Me.clmAuditAccountLogon.ReadOnly = True
        Me.clmAuditAccountLogon.Width = 121
        '
        'clmAuditLogonEvents
        '
        Me.clmAuditLogonEvents.HeaderText = "Audit Logon Events"
        Me.clmAuditLogonEvents.Name = "clmAuditLogonEvents"
        Me.clmAuditLogonEvents.ReadOnly = True
        Me.clmAuditLogonEvents.Width = 115
        '
        'clmAuditAccountManagement
        '
        Me.clmAuditAccountManagement.HeaderText = "Audit Account Management"
        Me.clmAuditAccountManagement.Name = "clmAuditAccountManagement"
        Me.clmAuditAccountManagement.ReadOnly = True
        Me.clmAuditAccountManagement.Width = 150
        '
        'clmAuditObjectAccess
        '
        Me.clmAuditObjectAccess.HeaderText = "Audit Object Access"
        Me.clmAuditObjectAccess.Name = "clmAuditObjectAccess"
        Me.clmAuditObjectAccess.ReadOnly = True
        Me.clmAuditObjectAccess.Width = 117
        '
        'clmAuditPrivilegeUse
        '
        Me.clmAuditPrivilegeUse.HeaderText = "Audit Privilege Use"
        Me.clmAuditPrivilegeUse.Name = "clmAuditPrivilegeUse"
        Me.clmAuditPrivilegeUse.ReadOnly = True
        Me.clmAuditPrivilegeUse.Width = 94
        '
        'clmAuditPolicyChange
        '
        Me.clmAuditPolicyChange.HeaderText = "Audit Policy Change"
        Me.clmAuditPolicyChange.Name = "clmAuditPolicyChange"
        Me.clmAuditPolicyChange.ReadOnly = True
        Me.clmAuditPolicyChange.Width = 116
        '
        'clmAuditSystemEvents
        '
        Me.clmAuditSystemEvents.HeaderText = "Audit System Events"
        Me.clmAuditSystemEvents.Name = "clmAuditSystemEvents"
        Me.clmAuditSystemEvents.ReadOnly = True
        Me.clmAuditSystemEvents.Width = 118
        '
        'clmAuditDSAccess
        '
        Me.clmAuditDSAccess.HeaderText = "Audit Directory Services Access"
        Me.clmAuditDSAccess.Name = "clmAuditDSAccess"
        Me.clmAuditDSAccess.ReadOnly = True
        Me.clmAuditDSAccess.Width = 135
        '
        'clmAuditProcessTracking
        '
        Me.clmAuditProcessTracking.HeaderText = "Audit Process Tracking"
        Me.clmAuditProcessTracking.Name = "clmAuditProcessTracking"
        Me.clmAuditProcessTracking.ReadOnly = True
        Me.clmAuditProcessTracking.Width = 130
        '
        'clm90dayidle
        '
        Me.clm90dayidle.HeaderText = "%  idle for 90 days"
        Me.clm90dayidle.Name = "clm90dayidle"
        Me.clm90dayidle.ReadOnly = True
        Me.clm90dayidle.ToolTipText = "Percent of active accounts that have not logged in for 90 days or more"
        Me.clm90dayidle.Width = 88
        '
        'clm30ilde
        '
        Me.clm30ilde.HeaderText = "% idle for 30 days"
        Me.clm30ilde.Name = "clm30ilde"
        Me.clm30ilde.ReadOnly = True
        Me.clm30ilde.ToolTipText = "Percent of active accounts that have not logged in for 30 days or more"
        Me.clm30ilde.Width = 85
        '
        'clmLocalGuest
        '
        Me.clmLocalGuest.HeaderText = "Local Guest Disabled/renamed"
        Me.clmLocalGuest.Name = "clmLocalGuest"
        Me.clmLocalGuest.ReadOnly = True
        Me.clmLocalGuest.ToolTipText = "Local Guest account renamed or disabled"
        Me.clmLocalGuest.Width = 163
        '
        'clmDomainGuest
        '
        Me.clmDomainGuest.HeaderText = "Domain Guest Disabled/renamed"
        Me.clmDomainGuest.Name = "clmDomainGuest"
        Me.clmDomainGuest.ReadOnly = True
        Me.clmDomainGuest.ToolTipText = "Domain Guest account renamed or disabled"
        Me.clmDomainGuest.Width = 172
        '
        'clmLocalAdmin
        '
        Me.clmLocalAdmin.HeaderText = "Local Admin account disabled/renamed"
        Me.clmLocalAdmin.Name = "clmLocalAdmin"
        Me.clmLocalAdmin.ReadOnly = True
        Me.clmLocalAdmin.ToolTipText = "Local Administrator Account disabled, renamed, or moved into guest group"
        Me.clmLocalAdmin.Width = 200
        '
        'clmDomainAdmin
        '
        Me.clmDomainAdmin.HeaderText = "Domain Admin disabled/renamed"
        Me.clmDomainAdmin.Name = "clmDomainAdmin"
        Me.clmDomainAdmin.ReadOnly = True
        Me.clmDomainAdmin.ToolTipText = "Domain Administrator account disabled, renamed, or moved into guest group"
        Me.clmDomainAdmin.Width = 171
        '
        'clmAV
        '
        Me.clmAV.HeaderText = "AntiVirus"
        Me.clmAV.Name = "clmAV"
        Me.clmAV.ReadOnly = True
        Me.clmAV.Width = 73
        '
        'clmJava
        '
        Me.clmJava.HeaderText = "Java"
        Me.clmJava.Name = "clmJava"
        Me.clmJava.ReadOnly = True
        Me.clmJava.Width = 55
        '
        'clmLMHASH
        '
        Me.clmLMHASH.HeaderText = "LanMan Hash Disabled"
        Me.clmLMHASH.Name = "clmLMHASH"
        Me.clmLMHASH.ReadOnly = True
        Me.clmLMHASH.Width = 131
        '
        'clmLastUser
        '
        Me.clmLastUser.HeaderText = "Last Username Not Displayed"
        Me.clmLastUser.Name = "clmLastUser"
        Me.clmLastUser.ReadOnly = True
        Me.clmLastUser.Width = 115
        '
        'clmAutoUpdate
        '
        Me.clmAutoUpdate.HeaderText = "AutoUpdate Enabled"
        Me.clmAutoUpdate.Name = "clmAutoUpdate"
        Me.clmAutoUpdate.ReadOnly = True
        Me.clmAutoUpdate.Width = 120
        '
        'clmShavlik
        '
        Me.clmShavlik.HeaderText = "Shavlik"
        Me.clmShavlik.Name = "clmShavlik"
        Me.clmShavlik.ReadOnly = True
        Me.clmShavlik.Width = 67
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.DGVadUsers)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(726, 420)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Active Directory Users"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'DGVadUsers
        '
        Me.DGVadUsers.AllowUserToAddRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Honeydew
        Me.DGVadUsers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.DGVadUsers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGVadUsers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        Me.DGVadUsers.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVadUsers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DGVadUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVadUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmUsername, Me.clmUser, Me.clmCompany, Me.clmStatus, Me.clmAccountExpires, Me.clmAdmin, Me.clmLogonCount, Me.clmLastLogin, Me.clmPassChange, Me.clmNoPass, Me.clmNoExpire, Me.clmMemberOf, Me.DialUp})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVadUsers.DefaultCellStyle = DataGridViewCellStyle13
        Me.DGVadUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVadUsers.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVadUsers.Location = New System.Drawing.Point(0, 0)
        Me.DGVadUsers.Name = "DGVadUsers"
        Me.DGVadUsers.ReadOnly = True
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVadUsers.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DGVadUsers.RowHeadersVisible = False
        Me.DGVadUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGVadUsers.ShowCellErrors = False
        Me.DGVadUsers.ShowRowErrors = False
        Me.DGVadUsers.Size = New System.Drawing.Size(726, 420)
        Me.DGVadUsers.TabIndex = 0
        '
        'clmUsername
        '
        Me.clmUsername.HeaderText = "Username"
        Me.clmUsername.Name = "clmUsername"
        Me.clmUsername.ReadOnly = True
        Me.clmUsername.Visible = False
        '
        'clmUser
        '
        Me.clmUser.DividerWidth = 1
        Me.clmUser.HeaderText = "User"
        Me.clmUser.Name = "clmUser"
        Me.clmUser.ReadOnly = True
        Me.clmUser.Width = 125
        '
        'clmCompany
        '
        Me.clmCompany.DividerWidth = 1
        Me.clmCompany.HeaderText = "Company"
        Me.clmCompany.Name = "clmCompany"
        Me.clmCompany.ReadOnly = True
        Me.clmCompany.Width = 125
        '
        'clmStatus
        '
        Me.clmStatus.HeaderText = "Status"
        Me.clmStatus.Name = "clmStatus"
        Me.clmStatus.ReadOnly = True
        Me.clmStatus.Width = 62
        '
        'clmAccountExpires
        '
        Me.clmAccountExpires.HeaderText = "Account Expiry"
        Me.clmAccountExpires.Name = "clmAccountExpires"
        Me.clmAccountExpires.ReadOnly = True
        Me.clmAccountExpires.Width = 150
        '
        'clmAdmin
        '
        Me.clmAdmin.HeaderText = "Administrator"
        Me.clmAdmin.Name = "clmAdmin"
        Me.clmAdmin.ReadOnly = True
        Me.clmAdmin.Width = 80
        '
        'clmLogonCount
        '
        Me.clmLogonCount.HeaderText = "Logon Count"
        Me.clmLogonCount.Name = "clmLogonCount"
        Me.clmLogonCount.ReadOnly = True
        Me.clmLogonCount.Width = 86
        '
        'clmLastLogin
        '
        Me.clmLastLogin.HeaderText = "Last Login"
        Me.clmLastLogin.Name = "clmLastLogin"
        Me.clmLastLogin.ReadOnly = True
        Me.clmLastLogin.Width = 150
        '
        'clmPassChange
        '
        Me.clmPassChange.HeaderText = "Last Password Change"
        Me.clmPassChange.Name = "clmPassChange"
        Me.clmPassChange.ReadOnly = True
        Me.clmPassChange.Width = 150
        '
        'clmNoPass
        '
        Me.clmNoPass.HeaderText = "Password Not Required"
        Me.clmNoPass.Name = "clmNoPass"
        Me.clmNoPass.ReadOnly = True
        Me.clmNoPass.Width = 75
        '
        'clmNoExpire
        '
        Me.clmNoExpire.HeaderText = "Non-Expiring Password"
        Me.clmNoExpire.Name = "clmNoExpire"
        Me.clmNoExpire.ReadOnly = True
        Me.clmNoExpire.Width = 75
        '
        'clmMemberOf
        '
        Me.clmMemberOf.HeaderText = "Group Membership"
        Me.clmMemberOf.Name = "clmMemberOf"
        Me.clmMemberOf.ReadOnly = True
        Me.clmMemberOf.Width = 400
        '
        'DialUp
        '
        Me.DialUp.HeaderText = "Dial-Up"
        Me.DialUp.Name = "DialUp"
        Me.DialUp.ReadOnly = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.statsBrowser)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(726, 420)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Statistics"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'statsBrowser
        '
        Me.statsBrowser.AllowWebBrowserDrop = False
        Me.statsBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.statsBrowser.IsWebBrowserContextMenuEnabled = False
        Me.statsBrowser.Location = New System.Drawing.Point(0, 0)
        Me.statsBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.statsBrowser.Name = "statsBrowser"
        Me.statsBrowser.ScriptErrorsSuppressed = True
        Me.statsBrowser.Size = New System.Drawing.Size(726, 420)
        Me.statsBrowser.TabIndex = 0
        Me.statsBrowser.WebBrowserShortcutsEnabled = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtLicense)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.txtProxyPort)
        Me.TabPage3.Controls.Add(Me.txtProxyServer)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.chkUseProxy)
        Me.TabPage3.Controls.Add(Me.chkPorts)
        Me.TabPage3.Controls.Add(Me.chkShowInstalledUps)
        Me.TabPage3.Controls.Add(Me.chkStats)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(726, 420)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Options"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtLicense
        '
        Me.txtLicense.Location = New System.Drawing.Point(76, 301)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(372, 20)
        Me.txtLicense.TabIndex = 31
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 301)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "License Key"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.polDuration)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.polThreshold)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.polHist)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.polMaxAge)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.polMinAge)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.polMinLen)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 96)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(322, 202)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Security Policy Requirements"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(285, 45)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "The ""Summary"" tab uses the following settings to determine which cells to highlig" & _
            "ht in red.  "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Lockout Duration"
        '
        'polDuration
        '
        Me.polDuration.Location = New System.Drawing.Point(150, 174)
        Me.polDuration.Name = "polDuration"
        Me.polDuration.Size = New System.Drawing.Size(58, 20)
        Me.polDuration.TabIndex = 39
        Me.polDuration.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Lockout Threshold"
        '
        'polThreshold
        '
        Me.polThreshold.Location = New System.Drawing.Point(150, 152)
        Me.polThreshold.Name = "polThreshold"
        Me.polThreshold.Size = New System.Drawing.Size(58, 20)
        Me.polThreshold.TabIndex = 37
        Me.polThreshold.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Password History"
        '
        'polHist
        '
        Me.polHist.Location = New System.Drawing.Point(150, 128)
        Me.polHist.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.polHist.Name = "polHist"
        Me.polHist.Size = New System.Drawing.Size(58, 20)
        Me.polHist.TabIndex = 35
        Me.polHist.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(122, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Maximum Password Age"
        '
        'polMaxAge
        '
        Me.polMaxAge.Location = New System.Drawing.Point(150, 106)
        Me.polMaxAge.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.polMaxAge.Name = "polMaxAge"
        Me.polMaxAge.Size = New System.Drawing.Size(58, 20)
        Me.polMaxAge.TabIndex = 33
        Me.polMaxAge.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 13)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Minimum Password Age"
        '
        'polMinAge
        '
        Me.polMinAge.Location = New System.Drawing.Point(150, 84)
        Me.polMinAge.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.polMinAge.Name = "polMinAge"
        Me.polMinAge.Size = New System.Drawing.Size(58, 20)
        Me.polMinAge.TabIndex = 31
        Me.polMinAge.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(133, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Minimum Password Length"
        '
        'polMinLen
        '
        Me.polMinLen.Location = New System.Drawing.Point(150, 62)
        Me.polMinLen.Name = "polMinLen"
        Me.polMinLen.Size = New System.Drawing.Size(58, 20)
        Me.polMinLen.TabIndex = 29
        Me.polMinLen.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'txtProxyPort
        '
        Me.txtProxyPort.Location = New System.Drawing.Point(363, 71)
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.Size = New System.Drawing.Size(85, 20)
        Me.txtProxyPort.TabIndex = 15
        '
        'txtProxyServer
        '
        Me.txtProxyServer.Location = New System.Drawing.Point(108, 70)
        Me.txtProxyServer.Name = "txtProxyServer"
        Me.txtProxyServer.Size = New System.Drawing.Size(217, 20)
        Me.txtProxyServer.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(331, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Port"
        '
        'chkUseProxy
        '
        Me.chkUseProxy.AutoSize = True
        Me.chkUseProxy.Location = New System.Drawing.Point(3, 73)
        Me.chkUseProxy.Name = "chkUseProxy"
        Me.chkUseProxy.Size = New System.Drawing.Size(108, 17)
        Me.chkUseProxy.TabIndex = 12
        Me.chkUseProxy.Text = "Use Proxy Server"
        Me.chkUseProxy.UseVisualStyleBackColor = True
        '
        'chkPorts
        '
        Me.chkPorts.AutoSize = True
        Me.chkPorts.Location = New System.Drawing.Point(3, 50)
        Me.chkPorts.Name = "chkPorts"
        Me.chkPorts.Size = New System.Drawing.Size(399, 17)
        Me.chkPorts.TabIndex = 11
        Me.chkPorts.Text = "Test open ports: uncheck for quick one-of test (subsequent port scans are fast)"
        Me.chkPorts.UseVisualStyleBackColor = True
        '
        'chkShowInstalledUps
        '
        Me.chkShowInstalledUps.AutoSize = True
        Me.chkShowInstalledUps.Checked = True
        Me.chkShowInstalledUps.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowInstalledUps.Location = New System.Drawing.Point(3, 26)
        Me.chkShowInstalledUps.Name = "chkShowInstalledUps"
        Me.chkShowInstalledUps.Size = New System.Drawing.Size(145, 17)
        Me.chkShowInstalledUps.TabIndex = 10
        Me.chkShowInstalledUps.Text = "Display Installed Updates"
        Me.chkShowInstalledUps.UseVisualStyleBackColor = True
        '
        'chkStats
        '
        Me.chkStats.AutoSize = True
        Me.chkStats.Checked = True
        Me.chkStats.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStats.Location = New System.Drawing.Point(3, 3)
        Me.chkStats.Name = "chkStats"
        Me.chkStats.Size = New System.Drawing.Size(464, 17)
        Me.chkStats.TabIndex = 9
        Me.chkStats.Text = "Contribute Anonymous Statistics to global benchmarking database (required to view" & _
            " statistics)"
        Me.chkStats.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 534)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "Blueridge / Jordan Pike Windows Analyzer - January 2009 Edition C"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.DGVadUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.polDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.polThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.polHist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.polMaxAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.polMinAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.polMinLen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
