' Keeps a debug text log and a call history for display in one form. Debug entries are appended to
' a rich text box, with dictionaries flattened into "key = value" lines. History items go into a
' History object, and every add, import or delete rebuilds the Dialed and Received tree branches
' from it. Each child node is tagged with its call's unique ID, which selection, delete and
' callback use to look the item up again. Closing only hides the form, so the log and history
' survive for later display or export.
Imports ADAT_Common
Imports System.IO
Imports System.Xml.Serialization
Public Class FormDebugConsole

#Region "Vars"

    Private ReadOnly _historyManager As History
    ''' <summary>
    ''' Root nodes are created without a Tag; only history child nodes get one, which is how
    ''' selection tells a branch from an item.
    ''' </summary>
    Private _tnCallsReceived, _tnCallsDialed As TreeNode

#End Region

#Region "Init"
    ''' <summary>
    ''' (Constructor) Prepare the form and associated objects
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Icon = My.Resources.icoDefault
        _historyManager = New History()
        InitializeTree()
    End Sub

    Private Sub InitializeTree()
        _tnCallsReceived = New TreeNode("Received")
        _tnCallsDialed = New TreeNode("Dialed")
        ' Nothing is selected yet, so the item buttons start disabled.
        SetButtonsActive(False)
        tvHistory.Nodes.AddRange(New TreeNode() {_tnCallsReceived, _tnCallsDialed})
    End Sub
#End Region

#Region "Event"

    Public Sub LogDebugEvent(debugEvent As Dictionary(Of String, Object))
        rtbDebugBox.AppendText(GetHashTabelString(debugEvent))
        rtbDebugBox.AppendText(vbCrLf)
    End Sub

    Public Sub LogDebugEvent(debugEvent As String)
        rtbDebugBox.AppendText(debugEvent)
        rtbDebugBox.AppendText(vbCrLf)
    End Sub

    Public Sub LogHistoryEvent(historyEvent As AsteriskHistoryItem)
        _historyManager.Add(historyEvent)
        UpdateHistory()
    End Sub

#End Region

#Region "History"

    Private Sub UpdateHistory()
        ' Both branches are cleared and refilled from the History object on every change, so any
        ' selected child node is discarded.
        _tnCallsDialed.Nodes.Clear()
        _tnCallsReceived.Nodes.Clear()

        _tnCallsDialed.Nodes.AddRange(getStringArrayAsTreeNodes(_historyManager.GetArray(HistoryType.Dialed)))
        _tnCallsReceived.Nodes.AddRange(getStringArrayAsTreeNodes(_historyManager.GetArray(HistoryType.Received)))
        tvHistory.Refresh()
    End Sub

    Private Function getStringArrayAsTreeNodes(history As AsteriskHistoryItem()) As TreeNode()
        ' The array is sized to the item count, so an empty history yields a zero-length array and
        ' the branch stays empty.
        Dim result(history.Length - 1) As TreeNode
        Dim i As Integer = 0

        For Each item As AsteriskHistoryItem In history
            Dim node As TreeNode = New TreeNode(item.ToString())
            ' The call ID stored here is read back by AfterSelect, delete and callback to find the
            ' item in the History object.
            node.Tag = item.CallUniqueID
            result(i) = node
            i += 1
        Next
        Return result
    End Function

    Private Sub SetButtonsActive(active As Boolean)
        btnCallBack.Enabled = active
        btnDeleteHistoryItem.Enabled = active
    End Sub

    Private Sub tvHistory_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvHistory.AfterSelect
        ' Selecting a root node leaves the Tag as Nothing, which disables both buttons.
        SetButtonsActive(e.Node.Tag IsNot Nothing)
        Dim historyItem As AsteriskHistoryItem = GetHistoryItemByID(CStr(e.Node.Tag))
        If historyItem IsNot Nothing Then
            tbHistoryInfo.Text = historyItem.ToString()
        Else
            tbHistoryInfo.Text = ""
        End If
    End Sub

#End Region

#Region "Debug"
    Private Function GetHashTabelString(data As Dictionary(Of String, Object)) As String
        Dim resultValue As String = ""
        For Each key As String In data.Keys
            ' A value that CStr cannot convert becomes an "ERROR IN ROW" line, and the rest of the
            ' entry is still logged.
            Try
                resultValue += key & " = " & CStr(data.Item(key)) & vbCrLf
            Catch ex As Exception
                resultValue += "ERROR IN ROW" & vbCrLf
            End Try
        Next
        Return resultValue
    End Function
#End Region

#Region "Buttons"

    Private Sub frmDebugConsole_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding instead keeps this instance and its contents alive so it
        ' can be shown again.
        e.Cancel = True
        Hide()
    End Sub

#End Region

#Region "Export/import"

    Public Function Export() As AsteriskHistoryItem()
        Return _historyManager.GetArray()
    End Function

    ''' <summary>
    ''' SetArray replaces the stored history with the imported array, and the tree is then redrawn
    ''' to match.
    ''' </summary>
    Public Sub Import(oldHistory() As AsteriskHistoryItem)
        _historyManager.SetArray(oldHistory)
        UpdateHistory()
    End Sub

    Public Function ExportDebug() As String
        Return rtbDebugBox.Text
    End Function

    Public Function GetHistoryItemByID(historyID As String) As AsteriskHistoryItem
        Return _historyManager.GetItem(historyID)
    End Function

#End Region

    Private Sub btnDebugHistory_Click(sender As Object, e As EventArgs) Handles btnDebugHistory.Click
        Dim sw As New StringWriter
        ' The whole history is written out as an XML array into the debug box, and the Debug tab
        ' is then brought to the front.
        Dim xs As New XmlSerializer(GetType(AsteriskHistoryItem()))
        xs.Serialize(sw, Export())
        rtbDebugBox.AppendText(sw.ToString() + vbCrLf + vbCrLf)
        tcTabs.SelectTab(tpDebug)
    End Sub

    Private Sub btnDeleteHistoryItem_Click(sender As Object, e As EventArgs) Handles btnDeleteHistoryItem.Click
        If Not tvHistory.SelectedNode.Tag Is Nothing Then
            Dim id As String = CStr(tvHistory.SelectedNode.Tag)
            ' A tagged node whose ID is an empty string gets a warning instead of a removal.
            If Not (id Is Nothing OrElse id.Equals(String.Empty)) Then
                _historyManager.Remove(id)
                UpdateHistory()
                ' The info box is cleared because the item it described has just been removed.
                tbHistoryInfo.Text = ""
            Else
                MsgBox("This item cannot be deleted", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Unable to delete")
            End If
        End If
    End Sub

    Private Sub btnCallBack_Click(sender As Object, e As EventArgs) Handles btnCallBack.Click
        If Not tvHistory.SelectedNode.Tag Is Nothing Then
            ' The stored item is converted with GetCallbackItem, and the result is passed to
            ' subscribers of CallInitiatedFromHistory.
            Dim item As AsteriskHistoryItem = GetHistoryItemByID(CStr(tvHistory.SelectedNode.Tag)).GetCallbackItem(True)
            RaiseEvent CallInitiatedFromHistory(item)
        End If
    End Sub

    Public Event CallInitiatedFromHistory(callItem As AsteriskHistoryItem)

End Class
