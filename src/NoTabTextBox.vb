''' <summary>
''' Text box that keeps Tab and Shift+Tab as typed input rather than letting them move focus to
''' another control.
''' </summary>
Public Class NoTabTextBox
    Inherits System.Windows.Forms.TextBox
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' LButton (1) Or Back (8) equals Tab (9), so the second test matches Shift+Tab.
        If keyData = System.Windows.Forms.Keys.Tab OrElse _
            keyData = (System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Shift) Then
            Return True
        End If
        Return MyBase.IsInputKey(keyData)
    End Function
End Class
