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
        Me.rbUseAccount = New System.Windows.Forms.RadioButton
        Me.rbAskOnCall = New System.Windows.Forms.RadioButton
        Me.comboDefaultAccount = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbAutoconnectOnStartup = New System.Windows.Forms.CheckBox
        Me.cbAutoconnectOnDial = New System.Windows.Forms.CheckBox
        Me.cbAutoreconnectOnConnectionFailure = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbSendAutoPickupFromADAT = New System.Windows.Forms.CheckBox
        Me.cbPopupBLF = New System.Windows.Forms.CheckBox
        Me.grpBalloonBehavior = New System.Windows.Forms.GroupBox
        Me.pnlBalloonTimeoutSettingRow = New System.Windows.Forms.Panel
        Me.lblDefaultBalloonTimeoutUnit = New System.Windows.Forms.Label
        Me.nudDefaultBalloonTimeoutSetting = New System.Windows.Forms.NumericUpDown
        Me.lblDefaultBalloonTimeoutLabel = New System.Windows.Forms.Label
        Me.pnlBalloonTimeoutSettingCaption = New System.Windows.Forms.Panel
        Me.pnlBalloonTimeoutSettingValue = New System.Windows.Forms.Panel
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpBalloonBehavior.SuspendLayout()
        Me.pnlBalloonTimeoutSettingRow.SuspendLayout()
        CType(Me.nudDefaultBalloonTimeoutSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBalloonTimeoutSettingCaption.SuspendLayout()
        Me.pnlBalloonTimeoutSettingValue.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbUseAccount
        '
        Me.rbUseAccount.AutoSize = True
        Me.rbUseAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUseAccount.Location = New System.Drawing.Point(6, 19)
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
        Me.rbAskOnCall.Location = New System.Drawing.Point(6, 43)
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
        Me.comboDefaultAccount.Location = New System.Drawing.Point(102, 19)
        Me.comboDefaultAccount.Name = "comboDefaultAccount"
        Me.comboDefaultAccount.Size = New System.Drawing.Size(173, 21)
        Me.comboDefaultAccount.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbUseAccount)
        Me.GroupBox1.Controls.Add(Me.comboDefaultAccount)
        Me.GroupBox1.Controls.Add(Me.rbAskOnCall)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 209)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 71)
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
        Me.cbAutoconnectOnStartup.Location = New System.Drawing.Point(3, 16)
        Me.cbAutoconnectOnStartup.Name = "cbAutoconnectOnStartup"
        Me.cbAutoconnectOnStartup.Padding = New System.Windows.Forms.Padding(3)
        Me.cbAutoconnectOnStartup.Size = New System.Drawing.Size(414, 23)
        Me.cbAutoconnectOnStartup.TabIndex = 4
        Me.cbAutoconnectOnStartup.Text = "Auto connect on start of " & My.Application.Info.ProductName
        Me.cbAutoconnectOnStartup.UseVisualStyleBackColor = True
        '
        'cbAutoconnectOnDial
        '
        Me.cbAutoconnectOnDial.AutoSize = True
        Me.cbAutoconnectOnDial.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbAutoconnectOnDial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoconnectOnDial.Location = New System.Drawing.Point(3, 39)
        Me.cbAutoconnectOnDial.Name = "cbAutoconnectOnDial"
        Me.cbAutoconnectOnDial.Padding = New System.Windows.Forms.Padding(3)
        Me.cbAutoconnectOnDial.Size = New System.Drawing.Size(414, 23)
        Me.cbAutoconnectOnDial.TabIndex = 5
        Me.cbAutoconnectOnDial.Text = "Auto connect on dial"
        Me.cbAutoconnectOnDial.UseVisualStyleBackColor = True
        '
        'cbAutoreconnectOnConnectionFailure
        '
        Me.cbAutoreconnectOnConnectionFailure.AutoSize = True
        Me.cbAutoreconnectOnConnectionFailure.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbAutoreconnectOnConnectionFailure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoreconnectOnConnectionFailure.Location = New System.Drawing.Point(3, 62)
        Me.cbAutoreconnectOnConnectionFailure.Name = "cbAutoreconnectOnConnectionFailure"
        Me.cbAutoreconnectOnConnectionFailure.Padding = New System.Windows.Forms.Padding(3)
        Me.cbAutoreconnectOnConnectionFailure.Size = New System.Drawing.Size(414, 23)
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
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 92)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Auto connect options"
        '
        'cbSendAutoPickupFromADAT
        '
        Me.cbSendAutoPickupFromADAT.AutoSize = True
        Me.cbSendAutoPickupFromADAT.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbSendAutoPickupFromADAT.Location = New System.Drawing.Point(0, 92)
        Me.cbSendAutoPickupFromADAT.Name = "cbSendAutoPickupFromADAT"
        Me.cbSendAutoPickupFromADAT.Padding = New System.Windows.Forms.Padding(3)
        Me.cbSendAutoPickupFromADAT.Size = New System.Drawing.Size(420, 23)
        Me.cbSendAutoPickupFromADAT.TabIndex = 8
        Me.cbSendAutoPickupFromADAT.Text = "Send pickup signal to my phone on " & My.Application.Info.ProductName & " callouts"
        Me.cbSendAutoPickupFromADAT.UseVisualStyleBackColor = True
        '
        'cbPopupBLF
        '
        Me.cbPopupBLF.AutoSize = True
        Me.cbPopupBLF.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbPopupBLF.Location = New System.Drawing.Point(0, 115)
        Me.cbPopupBLF.Name = "cbPopupBLF"
        Me.cbPopupBLF.Padding = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.cbPopupBLF.Size = New System.Drawing.Size(420, 25)
        Me.cbPopupBLF.TabIndex = 9
        Me.cbPopupBLF.Text = "Popup BLF-panel on activity"
        Me.cbPopupBLF.UseVisualStyleBackColor = True
        '
        'grpBalloonBehavior
        '
        Me.grpBalloonBehavior.Controls.Add(Me.pnlBalloonTimeoutSettingRow)
        Me.grpBalloonBehavior.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpBalloonBehavior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpBalloonBehavior.Location = New System.Drawing.Point(0, 140)
        Me.grpBalloonBehavior.Name = "grpBalloonBehavior"
        Me.grpBalloonBehavior.Size = New System.Drawing.Size(420, 46)
        Me.grpBalloonBehavior.TabIndex = 10
        Me.grpBalloonBehavior.TabStop = False
        Me.grpBalloonBehavior.Text = "Balloon behavior"
        '
        'pnlBalloonTimeoutSettingRow
        '
        Me.pnlBalloonTimeoutSettingRow.Controls.Add(Me.pnlBalloonTimeoutSettingValue)
        Me.pnlBalloonTimeoutSettingRow.Controls.Add(Me.pnlBalloonTimeoutSettingCaption)
        Me.pnlBalloonTimeoutSettingRow.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBalloonTimeoutSettingRow.Location = New System.Drawing.Point(3, 16)
        Me.pnlBalloonTimeoutSettingRow.Name = "pnlBalloonTimeoutSettingRow"
        Me.pnlBalloonTimeoutSettingRow.Size = New System.Drawing.Size(414, 23)
        Me.pnlBalloonTimeoutSettingRow.TabIndex = 2
        '
        'lblDefaultBalloonTimeoutUnit
        '
        Me.lblDefaultBalloonTimeoutUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultBalloonTimeoutUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDefaultBalloonTimeoutUnit.Location = New System.Drawing.Point(93, 3)
        Me.lblDefaultBalloonTimeoutUnit.Name = "lblDefaultBalloonTimeoutUnit"
        Me.lblDefaultBalloonTimeoutUnit.Size = New System.Drawing.Size(64, 16)
        Me.lblDefaultBalloonTimeoutUnit.TabIndex = 2
        Me.lblDefaultBalloonTimeoutUnit.Text = "Seconds"
        '
        'nudDefaultBalloonTimeoutSetting
        '
        Me.nudDefaultBalloonTimeoutSetting.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudDefaultBalloonTimeoutSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.nudDefaultBalloonTimeoutSetting.Location = New System.Drawing.Point(3, 1)
        Me.nudDefaultBalloonTimeoutSetting.Name = "nudDefaultBalloonTimeoutSetting"
        Me.nudDefaultBalloonTimeoutSetting.Size = New System.Drawing.Size(84, 20)
        Me.nudDefaultBalloonTimeoutSetting.TabIndex = 0
        '
        'lblDefaultBalloonTimeoutLabel
        '
        Me.lblDefaultBalloonTimeoutLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDefaultBalloonTimeoutLabel.Location = New System.Drawing.Point(0, 3)
        Me.lblDefaultBalloonTimeoutLabel.Name = "lblDefaultBalloonTimeoutLabel"
        Me.lblDefaultBalloonTimeoutLabel.Size = New System.Drawing.Size(126, 16)
        Me.lblDefaultBalloonTimeoutLabel.TabIndex = 1
        Me.lblDefaultBalloonTimeoutLabel.Text = "Default balloon time-out"
        '
        'pnlBalloonTimeoutSettingCaption
        '
        Me.pnlBalloonTimeoutSettingCaption.Controls.Add(Me.lblDefaultBalloonTimeoutLabel)
        Me.pnlBalloonTimeoutSettingCaption.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBalloonTimeoutSettingCaption.Location = New System.Drawing.Point(0, 0)
        Me.pnlBalloonTimeoutSettingCaption.Name = "pnlBalloonTimeoutSettingCaption"
        Me.pnlBalloonTimeoutSettingCaption.Size = New System.Drawing.Size(141, 23)
        Me.pnlBalloonTimeoutSettingCaption.TabIndex = 0
        '
        'pnlBalloonTimeoutSettingValue
        '
        Me.pnlBalloonTimeoutSettingValue.Controls.Add(Me.lblDefaultBalloonTimeoutUnit)
        Me.pnlBalloonTimeoutSettingValue.Controls.Add(Me.nudDefaultBalloonTimeoutSetting)
        Me.pnlBalloonTimeoutSettingValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBalloonTimeoutSettingValue.Location = New System.Drawing.Point(141, 0)
        Me.pnlBalloonTimeoutSettingValue.Name = "pnlBalloonTimeoutSettingValue"
        Me.pnlBalloonTimeoutSettingValue.Size = New System.Drawing.Size(273, 23)
        Me.pnlBalloonTimeoutSettingValue.TabIndex = 1
        '
        'cfsBehavior
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpBalloonBehavior)
        Me.Controls.Add(Me.cbPopupBLF)
        Me.Controls.Add(Me.cbSendAutoPickupFromADAT)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "cfsBehavior"
        Me.Size = New System.Drawing.Size(420, 280)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpBalloonBehavior.ResumeLayout(False)
        Me.pnlBalloonTimeoutSettingRow.ResumeLayout(False)
        CType(Me.nudDefaultBalloonTimeoutSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBalloonTimeoutSettingCaption.ResumeLayout(False)
        Me.pnlBalloonTimeoutSettingValue.ResumeLayout(False)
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
End Class
