<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmADAT
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.btnOriginate = New System.Windows.Forms.Button
        Me.cmIconMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cbDialToolStripTextBox = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlADATbase = New System.Windows.Forms.Panel
        Me.pictureBoxHandle = New System.Windows.Forms.PictureBox
        Me.pnlPhoneBook = New System.Windows.Forms.Panel
        Me.pnlSpacer = New System.Windows.Forms.Panel
        Me.tbPhoneNumber = New ADAT.NoTabTextBox
        Me.cmIconMenuStrip.SuspendLayout()
        Me.pnlADATbase.SuspendLayout()
        CType(Me.pictureBoxHandle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSpacer.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOriginate
        '
        Me.btnOriginate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOriginate.BackColor = System.Drawing.Color.Black
        Me.btnOriginate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnOriginate.ContextMenuStrip = Me.cmIconMenuStrip
        Me.btnOriginate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOriginate.ForeColor = System.Drawing.Color.Black
        Me.btnOriginate.Image = My.Resources.Resources.MainFormDialButton
        Me.btnOriginate.Location = New System.Drawing.Point(276, 0)
        Me.btnOriginate.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOriginate.Name = "btnOriginate"
        Me.btnOriginate.Size = New System.Drawing.Size(30, 30)
        Me.btnOriginate.TabIndex = 0
        Me.btnOriginate.UseVisualStyleBackColor = False
        '
        'cmIconMenuStrip
        '
        Me.cmIconMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ToolStripSeparator4, Me.DebugToolStripMenuItem, Me.HistoryToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ToolStripSeparator3, Me.cbDialToolStripTextBox, Me.ToolStripSeparator2, Me.DisconnectToolStripMenuItem, Me.ConnectToolStripMenuItem, Me.ToolStripSeparator1, Me.CloseNowToolStripMenuItem})
        Me.cmIconMenuStrip.Name = "cmIconMenuStrip"
        Me.cmIconMenuStrip.Size = New System.Drawing.Size(161, 229)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.AboutToolStripMenuItem.Text = "About " & My.Application.Info.ProductName & "..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(157, 6)
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.DebugToolStripMenuItem.Text = "Debug..."
        Me.DebugToolStripMenuItem.Visible = False
        '
        'HistoryToolStripMenuItem
        '
        Me.HistoryToolStripMenuItem.Name = "HistoryToolStripMenuItem"
        Me.HistoryToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.HistoryToolStripMenuItem.Text = "History..."
        Me.HistoryToolStripMenuItem.Visible = False
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(157, 6)
        '
        'cbDialToolStripTextBox
        '
        Me.cbDialToolStripTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cbDialToolStripTextBox.Name = "cbDialToolStripTextBox"
        Me.cbDialToolStripTextBox.Size = New System.Drawing.Size(100, 23)
        Me.cbDialToolStripTextBox.ToolTipText = "Type a phonenumber and press [ENTER]"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Enabled = False
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ConnectToolStripMenuItem.Text = "Connect"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'CloseNowToolStripMenuItem
        '
        Me.CloseNowToolStripMenuItem.Name = "CloseNowToolStripMenuItem"
        Me.CloseNowToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.CloseNowToolStripMenuItem.Text = "&Close now"
        '
        'pnlADATbase
        '
        Me.pnlADATbase.Controls.Add(Me.pictureBoxHandle)
        Me.pnlADATbase.Controls.Add(Me.tbPhoneNumber)
        Me.pnlADATbase.Controls.Add(Me.btnOriginate)
        Me.pnlADATbase.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlADATbase.Location = New System.Drawing.Point(0, 0)
        Me.pnlADATbase.Name = "pnlADATbase"
        Me.pnlADATbase.Size = New System.Drawing.Size(314, 30)
        Me.pnlADATbase.TabIndex = 2
        '
        'pictureBoxHandle
        '
        Me.pictureBoxHandle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pictureBoxHandle.BackColor = System.Drawing.Color.Transparent
        Me.pictureBoxHandle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pictureBoxHandle.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.pictureBoxHandle.Image = My.Resources.Resources.MainFormHandleRight
        Me.pictureBoxHandle.InitialImage = Nothing
        Me.pictureBoxHandle.Location = New System.Drawing.Point(304, 0)
        Me.pictureBoxHandle.Name = "pictureBoxHandle"
        Me.pictureBoxHandle.Size = New System.Drawing.Size(10, 30)
        Me.pictureBoxHandle.TabIndex = 1
        Me.pictureBoxHandle.TabStop = False
        '
        'pnlPhoneBook
        '
        Me.pnlPhoneBook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPhoneBook.Location = New System.Drawing.Point(0, 0)
        Me.pnlPhoneBook.Name = "pnlPhoneBook"
        Me.pnlPhoneBook.Size = New System.Drawing.Size(394, 190)
        Me.pnlPhoneBook.TabIndex = 6
        '
        'pnlSpacer
        '
        Me.pnlSpacer.Controls.Add(Me.pnlADATbase)
        Me.pnlSpacer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSpacer.Location = New System.Drawing.Point(0, 190)
        Me.pnlSpacer.Name = "pnlSpacer"
        Me.pnlSpacer.Size = New System.Drawing.Size(394, 30)
        Me.pnlSpacer.TabIndex = 7
        '
        'tbPhoneNumber
        '
        Me.tbPhoneNumber.AcceptsTab = True
        Me.tbPhoneNumber.AllowDrop = True
        Me.tbPhoneNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPhoneNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbPhoneNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.tbPhoneNumber.Location = New System.Drawing.Point(0, 0)
        Me.tbPhoneNumber.Margin = New System.Windows.Forms.Padding(0)
        Me.tbPhoneNumber.MaximumSize = New System.Drawing.Size(276, 30)
        Me.tbPhoneNumber.MinimumSize = New System.Drawing.Size(276, 30)
        Me.tbPhoneNumber.Name = "tbPhoneNumber"
        Me.tbPhoneNumber.Size = New System.Drawing.Size(276, 30)
        Me.tbPhoneNumber.TabIndex = 1
        '
        'frmADAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Fuchsia
        Me.ClientSize = New System.Drawing.Size(394, 220)
        Me.Controls.Add(Me.pnlPhoneBook)
        Me.Controls.Add(Me.pnlSpacer)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = My.Resources.Resources.icoDefault
        Me.MinimumSize = New System.Drawing.Size(314, 36)
        Me.Name = "frmADAT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = My.Application.Info.ProductName
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.cmIconMenuStrip.ResumeLayout(False)
        Me.cmIconMenuStrip.PerformLayout()
        Me.pnlADATbase.ResumeLayout(False)
        Me.pnlADATbase.PerformLayout()
        CType(Me.pictureBoxHandle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSpacer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOriginate As System.Windows.Forms.Button
    Private WithEvents tbPhoneNumber As ADAT.NoTabTextBox
    Friend WithEvents pnlADATbase As System.Windows.Forms.Panel
    Private WithEvents cmIconMenuStrip As System.Windows.Forms.ContextMenuStrip
    Private WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents HistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cbDialToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Private WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents CloseNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pictureBoxHandle As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPhoneBook As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer As System.Windows.Forms.Panel

End Class
