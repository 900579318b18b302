''' <summary>
''' Shows a topmost dialog, prefilled from My.Settings, that disables Main while open; OK stores the
''' email and serial back into settings, closes, and reruns Main_Load, while exit quits the
''' application.
''' </summary>
Public Class Login
    Private Sub Btn_ok_Click(sender As System.Object, e As System.EventArgs) Handles Btn_ok.Click
        My.Settings.email = TB_email.Text
        My.Settings.serial = TB_Serial.Text
        Me.Close()
        ' This runs after both settings are assigned, so Main_Load reads the values just entered.
        Main.Main_Load(sender, e)
    End Sub

    Private Sub Login_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Lb_msg.Text = ""
        Me.TB_Serial.Text = My.Settings.serial
        Me.TB_email.Text = My.Settings.email

        Me.TopMost = True
        Main.Enabled = False
    End Sub

    Private Sub Btn_exit_Click(sender As System.Object, e As System.EventArgs) Handles Btn_exit.Click
        Application.Exit()
    End Sub
End Class
