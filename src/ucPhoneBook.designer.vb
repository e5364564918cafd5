<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPhoneBook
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPhoneBook))
        Me.pnlSuggest = New System.Windows.Forms.Panel()
        Me.lvSuggest = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCompany = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNrCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ilSuggestImages = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlSuggest.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSuggest
        '
        Me.pnlSuggest.BackColor = System.Drawing.Color.Black
        Me.pnlSuggest.Controls.Add(Me.lvSuggest)
        Me.pnlSuggest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSuggest.Location = New System.Drawing.Point(0, 0)
        Me.pnlSuggest.Name = "pnlSuggest"
        Me.pnlSuggest.Size = New System.Drawing.Size(425, 35)
        Me.pnlSuggest.TabIndex = 5
        '
        'lvSuggest
        '
        Me.lvSuggest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvSuggest.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colCompany, Me.colNumber, Me.colNrCount})
        Me.lvSuggest.FullRowSelect = True
        Me.lvSuggest.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvSuggest.HideSelection = False
        Me.lvSuggest.Location = New System.Drawing.Point(0, 6)
        Me.lvSuggest.Margin = New System.Windows.Forms.Padding(0)
        Me.lvSuggest.MultiSelect = False
        Me.lvSuggest.Name = "lvSuggest"
        Me.lvSuggest.ShowGroups = False
        Me.lvSuggest.Size = New System.Drawing.Size(425, 23)
        Me.lvSuggest.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvSuggest.TabIndex = 3
        Me.lvSuggest.UseCompatibleStateImageBehavior = False
        Me.lvSuggest.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 174
        '
        'colCompany
        '
        Me.colCompany.Text = "Company"
        Me.colCompany.Width = 110
        '
        'colNumber
        '
        Me.colNumber.Text = "Number"
        Me.colNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colNumber.Width = 100
        '
        'colNrCount
        '
        Me.colNrCount.Width = 18
        '
        'ilSuggestImages
        '
        Me.ilSuggestImages.ImageStream = CType(resources.GetObject("ilSuggestImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilSuggestImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ilSuggestImages.Images.SetKeyName(0, "ico_mobile.gif")
        Me.ilSuggestImages.Images.SetKeyName(1, "ico_factory2.gif")
        Me.ilSuggestImages.Images.SetKeyName(2, "ico_home2.png")
        Me.ilSuggestImages.Images.SetKeyName(3, "ico_primary.gif")
        '
        'cfsPhoneBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlSuggest)
        Me.MinimumSize = New System.Drawing.Size(425, 35)
        Me.Name = "cfsPhoneBook"
        Me.Size = New System.Drawing.Size(425, 35)
        Me.pnlSuggest.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSuggest As System.Windows.Forms.Panel
    Friend WithEvents lvSuggest As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCompany As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNrCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ilSuggestImages As System.Windows.Forms.ImageList

End Class
