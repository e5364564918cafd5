''' <summary>
''' Manages and interacts with the Cybenia database
''' </summary>
''' <remarks>
''' - Potential fields for wildcard based search 
''' => LOGCALL
'''  - Extension
'''  - Message
'''  - line3
'''  - line4
'''  - IP
'''  - CHANNEL
''' => LOGCDR
'''  - src
'''  - dst 
'''  - channel 
'''  - dstchannel 
''' ISSUES:
''' - %-Wildcard in dialstrings can be an issue (e.g. Eyebeam %40 = "@" char)
''' - a wildcard based search which used a text column of sqlite like ".." column =~ "this%" will not index .. and will end up full table scans.. database is able to 20 millions records but there will be full table scans when querying with a wildcard search.
''' String-Functions: http://www.sqlite.org/lang_corefunc.html
''' </remarks>
Public Class cDatabase
    ''' <summary>
    ''' Command timeout in seconds for every query this instance runs; the constructor sets it to
    ''' 180.
    ''' </summary>
    Private iTimeOut As Integer
    Public sApplicationName As String
    Private m_Datasource As String
    Private sConnectionString As String

    Public Sub New(Context As String)
        iTimeOut = 180
        ' For example "MyApp:Import" when the assembly is MyApp and Context is "Import".
        sApplicationName = My.Application.Info.AssemblyName & ":" & Context
    End Sub

    Public Property timeOut() As Integer
        Get
            Return iTimeOut
        End Get
        Set(ByVal value As Integer)
            iTimeOut = value
        End Set
    End Property

    Public ReadOnly Property getDatabaseSource() As String
        Get
            Return m_Datasource
        End Get
    End Property


    ''' <summary>
    ''' Creates the connection string for the specified SQLite data source.
    ''' </summary>
    Public Sub CreateConnectionString(sDatasource As String)
        ' Only the data source is set, so every other connection option keeps the builder's
        ' default. Each query later opens its own connection from this string.
        Dim ConnectionStringBuilder As New SQLite.SQLiteConnectionStringBuilder
        ConnectionStringBuilder.DataSource = sDatasource
        m_Datasource = sDatasource

        sConnectionString = ConnectionStringBuilder.ConnectionString
    End Sub


    ''' <summary>
    ''' Verifies that a datasource name has been set before running queries against it.
    ''' </summary>
    ''' <returns><c>true</c> if a datasource name is set, <c>false</c> otherwise.</returns>
    Public Function checkCurrentConnectionString(Optional bShowErrorMessage As Boolean = False) As Boolean
        'Check datastorage
        If Microsoft.VisualBasic.Trim(getDatabaseSource) = "" Then
            ' The message is shown only on request; the return value is the same either way. A
            ' datasource of only spaces counts as unset.
            If bShowErrorMessage Then
                MsgBox("No datasource name supplied")
            End If
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Method to execute queries like insert/update on the database.
    ''' If you want to process the result of a select statement, use executeQuery function.
    ''' </summary>
    Public Function executeNonQuery(sQueryString As String, Optional throwException As Boolean = True) As Integer
        Dim oConn As SQLite.SQLiteConnection = Nothing
        Try
            oConn = New SQLite.SQLiteConnection(sConnectionString)
            Dim oCmd As New SQLite.SQLiteCommand(sQueryString)
            oCmd.Connection = oConn
            ' Seconds; applies to the single statement run here.
            oCmd.CommandTimeout = iTimeOut
            oConn.Open()
            Dim iResult As Integer
            Try
                iResult = oCmd.ExecuteNonQuery()
            Catch oSQLiteError As SQLite.SQLiteException
                If throwException Then
                    Throw New Exception(oSQLiteError.Message & vbNewLine & "SQL: " & sQueryString, oSQLiteError)
                Else
                    ' executeScript stops on exactly -2, so keep this marker if the return values
                    ' change.
                    iResult = -2
                End If
            End Try
            oCmd.Connection.Close()
            oCmd = Nothing
            Return iResult
        Catch Ex As Exception
            ' A failure outside statement execution, such as opening the file, is always thrown
            ' whatever throwException says, with the statement appended to the message.
            Throw New Exception(Ex.Message & vbNewLine & "SQL: " & sQueryString, Ex)
        Finally
            If Not IsNothing(oConn) Then
                oConn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Executes a specified query on the database without doing any checks for SQL commands. It is possible to use a non-query command.
    ''' It returns a dataset (list of datatables) containing a single datatable which contains the results of the query.
    ''' If you pass a non-query statement like "insert into ..", then the datareader will be empty.
    ''' </summary>
    ''' <param name="sQueryString">SQL Statement</param>
    ''' <returns>Dataset with results</returns>
    Public Function executeQuery(sQueryString As String, Optional ThrowException As Boolean = False) As DataSet
        Dim oConn As SQLite.SQLiteConnection = Nothing
        If ThrowException Then
            Try
                oConn = New SQLite.SQLiteConnection(sConnectionString)
                Dim oDataAdapter As New SQLite.SQLiteDataAdapter(sQueryString, oConn)
                oDataAdapter.SelectCommand.CommandTimeout = iTimeOut
                Dim oData As New DataSet
                oData = New DataSet
                ' Fill opens the closed connection itself and closes it again, so no explicit Open
                ' is needed.
                oDataAdapter.Fill(oData)
                oConn.Close()
                oConn = Nothing
                oDataAdapter = Nothing
                Return oData
            Catch Ex As Exception
                Throw Ex
            Finally
                If Not IsNothing(oConn) Then
                    oConn.Close()
                End If
            End Try
        Else
            ' These three lines are outside the Try, so a failure here propagates even when
            ' ThrowException is False.
            oConn = New SQLite.SQLiteConnection(sConnectionString)
            Dim oDataAdapter As New SQLite.SQLiteDataAdapter(sQueryString, oConn)
            oDataAdapter.SelectCommand.CommandTimeout = iTimeOut
            Try
                Dim oData As New DataSet
                oDataAdapter.Fill(oData)
                oConn.Close()
                oConn = Nothing
                oDataAdapter = Nothing
                Return oData
            Catch oSQLiteError As SQLite.SQLiteException
            Finally
                If Not IsNothing(oConn) Then
                    oConn.Close()
                End If
            End Try
        End If
        ' Reached only after a swallowed SQLiteException in the non-throwing branch. Callers must
        ' expect Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Only an SQLiteException is caught. It sets both outputs and returns Nothing. On success the
    ''' outputs are left as the caller passed them, and other exceptions propagate.
    ''' </summary>
    Public Function executeQuery(ByVal sQueryString As String, ByRef iErrorCode As Integer, ByRef sErrorString As String) As DataSet
        Dim oConn As SQLite.SQLiteConnection = Nothing
        Try
            oConn = New SQLite.SQLiteConnection(sConnectionString)
            Dim oDataAdapter As New SQLite.SQLiteDataAdapter(sQueryString, oConn)
            oDataAdapter.SelectCommand.CommandTimeout = iTimeOut

            Dim oData As New DataSet
            oData = New DataSet
            oDataAdapter.Fill(oData)
            oConn.Close()
            oConn = Nothing
            oDataAdapter = Nothing
            Return oData
        Catch oSQLiteError As SQLite.SQLiteException
            iErrorCode = oSQLiteError.ErrorCode
            sErrorString = oSQLiteError.Message
            Return Nothing
        Finally
            If Not IsNothing(oConn) Then
                oConn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Executes the SQL , checks if the resultset contains a row
    ''' </summary>
    Public Function getFirstFieldAsBoolean(ByVal sQuery As String, Optional ByVal ShowErrors As Boolean = True, Optional ByVal ResultOnError As Boolean = False) As Boolean
        Dim ds As DataSet = New DataSet
        If ShowErrors Then
            ' An SQLite error is thrown here. The Else branch yields Nothing, which the overload
            ' below turns into ResultOnError.
            ds = executeQuery(sQuery, True)
        Else
            Dim iErrorCode As Integer
            Dim sErrorMessage As String = ""
            ds = executeQuery(sQuery, iErrorCode, sErrorMessage)
        End If
        Return getFirstFieldAsBoolean(ds, ResultOnError)
    End Function

    ''' <summary>
    ''' Returns the first field in the first row of the resultset or ResultOnError if the resultset has no rows
    ''' </summary>
    Public Function getFirstFieldAsBoolean(ByVal dsResultData As DataSet, Optional ResultOnError As Boolean = False) As Boolean
        Try
            ' A missing table or row, a NULL, or an unconvertible value all end in ResultOnError.
            ' A numeric 0 gives False and any other number gives True.
            Return CBool(dsResultData.Tables(0).Rows(0)(0))
        Catch Ex As Exception
            Return ResultOnError
        End Try
    End Function

    ''' <summary>
    ''' Executes the SQL and returns the numeric value of the content of the field in first row if the resultset contains a row, otherwise -1 is returned
    ''' </summary>
    Public Function getFirstFieldAsLong(ByVal sQuery As String, Optional ByVal ShowErrors As Boolean = True) As Long
        Dim oRD As DataSet = New DataSet
        If ShowErrors Then
            oRD = executeQuery(sQuery, True)
        Else
            Dim iErrorCode As Integer
            Dim sErrorMessage As String = ""
            oRD = executeQuery(sQuery, iErrorCode, sErrorMessage)
        End If
        Return getFirstFieldAsLong(oRD)
    End Function

    Public Function getFirstFieldAsLong(ByVal dsResultData As DataSet) As Long
        Try
            ' -1 also comes back for no row, NULL or a non-numeric value, so a stored -1 cannot be
            ' told apart. CLng rounds halves to even: 2.5 gives 2.
            Return CLng(dsResultData.Tables(0).Rows(0)(0))
        Catch Ex As Exception
            Return (-1)
        End Try

    End Function

    ''' <summary>
    ''' Executes the SQL and returns the numeric value of the content of the field in first row if the resultset contains a row, otherwise the fallback value is returned
    ''' </summary>
    Public Function getFirstFieldAsDouble(ByVal sQuery As String, Optional ByVal ShowErrors As Boolean = True, Optional ByVal FallBackValue As Double = -1) As Double
        Dim oRD As DataSet = New DataSet
        If ShowErrors Then
            oRD = executeQuery(sQuery, True)
        Else
            Dim iErrorCode As Integer
            Dim sErrorMessage As String = ""
            oRD = executeQuery(sQuery, iErrorCode, sErrorMessage)
        End If
        Return getFirstFieldAsDouble(oRD, FallBackValue)
    End Function

    Public Function getFirstFieldAsDouble(ByVal dsResultData As DataSet, Optional ByVal FallBackValue As Double = -1) As Double
        Try
            ' As with the Long variant, a stored value equal to FallBackValue cannot be told apart
            ' from a failure.
            Return CDbl(dsResultData.Tables(0).Rows(0)(0))
        Catch Ex As Exception
            Return FallBackValue
        End Try
    End Function

    ''' <summary>
    ''' Executes the SQL and returns the value of the content of the field in first row if the resultset contains a row as string
    ''' </summary>
    Public Function getFirstFieldAsString(ByVal sQuery As String, Optional ByVal StringOnError As String = "") As String
        ' Always uses the non-throwing executeQuery, so SQL errors end in StringOnError.
        Return getFirstFieldAsString(executeQuery(sQuery), StringOnError)
    End Function

    Public Function getFirstFieldAsString(ByVal dsResultData As DataSet, Optional ByVal StringOnError As String = "") As String
        Try
            ' A Guid is converted explicitly because CStr does not accept one. A NULL makes CStr
            ' throw and yields StringOnError.
            If dsResultData.Tables(0).Rows(0)(0).GetType.ToString = "System.Guid" Then
                Return CType(dsResultData.Tables(0).Rows(0)(0), System.Guid).ToString
            Else
                Return CStr(dsResultData.Tables(0).Rows(0)(0))
            End If
        Catch Ex As Exception
            Return StringOnError
        End Try
    End Function

    Public Function getNumberOfRecords(sTableName As String) As Long
        ' sTableName is inserted into the SQL verbatim, so it must be a plain table name.
        Return getFirstFieldAsLong("select count(*) from " & sTableName)
    End Function

    ''' <summary>
    ''' Finds all commands (seperated by "GO\r" line) in the specified file within the current datastore and runs them sequentially by calling the executeNonQuery function.
    ''' </summary>
    ''' <param name="sFile">Full path to file to be executed</param>
    ''' <param name="showErrors">In case of an SQL error, throw an exception.</param>
    ''' <returns><c>true</c> when all commands were execute normally, <c>false</c> when an error occured.</returns>
    ''' <remarks>
    ''' If an error occurs, any further commands are NOT executed and this function terminates.
    ''' </remarks>
    Public Function executeScript(sFile As String, Optional showErrors As Boolean = True) As Boolean
        If Not IO.File.Exists(sFile) Then
            Return False
        End If

        Dim iPos As Integer
        Dim sScript As String = TTT.IO.getStringFromFile(sFile, TTT.IO.Generic.TextEncoding.UTF8)
        Dim sSQL As String = ""

        While sScript <> ""
            ' Looks for the earliest of "GO"+CR, LF+"GO" and CR+"GO", compared in upper case.
            ' "And" binds tighter than "Or", so a later match replaces iPos only if it is earlier
            ' or iPos is still 0. Any line beginning with GO, such as one starting with GOAL, also
            ' counts as a separator.
            iPos = InStr(UCase(sScript), "GO" & vbCr)
            If InStr(UCase(sScript), vbLf & "GO") < iPos And InStr(UCase(sScript), vbLf & "GO") <> 0 Or iPos = 0 Then
                iPos = InStr(UCase(sScript), vbLf & "GO")
            End If
            If InStr(UCase(sScript), vbCr & "GO") < iPos And InStr(UCase(sScript), vbCr & "GO") <> 0 Or iPos = 0 Then
                iPos = InStr(UCase(sScript), vbCr & "GO")
            End If

            ' Example: "CREATE TABLE a(x);" CR LF "GO" CR LF "INSERT ...". The LF before GO is
            ' found at 20. sSQL becomes the first 19 characters, including the trailing CR. The
            ' rest starts at 23, and its leading CR LF is then dropped.
            If iPos > 0 Then
                sSQL = Left(sScript, iPos - 1)
                If Left(sSQL, 2) = vbCrLf Then
                    sSQL = Mid(sSQL, 3)
                End If
                ' Every separator form is exactly three characters, so skipping iPos+3 works for
                ' all of them.
                sScript = Mid(sScript, iPos + 3)
                If Left(sScript, 2) = vbCrLf Then
                    sScript = Mid(sScript, 3)
                End If
            Else
                ' Text after the last separator, or a script without any, runs as one final
                ' statement.
                sSQL = sScript
                sScript = ""
            End If

            ' -2 only comes back when showErrors is False. With showErrors True an SQL error is
            ' thrown out of this loop, so later statements do not run either way.
            If executeNonQuery(sSQL, showErrors) = -2 Then
                Return False
            End If
        End While

        Return True
    End Function


    ''' <summary>
    ''' With FirstField the array has one extra leading entry: 3 rows give 4 items. An empty table
    ''' without FirstField gives a zero-length array. Values are trimmed and NULL becomes "".
    ''' </summary>
    Public Shared Function getStringArrayFromDataTable(ByRef oDataTable As DataTable, ByVal ColumnName As String, Optional FirstField As String = Nothing) As String()

        Dim RecordCount As Integer = oDataTable.Rows.Count()
        Dim arrReturn() As String

        If FirstField Is Nothing Then
            ReDim arrReturn(RecordCount - 1)
            For idx As Integer = 0 To RecordCount - 1
                arrReturn(idx) = dStr(oDataTable.Rows(idx)(ColumnName), "", "", True)
            Next
        Else
            ReDim arrReturn(RecordCount)
            arrReturn(0) = FirstField
            For idx As Integer = 0 To RecordCount - 1
                arrReturn(idx + 1) = dStr(oDataTable.Rows(idx)(ColumnName), "", "", True)
            Next
        End If

        Return arrReturn
    End Function


    ''' <summary>
    ''' Same as above but by column position, defaulting to the first column.
    ''' </summary>
    Public Shared Function getStringArrayFromDataTable(ByRef oDataTable As DataTable, Optional ColumnIndex As Integer = 0, Optional FirstField As String = Nothing) As String()

        Dim RecordCount As Integer = oDataTable.Rows.Count()
        Dim arrReturn() As String

        If FirstField Is Nothing Then
            ReDim arrReturn(RecordCount - 1)
            For idx As Integer = 0 To RecordCount - 1
                arrReturn(idx) = dStr(oDataTable.Rows(idx)(ColumnIndex), "", "", True)
            Next
        Else
            ReDim arrReturn(RecordCount)
            arrReturn(0) = FirstField
            For idx As Integer = 0 To RecordCount - 1
                arrReturn(idx + 1) = dStr(oDataTable.Rows(idx)(ColumnIndex), "", "", True)
            Next
        End If

        Return arrReturn
    End Function


    'BOOL TO FinalBit (Comp. DB)
    Public Shared Function BFB(inBool As Boolean) As Integer
        ' Stores a Boolean as 0 or 1 in an integer column.
        If Not inBool Then
            Return 0
        Else
            Return 1
        End If
    End Function

    'FinalBit TO Bool
    Public Shared Function BFB(inBool As Integer) As Boolean
        ' Any nonzero value reads as True, not only 1.
        If inBool = 0 Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Nothing is not DBNull. GetType then throws, so Nothing yields sErrorValue. doTrim also trims
    ''' the replacement values.
    ''' </summary>
    Public Shared Function dStr(oInobj As Object, Optional sNullReplacement As String = "", Optional sErrorValue As String = "", Optional doTrim As Boolean = False) As String
        Dim ret As String
        Try
            If oInobj Is DBNull.Value Then
                ret = sNullReplacement
            ElseIf oInobj.GetType.ToString = "System.Guid" Then
                ret = CType(oInobj, System.Guid).ToString
            Else
                ret = CStr(oInobj)
            End If
        Catch
            ret = sErrorValue
        End Try
        If doTrim Then ret = Trim(ret)
        Return ret
    End Function
    ''' <summary>
    ''' CInt rounds halves to even (2.5 gives 2, 3.5 gives 4). Overflow or an unconvertible value
    ''' yields sErrorValue.
    ''' </summary>
    Public Shared Function dInt(oInobj As Object, Optional sNullReplacement As Integer = -1, Optional sErrorValue As Integer = -1) As Integer
        Try
            If oInobj Is DBNull.Value Then
                Return sNullReplacement
            End If
            Return CInt(oInobj)
        Catch
            Return sErrorValue
        End Try
    End Function
    Public Shared Function dLng(oInobj As Object, Optional sNullReplacement As Long = -1, Optional sErrorValue As Long = -1) As Long
        Try
            If oInobj Is DBNull.Value Then
                Return sNullReplacement
            End If
            Return CLng(oInobj)
        Catch
            Return sErrorValue
        End Try
    End Function
    Public Shared Function dBool(oInobj As Object, Optional sNullReplacement As Boolean = False, Optional sErrorValue As Boolean = False) As Boolean
        Try
            If oInobj Is DBNull.Value Then
                Return sNullReplacement
            End If
            Return CBool(oInobj)
        Catch
            Return sErrorValue
        End Try
    End Function
    Public Shared Function dDec(oInobj As Object, Optional sNullReplacement As Decimal = -1, Optional sErrorValue As Decimal = -1) As Decimal
        Try
            If oInobj Is DBNull.Value Then
                Return sNullReplacement
            End If
            Return CDec(oInobj)
        Catch
            Return sErrorValue
        End Try
    End Function
    ''' <summary>
    ''' NULL cells become empty strings but keep their separator, for example "a, , b". An empty
    ''' table gives "".
    ''' </summary>
    Public Shared Function dStrJoin(ByRef oDataTable As DataTable, ByVal ColumnName As String, Optional ByVal Separator As String = ", ") As String
        Dim ret As String = ""
        Dim sc As Boolean = True
        Dim row As DataRow
        For Each row In oDataTable.Rows
            If Not sc Then ret = ret & Separator
            ret = ret & Microsoft.VisualBasic.Trim(row(ColumnName).ToString)
            sc = False
        Next
        Return ret
    End Function

    'Functions for Firstfieldof SELECT Querys
    Public Function getFFStr(sQuery As String, Optional ValueOnNoRow As String = "") As String
        ' ValueOnNoRow covers only an empty result. A NULL in the first cell makes the conversion
        ' throw.
        Dim ds As DataSet = executeQuery(sQuery, True)
        If ds.Tables(0).Rows.Count = 0 Then
            'No row is OK
            Return ValueOnNoRow
        End If
        Return CStr(ds.Tables(0).Rows(0)(0))
    End Function
    Public Function getFFInt(sQuery As String, Optional ValueOnNoRow As Integer = -1) As Integer

        Dim ds As DataSet = executeQuery(sQuery)
        ' Unlike its siblings, this also returns ValueOnNoRow when there is no DataSet or result
        ' table.
        If ds Is Nothing OrElse ds.Tables.Count < 1 OrElse ds.Tables(0).Rows.Count = 0 Then
            Return ValueOnNoRow
        End If
        Return CInt(ds.Tables(0).Rows(0)(0))
    End Function
    Public Function getFFLng(sQuery As String, Optional ValueOnNoRow As Long = -1) As Long

        Dim ds As DataSet = executeQuery(sQuery)
        If ds Is Nothing Then Return ValueOnNoRow
        If ds.Tables(0).Rows.Count = 0 Then
            'No row is OK
            Return ValueOnNoRow
        End If
        Return CLng(ds.Tables(0).Rows(0)(0))
    End Function
    Public Function getFFDec(sQuery As String, Optional ValueOnNoRow As Decimal = -1) As Decimal
        Dim ds As DataSet = executeQuery(sQuery, True)
        If ds.Tables(0).Rows.Count = 0 Then
            'No row is OK
            Return ValueOnNoRow
        End If
        Return CDec(ds.Tables(0).Rows(0)(0))
    End Function
    Public Function getFFDbl(sQuery As String, Optional ValueOnNoRow As Double = -1) As Double
        Dim ds As DataSet = executeQuery(sQuery, True)
        If ds.Tables(0).Rows.Count = 0 Then
            'No row is OK
            Return ValueOnNoRow
        End If
        Return CDbl(ds.Tables(0).Rows(0)(0))
    End Function
    Public Function getFFBool(sQuery As String, Optional ValueOnNoRow As Boolean = False) As Boolean
        Dim ds As DataSet = executeQuery(sQuery, True)
        If ds.Tables(0).Rows.Count = 0 Then
            'No row is OK
            Return ValueOnNoRow
        End If
        Return CBool(ds.Tables(0).Rows(0)(0))
    End Function
    Public Function getFirstRow(sQuery As String, Optional ValueOnNoRow As DataRow = Nothing) As DataRow
        Dim ds As DataSet = executeQuery(sQuery, True)
        If ds.Tables(0).Rows.Count = 0 Then
            'No row is OK
            Return ValueOnNoRow
        End If
        ' The returned row still belongs to the DataTable filled by this query.
        Return ds.Tables(0).Rows(0)
    End Function

End Class
