' Handles the application-level events and routes each one to the main form frmADAT. Startup
' migrates user settings once and then starts that form, and a later launch hands its command line
' to the already running form. A network change triggers either a reconnect or a connection-lost
' notice. An unhandled exception is logged, a restore is attempted, and the application exits only
' when restoring fails.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
            If e.IsNetworkAvailable Then
                My.Forms.frmADAT.ReconnectADAT()
            Else
                My.Forms.frmADAT.ConnectionLostADAT()
            End If
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim bCanStart As Boolean = False
            Try
                'Take over the settings of a previous version once
                If Not My.Settings.HasBeenUpgraded Then
                    ' Upgrade copies user settings from an earlier installed version.
                    ' HasBeenUpgraded stops this from repeating on every start, and it is set only
                    ' after Upgrade has succeeded.
                    My.Settings.Upgrade()
                    My.Settings.HasBeenUpgraded = True
                End If
                My.Forms.frmADAT.allowStart = True
                bCanStart = True
            Catch ex As Exception
                ' Any failure while reading settings is treated as a broken config file: its path
                ' is shown and the process is killed at once, so bCanStart stays False and
                ' StartupADAT never runs.
                Dim sConfigFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
                MessageBox.Show("Unable to read config file, or config file might have been deleted. Searched at location: " & sConfigFile, My.Application.Info.ProductName & " - An error has occured")
                Process.GetCurrentProcess().Kill()
            End Try
            If bCanStart Then
                ' True marks the first instance, while StartupNextInstance passes False for later
                ' launches.
                My.Forms.frmADAT.StartupADAT(e.CommandLine, True)
                My.Forms.frmADAT.BringToFrontOnStart(True)
            End If
        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            My.Forms.frmADAT.StartupADAT(e.CommandLine, False)
            ' The form's answer decides whether the running window is brought to the foreground
            ' for the new launch.
            e.BringToForeground = My.Forms.frmADAT.BringToFrontOnStart(False)
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Try
                Dim bLoggingAvailable As Boolean = True
                Dim bRestored As Boolean = False
                Try
                    My.LogManager.WriteEntry("Function MyApplication_UnhandledException() fired", e.Exception.ToString(), EventLogEntryType.Error)
                Catch ex As Exception
                    ' Clearing this flag keeps the shutdown path below from writing to a log that
                    ' has already failed once.
                    bLoggingAvailable = False
                    MsgBox("Unhandled problem detected. Caused by errror: " & vbCrLf & e.Exception.ToString() & vbCrLf & "Followed by: " & vbCrLf & ex.ToString(), MsgBoxStyle.Exclamation, My.Application.Info.ProductName & " Problem")
                End Try

                'Try to bring the application back into a working state
                Try
                    ' An exception thrown by doDiagnosticsAndRestore is treated the same as a
                    ' False result.
                    If My.Forms.frmADAT.doDiagnosticsAndRestore() Then
                        bRestored = True
                    Else
                        bRestored = False
                    End If
                Catch ex As Exception
                    bRestored = False
                End Try

                Try
                    If bRestored Then
                        ' Setting ExitApplication to False keeps the application running after a
                        ' successful restore.
                        e.ExitApplication = False
                    Else
                        Try
                            ' A failed RealShutdown is logged when logging still works, and the
                            ' application exits either way.
                            My.Forms.frmADAT.RealShutdown()
                        Catch ex As Exception
                            If bLoggingAvailable Then
                                My.LogManager.WriteEntry("Function MyApplication_UnhandledException() could not gently shutdown the application", e.Exception.ToString() & vbCrLf & "Followed by: " & vbCrLf & ex.ToString(), EventLogEntryType.Error)
                            End If
                        End Try
                        e.ExitApplication = True
                    End If
                Catch ex As Exception
                    e.ExitApplication = True
                End Try
            Catch ex As Exception
                ' This is reached only if something outside the inner handlers throws, and it ends
                ' the application.
                My.LogManager.WriteEntry("Unable to diagnose system exception. Application cannot be reïnitialized", ex.ToString(), EventLogEntryType.Warning)
                e.ExitApplication = True
            End Try
        End Sub

    End Class

End Namespace
