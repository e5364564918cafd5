<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cfsContacts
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
        Me.cbAllowMSOutlook = New System.Windows.Forms.CheckBox()
        Me.cbImportContactsAtStartup = New System.Windows.Forms.CheckBox()
        Me.tbContactsImportURI = New System.Windows.Forms.TextBox()
        Me.btnContactsImportBrowse = New System.Windows.Forms.Button()
        Me.grpContactDataImport = New System.Windows.Forms.GroupBox()
        Me.llContactsImportSpecificationLink = New System.Windows.Forms.LinkLabel()
        Me.nudSuggestCount = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbSuggestionsAbove = New System.Windows.Forms.RadioButton()
        Me.rbSuggestionsBelow = New System.Windows.Forms.RadioButton()
        Me.cbDialAfterClick = New System.Windows.Forms.CheckBox()
        Me.grpContactDataImport.SuspendLayout()
        CType(Me.nudSuggestCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbAllowMSOutlook
        '
        Me.cbAllowMSOutlook.AutoSize = True
        Me.cbAllowMSOutlook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAllowMSOutlook.Location = New System.Drawing.Point(6, 19)
        Me.cbAllowMSOutlook.Name = "cbAllowMSOutlook"
        Me.cbAllowMSOutlook.Size = New System.Drawing.Size(247, 17)
        Me.cbAllowMSOutlook.TabIndex = 0
        Me.cbAllowMSOutlook.Text = "Allow import of contacts from Microsoft Outlook"
        Me.cbAllowMSOutlook.UseVisualStyleBackColor = True
        '
        'cbImportContactsAtStartup
        '
        Me.cbImportContactsAtStartup.AutoSize = True
        Me.cbImportContactsAtStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbImportContactsAtStartup.Location = New System.Drawing.Point(6, 51)
        Me.cbImportContactsAtStartup.Name = "cbImportContactsAtStartup"
        Me.cbImportContactsAtStartup.Size = New System.Drawing.Size(261, 17)
        Me.cbImportContactsAtStartup.TabIndex = 1
        Me.cbImportContactsAtStartup.Text = "Import contacts data from the following URI or file:"
        Me.cbImportContactsAtStartup.UseVisualStyleBackColor = True
        '
        'tbContactsImportURI
        '
        Me.tbContactsImportURI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbContactsImportURI.Location = New System.Drawing.Point(6, 74)
        Me.tbContactsImportURI.Name = "tbContactsImportURI"
        Me.tbContactsImportURI.Size = New System.Drawing.Size(346, 20)
        Me.tbContactsImportURI.TabIndex = 2
        '
        'btnContactsImportBrowse
        '
        Me.btnContactsImportBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContactsImportBrowse.Location = New System.Drawing.Point(358, 73)
        Me.btnContactsImportBrowse.Name = "btnContactsImportBrowse"
        Me.btnContactsImportBrowse.Size = New System.Drawing.Size(50, 20)
        Me.btnContactsImportBrowse.TabIndex = 16
        Me.btnContactsImportBrowse.Text = "Browse"
        Me.btnContactsImportBrowse.UseVisualStyleBackColor = True
        '
        'grpContactDataImport
        '
        Me.grpContactDataImport.Controls.Add(Me.llContactsImportSpecificationLink)
        Me.grpContactDataImport.Controls.Add(Me.cbAllowMSOutlook)
        Me.grpContactDataImport.Controls.Add(Me.btnContactsImportBrowse)
        Me.grpContactDataImport.Controls.Add(Me.tbContactsImportURI)
        Me.grpContactDataImport.Controls.Add(Me.cbImportContactsAtStartup)
        Me.grpContactDataImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpContactDataImport.Location = New System.Drawing.Point(3, 3)
        Me.grpContactDataImport.Name = "grpContactDataImport"
        Me.grpContactDataImport.Size = New System.Drawing.Size(414, 120)
        Me.grpContactDataImport.TabIndex = 17
        Me.grpContactDataImport.TabStop = False
        Me.grpContactDataImport.Text = "Import of contacts data at startup"
        '
        'llContactsImportSpecificationLink
        '
        Me.llContactsImportSpecificationLink.AutoSize = True
        Me.llContactsImportSpecificationLink.Location = New System.Drawing.Point(7, 101)
        Me.llContactsImportSpecificationLink.Name = "llContactsImportSpecificationLink"
        Me.llContactsImportSpecificationLink.Size = New System.Drawing.Size(239, 13)
        Me.llContactsImportSpecificationLink.TabIndex = 17
        Me.llContactsImportSpecificationLink.TabStop = True
        Me.llContactsImportSpecificationLink.Text = "Look here for specifications of import file"
        '
        'nudSuggestCount
        '
        Me.nudSuggestCount.Location = New System.Drawing.Point(186, 137)
        Me.nudSuggestCount.Name = "nudSuggestCount"
        Me.nudSuggestCount.Size = New System.Drawing.Size(65, 20)
        Me.nudSuggestCount.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Number of visible suggestion-items"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Show found suggestions:"
        '
        'rbSuggestionsAbove
        '
        Me.rbSuggestionsAbove.AutoSize = True
        Me.rbSuggestionsAbove.Checked = True
        Me.rbSuggestionsAbove.Location = New System.Drawing.Point(143, 197)
        Me.rbSuggestionsAbove.Name = "rbSuggestionsAbove"
        Me.rbSuggestionsAbove.Size = New System.Drawing.Size(91, 17)
        Me.rbSuggestionsAbove.TabIndex = 21
        Me.rbSuggestionsAbove.TabStop = True
        Me.rbSuggestionsAbove.Text = "above texfield"
        Me.rbSuggestionsAbove.UseVisualStyleBackColor = True
        '
        'rbSuggestionsBelow
        '
        Me.rbSuggestionsBelow.AutoSize = True
        Me.rbSuggestionsBelow.Location = New System.Drawing.Point(143, 220)
        Me.rbSuggestionsBelow.Name = "rbSuggestionsBelow"
        Me.rbSuggestionsBelow.Size = New System.Drawing.Size(92, 17)
        Me.rbSuggestionsBelow.TabIndex = 21
        Me.rbSuggestionsBelow.Text = "below textfield"
        Me.rbSuggestionsBelow.UseVisualStyleBackColor = True
        '
        'cbDialAfterClick
        '
        Me.cbDialAfterClick.AutoSize = True
        Me.cbDialAfterClick.Location = New System.Drawing.Point(14, 169)
        Me.cbDialAfterClick.Name = "cbDialAfterClick"
        Me.cbDialAfterClick.Size = New System.Drawing.Size(170, 17)
        Me.cbDialAfterClick.TabIndex = 22
        Me.cbDialAfterClick.Text = "Dial after clicking a suggestion"
        Me.cbDialAfterClick.UseVisualStyleBackColor = True
        '
        'cfsContacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbDialAfterClick)
        Me.Controls.Add(Me.rbSuggestionsBelow)
        Me.Controls.Add(Me.rbSuggestionsAbove)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudSuggestCount)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.grpContactDataImport)
        Me.Name = "cfsContacts"
        Me.Size = New System.Drawing.Size(420, 280)
        Me.grpContactDataImport.ResumeLayout(False)
        Me.grpContactDataImport.PerformLayout()
        CType(Me.nudSuggestCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbAllowMSOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents cbImportContactsAtStartup As System.Windows.Forms.CheckBox
    Friend WithEvents tbContactsImportURI As System.Windows.Forms.TextBox
    Friend WithEvents btnContactsImportBrowse As System.Windows.Forms.Button
    Friend WithEvents grpContactDataImport As System.Windows.Forms.GroupBox
    Friend WithEvents llContactsImportSpecificationLink As System.Windows.Forms.LinkLabel
    Friend WithEvents nudSuggestCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbSuggestionsAbove As System.Windows.Forms.RadioButton
    Friend WithEvents rbSuggestionsBelow As System.Windows.Forms.RadioButton
    Friend WithEvents cbDialAfterClick As System.Windows.Forms.CheckBox

End Class
