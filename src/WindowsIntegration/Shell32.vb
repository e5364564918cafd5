Imports System.Runtime.InteropServices

Namespace WindowsIntegration
''' <summary>
''' SHAppBarMessage takes APPBARDATA ByRef so the shell can write uEdge and rc back into the
''' caller's copy. The return value's meaning depends on the message: for GetTaskbarPos zero means
''' failure, for GetState it is the ABS flags.
''' </summary>
Public Class Shell32
#Region " Methods "
    'Members of this class are used to send a message to Windows.
    'The class is essentially a way of communicating between 
    'applications so that actions may be taken by the system.

    'This is the function of most importance: it is used to query the
    'system about it's state - including the taskbar size, position 
    'and behaviour - it can also be used to perform other Taskbar and 
    'accessibility tasks.

    'The function is composed of the sending of a message (dwMessage),
    'and the passing in of data - which will change between messages
    '(pData).

    'It returns a code depending on the message passed in - it is not
    'always successfull, depending on the message (consult MSDN).

    'Of particular note is the use of "ref", this denotes a pointer and
    'enables function to change "pData" for return purposes rather than
    'just return a single value, when passing in a "class" - it may already
    'be a pointer and therefore not need this "ref". When sending and 
    'recieving "Structures" - they are essentially classes without Methods,
    'and are immediately reference types...

    <DllImport("shell32.dll", EntryPoint:="SHAppBarMessage", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Public Shared Function SHAppBarMessage(ByVal dwMessage As Integer, ByRef pData As APPBARDATA) As IntPtr
    End Function
#End Region
End Class
End Namespace
