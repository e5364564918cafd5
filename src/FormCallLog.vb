' Shows a filtered call log in a grid and copies its rows to the clipboard as quoted,
' comma-separated text. Data comes through a DataLogClass that is created when DataLayer is
' assigned, so DataLayer must be set before the form loads or the grid stays empty. On load, the
' filter checkboxes are restored from settings and pushed to the adapter, then the grid is bound,
' columns are added on first bind, and a status icon is painted into each row. Filter changes and
' sorting rebind or repaint, because icons are set on cells rather than bound. An export is set up
' from a context menu and run on a BackgroundWorker that builds the text, reports progress into
' the label and hands the result to the clipboard when done, while the filters are locked.
Option Explicit On
Option Strict On

Public Class FormCallLog
    ''' <summary>
    ''' Stays Nothing until DataLayer is assigned; every method that uses it checks for Nothing
    ''' first and otherwise does nothing.
    ''' </summary>
    Private _dataAdapter As DataLogClass = Nothing
    ''' <summary>
    ''' Written by the worker once all rows are built and read by RunWorkerCompleted; an empty value
    ''' means nothing is placed on the clipboard.
    ''' </summary>
    Private _exportResult As String = String.Empty
    ''' <summary>
    ''' True from just before RunWorkerAsync until RunWorkerCompleted; the mission and selection
    ''' setters read it through ExportInProgress and refuse changes while it is set.
    ''' </summary>
    Private _BackgroundWorkerInProgress As Boolean = False
    Private _bgwExportMission As RowExportMission = RowExportMission.Undefined
    Private _bgwExportSelection As RowExportSelection = RowExportSelection.Undefined
    ''' <summary>
    ''' Each icon is created once per form at 16x16 and the same instance is reused for every row
    ''' that shows that status.
    ''' </summary>
    Private ReadOnly _icoCalledIn As New Icon(My.Resources.ico_Log_CalledIn, 16, 16)
    Private ReadOnly _icoCalledOut As New Icon(My.Resources.ico_Log_CalledOut, 16, 16)
    Private ReadOnly _icoMissingIn As New Icon(My.Resources.ico_Log_MissingIn, 16, 16)
    Private ReadOnly _icoMissingOut As New Icon(My.Resources.ico_Log_MissingOut, 16, 16)

    Private Sub frmCallLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: InitializeForm sets the adapter's filter flags before LoadData asks it
        ' for rows.
        InitializeForm()
        LoadData()
    End Sub

    Private Sub InitializeForm()
        Me.Icon = My.Resources.icoDefault
        ' Setting Checked raises CheckedChanged when the saved value differs from the current one,
        ' and those handlers reload data, so rows may be fetched more than once during Load.
        If _dataAdapter IsNot Nothing Then
            cbFilterIncomming.Checked = My.Settings.LogWindowShowIncomming
            cbFilterOutgoing.Checked = My.Settings.LogWindowShowOutgoing
            _dataAdapter.SelectIncomming = cbFilterIncomming.Checked
            _dataAdapter.SelectOutgoing = cbFilterOutgoing.Checked
        End If
    End Sub

    Private Sub frmCallLog_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.LogWindowShowIncomming = cbFilterIncomming.Checked
        My.Settings.LogWindowShowOutgoing = cbFilterOutgoing.Checked
        My.Settings.SettingsChangeRequiresReinit = False

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The getter returns Nothing while there is no adapter. The first assignment creates the
    ''' adapter and later ones only swap its DataLayer, so filter flags survive, but the grid is not
    ''' reloaded.
    ''' </summary>
    Public Property DataLayer As cDatabase
        Get
            If _dataAdapter IsNot Nothing Then
                Return _dataAdapter.DataLayer
            Else
                Return Nothing
            End If
        End Get
        Set(value As cDatabase)
            If _dataAdapter IsNot Nothing Then
                _dataAdapter.DataLayer = value
            Else
                _dataAdapter = New DataLogClass(value)
            End If
        End Set
    End Property

    Private Sub LoadData()
        If _dataAdapter IsNot Nothing Then
            ' Without automatic columns, only the columns from LoadColumns appear, and they are
            ' added only when the grid has none, so reloads after filter changes reuse them. Icons
            ' are repainted after every rebind because the image column is not bound.
            dgvCallLog.AutoGenerateColumns = False
            dgvCallLog.DataSource = _dataAdapter.GetData()
            If dgvCallLog.Columns.Count <= 0 Then LoadColumns(dgvCallLog)
            dgvCallLog.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            LoadIcons()
        End If
    End Sub

    ''' <summary>
    ''' Cells are bound by DataPropertyName to the names of the properties in the rows that GetData
    ''' returns, and the other methods look cells up by these Name values, so renaming one breaks
    ''' the icon, label and export code. The image column must be added first, because DoDatabind
    ''' treats column index 0 as the icon cell.
    ''' </summary>
    Private Sub LoadColumns(ByRef callLogGridView As System.Windows.Forms.DataGridView)
        ' Passing True makes the column treat its cell values as Icon objects rather than Image
        ' objects.
        Dim ic As New System.Windows.Forms.DataGridViewImageColumn(True)
        ic.HeaderText = ""
        ic.Name = "gvcCallStatusIcon"
        ic.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        Dim ct As New DataGridViewTextBoxColumn
        ct.DataPropertyName = "CallTime"
        ct.HeaderText = "Time"
        ct.Name = "gvcCallTime"

        Dim cf As New DataGridViewTextBoxColumn
        cf.DataPropertyName = "CallFrom"
        cf.HeaderText = "From"
        cf.Name = "gvcCallFrom"

        Dim ct2 As New DataGridViewTextBoxColumn
        ct2.DataPropertyName = "CallTo"
        ct2.HeaderText = "To"
        ct2.Name = "gvcCallTo"

        Dim cc As New DataGridViewTextBoxColumn
        cc.DataPropertyName = "CallerName"
        cc.HeaderText = "Caller Name"
        cc.Name = "gvCallerName"

        Dim cid As New DataGridViewTextBoxColumn
        cid.DataPropertyName = "CallerID"
        cid.HeaderText = "Caller ID"
        cid.Name = "gvCallerID"

        ' The status ID and status text columns are hidden but still needed: the ID chooses the
        ' icon, and the text feeds the tooltip, the label and the export.
        Dim csi As New DataGridViewTextBoxColumn
        csi.DataPropertyName = "CallStatusID"
        csi.HeaderText = ""
        csi.Visible = False
        csi.Name = "gvcCallStatusID"

        Dim cst As New DataGridViewTextBoxColumn
        cst.DataPropertyName = "CallStatus"
        cst.HeaderText = ""
        cst.Visible = False
        cst.Name = "gvcCallStatusText"

        callLogGridView.Columns.Add(ic)
        callLogGridView.Columns.Add(ct)
        callLogGridView.Columns.Add(cf)
        callLogGridView.Columns.Add(ct2)
        callLogGridView.Columns.Add(cc)
        callLogGridView.Columns.Add(cid)
        callLogGridView.Columns.Add(csi)
        callLogGridView.Columns.Add(cst)
    End Sub

    Private Sub LoadIcons()
        ' Visits every cell, although only column 0 does any work, so the cost grows with rows
        ' times columns.
        For i As Integer = 0 To dgvCallLog.RowCount - 1
            For j As Integer = 0 To dgvCallLog.Columns.Count - 1
                DoDatabind(i, j)
            Next
        Next

    End Sub

    Private Function DoDatabind(ByVal row As Integer, ByVal column As Integer) As Integer
        If column = 0 Then
            Dim iCell As DataGridViewImageCell = DirectCast(dgvCallLog.Rows(row).Cells(column), DataGridViewImageCell)
            ' Only a Long, or a string that parses as a Long, yields an ID; any other value leaves
            ' -1, which matches no case below and leaves the cell's icon as it was. For example,
            ' the string "5" becomes 5 and gets the outgoing icon.
            Dim iCallStatusID As Long = -1
            Dim oCallStatusID As Object = dgvCallLog.Rows(row).Cells("gvcCallStatusID").Value
            If TypeOf oCallStatusID Is Long Then
                iCallStatusID = CLng(oCallStatusID)
            ElseIf TypeOf oCallStatusID Is String Then
                If Not Long.TryParse(CStr(oCallStatusID), iCallStatusID) Then
                    iCallStatusID = -1
                End If
            End If

            Try
                ' The tooltip is set for every row, even when the ID matches no icon.
                iCell.ToolTipText = Convert.ToString(dgvCallLog.Rows(row).Cells("gvcCallStatusText").Value)
                ' IDs 1, 3 and 4 share the incoming icon, 5, 6 and 7 share the outgoing icon, 2
                ' gets missed incoming and 8 gets missed outgoing.
                Select Case iCallStatusID
                    Case 1
                        iCell.Value = _icoCalledIn
                    Case 3
                        iCell.Value = _icoCalledIn
                    Case 4
                        iCell.Value = _icoCalledIn
                    Case 5
                        iCell.Value = _icoCalledOut
                    Case 6
                        iCell.Value = _icoCalledOut
                    Case 7
                        iCell.Value = _icoCalledOut
                    Case 2
                        iCell.Value = _icoMissingIn
                    Case 8
                        iCell.Value = _icoMissingOut
                End Select
            Catch ex As Exception

            End Try

        End If

    End Function

    Private Sub dgvCallLog_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvCallLog.SelectionChanged
        ' This local shadows the grid field. Only a non-empty selection is passed on, so when the
        ' selection becomes empty the label keeps its previous text.
        Dim dgvCallLog As DataGridView = TryCast(sender, DataGridView)
        If dgvCallLog IsNot Nothing Then
            With dgvCallLog
                If .SelectedRows.Count > 0 Then
                    ViewSelectedRow(.SelectedRows)
                End If
            End With
        End If
    End Sub

    Private Sub ViewSelectedRow(ByVal selectedRows As DataGridViewSelectedRowCollection)
        ' One row shows its time and status; more rows show a count, for example "(3 records
        ' selected)" for three rows.
        If selectedRows.Count = 1 Then
            lblSelectedCall.Text = GetCallLogRowForScreen(selectedRows(0))
        Else
            If selectedRows.Count > 1 Then
                lblSelectedCall.Text = "(" & selectedRows.Count.ToString & " records selected)"
            Else
                lblSelectedCall.Text = ""
            End If
        End If
    End Sub

    Private Function GetCallLogRowForScreen(ByVal aRow As DataGridViewRow) As String
        Dim result As String = ""
        ' Produces text such as "[time]: status text" from the row's time cell and its hidden
        ' status text cell.
        result &= "[" & aRow.Cells("gvcCallTime").Value.ToString & "]: "
        result &= aRow.Cells("gvcCallStatusText").Value.ToString
        Return result
    End Function

    Private Function GetCallLogRowForExport(ByVal aRow As DataGridViewRow) As String
        Dim result As String = ""
        ' Six double-quoted fields joined by commas, with the last one combining the ID and the
        ' text, such as "5: status text"; the caller adds the line break.
        result &= """" & aRow.Cells("gvcCallTime").Value.ToString & ""","
        result &= """" & aRow.Cells("gvcCallFrom").Value.ToString & ""","
        result &= """" & aRow.Cells("gvcCallTo").Value.ToString & ""","
        result &= """" & aRow.Cells("gvCallerName").Value.ToString & ""","
        result &= """" & aRow.Cells("gvCallerID").Value.ToString & ""","
        result &= """" & aRow.Cells("gvcCallStatusID").Value.ToString & ": " & aRow.Cells("gvcCallStatusText").Value.ToString & """"
        Return result
    End Function

    Private Sub dgvCallLog_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCallLog.Sorted
        'When sorting - update icons
        LoadIcons()
    End Sub

    Private Sub cbFilterIncomming_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFilterIncomming.CheckedChanged
        If _dataAdapter IsNot Nothing Then
            ' Each toggle updates the adapter's filter and rebinds the whole grid. These
            ' checkboxes are disabled during an export so the rows are not replaced while the
            ' worker reads them.
            _dataAdapter.SelectIncomming = cbFilterIncomming.Checked
            LoadData()
        End If
    End Sub

    Private Sub cbFilterOutgoing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFilterOutgoing.CheckedChanged
        If _dataAdapter IsNot Nothing Then
            _dataAdapter.SelectOutgoing = cbFilterOutgoing.Checked
            LoadData()
        End If
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' A mouse click arrives as MouseEventArgs, so the menu opens at the cursor; keyboard
        ' activation gives plain EventArgs, so the menu opens just below the button.
        Dim m As MouseEventArgs = TryCast(DirectCast(e, Object), MouseEventArgs)
        If m IsNot Nothing Then
            btnExport.ContextMenuStrip.Show(btnExport, New Point(m.X, m.Y))
        Else
            btnExport.ContextMenuStrip.Show(btnExport, New Point(0, btnExport.Height))
        End If
    End Sub

    Private Sub cmiExportAllToClipboardItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiExportAllToClipboardItem.Click
        ' The overwrite question comes first, then the mission and selection are set. A setter
        ' throws while an export runs, and the catch reports that in the label and stops. The
        ' worker starts only if it is idle, with the flag set beforehand so the setters stay
        ' locked until completion.
        If CheckClipBoardEmpty() Then
            Try
                BgwExportMission = RowExportMission.ToClipboard
                BgwExportSelection = RowExportSelection.AllRows
            Catch ex As Exception
                lblSelectedCall.Text = "Unable to request new export while log is exporting."
                Exit Sub
            End Try
            If Not bgwExport.IsBusy Then
                _BackgroundWorkerInProgress = True
                cbFilterIncomming.Enabled = False
                cbFilterOutgoing.Enabled = False
                bgwExport.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub cmiExportSelectedToClipboardItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiExportSelectedToClipboardItem.Click
        ' Same sequence as the export of all rows, but only the grid's selected rows are exported.
        If CheckClipBoardEmpty() Then
            Try
                BgwExportMission = RowExportMission.ToClipboard
                BgwExportSelection = RowExportSelection.SelectedRows
            Catch ex As Exception
                lblSelectedCall.Text = "Unable to request new export while log is exporting."
                Exit Sub
            End Try
            If Not bgwExport.IsBusy Then
                _BackgroundWorkerInProgress = True
                cbFilterIncomming.Enabled = False
                cbFilterOutgoing.Enabled = False
                bgwExport.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the clipboard holds no string data or the user presses OK. Cancel sets the
    ''' label and returns False. Clipboard content in non-string formats is replaced without asking.
    ''' </summary>
    Private Function CheckClipBoardEmpty() As Boolean
        Dim cbData As IDataObject = Clipboard.GetDataObject
        If cbData.GetDataPresent("System.String") Then
            If MessageBox.Show("The clipboard currently holds data, this data will be overwritten, are you sure to copy the log to the clipboard?", My.Application.Info.ProductName, MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then
                lblSelectedCall.Text = "Export cancelled"
                Return False
            End If
        End If
        Return True
    End Function

    Private ReadOnly Property ExportInProgress As Boolean
        Get
            Return _BackgroundWorkerInProgress
        End Get
    End Property

    Private Property BgwExportMission As RowExportMission
        Get
            Return _bgwExportMission
        End Get
        Set(value As RowExportMission)
            ' The throw is how the menu handlers learn that an export is already running, and
            ' reads stay allowed so the worker and progress handler can use the value.
            If Not ExportInProgress Then
                _bgwExportMission = value
            Else
                Throw New Exception("Unable to change while exporting")
            End If
        End Set
    End Property

    Private Property BgwExportSelection As RowExportSelection
        Get
            Return _bgwExportSelection
        End Get
        Set(value As RowExportSelection)
            If Not ExportInProgress Then
                _bgwExportSelection = value
            Else
                Throw New Exception("Unable to change while exporting")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both ReportProgress calls rely on WorkerReportsProgress being set in the designer. A zero
    ''' percent report goes out first so the label changes before any rows are built. With no rows
    ''' to export, progress jumps straight to 100 and _exportResult is left empty.
    ''' </summary>
    Private Sub bgwExport_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwExport.DoWork
        bgwExport.ReportProgress(0)
        _exportResult = String.Empty
        Dim iTotalRecordsToExport As Integer
        Dim iCurrentRecord As Integer = 0
        ' An Undefined selection counts as zero rows, so the export jumps to 100% and leaves the
        ' result empty.
        Select Case BgwExportSelection
            Case RowExportSelection.AllRows
                iTotalRecordsToExport = dgvCallLog.Rows.Count
            Case RowExportSelection.SelectedRows
                iTotalRecordsToExport = dgvCallLog.SelectedRows.Count
            Case Else
                iTotalRecordsToExport = 0
        End Select
        If iTotalRecordsToExport > 0 Then
            Select Case BgwExportMission
                Case RowExportMission.ToClipboard
                    Dim tmp As String = String.Empty
                    If BgwExportSelection = RowExportSelection.AllRows Then
                        ' Each row adds one line and then a progress report; for 3 rows the
                        ' reports are 33, 67 and 100.
                        For Each r As DataGridViewRow In dgvCallLog.Rows
                            iCurrentRecord += 1
                            tmp &= GetCallLogRowForExport(r) & vbNewLine
                            bgwExport.ReportProgress(CalculatePercentageDone(iCurrentRecord, iTotalRecordsToExport))
                        Next
                    Else
                        For Each r As DataGridViewRow In dgvCallLog.SelectedRows
                            iCurrentRecord += 1
                            tmp &= GetCallLogRowForExport(r) & vbNewLine
                            bgwExport.ReportProgress(CalculatePercentageDone(iCurrentRecord, iTotalRecordsToExport))
                        Next
                    End If
                    ' Stored only after the loop ends, so the completion handler never sees
                    ' half-built text.
                    _exportResult = tmp
                Case RowExportMission.ToFile
                    Throw New NotImplementedException("To File routine not available yet")
            End Select
        Else
            bgwExport.ReportProgress(100)
        End If

    End Sub

    Private Function CalculatePercentageDone(ByVal iCurrentRecord As Integer, ByVal iMaxRecords As Integer) As Integer
        If iMaxRecords > 0 Then
            ' CInt rounds half to even: record 1 of 8 gives 12.5, which becomes 12, and 3 of 8
            ' gives 37.5, which becomes 38.
            Return CInt(100.0 * iCurrentRecord / iMaxRecords)
        Else
            Return 100
        End If
    End Function

    Private Sub bgwExport_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwExport.ProgressChanged
        ' The words stay empty for an Undefined value, so the label then reads "Exporting  rows to
        ' . ".
        Dim selection As String = ""
        Dim mission As String = ""
        Select Case BgwExportSelection
            Case RowExportSelection.AllRows
                selection = "all"
            Case RowExportSelection.SelectedRows
                selection = "selected"
        End Select
        Select Case BgwExportMission
            Case RowExportMission.ToClipboard
                mission = "clipboard"
            Case RowExportMission.ToFile
                mission = "file"
        End Select

        ' The label shows two lines, for example "Exporting all rows to clipboard." and "Progress:
        ' 50%".
        lblSelectedCall.Text = "Exporting " & selection & " rows to " & mission & ". " & vbNewLine & "Progress: " & e.ProgressPercentage & "%"
    End Sub

    Private Sub bgwExport_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwExport.RunWorkerCompleted
        ' The flag is cleared and the filters are re-enabled before checking the outcome, so they
        ' unlock whether the export succeeded or failed.
        _BackgroundWorkerInProgress = False
        cbFilterIncomming.Enabled = True
        cbFilterOutgoing.Enabled = True
        If e.Error IsNot Nothing Then
            lblSelectedCall.Text = "Export failed: " & e.Error.Message
        ElseIf Not String.IsNullOrEmpty(_exportResult) Then
            ' Passing True asks the clipboard to keep a copy, so the text stays after the
            ' application exits. An empty result leaves the clipboard untouched.
            Clipboard.Clear()
            Clipboard.SetDataObject(_exportResult, True)
        End If
    End Sub

    Private Enum RowExportMission
        ''' <summary>
        ''' Undefined is the starting value of both export settings until the first export request
        ''' sets them.
        ''' </summary>
        Undefined = -1
        ToClipboard = 0
        ToFile = 1
    End Enum

    Private Enum RowExportSelection
        Undefined = -1
        AllRows = 0
        SelectedRows = 1
    End Enum

End Class
