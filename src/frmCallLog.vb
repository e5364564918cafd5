' Shows the call log in a grid, marks each row with a direction/missed icon, and copies all or the
' selected rows to the clipboard as quoted comma-separated text. Assigning DataLayer before the
' form loads creates the log adapter; Load then applies the saved filters and binds the grid, and
' the filter checkboxes rebind it whenever they change. An export sets a mission and a selection,
' then runs a background worker that fills ExportResult, which the completion handler copies to
' the clipboard. While an export runs, _BackgroundWorkerInProgress blocks changes to the mission
' and selection and the filter checkboxes are disabled. Option Strict Off permits the implicit
' conversions used below, such as cell values into strings and Double into Integer.
Option Strict Off
Public Class frmCallLog

    ''' <summary>
    ''' Stays Nothing until DataLayer is first assigned; most handlers do nothing while it is
    ''' Nothing.
    ''' </summary>
    Private _DataAdapter As dataLogClass = Nothing
    ''' <summary>
    ''' Written by the export worker and read by the completion handler; an empty value means
    ''' nothing is copied.
    ''' </summary>
    Private ExportResult As String = String.Empty
    ''' <summary>
    ''' Each icon is converted to a 16x16 bitmap once, and the same instance is reused in every
    ''' status cell that needs it.
    ''' </summary>
    Private ReadOnly _icoCalledIn As Bitmap = New Icon(My.Resources.ico_Log_CalledIn, 16, 16).ToBitmap
    Private ReadOnly _icoCalledOut As Bitmap = New Icon(My.Resources.ico_Log_CalledOut, 16, 16).ToBitmap
    Private ReadOnly _icoMissingIn As Bitmap = New Icon(My.Resources.ico_Log_MissingIn, 16, 16).ToBitmap
    Private ReadOnly _icoMissingOut As Bitmap = New Icon(My.Resources.ico_Log_MissingOut, 16, 16).ToBitmap

#Region "Initialization / Destruction"

    Private Sub frmCallLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitializeForm()
        loadData()
    End Sub

    ''' <summary>
    ''' True from the start of an export until the worker completes; read through ExportInProgress
    ''' by the export property setters.
    ''' </summary>
    Private _BackgroundWorkerInProgress As Boolean = False
    Private Sub InitializeForm()

        Me.Icon = My.Resources.icoDefault

        ' Saved filters are applied only if DataLayer was assigned before Load. Setting Checked
        ' can raise the CheckedChanged handlers, which then update the adapter and rebind the
        ' grid.
        If _DataAdapter IsNot Nothing Then
            cbFilterIncomming.Checked = My.Settings.LogWindowShowIncomming
            cbFilterOutgoing.Checked = My.Settings.LogWindowShowOutgoing
            _DataAdapter.SelectIncomming = cbFilterIncomming.Checked
            _DataAdapter.SelectOutgoing = cbFilterOutgoing.Checked
        End If
    End Sub

    ''' <summary>
    ''' Stores the current filter checkbox states so that InitializeForm restores them the next time
    ''' the form opens.
    ''' </summary>
    Private Sub frmCallLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        My.Settings.LogWindowShowIncomming = Me.cbFilterIncomming.Checked
        My.Settings.LogWindowShowOutgoing = Me.cbFilterOutgoing.Checked

        ' Cleared before Save so the saved settings do not carry this flag as set.
        My.Settings.SettingsChangeRequiresReinit = False

        ' Persist the new settings
        My.Settings.Save()

    End Sub

