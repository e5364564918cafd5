' Helpers for Windows elevation that check whether the current user is in the built-in
' Administrators role, start a program through the shell's "runas" verb and wait for its exit
' code, and put the shield glyph on a button.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Security.Principal
Imports System.Threading

Public Class UACSecurity
    Friend Const BCM_FIRST As Integer = &H1600 'Normal Button
    Friend Const BCM_SETSHIELD As Integer = (BCM_FIRST + &HC) 'Elevated Button

    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> _
      Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
          ByVal msg As UInt32, _
          ByVal wParam As UInt32, _
          ByVal lParam As UInt32) As UInt32
    End Function

    ''' <summary>
    ''' FlatStyle.System lets the native button draw the shield, and BCM_SETSHIELD with a nonzero
    ''' lParam turns it on.
    ''' </summary>
    Friend Shared Sub addShieldToButton(ByVal b As Button)
        b.FlatStyle = FlatStyle.System
        SendMessage(b.Handle, BCM_SETSHIELD, 0, &HFFFFFFFFUI)
    End Sub

    Friend Shared Function isAdmin() As Boolean
        Dim id As WindowsIdentity = WindowsIdentity.GetCurrent
        Dim principal As New WindowsPrincipal(id)

        Return principal.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' Blocks until the started program exits and returns its exit code. If the start throws, as
    ''' when the elevation prompt is declined, it shows a message and returns -1.
    ''' </summary>
    Friend Shared Function runElevated(ByVal exeName As String, ByVal parameters As String) As Integer
        Dim exitcode As Integer = 0
        Dim startInfo As New ProcessStartInfo
        startInfo.UseShellExecute = True
        startInfo.WorkingDirectory = Environment.CurrentDirectory
        startInfo.FileName = exeName
        startInfo.Verb = "runas"
        startInfo.Arguments = parameters
        startInfo.ErrorDialog = True
        Try
            Dim p As Process = Process.Start(startInfo)
            p.WaitForExit()
            exitcode = p.ExitCode
        Catch ex As Exception
            MessageBox.Show("Failed to gain administator privileges")
            exitcode = -1
        End Try
        Return exitcode
    End Function

    Friend Shared Function ElevationRequired() As Boolean
        Dim domain As AppDomain = Thread.GetDomain
        ' This policy makes Thread.CurrentPrincipal a WindowsPrincipal, so the cast below holds.
        domain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal)
        Dim principal As WindowsPrincipal = CType(Thread.CurrentPrincipal, WindowsPrincipal)
        Dim ElevationRequirement As Boolean = False
        ' This gives the opposite of isAdmin's role check.
        If Not principal.IsInRole(WindowsBuiltInRole.Administrator) Then
            ElevationRequirement = True
        Else
            ElevationRequirement = False
        End If
        Return ElevationRequirement
    End Function

End Class
