' Supplies the shared pieces for loggers: the product name as source, a timestamp prefix and two
' single-line layouts for message, details, level and optional ID. Subclasses such as
' ADATFileLogger override WriteEntry to send this text to their target.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Diagnostics

Public Class ADATLogger

#Region "Members"

    Public Overridable ReadOnly Property Name As String
        Get
            Return My.Application.Info.ProductName
        End Get
    End Property

#End Region

#Region "Methods"

    Friend Overridable Function AddTimeStamp(ByVal message As String) As String
        ' The result is the current date joined with "-", the time joined with ":", then ": " and
        ' the message.
        Return String.Format("{0} {1}: {2}", TTT.DateTimeHelper.getISOdate(Now, "-"), TTT.DateTimeHelper.getISOTime(Now, ":", False), message)
    End Function

    Friend Overridable Function Formatted(ByVal message As String, ByVal details As String, ByVal eventEntryType As EventLogEntryType) As String
        ' For example, message "App", details "started" and Warning give: [App] started
        ' (errorlevel: "Warning").
        Return String.Format("[{0}] {1} (errorlevel: ""{2}"")", message, details, eventEntryType.ToString)
    End Function

    Friend Overridable Function Formatted(ByVal message As String, ByVal details As String, _
        ByVal eventEntryType As EventLogEntryType, _
        ByVal eventEntryID As Integer) As String
        ' Used when an ID of zero or more is given. ID 7 appends ", ID: 7" inside the parentheses.
        Return String.Format("[{0}] {1} (errorlevel: ""{2}"", ID: {3})", message, details, eventEntryType.ToString, eventEntryID)
    End Function

    Public Overridable Sub WriteEntry(ByVal message As String)
        ' The product name becomes the bracketed message and the timestamped text becomes the
        ' details, using the default Information level and no ID.
        Me.WriteEntry(Me.Name, AddTimeStamp(message))
    End Sub

    Public Overridable Sub WriteEntry(ByVal message As String, ByVal details As String, _
                             Optional ByVal eventEntryType As EventLogEntryType = EventLogEntryType.Information, _
                             Optional ByVal eventEntryID As Int32 = -1)
        If eventEntryID >= 0 Then

        Else

        End If
    End Sub

#End Region

End Class
