' A Windows Forms window that shows a debug log and a call history tree split into Received and
' Dialed. Callers push text or hashtables through LogDebugEvent, and history items through
' LogHistoryEvent, which stores them in History and redraws the tree. Each history node's Tag
' holds the call's unique ID, which the selection, delete and call-back handlers use to find the
' item again. Closing only hides the window, so the same instance, log and history survive. Import
' and Export move the whole history array, and CallInitiatedFromHistory hands a call-back item to
' whoever listens.
Imports Asterisk.NET.Manager.Event
Imports ADAT.genericDatatypes
Imports System.Xml.Serialization
Imports ADAT.Enums

Public Class frmDebugConsole

#Region "Members"

    ''' <summary>
    ''' This is the real store of history. The tree is only a view rebuilt from it.
    ''' </summary>
    Private HistoryManager As History

    ''' <summary>
    ''' These category nodes have no Tag, so selecting one disables the buttons. Their children are
    ''' replaced on every UpdateHistory.
    ''' </summary>
    Private tnCallsReceived As TreeNode
    Private tnCallsDialed As TreeNode

    ''' <summary>
    ''' The form never places the call itself. It only raises this event with the item built by
    ''' getCallBackItem(True).
    ''' </summary>
    Public Event CallInitiatedFromHistory(ByVal CallItem As AsteriskHistoryItem)

#End Region

#Region "Construction"

    Public Sub New()

        ' Denne metode kaldes af Windows Forms-designeren.
        InitializeComponent()
        Me.Icon = My.Resources.icoDefault


        ' History must exist before anything calls LogHistoryEvent or Import, because both redraw
        ' from it.
        HistoryManager = New History()

        InitializeTree()

    End Sub

    Private Sub InitializeTree()


        tnCallsReceived = New TreeNode("Received")
        tnCallsDialed = New TreeNode("Dialed")
        ' The buttons stay disabled until a node with a Tag is selected.
        SetButtonsActive(False)

        tvHistory.Nodes.AddRange(New TreeNode() {tnCallsReceived, tnCallsDialed})


    End Sub
#End Region

#Region "Logging"

    Public Sub LogDebugEvent(ByVal DebugEvent As Hashtable)
        rtbDebugBox.AppendText(getHashTabelString(DebugEvent))
        rtbDebugBox.AppendText(vbNewLine)
    End Sub

    Public Sub LogDebugEvent(ByVal DebugEvent As String)
        rtbDebugBox.AppendText(DebugEvent)
        rtbDebugBox.AppendText(vbNewLine)
    End Sub

    Public Sub LogHistoryEvent(ByVal HistoryEvent As AsteriskHistoryItem)
        HistoryManager.addHistoryItem(HistoryEvent)
        UpdateHistory()
    End Sub

#End Region

#Region "History handling"

    ''' <summary>
    ''' Clears both categories and refills them from History, so deletes and imports show up without
    ''' tracking single nodes.
    ''' </summary>
    Private Sub UpdateHistory()
        tnCallsDialed.Nodes.Clear()
        tnCallsReceived.Nodes.Clear()
        tnCallsDialed.Nodes.AddRange(getStringArrayAsTreeNodes(HistoryManager.getHistoryArray(Enums.History.HistoryType.Dialed)))
        tnCallsReceived.Nodes.AddRange(getStringArrayAsTreeNodes(HistoryManager.getHistoryArray(Enums.History.HistoryType.Received)))
        tvHistory.Refresh()

    End Sub

    ''' <summary>
    ''' Makes one node per item, in array order, with the node's Tag set to the call's unique ID.
    ''' For an empty array the bound is -1, which gives a zero-length array. For three items the
    ''' slots are indices 0 to 2.
    ''' </summary>
    Private Function getStringArrayAsTreeNodes(ByVal history As AsteriskHistoryItem()) As TreeNode()
        Dim index As Integer
        Dim ConvertedTreeNodeArray(history.Length - 1) As TreeNode
        Dim ConvertedTreeNode As TreeNode

        For Each HistoryItem As AsteriskHistoryItem In history
            ConvertedTreeNode = New TreeNode(HistoryItem.ToString)
            ConvertedTreeNode.Tag = HistoryItem.CallUniqueID
            ConvertedTreeNodeArray(index) = ConvertedTreeNode
            index += 1
        Next

        Return ConvertedTreeNodeArray
    End Function

#End Region

