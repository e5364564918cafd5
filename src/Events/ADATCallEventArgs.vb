Namespace Events
    ''' <summary>
    ''' The call status at the moment the event was raised. EventManager passes the CallInformation
    ''' itself as sender.
    ''' </summary>
    Public Class ADATCallEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The connection status of the telephone during a call
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ConnectionStatus() As Enums.ADATCallStatus
            Get
                Return status
            End Get
            Set(ByVal value As Enums.ADATCallStatus)
                status = value
            End Set
        End Property

        Private status As Enums.ADATCallStatus

        ''' <summary>
        ''' Initiates a new instance of a the ADATCallEventArgs class
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()

        End Sub

        ''' <summary>
        ''' Initiates a new instance of a the ADATCallEventArgs class with the specified parameters.
        ''' </summary>
        ''' <remarks></remarks>
        Sub New(ByVal status As Enums.ADATCallStatus)
            Me.ConnectionStatus = status
        End Sub
    End Class

End Namespace
