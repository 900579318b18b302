' The language tables, with Mono's OEM keys: ё OemSemicolon, ю OemOpenBrackets, ь OemPipe (the
' second-key mark of Armenian, Georgian and Tajik), ъ OemCloseBrackets.
<Collection("Main")>
Public Class TableTests
    <Fact>
    Public Sub Russian_pairs_and_capitals()
        Dim form As Main = Behind("russian")
        ' True means the hook swallowed the Latin key; couldfollow then holds the letter it stands
        ' for.
        Assert.True(Press(Keys.S))
        Assert.Equal("с", form.couldfollow)
        ' H right after S turns the pending с into ш, so couldfollow tracks the last letter that a
        ' next key may still change.
        Assert.True(Press(Keys.H))
        Assert.Equal("ш", form.couldfollow)
        ' Type reports only the last key, here A completing я.
        Assert.True(Type(Keys.J, Keys.A))
        Assert.Equal("я", form.couldfollow)
        ' With Shift held, the pair gives the capital.
        Shifted(Keys.S)
        Assert.True(Shifted(Keys.H))
        Assert.Equal("Ш", form.couldfollow)
        Shifted(Keys.J)
        Assert.True(Shifted(Keys.O))
        Assert.Equal("Ё", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Russian_under_WoT_holds_the_first_letter_and_sends_pairs_whole()
        Dim form As Main = Behind("russian")
        ' WoT is set by hand, as Enter in game mode would set it.
        form.WoT = True
        Assert.True(Press(Keys.S))
        Assert.Equal("с", form.couldfollow)
        Assert.True(Press(Keys.H))
        Assert.Equal("ш", form.couldfollow)
        Assert.True(Type(Keys.J, Keys.A))
        Assert.Equal("я", form.couldfollow)
        ' S then A is no pair, so couldfollow ends on а.
        Assert.True(Type(Keys.S, Keys.A))
        Assert.Equal("а", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Greek_p_s_gives_psi()
        Dim form As Main = Behind("greek")
        Assert.True(Press(Keys.P))
        Assert.Equal("π", form.couldfollow)
        Assert.True(Press(Keys.S))
        Assert.Equal("ψ", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Lithuanian_lets_the_first_letter_through_and_rewrites_it()
        Dim form As Main = Behind("lithuanian")
        ' The first A goes through unchanged and is only remembered; a second A is swallowed and
        ' gives ą in its place.
        Assert.False(Press(Keys.A))
        Assert.Equal("a", form.couldfollow)
        Assert.True(Press(Keys.A))
        Assert.Equal("ą", form.couldfollow)
        ' A then B breaks the pair, so the next A passes again.
        Type(Keys.A, Keys.B)
        Assert.False(Press(Keys.A))
        Assert.Equal("a", form.couldfollow)
        Shifted(Keys.U)
        Assert.True(Shifted(Keys.X))
        Assert.Equal("Ū", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Hebrew_h_a_gives_he_and_Shift_passes()
        Dim form As Main = Behind("hebrew")
        Assert.True(Press(Keys.H))
        Assert.Equal("ח", form.couldfollow)
        Assert.True(Press(Keys.A))
        Assert.Equal("ה", form.couldfollow)
        Assert.False(Shifted(Keys.A))
    End Sub

    <Fact>
    Public Sub Ukrainian_g_then_hard_sign_key_gives_ghe_with_upturn()
        Dim form As Main = Behind("ukrainian")
        Assert.True(Press(Keys.G))
        ' OemCloseBrackets, the ъ key, acts as the second key after G.
        Assert.True(Press(Keys.OemCloseBrackets))
        Assert.Equal("ґ", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Armenian_e_then_mark_gives_eh()
        Dim form As Main = Behind("armenian")
        Assert.True(Press(Keys.E))
        Assert.Equal("ե", form.couldfollow)
        ' OemPipe, the second-key mark, changes ե into է.
        Assert.True(Press(Keys.OemPipe))
        Assert.Equal("է", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Belarusian_j_u_gives_yu_and_w_short_u()
        Dim form As Main = Behind("belarusian")
        Assert.True(Type(Keys.J, Keys.U))
        Assert.Equal("ю", form.couldfollow)
        Assert.True(Press(Keys.W))
        Assert.Equal("ў", form.couldfollow)
        ' A then E is no pair: E gives е alone.
        Press(Keys.A)
        Assert.True(Press(Keys.E))
        Assert.Equal("е", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Georgian_k_then_mark_gives_k_ejective()
        Dim form As Main = Behind("georgian")
        Assert.True(Press(Keys.K))
        Assert.Equal("ქ", form.couldfollow)
        Assert.True(Press(Keys.OemPipe))
        Assert.Equal("კ", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Tajik_g_then_mark_and_c_h()
        Dim form As Main = Behind("tajik")
        Assert.True(Type(Keys.G, Keys.OemPipe))
        Assert.Equal("ғ", form.couldfollow)
        ' C alone passes through, yet H after it is swallowed and gives ч.
        Assert.False(Press(Keys.C))
        Assert.True(Press(Keys.H))
        Assert.Equal("ч", form.couldfollow)
        ' Shift with the ъ key gives the capital Ъ.
        Assert.True(Shifted(Keys.OemCloseBrackets))
        Assert.Equal("Ъ", form.couldfollow)
    End Sub

    <Fact>
    Public Sub Ctrl_letters_keys_while_off_and_pairs_across_a_space_pass_through()
        Dim form As Main = Behind("russian")
        ' With Ctrl or Alt held, the key passes untranslated.
        Assert.False(Press(Keys.S, Keys.ControlKey))
        Assert.False(Press(Keys.S, Keys.Menu))

        Press(Keys.S)
        ' Space passes and resets couldfollow, so the H after it pairs with nothing and gives х,
        ' not ш.
        Assert.False(Press(Keys.Space))
        Assert.Equal(" ", form.couldfollow)
        Assert.True(Press(Keys.H))
        Assert.Equal("х", form.couldfollow)

        Press(Keys.F2)
        ' Once F2 has switched transliteration off, S passes and couldfollow is left as it was.
        Assert.False(Press(Keys.S))
        Assert.Equal("х", form.couldfollow)

        For Each lang As String In {"ukrainian", "belarusian", "hebrew", "armenian", "georgian"}
            form = Behind(lang)
            Press(Keys.H)
            Dim alone As String = form.couldfollow
            ' For each of these languages, H after S and a space must give what H gives alone.
            Type(Keys.S, Keys.Space, Keys.H)
            Assert.Equal(alone, form.couldfollow)
        Next
    End Sub
End Class
