''' <summary>
''' Keeps call-history entries in a VB Collection in the order they were added. It hands them out by
''' call unique ID, as strings, or as arrays, with an optional filter by call type. Each reader
''' walks the whole collection and skips elements that are not AsteriskHistoryItem objects.
''' setHistoryArray replaces the whole contents in one call.
''' </summary>
Public Class History

    ''' <summary>
    ''' Collection indexes start at 1, and deleteHistoryItem relies on that when it removes an entry
    ''' by position.
    ''' </summary>
    Private HistoryCollection As New Collection

    Public Sub New()
        HistoryCollection.Clear()
    End Sub

    Public Sub addHistoryItem(ByVal HistoryItem As AsteriskHistoryItem)
        HistoryCollection.Add(HistoryItem)
    End Sub

    ''' <summary>
    ''' Returns the first entry whose CallUniqueID matches, or Nothing when none does.
    ''' </summary>
    Public Function getHistoryItem(ByVal FilterOnID As String) As AsteriskHistoryItem
        For Each o As Object In HistoryCollection
            If TypeOf (o) Is AsteriskHistoryItem Then
                Dim histit As AsteriskHistoryItem = DirectCast(o, AsteriskHistoryItem)
                If histit.CallUniqueID = FilterOnID Then
                    Return histit
                End If
            End If
        Next
        Return Nothing
    End Function

    Public Function getStringArray() As String()
        ' The array is sized to Count. i advances for every element, so a slot whose element is
        ' not an AsteriskHistoryItem stays Nothing.
        Dim ReturnValue(HistoryCollection.Count - 1) As String
        Dim i As Integer = 0
        For Each o As Object In HistoryCollection
            If TypeOf (o) Is AsteriskHistoryItem Then
                ReturnValue(i) = DirectCast(o, AsteriskHistoryItem).ToString
            End If
            i = i + 1
        Next
        Return ReturnValue
    End Function

    Public Function getHistoryArray(ByVal FilterOnType As Enums.History.HistoryType) As AsteriskHistoryItem()
        ' The array starts one slot larger than needed and is trimmed below to the number matched:
        ' 3 entries with 2 of the wanted type go from 4 slots to 2.
        Dim ReturnValue(HistoryCollection.Count) As AsteriskHistoryItem
        Dim i As Integer = 0
        For Each o As Object In HistoryCollection
            If TypeOf (o) Is AsteriskHistoryItem Then
                Dim h As AsteriskHistoryItem = DirectCast(o, AsteriskHistoryItem)
                If h.CallType = FilterOnType Then
                    ReturnValue(i) = h
                    i = i + 1
                End If
            End If
        Next
        ReDim Preserve ReturnValue(0 To (i - 1))
        Return ReturnValue
    End Function

    Public Function getHistoryArray() As AsteriskHistoryItem()
        Dim ReturnValue(HistoryCollection.Count) As AsteriskHistoryItem
        Dim i As Integer = 0
        For Each o As Object In HistoryCollection
            If TypeOf (o) Is AsteriskHistoryItem Then
                Dim h As AsteriskHistoryItem = DirectCast(o, AsteriskHistoryItem)
                ReturnValue(i) = h
                i = i + 1
            End If
        Next
        ReDim Preserve ReturnValue(0 To (i - 1))
        Return ReturnValue
    End Function

    Public Sub setHistoryArray(ByVal PreloadedHistory As AsteriskHistoryItem())
        HistoryCollection.Clear()
        For Each h As AsteriskHistoryItem In PreloadedHistory
            addHistoryItem(h)
        Next
    End Sub

    Public Function deleteHistoryItem(ByVal historyItemID As String) As Boolean
        ' Starts at 1 to match the Collection index. Returning right after Remove ends the loop
        ' before it goes on over the changed collection.
        Dim i As Integer = 1
        For Each o As Object In HistoryCollection
            If TypeOf (o) Is AsteriskHistoryItem Then
                Dim histitem As AsteriskHistoryItem = DirectCast(o, AsteriskHistoryItem)
                If histitem.CallUniqueID = historyItemID Then
                    HistoryCollection.Remove(i)
                    Return True
                End If
            End If
            i = i + 1
        Next
        Return False
    End Function


End Class
