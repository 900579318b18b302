''' <summary>
''' Checks that the Options controls change what Main reads and that settings outlive the program's
''' shutdown.
''' </summary>
<Collection("Main")>
Public Class OptionsTests
    <Fact>
    Public Sub Each_control_changes_what_the_handler_reads()
        Dim form As Main = Behind("russian")
        Dim options As Options = MyProject.Forms.Options
        options.Show()

        options.cb_lang.SelectedItem = "greek"
        Assert.Equal("greek", Settings.translit_lang)
        Press(Keys.P)
        ' π shows that the new language took effect on the very next key.
        Assert.Equal("π", form.couldfollow)

        ' Checking then unchecking raises a change whatever state the box started in.
        options.chb_ttp.Checked = True
        options.chb_ttp.Checked = False
        Assert.Equal("off", Settings.show_ttp)

        ' Flipping against enter_onoff guarantees a change event.
        options.chb_gmode.Checked = Not form.enter_onoff
        Assert.Equal(options.chb_gmode.Checked, form.enter_onoff)
        Assert.Equal(options.chb_gmode.Checked, Settings.game_mode)
        options.Close()
    End Sub

    <Fact>
    Public Sub Settings_are_kept_when_the_program_exits()
        ' As at a first start (tests/run gives each run a new data folder): every setting at its
        ' default, and only the language chosen.
        Settings.Reload()
        Settings.translit_lang = "greek"
        ' OnShutdown is expected to save the settings; Reload rereads what was saved.
        Raise(MyProject.Application, "OnShutdown")
        Settings.Reload()
        Assert.Equal("greek", Settings.translit_lang)
        Assert.Equal("on", Settings.show_ttp)
        Assert.False(Settings.game_mode)
    End Sub
End Class
