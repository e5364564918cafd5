' Builds a call-log SQL query from the two direction flags, runs it through DataLayer, and returns
' the first result table wrapped in a BindingSource. getData calls buildQuery, which picks at most
' one direction filter and passes it to buildQueryWhere to replace the base query's WHERE
' placeholder. DataLayer must be set before getData is called with either flag True.
Imports System.Data.SQLite
Imports System.Data
Public Class dataLogClass
    Private _DataLayer As cDatabase = Nothing
    Public Property DataLayer() As cDatabase
        Get
            Return _DataLayer
        End Get
        Set(ByVal value As cDatabase)
            _DataLayer = value
        End Set
    End Property

    Public Property SelectIncomming As Boolean = False
    Public Property SelectOutgoing As Boolean = False

    Public Sub New()
    End Sub

    Public Sub New(ByVal aDataConnection As cDatabase)
        DataLayer = aDataConnection
    End Sub

    Private Function buildQuery() As String
        'SQL_SELECT_GetCallLog  SQL_FILTER_GetCallLog_DirectionFilter
        Dim functionReturnValue As String = My.Resources.SQL_SELECT_GetCallLog
        Dim FilterLines As Integer = 0
        ' Has room for three filters, but only one is ever filled; it is trimmed to FilterLines
        ' before joining.
        Dim FilterArray() As String = New String((3) - 1) {}

        ' With both flags True the base query runs unfiltered. With neither True, the empty string
        ' tells getData to skip the query.
        If SelectIncomming And SelectOutgoing Then
            'No need for a filter -  this is the default view
        ElseIf SelectIncomming Then
            ' Incoming calls match direction value 1 and outgoing calls match 0.
            FilterArray(FilterLines) = My.Resources.SQL_FILTER_GetCallLog_DirectionFilter.Replace("%%CallDirection%%", "1")
            FilterLines += 1
        ElseIf SelectOutgoing Then
            FilterArray(FilterLines) = My.Resources.SQL_FILTER_GetCallLog_DirectionFilter.Replace("%%CallDirection%%", "0")
            FilterLines += 1
        Else
            'Neither Incomming or outgoing is selected - Don't return any calls
            Return ""
        End If


        If FilterLines > 0 Then
            ReDim Preserve FilterArray(FilterLines - 1)
            functionReturnValue = functionReturnValue.Replace("/*WHERE STATEMENT*/", buildQueryWhere(FilterArray))
        End If

        Return functionReturnValue
    End Function
    Private Function buildQueryWhere(ByVal FilterArray() As String) As String
        Dim functionReturnValue As String = ""

        functionReturnValue &= "WHERE" & vbNewLine
        ' With one filter the result is "WHERE", the filter, then a line break; each further
        ' filter would be prefixed with "AND ".
        functionReturnValue &= String.Join(vbNewLine & "AND ", FilterArray)
        functionReturnValue &= vbNewLine

        Return functionReturnValue
    End Function

    Public Function getData() As BindingSource
        Dim localData As New BindingSource

        Dim queryString As String = buildQuery()
        If Not String.IsNullOrEmpty(queryString) Then


            Dim callData As DataSet = _DataLayer.executeQuery(queryString, False)

            ' If there is no result or no rows, the BindingSource keeps no DataSource, so bound
            ' controls show nothing.
            If callData IsNot Nothing AndAlso callData.Tables.Count > 0 AndAlso callData.Tables(0).Rows.Count > 0 Then
                localData.DataSource = callData.Tables(0)
            End If
        End If

        Return localData
    End Function

End Class
