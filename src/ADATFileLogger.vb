Option Explicit On
Option Strict On
Option Infer On

Imports System.IO
Imports System.Configuration
Imports System.Diagnostics

''' <summary>
''' This class enables to write ADAT-specific LogEntries to a logfile.
''' </summary>
Public Class ADATFileLogger
    Inherits ADATLogger

    ''' <summary>
    ''' Uses the configured folder, creating it if missing, and returns an empty string if it
    ''' cannot be created. With no setting, it uses the folder of the per-user configuration
    ''' file, created if missing (it does not exist before the first settings save, and under Mono
    ''' never at the path the configuration manager reports).
    ''' </summary>
    Private ReadOnly Property LogFileFolder() As String
        Get
            Dim FileLogFolder As String = String.Empty
            If String.IsNullOrEmpty(My.Settings.LogFileLocation) Then
                ' No path is set in the settings, so the folder of the user configuration file is used
                Dim configuration As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)
                Dim realconfig As New IO.FileInfo(configuration.FilePath)
                realconfig.Directory.Create()
                FileLogFolder = realconfig.DirectoryName & "\"
            Else
                If Not Directory.Exists(My.Settings.LogFileLocation) Then
                    Try
                        Directory.CreateDirectory(My.Settings.LogFileLocation)
                    Catch ex As Exception
                        Return ""
                    End Try
                End If
                FileLogFolder = My.Settings.LogFileLocation
            End If
            Return FileLogFolder
        End Get
    End Property

    Public Overloads Overrides Sub WriteEntry(ByVal message As String)
        ' The logger name goes into the message slot and the timestamped text into details.
        Me.WriteEntry(Me.Name, AddTimeStamp(message))
    End Sub

    Public Overloads Overrides Sub WriteEntry(ByVal message As String, ByVal details As String, _
        Optional ByVal eventEntryType As EventLogEntryType = EventLogEntryType.Information, _
        Optional ByVal eventEntryID As Int32 = -1)
        Dim FullFilePath As String = ""
        Dim LogFileFolder As String = Me.LogFileFolder
        ' The name is Name_Year_Month_Day.log with no leading zeros, so month 3, day 5 ends in
        ' "_3_5.log". This gives one file per day.
        FullFilePath = System.IO.Path.Combine(LogFileFolder, String.Format("{0}_{1}_{2}_{3}.log", Me.Name, System.DateTime.Now.Year.ToString, System.DateTime.Now.Month.ToString, System.DateTime.Now.Day.ToString))
        ' Append mode adds to an existing daily file or creates a new one.
        Using sw As New StreamWriter(FullFilePath, True)
            ' A negative ID, such as the default -1, leaves the ID out of the line.
            If eventEntryID >= 0 Then
                sw.WriteLine(Formatted(message:=message, details:=details, eventEntryType:=eventEntryType, eventEntryID:=eventEntryID))
            Else
                sw.WriteLine(Formatted(message:=message, details:=details, eventEntryType:=eventEntryType))
            End If
            sw.Close()
        End Using
    End Sub
End Class
