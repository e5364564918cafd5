Namespace Settings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cfsBehavior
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
        Me.rbUseAccount = New System.Windows.Forms.RadioButton()
        Me.rbAskOnCall = New System.Windows.Forms.RadioButton()
        Me.comboDefaultAccount = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbAutoconnectOnStartup = New System.Windows.Forms.CheckBox()
        Me.cbAutoconnectOnDial = New System.Windows.Forms.CheckBox()
        Me.cbAutoreconnectOnConnectionFailure = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbSendAutoPickupFromADAT = New System.Windows.Forms.CheckBox()
        Me.cbPopupBLF = New System.Windows.Forms.CheckBox()
        Me.grpBalloonBehavior = New System.Windows.Forms.GroupBox()
        Me.pnlBalloonTimeoutSettingRow = New System.Windows.Forms.Panel()
        Me.pnlBalloonTimeoutSettingValue = New System.Windows.Forms.Panel()
        Me.lblDefaultBalloonTimeoutUnit = New System.Windows.Forms.Label()
        Me.nudDefaultBalloonTimeoutSetting = New System.Windows.Forms.NumericUpDown()
        Me.pnlBalloonTimeoutSettingCaption = New System.Windows.Forms.Panel()
        Me.lblDefaultBalloonTimeoutLabel = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tlpBusyLightOuter = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpBusyLightInner = New System.Windows.Forms.TableLayoutPanel()
        Me.tbBusylightVolume = New System.Windows.Forms.TrackBar()
        Me.tlpBusyLightLabels = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbEnableBusylight = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpBalloonBehavior.SuspendLayout()
        Me.pnlBalloonTimeoutSettingRow.SuspendLayout()
        Me.pnlBalloonTimeoutSettingValue.SuspendLayout()
        CType(Me.nudDefaultBalloonTimeoutSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBalloonTimeoutSettingCaption.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tlpBusyLightOuter.SuspendLayout()
        Me.tlpBusyLightInner.SuspendLayout()
        CType(Me.tbBusylightVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpBusyLightLabels.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbUseAccount
        '
        Me.rbUseAccount.AutoSize = True
        Me.rbUseAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUseAccount.Location = New System.Drawing.Point(8, 23)
        Me.rbUseAccount.Margin = New System.Windows.Forms.Padding(4)
        Me.rbUseAccount.Name = "rbUseAccount"
        Me.rbUseAccount.Size = New System.Drawing.Size(89, 17)
        Me.rbUseAccount.TabIndex = 0
        Me.rbUseAccount.TabStop = True
        Me.rbUseAccount.Text = "Use account:"
        Me.rbUseAccount.UseVisualStyleBackColor = True
        '
        'rbAskOnCall
        '
        Me.rbAskOnCall.AutoSize = True
        Me.rbAskOnCall.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAskOnCall.Location = New System.Drawing.Point(8, 53)
        Me.rbAskOnCall.Margin = New System.Windows.Forms.Padding(4)
        Me.rbAskOnCall.Name = "rbAskOnCall"
        Me.rbAskOnCall.Size = New System.Drawing.Size(43, 17)
        Me.rbAskOnCall.TabIndex = 1
        Me.rbAskOnCall.TabStop = True
        Me.rbAskOnCall.Text = "Ask"
        Me.rbAskOnCall.UseVisualStyleBackColor = True
        '
        'comboDefaultAccount
        '
        Me.comboDefaultAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboDefaultAccount.FormattingEnabled = True
        Me.comboDefaultAccount.Location = New System.Drawing.Point(136, 23)
        Me.comboDefaultAccount.Margin = New System.Windows.Forms.Padding(4)
        Me.comboDefaultAccount.Name = "comboDefaultAccount"
        Me.comboDefaultAccount.Size = New System.Drawing.Size(229, 21)
        Me.comboDefaultAccount.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbUseAccount)
        Me.GroupBox1.Controls.Add(Me.comboDefaultAccount)
        Me.GroupBox1.Controls.Add(Me.rbAskOnCall)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 439)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(560, 87)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Account to be used on placed outgoing call"
        Me.GroupBox1.Visible = False
        '
        'cbAutoconnectOnStartup
        '
        Me.cbAutoconnectOnStartup.AutoSize = True
        Me.cbAutoconnectOnStartup.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbAutoconnectOnStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoconnectOnStartup.Location = New System.Drawing.Point(4, 17)
        Me.cbAutoconnectOnStartup.Margin = New System.Windows.Forms.Padding(4)
        Me.cbAutoconnectOnStartup.Name = "cbAutoconnectOnStartup"
        Me.cbAutoconnectOnStartup.Padding = New System.Windows.Forms.Padding(4)
        Me.cbAutoconnectOnStartup.Size = New System.Drawing.Size(552, 25)
        Me.cbAutoconnectOnStartup.TabIndex = 4
        Me.cbAutoconnectOnStartup.Text = "Auto connect on application start"
        Me.cbAutoconnectOnStartup.UseVisualStyleBackColor = True
        '
        'cbAutoconnectOnDial
        '
        Me.cbAutoconnectOnDial.AutoSize = True
        Me.cbAutoconnectOnDial.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbAutoconnectOnDial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoconnectOnDial.Location = New System.Drawing.Point(4, 42)
        Me.cbAutoconnectOnDial.Margin = New System.Windows.Forms.Padding(4)
        Me.cbAutoconnectOnDial.Name = "cbAutoconnectOnDial"
        Me.cbAutoconnectOnDial.Padding = New System.Windows.Forms.Padding(4)
        Me.cbAutoconnectOnDial.Size = New System.Drawing.Size(552, 25)
        Me.cbAutoconnectOnDial.TabIndex = 5
        Me.cbAutoconnectOnDial.Text = "Auto connect on dial"
        Me.cbAutoconnectOnDial.UseVisualStyleBackColor = True
        '
        'cbAutoreconnectOnConnectionFailure
        '
        Me.cbAutoreconnectOnConnectionFailure.AutoSize = True
        Me.cbAutoreconnectOnConnectionFailure.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbAutoreconnectOnConnectionFailure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoreconnectOnConnectionFailure.Location = New System.Drawing.Point(4, 67)
        Me.cbAutoreconnectOnConnectionFailure.Margin = New System.Windows.Forms.Padding(4)
        Me.cbAutoreconnectOnConnectionFailure.Name = "cbAutoreconnectOnConnectionFailure"
        Me.cbAutoreconnectOnConnectionFailure.Padding = New System.Windows.Forms.Padding(4)
        Me.cbAutoreconnectOnConnectionFailure.Size = New System.Drawing.Size(552, 25)
        Me.cbAutoreconnectOnConnectionFailure.TabIndex = 6
        Me.cbAutoreconnectOnConnectionFailure.Text = "Auto reconnect on connection failure"
        Me.cbAutoreconnectOnConnectionFailure.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbAutoreconnectOnConnectionFailure)
        Me.GroupBox2.Controls.Add(Me.cbAutoconnectOnDial)
        Me.GroupBox2.Controls.Add(Me.cbAutoconnectOnStartup)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(560, 113)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Auto connect options"
        '
        'cbSendAutoPickupFromADAT
        '
        Me.cbSendAutoPickupFromADAT.AutoSize = True
        Me.cbSendAutoPickupFromADAT.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbSendAutoPickupFromADAT.Location = New System.Drawing.Point(0, 113)
        Me.cbSendAutoPickupFromADAT.Margin = New System.Windows.Forms.Padding(4)
        Me.cbSendAutoPickupFromADAT.Name = "cbSendAutoPickupFromADAT"
        Me.cbSendAutoPickupFromADAT.Padding = New System.Windows.Forms.Padding(4)
        Me.cbSendAutoPickupFromADAT.Size = New System.Drawing.Size(560, 28)
        Me.cbSendAutoPickupFromADAT.TabIndex = 8
        Me.cbSendAutoPickupFromADAT.Text = "Send automatic-pickup on dial"
        Me.cbSendAutoPickupFromADAT.UseVisualStyleBackColor = True
        '
        'cbPopupBLF
        '
        Me.cbPopupBLF.AutoSize = True
        Me.cbPopupBLF.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbPopupBLF.Location = New System.Drawing.Point(0, 141)
        Me.cbPopupBLF.Margin = New System.Windows.Forms.Padding(4)
        Me.cbPopupBLF.Name = "cbPopupBLF"
        Me.cbPopupBLF.Padding = New System.Windows.Forms.Padding(4, 4, 4, 6)
        Me.cbPopupBLF.Size = New System.Drawing.Size(560, 30)
        Me.cbPopupBLF.TabIndex = 9
        Me.cbPopupBLF.Text = "Popup BLF-panel on activity"
        Me.cbPopupBLF.UseVisualStyleBackColor = True
        '
        'grpBalloonBehavior
        '
        Me.grpBalloonBehavior.Controls.Add(Me.pnlBalloonTimeoutSettingRow)
        Me.grpBalloonBehavior.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpBalloonBehavior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpBalloonBehavior.Location = New System.Drawing.Point(0, 171)
        Me.grpBalloonBehavior.Margin = New System.Windows.Forms.Padding(4)
        Me.grpBalloonBehavior.Name = "grpBalloonBehavior"
        Me.grpBalloonBehavior.Padding = New System.Windows.Forms.Padding(4)
        Me.grpBalloonBehavior.Size = New System.Drawing.Size(560, 57)
        Me.grpBalloonBehavior.TabIndex = 10
        Me.grpBalloonBehavior.TabStop = False
        Me.grpBalloonBehavior.Text = "Balloon behavior"
        '
        'pnlBalloonTimeoutSettingRow
        '
        Me.pnlBalloonTimeoutSettingRow.Controls.Add(Me.pnlBalloonTimeoutSettingValue)
        Me.pnlBalloonTimeoutSettingRow.Controls.Add(Me.pnlBalloonTimeoutSettingCaption)
        Me.pnlBalloonTimeoutSettingRow.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBalloonTimeoutSettingRow.Location = New System.Drawing.Point(4, 17)
        Me.pnlBalloonTimeoutSettingRow.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBalloonTimeoutSettingRow.Name = "pnlBalloonTimeoutSettingRow"
        Me.pnlBalloonTimeoutSettingRow.Size = New System.Drawing.Size(552, 28)
        Me.pnlBalloonTimeoutSettingRow.TabIndex = 2
        '
        'pnlBalloonTimeoutSettingValue
        '
        Me.pnlBalloonTimeoutSettingValue.Controls.Add(Me.lblDefaultBalloonTimeoutUnit)
        Me.pnlBalloonTimeoutSettingValue.Controls.Add(Me.nudDefaultBalloonTimeoutSetting)
        Me.pnlBalloonTimeoutSettingValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBalloonTimeoutSettingValue.Location = New System.Drawing.Point(188, 0)
        Me.pnlBalloonTimeoutSettingValue.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBalloonTimeoutSettingValue.Name = "pnlBalloonTimeoutSettingValue"
        Me.pnlBalloonTimeoutSettingValue.Size = New System.Drawing.Size(364, 28)
        Me.pnlBalloonTimeoutSettingValue.TabIndex = 1
        '
        'lblDefaultBalloonTimeoutUnit
        '
        Me.lblDefaultBalloonTimeoutUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultBalloonTimeoutUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDefaultBalloonTimeoutUnit.Location = New System.Drawing.Point(124, 4)
        Me.lblDefaultBalloonTimeoutUnit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDefaultBalloonTimeoutUnit.Name = "lblDefaultBalloonTimeoutUnit"
        Me.lblDefaultBalloonTimeoutUnit.Size = New System.Drawing.Size(85, 20)
        Me.lblDefaultBalloonTimeoutUnit.TabIndex = 2
        Me.lblDefaultBalloonTimeoutUnit.Text = "Seconds"
        '
        'nudDefaultBalloonTimeoutSetting
        '
        Me.nudDefaultBalloonTimeoutSetting.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudDefaultBalloonTimeoutSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.nudDefaultBalloonTimeoutSetting.Location = New System.Drawing.Point(4, 1)
        Me.nudDefaultBalloonTimeoutSetting.Margin = New System.Windows.Forms.Padding(4)
        Me.nudDefaultBalloonTimeoutSetting.Name = "nudDefaultBalloonTimeoutSetting"
        Me.nudDefaultBalloonTimeoutSetting.Size = New System.Drawing.Size(112, 20)
        Me.nudDefaultBalloonTimeoutSetting.TabIndex = 0
        '
        'pnlBalloonTimeoutSettingCaption
        '
        Me.pnlBalloonTimeoutSettingCaption.Controls.Add(Me.lblDefaultBalloonTimeoutLabel)
        Me.pnlBalloonTimeoutSettingCaption.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBalloonTimeoutSettingCaption.Location = New System.Drawing.Point(0, 0)
        Me.pnlBalloonTimeoutSettingCaption.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBalloonTimeoutSettingCaption.Name = "pnlBalloonTimeoutSettingCaption"
        Me.pnlBalloonTimeoutSettingCaption.Size = New System.Drawing.Size(188, 28)
        Me.pnlBalloonTimeoutSettingCaption.TabIndex = 0
        '
        'lblDefaultBalloonTimeoutLabel
        '
        Me.lblDefaultBalloonTimeoutLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDefaultBalloonTimeoutLabel.Location = New System.Drawing.Point(0, 4)
        Me.lblDefaultBalloonTimeoutLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDefaultBalloonTimeoutLabel.Name = "lblDefaultBalloonTimeoutLabel"
        Me.lblDefaultBalloonTimeoutLabel.Size = New System.Drawing.Size(168, 20)
        Me.lblDefaultBalloonTimeoutLabel.TabIndex = 1
        Me.lblDefaultBalloonTimeoutLabel.Text = "Default balloon time-out"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tlpBusyLightOuter)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 228)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(560, 107)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Busylight options"
        '
        'tlpBusyLightOuter
        '
        Me.tlpBusyLightOuter.ColumnCount = 1
        Me.tlpBusyLightOuter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBusyLightOuter.Controls.Add(Me.tlpBusyLightInner, 0, 1)
        Me.tlpBusyLightOuter.Controls.Add(Me.cbEnableBusylight, 0, 0)
        Me.tlpBusyLightOuter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBusyLightOuter.Location = New System.Drawing.Point(4, 17)
        Me.tlpBusyLightOuter.Name = "tlpBusyLightOuter"
        Me.tlpBusyLightOuter.RowCount = 2
        Me.tlpBusyLightOuter.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBusyLightOuter.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBusyLightOuter.Size = New System.Drawing.Size(552, 86)
        Me.tlpBusyLightOuter.TabIndex = 2
        '
        'tlpBusyLightInner
        '
        Me.tlpBusyLightInner.ColumnCount = 2
        Me.tlpBusyLightInner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpBusyLightInner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBusyLightInner.Controls.Add(Me.tbBusylightVolume, 1, 0)
        Me.tlpBusyLightInner.Controls.Add(Me.tlpBusyLightLabels, 1, 1)
        Me.tlpBusyLightInner.Controls.Add(Me.Label1, 0, 0)
        Me.tlpBusyLightInner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBusyLightInner.Location = New System.Drawing.Point(3, 28)
        Me.tlpBusyLightInner.Name = "tlpBusyLightInner"
        Me.tlpBusyLightInner.RowCount = 2
        Me.tlpBusyLightInner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBusyLightInner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.tlpBusyLightInner.Size = New System.Drawing.Size(546, 57)
        Me.tlpBusyLightInner.TabIndex = 1
        '
        'tbBusylightVolume
        '
        Me.tbBusylightVolume.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbBusylightVolume.LargeChange = 1
        Me.tbBusylightVolume.Location = New System.Drawing.Point(153, 3)
        Me.tbBusylightVolume.Maximum = 4
        Me.tbBusylightVolume.Name = "tbBusylightVolume"
        Me.tbBusylightVolume.Size = New System.Drawing.Size(390, 30)
        Me.tbBusylightVolume.TabIndex = 0
        '
        'tlpBusyLightLabels
        '
        Me.tlpBusyLightLabels.ColumnCount = 5
        Me.tlpBusyLightLabels.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpBusyLightLabels.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.58314!))
        Me.tlpBusyLightLabels.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.48946!))
        Me.tlpBusyLightLabels.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.64637!))
        Me.tlpBusyLightLabels.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpBusyLightLabels.Controls.Add(Me.Label6, 0, 0)
        Me.tlpBusyLightLabels.Controls.Add(Me.Label5, 0, 0)
        Me.tlpBusyLightLabels.Controls.Add(Me.Label4, 0, 0)
        Me.tlpBusyLightLabels.Controls.Add(Me.Label2, 0, 0)
        Me.tlpBusyLightLabels.Controls.Add(Me.Label3, 1, 0)
        Me.tlpBusyLightLabels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBusyLightLabels.Location = New System.Drawing.Point(153, 39)
        Me.tlpBusyLightLabels.Name = "tlpBusyLightLabels"
        Me.tlpBusyLightLabels.RowCount = 1
        Me.tlpBusyLightLabels.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBusyLightLabels.Size = New System.Drawing.Size(390, 15)
        Me.tlpBusyLightLabels.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(134, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 15)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Normal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(264, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "High"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Mute"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(81, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Low"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(350, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Highest"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 36)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Ringer Volume"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbEnableBusylight
        '
        Me.cbEnableBusylight.AutoSize = True
        Me.cbEnableBusylight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEnableBusylight.Location = New System.Drawing.Point(4, 4)
        Me.cbEnableBusylight.Margin = New System.Windows.Forms.Padding(4)
        Me.cbEnableBusylight.Name = "cbEnableBusylight"
        Me.cbEnableBusylight.Size = New System.Drawing.Size(104, 17)
        Me.cbEnableBusylight.TabIndex = 2
        Me.cbEnableBusylight.Text = "Enable Busylight"
        Me.cbEnableBusylight.UseVisualStyleBackColor = True
        '
        'cfsBehavior
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpBalloonBehavior)
        Me.Controls.Add(Me.cbPopupBLF)
        Me.Controls.Add(Me.cbSendAutoPickupFromADAT)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "cfsBehavior"
        Me.Size = New System.Drawing.Size(560, 526)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpBalloonBehavior.ResumeLayout(False)
        Me.pnlBalloonTimeoutSettingRow.ResumeLayout(False)
        Me.pnlBalloonTimeoutSettingValue.ResumeLayout(False)
        CType(Me.nudDefaultBalloonTimeoutSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBalloonTimeoutSettingCaption.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tlpBusyLightOuter.ResumeLayout(False)
        Me.tlpBusyLightOuter.PerformLayout()
        Me.tlpBusyLightInner.ResumeLayout(False)
        Me.tlpBusyLightInner.PerformLayout()
        CType(Me.tbBusylightVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpBusyLightLabels.ResumeLayout(False)
        Me.tlpBusyLightLabels.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbUseAccount As System.Windows.Forms.RadioButton
    Friend WithEvents rbAskOnCall As System.Windows.Forms.RadioButton
    Friend WithEvents comboDefaultAccount As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbAutoconnectOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoconnectOnDial As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoreconnectOnConnectionFailure As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSendAutoPickupFromADAT As System.Windows.Forms.CheckBox
    Friend WithEvents cbPopupBLF As System.Windows.Forms.CheckBox
    Friend WithEvents grpBalloonBehavior As System.Windows.Forms.GroupBox
    Friend WithEvents lblDefaultBalloonTimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents nudDefaultBalloonTimeoutSetting As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDefaultBalloonTimeoutUnit As System.Windows.Forms.Label
    Friend WithEvents pnlBalloonTimeoutSettingRow As System.Windows.Forms.Panel
    Friend WithEvents pnlBalloonTimeoutSettingValue As System.Windows.Forms.Panel
    Friend WithEvents pnlBalloonTimeoutSettingCaption As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tlpBusyLightInner As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbBusylightVolume As System.Windows.Forms.TrackBar
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents tlpBusyLightLabels As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tlpBusyLightOuter As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbEnableBusylight As System.Windows.Forms.CheckBox

End Class
End Namespace