#Region "Object dumping"

    ''' <summary>
    ''' Copies the keys into an array and adds one "key = value" line per entry. For example,
    ''' {"Event": "Dial"} gives "Event = Dial" plus a newline. An entry whose key or value cannot be
    ''' converted to String adds "ERROR IN ROW" instead of stopping the dump. An empty table returns
    ''' an empty result.
    ''' </summary>
    Private Function getHashTabelString(ByVal Data As Hashtable) As String
        Dim result As String = ""
        Dim keys As ICollection = Data.Keys

        Dim KeyArray(keys.Count - 1) As Object
        keys.CopyTo(KeyArray, 0)
        Dim row As Object
        For Each row In KeyArray

            Try
                result = String.Concat(result, CType(row, String), " = ", CType(Data(row), String), ControlChars.NewLine)
            Catch Exception As Exception
                result += "ERROR IN ROW" & ControlChars.NewLine
            End Try

        Next

        Return result
    End Function
#End Region

#Region "Debug window handling"

    Private Sub frmDebugConsole_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling the close keeps the form alive for the next Show, so the log text and history
        ' are not lost.
        e.Cancel = True
        Me.Hide()
    End Sub

#End Region

#Region "Handle history in amount"

    Public Function Export() As AsteriskHistoryItem()

        ' Called without a history type, unlike the calls in UpdateHistory.
        Return HistoryManager.getHistoryArray

    End Function

    Public Sub Import(ByVal oldHistory As AsteriskHistoryItem())

        ' Replaces the stored history, then redraws so the tree matches the imported items.
        HistoryManager.setHistoryArray(oldHistory)

        UpdateHistory()

    End Sub


    Public Function ExportDebug() As String
        Return rtbDebugBox.Text
    End Function

#End Region

#Region "Methods related to interface"
    Private Sub SetButtonsActive(ByVal Active As Boolean)
        btnCallBack.Enabled = Active
        btnDeleteHistoryItem.Enabled = Active
    End Sub

    Public Function getHistoryItemByID(ByVal HistoryID As String) As AsteriskHistoryItem

        Return HistoryManager.getHistoryItem(HistoryID)

    End Function

#End Region

#Region "Handle interface"

    Private Sub tvHistory_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvHistory.AfterSelect
        ' Category nodes have no Tag, so they disable the buttons. When the lookup finds no item,
        ' the info box is cleared.
        SetButtonsActive(Not e.Node.Tag Is Nothing)
        Dim selectedItem As AsteriskHistoryItem = getHistoryItemByID(e.Node.Tag)
        If selectedItem Is Nothing Then
            tbHistoryInfo.Text = ""
        Else
            tbHistoryInfo.Text = selectedItem.ToString
        End If

    End Sub

    Private Sub btnDebugHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDebugHistory.Click

        Dim myXmlStringWriter As New IO.StringWriter
        ' The serializer is built for the array type, so the output is one XML document holding
        ' every item from Export. It is appended to the log, and the Debug tab is brought forward.
        Dim mySerializer As New XmlSerializer(GetType(AsteriskHistoryItem()))
        mySerializer.Serialize(myXmlStringWriter, Export)
        rtbDebugBox.AppendText(myXmlStringWriter.ToString & vbNewLine & vbNewLine)
        tcTabs.SelectTab(tpDebug)

    End Sub

    Private Sub btnDeleteHistoryItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteHistoryItem.Click
        If Not tvHistory.SelectedNode.Tag Is Nothing Then

            Dim HistoryID As String = tvHistory.SelectedNode.Tag
            ' A node whose Tag is an empty string is refused with a message instead of being
            ' passed to History.
            If HistoryID Is Nothing OrElse HistoryID.Equals(String.Empty) Then
                MsgBox("This item cannot be deleted", MsgBoxStyle.Exclamation, "Unable to delete")
            Else
                ' Deletes, rebuilds the tree, and clears the info box, since the item it showed no
                ' longer exists.
                HistoryManager.deleteHistoryItem(HistoryID)
                UpdateHistory()
                tbHistoryInfo.Text = ""
            End If

        End If
    End Sub

    Private Sub btnCallBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallBack.Click

        If Not tvHistory.SelectedNode.Tag Is Nothing Then
            ' The call-back item is derived from the stored history item rather than taken from
            ' the tree node itself.
            Dim selectedItem As AsteriskHistoryItem = getHistoryItemByID(tvHistory.SelectedNode.Tag).getCallBackItem(True)
            RaiseEvent CallInitiatedFromHistory(selectedItem)

        End If

    End Sub

#End Region

End Class
