Namespace Settings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cfsAccount
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grbUserCredentials = New System.Windows.Forms.GroupBox()
        Me.tbUserName = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.tbPassword = New System.Windows.Forms.TextBox()
        Me.lblPortNumber = New System.Windows.Forms.Label()
        Me.tbDescription = New System.Windows.Forms.TextBox()
        Me.tbServerName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.nudPortNumber = New System.Windows.Forms.NumericUpDown()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabServer = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tabMyExtension = New System.Windows.Forms.TabPage()
        Me.tbExtension = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbContext = New System.Windows.Forms.TextBox()
        Me.lblContext = New System.Windows.Forms.Label()
        Me.tabMonitored = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnMonExtSortTop = New System.Windows.Forms.Button()
        Me.btnMonExtSortBottom = New System.Windows.Forms.Button()
        Me.btnMonExtSortDown = New System.Windows.Forms.Button()
        Me.btnMonExtSortUp = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.NameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Extension = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabEventCatchers = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnECOnSessionUnlock = New System.Windows.Forms.Button()
        Me.btnECOnSessionLock = New System.Windows.Forms.Button()
        Me.ECOnSessionUnlockEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnSessionUnlock = New System.Windows.Forms.TextBox()
        Me.ECOnSessionLockEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnSessionLock = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnECOnOutgoing = New System.Windows.Forms.Button()
        Me.btnECOnHangup = New System.Windows.Forms.Button()
        Me.btnECOnAnswer = New System.Windows.Forms.Button()
        Me.btnECOnRing = New System.Windows.Forms.Button()
        Me.ECOnInitiatedEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnInitiatedURI = New System.Windows.Forms.TextBox()
        Me.ECOnHangupEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnHangupURI = New System.Windows.Forms.TextBox()
        Me.ECOnAnswerEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnAnswerURI = New System.Windows.Forms.TextBox()
        Me.ECOnRingEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnRingURI = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnECOnAsteriskLogoff = New System.Windows.Forms.Button()
        Me.btnECOnAsteriskConnected = New System.Windows.Forms.Button()
        Me.ECOnAsteriskLogoffEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnAsteriskLogoffURI = New System.Windows.Forms.TextBox()
        Me.ECOnAsteriskConnectedEnabled = New System.Windows.Forms.CheckBox()
        Me.ECOnAsteriskConnectedURI = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnECballoonOutgoingCall = New System.Windows.Forms.Button()
        Me.btnECballoonIncomingCall = New System.Windows.Forms.Button()
        Me.ECballoonOutgoingCallEnabled = New System.Windows.Forms.CheckBox()
        Me.ECballoonOutgoingCallURI = New System.Windows.Forms.TextBox()
        Me.ECballoonIncomingCallEnabled = New System.Windows.Forms.CheckBox()
        Me.ECballoonIncomingCallURI = New System.Windows.Forms.TextBox()
        Me.pnlEventCodesReplacer = New System.Windows.Forms.Panel()
        Me.LLAddCallerID = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LLAddCallerName = New System.Windows.Forms.LinkLabel()
        Me.LLAddOwnName = New System.Windows.Forms.LinkLabel()
        Me.LLAddOwnID = New System.Windows.Forms.LinkLabel()
        Me.tabDialTransform = New System.Windows.Forms.TabPage()
        Me.btnClnNumTemplate = New System.Windows.Forms.Button()
        Me.btnClnNumDel = New System.Windows.Forms.Button()
        Me.btnClnNumSortTop = New System.Windows.Forms.Button()
        Me.btnClnNumSortBottom = New System.Windows.Forms.Button()
        Me.btnClnNumSortDown = New System.Windows.Forms.Button()
        Me.btnClnNumSortUp = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.isRegEx = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pnlNoMoreAccountsAllowed = New System.Windows.Forms.Panel()
        Me.lblNoMoreAccountsAllowed = New System.Windows.Forms.Label()
        Me.grbUserCredentials.SuspendLayout()
        CType(Me.nudPortNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tabServer.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMyExtension.SuspendLayout()
        Me.tabMonitored.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEventCatchers.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlEventCodesReplacer.SuspendLayout()
        Me.tabDialTransform.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNoMoreAccountsAllowed.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbUserCredentials
        '
        Me.grbUserCredentials.Controls.Add(Me.tbUserName)
        Me.grbUserCredentials.Controls.Add(Me.lblPassword)
        Me.grbUserCredentials.Controls.Add(Me.lblUserName)
        Me.grbUserCredentials.Controls.Add(Me.tbPassword)
        Me.grbUserCredentials.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbUserCredentials.Location = New System.Drawing.Point(11, 186)
        Me.grbUserCredentials.Margin = New System.Windows.Forms.Padding(4)
        Me.grbUserCredentials.Name = "grbUserCredentials"
        Me.grbUserCredentials.Padding = New System.Windows.Forms.Padding(4)
        Me.grbUserCredentials.Size = New System.Drawing.Size(289, 81)
        Me.grbUserCredentials.TabIndex = 6
        Me.grbUserCredentials.TabStop = False
        Me.grbUserCredentials.Text = "Credentials"
        '
        'tbUserName
        '
        Me.tbUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbUserName.Location = New System.Drawing.Point(107, 25)
        Me.tbUserName.Margin = New System.Windows.Forms.Padding(4)
        Me.tbUserName.Name = "tbUserName"
        Me.tbUserName.Size = New System.Drawing.Size(161, 23)
        Me.tbUserName.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(7, 47)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(100, 31)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(7, 21)
        Me.lblUserName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(100, 31)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "Username"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbPassword
        '
        Me.tbPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPassword.Location = New System.Drawing.Point(107, 50)
        Me.tbPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.Size = New System.Drawing.Size(161, 23)
        Me.tbPassword.TabIndex = 3
        '
        'lblPortNumber
        '
        Me.lblPortNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPortNumber.Location = New System.Drawing.Point(8, 46)
        Me.lblPortNumber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPortNumber.Name = "lblPortNumber"
        Me.lblPortNumber.Size = New System.Drawing.Size(40, 31)
        Me.lblPortNumber.TabIndex = 2
        Me.lblPortNumber.Text = "Port"
        Me.lblPortNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbDescription
        '
        Me.tbDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDescription.Location = New System.Drawing.Point(108, 116)
        Me.tbDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(357, 23)
        Me.tbDescription.TabIndex = 5
        '
        'tbServerName
        '
        Me.tbServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbServerName.Location = New System.Drawing.Point(75, 18)
        Me.tbServerName.Margin = New System.Windows.Forms.Padding(4)
        Me.tbServerName.Name = "tbServerName"
        Me.tbServerName.Size = New System.Drawing.Size(243, 23)
        Me.tbServerName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 112)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 31)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Description"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblServerName
        '
        Me.lblServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.Location = New System.Drawing.Point(7, 15)
        Me.lblServerName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(100, 31)
        Me.lblServerName.TabIndex = 0
        Me.lblServerName.Text = "Server"
        Me.lblServerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(3, 409)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(161, 28)
        Me.btnDelete.TabIndex = 0
        Me.btnDelete.Text = "Delete this account"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'nudPortNumber
        '
        Me.nudPortNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPortNumber.Location = New System.Drawing.Point(75, 52)
        Me.nudPortNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.nudPortNumber.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudPortNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPortNumber.Name = "nudPortNumber"
        Me.nudPortNumber.Size = New System.Drawing.Size(87, 23)
        Me.nudPortNumber.TabIndex = 3
        Me.nudPortNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.tabServer)
        Me.TabControl1.Controls.Add(Me.tabMyExtension)
        Me.TabControl1.Controls.Add(Me.tabMonitored)
        Me.TabControl1.Controls.Add(Me.tabEventCatchers)
        Me.TabControl1.Controls.Add(Me.tabDialTransform)
        Me.TabControl1.Location = New System.Drawing.Point(0, 5)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(563, 402)
        Me.TabControl1.TabIndex = 0
        '
        'tabServer
        '
        Me.tabServer.Controls.Add(Me.Label1)
        Me.tabServer.Controls.Add(Me.PictureBox1)
        Me.tabServer.Controls.Add(Me.tbDescription)
        Me.tabServer.Controls.Add(Me.nudPortNumber)
        Me.tabServer.Controls.Add(Me.grbUserCredentials)
        Me.tabServer.Controls.Add(Me.tbServerName)
        Me.tabServer.Controls.Add(Me.lblServerName)
        Me.tabServer.Controls.Add(Me.lblPortNumber)
        Me.tabServer.Location = New System.Drawing.Point(4, 28)
        Me.tabServer.Margin = New System.Windows.Forms.Padding(4)
        Me.tabServer.Name = "tabServer"
        Me.tabServer.Padding = New System.Windows.Forms.Padding(4)
        Me.tabServer.Size = New System.Drawing.Size(555, 370)
        Me.tabServer.TabIndex = 0
        Me.tabServer.Text = "Server"
        Me.tabServer.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(513, 49)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 30)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'tabMyExtension
        '
        Me.tabMyExtension.Controls.Add(Me.tbExtension)
        Me.tabMyExtension.Controls.Add(Me.Label2)
        Me.tabMyExtension.Controls.Add(Me.tbContext)
        Me.tabMyExtension.Controls.Add(Me.lblContext)
        Me.tabMyExtension.Location = New System.Drawing.Point(4, 28)
        Me.tabMyExtension.Margin = New System.Windows.Forms.Padding(4)
        Me.tabMyExtension.Name = "tabMyExtension"
        Me.tabMyExtension.Padding = New System.Windows.Forms.Padding(4)
        Me.tabMyExtension.Size = New System.Drawing.Size(555, 370)
        Me.tabMyExtension.TabIndex = 1
        Me.tabMyExtension.Text = "Extension"
        Me.tabMyExtension.UseVisualStyleBackColor = True
        '
        'tbExtension
        '
        Me.tbExtension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbExtension.Location = New System.Drawing.Point(108, 7)
        Me.tbExtension.Margin = New System.Windows.Forms.Padding(4)
        Me.tbExtension.Name = "tbExtension"
        Me.tbExtension.Size = New System.Drawing.Size(161, 23)
        Me.tbExtension.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 31)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Extension"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbContext
        '
        Me.tbContext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbContext.Location = New System.Drawing.Point(108, 38)
        Me.tbContext.Margin = New System.Windows.Forms.Padding(4)
        Me.tbContext.Name = "tbContext"
        Me.tbContext.Size = New System.Drawing.Size(161, 23)
        Me.tbContext.TabIndex = 3
        '
        'lblContext
        '
        Me.lblContext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContext.Location = New System.Drawing.Point(8, 34)
        Me.lblContext.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblContext.Name = "lblContext"
        Me.lblContext.Size = New System.Drawing.Size(67, 31)
        Me.lblContext.TabIndex = 2
        Me.lblContext.Text = "Context"
        Me.lblContext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabMonitored
        '
        Me.tabMonitored.Controls.Add(Me.Button1)
        Me.tabMonitored.Controls.Add(Me.btnMonExtSortTop)
        Me.tabMonitored.Controls.Add(Me.btnMonExtSortBottom)
        Me.tabMonitored.Controls.Add(Me.btnMonExtSortDown)
        Me.tabMonitored.Controls.Add(Me.btnMonExtSortUp)
        Me.tabMonitored.Controls.Add(Me.DataGridView1)
        Me.tabMonitored.Location = New System.Drawing.Point(4, 28)
        Me.tabMonitored.Margin = New System.Windows.Forms.Padding(4)
        Me.tabMonitored.Name = "tabMonitored"
        Me.tabMonitored.Padding = New System.Windows.Forms.Padding(4)
        Me.tabMonitored.Size = New System.Drawing.Size(555, 370)
        Me.tabMonitored.TabIndex = 2
        Me.tabMonitored.Text = "Monitoring"
        Me.tabMonitored.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = My.Resources.Resources.ico_delete
        Me.Button1.Location = New System.Drawing.Point(504, 170)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 37)
        Me.Button1.TabIndex = 5
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnMonExtSortTop
        '
        Me.btnMonExtSortTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortTop.Image = My.Resources.Resources.move_top
        Me.btnMonExtSortTop.Location = New System.Drawing.Point(505, 7)
        Me.btnMonExtSortTop.Margin = New System.Windows.Forms.Padding(4)
        Me.btnMonExtSortTop.Name = "btnMonExtSortTop"
        Me.btnMonExtSortTop.Size = New System.Drawing.Size(40, 37)
        Me.btnMonExtSortTop.TabIndex = 1
        Me.btnMonExtSortTop.UseVisualStyleBackColor = True
        '
        'btnMonExtSortBottom
        '
        Me.btnMonExtSortBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortBottom.Image = My.Resources.Resources.move_down
        Me.btnMonExtSortBottom.Location = New System.Drawing.Point(505, 126)
        Me.btnMonExtSortBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.btnMonExtSortBottom.Name = "btnMonExtSortBottom"
        Me.btnMonExtSortBottom.Size = New System.Drawing.Size(40, 37)
        Me.btnMonExtSortBottom.TabIndex = 4
        Me.btnMonExtSortBottom.UseVisualStyleBackColor = True
        '
        'btnMonExtSortDown
        '
        Me.btnMonExtSortDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortDown.Image = My.Resources.Resources.move_down
        Me.btnMonExtSortDown.Location = New System.Drawing.Point(505, 86)
        Me.btnMonExtSortDown.Margin = New System.Windows.Forms.Padding(4)
        Me.btnMonExtSortDown.Name = "btnMonExtSortDown"
        Me.btnMonExtSortDown.Size = New System.Drawing.Size(40, 37)
        Me.btnMonExtSortDown.TabIndex = 3
        Me.btnMonExtSortDown.UseVisualStyleBackColor = True
        '
        'btnMonExtSortUp
        '
        Me.btnMonExtSortUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortUp.Image = My.Resources.Resources.move_up
        Me.btnMonExtSortUp.Location = New System.Drawing.Point(505, 47)
        Me.btnMonExtSortUp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnMonExtSortUp.Name = "btnMonExtSortUp"
        Me.btnMonExtSortUp.Size = New System.Drawing.Size(40, 37)
        Me.btnMonExtSortUp.TabIndex = 2
        Me.btnMonExtSortUp.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameCol, Me.Extension})
        Me.DataGridView1.Location = New System.Drawing.Point(4, 7)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(493, 368)
        Me.DataGridView1.TabIndex = 0
        '
        'NameCol
        '
        Me.NameCol.HeaderText = "Name"
        Me.NameCol.Name = "NameCol"
        Me.NameCol.Width = 230
        '
        'Extension
        '
        Me.Extension.HeaderText = "Extension"
        Me.Extension.Name = "Extension"
        Me.Extension.Width = 137
        '
        'tabEventCatchers
        '
        Me.tabEventCatchers.Controls.Add(Me.GroupBox3)
        Me.tabEventCatchers.Controls.Add(Me.GroupBox4)
        Me.tabEventCatchers.Controls.Add(Me.GroupBox2)
        Me.tabEventCatchers.Controls.Add(Me.GroupBox1)
        Me.tabEventCatchers.Controls.Add(Me.pnlEventCodesReplacer)
        Me.tabEventCatchers.Location = New System.Drawing.Point(4, 28)
        Me.tabEventCatchers.Margin = New System.Windows.Forms.Padding(4)
        Me.tabEventCatchers.Name = "tabEventCatchers"
        Me.tabEventCatchers.Padding = New System.Windows.Forms.Padding(4)
        Me.tabEventCatchers.Size = New System.Drawing.Size(555, 370)
        Me.tabEventCatchers.TabIndex = 3
        Me.tabEventCatchers.Text = "Events"
        Me.tabEventCatchers.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnECOnSessionUnlock)
        Me.GroupBox3.Controls.Add(Me.btnECOnSessionLock)
        Me.GroupBox3.Controls.Add(Me.ECOnSessionUnlockEnabled)
        Me.GroupBox3.Controls.Add(Me.ECOnSessionUnlock)
        Me.GroupBox3.Controls.Add(Me.ECOnSessionLockEnabled)
        Me.GroupBox3.Controls.Add(Me.ECOnSessionLock)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(4, 293)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(547, 70)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Session"
        '
        'btnECOnSessionUnlock
        '
        Me.btnECOnSessionUnlock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnSessionUnlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnSessionUnlock.Location = New System.Drawing.Point(480, 42)
        Me.btnECOnSessionUnlock.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnSessionUnlock.Name = "btnECOnSessionUnlock"
        Me.btnECOnSessionUnlock.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnSessionUnlock.TabIndex = 7
        Me.btnECOnSessionUnlock.Text = "Browse"
        Me.btnECOnSessionUnlock.UseVisualStyleBackColor = True
        '
        'btnECOnSessionLock
        '
        Me.btnECOnSessionLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnSessionLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnSessionLock.Location = New System.Drawing.Point(480, 17)
        Me.btnECOnSessionLock.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnSessionLock.Name = "btnECOnSessionLock"
        Me.btnECOnSessionLock.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnSessionLock.TabIndex = 4
        Me.btnECOnSessionLock.Text = "Browse"
        Me.btnECOnSessionLock.UseVisualStyleBackColor = True
        '
        'ECOnSessionUnlockEnabled
        '
        Me.ECOnSessionUnlockEnabled.AutoSize = True
        Me.ECOnSessionUnlockEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnSessionUnlockEnabled.Location = New System.Drawing.Point(17, 42)
        Me.ECOnSessionUnlockEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnSessionUnlockEnabled.Name = "ECOnSessionUnlockEnabled"
        Me.ECOnSessionUnlockEnabled.Size = New System.Drawing.Size(94, 21)
        Me.ECOnSessionUnlockEnabled.TabIndex = 5
        Me.ECOnSessionUnlockEnabled.Text = "On unlock"
        Me.ECOnSessionUnlockEnabled.UseVisualStyleBackColor = True
        '
        'ECOnSessionUnlock
        '
        Me.ECOnSessionUnlock.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnSessionUnlock.Enabled = False
        Me.ECOnSessionUnlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnSessionUnlock.Location = New System.Drawing.Point(175, 39)
        Me.ECOnSessionUnlock.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnSessionUnlock.Name = "ECOnSessionUnlock"
        Me.ECOnSessionUnlock.Size = New System.Drawing.Size(302, 23)
        Me.ECOnSessionUnlock.TabIndex = 6
        Me.ECOnSessionUnlock.Tag = "onunlock"
        '
        'ECOnSessionLockEnabled
        '
        Me.ECOnSessionLockEnabled.AutoSize = True
        Me.ECOnSessionLockEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnSessionLockEnabled.Location = New System.Drawing.Point(17, 18)
        Me.ECOnSessionLockEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnSessionLockEnabled.Name = "ECOnSessionLockEnabled"
        Me.ECOnSessionLockEnabled.Size = New System.Drawing.Size(78, 21)
        Me.ECOnSessionLockEnabled.TabIndex = 0
        Me.ECOnSessionLockEnabled.Text = "On lock"
        Me.ECOnSessionLockEnabled.UseVisualStyleBackColor = True
        '
        'ECOnSessionLock
        '
        Me.ECOnSessionLock.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnSessionLock.Enabled = False
        Me.ECOnSessionLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnSessionLock.Location = New System.Drawing.Point(175, 16)
        Me.ECOnSessionLock.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnSessionLock.Name = "ECOnSessionLock"
        Me.ECOnSessionLock.Size = New System.Drawing.Size(302, 23)
        Me.ECOnSessionLock.TabIndex = 3
        Me.ECOnSessionLock.Tag = "onlock"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnECOnOutgoing)
        Me.GroupBox4.Controls.Add(Me.btnECOnHangup)
        Me.GroupBox4.Controls.Add(Me.btnECOnAnswer)
        Me.GroupBox4.Controls.Add(Me.btnECOnRing)
        Me.GroupBox4.Controls.Add(Me.ECOnInitiatedEnabled)
        Me.GroupBox4.Controls.Add(Me.ECOnInitiatedURI)
        Me.GroupBox4.Controls.Add(Me.ECOnHangupEnabled)
        Me.GroupBox4.Controls.Add(Me.ECOnHangupURI)
        Me.GroupBox4.Controls.Add(Me.ECOnAnswerEnabled)
        Me.GroupBox4.Controls.Add(Me.ECOnAnswerURI)
        Me.GroupBox4.Controls.Add(Me.ECOnRingEnabled)
        Me.GroupBox4.Controls.Add(Me.ECOnRingURI)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(4, 175)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(547, 118)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Incoming calls"
        '
        'btnECOnOutgoing
        '
        Me.btnECOnOutgoing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnOutgoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnOutgoing.Location = New System.Drawing.Point(480, 89)
        Me.btnECOnOutgoing.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnOutgoing.Name = "btnECOnOutgoing"
        Me.btnECOnOutgoing.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnOutgoing.TabIndex = 15
        Me.btnECOnOutgoing.Text = "Browse"
        Me.btnECOnOutgoing.UseVisualStyleBackColor = True
        '
        'btnECOnHangup
        '
        Me.btnECOnHangup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnHangup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnHangup.Location = New System.Drawing.Point(480, 64)
        Me.btnECOnHangup.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnHangup.Name = "btnECOnHangup"
        Me.btnECOnHangup.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnHangup.TabIndex = 11
        Me.btnECOnHangup.Text = "Browse"
        Me.btnECOnHangup.UseVisualStyleBackColor = True
        '
        'btnECOnAnswer
        '
        Me.btnECOnAnswer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnAnswer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnAnswer.Location = New System.Drawing.Point(480, 41)
        Me.btnECOnAnswer.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnAnswer.Name = "btnECOnAnswer"
        Me.btnECOnAnswer.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnAnswer.TabIndex = 7
        Me.btnECOnAnswer.Text = "Browse"
        Me.btnECOnAnswer.UseVisualStyleBackColor = True
        '
        'btnECOnRing
        '
        Me.btnECOnRing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnRing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnRing.Location = New System.Drawing.Point(480, 16)
        Me.btnECOnRing.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnRing.Name = "btnECOnRing"
        Me.btnECOnRing.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnRing.TabIndex = 3
        Me.btnECOnRing.Text = "Browse"
        Me.btnECOnRing.UseVisualStyleBackColor = True
        '
        'ECOnInitiatedEnabled
        '
        Me.ECOnInitiatedEnabled.AutoSize = True
        Me.ECOnInitiatedEnabled.Enabled = False
        Me.ECOnInitiatedEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnInitiatedEnabled.Location = New System.Drawing.Point(17, 89)
        Me.ECOnInitiatedEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnInitiatedEnabled.Name = "ECOnInitiatedEnabled"
        Me.ECOnInitiatedEnabled.Size = New System.Drawing.Size(102, 21)
        Me.ECOnInitiatedEnabled.TabIndex = 13
        Me.ECOnInitiatedEnabled.Text = "On initiated"
        Me.ECOnInitiatedEnabled.UseVisualStyleBackColor = True
        '
        'ECOnInitiatedURI
        '
        Me.ECOnInitiatedURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnInitiatedURI.Enabled = False
        Me.ECOnInitiatedURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnInitiatedURI.Location = New System.Drawing.Point(175, 86)
        Me.ECOnInitiatedURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnInitiatedURI.Name = "ECOnInitiatedURI"
        Me.ECOnInitiatedURI.Size = New System.Drawing.Size(302, 23)
        Me.ECOnInitiatedURI.TabIndex = 14
        Me.ECOnInitiatedURI.Tag = "oninitiated"
        '
        'ECOnHangupEnabled
        '
        Me.ECOnHangupEnabled.AutoSize = True
        Me.ECOnHangupEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnHangupEnabled.Location = New System.Drawing.Point(17, 65)
        Me.ECOnHangupEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnHangupEnabled.Name = "ECOnHangupEnabled"
        Me.ECOnHangupEnabled.Size = New System.Drawing.Size(101, 21)
        Me.ECOnHangupEnabled.TabIndex = 9
        Me.ECOnHangupEnabled.Text = "On hangup"
        Me.ECOnHangupEnabled.UseVisualStyleBackColor = True
        '
        'ECOnHangupURI
        '
        Me.ECOnHangupURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnHangupURI.Enabled = False
        Me.ECOnHangupURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnHangupURI.Location = New System.Drawing.Point(175, 63)
        Me.ECOnHangupURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnHangupURI.Name = "ECOnHangupURI"
        Me.ECOnHangupURI.Size = New System.Drawing.Size(302, 23)
        Me.ECOnHangupURI.TabIndex = 10
        Me.ECOnHangupURI.Tag = "onhangup"
        '
        'ECOnAnswerEnabled
        '
        Me.ECOnAnswerEnabled.AutoSize = True
        Me.ECOnAnswerEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAnswerEnabled.Location = New System.Drawing.Point(17, 42)
        Me.ECOnAnswerEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnAnswerEnabled.Name = "ECOnAnswerEnabled"
        Me.ECOnAnswerEnabled.Size = New System.Drawing.Size(114, 21)
        Me.ECOnAnswerEnabled.TabIndex = 5
        Me.ECOnAnswerEnabled.Text = "On answered"
        Me.ECOnAnswerEnabled.UseVisualStyleBackColor = True
        '
        'ECOnAnswerURI
        '
        Me.ECOnAnswerURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnAnswerURI.Enabled = False
        Me.ECOnAnswerURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAnswerURI.Location = New System.Drawing.Point(175, 39)
        Me.ECOnAnswerURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnAnswerURI.Name = "ECOnAnswerURI"
        Me.ECOnAnswerURI.Size = New System.Drawing.Size(302, 23)
        Me.ECOnAnswerURI.TabIndex = 6
        Me.ECOnAnswerURI.Tag = "onanswered"
        '
        'ECOnRingEnabled
        '
        Me.ECOnRingEnabled.AutoSize = True
        Me.ECOnRingEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnRingEnabled.Location = New System.Drawing.Point(17, 18)
        Me.ECOnRingEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnRingEnabled.Name = "ECOnRingEnabled"
        Me.ECOnRingEnabled.Size = New System.Drawing.Size(77, 21)
        Me.ECOnRingEnabled.TabIndex = 1
        Me.ECOnRingEnabled.Text = "On ring"
        Me.ECOnRingEnabled.UseVisualStyleBackColor = True
        '
        'ECOnRingURI
        '
        Me.ECOnRingURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnRingURI.Enabled = False
        Me.ECOnRingURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnRingURI.Location = New System.Drawing.Point(175, 16)
        Me.ECOnRingURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnRingURI.Name = "ECOnRingURI"
        Me.ECOnRingURI.Size = New System.Drawing.Size(302, 23)
        Me.ECOnRingURI.TabIndex = 2
        Me.ECOnRingURI.Tag = "onring"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnECOnAsteriskLogoff)
        Me.GroupBox2.Controls.Add(Me.btnECOnAsteriskConnected)
        Me.GroupBox2.Controls.Add(Me.ECOnAsteriskLogoffEnabled)
        Me.GroupBox2.Controls.Add(Me.ECOnAsteriskLogoffURI)
        Me.GroupBox2.Controls.Add(Me.ECOnAsteriskConnectedEnabled)
        Me.GroupBox2.Controls.Add(Me.ECOnAsteriskConnectedURI)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(4, 105)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(547, 70)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Account connection"
        '
        'btnECOnAsteriskLogoff
        '
        Me.btnECOnAsteriskLogoff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnAsteriskLogoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnAsteriskLogoff.Location = New System.Drawing.Point(480, 42)
        Me.btnECOnAsteriskLogoff.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnAsteriskLogoff.Name = "btnECOnAsteriskLogoff"
        Me.btnECOnAsteriskLogoff.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnAsteriskLogoff.TabIndex = 7
        Me.btnECOnAsteriskLogoff.Text = "Browse"
        Me.btnECOnAsteriskLogoff.UseVisualStyleBackColor = True
        '
        'btnECOnAsteriskConnected
        '
        Me.btnECOnAsteriskConnected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnAsteriskConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnAsteriskConnected.Location = New System.Drawing.Point(480, 17)
        Me.btnECOnAsteriskConnected.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECOnAsteriskConnected.Name = "btnECOnAsteriskConnected"
        Me.btnECOnAsteriskConnected.Size = New System.Drawing.Size(67, 25)
        Me.btnECOnAsteriskConnected.TabIndex = 4
        Me.btnECOnAsteriskConnected.Text = "Browse"
        Me.btnECOnAsteriskConnected.UseVisualStyleBackColor = True
        '
        'ECOnAsteriskLogoffEnabled
        '
        Me.ECOnAsteriskLogoffEnabled.AutoSize = True
        Me.ECOnAsteriskLogoffEnabled.Enabled = False
        Me.ECOnAsteriskLogoffEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAsteriskLogoffEnabled.Location = New System.Drawing.Point(17, 42)
        Me.ECOnAsteriskLogoffEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnAsteriskLogoffEnabled.Name = "ECOnAsteriskLogoffEnabled"
        Me.ECOnAsteriskLogoffEnabled.Size = New System.Drawing.Size(88, 21)
        Me.ECOnAsteriskLogoffEnabled.TabIndex = 5
        Me.ECOnAsteriskLogoffEnabled.Text = "On logoff"
        Me.ECOnAsteriskLogoffEnabled.UseVisualStyleBackColor = True
        '
        'ECOnAsteriskLogoffURI
        '
        Me.ECOnAsteriskLogoffURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnAsteriskLogoffURI.Enabled = False
        Me.ECOnAsteriskLogoffURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAsteriskLogoffURI.Location = New System.Drawing.Point(175, 39)
        Me.ECOnAsteriskLogoffURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnAsteriskLogoffURI.Name = "ECOnAsteriskLogoffURI"
        Me.ECOnAsteriskLogoffURI.Size = New System.Drawing.Size(302, 23)
        Me.ECOnAsteriskLogoffURI.TabIndex = 6
        Me.ECOnAsteriskLogoffURI.Tag = "onlogoff"
        '
        'ECOnAsteriskConnectedEnabled
        '
        Me.ECOnAsteriskConnectedEnabled.AutoSize = True
        Me.ECOnAsteriskConnectedEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAsteriskConnectedEnabled.Location = New System.Drawing.Point(17, 18)
        Me.ECOnAsteriskConnectedEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnAsteriskConnectedEnabled.Name = "ECOnAsteriskConnectedEnabled"
        Me.ECOnAsteriskConnectedEnabled.Size = New System.Drawing.Size(119, 21)
        Me.ECOnAsteriskConnectedEnabled.TabIndex = 0
        Me.ECOnAsteriskConnectedEnabled.Text = "On connected"
        Me.ECOnAsteriskConnectedEnabled.UseVisualStyleBackColor = True
        '
        'ECOnAsteriskConnectedURI
        '
        Me.ECOnAsteriskConnectedURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECOnAsteriskConnectedURI.Enabled = False
        Me.ECOnAsteriskConnectedURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAsteriskConnectedURI.Location = New System.Drawing.Point(175, 16)
        Me.ECOnAsteriskConnectedURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECOnAsteriskConnectedURI.Name = "ECOnAsteriskConnectedURI"
        Me.ECOnAsteriskConnectedURI.Size = New System.Drawing.Size(302, 23)
        Me.ECOnAsteriskConnectedURI.TabIndex = 3
        Me.ECOnAsteriskConnectedURI.Tag = "onconnected"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnECballoonOutgoingCall)
        Me.GroupBox1.Controls.Add(Me.btnECballoonIncomingCall)
        Me.GroupBox1.Controls.Add(Me.ECballoonOutgoingCallEnabled)
        Me.GroupBox1.Controls.Add(Me.ECballoonOutgoingCallURI)
        Me.GroupBox1.Controls.Add(Me.ECballoonIncomingCallEnabled)
        Me.GroupBox1.Controls.Add(Me.ECballoonIncomingCallURI)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 35)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(547, 70)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Balloon clicks"
        '
        'btnECballoonOutgoingCall
        '
        Me.btnECballoonOutgoingCall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECballoonOutgoingCall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECballoonOutgoingCall.Location = New System.Drawing.Point(480, 39)
        Me.btnECballoonOutgoingCall.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECballoonOutgoingCall.Name = "btnECballoonOutgoingCall"
        Me.btnECballoonOutgoingCall.Size = New System.Drawing.Size(67, 25)
        Me.btnECballoonOutgoingCall.TabIndex = 7
        Me.btnECballoonOutgoingCall.Text = "Browse"
        Me.btnECballoonOutgoingCall.UseVisualStyleBackColor = True
        '
        'btnECballoonIncomingCall
        '
        Me.btnECballoonIncomingCall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECballoonIncomingCall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECballoonIncomingCall.Location = New System.Drawing.Point(480, 15)
        Me.btnECballoonIncomingCall.Margin = New System.Windows.Forms.Padding(4)
        Me.btnECballoonIncomingCall.Name = "btnECballoonIncomingCall"
        Me.btnECballoonIncomingCall.Size = New System.Drawing.Size(67, 25)
        Me.btnECballoonIncomingCall.TabIndex = 3
        Me.btnECballoonIncomingCall.Text = "Browse"
        Me.btnECballoonIncomingCall.UseVisualStyleBackColor = True
        '
        'ECballoonOutgoingCallEnabled
        '
        Me.ECballoonOutgoingCallEnabled.AutoSize = True
        Me.ECballoonOutgoingCallEnabled.Enabled = False
        Me.ECballoonOutgoingCallEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECballoonOutgoingCallEnabled.Location = New System.Drawing.Point(17, 42)
        Me.ECballoonOutgoingCallEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECballoonOutgoingCallEnabled.Name = "ECballoonOutgoingCallEnabled"
        Me.ECballoonOutgoingCallEnabled.Size = New System.Drawing.Size(133, 21)
        Me.ECballoonOutgoingCallEnabled.TabIndex = 5
        Me.ECballoonOutgoingCallEnabled.Text = "On outgoing call"
        Me.ECballoonOutgoingCallEnabled.UseVisualStyleBackColor = True
        '
        'ECballoonOutgoingCallURI
        '
        Me.ECballoonOutgoingCallURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECballoonOutgoingCallURI.Enabled = False
        Me.ECballoonOutgoingCallURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECballoonOutgoingCallURI.Location = New System.Drawing.Point(175, 39)
        Me.ECballoonOutgoingCallURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECballoonOutgoingCallURI.Name = "ECballoonOutgoingCallURI"
        Me.ECballoonOutgoingCallURI.Size = New System.Drawing.Size(302, 23)
        Me.ECballoonOutgoingCallURI.TabIndex = 6
        Me.ECballoonOutgoingCallURI.Tag = "onoutgoingcall"
        '
        'ECballoonIncomingCallEnabled
        '
        Me.ECballoonIncomingCallEnabled.AutoSize = True
        Me.ECballoonIncomingCallEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECballoonIncomingCallEnabled.Location = New System.Drawing.Point(17, 18)
        Me.ECballoonIncomingCallEnabled.Margin = New System.Windows.Forms.Padding(4)
        Me.ECballoonIncomingCallEnabled.Name = "ECballoonIncomingCallEnabled"
        Me.ECballoonIncomingCallEnabled.Size = New System.Drawing.Size(134, 21)
        Me.ECballoonIncomingCallEnabled.TabIndex = 1
        Me.ECballoonIncomingCallEnabled.Text = "On incoming call"
        Me.ECballoonIncomingCallEnabled.UseVisualStyleBackColor = True
        '
        'ECballoonIncomingCallURI
        '
        Me.ECballoonIncomingCallURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECballoonIncomingCallURI.Enabled = False
        Me.ECballoonIncomingCallURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECballoonIncomingCallURI.Location = New System.Drawing.Point(175, 16)
        Me.ECballoonIncomingCallURI.Margin = New System.Windows.Forms.Padding(4)
        Me.ECballoonIncomingCallURI.Name = "ECballoonIncomingCallURI"
        Me.ECballoonIncomingCallURI.Size = New System.Drawing.Size(302, 23)
        Me.ECballoonIncomingCallURI.TabIndex = 2
        Me.ECballoonIncomingCallURI.Tag = "onincommingcall"
        '
        'pnlEventCodesReplacer
        '
        Me.pnlEventCodesReplacer.Controls.Add(Me.LLAddCallerID)
        Me.pnlEventCodesReplacer.Controls.Add(Me.Label3)
        Me.pnlEventCodesReplacer.Controls.Add(Me.LLAddCallerName)
        Me.pnlEventCodesReplacer.Controls.Add(Me.LLAddOwnName)
        Me.pnlEventCodesReplacer.Controls.Add(Me.LLAddOwnID)
        Me.pnlEventCodesReplacer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEventCodesReplacer.Location = New System.Drawing.Point(4, 4)
        Me.pnlEventCodesReplacer.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlEventCodesReplacer.Name = "pnlEventCodesReplacer"
        Me.pnlEventCodesReplacer.Size = New System.Drawing.Size(547, 31)
        Me.pnlEventCodesReplacer.TabIndex = 12
        '
        'LLAddCallerID
        '
        Me.LLAddCallerID.AutoSize = True
        Me.LLAddCallerID.Location = New System.Drawing.Point(175, 7)
        Me.LLAddCallerID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LLAddCallerID.Name = "LLAddCallerID"
        Me.LLAddCallerID.Size = New System.Drawing.Size(61, 17)
        Me.LLAddCallerID.TabIndex = 10
        Me.LLAddCallerID.TabStop = True
        Me.LLAddCallerID.Text = "Caller ID"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 7)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 17)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Insertable event codes:"
        '
        'LLAddCallerName
        '
        Me.LLAddCallerName.AutoSize = True
        Me.LLAddCallerName.Location = New System.Drawing.Point(245, 7)
        Me.LLAddCallerName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LLAddCallerName.Name = "LLAddCallerName"
        Me.LLAddCallerName.Size = New System.Drawing.Size(85, 17)
        Me.LLAddCallerName.TabIndex = 10
        Me.LLAddCallerName.TabStop = True
        Me.LLAddCallerName.Text = "Caller Name"
        '
        'LLAddOwnName
        '
        Me.LLAddOwnName.AutoSize = True
        Me.LLAddOwnName.Location = New System.Drawing.Point(404, 7)
        Me.LLAddOwnName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LLAddOwnName.Name = "LLAddOwnName"
        Me.LLAddOwnName.Size = New System.Drawing.Size(77, 17)
        Me.LLAddOwnName.TabIndex = 10
        Me.LLAddOwnName.TabStop = True
        Me.LLAddOwnName.Text = "Own Name"
        '
        'LLAddOwnID
        '
        Me.LLAddOwnID.AutoSize = True
        Me.LLAddOwnID.Location = New System.Drawing.Point(339, 7)
        Me.LLAddOwnID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LLAddOwnID.Name = "LLAddOwnID"
        Me.LLAddOwnID.Size = New System.Drawing.Size(53, 17)
        Me.LLAddOwnID.TabIndex = 10
        Me.LLAddOwnID.TabStop = True
        Me.LLAddOwnID.Text = "Own ID"
        '
        'tabDialTransform
        '
        Me.tabDialTransform.Controls.Add(Me.btnClnNumTemplate)
        Me.tabDialTransform.Controls.Add(Me.btnClnNumDel)
        Me.tabDialTransform.Controls.Add(Me.btnClnNumSortTop)
        Me.tabDialTransform.Controls.Add(Me.btnClnNumSortBottom)
        Me.tabDialTransform.Controls.Add(Me.btnClnNumSortDown)
        Me.tabDialTransform.Controls.Add(Me.btnClnNumSortUp)
        Me.tabDialTransform.Controls.Add(Me.DataGridView2)
        Me.tabDialTransform.Location = New System.Drawing.Point(4, 28)
        Me.tabDialTransform.Margin = New System.Windows.Forms.Padding(4)
        Me.tabDialTransform.Name = "tabDialTransform"
        Me.tabDialTransform.Size = New System.Drawing.Size(555, 370)
        Me.tabDialTransform.TabIndex = 4
        Me.tabDialTransform.Text = "Dial Transform"
        Me.tabDialTransform.UseVisualStyleBackColor = True
        '
        'btnClnNumTemplate
        '
        Me.btnClnNumTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumTemplate.Image = My.Resources.Resources.btnDefaults
        Me.btnClnNumTemplate.Location = New System.Drawing.Point(504, 170)
        Me.btnClnNumTemplate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClnNumTemplate.Name = "btnClnNumTemplate"
        Me.btnClnNumTemplate.Size = New System.Drawing.Size(40, 37)
        Me.btnClnNumTemplate.TabIndex = 11
        Me.btnClnNumTemplate.UseVisualStyleBackColor = True
        '
        'btnClnNumDel
        '
        Me.btnClnNumDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumDel.Image = My.Resources.Resources.ico_delete
        Me.btnClnNumDel.Location = New System.Drawing.Point(504, 214)
        Me.btnClnNumDel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClnNumDel.Name = "btnClnNumDel"
        Me.btnClnNumDel.Size = New System.Drawing.Size(40, 37)
        Me.btnClnNumDel.TabIndex = 11
        Me.btnClnNumDel.UseVisualStyleBackColor = True
        '
        'btnClnNumSortTop
        '
        Me.btnClnNumSortTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortTop.Image = My.Resources.Resources.move_top
        Me.btnClnNumSortTop.Location = New System.Drawing.Point(505, 7)
        Me.btnClnNumSortTop.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClnNumSortTop.Name = "btnClnNumSortTop"
        Me.btnClnNumSortTop.Size = New System.Drawing.Size(40, 37)
        Me.btnClnNumSortTop.TabIndex = 7
        Me.btnClnNumSortTop.UseVisualStyleBackColor = True
        '
        'btnClnNumSortBottom
        '
        Me.btnClnNumSortBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortBottom.Image = My.Resources.Resources.move_down
        Me.btnClnNumSortBottom.Location = New System.Drawing.Point(505, 126)
        Me.btnClnNumSortBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClnNumSortBottom.Name = "btnClnNumSortBottom"
        Me.btnClnNumSortBottom.Size = New System.Drawing.Size(40, 37)
        Me.btnClnNumSortBottom.TabIndex = 10
        Me.btnClnNumSortBottom.UseVisualStyleBackColor = True
        '
        'btnClnNumSortDown
        '
        Me.btnClnNumSortDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortDown.Image = My.Resources.Resources.move_down
        Me.btnClnNumSortDown.Location = New System.Drawing.Point(505, 86)
        Me.btnClnNumSortDown.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClnNumSortDown.Name = "btnClnNumSortDown"
        Me.btnClnNumSortDown.Size = New System.Drawing.Size(40, 37)
        Me.btnClnNumSortDown.TabIndex = 9
        Me.btnClnNumSortDown.UseVisualStyleBackColor = True
        '
        'btnClnNumSortUp
        '
        Me.btnClnNumSortUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortUp.Image = My.Resources.Resources.move_up
        Me.btnClnNumSortUp.Location = New System.Drawing.Point(505, 47)
        Me.btnClnNumSortUp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClnNumSortUp.Name = "btnClnNumSortUp"
        Me.btnClnNumSortUp.Size = New System.Drawing.Size(40, 37)
        Me.btnClnNumSortUp.TabIndex = 8
        Me.btnClnNumSortUp.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.isRegEx})
        Me.DataGridView2.Location = New System.Drawing.Point(4, 7)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(493, 368)
        Me.DataGridView2.TabIndex = 6
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Search"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 155
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Replace"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 155
        '
        'isRegEx
        '
        Me.isRegEx.HeaderText = "RegEx"
        Me.isRegEx.Name = "isRegEx"
        Me.isRegEx.Width = 50
        '
        'pnlNoMoreAccountsAllowed
        '
        Me.pnlNoMoreAccountsAllowed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlNoMoreAccountsAllowed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlNoMoreAccountsAllowed.Controls.Add(Me.lblNoMoreAccountsAllowed)
        Me.pnlNoMoreAccountsAllowed.Location = New System.Drawing.Point(500, 391)
        Me.pnlNoMoreAccountsAllowed.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlNoMoreAccountsAllowed.Name = "pnlNoMoreAccountsAllowed"
        Me.pnlNoMoreAccountsAllowed.Size = New System.Drawing.Size(40, 27)
        Me.pnlNoMoreAccountsAllowed.TabIndex = 1
        Me.pnlNoMoreAccountsAllowed.Visible = False
        '
        'lblNoMoreAccountsAllowed
        '
        Me.lblNoMoreAccountsAllowed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoMoreAccountsAllowed.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoMoreAccountsAllowed.Location = New System.Drawing.Point(0, 0)
        Me.lblNoMoreAccountsAllowed.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNoMoreAccountsAllowed.Name = "lblNoMoreAccountsAllowed"
        Me.lblNoMoreAccountsAllowed.Size = New System.Drawing.Size(40, 27)
        Me.lblNoMoreAccountsAllowed.TabIndex = 0
        Me.lblNoMoreAccountsAllowed.Text = "Maximum number of accounts reached"
        Me.lblNoMoreAccountsAllowed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cfsAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlNoMoreAccountsAllowed)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnDelete)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "cfsAccount"
        Me.Size = New System.Drawing.Size(560, 437)
        Me.Tag = ""
        Me.grbUserCredentials.ResumeLayout(False)
        Me.grbUserCredentials.PerformLayout()
        CType(Me.nudPortNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tabServer.ResumeLayout(False)
        Me.tabServer.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMyExtension.ResumeLayout(False)
        Me.tabMyExtension.PerformLayout()
        Me.tabMonitored.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEventCatchers.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlEventCodesReplacer.ResumeLayout(False)
        Me.pnlEventCodesReplacer.PerformLayout()
        Me.tabDialTransform.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNoMoreAccountsAllowed.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grbUserCredentials As System.Windows.Forms.GroupBox
    Friend WithEvents tbUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPortNumber As System.Windows.Forms.Label
    Friend WithEvents tbDescription As System.Windows.Forms.TextBox
    Friend WithEvents tbServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents nudPortNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabServer As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tabMonitored As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents tabMyExtension As System.Windows.Forms.TabPage
    Friend WithEvents tbExtension As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbContext As System.Windows.Forms.TextBox
    Friend WithEvents lblContext As System.Windows.Forms.Label
    Friend WithEvents tabEventCatchers As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnECOnOutgoing As System.Windows.Forms.Button
    Friend WithEvents btnECOnHangup As System.Windows.Forms.Button
    Friend WithEvents btnECOnAnswer As System.Windows.Forms.Button
    Friend WithEvents btnECOnRing As System.Windows.Forms.Button
    Friend WithEvents ECOnInitiatedEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnInitiatedURI As System.Windows.Forms.TextBox
    Friend WithEvents ECOnHangupEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnHangupURI As System.Windows.Forms.TextBox
    Friend WithEvents ECOnAnswerEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnAnswerURI As System.Windows.Forms.TextBox
    Friend WithEvents ECOnRingEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnRingURI As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnECOnAsteriskLogoff As System.Windows.Forms.Button
    Friend WithEvents btnECOnAsteriskConnected As System.Windows.Forms.Button
    Friend WithEvents ECOnAsteriskLogoffEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnAsteriskLogoffURI As System.Windows.Forms.TextBox
    Friend WithEvents ECOnAsteriskConnectedEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnAsteriskConnectedURI As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnECballoonOutgoingCall As System.Windows.Forms.Button
    Friend WithEvents btnECballoonIncomingCall As System.Windows.Forms.Button
    Friend WithEvents ECballoonOutgoingCallEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECballoonIncomingCallEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECballoonIncomingCallURI As System.Windows.Forms.TextBox
    Friend WithEvents btnMonExtSortDown As System.Windows.Forms.Button
    Friend WithEvents btnMonExtSortUp As System.Windows.Forms.Button
    Friend WithEvents ECballoonOutgoingCallURI As System.Windows.Forms.TextBox
    Friend WithEvents btnMonExtSortTop As System.Windows.Forms.Button
    Friend WithEvents btnMonExtSortBottom As System.Windows.Forms.Button
    Friend WithEvents NameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Extension As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tabDialTransform As System.Windows.Forms.TabPage
    Friend WithEvents btnClnNumDel As System.Windows.Forms.Button
    Friend WithEvents btnClnNumSortTop As System.Windows.Forms.Button
    Friend WithEvents btnClnNumSortBottom As System.Windows.Forms.Button
    Friend WithEvents btnClnNumSortDown As System.Windows.Forms.Button
    Friend WithEvents btnClnNumSortUp As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents btnClnNumTemplate As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnECOnSessionUnlock As System.Windows.Forms.Button
    Friend WithEvents btnECOnSessionLock As System.Windows.Forms.Button
    Friend WithEvents ECOnSessionUnlockEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnSessionUnlock As System.Windows.Forms.TextBox
    Friend WithEvents ECOnSessionLockEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ECOnSessionLock As System.Windows.Forms.TextBox
    Friend WithEvents pnlNoMoreAccountsAllowed As System.Windows.Forms.Panel
    Friend WithEvents lblNoMoreAccountsAllowed As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents isRegEx As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LLAddOwnName As System.Windows.Forms.LinkLabel
    Friend WithEvents LLAddOwnID As System.Windows.Forms.LinkLabel
    Friend WithEvents LLAddCallerName As System.Windows.Forms.LinkLabel
    Friend WithEvents LLAddCallerID As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlEventCodesReplacer As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
End Namespace
