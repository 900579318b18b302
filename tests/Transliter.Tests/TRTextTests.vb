''' <summary>
''' Checks F4, which types the clipboard text through the language table without changing the on-off
''' state.
''' </summary>
<Collection("Main")>
Public Class TRTextTests
    <Fact>
    Public Sub F4_types_the_clipboard_through_the_table_and_leaves_the_state()
        Dim form As Main = Behind("russian", enabled:=False)
        Clipboard.SetText("Kash")
        Assert.False(Press(Keys.F4))
        ' The final s and h of "Kash" pair to ш.
        Assert.Equal("ш", form.couldfollow)
        Assert.False(form.Transliter_enabled)

        Clipboard.Clear()
        form.couldfollow = "с"
        ' With an empty clipboard, couldfollow is reset to a space.
        Press(Keys.F4)
        Assert.Equal(" ", form.couldfollow)
    End Sub

    <Fact>
    Public Sub F4_leaves_out_what_SendKeys_rejects_and_still_restores_the_state()
        Dim form As Main = Behind("russian", enabled:=False)
        Clipboard.SetText("(sh)")
        Press(Keys.F4)
        Assert.Equal("ш", form.couldfollow)
        Assert.False(form.Transliter_enabled)
    End Sub
End Class
