Namespace Exceptions

    ''' <summary>
    ''' The message, path and cause live in this class's own properties. The base Exception gets
    ''' none of them, so Message is the default text and InnerException is Nothing.
    ''' </summary>
    Public Class ScriptNotGeneratedException

        Inherits Exception

#Region "Private Members"

        'Explaines the reason why the export failed.
        Private _ErrorMessage As String

        'Holds the location the file was being exported to
        Private _ExportLocation As String

        'Holds the occured exception
        Private _ErrorException As Exception

#End Region

#Region "Properties"

        'Explaines the reason why the export failed.
        Public Property ErrorMessage() As String
            Get
                Return _ErrorMessage
            End Get
            Set(ByVal value As String)
                _ErrorMessage = value
            End Set
        End Property

        'Holds the location the file was being exported to
        Public Property ExportLocation() As String
            Get
                Return _ExportLocation
            End Get
            Set(ByVal value As String)
                _ExportLocation = value
            End Set
        End Property

        'Holds the occured exception, this should not be Nothing
        Public Property ErrorException() As Exception
            Get
                Return _ErrorException
            End Get
            Set(ByVal value As Exception)
                _ErrorException = value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' This form leaves ErrorException as Nothing. The location is stored as passed, without
        ''' any check.
        ''' </summary>
        Public Sub New(ByVal Problem As String, ByVal LocationFailedToExportTo As String)
            Me.ErrorMessage = Problem
            Me.ExportLocation = LocationFailedToExportTo
        End Sub

        Public Sub New(ByVal Problem As String, ByVal LocationFailedToExportTo As String, ByVal InnerException As Exception)
            Me.ErrorMessage = Problem
            Me.ExportLocation = LocationFailedToExportTo
            Me.ErrorException = InnerException
        End Sub

#End Region

    End Class

End Namespace
