''' <summary>
''' Checks that starting the application makes the default Main the main form, with its picture,
''' tray icon and a working keyboard hook.
''' </summary>
<Collection("Main")>
Public Class StartTests
    <Fact>
    Public Sub Start_makes_the_default_Main_with_its_controls_tray_icon_and_hook()
        Dim app As New Transliter.My.MyApplication()
        Raise(app, "OnCreateMainForm")
        ' MainForm is not public, so reflection reads what OnCreateMainForm set.
        Dim mainForm As Object = GetType(Transliter.My.MyApplication).GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app)
        Assert.Same(MyProject.Forms.Main, mainForm)

        Dim form As Main = Behind("russian")
        Assert.True(form.Visible)
        Assert.NotNull(form.pb_onoff.Image)
        Assert.True(form.Tray.Visible)
        Assert.NotNull(form.Tray.Icon)

        ' A key-down reaches KeyboardHook_KeyDown through the hook; its key-up is let through.
        Assert.True(Send(&H100, Keys.S))
        ' Cyrillic с: the key-down reached the handler through the hook.
        Assert.Equal("с", form.couldfollow)
        Assert.False(Send(&H101, Keys.S))
    End Sub
End Class
