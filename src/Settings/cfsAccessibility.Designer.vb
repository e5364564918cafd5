Namespace Settings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cfsAccessibility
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
        Me.components = New System.ComponentModel.Container()
        Me.gbHotkey = New System.Windows.Forms.GroupBox()
        Me.hsbHotkey = New TTT.HotkeySetBox(Me.components)
        Me.radioDirectDialAfterhotkey = New System.Windows.Forms.RadioButton()
        Me.radioShowADATfirst = New System.Windows.Forms.RadioButton()
        Me.cbShowOnStart = New System.Windows.Forms.CheckBox()
        Me.cbIntegrateIE = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblChanges = New System.Windows.Forms.Label()
        Me.cbCalltoForAllUsers = New System.Windows.Forms.CheckBox()
        Me.cbCalltoOnlyForMe = New System.Windows.Forms.CheckBox()
        Me.lblCurrentlyRegisteredCallto = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnClearCallto = New System.Windows.Forms.Button()
        Me.cbAutoStartup = New System.Windows.Forms.CheckBox()
        Me.MyApplicationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gbHotkey.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MyApplicationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbHotkey
        '
        Me.gbHotkey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbHotkey.Controls.Add(Me.hsbHotkey)
        Me.gbHotkey.Controls.Add(Me.radioDirectDialAfterhotkey)
        Me.gbHotkey.Controls.Add(Me.radioShowADATfirst)
        Me.gbHotkey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbHotkey.Location = New System.Drawing.Point(3, 3)
        Me.gbHotkey.Name = "gbHotkey"
        Me.gbHotkey.Size = New System.Drawing.Size(414, 70)
        Me.gbHotkey.TabIndex = 1
        Me.gbHotkey.TabStop = False
        Me.gbHotkey.Text = "{0} Dial Hotkey"
        '
        'hsbHotkey
        '
        Me.hsbHotkey.HotKeyDefinition = Nothing
        Me.hsbHotkey.Location = New System.Drawing.Point(6, 29)
        Me.hsbHotkey.Name = "hsbHotkey"
        Me.hsbHotkey.Size = New System.Drawing.Size(250, 20)
        Me.hsbHotkey.TabIndex = 10
        '
        'radioDirectDialAfterhotkey
        '
        Me.radioDirectDialAfterhotkey.AutoSize = True
        Me.radioDirectDialAfterhotkey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioDirectDialAfterhotkey.Location = New System.Drawing.Point(266, 19)
        Me.radioDirectDialAfterhotkey.Name = "radioDirectDialAfterhotkey"
        Me.radioDirectDialAfterhotkey.Size = New System.Drawing.Size(121, 17)
        Me.radioDirectDialAfterhotkey.TabIndex = 9
        Me.radioDirectDialAfterhotkey.TabStop = True
        Me.radioDirectDialAfterhotkey.Text = "Call direct on hotkey"
        Me.radioDirectDialAfterhotkey.UseVisualStyleBackColor = True
        '
        'radioShowADATfirst
        '
        Me.radioShowADATfirst.AutoSize = True
        Me.radioShowADATfirst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioShowADATfirst.Location = New System.Drawing.Point(266, 41)
        Me.radioShowADATfirst.Name = "radioShowADATfirst"
        Me.radioShowADATfirst.Size = New System.Drawing.Size(88, 17)
        Me.radioShowADATfirst.TabIndex = 8
        Me.radioShowADATfirst.TabStop = True
        Me.radioShowADATfirst.Text = "Show {0} first"
        Me.radioShowADATfirst.UseVisualStyleBackColor = True
        '
        'cbShowOnStart
        '
        Me.cbShowOnStart.AutoSize = True
        Me.cbShowOnStart.Location = New System.Drawing.Point(3, 121)
        Me.cbShowOnStart.Name = "cbShowOnStart"
        Me.cbShowOnStart.Size = New System.Drawing.Size(190, 17)
        Me.cbShowOnStart.TabIndex = 4
        Me.cbShowOnStart.Text = "Show call window on startup of {0}"
        Me.cbShowOnStart.UseVisualStyleBackColor = True
        '
        'cbIntegrateIE
        '
        Me.cbIntegrateIE.AutoSize = True
        Me.cbIntegrateIE.Location = New System.Drawing.Point(3, 144)
        Me.cbIntegrateIE.Name = "cbIntegrateIE"
        Me.cbIntegrateIE.Size = New System.Drawing.Size(283, 17)
        Me.cbIntegrateIE.TabIndex = 5
        Me.cbIntegrateIE.Text = "Integrate with Microsoft Internet Explorer context menu"
        Me.cbIntegrateIE.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lblChanges)
        Me.GroupBox2.Controls.Add(Me.cbCalltoForAllUsers)
        Me.GroupBox2.Controls.Add(Me.cbCalltoOnlyForMe)
        Me.GroupBox2.Controls.Add(Me.lblCurrentlyRegisteredCallto)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.btnClearCallto)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 186)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(414, 117)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Callto: and Tel: links"
        '
        'lblChanges
        '
        Me.lblChanges.AutoSize = True
        Me.lblChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChanges.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblChanges.Location = New System.Drawing.Point(6, 97)
        Me.lblChanges.Name = "lblChanges"
        Me.lblChanges.Size = New System.Drawing.Size(258, 13)
        Me.lblChanges.TabIndex = 4
        Me.lblChanges.Text = "Changes will be applied after restarting your computer"
        Me.lblChanges.Visible = False
        '
        'cbCalltoForAllUsers
        '
        Me.cbCalltoForAllUsers.AutoSize = True
        Me.cbCalltoForAllUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCalltoForAllUsers.Location = New System.Drawing.Point(12, 73)
        Me.cbCalltoForAllUsers.Name = "cbCalltoForAllUsers"
        Me.cbCalltoForAllUsers.Size = New System.Drawing.Size(95, 17)
        Me.cbCalltoForAllUsers.TabIndex = 3
        Me.cbCalltoForAllUsers.Text = "For all users"
        Me.cbCalltoForAllUsers.UseVisualStyleBackColor = True
        '
        'cbCalltoOnlyForMe
        '
        Me.cbCalltoOnlyForMe.AutoSize = True
        Me.cbCalltoOnlyForMe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCalltoOnlyForMe.Location = New System.Drawing.Point(12, 54)
        Me.cbCalltoOnlyForMe.Name = "cbCalltoOnlyForMe"
        Me.cbCalltoOnlyForMe.Size = New System.Drawing.Size(146, 17)
        Me.cbCalltoOnlyForMe.TabIndex = 3
        Me.cbCalltoOnlyForMe.Text = "Only for me (advised)"
        Me.cbCalltoOnlyForMe.UseVisualStyleBackColor = True
        '
        'lblCurrentlyRegisteredCallto
        '
        Me.lblCurrentlyRegisteredCallto.AutoSize = True
        Me.lblCurrentlyRegisteredCallto.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblCurrentlyRegisteredCallto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentlyRegisteredCallto.Location = New System.Drawing.Point(27, 35)
        Me.lblCurrentlyRegisteredCallto.Name = "lblCurrentlyRegisteredCallto"
        Me.lblCurrentlyRegisteredCallto.Size = New System.Drawing.Size(94, 13)
        Me.lblCurrentlyRegisteredCallto.TabIndex = 2
        Me.lblCurrentlyRegisteredCallto.Text = "(not measured yet)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(375, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Application which is currently registered as handler for ""callto:"" and ""tel:"" lin" & _
            "ks:"
        '
        'btnClearCallto
        '
        Me.btnClearCallto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearCallto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearCallto.Location = New System.Drawing.Point(368, 71)
        Me.btnClearCallto.Name = "btnClearCallto"
        Me.btnClearCallto.Size = New System.Drawing.Size(40, 40)
        Me.btnClearCallto.TabIndex = 0
        Me.btnClearCallto.Text = "Clear"
        Me.btnClearCallto.UseVisualStyleBackColor = True
        Me.btnClearCallto.Visible = False
        '
        'cbAutoStartup
        '
        Me.cbAutoStartup.AutoSize = True
        Me.cbAutoStartup.Location = New System.Drawing.Point(3, 98)
        Me.cbAutoStartup.Name = "cbAutoStartup"
        Me.cbAutoStartup.Size = New System.Drawing.Size(147, 17)
        Me.cbAutoStartup.TabIndex = 4
        Me.cbAutoStartup.Text = "Start {0} on windows start"
        Me.cbAutoStartup.UseVisualStyleBackColor = True
        '
        'MyApplicationBindingSource
        '
        Me.MyApplicationBindingSource.DataSource = GetType(My.MyApplication)
        '
        'cfsAccessibility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cbIntegrateIE)
        Me.Controls.Add(Me.cbAutoStartup)
        Me.Controls.Add(Me.cbShowOnStart)
        Me.Controls.Add(Me.gbHotkey)
        Me.Name = "cfsAccessibility"
        Me.Size = New System.Drawing.Size(420, 335)
        Me.gbHotkey.ResumeLayout(False)
        Me.gbHotkey.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.MyApplicationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbHotkey As System.Windows.Forms.GroupBox
    Friend WithEvents cbShowOnStart As System.Windows.Forms.CheckBox
    Friend WithEvents cbIntegrateIE As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentlyRegisteredCallto As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents radioDirectDialAfterhotkey As System.Windows.Forms.RadioButton
    Friend WithEvents radioShowADATfirst As System.Windows.Forms.RadioButton
    Friend WithEvents cbAutoStartup As System.Windows.Forms.CheckBox
    Friend WithEvents btnClearCallto As System.Windows.Forms.Button
    Friend WithEvents hsbHotkey As TTT.HotkeySetBox
    Friend WithEvents cbCalltoForAllUsers As System.Windows.Forms.CheckBox
    Friend WithEvents cbCalltoOnlyForMe As System.Windows.Forms.CheckBox
    Friend WithEvents lblChanges As System.Windows.Forms.Label
    Friend WithEvents MyApplicationBindingSource As System.Windows.Forms.BindingSource
End Class
End Namespace
