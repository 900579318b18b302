''' <summary>
''' Mirrors three settings in the Options form: loading puts each setting into its control, and each
''' control's change handler writes its value straight back to My.Settings, the game-mode box also
''' setting Main.enter_onoff.
''' </summary>
Public Class Options
    Private Sub Options_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.cb_lang.SelectedItem = My.Settings.translit_lang
        Me.chb_gmode.Checked = My.Settings.game_mode
        ' A stored value other than "on" shows unchecked; the handler below only ever writes "on"
        ' or "off".
        Me.chb_ttp.Checked = (My.Settings.show_ttp = "on")
    End Sub

    Private Sub cb_lang_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cb_lang.SelectedIndexChanged
        ' The handler reads the language anew on every key.
        My.Settings.translit_lang = Me.cb_lang.Text
    End Sub

    Private Sub chb_gmode_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chb_gmode.CheckedChanged
        ' The same two values that F3 switches.
        My.Settings.game_mode = Me.chb_gmode.Checked
        Main.enter_onoff = Me.chb_gmode.Checked
    End Sub

    Private Sub chb_ttp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chb_ttp.CheckedChanged
        My.Settings.show_ttp = If(Me.chb_ttp.Checked, "on", "off")
    End Sub
End Class