#End Region
#Region "Data Loading"

    ''' <summary>
    ''' The first Set creates the adapter around the given database. Later Sets only forward the
    ''' value, and Get returns Nothing until an adapter exists.
    ''' </summary>
    Public Property DataLayer() As cDatabase
        Get
            If _DataAdapter IsNot Nothing Then
                Return _DataAdapter.DataLayer
            End If
            Return Nothing
        End Get
        Set(ByVal value As cDatabase)
            If _DataAdapter IsNot Nothing Then
                _DataAdapter.DataLayer = value
            Else
                _DataAdapter = New dataLogClass(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebinds the grid to a fresh query result under the adapter's current direction filters. It
    ''' does nothing until DataLayer has been set.
    ''' </summary>
    Private Sub loadData()
        If DataLayer Is Nothing Then
            Return
        End If

        ' With automatic columns off, only the columns from LoadColumns appear, and they reach the
        ' data through DataPropertyName.
        dgvCallLog.AutoGenerateColumns = False
        dgvCallLog.DataSource = _DataAdapter.getData

        ' Columns are created only on the first load, so later rebinds reuse them instead of
        ' adding duplicates.
        If dgvCallLog.Columns.Count <= 0 Then
            LoadColumns(dgvCallLog)
        End If

        dgvCallLog.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' The icon column has no data property, so its images must be assigned again after every
        ' bind.
        Me.loadIcons()

    End Sub

    ''' <summary>
    ''' Column order matters: the unbound image column must be index 0, because doDatabind only
    ''' handles column 0. The two hidden columns exist so that the status ID and status text can be
    ''' read by column name.
    ''' </summary>
    Private Sub LoadColumns(ByRef CallLogGridView As DataGridView)
        ' The cells display the images that doDatabind assigns.
        Dim CallStatusColumn As New DataGridViewImageColumn()
        With CallStatusColumn
            .HeaderText = ""
            .Name = "gvcCallStatusIcon"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        End With

        Dim CallTimeColumn As New DataGridViewTextBoxColumn
        With CallTimeColumn
            .DataPropertyName = "CallTime"
            .HeaderText = "Time"
            .Name = "gvcCallTime"
        End With

        Dim CallFromColumn As New DataGridViewTextBoxColumn
        With CallFromColumn
            .DataPropertyName = "CallFrom"
            .HeaderText = "From"
            .Name = "gvcCallFrom"
        End With

        Dim CallToColumn As New DataGridViewTextBoxColumn
        With CallToColumn
            .DataPropertyName = "CallTo"
            .HeaderText = "To"
            .Name = "gvcCallTo"
        End With

        Dim CallerColumn As New DataGridViewTextBoxColumn
        With CallerColumn
            .DataPropertyName = "CallerName"
            .HeaderText = "Caller Name"
            .Name = "gvCallerName"
        End With

        Dim CallerIDColumn As New DataGridViewTextBoxColumn
        With CallerIDColumn
            .DataPropertyName = "CallerID"
            .HeaderText = "Caller ID"
            .Name = "gvCallerID"
        End With

        Dim CallStatusIDColumn As New DataGridViewTextBoxColumn
        With CallStatusIDColumn
            .DataPropertyName = "CallStatusID"
            .HeaderText = ""
            .Visible = False
            .Name = "gvcCallStatusID"
        End With


        Dim CallStatusColumnText As New DataGridViewTextBoxColumn
        With CallStatusColumnText
            .DataPropertyName = "CallStatus"
            .HeaderText = ""
            .Visible = False
            .Name = "gvcCallStatusText"
        End With

        CallLogGridView.Columns.Add(CallStatusColumn)
        CallLogGridView.Columns.Add(CallTimeColumn)
        CallLogGridView.Columns.Add(CallFromColumn)
        CallLogGridView.Columns.Add(CallToColumn)
        CallLogGridView.Columns.Add(CallerColumn)
        CallLogGridView.Columns.Add(CallerIDColumn)
        CallLogGridView.Columns.Add(CallStatusIDColumn)
        CallLogGridView.Columns.Add(CallStatusColumnText)


    End Sub

    ''' <summary>
    ''' Visits every cell of every row; doDatabind ignores every column except 0.
    ''' </summary>
    Private Sub loadIcons()
        For i As Integer = 0 To dgvCallLog.RowCount - 1
            For icolumn As Integer = 0 To dgvCallLog.Columns.Count - 1
                doDatabind(i, icolumn)
            Next
        Next


    End Sub

    ''' <summary>
    ''' Picks the status icon for the image cell of a row. For example, the value "7" parses to 7
    ''' and shows the called-out icon.
    ''' </summary>
    Private Function doDatabind(ByVal row As Integer, ByVal column As Integer) As Integer
        ' Test the column of the cell, for safety;
        If column = 0 Then

            Dim cell As DataGridViewImageCell = CType(dgvCallLog.Rows(row).Cells(column), DataGridViewImageCell)

            ' Validate the contents of the cell as long
            Dim CallStatusID As Long = -1
            ' A Long is used as is and a String is parsed. Any other type, including Nothing, and
            ' any unparsable text leave -1.
            Dim CallStatusObject As Object = dgvCallLog.Rows(row).Cells("gvcCallStatusID").Value
            If TypeOf CallStatusObject Is Long Then
                CallStatusID = CType(CallStatusObject, Long)
            ElseIf TypeOf CallStatusObject Is String Then
                If Not Long.TryParse(CallStatusObject, CallStatusID) Then
                    CallStatusID = -1
                End If
            End If

            ' The hidden status text becomes the icon's tooltip.
            cell.ToolTipText = dgvCallLog.Rows(row).Cells("gvcCallStatusText").Value

            ' IDs 2 and 8 mean missed incoming and missed outgoing, 5 to 7 mean outgoing and 1, 3
            ' and 4 mean incoming. Any other ID, including -1, leaves the cell's value unchanged.
            Select Case CallStatusID
                Case 2
                    cell.Value = _icoMissingIn
                Case 8
                    cell.Value = _icoMissingOut
                Case 5, 6, 7
                    cell.Value = _icoCalledOut
                Case 1, 3, 4
                    cell.Value = _icoCalledIn
            End Select
        End If

    End Function

    Private Sub dgvCallLog_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCallLog.SelectionChanged

        Dim DataGist As DataGridView = Nothing

        ' The summary label is updated only when at least one row is selected, so clearing the
        ' selection leaves the old text in place.
        If TypeOf sender Is DataGridView Then
            DataGist = CType(sender, DataGridView)
            If DataGist.SelectedRows.Count > 0 Then
                Me.viewSelectedRow(DataGist.SelectedRows)
            End If
        End If

    End Sub

    ''' <summary>
    ''' One row shows that call's summary, and several rows show a count such as "(3 records
    ''' selected)".
    ''' </summary>
    Private Sub viewSelectedRow(ByVal SelectedRows As DataGridViewSelectedRowCollection)

        If SelectedRows.Count = 1 Then
            lblSelectedCall.Text = getCallLogRowForScreen(SelectedRows(0))
        ElseIf SelectedRows.Count > 1 Then
            lblSelectedCall.Text = "(" & SelectedRows.Count.ToString & " records selected)"
        Else
            lblSelectedCall.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Produces text of the form "[time]: status text".
    ''' </summary>
    Private Function getCallLogRowForScreen(ByVal aRow As DataGridViewRow) As String
        Dim Result As String = ""

        Result &= "[" & aRow.Cells("gvcCallTime").Value.ToString & "]: "
        Result &= aRow.Cells("gvcCallStatusText").Value.ToString

        Return Result
    End Function

    ''' <summary>
    ''' Wraps six fields in double quotes, separated by commas. The last field joins the status ID
    ''' and text, as in "3: status text", and the caller adds the line break.
    ''' </summary>
    Private Function getCallLogRowForExport(ByVal aRow As DataGridViewRow) As String
        Dim Result As String = ""

        Result &= """" & aRow.Cells("gvcCallTime").Value.ToString & ""","
        Result &= """" & aRow.Cells("gvcCallFrom").Value.ToString & ""","
        Result &= """" & aRow.Cells("gvcCallTo").Value.ToString & ""","
        Result &= """" & aRow.Cells("gvCallerName").Value.ToString & ""","
        Result &= """" & aRow.Cells("gvCallerID").Value.ToString & ""","
        Result &= """" & aRow.Cells("gvcCallStatusID").Value.ToString & ": " & aRow.Cells("gvcCallStatusText").Value.ToString & """"

        Return Result
    End Function


#End Region

#Region "Data Manipulation"

    ''' <summary>
    ''' Sorting reorders the rows, so the icons are reassigned to keep each image in step with its
    ''' row's status.
    ''' </summary>
    Private Sub dgvCallLog_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCallLog.Sorted
        Me.loadIcons()
    End Sub

    ''' <summary>
    ''' Changing a filter rebinds the grid at once; both filter handlers are disabled while an
    ''' export runs.
    ''' </summary>
    Private Sub cbFilterIncomming_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFilterIncomming.CheckedChanged
        If _DataAdapter IsNot Nothing Then
            _DataAdapter.SelectIncomming = Me.cbFilterIncomming.Checked
            loadData()
        End If
    End Sub

    Private Sub cbFilterOutgoing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFilterOutgoing.CheckedChanged
        If _DataAdapter IsNot Nothing Then
            _DataAdapter.SelectOutgoing = Me.cbFilterOutgoing.Checked
            loadData()
        End If

    End Sub
#End Region

#Region "Exporting"

    ''' <summary>
    ''' A mouse click opens the menu at the pointer, relative to the button. Other activation, such
    ''' as the keyboard, opens it just below the button.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Dim eArgs As MouseEventArgs = Nothing

        If TypeOf e Is MouseEventArgs Then
            eArgs = CType(e, MouseEventArgs)
            btnExport.ContextMenuStrip.Show(Me.btnExport, New Point(eArgs.X, eArgs.Y))
        Else
            btnExport.ContextMenuStrip.Show(Me.btnExport, New Point(0, Me.btnExport.Height))
        End If

    End Sub



    Private Sub cmiExportAllToClipboardItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiExportAllToClipboardItem.Click
        ' Goes ahead only if the clipboard holds no text or the user confirms overwriting it.
        If CheckClipBoardEmpty() Then

            Try
                ' These setters throw while an export is running; the Catch reports it and
                ' abandons the request.
                bgwExportMission = RowExportMission.ToClipboard
                bgwExportSelection = RowExportSelection.AllRows
            Catch ex As Exception
                Me.lblSelectedCall.Text = "Unable to request new export while log is exporting."
                Return
            End Try

            If Not bgwExport.IsBusy Then
                ' The flag is raised only after the mission and selection are set, so the setters
                ' above are not blocked by this same request.
                _BackgroundWorkerInProgress = True
                ' The filters stay disabled during the export so the grid is not rebound while the
                ' worker reads its rows.
                cbFilterIncomming.Enabled = False
                cbFilterOutgoing.Enabled = False
                bgwExport.RunWorkerAsync()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same path as exporting all rows, but limited to the rows selected in the grid.
    ''' </summary>
    Private Sub cmiExportSelectedToClipboardItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiExportSelectedToClipboardItem.Click
        If CheckClipBoardEmpty() Then
            Try
                bgwExportMission = RowExportMission.ToClipboard
                bgwExportSelection = RowExportSelection.SelectedRows
            Catch ex As Exception
                Me.lblSelectedCall.Text = "Unable to request new export while log is exporting."
                Return
            End Try
            If Not bgwExport.IsBusy Then
                _BackgroundWorkerInProgress = True
                cbFilterIncomming.Enabled = False
                cbFilterOutgoing.Enabled = False
                bgwExport.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Function CheckClipBoardEmpty() As Boolean
        ' If GetDataObject returns Nothing, the test becomes Nothing, which If treats as False, so
        ' the export proceeds without asking.
        If Clipboard.GetDataObject?.GetDataPresent("System.String") Then
            Dim ExportOverwriteConfirmation As System.Windows.Forms.DialogResult = _
                MessageBox.Show _
                ( _
                "The clipboard currently holds data, this data will be overwritten, are you sure to copy the log to the clipboard?", _
                My.Application.Info.ProductName, _
                MessageBoxButtons.OKCancel _
                )
            If ExportOverwriteConfirmation = Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Me.lblSelectedCall.Text = "Export cancelled"
                Return False
            End If
        Else
            Return True
        End If
    End Function

    Private ReadOnly Property ExportInProgress() As Boolean
        Get
            Return _BackgroundWorkerInProgress
        End Get
    End Property

    ''' <summary>
    ''' Undefined is -1, so the remaining members follow as 0 and 1; the same pattern holds for
    ''' RowExportSelection.
    ''' </summary>
    Private Enum RowExportMission
        Undefined = -1
        ToClipboard
        ToFile
    End Enum

    Private Enum RowExportSelection
        Undefined = -1
        AllRows
        SelectedRows
    End Enum

    Private _bgwExportMission As RowExportMission = RowExportMission.Undefined
    Private _bgwExportSelection As RowExportSelection = RowExportSelection.Undefined

    ''' <summary>
    ''' The value can only change while no export is in progress; otherwise the setter throws, which
    ''' the menu handlers rely on.
    ''' </summary>
    Private Property bgwExportMission() As RowExportMission
        Get
            Return _bgwExportMission
        End Get
        Set(ByVal Value As RowExportMission)
            If Not ExportInProgress Then
                _bgwExportMission = Value
            Else
                Throw New Exception("Unable to change while exporting")
            End If
        End Set
    End Property

    Private Property bgwExportSelection() As RowExportSelection
        Get
            Return _bgwExportSelection
        End Get
        Set(ByVal Value As RowExportSelection)
            If Not ExportInProgress Then
                _bgwExportSelection = Value
            Else
                Throw New Exception("Unable to change while exporting")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Runs on the worker thread and builds the export text. An exception thrown here, including
    ''' the one for ToFile, reaches RunWorkerCompleted through e.Error.
    ''' </summary>
    Private Sub bgwExport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwExport.DoWork
        bgwExport.ReportProgress(0)
        ' Cleared first so that a run which produces no rows copies nothing.
        ExportResult = String.Empty
        'Using the selected rows and the selected mode...

        Dim iMax As Integer = -1
        Dim iCurrent As Integer = 0

        Select Case bgwExportSelection
            Case RowExportSelection.AllRows
                ' The totals set here are the denominators for the progress percentage.
                iMax = dgvCallLog.Rows.Count
            Case RowExportSelection.SelectedRows
                iMax = dgvCallLog.SelectedRows.Count
            Case Else
                ' An Undefined selection yields no rows, so the export only reports 100 and leaves
                ' ExportResult empty.
                iMax = 0
        End Select

        ' When there are no rows to export, only 100 percent is reported and ExportResult stays
        ' empty.
        If iMax > 0 Then
            Select Case bgwExportMission

                Case RowExportMission.ToClipboard
                    Dim sBuffer As String = String.Empty

                    If bgwExportSelection = RowExportSelection.AllRows Then
                        For Each DBrow As DataGridViewRow In dgvCallLog.Rows
                            iCurrent += 1
                            ' Each row is added as one CSV line ending in CR LF.
                            sBuffer &= getCallLogRowForExport(DBrow) & vbCrLf
                            bgwExport.ReportProgress(calculatePercentageDone(iCurrent, iMax))

                        Next
                    Else
                        For Each DBrow As DataGridViewRow In dgvCallLog.SelectedRows
                            iCurrent += 1
                            sBuffer &= getCallLogRowForExport(DBrow) & vbCrLf
                            bgwExport.ReportProgress(calculatePercentageDone(iCurrent, iMax))
                        Next
                    End If
                    ExportResult = sBuffer
                Case RowExportMission.ToFile
                    Throw New NotImplementedException("To File routine not available yet")
                Case Else
                    ' Do nothing
            End Select
        Else
            bgwExport.ReportProgress(100)
        End If
    End Sub

    ''' <summary>
    ''' The quotient is a Double that the return converts to Integer with banker's rounding; for 2
    ''' of 3 rows, 66.67 becomes 67. A zero total gives 100.
    ''' </summary>
    Private Function calculatePercentageDone(ByVal iCurrentRecord As Integer, ByVal iMaxRecords As Integer) As Integer
        If iMaxRecords > 0 Then
            Return 100.0 * iCurrentRecord / iMaxRecords
        Else
            Return 100
        End If

    End Function

    ''' <summary>
    ''' Builds a status message such as "Exporting all rows to clipboard." with the percentage on a
    ''' second line.
    ''' </summary>
    Private Sub bgwExport_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwExport.ProgressChanged

        Dim StrExportSelection As String = ""
        Dim StrExportMission As String = ""
        Select Case Me.bgwExportSelection
            Case RowExportSelection.AllRows
                StrExportSelection = "all"
            Case RowExportSelection.SelectedRows
                StrExportSelection = "selected"
        End Select

        Select Case Me.bgwExportMission
            Case RowExportMission.ToClipboard
                StrExportMission = "clipboard"
            Case RowExportMission.ToFile
                StrExportMission = "file"
        End Select
        Me.lblSelectedCall.Text = "Exporting " & StrExportSelection & " rows to " & StrExportMission & ". " & vbCrLf & _
            "Progress: " & e.ProgressPercentage & "%"
    End Sub

    Private Sub bgwExport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwExport.RunWorkerCompleted
        ' Runs after success or failure: it clears the in-progress flag and re-enables the filters
        ' before it shows the result.
        _BackgroundWorkerInProgress = False
        cbFilterIncomming.Enabled = True
        cbFilterOutgoing.Enabled = True
        If e.Error IsNot Nothing Then
            lblSelectedCall.Text = "Export failed: " & e.Error.Message
        ElseIf Not String.IsNullOrEmpty(ExportResult) Then
            Clipboard.Clear()
            ' With the second argument True, the text stays on the clipboard after the application
            ' exits.
            Clipboard.SetDataObject(ExportResult, True)
        End If
    End Sub
#End Region

   
End Class
