''' <summary>
''' Builds a call-log query from the SQL_SELECT_GetCallLog resource, optionally narrowed by call
''' direction through SelectIncomming and SelectOutgoing, runs it on the DataLayer connection and
''' returns the first result table wrapped in a BindingSource. GetData calls BuildQuery, which calls
''' BuildQueryWhere only when a filter was added. DataLayer must be assigned, through the second
''' constructor or the property, before GetData runs a query, because the parameterless constructor
''' leaves it Nothing.
''' </summary>
Public Class DataLogClass
    Private _dataLayer As cDatabase = Nothing

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(aDataConnection As cDatabase)
        Me.DataLayer = aDataConnection
    End Sub

    Public Property DataLayer() As cDatabase
        Get
            Return _dataLayer
        End Get
        Set(value As cDatabase)
            _dataLayer = value
        End Set
    End Property

    ''' <summary>
    ''' Both direction flags start False, so a new instance returns no rows until at least one of
    ''' them is set.
    ''' </summary>
    Private _SelectIncomming As Boolean = False
    Public Property SelectIncomming() As Boolean
        Get
            Return _SelectIncomming
        End Get
        Set(value As Boolean)
            _SelectIncomming = value
        End Set
    End Property

    Private _SelectOutgoing As Boolean = False
    Public Property SelectOutgoing() As Boolean
        Get
            Return _SelectOutgoing
        End Get
        Set(value As Boolean)
            _SelectOutgoing = value
        End Set
    End Property

    ''' <summary>
    ''' Both flags set leaves the template without a WHERE clause; only incoming adds direction 1,
    ''' only outgoing adds 0, and neither returns an empty string.
    ''' </summary>
    Private Function BuildQuery() As String
        Dim strReturn As String = My.Resources.SQL_SELECT_GetCallLog
        Dim intFilters As Integer = 0
        Dim strFilters(2) As String

        'if I want all records there is no point in filtering
        If Not (Me.SelectIncomming And Me.SelectOutgoing) Then
            If Me.SelectIncomming Then
                strFilters(intFilters) = My.Resources.SQL_FILTER_GetCallLog_DirectionFilter.Replace("%%CallDirection%%", "1")
                intFilters += 1
            ElseIf Me.SelectOutgoing Then
                strFilters(intFilters) = My.Resources.SQL_FILTER_GetCallLog_DirectionFilter.Replace("%%CallDirection%%", "0")
                intFilters += 1
            Else
                'dont' return any results
                'Many implementations of a bindingsource make the assumption that if the source is Nothing there are no rows present.
                Return ""
            End If

        End If

        If intFilters > 0 Then
            ' Shrinks the three-slot array to the used count so Join adds no empty AND terms; with
            ' one filter it becomes a single element.
            ReDim Preserve strFilters(intFilters - 1)
            strReturn = strReturn.Replace("/*WHERE STATEMENT*/", BuildQueryWhere(strFilters))
        End If

        Return strReturn
    End Function

    Private Function BuildQueryWhere(filterArray() As String) As String
        Dim strReturn As String = ""

        strReturn &= "WHERE" & vbNewLine
        strReturn &= String.Join(vbNewLine & "AND ", filterArray)
        strReturn &= vbNewLine

        Return strReturn
    End Function

    Public Function GetData() As BindingSource
        Dim bnds As BindingSource = New BindingSource
        Dim strQuery As String = BuildQuery()
        Dim dsData As DataSet

        If Not (String.IsNullOrEmpty(strQuery)) Then
            dsData = _dataLayer.ExecuteQuery(strQuery, False)

            ' A missing dataset, no tables or zero rows all leave DataSource unset, so the caller
            ' still gets an empty BindingSource rather than Nothing.
            If Not dsData Is Nothing AndAlso dsData.Tables.Count > 0 AndAlso dsData.Tables(0).Rows.Count > 0 Then
                bnds.DataSource = dsData.Tables(0)
            End If
        End If

        Return bnds
    End Function

End Class
