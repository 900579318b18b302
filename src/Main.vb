Option Compare Text

Imports InputHelperLib
Imports InputHelperLib.InputHelper.Hooks

Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' Handles every key-down from the system-wide hook. The steps run in a fixed order. First it
    ''' picks the OEM keys for the current layout. Then it handles the F2, F3 and F4 hotkeys, then
    ''' the game-mode Enter toggle, and last the table for the language named in translit_lang.
    ''' Inside a table, couldfollow holds the last character this handler sent, or the last Latin
    ''' letter it let through. A second key can rewrite that character, usually by sending
    ''' {BACKSPACE} before the replacement. The file uses Option Compare Text, so every = and
    ''' &lt;&gt; between strings here ignores case. For example, couldfollow = "Й" is also true when
    ''' couldfollow holds "й", and only the Shift test tells the two apart. The String.Compare(a, b)
    ''' calls used in several branches are case-sensitive and are not affected by Option Compare.
    ''' </summary>
    Private Sub KeyboardHook_KeyDown(ByVal sender As Object, ByVal e As KeyboardHookEventArgs) Handles KeyboardHook.KeyDown
        ' These five variables hold the virtual-key codes that the letter tables use for
        ' punctuation keys: ё/Ё, э/Э, ю/Ю, ь/Ь and ъ/Ъ, and the second-key marks in Armenian,
        ' Georgian and Tajik. Which OEM code a given key sends depends on the layout, so the codes
        ' are chosen on each keystroke rather than fixed.
        Dim gravasksign, quoteksign, semicolonksign, qasksign, itaesign As Keys
        ' The culture is read on every keystroke, so a change of input language takes effect from
        ' the next key. The DEU/DEA set is identical to the ESN/ITA set further down.
        If myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "DEU" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "DEA" Then
            ' For DEU and DEA the tables read ё from Oemtilde, э from OemQuotes, ю from
            ' OemSemicolon, ь and the second-key mark from OemQuestion, and ъ from Oemplus. Under
            ' Option Compare Text each name test ignores case. Each name appears in only one
            ' branch of this chain, so reordering the ElseIf tests would not change which set a
            ' culture gets.
            gravasksign = Keys.Oemtilde : quoteksign = Keys.OemQuotes : semicolonksign = Keys.OemSemicolon
            ' qasksign does two jobs. It is the ь key in the Russian, Ukrainian and Belarusian
            ' tables and the second-key mark in the Armenian, Georgian and Tajik tables. itaesign
            ' gives ъ in Russian and Tajik, ґ after г in Ukrainian, and և in Armenian. So under
            ' DEU or DEA all of these follow OemQuestion and Oemplus.
            qasksign = Keys.OemQuestion : itaesign = Keys.Oemplus

        ElseIf myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "DES" Then
            ' DES reshuffles most of the set. ё moves to OemQuotes, the code that gives э under
            ' DEU, and э moves to OemPipe. semicolonksign stays on OemSemicolon, as in DEU, so ю
            ' comes from the same code in both.
            gravasksign = Keys.OemQuotes : quoteksign = Keys.OemPipe : semicolonksign = Keys.OemSemicolon
            ' Under DES the ь key and the second-key mark both report Oem8. itaesign moves to
            ' Oemtilde, which gives ё under DEU. A DES user therefore reaches ъ, ґ and և through
            ' the code that the German set uses for ё.
            qasksign = Keys.Oem8 : itaesign = Keys.Oemtilde

        ElseIf myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENU" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENA" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENL" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENC" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENN" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENJ" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENB" Then
            ' Seven names share this set, each tested by its own = term. Supporting one more
            ' culture with the same keys means adding one more Or term. Here ё comes from
            ' OemSemicolon, ю from OemOpenBrackets and ъ from OemCloseBrackets, so the three
            ' punctuation keys of the right-hand letter block carry the extra Cyrillic letters.
            gravasksign = Keys.OemSemicolon : quoteksign = Keys.OemQuotes : semicolonksign = Keys.OemOpenBrackets
            ' These five assignments match the Else fallback at the end of the chain word for
            ' word. Any culture that appears nowhere in the chain therefore gets exactly what the
            ' ENU group gets.
            qasksign = Keys.OemPipe : itaesign = Keys.OemCloseBrackets

        ElseIf myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENI" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ENG" Then
            ' ENI and ENG differ from the ENU group in only two codes. quoteksign becomes Oemtilde
            ' and qasksign becomes OemQuotes, while gravasksign, semicolonksign and itaesign stay
            ' as in the ENU group.
            gravasksign = Keys.OemSemicolon : quoteksign = Keys.Oemtilde : semicolonksign = Keys.OemOpenBrackets
            ' Under ENI and ENG the ь key and the second-key mark sit on OemQuotes, the code that
            ' gives э under the ENU group. A rule keyed to qasksign in Armenian, Georgian or Tajik
            ' therefore moves to that key for these two cultures.
            qasksign = Keys.OemQuotes : itaesign = Keys.OemCloseBrackets

        ElseIf myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "FRA" Then
            ' FRA has a set of its own. ё comes from OemOpenBrackets, э from Oemtilde and ю from
            ' OemCloseBrackets. No other culture in the chain uses these three assignments.
            gravasksign = Keys.OemOpenBrackets : quoteksign = Keys.Oemtilde : semicolonksign = Keys.OemCloseBrackets
            ' Under FRA itaesign is OemSemicolon, so ъ, ґ and և follow that code. qasksign is
            ' OemPipe, as in the ENU group and the fallback.
            qasksign = Keys.OemPipe : itaesign = Keys.OemSemicolon

        ElseIf myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ESN" Or myCurrentLanguage.Culture.ThreeLetterWindowsLanguageName = "ITA" Then
            ' ESN and ITA are tested after DES, the English groups and FRA. Because no name is
            ' tested twice, the position of this branch in the chain has no effect on the result.
            gravasksign = Keys.Oemtilde : quoteksign = Keys.OemQuotes : semicolonksign = Keys.OemSemicolon
            qasksign = Keys.OemQuestion : itaesign = Keys.Oemplus
        Else
            ' Every branch of this chain assigns all five variables, this fallback included. So no
            ' variable keeps its default of Keys.None, whatever culture is active. A new branch
            ' must also set all five, or a table rule keyed to the missing variable would compare
            ' e.KeyCode against Keys.None.
            gravasksign = Keys.OemSemicolon : quoteksign = Keys.OemQuotes : semicolonksign = Keys.OemOpenBrackets
            qasksign = Keys.OemPipe : itaesign = Keys.OemCloseBrackets
        End If

        ' may_start gates the whole handler. While it is False, even the hotkeys do nothing, and
        ' every key reaches the application untouched.
        If My.Settings.may_start = True Then
            ' F2 toggles through OnOff in either state, and both branches return before any table
            ' runs. No hotkey sets e.Block, so the focused application also receives F2, F3 and
            ' F4.
            If e.KeyCode = Keys.F2 And Transliter_enabled = False Then
                ' OnOff reads Transliter_enabled itself to decide which way to switch. This branch
                ' and the next therefore make the same call, and F2 toggles from either state.
                ' Returning here skips the process scan and every table, so couldfollow keeps
                ' whatever value it had before F2.
                OnOff() 'enabled'
                Return
            ElseIf e.KeyCode = Keys.F2 And Transliter_enabled = True Then
                ' couldfollow is not cleared on the way out or back in. The first key after
                ' switching on is still tested against the last letter sent before switching off.
                OnOff() 'disabled'
                Return
            ElseIf e.KeyCode = Keys.F3 Then
                ' F3 flips enter_onoff and writes the new value into the chb_gmode checkbox on
                ' Options and into the game_mode setting. The Enter toggle below needs enter_onoff
                ' and game_mode both True, so writing all three together keeps that test in step
                ' with what the checkbox shows.
                If enter_onoff = True Then
                    enter_onoff = False
                    Options.chb_gmode.Checked = False
                    ' game_mode is the value that Main_Load copies into enter_onoff when the form
                    ' loads. The state chosen here is therefore where enter_onoff starts on the
                    ' next load that reads these settings.
                    My.Settings.game_mode = False
                Else
                    enter_onoff = True 'enabled
                    Options.chb_gmode.Checked = True
                    My.Settings.game_mode = True
                End If
                ' F3 never reaches the process scan or a table, so it never changes couldfollow or
                ' WoT.
                Return
            ElseIf e.KeyCode = Keys.F4 Then
                ' TRText replays the clipboard by calling this same handler once per letter or
                ' space, while this F4 call is still running. The nested calls cannot come back
                ' into this branch, because the key codes TRText builds are letters or Space,
                ' never F4.
                TRText()
                Return

            Else
                ' This process scan runs on every key other than F2, F3 and F4, before any
                ' transliteration takes place. ProcessName carries no ".exe" suffix. Option
                ' Compare Text makes the name match ignore case.
                For Each clsProcess As Process In Process.GetProcesses()
                    ' This line only ever sets WoT to True; it becomes False only in the Enter
                    ' branch below. While a WorldOfTanks process is running, the next keystroke
                    ' after that branch sets WoT back to True.
                    If clsProcess.ProcessName = "WorldOfTanks" Then WoT = True
                    ' The Enter toggle needs four conditions at once: a Wow or WorldOfTanks
                    ' process is running, the key is Enter, enter_onoff is True and the game_mode
                    ' setting is True. Enter is not blocked, so the game still receives the key.
                    If (clsProcess.ProcessName = "Wow" Or clsProcess.ProcessName = "WorldOfTanks") And e.KeyCode = Keys.Enter And enter_onoff = True And My.Settings.game_mode = True Then

                        ' Switching state here updates five things together: the flag, the
                        ' pb_onoff image, the window title, the tray icon and, when show_ttp is
                        ' "on", a balloon tip.
                        If Transliter_enabled = False Then
                            ' The Enter toggle is one of two places that set WoT to True; the
                            ' other is the scan line above, which reacts only to a WorldOfTanks
                            ' process. When the matching process is Wow, this line alone turns the
                            ' Russian game-mode path on. It stays on until this branch switches
                            ' off again.
                            Transliter_enabled = True
                            pb_onoff.Image = My.Resources.on1
                            Me.Text = "Enabled"
                            Tray.Icon = My.Resources._on
                            ' The first argument of ShowBalloonTip is a timeout in milliseconds,
                            ' here 1000. show_ttp is compared with "on" under Option Compare Text,
                            ' so a stored "ON" or "On" also shows the tip.
                            If My.Settings.show_ttp = "on" Then Tray.ShowBalloonTip(1000, "Transliter", "ON", ToolTipIcon.Info)
                            WoT = True
                        Else
                            ' Switching off clears WoT. On the next keystroke the scan sets it to
                            ' True again if a WorldOfTanks process still exists. While
                            ' transliteration is off no table reads WoT, so the restored value
                            ' matters only after the next switch-on.
                            Transliter_enabled = False
                            pb_onoff.Image = My.Resources.off1
                            Me.Text = "Disabled"
                            Tray.Icon = My.Resources.off
                            If My.Settings.show_ttp = "on" Then Tray.ShowBalloonTip(1000, "Transliter", "OFF", ToolTipIcon.Info)
                            ' The same Enter press both flips the state and ends the handler. A
                            ' second Enter is needed to switch back, and each press is also
                            ' delivered to the game.
                            WoT = False
                        End If
                        ' Returning here means the Enter press never goes through a language
                        ' table, even when transliteration has just been switched on.
                        Return
                    End If
                Next


            End If


            ' Everything below runs only while transliteration is on. A key that matches no branch
            ' leaves e.Block False and reaches the application as typed. Most branches require
            ' Modifiers to be exactly None or exactly Shift, so Ctrl, Alt or a second modifier
            ' makes the key pass through.
            If Transliter_enabled = True Then

                ' Option Compare Text makes the translit_lang values match regardless of case.
                If My.Settings.translit_lang = "russian" Then 'russian ----------------------------------------'
                    ' Game-mode path. While WoT is True, the general table blocks S, Z, C and J
                    ' but sends nothing for them; it only records Ѕ-type first letters in
                    ' couldfollow. These branches then send the combined letter directly, with no
                    ' {BACKSPACE}, because nothing was typed that needs erasing. Example under
                    ' WoT: s then h sends only "ш". They run before the general table and return,
                    ' so no later branch reacts to the same key.
                    If WoT = True Then
                        ' Option Compare Text makes couldfollow = "С" true for a held lowercase с
                        ' as well. The Modifiers test is what picks the capital or the small
                        ' result.
                        If e.KeyCode = Keys.H And couldfollow = "С" And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                            ' Setting e.Block keeps the Latin key from reaching the application.
                            ' The replacement arrives through SendKeys instead.
                            e.Block = True
                            ' SendKeys treats + ^ % ~ ( ) { } [ ] as control characters. Every
                            ' string sent in these tables is either a plain letter or a key name
                            ' in braces, so none of them needs escaping. A new mapping that sends
                            ' one of those characters must wrap it in braces.
                            SendKeys.Send("Ш")
                            ' Ш is not one of the four letters RUWoT holds back. So the next key
                            ' in the table does not type anything extra before its own letter.
                            couldfollow = "Ш"
                            Return

                        ElseIf e.KeyCode = Keys.H And couldfollow = "с" And e.Modifiers = InputHelper.ModifierKeys.None Then
                            ' The plain-H branches ask for no modifier at all. Shift+H after a
                            ' held small с therefore falls to the branch above, because Option
                            ' Compare Text equates с with С, and gives capital Ш. In this block
                            ' the case of the result follows the H key, not the case of the held
                            ' letter.
                            e.Block = True
                            SendKeys.Send("ш")
                            couldfollow = "ш"
                            Return

                        ElseIf e.KeyCode = Keys.H And couldfollow = "З" And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                            ' Under WoT the Z key only recorded З and typed nothing, so z then h
                            ' sends Ж alone. Outside WoT the general branch further down has to
                            ' erase a typed З first.
                            e.Block = True
                            SendKeys.Send("Ж")
                            couldfollow = "Ж"
                            Return

                        ElseIf e.KeyCode = Keys.H And couldfollow = "з" And e.Modifiers = InputHelper.ModifierKeys.None Then
                            ' Same pair in lower case. Example under WoT: z, h sends nothing on z
                            ' and ж on h, so the screen shows one letter for two keys.
                            e.Block = True
                            SendKeys.Send("ж")
                            couldfollow = "ж"
                            Return

                        ElseIf e.KeyCode = Keys.H And couldfollow = "Ц" And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                            e.Block = True
                            ' Under WoT, C blocked the key and held Ц back without typing it. c
                            ' then h therefore gives Ч with nothing to erase.
                            SendKeys.Send("Ч")
                            couldfollow = "Ч"
                            Return

                        ElseIf e.KeyCode = Keys.H And couldfollow = "ц" And e.Modifiers = InputHelper.ModifierKeys.None Then
                            e.Block = True
                            SendKeys.Send("ч")
                            couldfollow = "ч"
                            Return
                        ElseIf e.KeyCode = Keys.A And couldfollow = "Й" And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                            ' Under WoT the J key only recorded Й, so j then Shift+A sends Я
                            ' directly. The single-letter A rules in the general table skip Й and
                            ' й, but this block runs first and returns, so they never see the key.
                            e.Block = True
                            SendKeys.Send("Я")
                            couldfollow = "Я"
                            Return
                        ElseIf e.KeyCode = Keys.A And couldfollow = "й" And e.Modifiers = InputHelper.ModifierKeys.None Then
                            ' Example under WoT: j, a sends nothing on j and я on a. Outside WoT
                            ' the same keys send й, then {BACKSPACE} and я from the later branch.
                            e.Block = True
                            SendKeys.Send("я")
                            couldfollow = "я"
                            Return
                        ElseIf e.KeyCode = Keys.U And couldfollow = "Й" And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                            ' Under WoT, j then u gives Ю the same way. The general U rules
                            ' further down also skip Й, and outside WoT that sends the key on to
                            ' the j+u branch, which erases the typed й.
                            e.Block = True
                            SendKeys.Send("Ю")
                            couldfollow = "Ю"
                            Return
                        ElseIf e.KeyCode = Keys.U And couldfollow = "й" And e.Modifiers = InputHelper.ModifierKeys.None Then
                            ' This is the last case the WoT block handles. Any other key under WoT
                            ' falls into the general table, where RUWoT first types a held С, З, Ц
                            ' or Й before the new letter.
                            e.Block = True
                            SendKeys.Send("ю")
                            couldfollow = "ю"
                            Return

                        End If
                    End If

                    ' The single-letter A rules skip Й (and, through Option Compare Text, й)
                    ' so that the j+a branches further down can take the key. Example
                    ' outside WoT: j, a gives й, then {BACKSPACE} and я.
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        ' RUWoT runs before the new letter is sent, so a letter held back under
                        ' WoT appears first and the screen order matches the key order. Example
                        ' under WoT: s, then Shift+A sends "с" from RUWoT and then "А". Outside
                        ' WoT RUWoT does nothing here.
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("А")
                        ' А starts no pair in this table. Once couldfollow holds it, the next key
                        ' takes its plain single-letter branch, whatever it is.
                        couldfollow = "А"
                        Return

                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        ' The plain-A exclusion names й and the Shift one names Й. Under Option
                        ' Compare Text each excludes both cases, so any A after J, with or without
                        ' Shift, goes on to the j+a branches below.
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("а")
                        couldfollow = "а"
                        Return

                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' B has no pair rule in this table, so its branches need no couldfollow
                        ' test. The same holds for V, G, D, E, I, K, L, M, N, P, R, T, F, W and Y,
                        ' whose branches look only at the key and the modifier.
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("Б")
                        couldfollow = "Б"
                        Return

                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("б")
                        couldfollow = "б"
                        Return

                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("В")
                        couldfollow = "В"
                        Return

                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("в")
                        couldfollow = "в"
                        Return


                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("Г")
                        couldfollow = "Г"
                        Return

                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("г")
                        couldfollow = "г"
                        Return

                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("Д")
                        couldfollow = "Д"
                        Return

                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("д")
                        couldfollow = "д"
                        Return

                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("Е")
                        couldfollow = "Е"
                        Return

                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("е")
                        couldfollow = "е"
                        Return

                    ElseIf e.KeyCode = gravasksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' gravasksign is the code chosen for the current layout at the top of the
                        ' handler. Under the ENU group it is OemSemicolon, so that key gives Ё
                        ' with Shift and ё without. The j+o branches below are a second route to
                        ' the same letter.
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("Ё")
                        couldfollow = "Ё"
                        Return

                    ElseIf e.KeyCode = gravasksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("ё")
                        couldfollow = "ё"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" Then
                        e.Block = True
                        ' Under WoT, RUWoT first types the held й, and the {BACKSPACE} that
                        ' follows erases it. The result is still a lone Ё or ё. Example under WoT:
                        ' j, Shift+O sends й, {BACKSPACE} and Ё.
                        RUWoT()
                        ' Unlike the H pairs below, this {BACKSPACE} has no WoT test. Both outside
                        ' and under WoT a й is on screen at this point: the J branch typed it
                        ' outside WoT, and RUWoT typed it just above under WoT.
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ё")
                        couldfollow = "Ё"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" Then
                        ' Under Option Compare Text, plain O after a capital Й also lands here and
                        ' gives small ё. The case of the O key picks the result.
                        e.Block = True
                        RUWoT()
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ё")
                        couldfollow = "ё"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "З" Then
                        ' Under WoT the top block has already taken Shift+H after З and returned.
                        ' In practice this branch runs only with WoT False, so RUWoT does nothing
                        ' and the {BACKSPACE} erases the З that the Z branch typed.
                        RUWoT()
                        If WoT = False Then SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ж")
                        couldfollow = "Ж"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "з" Then
                        ' Example outside WoT: z, h sends з on z, then {BACKSPACE} and ж on h. The
                        ' Х branches further down exclude з so that this pair is not pre-empted.
                        RUWoT()
                        e.Block = True
                        If WoT = False Then SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ж")
                        couldfollow = "ж"
                        Return


                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' Outside WoT, Z types З at once and records it. Under WoT nothing is
                        ' typed until the next key shows whether it completes ж. If it does not,
                        ' RUWoT types the З ahead of that key's letter.
                        RUWoT()
                        e.Block = True
                        If WoT = False Then SendKeys.Send("З")
                        couldfollow = "З"
                        Return

                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' Example under WoT: z, a sends nothing on z. On a, RUWoT types з and then
                        ' the A branch sends а.
                        RUWoT()
                        e.Block = True
                        If WoT = False Then SendKeys.Send("з")
                        couldfollow = "з"
                        Return


                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("И")
                        couldfollow = "И"
                        Return

                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("и")
                        couldfollow = "и"
                        Return

                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' J follows the same hold-back pattern under WoT as S, Z and C, because й
                        ' can start я, ю or ё. RUWoT's list of four letters and the four WoT tests
                        ' in the S, Z, C and J branches must stay in step. A letter that is held
                        ' but missing from RUWoT's list would never appear on screen.
                        RUWoT()
                        e.Block = True
                        If WoT = False Then SendKeys.Send("Й")
                        couldfollow = "Й"
                        Return

                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        ' Example outside WoT: j, u sends й on j, then {BACKSPACE} and ю on u.
                        ' Under WoT the same keys send only ю.
                        If WoT = False Then SendKeys.Send("й")
                        couldfollow = "й"
                        Return


                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' K to T below are plain one-key letters. Each calls RUWoT, sends its
                        ' letter and records it, and none of them takes part in a pair.
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("К")
                        couldfollow = "К"
                        Return

                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("к")
                        couldfollow = "к"
                        Return

                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Л")
                        couldfollow = "Л"
                        Return

                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("л")
                        couldfollow = "л"
                        Return

                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("М")
                        couldfollow = "М"
                        Return

                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("м")
                        couldfollow = "м"
                        Return

                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Н")
                        couldfollow = "Н"
                        Return

                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("н")
                        couldfollow = "н"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("О")
                        couldfollow = "О"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("о")
                        couldfollow = "о"
                        Return

                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("П")
                        couldfollow = "П"
                        Return

                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("п")
                        couldfollow = "п"
                        Return

                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Р")
                        couldfollow = "Р"
                        Return

                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("р")
                        couldfollow = "р"
                        Return

                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' Under WoT, s then s sends nothing on the first key. On the second, RUWoT
                        ' types the first с and the new one is held in turn, so each С stays one
                        ' key behind until a non-S key or Space arrives.
                        RUWoT()
                        e.Block = True
                        If WoT = False Then SendKeys.Send("С")
                        couldfollow = "С"
                        Return

                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        ' Outside WoT, с is typed at once and a following h erases it in the s+h
                        ' branch below.
                        If WoT = False Then SendKeys.Send("с")
                        couldfollow = "с"
                        Return


                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Т")
                        couldfollow = "Т"
                        Return

                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("т")
                        couldfollow = "т"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("У")
                        couldfollow = "У"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("у")
                        couldfollow = "у"
                        Return


                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Ф")
                        couldfollow = "Ф"
                        Return

                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("ф")
                        couldfollow = "ф"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Ц" And couldfollow <> "Ч" And couldfollow <> "З" And couldfollow <> "Ж" And couldfollow <> "С" And couldfollow <> "Ш" Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Х")
                        couldfollow = "Х"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "ц" And couldfollow <> "ч" And couldfollow <> "з" And couldfollow <> "ж" And couldfollow <> "с" And couldfollow <> "ш" Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("х")
                        couldfollow = "х"
                        Return


                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' C is the third hold-back letter under WoT. Outside WoT, Ц is typed and a
                        ' following h erases it in the c+h branch below.
                        RUWoT()
                        e.Block = True
                        If WoT = False Then SendKeys.Send("Ц")
                        couldfollow = "Ц"
                        Return

                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        If WoT = False Then SendKeys.Send("ц")
                        couldfollow = "ц"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Ц" Then
                        RUWoT()
                        If WoT = False Then SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ч")
                        couldfollow = "Ч"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ц" Then
                        RUWoT()
                        If WoT = False Then SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ч")
                        couldfollow = "ч"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "С" Then
                        RUWoT()
                        If WoT = False Then SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ш")
                        couldfollow = "Ш"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "с" Then
                        RUWoT()
                        If WoT = False Then SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ш")
                        couldfollow = "ш"
                        Return


                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' W gives Щ or щ with one key. No pair rule in this table produces щ, so W
                        ' needs no couldfollow test.
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Щ")
                        couldfollow = "Щ"
                        Return

                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("щ")
                        couldfollow = "щ"
                        Return


                    ElseIf e.KeyCode = itaesign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Ъ")
                        couldfollow = "Ъ"
                        Return

                    ElseIf e.KeyCode = itaesign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("ъ")
                        couldfollow = "ъ"
                        Return

                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Ы")
                        couldfollow = "Ы"
                        Return

                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("ы")
                        couldfollow = "ы"
                        Return

                    ElseIf e.KeyCode = qasksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Ь")
                        couldfollow = "Ь"
                        Return

                    ElseIf e.KeyCode = qasksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("ь")
                        couldfollow = "ь"
                        Return


                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Э")
                        couldfollow = "Э"
                        Return

                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("э")
                        couldfollow = "э"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" And couldfollow <> "Ю" Then
                        RUWoT()
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" And couldfollow <> "я" Then
                        ' Plain U after a capital Й also lands here under Option Compare Text and
                        ' gives small ю. The case of the U key decides the result.
                        RUWoT()
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return


                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return

                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        RUWoT()
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return


                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" And couldfollow <> "Я" Then
                        RUWoT()
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Я")
                        couldfollow = "Я"
                        Return

                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" And couldfollow <> "я" Then
                        ' This is the last letter branch of the Russian table. Keys with no branch
                        ' here, such as Q, X, digits or Enter, leave couldfollow unchanged and are
                        ' not blocked, so a held WoT letter stays held across them.
                        RUWoT()
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("я")
                        couldfollow = "я"
                        Return

                    ElseIf e.KeyCode = Keys.Space Then
                        RUWoT()
                        couldfollow = " "

                        Return
                    End If

                ElseIf My.Settings.translit_lang = "greek" Then 'greek ----------------------------------------'

                    ' The Greek table is a run of separate If blocks, not an ElseIf chain, and
                    ' most of them do not Return. Each test sees couldfollow as already changed by
                    ' the blocks above it during the same keystroke, so the order of blocks
                    ' matters. A block that skips a previous letter must stay above the block that
                    ' combines with that letter. Example: with couldfollow = "π", S skips the σ
                    ' block, which excludes π, and reaches the ψ block further down. If the ψ
                    ' block stood first, it would set couldfollow to ψ, and the σ block would then
                    ' fire as well on the same key.
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' These Greek blocks do not Return. After Α is sent, every later block
                        ' still tests the same A key, but none of them matches A, so nothing more
                        ' happens for this key.
                        e.Block = True
                        SendKeys.Send("Α")
                        couldfollow = "Α"
                    End If

                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("α")
                        couldfollow = "α"
                    End If

                    ' B gives β. Every block that tests only the key and the modifier can go
                    ' anywhere in the run, because no other block reacts to its key.
                    If e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Β")
                        couldfollow = "Β"
                    End If

                    If e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("β")
                        couldfollow = "β"
                    End If

                    If e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Γ")
                        couldfollow = "Γ"
                    End If

                    If e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("γ")
                        couldfollow = "γ"
                    End If

                    ' D gives δ. Greek has no pair that starts with δ, so the value recorded here
                    ' only serves as a reset for the next key.
                    If e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Δ")
                        couldfollow = "Δ"
                    End If
                    If e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("δ")
                        couldfollow = "δ"
                    End If

                    If e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ε")
                        couldfollow = "Ε"
                    End If

                    If e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ε")
                        couldfollow = "ε"
                    End If

                    ' Z gives ζ. X, not Z, gives ξ further down.
                    If e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ζ")
                        couldfollow = "Ζ"
                    End If

                    If e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ζ")
                        couldfollow = "ζ"
                    End If

                    ' The η rules skip Σ, ς, Τ and τ so that the t+h and c+h pairs below can take
                    ' H. These two blocks Return, so the later H blocks do not test the key again
                    ' after couldfollow becomes η.
                    If e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Σ" And couldfollow <> "Τ" Then
                        ' Under Option Compare Text, Shift+H after a small τ also fails the test
                        ' couldfollow <> "Τ", so the key skips this block. It then reaches the t+h
                        ' block below, which gives capital Θ. The case of the H key decides the
                        ' result.
                        e.Block = True
                        SendKeys.Send("Η")
                        couldfollow = "Η"

                        Return
                    End If
                    ' Example: h after α gives η and returns. The same h after τ skips this block
                    ' and reaches the t+h block, which erases the τ.
                    If e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "ς" And couldfollow <> "τ" Then
                        e.Block = True
                        SendKeys.Send("η")
                        couldfollow = "η"
                        Return
                    End If

                    ' The t+h pair erases τ and sends θ. U further down gives the same letter in
                    ' one key.
                    If e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Τ" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Θ")
                        couldfollow = "Θ"
                    End If

                    If e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "τ" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("θ")
                        couldfollow = "θ"
                    End If

                    ' U is a single-key route to θ or Θ.
                    If e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' U needs no {BACKSPACE}, because it types θ directly instead of rewriting
                        ' a τ already on screen.
                        e.Block = True
                        SendKeys.Send("Θ")
                        couldfollow = "Θ"
                    End If

                    If e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("θ")
                        couldfollow = "θ"
                    End If


                    If e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ι")
                        couldfollow = "Ι"
                    End If

                    If e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ι")
                        couldfollow = "ι"
                    End If

                    If e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Κ")
                        couldfollow = "Κ"
                    End If

                    If e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("κ")
                        couldfollow = "κ"
                    End If

                    If e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Λ")
                        couldfollow = "Λ"
                    End If

                    If e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("λ")
                        couldfollow = "λ"
                    End If

                    If e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Μ")
                        couldfollow = "Μ"
                    End If

                    If e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("μ")
                        couldfollow = "μ"
                    End If

                    If e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ν")
                        couldfollow = "Ν"
                    End If

                    If e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ν")
                        couldfollow = "ν"
                    End If

                    ' X gives ξ. The Greek χ comes only from the c+h pair or Shift+S then Shift+H,
                    ' not from X.
                    If e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ξ")
                        couldfollow = "Ξ"
                    End If

                    If e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ξ")
                        couldfollow = "ξ"
                    End If

                    ' O gives ο. Ω and ω come from W at the end of the run.
                    If e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ο")
                        couldfollow = "Ο"
                    End If

                    If e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ο")
                        couldfollow = "ο"
                    End If

                    If e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Π")
                        couldfollow = "Π"
                    End If

                    ' P records π. The σ block then excludes π, and the ψ block matches it. Both
                    ' tests rely on this exact value.
                    If e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("π")
                        couldfollow = "π"
                    End If

                    If e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ρ")
                        couldfollow = "Ρ"
                    End If

                    If e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ρ")
                        couldfollow = "ρ"
                    End If

                    ' The σ rules skip Π and π so that p+s reaches the ψ block further down.
                    If e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Π" Then
                        e.Block = True
                        SendKeys.Send("Σ")
                        couldfollow = "Σ"
                    End If

                    ' Example: p, s sends π on p. On s this block is skipped, and the ψ block
                    ' below erases π and sends ψ.
                    If e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "π" Then
                        e.Block = True
                        SendKeys.Send("σ")
                        couldfollow = "σ"
                    End If

                    ' Shift+C gives Σ, the same as Shift+S. Plain C gives the final form ς. The χ
                    ' rules below test couldfollow for Σ or ς.
                    If e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' Shift+C and Shift+S both record Σ, so Shift+H after either reaches the Χ
                        ' block.
                        e.Block = True
                        SendKeys.Send("Σ")
                        couldfollow = "Σ"
                    End If

                    ' Plain C records ς, which the η block excludes and the χ block matches. So c,
                    ' h gives ς, then {BACKSPACE} and χ.
                    If e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ς")
                        couldfollow = "ς"
                    End If

                    ' T records τ or Τ. Both the η blocks and the t+h blocks test for it, and the
                    ' t+h blocks stand above this one so that they see the previous key's letter,
                    ' not this one's.
                    If e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Τ")
                        couldfollow = "Τ"
                    End If

                    If e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("τ")
                        couldfollow = "τ"
                    End If

                    ' Y gives υ. Greek J, Q and V have no block, so those keys pass through as
                    ' Latin letters and leave couldfollow as it was.
                    If e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Υ")
                        couldfollow = "Υ"
                    End If

                    If e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("υ")
                        couldfollow = "υ"
                    End If

                    ' F gives φ. No pair uses φ.
                    If e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Φ")
                        couldfollow = "Φ"
                    End If

                    If e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("φ")
                        couldfollow = "φ"
                    End If


                    ' The c+h pair (or Shift+S then Shift+H) erases the sigma and sends Χ or χ.
                    If e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Σ" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Χ")
                        couldfollow = "Χ"
                    End If

                    ' Example: c, h sends ς, then {BACKSPACE} and χ. A plain s, h sends σ and then
                    ' η, because the plain η block excludes only ς and τ.
                    If e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ς" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("χ")
                        couldfollow = "χ"
                    End If


                    ' The p+s pair erases π and sends ψ. This block relies on the σ block above
                    ' having skipped the key.
                    If e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Π" Then
                        ' Example: Shift+P, Shift+S sends Π, then {BACKSPACE} and Ψ. The Shift σ
                        ' block above skipped the key because couldfollow was Π.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ψ")
                        couldfollow = "Ψ"
                    End If

                    If e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "π" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ψ")
                        couldfollow = "ψ"
                    End If

                    ' W gives ω. This block sits last among the letters, and no earlier block
                    ' reacts to W.
                    If e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ω")
                        couldfollow = "Ω"
                    End If

                    If e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ω")
                        couldfollow = "ω"
                    End If

                    ' Space clears couldfollow so that no pair forms across the gap. The space
                    ' itself is not blocked and is typed.
                    If e.KeyCode = Keys.Space Then
                        couldfollow = " "
                    End If

                ElseIf My.Settings.translit_lang = "lithuanian" Then 'lithuanian ----------------------------------------'

                    ' The Lithuanian table works on Latin text that has already been typed. Base
                    ' letters are not blocked, so the Latin letter reaches the application and
                    ' only couldfollow records it. A second key then erases that letter and sends
                    ' the accented form. Doubling a, e, i or u gives ą, ę, į or ų. An x after c,
                    ' e, s, u or z gives č, ė, š, ū or ž. Examples: a, a types "a", then
                    ' {BACKSPACE} and "ą"; c, x types "c", then {BACKSPACE} and "č".
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "A" Then
                        ' Under Option Compare Text, Shift+A after a small a also lands here. a,
                        ' Shift+A types "a", then {BACKSPACE} and Ą, so the case comes from the
                        ' second key.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ą")
                        couldfollow = "Ą"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' The first A is not blocked. Only couldfollow records it, so ordinary
                        ' Latin text types normally until a pair forms.
                        couldfollow = "A"

                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "a" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ą")
                        couldfollow = "ą"
                        ' After ą, couldfollow holds ą. Option Compare Text still treats accented
                        ' and plain letters as different, so a third a fails this test, is typed,
                        ' and starts a new pair.
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None Then
                        couldfollow = "a"


                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "C" Then
                        ' Example: c, Shift+X types "c", then {BACKSPACE} and Č. The C recorded in
                        ' either case satisfies this test under Option Compare Text, and the X
                        ' key's modifier decides the case.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Č")
                        couldfollow = "Č"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' C is recorded but starts no doubling pair. Only an x after it forms č.
                        couldfollow = "C"

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "c" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("č")
                        couldfollow = "č"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        couldfollow = "c"


                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "E" Then
                        ' e, e gives ę here. e, x gives ė further down. Both rules test the same
                        ' recorded "e", and only the second key tells them apart.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ę")
                        couldfollow = "Ę"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        couldfollow = "E"

                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "e" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ę")
                        couldfollow = "ę"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' A plain E recorded here can still become ė if the next key is X. The X
                        ' branches for E come after these E branches, and there is no conflict
                        ' because they test a different key.
                        couldfollow = "e"

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "E" Then
                        ' Example: Shift+E, Shift+X types "E", then {BACKSPACE} and Ė. couldfollow
                        ' becomes Ė, so a further x finds no rule and resets couldfollow through
                        ' the final branch.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ė")
                        couldfollow = "Ė"

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "e" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ė")
                        couldfollow = "ė"


                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "I" Then
                        ' i, i types "i", then {BACKSPACE} and į. i, x has no rule, so the x is
                        ' typed and resets couldfollow.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Į")
                        couldfollow = "Į"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        couldfollow = "I"

                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "i" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("į")
                        couldfollow = "į"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None Then
                        couldfollow = "i"

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "S" Then
                        ' s, x types "s", then {BACKSPACE} and š. The S key's own recording
                        ' branches come after every pair branch, because S starts no doubling
                        ' pair.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Š")
                        couldfollow = "Š"
                        Return

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "s" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("š")
                        couldfollow = "š"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "U" Then
                        ' u, u gives ų. u, x gives ū in the branches below. Both depend on the
                        ' recorded "u" or "U".
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ų")
                        couldfollow = "Ų"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        couldfollow = "U"

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "u" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ų")
                        couldfollow = "ų"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None Then
                        couldfollow = "u"


                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "U" Then
                        ' Example: Shift+U, Shift+X types "U", then {BACKSPACE} and Ū. As with Ė,
                        ' this rewrite records Ū, which no later rule matches.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ū")
                        couldfollow = "Ū"

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "u" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ū")
                        couldfollow = "ū"


                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Z" Then
                        ' z, x types "z", then {BACKSPACE} and ž. Z has no doubling rule, so z, z
                        ' simply types two z's and records z.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ž")
                        couldfollow = "Ž"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        couldfollow = "Z"
                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "z" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ž")
                        couldfollow = "ž"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' Example: a, x finds no rule for x after a. The x falls to the final
                        ' branch, which resets couldfollow to " ", and it is typed as x.
                        couldfollow = "z"

                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        couldfollow = "S"
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' Shift is left out of the reset below because holding Shift sends its own
                        ' key-down before the letter. Without that exception, Shift+A after A
                        ' would find couldfollow already reset to " ", and no capital pair could
                        ' form.
                        couldfollow = "s"
                    ElseIf e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.LShiftKey And e.KeyCode <> Keys.RShiftKey Then
                        ' Any other key but Shift (b, a digit, Space) ends the letter, so that the
                        ' next a, e, i, u or x does not rewrite what was typed after it.
                        couldfollow = " "
                    End If

                ElseIf My.Settings.translit_lang = "hebrew" Then 'hebrew ----------------------------------------'
                    ' The Hebrew table has no Shift branches, so every key pressed with Shift
                    ' passes through. Plain A gives א, except after א, ק or ח. In those cases the
                    ' branches below turn the previous letter into ע, כ or ה. Examples: h, a gives
                    ' ח, then {BACKSPACE} and ה; k, a gives כ; a, a gives ע.
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "א" And couldfollow <> "ק" And couldfollow <> "ח" Then
                        ' Because the exclusions sit in this first branch, the a-pair branches for
                        ' ה, כ and ע can stand anywhere lower in the chain. No earlier branch
                        ' takes an A that follows א, ק or ח.
                        e.Block = True
                        SendKeys.Send("א")
                        couldfollow = "א"
                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' B, G and D give ב, ג and ד. None of them starts a pair.
                        e.Block = True
                        SendKeys.Send("ב")
                        couldfollow = "ב"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ג")
                        couldfollow = "ג"
                        Return
                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ד")
                        couldfollow = "ד"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ח" Then
                        ' Example: h, a sends ח on h, then {BACKSPACE} and ה on a.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ה")
                        couldfollow = "ה"
                        Return
                    ElseIf (e.KeyCode = Keys.V Or e.KeyCode = Keys.O) And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' The parentheses make the modifier test apply to both keys, so V and O
                        ' each give ו only when pressed with no modifier.
                        e.Block = True
                        SendKeys.Send("ו")
                        couldfollow = "ו"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ז")
                        couldfollow = "ז"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "ס" Then
                        e.Block = True
                        SendKeys.Send("ח")
                        couldfollow = "ח"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ת" Then
                        ' Example: t, t sends ת, then {BACKSPACE} and ט. The plain T branch stands
                        ' below this one and has no couldfollow test, so moving it above would
                        ' make this pair unreachable.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ט")
                        couldfollow = "ט"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("י")
                        couldfollow = "י"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ק" Then
                        ' Example: k, a sends ק on k, then {BACKSPACE} and כ on a.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("כ")
                        couldfollow = "כ"
                        Return
                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ל")
                        couldfollow = "ל"
                        Return
                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("מ")
                        couldfollow = "מ"
                        Return
                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("נ")
                        couldfollow = "נ"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "פ" And couldfollow <> "צ" And couldfollow <> "מ" And couldfollow <> "נ" And couldfollow <> "ק" Then
                        ' S gives ס unless the last letter is פ, צ, מ, נ or ק. Each of those is
                        ' turned into its final form by an s in the branches further down.
                        e.Block = True
                        SendKeys.Send("ס")
                        couldfollow = "ס"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "א" Then
                        ' Example: a, a sends א on the first a, then {BACKSPACE} and ע on the
                        ' second.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ע")
                        couldfollow = "ע"
                        Return
                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' F, C and K give פ, צ and ק. Each also begins an s-pair for a final form
                        ' below.
                        e.Block = True
                        SendKeys.Send("פ")
                        couldfollow = "פ"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("צ")
                        couldfollow = "צ"
                        Return
                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ק")
                        couldfollow = "ק"
                        Return
                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' R gives ר. Hebrew E, J, P, Q, U, W, X and Y have no branch, so they pass
                        ' through as Latin letters and leave couldfollow unchanged.
                        e.Block = True
                        SendKeys.Send("ר")
                        couldfollow = "ר"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ס" Then
                        ' Example: s, h sends ס, then {BACKSPACE} and ש. The plain H branch above
                        ' excludes ס so that this branch receives the key.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ש")
                        couldfollow = "ש"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' T records ת so that a second t can turn it into ט in the branch above.
                        e.Block = True
                        SendKeys.Send("ת")
                        couldfollow = "ת"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "פ" Then
                        ' Example: f, s sends פ, then {BACKSPACE} and ף.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ף")
                        couldfollow = "ף"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "צ" Then
                        ' Example: c, s sends צ, then {BACKSPACE} and ץ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ץ")
                        couldfollow = "ץ"
                        Return

                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "מ" Then
                        ' Example: m, s sends מ, then {BACKSPACE} and ם.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ם")
                        couldfollow = "ם"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "נ" Then
                        ' Example: n, s sends נ, then {BACKSPACE} and ן.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ן")
                        couldfollow = "ן"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ק" Then
                        ' Example: k, s sends ק, then {BACKSPACE} and ך. After כ from k, a the S
                        ' branch is no longer excluded, so s gives ס.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ך")
                        couldfollow = "ך"
                        Return
                    ElseIf e.KeyCode = Keys.Space Then
                        ' Space is not blocked and resets couldfollow, so no final form or a-pair
                        ' can reach back across a word gap.
                        couldfollow = " "
                    End If

                ElseIf My.Settings.translit_lang = "ukrainian" Then
                    'ukrainian ----------------------------------------'
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        ' The Ukrainian table has no WoT path and never calls RUWoT. Every letter
                        ' is sent at once, and each pair erases the first letter with {BACKSPACE}.
                        e.Block = True
                        SendKeys.Send("А")
                        couldfollow = "А"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("а")
                        ' Example: j, a sends й, then {BACKSPACE} and я from the j+a branch
                        ' further down, which this exclusion lets through.
                        couldfollow = "а"

                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Б")
                        couldfollow = "Б"
                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("б")
                        couldfollow = "б"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("В")
                        couldfollow = "В"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("в")
                        couldfollow = "в"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Г")
                        couldfollow = "Г"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("г")
                        couldfollow = "г"
                        Return
                    ElseIf e.KeyCode = itaesign And String.Compare(couldfollow, "Г") = 0 Then
                        ' There is no modifier test, and String.Compare matches case exactly. So
                        ' the held letter decides the case: Shift+G then itaesign gives Ґ, and g
                        ' then Shift+itaesign gives ґ. itaesign after any other letter matches no
                        ' branch and is not blocked.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ґ")
                        couldfollow = "Ґ"
                        Return
                    ElseIf e.KeyCode = itaesign And String.Compare(couldfollow, "г") = 0 Then
                        ' Example with the ENU group: g, then the OemCloseBrackets key sends г,
                        ' then {BACKSPACE} and ґ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ґ")
                        couldfollow = "ґ"
                        Return


                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Д")
                        couldfollow = "Д"
                        Return
                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("д")
                        couldfollow = "д"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("Е")
                        couldfollow = "Е"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("е")
                        couldfollow = "е"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" Then
                        ' Example: Shift+J, Shift+E sends Й, then {BACKSPACE} and Є.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Є")
                        couldfollow = "Є"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" Then
                        ' Under Option Compare Text, plain E after a capital Й also lands here and
                        ' gives small є. The E key's modifier decides the case.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("є")
                        couldfollow = "є"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "З" Then
                        ' Example: z, Shift+H sends з on z. Option Compare Text lets this Shift
                        ' branch match the small з, so the result is {BACKSPACE} and Ж.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ж")
                        couldfollow = "Ж"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "з" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ж")
                        couldfollow = "ж"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("З")
                        couldfollow = "З"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("з")
                        couldfollow = "з"
                        Return
                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' In this table Y gives И/и, while the Russian table maps Y to Ы/ы.
                        ' Ukrainian has no key for ы.
                        e.Block = True
                        SendKeys.Send("И")
                        couldfollow = "И"
                        Return
                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("и")
                        couldfollow = "и"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("І")
                        couldfollow = "І"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("і")
                        couldfollow = "і"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ї")
                        couldfollow = "Ї"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ї")
                        couldfollow = "ї"
                        Return

                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' J types Й at once. Every j-pair in this table then erases it.
                        e.Block = True
                        SendKeys.Send("Й")
                        couldfollow = "Й"
                        Return
                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("й")
                        couldfollow = "й"
                        Return
                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("К")
                        couldfollow = "К"
                        Return
                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("к")
                        couldfollow = "к"
                        Return
                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Л")
                        couldfollow = "Л"
                        Return
                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("л")
                        couldfollow = "л"
                        Return
                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("М")
                        couldfollow = "М"
                        Return
                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("м")
                        couldfollow = "м"
                        Return
                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Н")
                        couldfollow = "Н"
                        Return
                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("н")
                        couldfollow = "н"
                        Return
                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Ё" Then
                        e.Block = True
                        SendKeys.Send("О")
                        couldfollow = "О"
                        Return
                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "ё" Then
                        e.Block = True
                        SendKeys.Send("о")
                        couldfollow = "о"
                        Return
                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("П")
                        couldfollow = "П"
                        Return
                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("п")
                        couldfollow = "п"
                        Return
                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Р")
                        couldfollow = "Р"
                        Return
                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("р")
                        couldfollow = "р"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("С")
                        couldfollow = "С"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("с")
                        couldfollow = "с"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Т")
                        couldfollow = "Т"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("т")
                        couldfollow = "т"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("У")
                        couldfollow = "У"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("у")
                        couldfollow = "у"
                        Return
                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ф")
                        couldfollow = "Ф"
                        Return
                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ф")
                        couldfollow = "ф"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Ц" And couldfollow <> "Ч" And couldfollow <> "З" And couldfollow <> "Ж" And couldfollow <> "С" And couldfollow <> "Ш" Then
                        e.Block = True
                        SendKeys.Send("Х")
                        couldfollow = "Х"

                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "ц" And couldfollow <> "ч" And couldfollow <> "з" And couldfollow <> "ж" And couldfollow <> "с" And couldfollow <> "ш" Then
                        e.Block = True
                        SendKeys.Send("х")
                        couldfollow = "х"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ц")
                        couldfollow = "Ц"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ц")
                        couldfollow = "ц"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Ц" Then
                        ' Example: c, h sends ц, then {BACKSPACE} and ч.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ч")
                        couldfollow = "Ч"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ц" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ч")
                        couldfollow = "ч"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "С" Then
                        ' Example: Shift+S, Shift+H sends С, then {BACKSPACE} and Ш.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ш")
                        couldfollow = "Ш"

                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "с" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ш")
                        couldfollow = "ш"
                        Return
                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Щ")
                        couldfollow = "Щ"
                        Return
                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("щ")
                        couldfollow = "щ"
                        Return
                    ElseIf e.KeyCode = qasksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ь")
                        couldfollow = "Ь"
                        Return
                    ElseIf e.KeyCode = qasksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ь")
                        couldfollow = "ь"
                        Return
                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Э")
                        couldfollow = "Э"
                        Return
                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("э")
                        couldfollow = "э"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" And couldfollow <> "Ю" Then
                        ' Example: j, u sends й, then {BACKSPACE} and ю. The U branches above skip
                        ' Й and й for this.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" And couldfollow <> "я" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return
                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' semicolonksign gives ю in one key as an alternative to j+u.
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return
                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" And couldfollow <> "Я" Then
                        ' Example: Shift+J, Shift+A sends Й, then {BACKSPACE} and Я.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Я")
                        couldfollow = "Я"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" And couldfollow <> "я" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("я")
                        couldfollow = "я"
                        Return
                    ElseIf e.KeyCode = Keys.Space Then
                        ' Space is not blocked and resets couldfollow, so j at the end of one word
                        ' cannot pair with a at the start of the next.
                        couldfollow = " "
                    End If

                ElseIf My.Settings.translit_lang = "armenian" Then 'armenian'

                    ' In Armenian most letters take one key. A qasksign press after a letter turns
                    ' it into a related letter: e→է, y→ը, t→թ, c→ծ, d→ձ, r→ռ, p→փ, o→օ. An h after
                    ' j, g, s or c gives ժ, ղ, շ or չ. The qasksign rules use String.Compare, so
                    ' they match case exactly and ignore Shift. A qasksign press that follows none
                    ' of the listed letters is not blocked.
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' Capital and small Armenian letters come from Shift and plain keys. All
                        ' 26 Latin letters have a branch in this table, so no letter key passes
                        ' through unchanged while it is active.
                        e.Block = True
                        SendKeys.Send("Ա")
                        couldfollow = "Ա"
                        Return

                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ա")
                        couldfollow = "ա"
                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Բ")
                        couldfollow = "Բ"
                        Return

                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("բ")
                        couldfollow = "բ"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Գ")
                        couldfollow = "Գ"
                        Return

                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("գ")
                        couldfollow = "գ"
                        Return

                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Դ")
                        couldfollow = "Դ"
                        Return

                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("դ")
                        couldfollow = "դ"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ե")
                        couldfollow = "Ե"
                        Return

                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ե")
                        couldfollow = "ե"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Զ")
                        couldfollow = "Զ"
                        Return

                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("զ")
                        couldfollow = "զ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Ե") = 0 Then
                        ' Example: e, qasksign sends ե, then {BACKSPACE} and է. The qasksign rules
                        ' are ElseIf tests on the key and the held letter only, so their position
                        ' in the chain relative to letter branches does not matter.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Է")
                        couldfollow = "Է"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "ե") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("է")
                        couldfollow = "է"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Յ") = 0 Then
                        ' Y gives յ further down. Y then qasksign turns it into ը.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ը")
                        couldfollow = "Ը"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "յ") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ը")
                        couldfollow = "ը"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Տ") = 0 Then
                        ' t, qasksign gives թ. t, w gives ճ further down. Both start from the same
                        ' held տ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Թ")
                        couldfollow = "Թ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "տ") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("թ")
                        couldfollow = "թ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Ջ" Then
                        ' This j+h branch uses =, not String.Compare, so under Option Compare Text
                        ' the H key's modifier picks the case. It stands above the Հ branch, which
                        ' does not exclude Ջ, so the order is what lets the pair form.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ժ")
                        couldfollow = "Ժ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ջ" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ժ")
                        couldfollow = "ժ"
                        Return

                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ի")
                        couldfollow = "Ի"
                        Return

                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ի")
                        couldfollow = "ի"
                        Return
                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Լ")
                        couldfollow = "Լ"
                        Return

                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("լ")
                        couldfollow = "լ"
                        Return
                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' X gives խ. No pair uses it.
                        e.Block = True
                        SendKeys.Send("Խ")
                        couldfollow = "Խ"
                        Return

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("խ")
                        couldfollow = "խ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Ց") = 0 Then
                        ' Example: c, qasksign sends ց, then {BACKSPACE} and ծ. c, h gives չ
                        ' further down instead.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ծ")
                        couldfollow = "Ծ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "ց") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ծ")
                        couldfollow = "ծ"
                        Return
                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' K gives կ. No pair uses կ.
                        e.Block = True
                        SendKeys.Send("Կ")
                        couldfollow = "Կ"
                        Return
                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("կ")
                        couldfollow = "կ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Գ" And couldfollow <> "Ս" And couldfollow <> "Ց" Then
                        ' H gives հ unless the last letter is Գ, Ս or Ց. Each of those has a pair
                        ' branch below. Ջ needs no place in this list because the j+h branch above
                        ' already took it.
                        e.Block = True
                        SendKeys.Send("Հ")
                        couldfollow = "Հ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "գ" And couldfollow <> "ս" And couldfollow <> "ց" Then
                        e.Block = True
                        SendKeys.Send("հ")
                        couldfollow = "հ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Դ") = 0 Then
                        ' Example: d, qasksign sends դ, then {BACKSPACE} and ձ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ձ")
                        couldfollow = "Ձ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "դ") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ձ")
                        couldfollow = "ձ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And String.Compare(couldfollow, "Գ") = 0 Then
                        ' String.Compare requires the held letter to match exactly. Shift+G then
                        ' Shift+H gives Ղ, and g then h gives ղ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ղ")
                        couldfollow = "Ղ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And String.Compare(couldfollow, "գ") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ղ")
                        couldfollow = "ղ"
                        Return
                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.Shift And String.Compare(couldfollow, "Տ") = 0 Then
                        ' Example: t, w sends տ, then {BACKSPACE} and ճ. The plain W branch
                        ' further down gives ւ and has no couldfollow test, so this pair must stay
                        ' above it.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ճ")
                        couldfollow = "Ճ"
                        Return

                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.None And String.Compare(couldfollow, "տ") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ճ")
                        couldfollow = "ճ"
                        Return
                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Մ")
                        couldfollow = "Մ"
                        Return

                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("մ")
                        couldfollow = "մ"
                        Return
                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' Y gives յ and records it for the y+qasksign rule above.
                        e.Block = True
                        SendKeys.Send("Յ")
                        couldfollow = "Յ"
                        Return

                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("յ")
                        couldfollow = "յ"
                        Return
                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ն")
                        couldfollow = "Ն"
                        Return

                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ն")
                        couldfollow = "ն"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And String.Compare(couldfollow, "Ս") = 0 Then
                        ' Example: s, h sends ս, then {BACKSPACE} and շ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Շ")
                        couldfollow = "Շ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And String.Compare(couldfollow, "ս") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("շ")
                        couldfollow = "շ"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' O gives ո and records it for the o+qasksign rule further down, which
                        ' gives օ.
                        e.Block = True
                        SendKeys.Send("Ո")
                        couldfollow = "Ո"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ո")
                        couldfollow = "ո"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Ց" Then
                        ' Example: c, h sends ց, then {BACKSPACE} and չ. The Հ branch above
                        ' excludes Ց for this.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Չ")
                        couldfollow = "Չ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ց" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("չ")
                        couldfollow = "չ"
                        Return
                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Պ")
                        couldfollow = "Պ"
                        Return
                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("պ")
                        couldfollow = "պ"
                        Return
                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' J gives ջ and records it for the j+h pair above.
                        e.Block = True
                        SendKeys.Send("Ջ")
                        couldfollow = "Ջ"
                        Return
                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ջ")
                        couldfollow = "ջ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Ր") = 0 Then
                        ' Example: r, qasksign sends ր, then {BACKSPACE} and ռ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ռ")
                        couldfollow = "Ռ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "ր") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ռ")
                        couldfollow = "ռ"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ս")
                        couldfollow = "Ս"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ս")
                        couldfollow = "ս"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Վ")
                        couldfollow = "Վ"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("վ")
                        couldfollow = "վ"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Տ")
                        couldfollow = "Տ"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("տ")
                        couldfollow = "տ"
                        Return
                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ր")
                        couldfollow = "Ր"
                        Return
                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ր")
                        couldfollow = "ր"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' C gives ց. It starts two pairs: ծ with qasksign and չ with h.
                        e.Block = True
                        SendKeys.Send("Ց")
                        couldfollow = "Ց"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ց")
                        couldfollow = "ց"
                        Return
                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' W gives ւ only when the last letter is not տ, because the t+w branch
                        ' above takes that case first.
                        e.Block = True
                        SendKeys.Send("Ւ")
                        couldfollow = "Ւ"
                        Return
                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ւ")
                        couldfollow = "ւ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Պ") = 0 Then
                        ' Example: p, qasksign sends պ, then {BACKSPACE} and փ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Փ")
                        couldfollow = "Փ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "պ") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("փ")
                        couldfollow = "փ"
                        Return
                    ElseIf e.KeyCode = Keys.Q And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ք")
                        couldfollow = "Ք"
                        Return
                    ElseIf e.KeyCode = Keys.Q And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ք")
                        couldfollow = "ք"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Ո") = 0 Then
                        ' Example: o, qasksign sends ո, then {BACKSPACE} and օ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Օ")
                        couldfollow = "Օ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "ո") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("օ")
                        couldfollow = "օ"
                        Return
                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ֆ")
                        couldfollow = "Ֆ"
                        Return
                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ֆ")
                        couldfollow = "ֆ"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        ' U sends two letters at once and records both. No rule tests a two-letter
                        ' couldfollow, so the next key takes its single-letter branch, and a
                        ' qasksign after U passes through.
                        SendKeys.Send("ՈՒ")
                        couldfollow = "ՈՒ"

                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ու")
                        couldfollow = "ու"

                        Return

                    ElseIf e.KeyCode = itaesign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' itaesign gives և only with no modifier. Shift+itaesign has no branch and
                        ' passes through.
                        e.Block = True
                        SendKeys.Send("և")
                        couldfollow = "և"
                        Return
                    ElseIf e.KeyCode = Keys.Space Then
                        ' Space is not blocked and resets couldfollow, so no qasksign or h rule
                        ' reaches back across it.
                        couldfollow = " "
                    End If

                ElseIf My.Settings.translit_lang = "belarusian" Then 'belarusian ----------------------------------------'

                    ' The Belarusian table has no WoT path and calls no RUWoT. Every pair erases
                    ' the letter it replaces with {BACKSPACE}.
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("А")
                        couldfollow = "А"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("а")
                        couldfollow = "а"
                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Б")
                        couldfollow = "Б"
                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("б")
                        couldfollow = "б"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("В")
                        couldfollow = "В"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("в")
                        couldfollow = "в"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Г")
                        couldfollow = "Г"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("г")
                        couldfollow = "г"
                        Return
                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Д")
                        couldfollow = "Д"
                        Return
                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("д")
                        couldfollow = "д"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Е")
                        couldfollow = "Е"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("е")
                        couldfollow = "е"
                        Return
                    ElseIf e.KeyCode = gravasksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' gravasksign gives Ё/ё in one key. The j+o branches just below give the
                        ' same letters in two.
                        e.Block = True
                        SendKeys.Send("Ё")
                        couldfollow = "Ё"
                        Return
                    ElseIf e.KeyCode = gravasksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ё")
                        couldfollow = "ё"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" Then
                        ' Example: j, Shift+O sends й, then {BACKSPACE} and Ё. These branches
                        ' stand above the plain O branches, which have no couldfollow test.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ё")
                        couldfollow = "Ё"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ё")
                        couldfollow = "ё"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "З" Then
                        ' Example: z, h sends з, then {BACKSPACE} and ж. Under Option Compare Text
                        ' the H key's modifier picks the case.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ж")
                        couldfollow = "Ж"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "з" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ж")
                        couldfollow = "ж"
                        Return

                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("З")
                        couldfollow = "З"
                        Return

                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("з")
                        couldfollow = "з"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("І")
                        couldfollow = "І"
                        Return

                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("і")
                        couldfollow = "і"
                        Return
                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' J types Й at once so that the later j+u, j+a and j+o pairs can erase it.
                        e.Block = True
                        SendKeys.Send("Й")
                        couldfollow = "Й"
                        Return

                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("й")
                        couldfollow = "й"
                        Return

                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("К")
                        couldfollow = "К"
                        Return

                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("к")
                        couldfollow = "к"
                        Return

                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Л")
                        couldfollow = "Л"
                        Return

                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("л")
                        couldfollow = "л"
                        Return

                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("М")
                        couldfollow = "М"
                        Return

                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("м")
                        couldfollow = "м"
                        Return

                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Н")
                        couldfollow = "Н"
                        Return

                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("н")
                        couldfollow = "н"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("О")
                        couldfollow = "О"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("о")
                        couldfollow = "о"
                        Return

                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("П")
                        couldfollow = "П"
                        Return

                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("п")
                        couldfollow = "п"
                        Return

                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Р")
                        couldfollow = "Р"
                        Return

                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("р")
                        couldfollow = "р"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("С")
                        couldfollow = "С"
                        Return

                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("с")
                        couldfollow = "с"
                        Return

                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Т")
                        couldfollow = "Т"
                        Return

                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("т")
                        couldfollow = "т"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("У")
                        couldfollow = "У"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("у")
                        couldfollow = "у"
                        Return

                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' W gives Ў/ў in this table, where the Russian and Ukrainian tables give
                        ' Щ/щ.
                        e.Block = True
                        SendKeys.Send("Ў")
                        couldfollow = "Ў"
                        Return

                    ElseIf e.KeyCode = Keys.W And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ў")
                        couldfollow = "ў"
                        Return


                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ф")
                        couldfollow = "Ф"
                        Return

                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ф")
                        couldfollow = "ф"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Ц" And couldfollow <> "Ч" And couldfollow <> "З" And couldfollow <> "Ж" And couldfollow <> "С" And couldfollow <> "Ш" Then
                        ' The same H exclusion list as in the Russian table. It clears the way for
                        ' the c+h and s+h pairs below and for the z+h pair above.
                        e.Block = True
                        SendKeys.Send("Х")
                        couldfollow = "Х"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "ц" And couldfollow <> "ч" And couldfollow <> "з" And couldfollow <> "ж" And couldfollow <> "с" And couldfollow <> "ш" Then
                        e.Block = True
                        SendKeys.Send("х")
                        couldfollow = "х"
                        Return


                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ц")
                        couldfollow = "Ц"
                        Return

                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ц")
                        couldfollow = "ц"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Ц" Then
                        ' Example: c, h sends ц, then {BACKSPACE} and ч.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ч")
                        couldfollow = "Ч"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ц" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ч")
                        couldfollow = "ч"
                        Return


                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "С" Then
                        ' Example: s, h sends с, then {BACKSPACE} and ш.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ш")
                        couldfollow = "Ш"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "с" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ш")
                        couldfollow = "ш"
                        Return

                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' Y gives Ы/ы, as in Russian.
                        e.Block = True
                        SendKeys.Send("Ы")
                        couldfollow = "Ы"
                        Return

                    ElseIf e.KeyCode = Keys.Y And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ы")
                        couldfollow = "ы"
                        Return

                    ElseIf e.KeyCode = qasksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' qasksign gives Ь/ь. Belarusian has no branch for itaesign, so that key
                        ' passes through.
                        e.Block = True
                        SendKeys.Send("Ь")
                        couldfollow = "Ь"
                        Return

                    ElseIf e.KeyCode = qasksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ь")
                        couldfollow = "ь"
                        Return


                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Э")
                        couldfollow = "Э"
                        Return

                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("э")
                        couldfollow = "э"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" And couldfollow <> "Ю" Then
                        ' Example: j, u sends й, then {BACKSPACE} and ю.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" And couldfollow <> "ю" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return


                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' semicolonksign gives ю in one key.
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return

                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return

                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" And couldfollow <> "Я" Then
                        ' Example: Shift+J, Shift+A sends Й, then {BACKSPACE} and Я.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Я")
                        couldfollow = "Я"
                        Return

                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" And couldfollow <> "я" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("я")
                        couldfollow = "я"
                        Return

                    ElseIf e.KeyCode = Keys.Space Then
                        ' Space is not blocked and resets couldfollow.
                        couldfollow = " "
                    End If

                ElseIf My.Settings.translit_lang = "georgian" Then 'georgian'


                    ' The Georgian table is caseless. Every branch requires no modifier, so any
                    ' key pressed with Shift passes through unchanged. Two pairs of Latin keys
                    ' share a letter: V or W gives ვ, and P or F gives ფ. A qasksign press after
                    ' ქ, ფ, თ, ც or ჩ gives კ, პ, ტ, წ or ჭ, whatever the modifiers.
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' Y is the only Latin letter with no branch here, so it passes through as
                        ' y.
                        e.Block = True
                        SendKeys.Send("ა")
                        couldfollow = "ა"
                        Return

                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ბ")
                        couldfollow = "ბ"
                        Return

                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("გ")
                        couldfollow = "გ"
                        Return

                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("დ")
                        couldfollow = "დ"
                        Return

                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ე")
                        couldfollow = "ე"
                        Return

                    ElseIf (e.KeyCode = Keys.V Or e.KeyCode = Keys.W) And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' The parentheses make the no-modifier test apply to both V and W.
                        e.Block = True
                        SendKeys.Send("ვ")
                        couldfollow = "ვ"
                        Return

                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "დ" Then
                        ' Z gives ზ unless the last letter is დ. The d+z branch lower down then
                        ' erases დ and sends ძ.
                        e.Block = True
                        SendKeys.Send("ზ")
                        couldfollow = "ზ"

                        Return

                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' T gives თ. It starts two pairs: ც with s and ტ with qasksign.
                        e.Block = True
                        SendKeys.Send("თ")
                        couldfollow = "თ"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ი")
                        couldfollow = "ი"
                        Return

                    ElseIf e.KeyCode = qasksign And couldfollow = "ქ" Then
                        ' Example: k, qasksign sends ქ, then {BACKSPACE} and კ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("კ")
                        couldfollow = "კ"
                        Return

                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ლ")
                        couldfollow = "ლ"
                        Return

                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("მ")
                        couldfollow = "მ"
                        Return

                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ნ")
                        couldfollow = "ნ"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ო")
                        couldfollow = "ო"
                        Return

                    ElseIf e.KeyCode = qasksign And couldfollow = "ფ" Then
                        ' Example: f or p, then qasksign, sends ფ, then {BACKSPACE} and პ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("პ")
                        couldfollow = "პ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ზ" Then
                        ' Example: z, h sends ზ, then {BACKSPACE} and ჟ. The ჰ branch at the end
                        ' has no couldfollow test, so every h-pair branch must stay above it.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ჟ")
                        couldfollow = "ჟ"
                        Return

                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("რ")
                        couldfollow = "რ"
                        Return

                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "თ" Then
                        ' S gives ს unless the last letter is თ. The t+s branch below then gives
                        ' ც.
                        e.Block = True
                        SendKeys.Send("ს")
                        couldfollow = "ს"
                        Return


                    ElseIf e.KeyCode = qasksign And couldfollow = "თ" Then
                        ' Example: t, qasksign sends თ, then {BACKSPACE} and ტ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ტ")
                        couldfollow = "ტ"
                        Return

                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("უ")
                        couldfollow = "უ"
                        Return

                    ElseIf (e.KeyCode = Keys.P Or e.KeyCode = Keys.F) And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' P and F both give ფ. Either one, followed by qasksign, becomes პ.
                        e.Block = True
                        SendKeys.Send("ფ")
                        couldfollow = "ფ"
                        Return

                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ქ")
                        couldfollow = "ქ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "გ" Then
                        ' Example: g, h sends გ, then {BACKSPACE} and ღ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ღ")
                        couldfollow = "ღ"
                        Return

                    ElseIf e.KeyCode = Keys.Q And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ყ")
                        couldfollow = "ყ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ს" Then

                        ' Example: s, h sends ს, then {BACKSPACE} and შ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("შ")
                        couldfollow = "შ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ც" Then

                        ' Example: c, h sends ც, then {BACKSPACE} and ჩ. A further qasksign then
                        ' turns ჩ into ჭ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ჩ")
                        couldfollow = "ჩ"
                        Return

                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' C gives ც in one key. t, s gives the same letter in two.
                        e.Block = True
                        SendKeys.Send("ც")
                        couldfollow = "ც"
                        Return


                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "თ" Then
                        ' Example: t, s sends თ, then {BACKSPACE} and ც. A following qasksign
                        ' gives წ, the same as after C.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ც")
                        couldfollow = "ც"
                        Return

                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "დ" Then
                        ' Example: d, z sends დ, then {BACKSPACE} and ძ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ძ")
                        couldfollow = "ძ"
                        Return

                    ElseIf e.KeyCode = qasksign And couldfollow = "ც" Then
                        ' Example: c, qasksign sends ც, then {BACKSPACE} and წ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("წ")
                        couldfollow = "წ"
                        Return

                    ElseIf e.KeyCode = qasksign And couldfollow = "ჩ" Then
                        ' Example: c, h, qasksign sends ც, then {BACKSPACE} and ჩ, then
                        ' {BACKSPACE} and ჭ. Each key rewrites the letter the previous key left.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ჭ")
                        couldfollow = "ჭ"
                        Return

                    ElseIf e.KeyCode = Keys.X And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' X gives ხ in one key. k, h gives the same letter through the branch
                        ' below.
                        e.Block = True
                        SendKeys.Send("ხ")
                        couldfollow = "ხ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "ქ" Then
                        ' Example: k, h sends ქ, then {BACKSPACE} and ხ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ხ")
                        couldfollow = "ხ"
                        Return
                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' J gives ჯ. No pair uses it.
                        e.Block = True
                        SendKeys.Send("ჯ")
                        couldfollow = "ჯ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' This catch-all H must stay last among the H branches. Placed any higher,
                        ' it would take the key before the z+h, g+h, s+h, c+h or k+h pairs could
                        ' test it.
                        e.Block = True
                        SendKeys.Send("ჰ")
                        couldfollow = "ჰ"
                        Return
                    ElseIf e.KeyCode = Keys.Space Then
                        ' Space is not blocked and resets couldfollow, so no pair or qasksign rule
                        ' reaches across it.
                        couldfollow = " "
                    End If

                ElseIf My.Settings.translit_lang = "tajik" Then 'tajik ----------------------------------------'
                    ' The Tajik table uses qasksign as a second-key mark after Г, Й, К, У, Х and
                    ' Ч. It has no branch for Q, W, X or Y, so those keys pass through.
                    If e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("А")
                        couldfollow = "А"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("а")
                        couldfollow = "а"
                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Б")
                        couldfollow = "Б"
                        Return
                    ElseIf e.KeyCode = Keys.B And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("б")
                        couldfollow = "б"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("В")
                        couldfollow = "В"
                        Return
                    ElseIf e.KeyCode = Keys.V And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("в")
                        couldfollow = "в"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Г")
                        couldfollow = "Г"
                        Return
                    ElseIf e.KeyCode = Keys.G And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("г")
                        couldfollow = "г"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Г") = 0 Then 'G+IsChar(qasksign)
                        ' Example: Shift+G, qasksign sends Г, then {BACKSPACE} and Ғ.
                        ' String.Compare needs the held letter's exact case, and the qasksign
                        ' key's own modifier is not tested.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ғ")
                        couldfollow = "Ғ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "г") = 0 Then 'g+IsChar(qasksign)

                        ' Example: g, qasksign sends г, then {BACKSPACE} and ғ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ғ")
                        couldfollow = "ғ"
                        Return

                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Д")
                        couldfollow = "Д"
                        Return
                    ElseIf e.KeyCode = Keys.D And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("д")
                        couldfollow = "д"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Е")
                        couldfollow = "Е"
                        Return
                    ElseIf e.KeyCode = Keys.E And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("е")
                        couldfollow = "е"
                        Return
                    ElseIf e.KeyCode = gravasksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ё")
                        couldfollow = "Ё"
                        Return
                    ElseIf e.KeyCode = gravasksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ё")
                        couldfollow = "ё"

                        Return
                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" Then
                        ' Example: Shift+J, Shift+O sends Й, then {BACKSPACE} and Ё.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ё")
                        couldfollow = "Ё"
                        Return
                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ё")
                        couldfollow = "ё"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "З" Then
                        ' Example: z, h sends з, then {BACKSPACE} and ж. The Х branches further
                        ' down exclude З for this.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ж")
                        couldfollow = "Ж"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "з" Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ж")
                        couldfollow = "ж"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("З")
                        couldfollow = "З"
                        Return
                    ElseIf e.KeyCode = Keys.Z And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("з")
                        couldfollow = "з"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("И")
                        couldfollow = "И"
                        Return
                    ElseIf e.KeyCode = Keys.I And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("и")
                        couldfollow = "и"
                        Return
                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' J types Й at once. It starts four rewrites: ё with o, ю with u, я with
                        ' a, and ӣ with qasksign.
                        e.Block = True
                        SendKeys.Send("Й")
                        couldfollow = "Й"
                        Return
                    ElseIf e.KeyCode = Keys.J And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("й")
                        couldfollow = "й"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Й") = 0 Then
                        ' Example: Shift+J, qasksign sends Й, then {BACKSPACE} and Ӣ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ӣ")
                        couldfollow = "Ӣ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "й") = 0 Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ӣ")
                        couldfollow = "ӣ"
                        Return
                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("К")
                        couldfollow = "К"
                        Return

                    ElseIf e.KeyCode = Keys.K And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("к")
                        couldfollow = "к"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "К") = 0 Then

                        ' Example: Shift+K, qasksign sends К, then {BACKSPACE} and Қ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Қ")
                        couldfollow = "Қ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "к") = 0 Then
                        ' Example: k, qasksign sends к, then {BACKSPACE} and қ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("қ")
                        couldfollow = "қ"
                        Return
                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Л")
                        couldfollow = "Л"
                        Return

                    ElseIf e.KeyCode = Keys.L And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("л")
                        couldfollow = "л"
                        Return
                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("М")
                        couldfollow = "М"
                        Return

                    ElseIf e.KeyCode = Keys.M And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("м")
                        couldfollow = "м"
                        Return
                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Н")
                        couldfollow = "Н"
                        Return
                    ElseIf e.KeyCode = Keys.N And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("н")
                        couldfollow = "н"
                        Return
                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("О")
                        couldfollow = "О"
                        Return

                    ElseIf e.KeyCode = Keys.O And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("о")
                        couldfollow = "о"
                        Return
                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("П")
                        couldfollow = "П"
                        Return
                    ElseIf e.KeyCode = Keys.P And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("п")
                        couldfollow = "п"
                        Return
                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Р")
                        couldfollow = "Р"
                        Return
                    ElseIf e.KeyCode = Keys.R And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("р")
                        couldfollow = "р"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("С")
                        couldfollow = "С"
                        Return
                    ElseIf e.KeyCode = Keys.S And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("с")
                        couldfollow = "с"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Т")
                        couldfollow = "Т"
                        Return
                    ElseIf e.KeyCode = Keys.T And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("т")
                        couldfollow = "т"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "Й" Then
                        e.Block = True
                        SendKeys.Send("У")
                        couldfollow = "У"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "й" Then
                        e.Block = True
                        SendKeys.Send("у")
                        couldfollow = "у"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "У") = 0 Then
                        ' Example: Shift+U, qasksign sends У, then {BACKSPACE} and Ӯ.
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("Ӯ")
                        couldfollow = "Ӯ"
                        Return
                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "у") = 0 Then
                        e.Block = True
                        SendKeys.Send("{BACKSPACE}")
                        SendKeys.Send("ӯ")
                        couldfollow = "ӯ"
                        Return
                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Ф")
                        couldfollow = "Ф"
                        Return

                    ElseIf e.KeyCode = Keys.F And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ф")
                        couldfollow = "ф"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' In Tajik, C is neither blocked nor transliterated. The Latin c reaches
                        ' the application, and couldfollow stores the Latin letter "C" or "c", not
                        ' the Cyrillic С. Only a following H uses it: that key erases the c and
                        ' sends Ч or ч. These Latin letters must stay Latin here and in the H
                        ' tests below, which also test the Cyrillic С for the s+h pair. Example:
                        ' c, h gives "c", then {BACKSPACE} and "ч". A further qasksign turns that
                        ' into ҷ.
                        couldfollow = "C"
                        Return
                    ElseIf e.KeyCode = Keys.C And e.Modifiers = InputHelper.ModifierKeys.None Then
                        ' Plain C records Latin "c" and returns without blocking, so the Latin c
                        ' is typed.
                        couldfollow = "c"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow <> "C" And couldfollow <> "З" And couldfollow <> "С" Then
                        ' Under Option Compare Text, Shift+H after a small Latin c fails the test
                        ' couldfollow <> "C" and skips this branch. It reaches the c+h branch
                        ' below, which gives capital Ч, so the H key's modifier decides the case.
                        e.Block = True
                        SendKeys.Send("Х")
                        couldfollow = "Х"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow <> "c" And couldfollow <> "з" And couldfollow <> "с" Then
                        ' Plain H gives х unless the last letter is c, з or с. Those three go to
                        ' the c+h, z+h and s+h branches.
                        e.Block = True
                        SendKeys.Send("х")
                        couldfollow = "х"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Х") = 0 Then
                        ' Example: Shift+H, qasksign sends Х, then {BACKSPACE} and Ҳ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ҳ")
                        couldfollow = "Ҳ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "х") = 0 Then
                        ' Example: h, qasksign sends х, then {BACKSPACE} and ҳ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ҳ")
                        couldfollow = "ҳ"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "C" Then
                        ' The {BACKSPACE} erases the Latin C that the unblocked C key typed, and Ч
                        ' replaces it.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ч")
                        couldfollow = "Ч"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "c" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ч")
                        couldfollow = "ч"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "Ч") = 0 Then
                        ' Example: Shift+C, Shift+H, qasksign types C, then sends {BACKSPACE} and
                        ' Ч, then {BACKSPACE} and Ҷ.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ҷ")
                        couldfollow = "Ҷ"
                        Return

                    ElseIf e.KeyCode = qasksign And String.Compare(couldfollow, "ч") = 0 Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ҷ")
                        couldfollow = "ҷ"
                        Return

                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "С" Then
                        ' Example: s, h sends с, then {BACKSPACE} and ш. This branch tests the
                        ' Cyrillic С that the S key recorded, not the Latin C.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ш")
                        couldfollow = "Ш"
                        Return
                    ElseIf e.KeyCode = Keys.H And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "с" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ш")
                        couldfollow = "ш"
                        Return
                    ElseIf e.KeyCode = itaesign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' itaesign gives Ъ/ъ, as in the Russian table.
                        e.Block = True
                        SendKeys.Send("Ъ")
                        couldfollow = "Ъ"
                        Return
                    ElseIf e.KeyCode = itaesign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ъ")
                        couldfollow = "ъ"
                        Return
                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        e.Block = True
                        SendKeys.Send("Э")
                        couldfollow = "Э"
                        Return
                    ElseIf e.KeyCode = quoteksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("э")
                        couldfollow = "э"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" Then
                        ' Example: j, u sends й, then {BACKSPACE} and ю.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return
                    ElseIf e.KeyCode = Keys.U And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return
                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.Shift Then
                        ' semicolonksign gives ю in one key.
                        e.Block = True
                        SendKeys.Send("Ю")
                        couldfollow = "Ю"
                        Return
                    ElseIf e.KeyCode = semicolonksign And e.Modifiers = InputHelper.ModifierKeys.None Then
                        e.Block = True
                        SendKeys.Send("ю")
                        couldfollow = "ю"
                        Return
                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.Shift And couldfollow = "Й" Then
                        ' Example: Shift+J, Shift+A sends Й, then {BACKSPACE} and Я. The A
                        ' branches at the top of the table skip Й for this.
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("Я")
                        couldfollow = "Я"
                        Return

                    ElseIf e.KeyCode = Keys.A And e.Modifiers = InputHelper.ModifierKeys.None And couldfollow = "й" Then
                        SendKeys.Send("{BACKSPACE}")
                        e.Block = True
                        SendKeys.Send("я")
                        couldfollow = "я"
                        Return


                    ElseIf e.KeyCode = Keys.Space Then
                        ' Space is not blocked and resets couldfollow, so a held Latin c or any
                        ' qasksign base cannot pair across a word gap.
                        couldfollow = " "
                    Else
                    End If
                Else
                End If

            Else
            End If

        End If
    End Sub

    ' One hook for the life of the form: every key-down and key-up of the system goes through it.
    Private WithEvents KeyboardHook As New KeyboardHook

    ' The last character sent, or the last Latin letter let through (see KeyboardHook_KeyDown).
    Friend couldfollow As String = " "
    ' WoT: the World of Tanks path of the Russian table. enter_onoff: game mode's Enter toggle.
    Friend WoT, Transliter_enabled, enter_onoff As Boolean

    ' Read anew on every key, so that a change of input language counts from the next key.
    Private ReadOnly Property myCurrentLanguage As InputLanguage
        Get
            Return InputLanguage.CurrentInputLanguage
        End Get
    End Property

    ' Asks the licence server whether the e-mail and serial are valid. Only its answer "valid"
    ' lets the handler run; any other answer, or an error, shows Log-In with that message.
    Public Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' enter_onoff is copied from the setting before the licence check. It is set even when the
        ' check fails and the handler stays gated by may_start.
        enter_onoff = My.Settings.game_mode
        Dim answer As String
        Try
            ' The Using block disposes the WebClient when the download ends, whether it returns or
            ' throws. DownloadString is synchronous, so Load does not finish until the server
            ' answers or the request fails.
            Using client As New Net.WebClient()
                ' The e-mail and serial go through Uri.EscapeDataString, so characters such as &,
                ' = or + in them stay inside their own query value and cannot add or split
                ' parameters.
                answer = client.DownloadString(My.Settings.licence_server & "?email=" & Uri.EscapeDataString(My.Settings.email) & "&serial=" & Uri.EscapeDataString(My.Settings.serial))
            End Using
        Catch ex As Exception
            ' On any exception the exception's message becomes the answer. It is then tested
            ' against "valid" like a server reply and shown as the message if it fails.
            answer = ex.Message
        End Try

        ' The = here is under Option Compare Text, so a reply of "VALID" or "Valid" also passes.
        ' Any extra character, such as a trailing newline, makes the reply differ and leaves
        ' may_start False.
        My.Settings.may_start = (answer = "valid")
        If My.Settings.may_start = True Then
            ' With may_start True, the key handler's whole body becomes reachable from the next
            ' keystroke.
            Me.Enabled = True
        Else
            Login.Show()
            ' Lb_msg shows the raw answer, so the user sees either the server's reply or the
            ' exception's message.
            Login.Lb_msg.Text = answer
        End If
    End Sub

    ' Switches transliteration on or off, with the same signs as the game-mode Enter toggle.
    Private Sub OnOff()
        ' OnOff flips the flag and updates the picture, title, tray icon, menu text and balloon
        ' tip together. It does not touch WoT or couldfollow.
        If Transliter_enabled = False Then
            Transliter_enabled = True
            pb_onoff.Image = My.Resources.on1
            Me.Text = "Enabled"
            Tray.Icon = My.Resources._on
            ' EnableDisable.Text names the action that the next use of that control would take. It
            ' reads "Disable" while transliteration is on and "Enable" while it is off.
            EnableDisable.Text = "Disable"
            If My.Settings.show_ttp = "on" Then Tray.ShowBalloonTip(1000, "Transliter", "ON", ToolTipIcon.Info)
        Else
            Transliter_enabled = False
            pb_onoff.Image = My.Resources.off1
            Me.Text = "Disabled"
            Tray.Icon = My.Resources.off
            EnableDisable.Text = "Enable"
            ' The balloon tip appears only when show_ttp is "on", compared without regard to case
            ' under Option Compare Text.
            If My.Settings.show_ttp = "on" Then Tray.ShowBalloonTip(1000, "Transliter", "OFF", ToolTipIcon.Info)
        End If
    End Sub

    ' Types the text on the clipboard again through the chosen language's table, as if it were
    ' typed with transliteration on. Letters and spaces go through KeyboardHook_KeyDown as their
    ' keys; what the table does not block is typed as it is.
    Private Sub TRText()
        ' Saving and restoring the flag lets F4 work while transliteration is off. The tables run
        ' for the replay, and the earlier state returns afterwards.
        Dim wasEnabled As Boolean = Transliter_enabled
        Transliter_enabled = True
        ' couldfollow is cleared so that the first clipboard letter cannot pair with the last key
        ' typed before F4.
        couldfollow = " "
        ' Clipboard.GetText returns an empty string when the clipboard holds no text, and the loop
        ' then sends nothing.
        For Each ch As Char In Clipboard.GetText()
            ' Only the space and ASCII letters have a Keys value equal to their upper-case
            ' character code, so only they can pose as key presses. Example: é is a letter, but
            ' AscW gives 233, which is 128 or more, so it goes straight to SendKeys below.
            If ch = " "c Or (AscW(ch) < 128 And Char.IsLetter(ch)) Then
                ' The key code is the upper-case character code. 'h' becomes 'H', which is 72 or
                ' Keys.H, and ' ' is 32, which is Keys.Space. An upper-case letter gets Shift, so
                ' "Sh" replays as Shift+S then plain H. For a space, Char.IsUpper is False and no
                ' modifier is set.
                Dim key As New KeyboardHookEventArgs(CType(AscW(Char.ToUpperInvariant(ch)), Keys), If(Char.IsUpper(ch), InputHelper.ModifierKeys.Shift, InputHelper.ModifierKeys.None))
                ' The handler is called directly, so each character passes the same may_start
                ' test, process scan and table as a real key. Each table sends its output and any
                ' {BACKSPACE} through SendKeys into the focused window.
                KeyboardHook_KeyDown(Me, key)
                ' A blocked key means the table has already sent the replacement, so sending the
                ' character as well would type it twice. An unblocked letter falls through and is
                ' typed as the Latin letter the table expects to find on screen, as with base
                ' letters in the Lithuanian table or C in the Tajik table.
                If key.Block = True Then Continue For
            End If
            ' Mono's SendKeys rejects the braced ( ) [ ] { } that Windows takes, and has no form
            ' for ( or { at all; such a character is left out and the rest is still typed.
            Try
                ' Each of + ^ % ~ ( ) { } [ ] is wrapped in braces so that SendKeys types it as a
                ' literal; for example "+" is sent as "{+}". Every other character goes as a plain
                ' one-character string.
                If "+^%~(){}[]".Contains(ch) Then SendKeys.Send("{" & ch & "}") Else SendKeys.Send(ch)
            Catch ex As ArgumentException
            End Try
        Next
        ' The saved state comes back after the last character, so a replay started with
        ' transliteration off leaves it off.
        Transliter_enabled = wasEnabled
    End Sub

    ' Under WoT the Russian table only holds С, З, Ц or Й in couldfollow. Before any other key of
    ' the table, the held letter is typed, so that no letter is lost.
    Private Sub RUWoT()
        ' Under Option Compare Text a held small letter also passes these tests, and
        ' SendKeys.Send(couldfollow) types it in its own case. Example under WoT: s, then a: RUWoT
        ' types "с", then the A branch sends "а". couldfollow is not cleared here, because every
        ' caller overwrites it straight after the call.
        If WoT = True And (couldfollow = "С" Or couldfollow = "З" Or couldfollow = "Ц" Or couldfollow = "Й") Then SendKeys.Send(couldfollow)
    End Sub

End Class
