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
        Me.grbUserCredentials = New System.Windows.Forms.GroupBox
        Me.tbUserName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.tbPassword = New System.Windows.Forms.TextBox
        Me.lblPortNumber = New System.Windows.Forms.Label
        Me.tbDescription = New System.Windows.Forms.TextBox
        Me.tbServerName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblServerName = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.nudPortNumber = New System.Windows.Forms.NumericUpDown
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabServer = New System.Windows.Forms.TabPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabMyExtension = New System.Windows.Forms.TabPage
        Me.tbExtension = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbContext = New System.Windows.Forms.TextBox
        Me.lblContext = New System.Windows.Forms.Label
        Me.tabMonitored = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnMonExtSortTop = New System.Windows.Forms.Button
        Me.btnMonExtSortBottom = New System.Windows.Forms.Button
        Me.btnMonExtSortDown = New System.Windows.Forms.Button
        Me.btnMonExtSortUp = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.NameCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Extension = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabEventCatchers = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnECOnSessionUnlock = New System.Windows.Forms.Button
        Me.btnECOnSessionLock = New System.Windows.Forms.Button
        Me.ECOnSessionUnlockEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnSessionUnlock = New System.Windows.Forms.TextBox
        Me.ECOnSessionLockEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnSessionLock = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnECOnOutgoing = New System.Windows.Forms.Button
        Me.btnECOnHangup = New System.Windows.Forms.Button
        Me.btnECOnAnswer = New System.Windows.Forms.Button
        Me.btnECOnRing = New System.Windows.Forms.Button
        Me.ECOnInitiatedEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnInitiatedURI = New System.Windows.Forms.TextBox
        Me.ECOnHangupEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnHangupURI = New System.Windows.Forms.TextBox
        Me.ECOnAnswerEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnAnswerURI = New System.Windows.Forms.TextBox
        Me.ECOnRingEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnRingURI = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnECOnAsteriskLogoff = New System.Windows.Forms.Button
        Me.btnECOnAsteriskConnected = New System.Windows.Forms.Button
        Me.ECOnAsteriskLogoffEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnAsteriskLogoffURI = New System.Windows.Forms.TextBox
        Me.ECOnAsteriskConnectedEnabled = New System.Windows.Forms.CheckBox
        Me.ECOnAsteriskConnectedURI = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnECballoonOutgoingCall = New System.Windows.Forms.Button
        Me.btnECballoonIncomingCall = New System.Windows.Forms.Button
        Me.ECballoonOutgoingCallEnabled = New System.Windows.Forms.CheckBox
        Me.ECballoonOutgoingCallURI = New System.Windows.Forms.TextBox
        Me.ECballoonIncomingCallEnabled = New System.Windows.Forms.CheckBox
        Me.ECballoonIncomingCallURI = New System.Windows.Forms.TextBox
        Me.pnlEventCodesReplacer = New System.Windows.Forms.Panel
        Me.LLAddCallerID = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.LLAddCallerName = New System.Windows.Forms.LinkLabel
        Me.LLAddOwnName = New System.Windows.Forms.LinkLabel
        Me.LLAddOwnID = New System.Windows.Forms.LinkLabel
        Me.tabDialTransform = New System.Windows.Forms.TabPage
        Me.btnClnNumTemplate = New System.Windows.Forms.Button
        Me.btnClnNumDel = New System.Windows.Forms.Button
        Me.btnClnNumSortTop = New System.Windows.Forms.Button
        Me.btnClnNumSortBottom = New System.Windows.Forms.Button
        Me.btnClnNumSortDown = New System.Windows.Forms.Button
        Me.btnClnNumSortUp = New System.Windows.Forms.Button
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.isRegEx = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.pnlNoMoreAccountsAllowed = New System.Windows.Forms.Panel
        Me.lblNoMoreAccountsAllowed = New System.Windows.Forms.Label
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
        Me.grbUserCredentials.Location = New System.Drawing.Point(8, 151)
        Me.grbUserCredentials.Name = "grbUserCredentials"
        Me.grbUserCredentials.Size = New System.Drawing.Size(217, 66)
        Me.grbUserCredentials.TabIndex = 6
        Me.grbUserCredentials.TabStop = False
        Me.grbUserCredentials.Text = "Credentials"
        '
        'tbUserName
        '
        Me.tbUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbUserName.Location = New System.Drawing.Point(80, 20)
        Me.tbUserName.Name = "tbUserName"
        Me.tbUserName.Size = New System.Drawing.Size(122, 20)
        Me.tbUserName.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(5, 38)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(75, 25)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(5, 17)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(75, 25)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "Username"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbPassword
        '
        Me.tbPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPassword.Location = New System.Drawing.Point(80, 41)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.Size = New System.Drawing.Size(122, 20)
        Me.tbPassword.TabIndex = 3
        '
        'lblPortNumber
        '
        Me.lblPortNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPortNumber.Location = New System.Drawing.Point(6, 37)
        Me.lblPortNumber.Name = "lblPortNumber"
        Me.lblPortNumber.Size = New System.Drawing.Size(30, 25)
        Me.lblPortNumber.TabIndex = 2
        Me.lblPortNumber.Text = "Port"
        Me.lblPortNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbDescription
        '
        Me.tbDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDescription.Location = New System.Drawing.Point(81, 94)
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(269, 20)
        Me.tbDescription.TabIndex = 5
        '
        'tbServerName
        '
        Me.tbServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbServerName.Location = New System.Drawing.Point(56, 15)
        Me.tbServerName.Name = "tbServerName"
        Me.tbServerName.Size = New System.Drawing.Size(183, 20)
        Me.tbServerName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 25)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Description"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblServerName
        '
        Me.lblServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.Location = New System.Drawing.Point(5, 12)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(75, 25)
        Me.lblServerName.TabIndex = 0
        Me.lblServerName.Text = "Server"
        Me.lblServerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(2, 332)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(121, 23)
        Me.btnDelete.TabIndex = 0
        Me.btnDelete.Text = "Delete this account"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'nudPortNumber
        '
        Me.nudPortNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPortNumber.Location = New System.Drawing.Point(56, 42)
        Me.nudPortNumber.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudPortNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPortNumber.Name = "nudPortNumber"
        Me.nudPortNumber.Size = New System.Drawing.Size(65, 20)
        Me.nudPortNumber.TabIndex = 3
        Me.nudPortNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.tabServer)
        Me.TabControl1.Controls.Add(Me.tabMyExtension)
        Me.TabControl1.Controls.Add(Me.tabMonitored)
        Me.TabControl1.Controls.Add(Me.tabEventCatchers)
        Me.TabControl1.Controls.Add(Me.tabDialTransform)
        Me.TabControl1.Location = New System.Drawing.Point(-2, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(422, 327)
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
        Me.tabServer.Location = New System.Drawing.Point(4, 25)
        Me.tabServer.Name = "tabServer"
        Me.tabServer.Padding = New System.Windows.Forms.Padding(3)
        Me.tabServer.Size = New System.Drawing.Size(414, 308)
        Me.tabServer.TabIndex = 0
        Me.tabServer.Text = "Server"
        Me.tabServer.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(385, 40)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'tabMyExtension
        '
        Me.tabMyExtension.Controls.Add(Me.tbExtension)
        Me.tabMyExtension.Controls.Add(Me.Label2)
        Me.tabMyExtension.Controls.Add(Me.tbContext)
        Me.tabMyExtension.Controls.Add(Me.lblContext)
        Me.tabMyExtension.Location = New System.Drawing.Point(4, 25)
        Me.tabMyExtension.Name = "tabMyExtension"
        Me.tabMyExtension.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMyExtension.Size = New System.Drawing.Size(414, 308)
        Me.tabMyExtension.TabIndex = 1
        Me.tabMyExtension.Text = "Extension"
        Me.tabMyExtension.UseVisualStyleBackColor = True
        '
        'tbExtension
        '
        Me.tbExtension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbExtension.Location = New System.Drawing.Point(81, 6)
        Me.tbExtension.Name = "tbExtension"
        Me.tbExtension.Size = New System.Drawing.Size(122, 20)
        Me.tbExtension.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 25)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Extension"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbContext
        '
        Me.tbContext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbContext.Location = New System.Drawing.Point(81, 31)
        Me.tbContext.Name = "tbContext"
        Me.tbContext.Size = New System.Drawing.Size(122, 20)
        Me.tbContext.TabIndex = 3
        '
        'lblContext
        '
        Me.lblContext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContext.Location = New System.Drawing.Point(6, 28)
        Me.lblContext.Name = "lblContext"
        Me.lblContext.Size = New System.Drawing.Size(50, 25)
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
        Me.tabMonitored.Location = New System.Drawing.Point(4, 25)
        Me.tabMonitored.Name = "tabMonitored"
        Me.tabMonitored.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMonitored.Size = New System.Drawing.Size(414, 308)
        Me.tabMonitored.TabIndex = 2
        Me.tabMonitored.Text = "Monitoring"
        Me.tabMonitored.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = My.Resources.ico_delete
        Me.Button1.Location = New System.Drawing.Point(378, 138)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 30)
        Me.Button1.TabIndex = 5
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnMonExtSortTop
        '
        Me.btnMonExtSortTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortTop.Image = My.Resources.move_top
        Me.btnMonExtSortTop.Location = New System.Drawing.Point(379, 6)
        Me.btnMonExtSortTop.Name = "btnMonExtSortTop"
        Me.btnMonExtSortTop.Size = New System.Drawing.Size(30, 30)
        Me.btnMonExtSortTop.TabIndex = 1
        Me.btnMonExtSortTop.UseVisualStyleBackColor = True
        '
        'btnMonExtSortBottom
        '
        Me.btnMonExtSortBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortBottom.Image = My.Resources.move_down
        Me.btnMonExtSortBottom.Location = New System.Drawing.Point(379, 102)
        Me.btnMonExtSortBottom.Name = "btnMonExtSortBottom"
        Me.btnMonExtSortBottom.Size = New System.Drawing.Size(30, 30)
        Me.btnMonExtSortBottom.TabIndex = 4
        Me.btnMonExtSortBottom.UseVisualStyleBackColor = True
        '
        'btnMonExtSortDown
        '
        Me.btnMonExtSortDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortDown.Image = My.Resources.move_down
        Me.btnMonExtSortDown.Location = New System.Drawing.Point(379, 70)
        Me.btnMonExtSortDown.Name = "btnMonExtSortDown"
        Me.btnMonExtSortDown.Size = New System.Drawing.Size(30, 30)
        Me.btnMonExtSortDown.TabIndex = 3
        Me.btnMonExtSortDown.UseVisualStyleBackColor = True
        '
        'btnMonExtSortUp
        '
        Me.btnMonExtSortUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonExtSortUp.Image = My.Resources.move_up
        Me.btnMonExtSortUp.Location = New System.Drawing.Point(379, 38)
        Me.btnMonExtSortUp.Name = "btnMonExtSortUp"
        Me.btnMonExtSortUp.Size = New System.Drawing.Size(30, 30)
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
        Me.DataGridView1.Location = New System.Drawing.Point(3, 6)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(370, 299)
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
        Me.tabEventCatchers.Location = New System.Drawing.Point(4, 25)
        Me.tabEventCatchers.Name = "tabEventCatchers"
        Me.tabEventCatchers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEventCatchers.Size = New System.Drawing.Size(414, 298)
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
        Me.GroupBox3.Location = New System.Drawing.Point(3, 238)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(408, 57)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Session"
        '
        'btnECOnSessionUnlock
        '
        Me.btnECOnSessionUnlock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnSessionUnlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnSessionUnlock.Location = New System.Drawing.Point(358, 34)
        Me.btnECOnSessionUnlock.Name = "btnECOnSessionUnlock"
        Me.btnECOnSessionUnlock.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnSessionUnlock.TabIndex = 7
        Me.btnECOnSessionUnlock.Text = "Browse"
        Me.btnECOnSessionUnlock.UseVisualStyleBackColor = True
        '
        'btnECOnSessionLock
        '
        Me.btnECOnSessionLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnSessionLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnSessionLock.Location = New System.Drawing.Point(358, 14)
        Me.btnECOnSessionLock.Name = "btnECOnSessionLock"
        Me.btnECOnSessionLock.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnSessionLock.TabIndex = 4
        Me.btnECOnSessionLock.Text = "Browse"
        Me.btnECOnSessionLock.UseVisualStyleBackColor = True
        '
        'ECOnSessionUnlockEnabled
        '
        Me.ECOnSessionUnlockEnabled.AutoSize = True
        Me.ECOnSessionUnlockEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnSessionUnlockEnabled.Location = New System.Drawing.Point(13, 34)
        Me.ECOnSessionUnlockEnabled.Name = "ECOnSessionUnlockEnabled"
        Me.ECOnSessionUnlockEnabled.Size = New System.Drawing.Size(75, 17)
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
        Me.ECOnSessionUnlock.Location = New System.Drawing.Point(131, 32)
        Me.ECOnSessionUnlock.Name = "ECOnSessionUnlock"
        Me.ECOnSessionUnlock.Size = New System.Drawing.Size(225, 20)
        Me.ECOnSessionUnlock.TabIndex = 6
        Me.ECOnSessionUnlock.Tag = "onunlock"
        '
        'ECOnSessionLockEnabled
        '
        Me.ECOnSessionLockEnabled.AutoSize = True
        Me.ECOnSessionLockEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnSessionLockEnabled.Location = New System.Drawing.Point(13, 15)
        Me.ECOnSessionLockEnabled.Name = "ECOnSessionLockEnabled"
        Me.ECOnSessionLockEnabled.Size = New System.Drawing.Size(63, 17)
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
        Me.ECOnSessionLock.Location = New System.Drawing.Point(131, 13)
        Me.ECOnSessionLock.Name = "ECOnSessionLock"
        Me.ECOnSessionLock.Size = New System.Drawing.Size(225, 20)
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
        Me.GroupBox4.Location = New System.Drawing.Point(3, 142)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(408, 96)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Incomming calls"
        '
        'btnECOnOutgoing
        '
        Me.btnECOnOutgoing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnOutgoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnOutgoing.Location = New System.Drawing.Point(358, 72)
        Me.btnECOnOutgoing.Name = "btnECOnOutgoing"
        Me.btnECOnOutgoing.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnOutgoing.TabIndex = 15
        Me.btnECOnOutgoing.Text = "Browse"
        Me.btnECOnOutgoing.UseVisualStyleBackColor = True
        '
        'btnECOnHangup
        '
        Me.btnECOnHangup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnHangup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnHangup.Location = New System.Drawing.Point(358, 52)
        Me.btnECOnHangup.Name = "btnECOnHangup"
        Me.btnECOnHangup.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnHangup.TabIndex = 11
        Me.btnECOnHangup.Text = "Browse"
        Me.btnECOnHangup.UseVisualStyleBackColor = True
        '
        'btnECOnAnswer
        '
        Me.btnECOnAnswer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnAnswer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnAnswer.Location = New System.Drawing.Point(358, 33)
        Me.btnECOnAnswer.Name = "btnECOnAnswer"
        Me.btnECOnAnswer.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnAnswer.TabIndex = 7
        Me.btnECOnAnswer.Text = "Browse"
        Me.btnECOnAnswer.UseVisualStyleBackColor = True
        '
        'btnECOnRing
        '
        Me.btnECOnRing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnRing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnRing.Location = New System.Drawing.Point(358, 13)
        Me.btnECOnRing.Name = "btnECOnRing"
        Me.btnECOnRing.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnRing.TabIndex = 3
        Me.btnECOnRing.Text = "Browse"
        Me.btnECOnRing.UseVisualStyleBackColor = True
        '
        'ECOnInitiatedEnabled
        '
        Me.ECOnInitiatedEnabled.AutoSize = True
        Me.ECOnInitiatedEnabled.Enabled = False
        Me.ECOnInitiatedEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnInitiatedEnabled.Location = New System.Drawing.Point(13, 72)
        Me.ECOnInitiatedEnabled.Name = "ECOnInitiatedEnabled"
        Me.ECOnInitiatedEnabled.Size = New System.Drawing.Size(79, 17)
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
        Me.ECOnInitiatedURI.Location = New System.Drawing.Point(131, 70)
        Me.ECOnInitiatedURI.Name = "ECOnInitiatedURI"
        Me.ECOnInitiatedURI.Size = New System.Drawing.Size(225, 20)
        Me.ECOnInitiatedURI.TabIndex = 14
        Me.ECOnInitiatedURI.Tag = "oninitiated"
        '
        'ECOnHangupEnabled
        '
        Me.ECOnHangupEnabled.AutoSize = True
        Me.ECOnHangupEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnHangupEnabled.Location = New System.Drawing.Point(13, 53)
        Me.ECOnHangupEnabled.Name = "ECOnHangupEnabled"
        Me.ECOnHangupEnabled.Size = New System.Drawing.Size(79, 17)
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
        Me.ECOnHangupURI.Location = New System.Drawing.Point(131, 51)
        Me.ECOnHangupURI.Name = "ECOnHangupURI"
        Me.ECOnHangupURI.Size = New System.Drawing.Size(225, 20)
        Me.ECOnHangupURI.TabIndex = 10
        Me.ECOnHangupURI.Tag = "onhangup"
        '
        'ECOnAnswerEnabled
        '
        Me.ECOnAnswerEnabled.AutoSize = True
        Me.ECOnAnswerEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAnswerEnabled.Location = New System.Drawing.Point(13, 34)
        Me.ECOnAnswerEnabled.Name = "ECOnAnswerEnabled"
        Me.ECOnAnswerEnabled.Size = New System.Drawing.Size(89, 17)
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
        Me.ECOnAnswerURI.Location = New System.Drawing.Point(131, 32)
        Me.ECOnAnswerURI.Name = "ECOnAnswerURI"
        Me.ECOnAnswerURI.Size = New System.Drawing.Size(225, 20)
        Me.ECOnAnswerURI.TabIndex = 6
        Me.ECOnAnswerURI.Tag = "onanswered"
        '
        'ECOnRingEnabled
        '
        Me.ECOnRingEnabled.AutoSize = True
        Me.ECOnRingEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnRingEnabled.Location = New System.Drawing.Point(13, 15)
        Me.ECOnRingEnabled.Name = "ECOnRingEnabled"
        Me.ECOnRingEnabled.Size = New System.Drawing.Size(60, 17)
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
        Me.ECOnRingURI.Location = New System.Drawing.Point(131, 13)
        Me.ECOnRingURI.Name = "ECOnRingURI"
        Me.ECOnRingURI.Size = New System.Drawing.Size(225, 20)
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
        Me.GroupBox2.Location = New System.Drawing.Point(3, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 57)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Account connection"
        '
        'btnECOnAsteriskLogoff
        '
        Me.btnECOnAsteriskLogoff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnAsteriskLogoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnAsteriskLogoff.Location = New System.Drawing.Point(358, 34)
        Me.btnECOnAsteriskLogoff.Name = "btnECOnAsteriskLogoff"
        Me.btnECOnAsteriskLogoff.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnAsteriskLogoff.TabIndex = 7
        Me.btnECOnAsteriskLogoff.Text = "Browse"
        Me.btnECOnAsteriskLogoff.UseVisualStyleBackColor = True
        '
        'btnECOnAsteriskConnected
        '
        Me.btnECOnAsteriskConnected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECOnAsteriskConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECOnAsteriskConnected.Location = New System.Drawing.Point(358, 14)
        Me.btnECOnAsteriskConnected.Name = "btnECOnAsteriskConnected"
        Me.btnECOnAsteriskConnected.Size = New System.Drawing.Size(50, 20)
        Me.btnECOnAsteriskConnected.TabIndex = 4
        Me.btnECOnAsteriskConnected.Text = "Browse"
        Me.btnECOnAsteriskConnected.UseVisualStyleBackColor = True
        '
        'ECOnAsteriskLogoffEnabled
        '
        Me.ECOnAsteriskLogoffEnabled.AutoSize = True
        Me.ECOnAsteriskLogoffEnabled.Enabled = False
        Me.ECOnAsteriskLogoffEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAsteriskLogoffEnabled.Location = New System.Drawing.Point(13, 34)
        Me.ECOnAsteriskLogoffEnabled.Name = "ECOnAsteriskLogoffEnabled"
        Me.ECOnAsteriskLogoffEnabled.Size = New System.Drawing.Size(69, 17)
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
        Me.ECOnAsteriskLogoffURI.Location = New System.Drawing.Point(131, 32)
        Me.ECOnAsteriskLogoffURI.Name = "ECOnAsteriskLogoffURI"
        Me.ECOnAsteriskLogoffURI.Size = New System.Drawing.Size(225, 20)
        Me.ECOnAsteriskLogoffURI.TabIndex = 6
        Me.ECOnAsteriskLogoffURI.Tag = "onlogoff"
        '
        'ECOnAsteriskConnectedEnabled
        '
        Me.ECOnAsteriskConnectedEnabled.AutoSize = True
        Me.ECOnAsteriskConnectedEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECOnAsteriskConnectedEnabled.Location = New System.Drawing.Point(13, 15)
        Me.ECOnAsteriskConnectedEnabled.Name = "ECOnAsteriskConnectedEnabled"
        Me.ECOnAsteriskConnectedEnabled.Size = New System.Drawing.Size(94, 17)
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
        Me.ECOnAsteriskConnectedURI.Location = New System.Drawing.Point(131, 13)
        Me.ECOnAsteriskConnectedURI.Name = "ECOnAsteriskConnectedURI"
        Me.ECOnAsteriskConnectedURI.Size = New System.Drawing.Size(225, 20)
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
        Me.GroupBox1.Location = New System.Drawing.Point(3, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 57)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Balloon clicks"
        '
        'btnECballoonOutgoingCall
        '
        Me.btnECballoonOutgoingCall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECballoonOutgoingCall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECballoonOutgoingCall.Location = New System.Drawing.Point(358, 32)
        Me.btnECballoonOutgoingCall.Name = "btnECballoonOutgoingCall"
        Me.btnECballoonOutgoingCall.Size = New System.Drawing.Size(50, 20)
        Me.btnECballoonOutgoingCall.TabIndex = 7
        Me.btnECballoonOutgoingCall.Text = "Browse"
        Me.btnECballoonOutgoingCall.UseVisualStyleBackColor = True
        '
        'btnECballoonIncomingCall
        '
        Me.btnECballoonIncomingCall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnECballoonIncomingCall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnECballoonIncomingCall.Location = New System.Drawing.Point(358, 12)
        Me.btnECballoonIncomingCall.Name = "btnECballoonIncomingCall"
        Me.btnECballoonIncomingCall.Size = New System.Drawing.Size(50, 20)
        Me.btnECballoonIncomingCall.TabIndex = 3
        Me.btnECballoonIncomingCall.Text = "Browse"
        Me.btnECballoonIncomingCall.UseVisualStyleBackColor = True
        '
        'ECballoonOutgoingCallEnabled
        '
        Me.ECballoonOutgoingCallEnabled.AutoSize = True
        Me.ECballoonOutgoingCallEnabled.Enabled = False
        Me.ECballoonOutgoingCallEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECballoonOutgoingCallEnabled.Location = New System.Drawing.Point(13, 34)
        Me.ECballoonOutgoingCallEnabled.Name = "ECballoonOutgoingCallEnabled"
        Me.ECballoonOutgoingCallEnabled.Size = New System.Drawing.Size(103, 17)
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
        Me.ECballoonOutgoingCallURI.Location = New System.Drawing.Point(131, 32)
        Me.ECballoonOutgoingCallURI.Name = "ECballoonOutgoingCallURI"
        Me.ECballoonOutgoingCallURI.Size = New System.Drawing.Size(225, 20)
        Me.ECballoonOutgoingCallURI.TabIndex = 6
        Me.ECballoonOutgoingCallURI.Tag = "onoutgoingcall"
        '
        'ECballoonIncomingCallEnabled
        '
        Me.ECballoonIncomingCallEnabled.AutoSize = True
        Me.ECballoonIncomingCallEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECballoonIncomingCallEnabled.Location = New System.Drawing.Point(13, 15)
        Me.ECballoonIncomingCallEnabled.Name = "ECballoonIncomingCallEnabled"
        Me.ECballoonIncomingCallEnabled.Size = New System.Drawing.Size(112, 17)
        Me.ECballoonIncomingCallEnabled.TabIndex = 1
        Me.ECballoonIncomingCallEnabled.Text = "On incomming call"
        Me.ECballoonIncomingCallEnabled.UseVisualStyleBackColor = True
        '
        'ECballoonIncomingCallURI
        '
        Me.ECballoonIncomingCallURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ECballoonIncomingCallURI.Enabled = False
        Me.ECballoonIncomingCallURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECballoonIncomingCallURI.Location = New System.Drawing.Point(131, 13)
        Me.ECballoonIncomingCallURI.Name = "ECballoonIncomingCallURI"
        Me.ECballoonIncomingCallURI.Size = New System.Drawing.Size(225, 20)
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
        Me.pnlEventCodesReplacer.Location = New System.Drawing.Point(3, 3)
        Me.pnlEventCodesReplacer.Name = "pnlEventCodesReplacer"
        Me.pnlEventCodesReplacer.Size = New System.Drawing.Size(408, 25)
        Me.pnlEventCodesReplacer.TabIndex = 12
        '
        'LLAddCallerID
        '
        Me.LLAddCallerID.AutoSize = True
        Me.LLAddCallerID.Location = New System.Drawing.Point(131, 6)
        Me.LLAddCallerID.Name = "LLAddCallerID"
        Me.LLAddCallerID.Size = New System.Drawing.Size(47, 13)
        Me.LLAddCallerID.TabIndex = 10
        Me.LLAddCallerID.TabStop = True
        Me.LLAddCallerID.Text = "Caller ID"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Insertable event codes:"
        '
        'LLAddCallerName
        '
        Me.LLAddCallerName.AutoSize = True
        Me.LLAddCallerName.Location = New System.Drawing.Point(184, 6)
        Me.LLAddCallerName.Name = "LLAddCallerName"
        Me.LLAddCallerName.Size = New System.Drawing.Size(64, 13)
        Me.LLAddCallerName.TabIndex = 10
        Me.LLAddCallerName.TabStop = True
        Me.LLAddCallerName.Text = "Caller Name"
        '
        'LLAddOwnName
        '
        Me.LLAddOwnName.AutoSize = True
        Me.LLAddOwnName.Location = New System.Drawing.Point(303, 6)
        Me.LLAddOwnName.Name = "LLAddOwnName"
        Me.LLAddOwnName.Size = New System.Drawing.Size(60, 13)
        Me.LLAddOwnName.TabIndex = 10
        Me.LLAddOwnName.TabStop = True
        Me.LLAddOwnName.Text = "Own Name"
        '
        'LLAddOwnID
        '
        Me.LLAddOwnID.AutoSize = True
        Me.LLAddOwnID.Location = New System.Drawing.Point(254, 6)
        Me.LLAddOwnID.Name = "LLAddOwnID"
        Me.LLAddOwnID.Size = New System.Drawing.Size(43, 13)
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
        Me.tabDialTransform.Location = New System.Drawing.Point(4, 25)
        Me.tabDialTransform.Name = "tabDialTransform"
        Me.tabDialTransform.Size = New System.Drawing.Size(414, 308)
        Me.tabDialTransform.TabIndex = 4
        Me.tabDialTransform.Text = "Dial Transform"
        Me.tabDialTransform.UseVisualStyleBackColor = True
        '
        'btnClnNumTemplate
        '
        Me.btnClnNumTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumTemplate.Image = My.Resources.btnDefaults
        Me.btnClnNumTemplate.Location = New System.Drawing.Point(378, 138)
        Me.btnClnNumTemplate.Name = "btnClnNumTemplate"
        Me.btnClnNumTemplate.Size = New System.Drawing.Size(30, 30)
        Me.btnClnNumTemplate.TabIndex = 11
        Me.btnClnNumTemplate.UseVisualStyleBackColor = True
        '
        'btnClnNumDel
        '
        Me.btnClnNumDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumDel.Image = My.Resources.ico_delete
        Me.btnClnNumDel.Location = New System.Drawing.Point(378, 174)
        Me.btnClnNumDel.Name = "btnClnNumDel"
        Me.btnClnNumDel.Size = New System.Drawing.Size(30, 30)
        Me.btnClnNumDel.TabIndex = 11
        Me.btnClnNumDel.UseVisualStyleBackColor = True
        '
        'btnClnNumSortTop
        '
        Me.btnClnNumSortTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortTop.Image = My.Resources.move_top
        Me.btnClnNumSortTop.Location = New System.Drawing.Point(379, 6)
        Me.btnClnNumSortTop.Name = "btnClnNumSortTop"
        Me.btnClnNumSortTop.Size = New System.Drawing.Size(30, 30)
        Me.btnClnNumSortTop.TabIndex = 7
        Me.btnClnNumSortTop.UseVisualStyleBackColor = True
        '
        'btnClnNumSortBottom
        '
        Me.btnClnNumSortBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortBottom.Image = My.Resources.move_down
        Me.btnClnNumSortBottom.Location = New System.Drawing.Point(379, 102)
        Me.btnClnNumSortBottom.Name = "btnClnNumSortBottom"
        Me.btnClnNumSortBottom.Size = New System.Drawing.Size(30, 30)
        Me.btnClnNumSortBottom.TabIndex = 10
        Me.btnClnNumSortBottom.UseVisualStyleBackColor = True
        '
        'btnClnNumSortDown
        '
        Me.btnClnNumSortDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortDown.Image = My.Resources.move_down
        Me.btnClnNumSortDown.Location = New System.Drawing.Point(379, 70)
        Me.btnClnNumSortDown.Name = "btnClnNumSortDown"
        Me.btnClnNumSortDown.Size = New System.Drawing.Size(30, 30)
        Me.btnClnNumSortDown.TabIndex = 9
        Me.btnClnNumSortDown.UseVisualStyleBackColor = True
        '
        'btnClnNumSortUp
        '
        Me.btnClnNumSortUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClnNumSortUp.Image = My.Resources.move_up
        Me.btnClnNumSortUp.Location = New System.Drawing.Point(379, 38)
        Me.btnClnNumSortUp.Name = "btnClnNumSortUp"
        Me.btnClnNumSortUp.Size = New System.Drawing.Size(30, 30)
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
        Me.DataGridView2.Location = New System.Drawing.Point(3, 6)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(370, 299)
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
        Me.pnlNoMoreAccountsAllowed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNoMoreAccountsAllowed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlNoMoreAccountsAllowed.Controls.Add(Me.lblNoMoreAccountsAllowed)
        Me.pnlNoMoreAccountsAllowed.Location = New System.Drawing.Point(375, 318)
        Me.pnlNoMoreAccountsAllowed.Name = "pnlNoMoreAccountsAllowed"
        Me.pnlNoMoreAccountsAllowed.Size = New System.Drawing.Size(30, 22)
        Me.pnlNoMoreAccountsAllowed.TabIndex = 1
        Me.pnlNoMoreAccountsAllowed.Visible = False
        '
        'lblNoMoreAccountsAllowed
        '
        Me.lblNoMoreAccountsAllowed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoMoreAccountsAllowed.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoMoreAccountsAllowed.Location = New System.Drawing.Point(0, 0)
        Me.lblNoMoreAccountsAllowed.Name = "lblNoMoreAccountsAllowed"
        Me.lblNoMoreAccountsAllowed.Size = New System.Drawing.Size(30, 22)
        Me.lblNoMoreAccountsAllowed.TabIndex = 0
        Me.lblNoMoreAccountsAllowed.Text = "Maximum number of accounts reached"
        Me.lblNoMoreAccountsAllowed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cfsAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlNoMoreAccountsAllowed)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnDelete)
        Me.Name = "cfsAccount"
        Me.Size = New System.Drawing.Size(420, 355)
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
