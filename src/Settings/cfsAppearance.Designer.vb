Namespace Settings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cfsAppearance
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
        Me.btnResetPosition = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.trackOpacityNonfocus = New System.Windows.Forms.TrackBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.trackOpacityFocus = New System.Windows.Forms.TrackBar()
        Me.trackHorizontalPos = New System.Windows.Forms.TrackBar()
        Me.lblTaskBarPos = New System.Windows.Forms.Label()
        Me.trackHorizontalPosMessages = New System.Windows.Forms.TrackBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.trackOpacityNonfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackOpacityFocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackHorizontalPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackHorizontalPosMessages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnResetPosition
        '
        Me.btnResetPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetPosition.Location = New System.Drawing.Point(6, 19)
        Me.btnResetPosition.Name = "btnResetPosition"
        Me.btnResetPosition.Size = New System.Drawing.Size(149, 23)
        Me.btnResetPosition.TabIndex = 1
        Me.btnResetPosition.Text = "Reset to default position"
        Me.btnResetPosition.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(258, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "The default position is just above the system tray icon"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbAlwaysOnTop)
        Me.GroupBox1.Controls.Add(Me.btnResetPosition)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(414, 95)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Position"
        '
        'cbAlwaysOnTop
        '
        Me.cbAlwaysOnTop.AutoSize = True
        Me.cbAlwaysOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAlwaysOnTop.Location = New System.Drawing.Point(9, 72)
        Me.cbAlwaysOnTop.Name = "cbAlwaysOnTop"
        Me.cbAlwaysOnTop.Size = New System.Drawing.Size(185, 17)
        Me.cbAlwaysOnTop.TabIndex = 2
        Me.cbAlwaysOnTop.Text = "Show {0} always on top if opened"
        Me.cbAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.trackOpacityNonfocus)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.trackOpacityFocus)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(414, 111)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lay-out"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(151, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Transparancy when not active"
        '
        'trackOpacityNonfocus
        '
        Me.trackOpacityNonfocus.LargeChange = 10
        Me.trackOpacityNonfocus.Location = New System.Drawing.Point(177, 64)
        Me.trackOpacityNonfocus.Maximum = 100
        Me.trackOpacityNonfocus.Name = "trackOpacityNonfocus"
        Me.trackOpacityNonfocus.Size = New System.Drawing.Size(231, 45)
        Me.trackOpacityNonfocus.TabIndex = 4
        Me.trackOpacityNonfocus.TickFrequency = 5
        Me.trackOpacityNonfocus.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(327, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "non-transparant"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(180, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "transparant"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Transparancy when active"
        '
        'trackOpacityFocus
        '
        Me.trackOpacityFocus.LargeChange = 10
        Me.trackOpacityFocus.Location = New System.Drawing.Point(177, 13)
        Me.trackOpacityFocus.Maximum = 100
        Me.trackOpacityFocus.Name = "trackOpacityFocus"
        Me.trackOpacityFocus.Size = New System.Drawing.Size(231, 45)
        Me.trackOpacityFocus.TabIndex = 3
        Me.trackOpacityFocus.TickFrequency = 5
        Me.trackOpacityFocus.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'trackHorizontalPos
        '
        Me.trackHorizontalPos.LargeChange = 10
        Me.trackHorizontalPos.Location = New System.Drawing.Point(9, 235)
        Me.trackHorizontalPos.Maximum = 100
        Me.trackHorizontalPos.Name = "trackHorizontalPos"
        Me.trackHorizontalPos.Size = New System.Drawing.Size(402, 45)
        Me.trackHorizontalPos.TabIndex = 6
        Me.trackHorizontalPos.TickFrequency = 5
        Me.trackHorizontalPos.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'lblTaskBarPos
        '
        Me.lblTaskBarPos.AutoSize = True
        Me.lblTaskBarPos.Location = New System.Drawing.Point(9, 221)
        Me.lblTaskBarPos.Name = "lblTaskBarPos"
        Me.lblTaskBarPos.Size = New System.Drawing.Size(159, 13)
        Me.lblTaskBarPos.TabIndex = 7
        Me.lblTaskBarPos.Text = "Horizontal position of flash-panel"
        '
        'trackHorizontalPosMessages
        '
        Me.trackHorizontalPosMessages.LargeChange = 10
        Me.trackHorizontalPosMessages.Location = New System.Drawing.Point(9, 297)
        Me.trackHorizontalPosMessages.Maximum = 100
        Me.trackHorizontalPosMessages.Name = "trackHorizontalPosMessages"
        Me.trackHorizontalPosMessages.Size = New System.Drawing.Size(402, 45)
        Me.trackHorizontalPosMessages.TabIndex = 6
        Me.trackHorizontalPosMessages.TickFrequency = 5
        Me.trackHorizontalPosMessages.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 283)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Horizontal position of messages"
        '
        'cfsAppearance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.trackHorizontalPosMessages)
        Me.Controls.Add(Me.lblTaskBarPos)
        Me.Controls.Add(Me.trackHorizontalPos)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "cfsAppearance"
        Me.Size = New System.Drawing.Size(420, 345)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.trackOpacityNonfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackOpacityFocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackHorizontalPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackHorizontalPosMessages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnResetPosition As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents trackOpacityFocus As System.Windows.Forms.TrackBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbAlwaysOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents trackOpacityNonfocus As System.Windows.Forms.TrackBar
    Friend WithEvents trackHorizontalPos As System.Windows.Forms.TrackBar
    Friend WithEvents lblTaskBarPos As System.Windows.Forms.Label
    Friend WithEvents trackHorizontalPosMessages As System.Windows.Forms.TrackBar
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
End Namespace
