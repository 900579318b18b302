''' <summary>
''' Checks that closing only hides Main and that exiting, from the tray menu or from Login, disposes
''' it.
''' </summary>
<Collection("Main")>
Public Class TrayTests
    <Fact>
    Public Sub Closing_hides_the_window_and_a_tray_double_click_shows_it()
        Dim form As Main = Behind("russian")
        form.Close()
        ' Close is expected to hide the form rather than dispose it.
        Assert.False(form.IsDisposed)
        Assert.False(form.Visible)

        Raise(form.Tray, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub Exit_in_the_tray_menu_or_in_LogIn_clears_may_start_and_quits()
        ' Closing first shows a balloon; the tray icon must go with Main, while X is still there.
        Dim form As Main = Behind("russian", enabled:=False)
        Dim trayDisposed As Boolean
        ' The flag is set only through the icon's Disposed event.
        AddHandler form.Tray.Disposed, Sub() trayDisposed = True
        form.Close()
        form.ExitToolStripMenuItem.PerformClick()
        Assert.False(Settings.may_start)
        Assert.True(form.IsDisposed)
        Assert.True(trayDisposed)
        ' Done before Loaded makes a new Main, whose hook must get the keys alone.
        ForgetHook(form)

        form = Loaded()
        Dim login As Login = MyProject.Forms.Login
        login.Btn_exit.PerformClick()
        Assert.True(form.IsDisposed)
        Assert.True(login.IsDisposed)
        ForgetHook(form)
    End Sub
End Class
