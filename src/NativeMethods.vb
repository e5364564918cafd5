' Declares the unmanaged entry points the program calls: user32 functions to find windows, send
' messages and read the cursor position, libX11 functions to move input focus under Mono, kernel32
' INI-file read and write, and the shell32 app-bar message. The private constructor and Shared
' members mean the class is used only through its static methods. The X11 calls go in order:
' XOpenDisplay yields the display pointer that XSetInputFocus takes and XCloseDisplay releases.
Imports System.Runtime.InteropServices

Friend NotInheritable Class NativeMethods

    Private Sub New()
    End Sub

#Region "User32"
    ''' <summary>
    ''' SetLastError lets callers read the failure code through Marshal.GetLastWin32Error;
    ''' FindWindow returns IntPtr.Zero when no window matches.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Friend Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Friend Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="GetCursorPos")> _
    Friend Shared Function GetCursorPos(<[In](), Out()> ByRef pt As WindowsIntegration.POINT_TYPE) As Boolean
    End Function
#End Region

#Region "libX11 (Mono)"
    <DllImport("libX11")> _
    Friend Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' revertTo 2 (RevertToParent); time 0 (CurrentTime).
    ''' </summary>
    <DllImport("libX11")> _
    Friend Shared Function XSetInputFocus(ByVal display As IntPtr, ByVal window As IntPtr, ByVal revertTo As Integer, ByVal time As IntPtr) As Integer
    End Function

    <DllImport("libX11")> _
    Friend Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function
#End Region

#Region "Kernel32"
    <DllImport("Kernel32.dll", EntryPoint:="WritePrivateProfileStringA", CharSet:=CharSet.Ansi)> _
    Friend Shared Function WritePrivateProfileStringA(ByVal section As String, ByVal key As String, ByVal val As String, ByVal fileName As String) As Integer
    End Function

    ''' <summary>
    ''' retVal needs a capacity of at least size characters; the return value is the number of
    ''' characters copied into it.
    ''' </summary>
    <DllImport("Kernel32.dll", EntryPoint:="GetPrivateProfileStringA", SetLastError:=True)> _
    Friend Shared Function GetPrivateProfileStringA(ByVal section As String, _
     ByVal key As String, ByVal def As String, ByVal retVal As System.Text.StringBuilder, _
     ByVal size As Integer, ByVal fileName As String) As Integer
    End Function
#End Region

#Region "shell32.dll"
    <DllImport("Shell32.dll", EntryPoint:="SHAppBarMessage", CallingConvention:=CallingConvention.StdCall)> _
    Friend Shared Function SHAppBarMessage(ByVal swMessage As Integer, ByRef pData As WindowsIntegration.APPBARDATA) As Integer
    End Function
#End Region

End Class
