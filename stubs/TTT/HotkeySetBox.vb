' Stand-in for TTT.HotkeySetBox (the maker's own library), written for ADAT from its callers: a
' text box that takes the key combination pressed in it instead of typed text.
Namespace TTT

    Public Class HotkeySetBox
        Inherits TextBox

        Public Event HotkeySet(ByVal sender As Object, ByVal hotkey As WindowsControls.HotkeyDefinition)
        Private m_definition As WindowsControls.HotkeyDefinition

        Public Sub New()
            ShortcutsEnabled = False
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public Property HotKeyDefinition As WindowsControls.HotkeyDefinition
            Get
                Return m_definition
            End Get
            Set(ByVal value As WindowsControls.HotkeyDefinition)
                m_definition = value
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        ' Lets combinations with Ctrl or Alt reach OnKeyDown instead of menus and mnemonics.
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return (keyData And (Keys.Control Or Keys.Alt)) <> Keys.None OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            e.SuppressKeyPress = True
            Dim def As New WindowsControls.HotkeyDefinition(e.KeyCode, e.Control, e.Alt, e.Shift)
            If def.isValid Then
                HotKeyDefinition = def
                RaiseEvent HotkeySet(Me, def)
            End If
        End Sub
    End Class

End Namespace
