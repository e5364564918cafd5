''' <summary>
''' Reads, writes and removes three kinds of Windows registry entries for the running program: a
''' callto URL protocol handler under SOFTWARE\Classes in HKCU or HKLM, an Internet Explorer
''' context-menu entry under the current user's MenuExt key, and a value under the Run key. Each
''' feature follows the same pattern of an IsSet or IsSetByMe query, a Remove, and an Install that
''' calls the removal first so an earlier entry is replaced. The IsSetByMe queries return
''' Enums.RegistryState: Unchecked when nothing usable is present, Checked when the stored entry
''' points at this program, and Different when it points elsewhere. All members are shared and keep
''' no fields, so the registry itself is the only state the methods share.
''' </summary>
Public Class RegistryEdit

   ''' <summary>
   ''' Reports only whether a callto key exists under the chosen hive's SOFTWARE\Classes, whatever
   ''' it contains; True for CheckCurrentUser selects HKCU and False selects HKLM.
   ''' </summary>
   Public Shared Function CallTo_IsSet(Optional ByVal CheckCurrentUser As Boolean = True) As Boolean
      Dim CallToKey As Microsoft.Win32.RegistryKey
      If CheckCurrentUser Then
         CallToKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Classes\")
      Else
         CallToKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\")
      End If
      ' The null-conditional operator covers a missing Classes key, so a missing key at either
      ' level yields False instead of an exception.
      If CallToKey?.OpenSubKey("callto") Is Nothing Then
         Return False
      Else
         Return True
      End If
   End Function
   ''' <summary>
   ''' Decides ownership of the callto registration from the default value of its DefaultIcon
   ''' subkey, which CallTo_Install fills with the same path it puts into the open command.
   ''' </summary>
   Public Shared Function CallTo_IsSetByMe(Optional ByVal CheckCurrentUser As Boolean = True) As Enums.RegistryState
      Dim CallToCmdKey As Microsoft.Win32.RegistryKey
      Dim CallToKey As Microsoft.Win32.RegistryKey
      If CheckCurrentUser Then
         CallToKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Classes\")
      Else
         CallToKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\")
      End If
      CallToCmdKey = CallToKey?.OpenSubKey("callto")
      If CallToCmdKey IsNot Nothing Then
         CallToCmdKey = CallToCmdKey.OpenSubKey("DefaultIcon\")
      Else
         Return Enums.RegistryState.Unchecked
      End If
      ' A callto key without a DefaultIcon subkey cannot be attributed to any program, so it
      ' counts as Unchecked rather than Different.
      If CallToCmdKey Is Nothing Then Return Enums.RegistryState.Unchecked
      Dim DefaultIcon As String
      Try
         DefaultIcon = CStr(CallToCmdKey.GetValue("", ""))
      Catch
         DefaultIcon = ""
      End Try
      If DefaultIcon.Equals(String.Empty) Then Return Enums.RegistryState.Unchecked
      ' The test is case-insensitive containment, because the stored value also carries quotes and
      ' an icon index: "C:\App\a.exe",1 contains C:\APP\A.EXE after upper-casing, so it is Checked
      ' when the installed path equals the running assembly's location.
      If DefaultIcon.ToUpper.Contains(System.Reflection.Assembly.GetExecutingAssembly.Location.ToUpper) Then
         Return Enums.RegistryState.Checked
      Else
         Return Enums.RegistryState.Different
      End If
   End Function

   ''' <summary>
   ''' Deletes the whole callto tree in the chosen hive when it exists; returns True as well when
   ''' there was nothing to delete, and False when any exception occurs, such as lacking write
   ''' access to HKLM.
   ''' </summary>
   Public Shared Function CallTo_Remove(Optional ByVal ForCurrentUser As Boolean = True) As Boolean
      Try
         If CallTo_IsSet(ForCurrentUser) Then
            Dim CallToKey As Microsoft.Win32.RegistryKey
            If ForCurrentUser Then
               CallToKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Classes\", True)
            Else
               CallToKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\", True)
            End If
            CallToKey.DeleteSubKeyTree("callto")
         End If
      Catch ex As Exception
         Return False
      End Try
      Return True
   End Function

   ''' <summary>
   ''' Registers path as the callto handler in the chosen hive and returns False after showing any
   ''' error to the user in a message box.
   ''' </summary>
   Public Shared Function CallTo_Install(ByVal path As String, Optional ByVal ForCurrentUser As Boolean = True) As Boolean
      Try
         ' Removing first clears subkeys that another handler may have left, so the tree
         ' afterwards holds only what is written below; the return value is not checked.
         CallTo_Remove(ForCurrentUser)
         Dim CallToKey As Microsoft.Win32.RegistryKey
         Dim CallToDefaultIconKey As Microsoft.Win32.RegistryKey
         Dim CallToShellKey As Microsoft.Win32.RegistryKey
         Dim CalltoShellOpenKey As Microsoft.Win32.RegistryKey
         Dim CallToShellOpenCommandKey As Microsoft.Win32.RegistryKey
         If ForCurrentUser Then
            ' CreateSubKey opens the key for writing and creates it when missing, which OpenSubKey
            ' would not do.
            CallToKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Classes\")
         Else
            CallToKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\")
         End If
         CallToKey = CallToKey.CreateSubKey("callto", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)

         CallToKey.SetValue("", "URL:CallTo Protocol", Microsoft.Win32.RegistryValueKind.String)
         ' The empty value named "URL Protocol" is what makes the Windows shell treat callto as a
         ' URL scheme.
         CallToKey.SetValue("URL Protocol", "", Microsoft.Win32.RegistryValueKind.String)

         CallToDefaultIconKey = CallToKey.CreateSubKey("DefaultIcon")
         ' For path C:\App\a.exe this stores "C:\App\a.exe",1, the quoted file followed by the
         ' index of the icon to use from it.
         CallToDefaultIconKey.SetValue("", """" & path & """,1", Microsoft.Win32.RegistryValueKind.String)
         CallToDefaultIconKey.Close()

         CallToShellKey = CallToKey.CreateSubKey("shell")
         CalltoShellOpenKey = CallToShellKey.CreateSubKey("open")
         CallToShellOpenCommandKey = CalltoShellOpenKey.CreateSubKey("command")
         ' For path C:\App\a.exe this stores "C:\App\a.exe" "%1"; the shell replaces %1 with the
         ' invoked callto URL, and the quotes keep paths and URLs with spaces as single arguments.
         CallToShellOpenCommandKey.SetValue("", """" & path & """ ""%1""", Microsoft.Win32.RegistryValueKind.String)

         CallToShellOpenCommandKey.Close()
         CalltoShellOpenKey.Close()
         CallToShellKey.Close()

         CallToKey.Close()
      Catch ex As Exception
         MsgBox(ex.Message.ToString)
         Return False
      End Try
      Return True
   End Function

   ''' <summary>
   ''' Reads the information about CallTo registration from the registry if
   ''' it exists. If any of the three arguments is not empty, the information
   ''' exists. If no registration exists, the method returns false and
   ''' the information arguments passed are empty strings.
   ''' </summary>
   ''' <param name="CallToIcon">The information read from the registry.
   ''' If nothing exists, an empty string is returned.</param>
   ''' <param name="CallToDescription">The description to show for the callto
   ''' URL protocol. If nothing is stored, an empty string is returned.</param>
   ''' <param name="CallToURL">Stores the URL (path) to the RegKey 
   ''' shell\open\command. If nothing is stored, an empty string is returned.</param>
   ''' <param name="CheckCurrentUser">Determines, if the registry key for
   ''' the current user should be checked or the keys for the local machine
   ''' should be checked.</param>
   ''' <returns>True if the registration exists, otherwise false.</returns>
   Public Shared Function CallTo_SetInfo(ByRef CallToDescription As String,
                                       ByRef CallToURL As String,
                                       ByRef CallToIcon As String,
                                       Optional ByVal CheckCurrentUser As Boolean = True) As Boolean
      Dim CallToDefaultIconKey As Microsoft.Win32.RegistryKey
      Dim CallToShellOpenCommandKey As Microsoft.Win32.RegistryKey
      Dim CallToProtocolKey As Microsoft.Win32.RegistryKey
      Dim CallToKey As Microsoft.Win32.RegistryKey
      If CheckCurrentUser Then
         CallToKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Classes\")
      Else
         CallToKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\")
      End If
      CallToProtocolKey = CallToKey?.OpenSubKey("callto")
      If CallToProtocolKey Is Nothing Then
         CallToDescription = String.Empty
         CallToURL = String.Empty
         CallToIcon = String.Empty
         Return False
      End If

      ' Each output is reset before its read, so a failed read never leaves the caller's earlier
      ' value in the ByRef argument.
      CallToDescription = ""
      Try
         CallToDescription = CStr(CallToProtocolKey.GetValue("", ""))
      Catch
         CallToDescription = ""
      End Try

      CallToURL = ""
      ' The shell, open and command levels are opened one at a time, so a missing level leaves
      ' CallToURL empty instead of throwing.
      CallToShellOpenCommandKey = CallToProtocolKey.OpenSubKey("shell\")
      If CallToShellOpenCommandKey Is Nothing Then
         CallToURL = ""
      Else
         CallToShellOpenCommandKey = CallToShellOpenCommandKey.OpenSubKey("open\")
         If CallToShellOpenCommandKey Is Nothing Then
            CallToURL = ""
         Else
            CallToShellOpenCommandKey = CallToShellOpenCommandKey.OpenSubKey("command\")
            If CallToShellOpenCommandKey Is Nothing Then
               CallToURL = ""
            Else
               Try
                  CallToURL = CStr(CallToShellOpenCommandKey.GetValue("", ""))
               Catch
                  CallToURL = ""
               End Try
            End If
         End If
      End If

      CallToIcon = ""
      CallToDefaultIconKey = CallToProtocolKey.OpenSubKey("DefaultIcon\")
      If CallToDefaultIconKey Is Nothing Then
         CallToIcon = ""
      Else
         Try
            CallToIcon = CStr(CallToDefaultIconKey.GetValue("", ""))
         Catch
            CallToIcon = ""
         End Try
      End If

      If String.IsNullOrEmpty(CallToDescription) AndAlso _
         String.IsNullOrEmpty(CallToURL) AndAlso _
         String.IsNullOrEmpty(CallToIcon) Then
         Return False
      Else
         Return True
      End If
   End Function
   ''' <summary>
   ''' Registers ScriptPath as an Internet Explorer context-menu entry for the current user; every
   ''' failure reaches the caller as IEContextMenuRegistrationException, with security exceptions
   ''' getting their own message.
   ''' </summary>
   Public Shared Sub IEContextMenu_Install(ByVal ScriptPath As String)
      Try
         ' Both Checked and Different mean an entry under this program's resource name already
         ' exists, so it is deleted before writing; Unchecked means there is nothing to remove.
         Select Case IEContextMenu_IsSetByMe(ScriptPath)
            Case Enums.RegistryState.Checked, Enums.RegistryState.Different
               IEContextMenu_Remove()
         End Select
         Dim IEKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Internet Explorer\")
         Dim IEMenuExtKey As Microsoft.Win32.RegistryKey = IEKey.OpenSubKey("MenuExt", True)
         ' MenuExt may be absent on a fresh profile, so it is created and then reopened for
         ' writing.
         If IEMenuExtKey Is Nothing Then
            IEKey.CreateSubKey("MenuExt")
            IEMenuExtKey = IEKey.OpenSubKey("MenuExt", True)
         End If

         If Not IEMenuExtKey Is Nothing Then
            Dim adatContextMenuKey As Microsoft.Win32.RegistryKey = IEMenuExtKey.CreateSubKey(My.Resources.RegIEContextMenuEntryText)
            ' The script is stored as a file URL built by fixFileName, the same form
            ' IEContextMenu_IsSetByMe compares against.
            adatContextMenuKey.SetValue("", fixFileName(ScriptPath), Microsoft.Win32.RegistryValueKind.String)
            adatContextMenuKey.SetValue("Contexts", CInt(17), Microsoft.Win32.RegistryValueKind.DWord)
            adatContextMenuKey.Close()
         Else
            ' Reached only when MenuExt still cannot be opened after creating it; the general
            ' Catch below receives this exception and rewraps it with the general message.
            Throw New ADAT.Exceptions.IEContextMenuRegistrationException(My.Resources.WMRegistryProblemIERegStructure)
         End If
         IEMenuExtKey.Close()
         IEKey.Close()
      Catch ex As System.Security.SecurityException
         Throw New ADAT.Exceptions.IEContextMenuRegistrationException(My.Resources.WMRegistryProblemIERegSecurityException, ex)
      Catch ex As Exception
         Throw New ADAT.Exceptions.IEContextMenuRegistrationException(My.Resources.WMRegistryProblemIERegOtherException, ex)
      End Try
   End Sub
   Private Shared Function fixFileName(ByVal FileName As String) As String
      Dim tmp As String = ""
      tmp = FileName
      tmp = tmp.Replace(" ", "%20")
      tmp = tmp.Replace("\", "/")
      tmp = "file:///" & tmp
      Return tmp
   End Function
   ''' <summary>
   ''' Calls IEContextMenu_IsSetByMe with its default empty path, so any existing entry comes back
   ''' as Checked or Different and is deleted, while Unchecked leaves the registry untouched.
   ''' </summary>
   Public Shared Sub IEContextMenu_Remove()
      Dim RegState As Enums.RegistryState = IEContextMenu_IsSetByMe()
      If RegState = Enums.RegistryState.Checked OrElse RegState = Enums.RegistryState.Different Then
         Using IEMenuExtKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\MenuExt", True)
            IEMenuExtKey.DeleteSubKeyTree(My.Resources.RegIEContextMenuEntryText)
            IEMenuExtKey.Close()
         End Using
      End If
   End Sub
   ''' <summary>
   ''' Follows Internet Explorer\MenuExt and then the resource-named entry under HKCU; a missing
   ''' level or any exception gives Unchecked, otherwise the stored default value is compared with
   ''' fixFileName(ScriptPath), ignoring case.
   ''' </summary>
   Public Shared Function IEContextMenu_IsSetByMe(Optional ByVal ScriptPath As String = "") As Enums.RegistryState
      Dim IEKey As Microsoft.Win32.RegistryKey = Nothing
      Dim IEMenuExtKey As Microsoft.Win32.RegistryKey = Nothing
      Dim AdatContextMenuKey As Microsoft.Win32.RegistryKey = Nothing

      Try
         IEKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\")
         If IEKey Is Nothing Then Return Enums.RegistryState.Unchecked

         IEMenuExtKey = IEKey.OpenSubKey("MenuExt")
         If IEMenuExtKey Is Nothing Then Return Enums.RegistryState.Unchecked

         AdatContextMenuKey = IEMenuExtKey.OpenSubKey(My.Resources.RegIEContextMenuEntryText)
         If AdatContextMenuKey Is Nothing Then Return Enums.RegistryState.Unchecked
         Dim entry As String = CStr(AdatContextMenuKey.GetValue(""))
         If String.Equals(fixFileName(ScriptPath), entry, StringComparison.CurrentCultureIgnoreCase) Then
            Return Enums.RegistryState.Checked
         Else
            Return Enums.RegistryState.Different
         End If
      Catch ex As Exception
         Return Enums.RegistryState.Unchecked
      End Try
   End Function

   ''' <summary>
   ''' Checks the Run value in both hives, reports each result through its ByRef flag and returns
   ''' True when either hive holds it.
   ''' </summary>
   Public Shared Function AutoRun_IsSetRegKeyLocation(ByRef HKLMKey As Boolean, ByRef HKCUKey As Boolean) As Boolean
      HKLMKey = AutoRun_IsSet(Microsoft.Win32.Registry.LocalMachine.ToString)
      HKCUKey = AutoRun_IsSet(Microsoft.Win32.Registry.CurrentUser.ToString)
      Return HKCUKey Or HKLMKey
   End Function

   Public Shared Function AutoRun_IsSet() As Boolean
      Return AutoRun_IsSet(Microsoft.Win32.Registry.CurrentUser.ToString)
   End Function
   ''' <summary>
   ''' Selects the hive by matching the text returned by ToString of Registry.CurrentUser or
   ''' Registry.LocalMachine, so any other string returns False; the presence of the value name
   ''' alone counts, whatever its data.
   ''' </summary>
   Private Shared Function AutoRun_IsSet(ByVal sRegKeyTree As String) As Boolean
      Select Case sRegKeyTree
         Case Microsoft.Win32.Registry.CurrentUser.ToString
            Dim key As Microsoft.Win32.RegistryKey
            Try
               key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")

               ' When the Run key is missing, key is Nothing and the resulting exception is
               ' caught, so the answer is False.
               If Array.IndexOf(key.GetValueNames, My.Resources.RegAutorunValueName) > -1 Then Return True

               Return False
            Catch ex As Exception
               Return False
            End Try

         Case Microsoft.Win32.Registry.LocalMachine.ToString
            Dim key As Microsoft.Win32.RegistryKey
            Try
               key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")

               If Array.IndexOf(key.GetValueNames, My.Resources.RegAutorunValueName) > -1 Then Return True

               Return False
            Catch ex As Exception
               Return False
            End Try
         Case Else
            Return False
      End Select
   End Function

   ''' <summary>
   ''' Looks only in the HKCU Run key; the value's data is searched for the executing assembly's
   ''' location with a case-sensitive comparison, so a path differing only in letter case counts as
   ''' Different.
   ''' </summary>
   Public Shared Function AutoRun_IsSetByMe() As Enums.RegistryState
      Try
         Dim key As Microsoft.Win32.RegistryKey
         key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
         If Array.IndexOf(key.GetValueNames, My.Resources.RegAutorunValueName) > -1 Then
            Dim autorun As String
            Try
               autorun = CStr(key.GetValue(My.Resources.RegAutorunValueName, ""))
            Catch
               autorun = ""
            End Try
            If autorun.Equals(String.Empty) Then Return Enums.RegistryState.Unchecked
            If autorun.Contains(System.Reflection.Assembly.GetExecutingAssembly.Location) Then
               Return Enums.RegistryState.Checked
            Else
               Return Enums.RegistryState.Different
            End If
         Else
            Return Enums.RegistryState.Unchecked
         End If
      Catch ex As Exception
         Return Enums.RegistryState.Unchecked
      End Try
   End Function
   ''' <summary>
   ''' Points the HKCU Run value at the running assembly's location so the program starts at logon
   ''' for the current user; errors are logged instead of shown and give False.
   ''' </summary>
   Public Shared Function AutoRun_Install() As Boolean
      Try
         ' Removing the old value first means a value pointing elsewhere is replaced; the result
         ' is not checked, and SetValue would overwrite it anyway.
         AutoRun_Remove_CurrentUser()
         Dim key As Microsoft.Win32.RegistryKey
         key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
         key.SetValue(My.Resources.RegAutorunValueName, System.Reflection.Assembly.GetExecutingAssembly.Location, Microsoft.Win32.RegistryValueKind.String)
         key.Close()
      Catch ex As Exception
         My.MyLogManagerProperty.LogManager.WriteEntry("Error while trying to install autorun registry key: " & ex.ToString)
         Return False
      End Try
      Return True
   End Function

   ''' <summary>
   ''' Both removals run before Or combines them, so the HKLM attempt happens even when the HKCU one
   ''' fails; each returns True also when it found nothing to delete.
   ''' </summary>
   Public Shared Function AutoRun_Remove_All() As Boolean
      Dim blnResult As Boolean = False
      Try
         Dim HKCUKey As Boolean = AutoRun_Remove_CurrentUser()
         Dim HKLMKey As Boolean = AutoRun_Remove_LocalMachine()
         Return HKCUKey Or HKLMKey
      Catch ex As Exception
         Return False
      End Try
   End Function
   ''' <summary>
   ''' Deletes only when AutoRun_IsSet finds the value, so a missing value returns True without
   ''' writing to the registry.
   ''' </summary>
   Public Shared Function AutoRun_Remove_CurrentUser() As Boolean
      Try
         If AutoRun_IsSet() Then
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            key.DeleteValue(My.Resources.RegAutorunValueName)
            key.Close()
         End If
      Catch ex As Exception
         My.MyLogManagerProperty.LogManager.WriteEntry("Error while trying to remove autorun registry key: " & ex.ToString)
         Return False
      End Try
      Return True
   End Function
   ''' <summary>
   ''' The HKLM variant of the removal; writing under LocalMachine usually needs elevated rights,
   ''' and such a failure is logged and gives False.
   ''' </summary>
   Public Shared Function AutoRun_Remove_LocalMachine() As Boolean
      Try
         If AutoRun_IsSet(Microsoft.Win32.Registry.LocalMachine.ToString) Then
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            key.DeleteValue(My.Resources.RegAutorunValueName)
            key.Close()
         End If
      Catch ex As Exception
         My.MyLogManagerProperty.LogManager.WriteEntry("Error while trying to remove autorun registry key: " & ex.ToString)
         Return False
      End Try
      Return True
   End Function
End Class
