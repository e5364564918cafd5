<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCallLog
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
        Me.components = New System.ComponentModel.Container()
        Me.dgvCallLog = New System.Windows.Forms.DataGridView()
        Me.cbFilterIncomming = New System.Windows.Forms.CheckBox()
        Me.cbFilterOutgoing = New System.Windows.Forms.CheckBox()
        Me.pnlLogGrid = New System.Windows.Forms.Panel()
        Me.pnlCallLogControl = New System.Windows.Forms.Panel()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.cmExportMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiExportAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiExportAllToClipboardItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiExportAllToFileItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiExportSelectedMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiExportSelectedToClipboardItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiExportSelectedToFileItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSelectedCall = New System.Windows.Forms.Label()
        Me.icCallLogIcon = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CallTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallFrom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Caller = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallStatusDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bgwExport = New System.ComponentModel.BackgroundWorker()
        CType(Me.dgvCallLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLogGrid.SuspendLayout()
        Me.pnlCallLogControl.SuspendLayout()
        Me.cmExportMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvCallLog
        '
        Me.dgvCallLog.AllowUserToAddRows = False
        Me.dgvCallLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCallLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCallLog.Location = New System.Drawing.Point(10, 10)
        Me.dgvCallLog.Name = "dgvCallLog"
        Me.dgvCallLog.ReadOnly = True
        Me.dgvCallLog.Size = New System.Drawing.Size(411, 342)
        Me.dgvCallLog.TabIndex = 0
        '
        'cbFilterIncomming
        '
        Me.cbFilterIncomming.Appearance = System.Windows.Forms.Appearance.Button
        Me.cbFilterIncomming.Checked = True
        Me.cbFilterIncomming.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFilterIncomming.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbFilterIncomming.Location = New System.Drawing.Point(10, 10)
        Me.cbFilterIncomming.Name = "cbFilterIncomming"
        Me.cbFilterIncomming.Size = New System.Drawing.Size(55, 55)
        Me.cbFilterIncomming.TabIndex = 1
        Me.cbFilterIncomming.Text = "In"
        Me.cbFilterIncomming.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbFilterIncomming.UseVisualStyleBackColor = True
        '
        'cbFilterOutgoing
        '
        Me.cbFilterOutgoing.Appearance = System.Windows.Forms.Appearance.Button
        Me.cbFilterOutgoing.Checked = True
        Me.cbFilterOutgoing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFilterOutgoing.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbFilterOutgoing.Location = New System.Drawing.Point(65, 10)
        Me.cbFilterOutgoing.Name = "cbFilterOutgoing"
        Me.cbFilterOutgoing.Size = New System.Drawing.Size(55, 55)
        Me.cbFilterOutgoing.TabIndex = 1
        Me.cbFilterOutgoing.Text = "Out"
        Me.cbFilterOutgoing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbFilterOutgoing.UseVisualStyleBackColor = True
        '
        'pnlLogGrid
        '
        Me.pnlLogGrid.Controls.Add(Me.dgvCallLog)
        Me.pnlLogGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLogGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnlLogGrid.Name = "pnlLogGrid"
        Me.pnlLogGrid.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlLogGrid.Size = New System.Drawing.Size(431, 362)
        Me.pnlLogGrid.TabIndex = 2
        '
        'pnlCallLogControl
        '
        Me.pnlCallLogControl.Controls.Add(Me.btnExport)
        Me.pnlCallLogControl.Controls.Add(Me.lblSelectedCall)
        Me.pnlCallLogControl.Controls.Add(Me.cbFilterOutgoing)
        Me.pnlCallLogControl.Controls.Add(Me.cbFilterIncomming)
        Me.pnlCallLogControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCallLogControl.Location = New System.Drawing.Point(0, 362)
        Me.pnlCallLogControl.Name = "pnlCallLogControl"
        Me.pnlCallLogControl.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlCallLogControl.Size = New System.Drawing.Size(431, 75)
        Me.pnlCallLogControl.TabIndex = 3
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.ContextMenuStrip = Me.cmExportMenu
        Me.btnExport.Location = New System.Drawing.Point(363, 10)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(55, 55)
        Me.btnExport.TabIndex = 3
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'cmExportMenu
        '
        Me.cmExportMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiExportAllMenu, Me.cmiExportSelectedMenu})
        Me.cmExportMenu.Name = "cmExportMenu"
        Me.cmExportMenu.Size = New System.Drawing.Size(196, 70)
        '
        'cmiExportAllMenu
        '
        Me.cmiExportAllMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiExportAllToClipboardItem, Me.cmiExportAllToFileItem})
        Me.cmiExportAllMenu.Name = "cmiExportAllMenu"
        Me.cmiExportAllMenu.Size = New System.Drawing.Size(195, 22)
        Me.cmiExportAllMenu.Text = "Export all records"
        '
        'cmiExportAllToClipboardItem
        '
        Me.cmiExportAllToClipboardItem.Name = "cmiExportAllToClipboardItem"
        Me.cmiExportAllToClipboardItem.Size = New System.Drawing.Size(141, 22)
        Me.cmiExportAllToClipboardItem.Text = "To clipboard"
        '
        'cmiExportAllToFileItem
        '
        Me.cmiExportAllToFileItem.Enabled = False
        Me.cmiExportAllToFileItem.Name = "cmiExportAllToFileItem"
        Me.cmiExportAllToFileItem.Size = New System.Drawing.Size(141, 22)
        Me.cmiExportAllToFileItem.Text = "To file..."
        '
        'cmiExportSelectedMenu
        '
        Me.cmiExportSelectedMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiExportSelectedToClipboardItem, Me.cmiExportSelectedToFileItem})
        Me.cmiExportSelectedMenu.Name = "cmiExportSelectedMenu"
        Me.cmiExportSelectedMenu.Size = New System.Drawing.Size(195, 22)
        Me.cmiExportSelectedMenu.Text = "Export selected records"
        '
        'cmiExportSelectedToClipboardItem
        '
        Me.cmiExportSelectedToClipboardItem.Name = "cmiExportSelectedToClipboardItem"
        Me.cmiExportSelectedToClipboardItem.Size = New System.Drawing.Size(141, 22)
        Me.cmiExportSelectedToClipboardItem.Text = "To clipboard"
        '
        'cmiExportSelectedToFileItem
        '
        Me.cmiExportSelectedToFileItem.Enabled = False
        Me.cmiExportSelectedToFileItem.Name = "cmiExportSelectedToFileItem"
        Me.cmiExportSelectedToFileItem.Size = New System.Drawing.Size(141, 22)
        Me.cmiExportSelectedToFileItem.Text = "To file..."
        '
        'lblSelectedCall
        '
        Me.lblSelectedCall.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelectedCall.Location = New System.Drawing.Point(126, 10)
        Me.lblSelectedCall.Name = "lblSelectedCall"
        Me.lblSelectedCall.Size = New System.Drawing.Size(231, 55)
        Me.lblSelectedCall.TabIndex = 2
        '
        'icCallLogIcon
        '
        Me.icCallLogIcon.Name = "icCallLogIcon"
        '
        'CallTime
        '
        Me.CallTime.Name = "CallTime"
        '
        'CallFrom
        '
        Me.CallFrom.Name = "CallFrom"
        '
        'CallTo
        '
        Me.CallTo.Name = "CallTo"
        '
        'Caller
        '
        Me.Caller.Name = "Caller"
        '
        'CallStatus
        '
        Me.CallStatus.Name = "CallStatus"
        '
        'CallStatusDescription
        '
        Me.CallStatusDescription.Name = "CallStatusDescription"
        '
        'bgwExport
        '
        Me.bgwExport.WorkerReportsProgress = True
        Me.bgwExport.WorkerSupportsCancellation = True
        '
        'frmCallLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 437)
        Me.Controls.Add(Me.pnlLogGrid)
        Me.Controls.Add(Me.pnlCallLogControl)
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "frmCallLog"
        Me.Text = "Call log"
        CType(Me.dgvCallLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLogGrid.ResumeLayout(False)
        Me.pnlCallLogControl.ResumeLayout(False)
        Me.cmExportMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvCallLog As System.Windows.Forms.DataGridView
    Friend WithEvents cbFilterIncomming As System.Windows.Forms.CheckBox
    Friend WithEvents cbFilterOutgoing As System.Windows.Forms.CheckBox
    Friend WithEvents pnlLogGrid As System.Windows.Forms.Panel
    Friend WithEvents pnlCallLogControl As System.Windows.Forms.Panel
    Friend WithEvents icCallLogIcon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CallTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CallFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CallTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Caller As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CallStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CallStatusDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblSelectedCall As System.Windows.Forms.Label
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents cmExportMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiExportAllMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportSelectedMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportAllToClipboardItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportAllToFileItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportSelectedToFileItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportSelectedToClipboardItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwExport As System.ComponentModel.BackgroundWorker
End Class
