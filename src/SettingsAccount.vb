' Holds one server account's settings (server, port, extension, credentials, context) with its
' monitored extensions, cleaning rows and attached event definitions, and converts it to and from
' XML text. Serialize and DeSerializeString build their XmlSerializer the same way, adding the
' resource namespace only when it is non-empty, so text written by one reads back through the
' other. isNew is left out of the XML, so a deserialized object keeps the field default True until
' a caller resets it.
Imports ADAT.LORVELORGeneric
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports ADAT.Events
Imports ADAT.LORVELORGeneric.Logging

<Serializable()> _
Public Class SettingsAccount
    Private m_MonitoredAccounts As SettingsMonitoringExtension()
    Private m_CleaningRows As SettingsNumberCleaningRegex()
    Private m_server As String
    ''' <summary>
    ''' These initialisers run for both constructors and for objects built by XmlSerializer, so a
    ''' value stays at its default when the XML lacks that element.
    ''' </summary>
    Private m_port As Integer = 5038
    Private m_id As Integer
    Private m_new As Boolean = True
    Private m_extension As String
    Private m_Description As String
    Private m_Username As String
    Private m_Password As String
    Private m_Context As String = "from-internal"
    Private m_ListenforIncomingEvents As Boolean = True


    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor to create instances while
    ''' deserializing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Unlike the parameterless constructor, which leaves the field default True, isNew defaults to
    ''' False here unless passed.
    ''' </summary>
    Public Sub New(ByVal UniqueID As Integer, Optional ByVal isNew As Boolean = False)
        m_id = UniqueID
        m_new = isNew
    End Sub

    Public Property Server() As String
        Get
            Return m_server
        End Get
        Set(ByVal Value As String)
            m_server = Value
        End Set
    End Property

    Public Property Port() As Integer
        Get
            Return m_port
        End Get
        Set(ByVal Value As Integer)
            m_port = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return m_id
        End Get
        Set(ByVal Value As Integer)
            m_id = Value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property isNew() As Boolean
        Get
            Return m_new
        End Get
        Set(ByVal Value As Boolean)
            m_new = Value
        End Set
    End Property

    Public Property Extension() As String
        Get
            Return m_extension
        End Get
        Set(ByVal Value As String)
            m_extension = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Example: Extension "200", Server "host", Port 5038 gives "200@host:5038"; a Nothing
        ' string joins as empty text.
        Return Extension & "@" & Server & ":" & Port
    End Function

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    Public Property Username() As String
        Get
            Return m_Username
        End Get
        Set(ByVal Value As String)
            m_Username = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal Value As String)
            m_Password = Value
        End Set
    End Property

    Public Property Context() As String
        Get
            Return m_Context
        End Get
        Set(ByVal Value As String)
            m_Context = Value
        End Set
    End Property

    Public Property MonitoringExtensions() As SettingsMonitoringExtension()
        Get
            Return m_MonitoredAccounts
        End Get
        Set(ByVal value As SettingsMonitoringExtension())
            m_MonitoredAccounts = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as the Regex subclass array, so XML elements are written and read as that type.
    ''' </summary>
    Public Property CleaningRows() As SettingsNumberCleaningRegex()
        Get
            Return m_CleaningRows
        End Get
        Set(ByVal Value As SettingsNumberCleaningRegex())
            m_CleaningRows = Value
        End Set
    End Property


    ''' <summary>
    ''' Writes every public read-write property except isNew, Password included, into a string
    ''' through a StringWriter, whose UTF-16 encoding is named in the XML declaration.
    ''' </summary>
    Public Function Serialize() As String
        Dim m_xmlSer As XmlSerializer = Nothing

        If Not String.IsNullOrEmpty(My.Resources.URLDefaultNamespace) Then
            m_xmlSer = New XmlSerializer(GetType(SettingsAccount), My.Resources.URLDefaultNamespace)
        Else
            m_xmlSer = New XmlSerializer(GetType(SettingsAccount))
        End If

        Dim sw As StringWriter = New StringWriter
        m_xmlSer.Serialize(sw, Me)

        Return sw.ToString()
    End Function

    ''' <summary>
    ''' Any failure, whether Nothing input, malformed XML or an unexpected root element or
    ''' namespace, is caught and returned as Nothing, so callers must check the result.
    ''' </summary>
    Public Shared Function DeSerializeString(ByVal sString As String) As SettingsAccount
        Try
            Dim m_xmlSer As XmlSerializer = Nothing

            If Not String.IsNullOrEmpty(My.Resources.URLDefaultNamespace) Then
                m_xmlSer = New XmlSerializer(GetType(SettingsAccount), My.Resources.URLDefaultNamespace)
            Else
                m_xmlSer = New XmlSerializer(GetType(SettingsAccount))
            End If

            Dim settings As New XmlReaderSettings()
            ' The reader keeps whitespace nodes instead of skipping them.
            settings.IgnoreWhitespace = False

            Dim reader As XmlReader = XmlReader.Create(New StringReader(sString), settings)

            Return CType(m_xmlSer.Deserialize(reader), SettingsAccount)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Starts as an empty list rather than Nothing, though the setter can still replace it with
    ''' Nothing.
    ''' </summary>
    Private m_eventcatchlist As New List(Of UserAttachedEventDefinition)


    Public Property EventCatchList() As List(Of UserAttachedEventDefinition)
        Get
            Return m_eventcatchlist
        End Get
        Set(ByVal value As List(Of UserAttachedEventDefinition))
            m_eventcatchlist = value
        End Set
    End Property

End Class
