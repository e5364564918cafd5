''' <summary>
''' Loads a contact list in the background from two optional sources, Outlook through
''' OutlookIntegration and an XML document fetched from a configured URI, and serves filtered copies
''' of it. LoadContactsData sets the state to Loading and starts a BackgroundWorker whose DoWork
''' runs LoadData. Loader_RunWorkerCompleted then stores the resulting DataView in m_contacts and
''' sets the state. getContacts returns rows only while the state is Loaded, applying a search
''' filter to the shared view and copying the matching rows out. Source failures are collected into
''' one message and raised through LoadError, and in that case the freshly loaded data is thrown
''' away.
''' </summary>
Public Class Contacts

    ''' <summary>
    ''' An empty or Nothing message means no error, as hasError reports.
    ''' </summary>
    Public Class ErrorReturn
        Private m_ErrorMessage As String

        Public Sub New(Optional ErrorMessage As String = "")
            Me.ErrorMessage = ErrorMessage
        End Sub

        Public ReadOnly Property hasError As Boolean
            Get
                Return Not String.IsNullOrEmpty(ErrorMessage)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return ErrorMessage
        End Function

        Public Property ErrorMessage As String
            Get
                Return m_ErrorMessage
            End Get
            Set(value As String)
                m_ErrorMessage = value
            End Set
        End Property
    End Class

    Private Class LoadReturnData
        Public data As DataView
        ''' <summary>
        ''' Starts empty so LoadData can append with &amp;=, and hasError stays False unless a
        ''' source failed.
        ''' </summary>
        Public errorinfo As New ErrorReturn("")
    End Class

    Private m_contacts As DataView
    Private m_state As Enums.ContactDatastoreState = Enums.ContactDatastoreState.Empty
    Private WithEvents loader As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Example: " +49 (30) 123-45" is trimmed, loses spaces, dashes and parentheses, giving
    ''' "+493012345", then "+" becomes "00", giving "00493012345".
    ''' </summary>
    Public Shared Function FixPhoneNumbers(inphone As String) As String
        inphone = Trim(inphone)
        inphone = Replace(inphone, " ", "")
        inphone = Replace(inphone, "-", "")
        inphone = Replace(inphone, "(", "")
        inphone = Replace(inphone, ")", "")
        inphone = Replace(inphone, "+", "00")
        Return inphone
    End Function

    Private Shared Function getBaseDatasetStucture() As DataSet
        Dim ds As New DataSet("Contacts")
        Dim dt As New DataTable("Contact")
        dt.Columns.Add("Name", System.Type.GetType("System.String"))
        dt.Columns.Add("Company", System.Type.GetType("System.String"))
        ' Each contact holds an array of NumberInfo here, not a string.
        dt.Columns.Add("Numbers", GetType(NumberInfo()))
        dt.Columns.Add("Keywords", System.Type.GetType("System.String"))
        ds.Tables.Add(dt)
        Return ds
    End Function

    Private Function LoadData() As LoadReturnData
        Dim retv As New LoadReturnData

        Dim dsMain As DataSet = getBaseDatasetStucture()
        If My.Settings.ContactsImportFromOutlook Then
            ' BeginLoadData suspends notifications, index upkeep and constraints while rows are
            ' added, and EndLoadData restores them, so both must run even when the Outlook read
            ' fails.
            dsMain.Tables("Contact").BeginLoadData()
            Try
                OutlookIntegration.getContacts(dsMain.Tables("Contact"))
            Catch ex As Exception
                retv.errorinfo.ErrorMessage = "Error while loading contacts from Microsoft Outlook. (" & ex.Message & ")"
            End Try
            dsMain.Tables("Contact").EndLoadData()
        End If

        ' URI rows are read into a separate dataset with the same schema, so that only rows with a
        ' non-null Numbers value get merged into dsMain.
        Dim dsTempContainer As DataSet = getBaseDatasetStucture()
        If My.Settings.ContactsImportURIenabled Then
            Dim dtMain As DataTable
            Try
                ReadContactsToDS(My.Settings.ContactsImportURI, dsTempContainer)
                Dim dvtmp As DataView = New DataView(dsTempContainer.Tables("Contact"))
                dvtmp.RowFilter = "Numbers IS NOT NULL"
                dtMain = dvtmp.ToTable()
                dsMain.Tables("Contact").Merge(dtMain)
            Catch ex As Exception
                ' Appending keeps an earlier Outlook message, and the two messages are joined with
                ' no separator.
                retv.errorinfo.ErrorMessage &= "Error while loading contacts from specified URI. (" & ex.Message & ")"
            End Try
        End If
        retv.data = New DataView(dsMain.Tables("Contact"))
        Return retv
    End Function


    Private Sub ReadContactsToDS(ByVal URL As String, ByRef dsContainer As DataSet)
        Dim requester As System.Net.WebRequest = Nothing
        Dim responder As System.Net.WebResponse = Nothing
        Try
            requester = System.Net.WebRequest.Create(URL)
            responder = requester.GetResponse
            dsContainer.Tables("Contact").BeginLoadData()
            Dim xmlSettings As New System.Xml.XmlReaderSettings
            ' DTD processing is prohibited and no resolver is set, so the document's DTD
            ' declarations and external references are not processed.
            xmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            xmlSettings.XmlResolver = Nothing
            Using xmlInput As System.Xml.XmlReader = System.Xml.XmlReader.Create(responder.GetResponseStream, xmlSettings)
                dsContainer.ReadXml(xmlInput)
            End Using
            dsContainer.Tables("Contact").EndLoadData()
        Catch ex As Exception
            ' The URL is added to the message, and LoadData catches this and records it.
            Throw New Exception(String.Format("Unable to load file {0}: {1}", URL, ex.Message), ex)
        Finally
            ' Runs on success and on failure, so the response is always closed.
            If responder IsNot Nothing Then responder.Close()
            responder = Nothing
        End Try
    End Sub

    Public Sub LoadContactsData()
        m_state = Enums.ContactDatastoreState.Loading
        ' A fresh worker is made per call, and the WithEvents field moves the Handles wiring onto
        ' it.
        loader = New System.ComponentModel.BackgroundWorker
        loader.WorkerReportsProgress = False
        loader.WorkerSupportsCancellation = False
        loader.RunWorkerAsync()
    End Sub

    Public Function getContacts(Optional ByVal filter As String = "") As DataTable
        ' Nothing is returned until a load succeeds. After LoadError the earlier contacts are
        ' returned again, if there are any.
        If Status = Enums.ContactDatastoreState.Loaded Then
            If IsNothing(m_contacts) Then
                Return Nothing
            End If
            ' Example: "O'Neil" becomes "O''Neil", giving the condition Name LIKE '%O''Neil%'.
            filter = clearFilterExpression(filter)
            If filter <> "" Then
                ' The filter stays on the shared m_contacts view until the next call, and ToTable
                ' copies only the rows that pass it.
                m_contacts.RowFilter = "Name LIKE '%" & filter & "%' or Keywords LIKE '%" & filter & "%' or Company LIKE '%" & filter & "%'"
            Else
                m_contacts.RowFilter = ""
            End If
            Return m_contacts.ToTable
        Else
            Return Nothing
        End If
    End Function


    'Quotes and double quotes
    Private Shared Function clearFilterExpression(ByVal expression As String) As String
        ' Doubling single quotes keeps the text inside the quoted literal, and % and * are removed
        ' because RowFilter LIKE treats them as wildcards.
        Return Replace(expression, "'", "''").Replace("%", "").Replace("*", "")
    End Function

    Private Sub Loader_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles loader.DoWork
        ' Runs on the worker thread, and the result is read back in Loader_RunWorkerCompleted.
        e.Result = LoadData()
    End Sub

    Public Event LoadError(ByVal Message As String)

    Private Sub Loader_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles loader.RunWorkerCompleted
        ' The state is set first so that on an error return it stays Loaded if earlier contacts
        ' exist and Empty otherwise.
        m_state = If(m_contacts Is Nothing, Enums.ContactDatastoreState.Empty, Enums.ContactDatastoreState.Loaded)
        If Not IsNothing(e.Error) Then
            RaiseEvent LoadError(e.Error.Message)
            Return
        End If
        Dim retv As LoadReturnData = CType(e.Result, LoadReturnData)
        ' An error from either source discards the whole result, including any rows that did load.
        If retv.errorinfo.hasError Then
            RaiseEvent LoadError(retv.errorinfo.ErrorMessage)
            Return
        End If
        If Not e.Cancelled Then
            m_contacts = retv.data
            m_state = Enums.ContactDatastoreState.Loaded
        Else
            m_contacts = Nothing
            m_state = Enums.ContactDatastoreState.Empty
        End If
    End Sub

    Public ReadOnly Property Status As Enums.ContactDatastoreState
        Get
            Return m_state
        End Get
    End Property
End Class
