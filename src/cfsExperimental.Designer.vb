<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class cfsExperimental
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
        Me.cbShowIncomming = New System.Windows.Forms.CheckBox()
        Me.cbShowOutgoing = New System.Windows.Forms.CheckBox()
        Me.cbEnableHistoryWindow = New System.Windows.Forms.CheckBox()
        Me.gbHistorySettings = New System.Windows.Forms.GroupBox()
        Me.lblConfigFile = New System.Windows.Forms.LinkLabel()
        Me.gbBackwardCompatibilty = New System.Windows.Forms.GroupBox()
        Me.cbSelfOriginatingDials = New System.Windows.Forms.CheckBox()
        Me.gbHistorySettings.SuspendLayout()
        Me.gbBackwardCompatibilty.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbShowIncomming
        '
        Me.cbShowIncomming.AutoSize = True
        Me.cbShowIncomming.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowIncomming.Location = New System.Drawing.Point(6, 20)
        Me.cbShowIncomming.Name = "cbShowIncomming"
        Me.cbShowIncomming.Size = New System.Drawing.Size(130, 17)
        Me.cbShowIncomming.TabIndex = 4
        Me.cbShowIncomming.Text = "Show incomming calls"
        Me.cbShowIncomming.UseVisualStyleBackColor = True
        '
        'cbShowOutgoing
        '
        Me.cbShowOutgoing.AutoSize = True
        Me.cbShowOutgoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowOutgoing.Location = New System.Drawing.Point(6, 43)
        Me.cbShowOutgoing.Name = "cbShowOutgoing"
        Me.cbShowOutgoing.Size = New System.Drawing.Size(121, 17)
        Me.cbShowOutgoing.TabIndex = 5
        Me.cbShowOutgoing.Text = "Show outgoing calls"
        Me.cbShowOutgoing.UseVisualStyleBackColor = True
        '
        'cbEnableHistoryWindow
        '
        Me.cbEnableHistoryWindow.AutoSize = True
        Me.cbEnableHistoryWindow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEnableHistoryWindow.Location = New System.Drawing.Point(3, 3)
        Me.cbEnableHistoryWindow.Name = "cbEnableHistoryWindow"
        Me.cbEnableHistoryWindow.Size = New System.Drawing.Size(131, 17)
        Me.cbEnableHistoryWindow.TabIndex = 6
        Me.cbEnableHistoryWindow.Text = "Enable history window"
        Me.cbEnableHistoryWindow.UseVisualStyleBackColor = True
        '
        'gbHistorySettings
        '
        Me.gbHistorySettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbHistorySettings.Controls.Add(Me.cbShowOutgoing)
        Me.gbHistorySettings.Controls.Add(Me.cbShowIncomming)
        Me.gbHistorySettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbHistorySettings.Location = New System.Drawing.Point(3, 26)
        Me.gbHistorySettings.Name = "gbHistorySettings"
        Me.gbHistorySettings.Size = New System.Drawing.Size(414, 71)
        Me.gbHistorySettings.TabIndex = 7
        Me.gbHistorySettings.TabStop = False
        Me.gbHistorySettings.Text = "History window options"
        '
        'lblConfigFile
        '
        Me.lblConfigFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblConfigFile.AutoSize = True
        Me.lblConfigFile.Location = New System.Drawing.Point(0, 263)
        Me.lblConfigFile.Name = "lblConfigFile"
        Me.lblConfigFile.Size = New System.Drawing.Size(120, 13)
        Me.lblConfigFile.TabIndex = 8
        Me.lblConfigFile.TabStop = True
        Me.lblConfigFile.Text = "Open database location"
        Me.lblConfigFile.Visible = False
        '
        'gbBackwardCompatibilty
        '
        Me.gbBackwardCompatibilty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBackwardCompatibilty.Controls.Add(Me.cbSelfOriginatingDials)
        Me.gbBackwardCompatibilty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackwardCompatibilty.Location = New System.Drawing.Point(3, 103)
        Me.gbBackwardCompatibilty.Name = "gbBackwardCompatibilty"
        Me.gbBackwardCompatibilty.Size = New System.Drawing.Size(414, 71)
        Me.gbBackwardCompatibilty.TabIndex = 7
        Me.gbBackwardCompatibilty.TabStop = False
        Me.gbBackwardCompatibilty.Text = "Backward compatibility"
        '
        'cbSelfOriginatingDials
        '
        Me.cbSelfOriginatingDials.AutoSize = True
        Me.cbSelfOriginatingDials.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSelfOriginatingDials.Location = New System.Drawing.Point(6, 20)
        Me.cbSelfOriginatingDials.Name = "cbSelfOriginatingDials"
        Me.cbSelfOriginatingDials.Size = New System.Drawing.Size(228, 17)
        Me.cbSelfOriginatingDials.TabIndex = 4
        Me.cbSelfOriginatingDials.Text = "Use self originating dials (fix for old phones)"
        Me.cbSelfOriginatingDials.UseVisualStyleBackColor = True
        '
        'cfsExperimental
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblConfigFile)
        Me.Controls.Add(Me.gbBackwardCompatibilty)
        Me.Controls.Add(Me.gbHistorySettings)
        Me.Controls.Add(Me.cbEnableHistoryWindow)
        Me.Name = "cfsExperimental"
        Me.Size = New System.Drawing.Size(420, 280)
        Me.gbHistorySettings.ResumeLayout(False)
        Me.gbHistorySettings.PerformLayout()
        Me.gbBackwardCompatibilty.ResumeLayout(False)
        Me.gbBackwardCompatibilty.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbShowIncomming As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowOutgoing As System.Windows.Forms.CheckBox
    Friend WithEvents cbEnableHistoryWindow As System.Windows.Forms.CheckBox
    Friend WithEvents gbHistorySettings As System.Windows.Forms.GroupBox
    Friend WithEvents lblConfigFile As System.Windows.Forms.LinkLabel
    Friend WithEvents gbBackwardCompatibilty As System.Windows.Forms.GroupBox
    Friend WithEvents cbSelfOriginatingDials As System.Windows.Forms.CheckBox

End Class
