' Holds a single logger and exposes a shared instance that is created on first use and reached
' through My.LogManager. The parameterless constructor tries an ADATEventLogger and tests it with
' a first entry. If that write throws, it falls back to an ADATFileLogger, and if that also fails
' it keeps no logger. The other constructor takes a supplied logger and lets the caller decide
' whether to test it, show a message box or throw. Both WriteEntry overloads forward to the held
' logger and do nothing when there is none, so callers never check availability themselves.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Diagnostics
Imports System.ComponentModel

''' <summary>
''' This class handles logging
''' </summary>
Public Class ADATLogManager

    ''' <summary>
    ''' Assigned only in a constructor. Nothing means logging is unavailable, and every WriteEntry
    ''' call is then skipped.
    ''' </summary>
    Private ReadOnly _logger As ADATLogger

#Region "Constructors"

    Private Shared _mySharedLogManager As ADATLogManager = Nothing

    Public Shared ReadOnly Property [Default]() As ADATLogManager
        Get
            ' Built with the parameterless constructor on first access, so the event-log-then-file
            ' fallback runs once and later callers reuse the same logger.
            If _mySharedLogManager Is Nothing Then
                _mySharedLogManager = New ADATLogManager()
            End If
            Return _mySharedLogManager
        End Get
    End Property

#Region "Default Constructor"
    Public Sub New()
        ' Use ADATEventLogger by default
        _logger = New ADATEventLogger
        Try
            ' The fallback is triggered by this test write throwing, for example when rights to
            ' the event log are missing, not by constructing the logger.
            _logger.WriteEntry("Initializing LogSystem")
        Catch ex As Exception
            ' In case of problems with the EventLog (possibly unsufficient rights)
            ' the ADATFileLogger starts working
            _logger = New ADATFileLogger
            Try
                ' and the system checks if it works now
                _logger.WriteEntry("Initializing LogSystem")
            Catch ex3 As Exception
                ' Only in case of more severe problems a MsgBox is shown
                ' but the software won't be terminated
                MsgBox("LogSystem is not available (Possibly unsufficient rights)" & vbCrLf & "Problem: " & ex3.Message, MsgBoxStyle.Exclamation, "ADAT LogSystem initialisation failed")
                ' Dropping the logger keeps the application running, and WriteEntry then silently
                ' does nothing.
                _logger = Nothing
            End Try
        End Try
    End Sub
#End Region

    Public Sub New(ByVal customLogger As ADATLogger, _
                Optional ByVal showExceptionsToUser As Boolean = False, _
                Optional ByVal throwExceptions As Boolean = True, _
                Optional ByVal doCheckAfterInitialisation As Boolean = True)
        ' A Nothing argument leaves _logger unset, so this instance never logs and no check or
        ' exception happens.
        If customLogger IsNot Nothing Then
            _logger = customLogger
            Try
                ' Without the check, a broken logger only shows up on the first real WriteEntry,
                ' and that exception reaches the caller.
                If doCheckAfterInitialisation Then
                    _logger.WriteEntry("Initializing LogSystem")
                End If
            Catch ex As Exception
                If showExceptionsToUser Then
                    MsgBox("LogSystem is not available", MsgBoxStyle.Exclamation, "LogSystem initialisation failed")
                End If
                ' With the default arguments (no message box, throw), a failed check raises
                ' UnableToInitialiseLoggerException. With throwExceptions False, logging is
                ' disabled instead.
                If throwExceptions Then
                    Throw New Exceptions.UnableToInitialiseLoggerException(customLogger)
                Else
                    _logger = Nothing
                End If
            End Try
        End If
    End Sub


#End Region

#Region "Methods"
    Public Sub WriteEntry(ByVal message As String)
        If _logger IsNot Nothing Then
            _logger.WriteEntry(message)
        End If
    End Sub
    Public Sub WriteEntry(ByVal message As String, ByVal details As String, _
                             Optional ByVal eventEntryType As EventLogEntryType = EventLogEntryType.Information, _
                             Optional ByVal eventEntryID As Int32 = -1)
        If _logger IsNot Nothing Then
            _logger.WriteEntry(message, details, eventEntryType, eventEntryID)
        End If
    End Sub
#End Region

End Class

Namespace My
    Friend Module MyLogManagerProperty

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property LogManager() As ADAT.ADATLogManager
            Get
                ' Every caller of My.LogManager gets the same shared Default instance and
                ' therefore the same underlying logger.
                Return ADAT.ADATLogManager.Default
            End Get
        End Property
    End Module
End Namespace
