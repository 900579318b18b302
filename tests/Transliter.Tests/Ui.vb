' Drives Main as the program makes it (the default instance), with keys sent the way a real key
' reaches the program's message filters, and so through the keyboard hook.
Friend Module Ui
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_KEYUP As Integer = &H101

    ' Main loaded: shown once, so that Main_Load has asked the licence server (and was refused).
    Friend Function Loaded() As Main
        Dim form As Main = MyProject.Forms.Main
        If Not form.Created Then form.Show()
        Return form
    End Function

    ' Main behind the licence check: the test itself sets may_start, and enables Main, after
    ' Main_Load, the only way past it. Transliteration is switched on or off with F2.
    Friend Function Behind(lang As String, Optional enabled As Boolean = True) As Main
        Dim form As Main = Loaded()
        Settings.may_start = True
        form.Enabled = True
        Settings.translit_lang = lang
        form.WoT = False
        If form.Transliter_enabled <> enabled Then Press(Keys.F2)
        form.couldfollow = " "
        Return form
    End Function

    ' Sends one key message; True when the hook swallowed it.
    Friend Function Send(msg As Integer, key As Keys) As Boolean
        Dim m As Message = Message.Create(IntPtr.Zero, msg, New IntPtr(key), IntPtr.Zero)
        Return Application.FilterMessage(m)
    End Function

    ' Presses and releases a key, holding a modifier key (ShiftKey, ControlKey, Menu) around it
    ' when one is given; True when the key-down was blocked.
    Friend Function Press(key As Keys, Optional held As Keys = Keys.None) As Boolean
        If held <> Keys.None Then Send(WM_KEYDOWN, held)
        Dim blocked As Boolean = Send(WM_KEYDOWN, key)
        Send(WM_KEYUP, key)
        If held <> Keys.None Then Send(WM_KEYUP, held)
        Return blocked
    End Function

    Friend Function Shifted(key As Keys) As Boolean
        Return Press(key, Keys.ShiftKey)
    End Function

    ' Presses the keys in turn and returns whether the last one was blocked.
    Friend Function Type(ParamArray keys As Keys()) As Boolean
        Dim blocked As Boolean
        For Each key As Keys In keys
            blocked = Press(key)
        Next
        Return blocked
    End Function

    ' After Application.Exit the closed Main's hook is still a message filter; a test that exits
    ' takes it out, so that the next Main's hook alone gets the keys.
    Friend Sub ForgetHook(form As Main)
        Dim hook As Object = GetType(Main).GetField("_KeyboardHook", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
        Application.RemoveMessageFilter(CType(hook, IMessageFilter))
    End Sub

    Friend Sub Raise(target As Object, method As String, ParamArray args As Object())
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Sub
End Module

' All tests share the one thread and the default instances; at the end the program's forms are
' closed the way Exit closes them, so that none is left for the finalizer after X has gone.
<CollectionDefinition("Main")>
Public Class MainCollection
    Implements ICollectionFixture(Of ExitAtEnd)
End Class

Public Class ExitAtEnd
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Application.Exit()
    End Sub
End Class
