Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHome))
        Me.btnClearAllM = New System.Windows.Forms.Button
        Me.btnSelectAllM = New System.Windows.Forms.Button
        Me.cmbMaster = New System.Windows.Forms.ComboBox
        Me.chkMaster = New System.Windows.Forms.CheckedListBox
        Me.btnGenerate = New System.Windows.Forms.Button
        Me.cmbDatabase = New System.Windows.Forms.ComboBox
        Me.PictureLogo = New System.Windows.Forms.PictureBox
        Me.grpDatabase = New System.Windows.Forms.GroupBox
        Me.btnDatabase = New System.Windows.Forms.Button
        Me.grpServer = New System.Windows.Forms.GroupBox
        Me.btnServerLogin = New System.Windows.Forms.Button
        Me.txtLogin = New System.Windows.Forms.TextBox
        Me.txtLoginPwd = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbServer = New System.Windows.Forms.ComboBox
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbSQLServer = New System.Windows.Forms.RadioButton
        Me.rbWindows = New System.Windows.Forms.RadioButton
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RBView = New System.Windows.Forms.RadioButton
        Me.RBAll = New System.Windows.Forms.RadioButton
        Me.RBDelete = New System.Windows.Forms.RadioButton
        Me.RBUpdate = New System.Windows.Forms.RadioButton
        Me.RBInsert = New System.Windows.Forms.RadioButton
        Me.RBSelect = New System.Windows.Forms.RadioButton
        Me.btnExecute = New System.Windows.Forms.Button
        Me.grpLayout = New System.Windows.Forms.GroupBox
        Me.RTSQL = New System.Windows.Forms.RichTextBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.grpMain = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbStoredProc = New System.Windows.Forms.RadioButton
        Me.rbStatement = New System.Windows.Forms.RadioButton
        Me.License = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.grpDatabase.SuspendLayout()
        Me.grpServer.SuspendLayout()
        Me.grpData.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpLayout.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClearAllM
        '
        Me.btnClearAllM.BackColor = System.Drawing.SystemColors.Control
        Me.btnClearAllM.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearAllM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClearAllM.Location = New System.Drawing.Point(8, 205)
        Me.btnClearAllM.Name = "btnClearAllM"
        Me.btnClearAllM.Size = New System.Drawing.Size(65, 20)
        Me.btnClearAllM.TabIndex = 2
        Me.btnClearAllM.Text = "&ClearAll"
        '
        'btnSelectAllM
        '
        Me.btnSelectAllM.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectAllM.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAllM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectAllM.Location = New System.Drawing.Point(78, 205)
        Me.btnSelectAllM.Name = "btnSelectAllM"
        Me.btnSelectAllM.Size = New System.Drawing.Size(65, 20)
        Me.btnSelectAllM.TabIndex = 3
        Me.btnSelectAllM.Text = "&SelectAll"
        '
        'cmbMaster
        '
        Me.cmbMaster.BackColor = System.Drawing.Color.Ivory
        Me.cmbMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMaster.Location = New System.Drawing.Point(8, 23)
        Me.cmbMaster.Name = "cmbMaster"
        Me.cmbMaster.Size = New System.Drawing.Size(136, 21)
        Me.cmbMaster.Sorted = True
        Me.cmbMaster.TabIndex = 0
        '
        'chkMaster
        '
        Me.chkMaster.BackColor = System.Drawing.Color.Ivory
        Me.chkMaster.CheckOnClick = True
        Me.chkMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMaster.Location = New System.Drawing.Point(8, 48)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Size = New System.Drawing.Size(136, 154)
        Me.chkMaster.TabIndex = 1
        Me.chkMaster.ThreeDCheckBoxes = True
        '
        'btnGenerate
        '
        Me.btnGenerate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnGenerate.BackColor = System.Drawing.SystemColors.Control
        Me.btnGenerate.Enabled = False
        Me.btnGenerate.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGenerate.Location = New System.Drawing.Point(8, 173)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(136, 20)
        Me.btnGenerate.TabIndex = 6
        Me.btnGenerate.Text = "&Generate SQL"
        '
        'cmbDatabase
        '
        Me.cmbDatabase.BackColor = System.Drawing.Color.Ivory
        Me.cmbDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDatabase.Location = New System.Drawing.Point(8, 22)
        Me.cmbDatabase.Name = "cmbDatabase"
        Me.cmbDatabase.Size = New System.Drawing.Size(136, 21)
        Me.cmbDatabase.Sorted = True
        Me.cmbDatabase.TabIndex = 0
        '
        'PictureLogo
        '
        Me.PictureLogo.Image = CType(resources.GetObject("PictureLogo.Image"), System.Drawing.Image)
        Me.PictureLogo.Location = New System.Drawing.Point(8, 0)
        Me.PictureLogo.Name = "PictureLogo"
        Me.PictureLogo.Size = New System.Drawing.Size(168, 40)
        Me.PictureLogo.TabIndex = 30
        Me.PictureLogo.TabStop = False
        '
        'grpDatabase
        '
        Me.grpDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.grpDatabase.Controls.Add(Me.btnDatabase)
        Me.grpDatabase.Controls.Add(Me.cmbDatabase)
        Me.grpDatabase.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDatabase.ForeColor = System.Drawing.Color.Blue
        Me.grpDatabase.Location = New System.Drawing.Point(168, 93)
        Me.grpDatabase.Name = "grpDatabase"
        Me.grpDatabase.Size = New System.Drawing.Size(152, 85)
        Me.grpDatabase.TabIndex = 3
        Me.grpDatabase.TabStop = False
        Me.grpDatabase.Text = " Database  [Step 4]"
        '
        'btnDatabase
        '
        Me.btnDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.btnDatabase.Enabled = False
        Me.btnDatabase.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDatabase.Location = New System.Drawing.Point(8, 61)
        Me.btnDatabase.Name = "btnDatabase"
        Me.btnDatabase.Size = New System.Drawing.Size(136, 20)
        Me.btnDatabase.TabIndex = 1
        Me.btnDatabase.Text = "Get &Tables >>"
        '
        'grpServer
        '
        Me.grpServer.BackColor = System.Drawing.SystemColors.Control
        Me.grpServer.Controls.Add(Me.btnServerLogin)
        Me.grpServer.Controls.Add(Me.txtLogin)
        Me.grpServer.Controls.Add(Me.txtLoginPwd)
        Me.grpServer.Controls.Add(Me.Label3)
        Me.grpServer.Controls.Add(Me.Label2)
        Me.grpServer.Controls.Add(Me.cmbServer)
        Me.grpServer.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpServer.ForeColor = System.Drawing.Color.Blue
        Me.grpServer.Location = New System.Drawing.Point(8, 93)
        Me.grpServer.Name = "grpServer"
        Me.grpServer.Size = New System.Drawing.Size(152, 85)
        Me.grpServer.TabIndex = 2
        Me.grpServer.TabStop = False
        Me.grpServer.Text = " Server [Step 3]"
        '
        'btnServerLogin
        '
        Me.btnServerLogin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnServerLogin.BackColor = System.Drawing.SystemColors.Control
        Me.btnServerLogin.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnServerLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnServerLogin.Location = New System.Drawing.Point(120, 61)
        Me.btnServerLogin.Name = "btnServerLogin"
        Me.btnServerLogin.Size = New System.Drawing.Size(24, 20)
        Me.btnServerLogin.TabIndex = 3
        Me.btnServerLogin.Text = ">>"
        '
        'txtLogin
        '
        Me.txtLogin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtLogin.BackColor = System.Drawing.Color.LightGray
        Me.txtLogin.Enabled = False
        Me.txtLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogin.Location = New System.Drawing.Point(8, 62)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(54, 20)
        Me.txtLogin.TabIndex = 1
        Me.txtLogin.Text = ""
        '
        'txtLoginPwd
        '
        Me.txtLoginPwd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtLoginPwd.BackColor = System.Drawing.Color.LightGray
        Me.txtLoginPwd.Enabled = False
        Me.txtLoginPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoginPwd.Location = New System.Drawing.Point(64, 62)
        Me.txtLoginPwd.Name = "txtLoginPwd"
        Me.txtLoginPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLoginPwd.Size = New System.Drawing.Size(54, 20)
        Me.txtLoginPwd.TabIndex = 2
        Me.txtLoginPwd.Text = ""
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(64, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Login"
        '
        'cmbServer
        '
        Me.cmbServer.BackColor = System.Drawing.Color.Ivory
        Me.cmbServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbServer.Location = New System.Drawing.Point(8, 22)
        Me.cmbServer.Name = "cmbServer"
        Me.cmbServer.Size = New System.Drawing.Size(136, 21)
        Me.cmbServer.Sorted = True
        Me.cmbServer.TabIndex = 0
        '
        'grpData
        '
        Me.grpData.BackColor = System.Drawing.SystemColors.Control
        Me.grpData.Controls.Add(Me.cmbMaster)
        Me.grpData.Controls.Add(Me.chkMaster)
        Me.grpData.Controls.Add(Me.btnSelectAllM)
        Me.grpData.Controls.Add(Me.btnClearAllM)
        Me.grpData.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpData.ForeColor = System.Drawing.Color.Blue
        Me.grpData.Location = New System.Drawing.Point(8, 180)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(152, 228)
        Me.grpData.TabIndex = 4
        Me.grpData.TabStop = False
        Me.grpData.Text = "Table + Fields [Step 5]"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(600, 16)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(128, 24)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.devtools.example"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.Label1.Location = New System.Drawing.Point(176, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 40)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "1.3"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.rbSQLServer)
        Me.GroupBox3.Controls.Add(Me.rbWindows)
        Me.GroupBox3.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox3.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(152, 44)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Authenticate  [Step 1]"
        '
        'rbSQLServer
        '
        Me.rbSQLServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.rbSQLServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbSQLServer.Location = New System.Drawing.Point(72, 22)
        Me.rbSQLServer.Name = "rbSQLServer"
        Me.rbSQLServer.Size = New System.Drawing.Size(72, 16)
        Me.rbSQLServer.TabIndex = 1
        Me.rbSQLServer.Text = "SQL Server"
        Me.ToolTip.SetToolTip(Me.rbSQLServer, "Supports both 'Loca'l and 'Remote' Servers. Enter IP-Address OR Domain-Name for R" & _
        "emote-Server   ")
        '
        'rbWindows
        '
        Me.rbWindows.Checked = True
        Me.rbWindows.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.rbWindows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbWindows.Location = New System.Drawing.Point(8, 22)
        Me.rbWindows.Name = "rbWindows"
        Me.rbWindows.Size = New System.Drawing.Size(64, 16)
        Me.rbWindows.TabIndex = 0
        Me.rbWindows.TabStop = True
        Me.rbWindows.Text = "Windows"
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 5000000
        Me.ToolTip.InitialDelay = 5
        Me.ToolTip.ReshowDelay = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.RBView)
        Me.GroupBox1.Controls.Add(Me.RBAll)
        Me.GroupBox1.Controls.Add(Me.RBDelete)
        Me.GroupBox1.Controls.Add(Me.RBUpdate)
        Me.GroupBox1.Controls.Add(Me.RBInsert)
        Me.GroupBox1.Controls.Add(Me.RBSelect)
        Me.GroupBox1.Controls.Add(Me.btnGenerate)
        Me.GroupBox1.Controls.Add(Me.btnExecute)
        Me.GroupBox1.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Location = New System.Drawing.Point(168, 180)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(152, 228)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " SQL [Step 6]"
        '
        'RBView
        '
        Me.RBView.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RBView.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBView.Location = New System.Drawing.Point(46, 120)
        Me.RBView.Name = "RBView"
        Me.RBView.Size = New System.Drawing.Size(65, 24)
        Me.RBView.TabIndex = 4
        Me.RBView.Text = "View"
        '
        'RBAll
        '
        Me.RBAll.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RBAll.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBAll.Location = New System.Drawing.Point(46, 145)
        Me.RBAll.Name = "RBAll"
        Me.RBAll.Size = New System.Drawing.Size(65, 24)
        Me.RBAll.TabIndex = 5
        Me.RBAll.Text = "All"
        '
        'RBDelete
        '
        Me.RBDelete.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RBDelete.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBDelete.Location = New System.Drawing.Point(46, 95)
        Me.RBDelete.Name = "RBDelete"
        Me.RBDelete.Size = New System.Drawing.Size(65, 24)
        Me.RBDelete.TabIndex = 3
        Me.RBDelete.Text = "Delete"
        '
        'RBUpdate
        '
        Me.RBUpdate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RBUpdate.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBUpdate.Location = New System.Drawing.Point(46, 70)
        Me.RBUpdate.Name = "RBUpdate"
        Me.RBUpdate.Size = New System.Drawing.Size(65, 24)
        Me.RBUpdate.TabIndex = 2
        Me.RBUpdate.Text = "Update"
        '
        'RBInsert
        '
        Me.RBInsert.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RBInsert.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBInsert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBInsert.Location = New System.Drawing.Point(46, 45)
        Me.RBInsert.Name = "RBInsert"
        Me.RBInsert.Size = New System.Drawing.Size(65, 24)
        Me.RBInsert.TabIndex = 1
        Me.RBInsert.Text = "Insert"
        '
        'RBSelect
        '
        Me.RBSelect.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RBSelect.Checked = True
        Me.RBSelect.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBSelect.Location = New System.Drawing.Point(46, 20)
        Me.RBSelect.Name = "RBSelect"
        Me.RBSelect.Size = New System.Drawing.Size(65, 24)
        Me.RBSelect.TabIndex = 0
        Me.RBSelect.TabStop = True
        Me.RBSelect.Text = "Select "
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnExecute.BackColor = System.Drawing.SystemColors.Control
        Me.btnExecute.Enabled = False
        Me.btnExecute.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExecute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExecute.Location = New System.Drawing.Point(8, 205)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(136, 20)
        Me.btnExecute.TabIndex = 7
        Me.btnExecute.Text = "&Exeute Script"
        '
        'grpLayout
        '
        Me.grpLayout.BackColor = System.Drawing.SystemColors.Control
        Me.grpLayout.Controls.Add(Me.RTSQL)
        Me.grpLayout.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLayout.ForeColor = System.Drawing.Color.Blue
        Me.grpLayout.Location = New System.Drawing.Point(328, 48)
        Me.grpLayout.Name = "grpLayout"
        Me.grpLayout.Size = New System.Drawing.Size(408, 360)
        Me.grpLayout.TabIndex = 6
        Me.grpLayout.TabStop = False
        Me.grpLayout.Text = "Generated SQL"
        '
        'RTSQL
        '
        Me.RTSQL.BackColor = System.Drawing.Color.Ivory
        Me.RTSQL.ContextMenu = Me.ContextMenu1
        Me.RTSQL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTSQL.Location = New System.Drawing.Point(8, 18)
        Me.RTSQL.Name = "RTSQL"
        Me.RTSQL.Size = New System.Drawing.Size(392, 334)
        Me.RTSQL.TabIndex = 0
        Me.RTSQL.Text = ""
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "&Select All"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "&Copy"
        '
        'grpMain
        '
        Me.grpMain.BackColor = System.Drawing.SystemColors.Control
        Me.grpMain.Controls.Add(Me.GroupBox2)
        Me.grpMain.Location = New System.Drawing.Point(0, 40)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(744, 373)
        Me.grpMain.TabIndex = 38
        Me.grpMain.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.rbStoredProc)
        Me.GroupBox2.Controls.Add(Me.rbStatement)
        Me.GroupBox2.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(168, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 44)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " SQL Type [Step 2]"
        '
        'rbStoredProc
        '
        Me.rbStoredProc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.rbStoredProc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbStoredProc.Location = New System.Drawing.Point(72, 22)
        Me.rbStoredProc.Name = "rbStoredProc"
        Me.rbStoredProc.Size = New System.Drawing.Size(72, 16)
        Me.rbStoredProc.TabIndex = 1
        Me.rbStoredProc.Text = "Procedure"
        '
        'rbStatement
        '
        Me.rbStatement.Checked = True
        Me.rbStatement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.rbStatement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbStatement.Location = New System.Drawing.Point(8, 22)
        Me.rbStatement.Name = "rbStatement"
        Me.rbStatement.Size = New System.Drawing.Size(64, 16)
        Me.rbStatement.TabIndex = 0
        Me.rbStatement.TabStop = True
        Me.rbStatement.Text = "Statement"
        '
        'License
        '
        Me.License.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.License.Location = New System.Drawing.Point(280, 16)
        Me.License.Name = "License"
        Me.License.Size = New System.Drawing.Size(320, 24)
        Me.License.TabIndex = 39
        Me.License.Text = "Licensed to : John Sample (USA)"
        Me.License.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.License.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(224, 16)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(56, 24)
        Me.LinkLabel2.TabIndex = 40
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Options"
        '
        'frmHome
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(744, 413)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.License)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.grpLayout)
        Me.Controls.Add(Me.grpData)
        Me.Controls.Add(Me.grpServer)
        Me.Controls.Add(Me.grpDatabase)
        Me.Controls.Add(Me.PictureLogo)
        Me.Controls.Add(Me.grpMain)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmHome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SQL Generator"
        Me.grpDatabase.ResumeLayout(False)
        Me.grpServer.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpLayout.ResumeLayout(False)
        Me.grpMain.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
