' Stand-in for the hotkey and clipboard helpers of TTT (the maker's own library), written for ADAT
' from its callers. A global hotkey is a Windows service: here, while registered, a message filter
' raises HotkeyPressed when the combination is pressed in any window of this program (Mono's X11
' driver hands key-downs to filters, Alt combinations as WM_SYSKEYDOWN); other programs' key
' presses are not seen. getGlobalSelectedText returns the clipboard text instead of copying the
' foreground application's selection.
Namespace TTT.WindowsControls

    Public Class HotkeyDefinition
        Public ReadOnly Property key As Integer
        Public ReadOnly Property ModifierControl As Boolean
        Public ReadOnly Property ModifierAlt As Boolean
        Public ReadOnly Property ModifierShift As Boolean

        Public Sub New(ByVal key As Integer, ByVal ctrl As Boolean, ByVal alt As Boolean, ByVal shift As Boolean)
            Me.key = key
            ModifierControl = ctrl
            ModifierAlt = alt
            ModifierShift = shift
        End Sub

        ' A real key that is not itself a modifier, plus at least one modifier.
        Public ReadOnly Property isValid As Boolean
            Get
                Select Case CType(key, Keys)
                    Case Keys.None, Keys.ControlKey, Keys.LControlKey, Keys.RControlKey, Keys.ShiftKey, Keys.LShiftKey,
                         Keys.RShiftKey, Keys.Menu, Keys.LMenu, Keys.RMenu, Keys.LWin, Keys.RWin
                        Return False
                End Select
                Return key > 0 AndAlso key <= 255 AndAlso (ModifierControl OrElse ModifierAlt OrElse ModifierShift)
            End Get
        End Property

        ' For example "Ctrl + Alt + C".
        Public Overrides Function ToString() As String
            Dim parts As New List(Of String)
            If ModifierControl Then parts.Add("Ctrl")
            If ModifierAlt Then parts.Add("Alt")
            If ModifierShift Then parts.Add("Shift")
            If key <> 0 Then parts.Add(CType(key, Keys).ToString())
            Return String.Join(" + ", parts)
        End Function
    End Class

    Public Class Hotkey
        Implements IMessageFilter

        Public Event HotkeyPressed()
        Public Property Hotkey As HotkeyDefinition
        Public ReadOnly Property Registered As Boolean

        ' name labels the hotkey for Windows; unused here.
        Public Sub New(ByVal name As String, ByVal definition As HotkeyDefinition)
            Hotkey = definition
        End Sub

        Public Function Register() As Boolean
            Unregister()
            _Registered = Hotkey IsNot Nothing AndAlso Hotkey.isValid
            If _Registered Then Application.AddMessageFilter(Me)
            Return _Registered
        End Function

        Public Sub Unregister()
            Application.RemoveMessageFilter(Me)
            _Registered = False
        End Sub

        ' A key-down (WM_KEYDOWN, or WM_SYSKEYDOWN with Alt) of the key with exactly the registered
        ' modifiers is taken as the hotkey and kept from the window, as Windows does.
        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If (m.Msg <> &H100 AndAlso m.Msg <> &H104) OrElse (m.WParam.ToInt32() And Keys.KeyCode) <> Hotkey.key Then Return False
            If Control.ModifierKeys <> (If(Hotkey.ModifierControl, Keys.Control, 0) Or If(Hotkey.ModifierAlt, Keys.Alt, 0) Or If(Hotkey.ModifierShift, Keys.Shift, 0)) Then Return False
            RaiseEvent HotkeyPressed()
            Return True
        End Function

        ' Waits (up to half a second) until the user lets go of the hotkey's modifier keys.
        Public Sub PreReleaseHotkeyKeys()
            Dim until As Date = Now.AddMilliseconds(500)
            While Control.ModifierKeys <> Keys.None AndAlso Now < until
                Threading.Thread.Sleep(20)
            End While
        End Sub
    End Class

    Public Class ClipboardHelper
        Public Shared Function getGlobalSelectedText() As String
            Return Clipboard.GetText()
        End Function
    End Class

End Namespace
