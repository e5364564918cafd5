Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports ADAT.Asterisk
Imports ADAT.Interfaces

Namespace Settings
''' <summary>
''' Account settings for one server connection, saved and loaded as XML through Serialize and
''' DeSerializeString. XmlSerializer writes every public read/write property except IsNew, so adding
''' a public property changes the stored format.
''' </summary>
<Serializable()> _
Public Class SettingsAccount

    ''' <summary>
    ''' Nothing until assigned; neither constructor creates this array.
    ''' </summary>
    Private _monitoredAccounts As SettingsMonitoringExtension()

    ''' <summary>
    ''' Regular expressions for cleaning (inbound) numbers
    ''' </summary>
    ''' <remarks></remarks>
    <NonSerialized()> Private _cleaningRows As SettingsNumberCleaningRegex()

    Private _server As String
    ''' <summary>
    ''' Field initializers run in both constructors, including the one XmlSerializer calls, so 5038
    ''' and "from-internal" remain when the XML has no Port or Context.
    ''' </summary>
    Private _port As Integer = 5038
    Private _id As Integer
    ''' <summary>
    ''' IsNew is not stored, so every deserialized account comes back with this default of True.
    ''' </summary>
    Private _new As Boolean = True
    Private _extension As String
    Private _description As String
    Private _username As String
    Private _password As String
    Private _context As String = "from-internal"
    Private m_ListenforIncomingEvents As Boolean = True
    Private _eventcatchlist As List(Of UserAttachedEventDefinition)

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor; without it the XmlSerializer
    ''' constructor fails for this type.
    ''' </summary>
    Public Sub New()

        _eventcatchlist = New List(Of UserAttachedEventDefinition)

    End Sub

    ''' <summary>
    ''' SettingsAccount constructor
    ''' </summary>
    ''' <param name="uniqueID">Required so that the AccountManager can change settings.</param>
    ''' <remarks></remarks>
    Public Sub New(uniqueID As Integer, Optional isNew As Boolean = False)
        ' isNew defaults to False here, the opposite of the field default, so New(id) describes an
        ' already saved account.
        _eventcatchlist = New List(Of UserAttachedEventDefinition)
        _id = uniqueID
        _new = isNew
    End Sub


    ''' <summary>
    ''' Servername or IP of Asterisk server
    ''' </summary>
    Public Property Server As String
        Get
            Return _server
        End Get
        Set(value As String)
            _server = value
        End Set
    End Property

    ''' <summary>
    ''' Port to connect on
    ''' </summary>
    Public Property Port As Integer
        Get
            Return _port
        End Get
        Set(value As Integer)
            _port = value
        End Set
    End Property

    ''' <summary>
    ''' Unique identifier
    ''' </summary>
    Public Property ID As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Is this a new account, or is it saved?
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <XmlIgnore()> _
    Public Property IsNew As Boolean
        Get
            Return _new
        End Get
        Set(value As Boolean)
            _new = value
        End Set
    End Property

    ''' <summary>
    ''' Extension to register with
    ''' </summary>
    Public Property Extension As String
        Get
            Return _extension
        End Get
        Set(value As String)
            _extension = value
        End Set
    End Property

    ''' <summary>
    ''' Description of account
    ''' </summary>
    Public Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
        End Set
    End Property

    ''' <summary>
    ''' Username for authentication with the Asterisk server
    ''' </summary>
    Public Property Username As String
        Get
            Return _username
        End Get
        Set(value As String)
            _username = value
        End Set
    End Property

    ''' <summary>
    ''' Password for authentication with the Asterisk server
    ''' </summary>
    Public Property Password As String
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property

    ''' <summary>
    ''' Context which will post events
    ''' </summary>
    Public Property Context As String
        Get
            Return _context
        End Get
        Set(value As String)
            _context = value
        End Set
    End Property

    ''' <summary>
    ''' Monitored extensions for this account.
    ''' </summary>
    Public Property MonitoringExtensions As SettingsMonitoringExtension()
        Get
            Return _monitoredAccounts
        End Get
        Set(value As SettingsMonitoringExtension())
            _monitoredAccounts = value
        End Set
    End Property

#Region "Number clean regular expressions * required functions"

    ''' <summary>
    ''' XmlSerializer writes and reads this public property. NonSerialized on the backing field
    ''' applies only to runtime serialization, not to XML.
    ''' </summary>
    Public Property CleaningRows As SettingsNumberCleaningRegex()
        Get
            Return _cleaningRows
        End Get
        Set(value As SettingsNumberCleaningRegex())
            _cleaningRows = value
        End Set
    End Property

#End Region


#Region "Serialization functions"

    ''' <summary>
    ''' String serialization of the class instance.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Serialize() As String
        Dim ser As XmlSerializer
        ' DeSerializeString must pick the namespace by the same rule. XML written with one default
        ' namespace does not read back with the other, and that failure shows up there as Nothing.
        If Not String.IsNullOrEmpty(My.Resources.URLDefaultNamespace) Then
            ser = New XmlSerializer(GetType(SettingsAccount), My.Resources.URLDefaultNamespace)
        Else
            ser = New XmlSerializer(GetType(SettingsAccount))
        End If
        Dim swr As New StringWriter()
        ser.Serialize(swr, Me)
        Return swr.ToString()
    End Function
    ''' <summary>
    ''' Deserialization, i.e. generating the instance from a serialized xml file/string.
    ''' </summary>
    ''' <param name="sString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeSerializeString(ByVal sString As String) As SettingsAccount
        ' Any failure returns Nothing, so callers must test the result. This includes Nothing or
        ' empty input and malformed or foreign XML.
        Try
            Dim ser As XmlSerializer
            If Not String.IsNullOrEmpty(My.Resources.URLDefaultNamespace) Then
                ser = New XmlSerializer(GetType(SettingsAccount), My.Resources.URLDefaultNamespace)
            Else
                ser = New XmlSerializer(GetType(SettingsAccount))
            End If
            Dim ReaderSettings As New XmlReaderSettings()
            ' False is also the XmlReaderSettings default.
            ReaderSettings.IgnoreWhitespace = False
            Dim Reader As XmlReader = XmlReader.Create(New StringReader(sString), ReaderSettings)
            Dim ret As SettingsAccount = CType(ser.Deserialize(Reader), SettingsAccount)
            Return ret
        Catch ex As Exception
            ' failed to deserialize                
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Monitoring Extensions set for this account
    ''' ListenforIncomingEvents is user specified to determine if he wants to catch in/out call events.
    ''' </summary>
    Public Property EventCatchList() As List(Of UserAttachedEventDefinition)
        Get
            Return _eventcatchlist
        End Get
        Set(value As List(Of UserAttachedEventDefinition))
            _eventcatchlist = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Missing parts concatenate as empty text. For example, Extension "201", Server "pbx" and
        ' Port 5038 give "201@pbx:5038".
        Return Extension + "@" + Server + ":" + CStr(Port)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' The types must match exactly, so an instance of a derived class never equals a
        ' SettingsAccount.
        If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then
            Return False
        End If
        Dim account As SettingsAccount = CType(obj, SettingsAccount)

        ' Only these eight values are compared; IsNew, MonitoringExtensions, CleaningRows and
        ' EventCatchList take no part. VB string "=" treats Nothing and "" as equal, and And
        ' evaluates every comparison.
        Return _
            account.Server = Server And account.Port = Port And account.ID = ID And account.Extension = Extension And
            account.Description = Description And account.Username = Username And account.Password = Password And
            account.Context = Context
    End Function

End Class
End Namespace
