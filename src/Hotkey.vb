Namespace Global.Cyvelio.Windows.Forms

    ''' <summary>
    ''' Input box for a hotkey: the combination pressed in it, modifiers and key, is held in Hotkey
    ''' and shown as text. Back or Delete without modifiers clears it to Keys.None.
    ''' </summary>
    Public Class Hotkey
        Inherits TextBox

        Private hotkeyValue As Keys = Keys.None

        Public Sub New()
            Me.ShortcutsEnabled = False
            Me.Text = ShowText(Keys.None)
        End Sub

        Public Property Hotkey() As Keys
            Get
                Return hotkeyValue
            End Get
            Set(ByVal value As Keys)
                hotkeyValue = value
                Me.Text = ShowText(value)
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            e.Handled = True
            e.SuppressKeyPress = True
            Select Case e.KeyCode
                Case Keys.ShiftKey, Keys.ControlKey, Keys.Menu
                    ' Only modifiers so far: show them until a key completes the combination.
                    Me.Text = ShowText(e.Modifiers)
                Case Keys.Back, Keys.Delete
                    Me.Hotkey = If(e.Modifiers = Keys.None, Keys.None, e.KeyData)
                Case Else
                    Me.Hotkey = e.KeyData
            End Select
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            ' A combination left incomplete falls back to the held one.
            Me.Text = ShowText(hotkeyValue)
        End Sub

        Private Shared Function ShowText(ByVal keyData As Keys) As String
            Return New KeysConverter().ConvertToString(keyData)
        End Function
    End Class

End Namespace
