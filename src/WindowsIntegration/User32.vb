' Declares the user32 entry points used here: FindWindow, which TaskBar calls for the tray window
' handle and whose EntryPointNotFoundException it catches on Mono, and GetCursorPos, which
' ScreenHelper wraps.
Imports System.Runtime.InteropServices

Namespace WindowsIntegration
Public Class User32
    <DllImport("user32.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> Overloads Public Shared Function FindWindow(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpClassName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpWindowName As String) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="GetCursorPos", ExactSpelling:=True, SetLastError:=True, CharSet:=CharSet.Ansi)> Overloads Public Shared Function GetCursorPos(ByRef lpPoint As POINT_TYPE) As IntPtr
    End Function
End Class
End Namespace
