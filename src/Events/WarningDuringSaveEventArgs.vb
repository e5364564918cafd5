' Event data reporting the outcome of a save: a success flag, a message and an optional caught
' exception. The constructor fills all three through the properties, and ToString renders them as
' one text block with one line per value.
Namespace Events

    Public Class WarningDuringSaveEventArgs : Inherits EventArgs

#Region "Private Members"

        ''' <summary>
        ''' Message that may be shown
        ''' </summary>
        ''' <remarks></remarks>
        Private _warningMessage As String

        ''' <summary>
        ''' Exception that is thrown when saving (if any)
        ''' </summary>
        ''' <remarks></remarks>
        Private _warningException As Exception

        ''' <summary>
        ''' Indicates if the save was successful
        ''' </summary>
        ''' <remarks></remarks>
        Private _saveSuccess As Boolean

#End Region

#Region "Constructors"

        ''' <summary>
        ''' caughtException defaults to Nothing, so a warning with no exception needs only two
        ''' arguments; ToString then leaves out the exception line.
        ''' </summary>
        Sub New(ByVal saveSucceeded As Boolean, ByVal Message As String, Optional ByVal caughtException As Exception = Nothing)
            Me.SuccessfulSave = saveSucceeded
            Me.WarningMessage = Message
            Me.WarningException = caughtException
        End Sub

#End Region

#Region "Properties"

        Public Property SuccessfulSave() As Boolean
            Get
                Return _saveSuccess
            End Get
            Set(ByVal value As Boolean)
                _saveSuccess = value
            End Set
        End Property

        Public Property WarningMessage() As String
            Get
                Return _warningMessage
            End Get
            Set(ByVal value As String)
                _warningMessage = value
            End Set
        End Property

        Public Property WarningException() As Exception
            Get
                Return _warningException
            End Get
            Set(ByVal value As Exception)
                _warningException = value
            End Set
        End Property

#End Region


        Public Overrides Function ToString() As String
            Dim msg As String = ""

            ' Concatenating the Boolean with & yields its text, so a successful save gives
            ' "SuccessfulSave: True".
            msg &= "SuccessfulSave: " & Me.SuccessfulSave & vbCrLf
            ' The quotes keep an empty or Nothing message visible: both render as ''.
            msg &= "WarningMessage: '" & Me.WarningMessage & "'" & vbCrLf
            ' The exception line is added only when one was supplied; Exception.ToString includes
            ' the type, the message and the stack trace.
            If Not Me.WarningException Is Nothing Then
                msg &= "WarningException: " & Me.WarningException.ToString & vbCrLf
            End If

            Return msg
        End Function

    End Class

End Namespace
