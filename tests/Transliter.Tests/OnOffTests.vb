''' <summary>
''' Tests Main's on-off switches: F2, the picture box and the tray item for transliteration, F3 for
''' game mode, and Enter, which in game mode switches only while a process named Wow runs. Each test
''' starts from Behind, which sets the language, may_start and the on-off state.
''' </summary>
<Collection("Main")>
Public Class OnOffTests
    <Fact>
    Public Sub F2_switches_on_then_off_with_title_and_tray_item()
        Dim form As Main = Behind("russian", enabled:=False)

        ' False: the hook lets the F2 key-down through while still switching.
        Assert.False(Press(Keys.F2))
        Assert.True(form.Transliter_enabled)
        Assert.Equal("Enabled", form.Text)
        Assert.Equal("Disable", form.EnableDisable.Text)

        Press(Keys.F2)
        Assert.False(form.Transliter_enabled)
        Assert.Equal("Disabled", form.Text)
        Assert.Equal("Enable", form.EnableDisable.Text)
    End Sub

    <Fact>
    Public Sub Picture_box_and_tray_item_switch_too()
        Dim form As Main = Behind("russian", enabled:=False)
        Raise(form.pb_onoff, "OnClick", EventArgs.Empty)
        Assert.True(form.Transliter_enabled)
        form.EnableDisable.PerformClick()
        Assert.False(form.Transliter_enabled)
    End Sub

    <Fact>
    Public Sub Without_may_start_no_key_or_click_does_anything()
        Dim form As Main = Behind("russian", enabled:=True)
        Settings.may_start = False

        Assert.False(Press(Keys.S))
        ' couldfollow keeps the space that Behind left, so S was not handled at all.
        Assert.Equal(" ", form.couldfollow)
        Press(Keys.F2)
        Raise(form.pb_onoff, "OnClick", EventArgs.Empty)
        form.EnableDisable.PerformClick()
        Assert.True(form.Transliter_enabled)
        ' F3 must leave game_mode as it was, just as F2 and both clicks left Transliter_enabled
        ' on.
        Dim gameMode As Boolean = Settings.game_mode
        Press(Keys.F3)
        Assert.Equal(gameMode, Settings.game_mode)
    End Sub

    <Fact>
    Public Sub F3_toggles_game_mode_with_its_check_box_and_setting()
        Dim form As Main = Behind("russian")
        Dim was As Boolean = form.enter_onoff

        Press(Keys.F3)
        Assert.Equal(Not was, form.enter_onoff)
        Assert.Equal(Not was, MyProject.Forms.Options.chb_gmode.Checked)
        Assert.Equal(Not was, Settings.game_mode)

        Press(Keys.F3)
        Assert.Equal(was, form.enter_onoff)
        Assert.Equal(was, MyProject.Forms.Options.chb_gmode.Checked)
        Assert.Equal(was, Settings.game_mode)
    End Sub

    <Fact>
    Public Sub In_game_mode_Enter_switches_only_while_Wow_runs()
        Dim form As Main = Behind("russian", enabled:=False)
        ' Game mode on, whichever state the earlier tests left.
        If Not form.enter_onoff Then Press(Keys.F3)

        Assert.False(Press(Keys.Enter))
        Assert.False(form.Transliter_enabled)

        Dim wow As String = IO.Path.Combine(IO.Path.GetTempPath(), "Wow")
        ' A copy of /bin/sleep named Wow gives a process with that name for 60 seconds.
        IO.File.Copy("/bin/sleep", wow, True)
        Using game As Process = Process.Start(wow, "60")
            ' Process.Start can return before the child bears its new name.
            For i As Integer = 1 To 50
                If Process.GetProcessesByName("Wow").Length > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Try
                Assert.False(Press(Keys.Enter))
                Assert.True(form.Transliter_enabled)
                Assert.Equal("Enabled", form.Text)
                ' WoT is set while the game switched transliteration on and is cleared when Enter
                ' switches it off.
                Assert.True(form.WoT)

                Press(Keys.Enter)
                Assert.False(form.Transliter_enabled)
                Assert.False(form.WoT)
            Finally
                game.Kill()
                ' Game mode is on here, so F3 turns it off again.
                Press(Keys.F3)
            End Try
        End Using
    End Sub
End Class
