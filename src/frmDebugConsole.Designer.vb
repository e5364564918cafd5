<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebugConsole
    Inherits System.Windows.Forms.Form

    'Formularen tilsidesætter metoden Dispose til at rydde op i komponentlisten.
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

    'Krævet af Windows Form Designeren
    Private components As System.ComponentModel.IContainer

    'NOTE: Den følgende procedure er påkrævet af Windows Form Designeren
    'Den kan modificeres vha. Windows Form Designeren.  
    'Modificer ikke den i editoren.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtbDebugBox = New System.Windows.Forms.RichTextBox
        Me.tcTabs = New System.Windows.Forms.TabControl
        Me.tpHistory = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnCallBack = New System.Windows.Forms.Button
        Me.btnDeleteHistoryItem = New System.Windows.Forms.Button
        Me.btnDebugHistory = New System.Windows.Forms.Button
        Me.tbHistoryInfo = New System.Windows.Forms.TextBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.tvHistory = New System.Windows.Forms.TreeView
        Me.tpDebug = New System.Windows.Forms.TabPage
        Me.tcTabs.SuspendLayout()
        Me.tpHistory.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tpDebug.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbDebugBox
        '
        Me.rtbDebugBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbDebugBox.Location = New System.Drawing.Point(3, 3)
        Me.rtbDebugBox.Name = "rtbDebugBox"
        Me.rtbDebugBox.Size = New System.Drawing.Size(374, 438)
        Me.rtbDebugBox.TabIndex = 11
        Me.rtbDebugBox.Text = ""
        '
        'tcTabs
        '
        Me.tcTabs.Controls.Add(Me.tpHistory)
        Me.tcTabs.Controls.Add(Me.tpDebug)
        Me.tcTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcTabs.Location = New System.Drawing.Point(0, 0)
        Me.tcTabs.Name = "tcTabs"
        Me.tcTabs.SelectedIndex = 0
        Me.tcTabs.Size = New System.Drawing.Size(388, 470)
        Me.tcTabs.TabIndex = 12
        '
        'tpHistory
        '
        Me.tpHistory.Controls.Add(Me.TableLayoutPanel1)
        Me.tpHistory.Controls.Add(Me.tbHistoryInfo)
        Me.tpHistory.Controls.Add(Me.Splitter1)
        Me.tpHistory.Controls.Add(Me.tvHistory)
        Me.tpHistory.Location = New System.Drawing.Point(4, 22)
        Me.tpHistory.Name = "tpHistory"
        Me.tpHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.tpHistory.Size = New System.Drawing.Size(380, 444)
        Me.tpHistory.TabIndex = 0
        Me.tpHistory.Text = "History"
        Me.tpHistory.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnCallBack, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDeleteHistoryItem, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDebugHistory, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 416)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(374, 25)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'btnCallBack
        '
        Me.btnCallBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCallBack.Location = New System.Drawing.Point(0, 0)
        Me.btnCallBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCallBack.Name = "btnCallBack"
        Me.btnCallBack.Size = New System.Drawing.Size(123, 25)
        Me.btnCallBack.TabIndex = 0
        Me.btnCallBack.Text = "Call back"
        Me.btnCallBack.UseVisualStyleBackColor = True
        '
        'btnDeleteHistoryItem
        '
        Me.btnDeleteHistoryItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDeleteHistoryItem.Location = New System.Drawing.Point(123, 0)
        Me.btnDeleteHistoryItem.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDeleteHistoryItem.Name = "btnDeleteHistoryItem"
        Me.btnDeleteHistoryItem.Size = New System.Drawing.Size(127, 25)
        Me.btnDeleteHistoryItem.TabIndex = 1
        Me.btnDeleteHistoryItem.Text = "Delete item"
        Me.btnDeleteHistoryItem.UseVisualStyleBackColor = True
        '
        'btnDebugHistory
        '
        Me.btnDebugHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDebugHistory.Location = New System.Drawing.Point(250, 0)
        Me.btnDebugHistory.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDebugHistory.Name = "btnDebugHistory"
        Me.btnDebugHistory.Size = New System.Drawing.Size(124, 25)
        Me.btnDebugHistory.TabIndex = 2
        Me.btnDebugHistory.Text = "Debug list"
        Me.btnDebugHistory.UseVisualStyleBackColor = True
        '
        'tbHistoryInfo
        '
        Me.tbHistoryInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbHistoryInfo.Location = New System.Drawing.Point(3, 206)
        Me.tbHistoryInfo.Multiline = True
        Me.tbHistoryInfo.Name = "tbHistoryInfo"
        Me.tbHistoryInfo.Size = New System.Drawing.Size(374, 235)
        Me.tbHistoryInfo.TabIndex = 2
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 203)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(374, 3)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'tvHistory
        '
        Me.tvHistory.Dock = System.Windows.Forms.DockStyle.Top
        Me.tvHistory.Location = New System.Drawing.Point(3, 3)
        Me.tvHistory.Name = "tvHistory"
        Me.tvHistory.Size = New System.Drawing.Size(374, 200)
        Me.tvHistory.TabIndex = 0
        '
        'tpDebug
        '
        Me.tpDebug.Controls.Add(Me.rtbDebugBox)
        Me.tpDebug.Location = New System.Drawing.Point(4, 22)
        Me.tpDebug.Name = "tpDebug"
        Me.tpDebug.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDebug.Size = New System.Drawing.Size(380, 444)
        Me.tpDebug.TabIndex = 1
        Me.tpDebug.Text = "Debug"
        Me.tpDebug.UseVisualStyleBackColor = True
        '
        'frmDebugConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(388, 470)
        Me.Controls.Add(Me.tcTabs)
        Me.Name = "frmDebugConsole"
        Me.Text = "History and debug"
        Me.tcTabs.ResumeLayout(False)
        Me.tpHistory.ResumeLayout(False)
        Me.tpHistory.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tpDebug.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbDebugBox As System.Windows.Forms.RichTextBox
    Friend WithEvents tcTabs As System.Windows.Forms.TabControl
    Friend WithEvents tpHistory As System.Windows.Forms.TabPage
    Friend WithEvents tpDebug As System.Windows.Forms.TabPage
    Friend WithEvents tbHistoryInfo As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents tvHistory As System.Windows.Forms.TreeView
    Friend WithEvents btnDeleteHistoryItem As System.Windows.Forms.Button
    Friend WithEvents btnCallBack As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnDebugHistory As System.Windows.Forms.Button

End Class
