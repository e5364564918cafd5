' Captures a snapshot of the taskbar and screen layout: reload builds a TaskBar, finds the screen
' holding the taskbar's top-left corner and takes the union of all working areas. The properties
' return these cached values until reload runs again. Shared helpers describe screens as text and
' read the cursor.
Imports System.Drawing
Imports System.Windows.Forms

Namespace WindowsIntegration
Public Class ScreenHelper

    ''' <summary>
    ''' Rebuilt on each reload; its constructor throws InvalidOperationException when the shell
    ''' returns no taskbar position, and that escapes New and reload.
    ''' </summary>
    Private TaskBarObject As TaskBar
    ''' <summary>
    ''' 1-based screen number in Screen.AllScreens order.
    ''' </summary>
    Private TBAppBarOnScreen As Integer

    Private rcVirtualScreen As Rectangle

    Sub New()
        reload()
    End Sub

    Sub reload()
        ' Must run first, because the next step reads TaskBarLocation, which comes from this
        ' object's bounds.
        TaskBarObject = New TaskBar
        isOnWhichScreen(TaskBarLocation)
        GetVirtualScreenInfo()
    End Sub

    Public ReadOnly Property TaskBarAutoHide As Boolean
        Get
            Return TaskBarObject.AutoHide
        End Get
    End Property

    Public ReadOnly Property TaskBarAlwaysOnTop As Boolean
        Get
            Return TaskBarObject.AlwaysOnTop
        End Get
    End Property

    Public ReadOnly Property TaskBarDockEdge As TaskbarPosition
        Get
            Return TaskBarObject.Position
        End Get
    End Property

    Public ReadOnly Property TaskBarLocation As Rectangle
        Get
            Return TaskBarObject.Bounds
        End Get
    End Property

    Public ReadOnly Property TaskBarIsOnScreenNumber() As Integer
        Get
            Return TBAppBarOnScreen
        End Get
    End Property

    Public ReadOnly Property TaskBarIsOnScreen() As Screen
        Get
            ' Turns the 1-based number into a 0-based index, so screen 2 reads AllScreens(1).
            Return Screen.AllScreens(TaskBarIsOnScreenNumber - 1)
        End Get
    End Property

    Public ReadOnly Property VirtualScreen() As Rectangle
        Get
            Return rcVirtualScreen
        End Get
    End Property

    ''' <summary>
    ''' One line per screen, numbered from 1 like TaskBarIsOnScreenNumber, for example "(Screen:
    ''' &lt;1&gt;) {X=0,Y=0,Width=1920,Height=1080} (Primary)", then the total count.
    ''' </summary>
    Public Shared Function ScreenSizeDebugInfo() As String

        Dim DebugText As String = ""

        Dim ScreenCount As Integer = 0
        Dim PrimaryName As String = ""
        For Each screenItem As Screen In Screen.AllScreens
            ScreenCount += 1
            PrimaryName = If(screenItem.Primary, " (Primary)", "")
            DebugText &= "(Screen: <" & ScreenCount & ">) " & screenItem.Bounds.ToString & PrimaryName & vbCrLf
        Next
        DebugText &= "Counted " & ScreenCount & " screens." & vbCrLf

        Return DebugText

    End Function

    Public Function GetCursorPos() As Point

        Dim TYPE_POINT As POINT_TYPE
        ' The native call fills the structure passed ByRef, which is then copied into a
        ' Drawing.Point.
        Dim retCode As IntPtr = User32.GetCursorPos(TYPE_POINT)

        Dim Pos = New Point(TYPE_POINT.x, TYPE_POINT.y)
        Return Pos

    End Function

    Private Sub isOnWhichScreen(ByVal locationRectangle As Rectangle)
        Dim ScreenCount As Integer = 0
        For Each screenItem As Screen In Screen.AllScreens
            ScreenCount += 1
            ' Only the top-left corner is tested and the loop does not stop, so the last matching
            ' screen wins; with no match the number keeps its previous value.
            If screenItem.Bounds.Contains(locationRectangle.X, locationRectangle.Y) Then
                TBAppBarOnScreen = ScreenCount
            End If
        Next
    End Sub

    'Find the virtual screen
    Private Sub GetVirtualScreenInfo()

        Dim rcScreen As Rectangle
        ' Starting from an empty rectangle at the origin, the union always spans (0,0), and each
        ' screen can only widen it.
        rcVirtualScreen = Rectangle.Empty
        For Each screenItem As Screen In Screen.AllScreens
            rcScreen = screenItem.WorkingArea

            If rcScreen.Left < rcVirtualScreen.Left Then
                ' Width is taken from the old Right before X moves, which keeps the right edge
                ' fixed: with a union of (0,0,1920,1040) and a screen at X=-1280, Width becomes
                ' 1920+1280=3200, then X becomes -1280.
                rcVirtualScreen.Width = rcVirtualScreen.Right - rcScreen.Left
                rcVirtualScreen.X = rcScreen.Left
            End If
            If rcScreen.Right > rcVirtualScreen.Right Then
                rcVirtualScreen.Width = rcScreen.Right - rcVirtualScreen.Left
            End If
            If rcScreen.Top < rcVirtualScreen.Top Then
                rcVirtualScreen.Height = rcVirtualScreen.Bottom - rcScreen.Top
                rcVirtualScreen.Y = rcScreen.Top
            End If
            If rcScreen.Bottom > rcVirtualScreen.Bottom Then
                rcVirtualScreen.Height = rcScreen.Bottom - rcVirtualScreen.Top
            End If
        Next

    End Sub

End Class
End Namespace
