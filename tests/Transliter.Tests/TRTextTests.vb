<Collection("Main")>
Public Class TRTextTests
    <Fact>
    Public Sub F4_types_the_clipboard_through_the_table_and_leaves_the_state()
        Dim form As Main = Behind("russian", enabled:=False)
        Clipboard.SetText("Kash")
        Assert.False(Press(Keys.F4))
        Assert.Equal("ш", form.couldfollow)
        Assert.False(form.Transliter_enabled)

        Clipboard.Clear()
        form.couldfollow = "с"
        Press(Keys.F4)
        Assert.Equal(" ", form.couldfollow)
    End Sub
End Class
