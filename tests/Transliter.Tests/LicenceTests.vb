' These tests need the licence server stand-in (stubs/LicenceServer) listening at the address of
' the licence_server setting; .ci/run starts it.
<Collection("Main")>
Public Class LicenceTests
    <Fact>
    Public Sub Load_refused_by_the_server_shows_LogIn_with_its_answer_over_a_disabled_Main()
        ' Main_Load runs again here, with the settings set below.
        Dim form As Main = Loaded()
        Settings.may_start = True
        ' Setting game_mode opposite to enter_onoff makes the first assertion pass only if
        ' Main_Load copies the setting across.
        Settings.game_mode = Not form.enter_onoff
        form.Main_Load(form, EventArgs.Empty)

        Assert.Equal(Settings.game_mode, form.enter_onoff)
        Assert.False(Settings.may_start)
        Assert.True(MyProject.Forms.Login.Visible)
        Assert.Equal("refused", MyProject.Forms.Login.Lb_msg.Text)
        Assert.False(form.Enabled)
    End Sub

    <Fact>
    Public Sub Load_with_nothing_listening_is_refused_with_the_error()
        Dim form As Main = Loaded()
        ' Port 0 lets the system pick a free port; stopping the listener leaves that port with
        ' nothing listening, so the connection fails.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Dim server As Object = Settings("licence_server")
        Settings("licence_server") = "http://localhost:" & port & "/"
        Try
            Settings.may_start = True
            form.Main_Load(form, EventArgs.Empty)
            Assert.False(Settings.may_start)
            ' The message must be neither empty nor the server's answer, so it is the connection
            ' error.
            Assert.NotEqual("", MyProject.Forms.Login.Lb_msg.Text)
            Assert.NotEqual("refused", MyProject.Forms.Login.Lb_msg.Text)
        Finally
            Settings("licence_server") = server
        End Try
    End Sub

    <Fact>
    Public Sub OK_in_LogIn_saves_the_fields_and_checks_again()
        Loaded()
        Dim login As Login = MyProject.Forms.Login
        login.TB_email.Text = "user@example.org"
        login.TB_Serial.Text = "1234-5678"
        Settings.may_start = True
        login.Btn_ok.PerformClick()

        Assert.Equal("user@example.org", Settings.email)
        Assert.Equal("1234-5678", Settings.serial)
        Assert.False(Settings.may_start)
        ' OK disposes this Login; the default instance then gives a new one showing the refusal.
        Assert.True(login.IsDisposed)
        Assert.True(MyProject.Forms.Login.Visible)
        Assert.Equal("refused", MyProject.Forms.Login.Lb_msg.Text)
    End Sub
End Class
