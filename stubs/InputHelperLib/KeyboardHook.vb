' Stand-in for the InputHelper library's low-level keyboard hook, which no registry serves and
' whose system-wide Windows hook does not exist here. It sees the keys of this program's own
' windows only: it adds itself as an application message filter, raises KeyDown and KeyUp for
' the key messages it filters, and swallows a message when a handler sets Block.
Namespace InputHelper

    <Flags()>
    Public Enum ModifierKeys
        None = 0
        Shift = 1
        Control = 2
        Alt = 4
    End Enum

    Namespace Hooks

        Public Class KeyboardHookEventArgs
            Inherits EventArgs

            Public Sub New(keyCode As Keys, modifiers As ModifierKeys)
                Me.KeyCode = keyCode
                Me.Modifiers = modifiers
            End Sub

            Public ReadOnly Property KeyCode As Keys
            Public ReadOnly Property Modifiers As ModifierKeys
            Public Property Block As Boolean
        End Class

        Public Class KeyboardHook
            Implements IMessageFilter

            Private Const WM_KEYDOWN As Integer = &H100
            Private Const WM_KEYUP As Integer = &H101
            Private Const WM_SYSKEYDOWN As Integer = &H104
            Private Const WM_SYSKEYUP As Integer = &H105

            Private held As ModifierKeys = ModifierKeys.None

            Public Event KeyDown(sender As Object, e As KeyboardHookEventArgs)
            Public Event KeyUp(sender As Object, e As KeyboardHookEventArgs)

            Public Sub New()
                Application.AddMessageFilter(Me)
            End Sub

            Private Shared Function ModifierOf(key As Keys) As ModifierKeys
                Select Case key
                    Case Keys.ShiftKey, Keys.LShiftKey, Keys.RShiftKey : Return ModifierKeys.Shift
                    Case Keys.ControlKey, Keys.LControlKey, Keys.RControlKey : Return ModifierKeys.Control
                    Case Keys.Menu, Keys.LMenu, Keys.RMenu : Return ModifierKeys.Alt
                End Select
                Return ModifierKeys.None
            End Function

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Dim down As Boolean = m.Msg = WM_KEYDOWN OrElse m.Msg = WM_SYSKEYDOWN
                If Not down AndAlso m.Msg <> WM_KEYUP AndAlso m.Msg <> WM_SYSKEYUP Then Return False

                Dim key As Keys = CType(m.WParam.ToInt32() And Keys.KeyCode, Keys)
                If down Then held = held Or ModifierOf(key) Else held = held And Not ModifierOf(key)

                Dim e As New KeyboardHookEventArgs(key, held)
                If down Then RaiseEvent KeyDown(Me, e) Else RaiseEvent KeyUp(Me, e)
                Return e.Block
            End Function
        End Class

    End Namespace
End Namespace
