''' <summary>
''' Provides a channel to write audit information about ADAT. This logger is foreseen to write to the Windows Eventlog logs.
''' </summary>
Public Class ADATEventLogger
    Inherits ADATLogger

    Public Sub New()

    End Sub

    Public Overrides Sub WriteEntry(ByVal message As String)
        Diagnostics.EventLog.WriteEntry(Name, AddTimeStamp(message))
    End Sub

    Public Overrides Sub WriteEntry(ByVal message As String, ByVal details As String, Optional ByVal eventEntryType As Diagnostics.EventLogEntryType = Diagnostics.EventLogEntryType.Information, Optional ByVal eventEntryID As Integer = -1)

        'Permission to do anything that we need to do
        Dim oPermission As New System.Diagnostics.EventLogPermission(System.Diagnostics.EventLogPermissionAccess.Administer, ".")
        ' PermitOnly limits what the event log calls below may demand to administering the local
        ' event log, for the rest of this method.
        oPermission.PermitOnly()
        ' Details, when present, follow the message on a new line under one timestamp.
        If (String.IsNullOrEmpty(details)) Then
            ' A negative ID, the default -1, selects the overload without an ID.
            If eventEntryID >= 0 Then
                Diagnostics.EventLog.WriteEntry(Name, AddTimeStamp(message), eventEntryType, eventEntryID)
            Else
                Diagnostics.EventLog.WriteEntry(Name, AddTimeStamp(message), eventEntryType)
            End If
            Exit Sub
        End If


        If eventEntryID >= 0 Then
            Diagnostics.EventLog.WriteEntry(Name, AddTimeStamp(message & ControlChars.CrLf & details), eventEntryType, eventEntryID)
        Else
            Diagnostics.EventLog.WriteEntry(Name, AddTimeStamp(message & ControlChars.CrLf & details), eventEntryType)
        End If

    End Sub
End Class
