''' <summary>
''' Provides a channel to write debug usefull information about ADAT. This logger is foreseen to write to the ADAT debug screen.
''' </summary>
Public Class ADATDebugLogger
    Inherits ADATLogger

    Private ReadOnly _mAdatDebugFormReference As frmDebugConsole

    ''' <summary>
    ''' With no form given, every entry is dropped.
    ''' </summary>
    Public Sub New(ByRef debugForm As frmDebugConsole)
        'Assign the form refernce
        If debugForm IsNot Nothing Then _mAdatDebugFormReference = debugForm
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Onscreen Debug" 'Name of the technology that this channel will write to
        End Get
    End Property

    Public Overrides Sub WriteEntry(ByVal message As String)
        ' The channel name is passed as the message and the time-stamped text as the details.
        WriteEntry(Name, AddTimeStamp(message), Diagnostics.EventLogEntryType.Information)
    End Sub

    Public Overrides Sub WriteEntry(ByVal message As String, ByVal details As String, Optional ByVal eventEntryType As Diagnostics.EventLogEntryType = Diagnostics.EventLogEntryType.Information, Optional ByVal eventEntryID As Integer = -1)
        ' An ID is only formatted in when it is 0 or above; the default -1 means none.
        If eventEntryID >= 0 Then
            LogToDebugWindow(Formatted(message, details, eventEntryType, eventEntryID))
        Else
            LogToDebugWindow(Formatted(message, details, eventEntryType))
        End If
    End Sub

    Private Sub LogToDebugWindow(ByVal message As String)

        If (_mAdatDebugFormReference IsNot Nothing) Then
            'Send the message to the ADAT debug screen
            _mAdatDebugFormReference.LogDebugEvent(message)
        End If

    End Sub

End Class
