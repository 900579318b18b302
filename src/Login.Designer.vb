<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.TB_email = New System.Windows.Forms.TextBox()
        Me.Lb_email = New System.Windows.Forms.Label()
        Me.Lb_serial = New System.Windows.Forms.Label()
        Me.TB_Serial = New System.Windows.Forms.TextBox()
        Me.Btn_ok = New System.Windows.Forms.Button()
        Me.Lb_msg = New System.Windows.Forms.Label()
        Me.Btn_exit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TB_email
        '
        Me.TB_email.Location = New System.Drawing.Point(56, 12)
        Me.TB_email.Name = "TB_email"
        Me.TB_email.Size = New System.Drawing.Size(259, 20)
        Me.TB_email.TabIndex = 0
        '
        'Lb_email
        '
        Me.Lb_email.AutoSize = True
        Me.Lb_email.Location = New System.Drawing.Point(12, 15)
        Me.Lb_email.Name = "Lb_email"
        Me.Lb_email.Size = New System.Drawing.Size(38, 13)
        Me.Lb_email.TabIndex = 1
        Me.Lb_email.Text = "E-mail:"
        '
        'Lb_serial
        '
        Me.Lb_serial.AutoSize = True
        Me.Lb_serial.Location = New System.Drawing.Point(12, 41)
        Me.Lb_serial.Name = "Lb_serial"
        Me.Lb_serial.Size = New System.Drawing.Size(36, 13)
        Me.Lb_serial.TabIndex = 2
        Me.Lb_serial.Text = "Serial:"
        '
        'TB_Serial
        '
        Me.TB_Serial.Location = New System.Drawing.Point(56, 38)
        Me.TB_Serial.Name = "TB_Serial"
        Me.TB_Serial.Size = New System.Drawing.Size(259, 20)
        Me.TB_Serial.TabIndex = 3
        '
        'Btn_ok
        '
        Me.Btn_ok.Location = New System.Drawing.Point(240, 68)
        Me.Btn_ok.Name = "Btn_ok"
        Me.Btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.Btn_ok.TabIndex = 4
        Me.Btn_ok.Text = "OK"
        Me.Btn_ok.UseVisualStyleBackColor = True
        '
        'Lb_msg
        '
        Me.Lb_msg.Location = New System.Drawing.Point(12, 64)
        Me.Lb_msg.Name = "Lb_msg"
        Me.Lb_msg.Size = New System.Drawing.Size(141, 27)
        Me.Lb_msg.TabIndex = 5
        Me.Lb_msg.Text = "Test message"
        '
        'Btn_exit
        '
        Me.Btn_exit.Location = New System.Drawing.Point(159, 68)
        Me.Btn_exit.Name = "Btn_exit"
        Me.Btn_exit.Size = New System.Drawing.Size(75, 23)
        Me.Btn_exit.TabIndex = 6
        Me.Btn_exit.Text = "Exit"
        Me.Btn_exit.UseVisualStyleBackColor = True
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 100)
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_exit)
        Me.Controls.Add(Me.Lb_msg)
        Me.Controls.Add(Me.Btn_ok)
        Me.Controls.Add(Me.TB_Serial)
        Me.Controls.Add(Me.Lb_serial)
        Me.Controls.Add(Me.Lb_email)
        Me.Controls.Add(Me.TB_email)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log-In"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB_email As System.Windows.Forms.TextBox
    Friend WithEvents Lb_email As System.Windows.Forms.Label
    Friend WithEvents Lb_serial As System.Windows.Forms.Label
    Friend WithEvents TB_Serial As System.Windows.Forms.TextBox
    Friend WithEvents Btn_ok As System.Windows.Forms.Button
    Friend WithEvents Lb_msg As System.Windows.Forms.Label
    Friend WithEvents Btn_exit As System.Windows.Forms.Button
End Class
