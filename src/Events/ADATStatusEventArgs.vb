Namespace Events
    ''' <summary>
    ''' The application's connection status to the server. This is the same enum that
    ''' FlashPanelContact.setState maps to icons.
    ''' </summary>
    Public Class ADATStatusEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The connection status to the asterisk server
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ConnectionStatus() As Enums.ApplicationStatus
            Get
                Return status
            End Get
            Set(ByVal value As Enums.ApplicationStatus)
                status = value
            End Set
        End Property

        Private status As Enums.ApplicationStatus

        ''' <summary>
        ''' Initiates a new instance of a the ADATStatusEventArgs class
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()

        End Sub

        ''' <summary>
        ''' Initiates a new instance of a the ADATStatusEventArgs class with the specified parameters.
        ''' </summary>
        ''' <remarks></remarks>
        Sub New(ByVal status As Enums.ApplicationStatus)
            Me.ConnectionStatus = status
        End Sub

    End Class
End Namespace
