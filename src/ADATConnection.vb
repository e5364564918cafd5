''' <summary>
''' Information about a PBX, Asterisk server.
''' </summary>
''' <remarks>Location may also be called a 'Server'.</remarks>
Public Class ADATConnection
    ''' <summary>
    ''' The Servername / IP adress we are connected to
    ''' </summary>
    Private mServer As String

    ''' <summary>
    ''' The port number on the server we are connected to
    ''' </summary>
    Private mPort As Integer

    ''' <summary>
    ''' Base constructor
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Exactly one ':' is required, otherwise ArgumentException is thrown. A port part that is not
    ''' a positive integer, as in "pbx:abc" or "pbx:0", throws nothing and leaves Server Nothing and
    ''' Port 0.
    ''' </summary>
    Sub New(ByVal ConnectionString As String)
        'Cut on the : from the connection string

        If ConnectionString.Contains(":") AndAlso _
            ConnectionString.IndexOf(":"c) = ConnectionString.LastIndexOf(":"c) Then

            Dim aConnectionString As String() = ConnectionString.Split(":"c)
            If aConnectionString.Length = 2 Then
                Dim iPortNumber As Integer = -1
                If Int32.TryParse(aConnectionString(1), iPortNumber) AndAlso iPortNumber > 0 Then
                    Me.Server = aConnectionString(0)
                    Me.Port = iPortNumber
                End If
            End If

        Else
            Throw New ArgumentException("Invalid format of argument 'ConnectionString'. Expecting: [Servername]:[PortNumber]", "ConnectionString")
        End If
    End Sub

    ''' <summary>
    ''' A port of 0 or below leaves both fields unset.
    ''' </summary>
    Sub New(ByVal ServerAddress As String, ByVal PortNumber As Integer)
        If (PortNumber > 0) Then
            Me.Server = ServerAddress
            Me.Port = PortNumber
        End If
    End Sub

    Property Server() As String
        Get
            Return mServer
        End Get
        Set(ByVal value As String)
            mServer = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts 0, while the constructors only assign ports above 0.
    ''' </summary>
    Property Port() As Integer
        Get
            Return mPort
        End Get
        Set(ByVal value As Integer)
            'Portnumber must be greater of equal to 0
            If (value >= 0) Then
                mPort = value
            Else
                Throw New ArgumentException("Port connot be smaller than 0")
            End If
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mServer & ":" & mPort
    End Function

    ''' <summary>
    ''' Two connections are equal when the server names match ignoring case and the ports are equal,
    ''' so "PBX:5038" equals "pbx:5038".
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        'just provide a smart version of Equals

        If (TypeOf (obj) Is ADATConnection) Then
            Dim otherConnection As ADATConnection = CType(obj, ADATConnection)
            If (String.Equals(otherConnection.Server, Me.Server, StringComparison.CurrentCultureIgnoreCase) AndAlso otherConnection.Port = Me.Port) Then
                Return True
            End If
            Return False
        Else
            Return MyBase.Equals(obj)
        End If
    End Function
End Class
