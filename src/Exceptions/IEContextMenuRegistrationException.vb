Namespace Exceptions

    ''' <summary>
    ''' The message and cause are kept in this class's own properties and are not passed to the base
    ''' Exception. Message therefore holds the default text and InnerException is Nothing, so read
    ''' RegistrationFailMessage and CausedByException instead.
    ''' </summary>
    Public Class IEContextMenuRegistrationException

        Inherits Exception

#Region "Private Members"

        'Explaines the reason why the registration failed.
        Private _RegistrationFailMessage As String

        'Holds the occured exception
        Private _CausedByException As Exception

#End Region

#Region "Properties"

        'Explaines the reason why the registration failed.
        Public Property RegistrationFailMessage() As String
            Get
                Return _RegistrationFailMessage
            End Get
            Set(ByVal value As String)
                _RegistrationFailMessage = value
            End Set
        End Property

        'Holds the occured exception, this should not be Nothing
        Public Property CausedByException() As Exception
            Get
                Return _CausedByException
            End Get
            Set(ByVal value As Exception)
                _CausedByException = value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' This form leaves CausedByException as Nothing.
        ''' </summary>
        Public Sub New(ByVal Problem As String)
            Me.RegistrationFailMessage = Problem
        End Sub

        Public Sub New(ByVal Problem As String, ByVal innerException As Exception)
            Me.RegistrationFailMessage = Problem
            Me.CausedByException = innerException
        End Sub

#End Region

    End Class

End Namespace
