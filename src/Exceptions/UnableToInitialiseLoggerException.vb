' Exception for a logger that cannot start. Besides the three standard constructors, one builds
' its message from the runtime type name of the given ADATLogger, so that logger must not be
' Nothing.
Imports ADAT.ADATLogger
Namespace Exceptions

    Public Class UnableToInitialiseLoggerException : Inherits Exception

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Public Sub New(ByVal logger As ADATLogger)
            MyBase.New("Unable to initialise logger of type [" & logger.GetType().ToString() & "]")
        End Sub

    End Class

End Namespace
