<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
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
        Me.Lb_lang = New System.Windows.Forms.Label()
        Me.cb_lang = New System.Windows.Forms.ComboBox()
        Me.chb_gmode = New System.Windows.Forms.CheckBox()
        Me.chb_ttp = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Lb_lang
        '
        Me.Lb_lang.AutoSize = True
        Me.Lb_lang.Location = New System.Drawing.Point(12, 15)
        Me.Lb_lang.Name = "Lb_lang"
        Me.Lb_lang.Size = New System.Drawing.Size(58, 13)
        Me.Lb_lang.TabIndex = 0
        Me.Lb_lang.Text = "Language:"
        '
        'cb_lang
        '
        Me.cb_lang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_lang.Items.AddRange(New Object() {"russian", "greek", "lithuanian", "hebrew", "ukrainian", "armenian", "belarusian", "georgian", "tajik"})
        Me.cb_lang.Location = New System.Drawing.Point(76, 12)
        Me.cb_lang.Name = "cb_lang"
        Me.cb_lang.Size = New System.Drawing.Size(121, 21)
        Me.cb_lang.TabIndex = 1
        '
        'chb_gmode
        '
        Me.chb_gmode.AutoSize = True
        Me.chb_gmode.Location = New System.Drawing.Point(15, 41)
        Me.chb_gmode.Name = "chb_gmode"
        Me.chb_gmode.Size = New System.Drawing.Size(182, 17)
        Me.chb_gmode.TabIndex = 2
        Me.chb_gmode.Text = "Game mode (F3): Enter switches"
        Me.chb_gmode.UseVisualStyleBackColor = True
        '
        'chb_ttp
        '
        Me.chb_ttp.AutoSize = True
        Me.chb_ttp.Location = New System.Drawing.Point(15, 64)
        Me.chb_ttp.Name = "chb_ttp"
        Me.chb_ttp.Size = New System.Drawing.Size(114, 17)
        Me.chb_ttp.TabIndex = 3
        Me.chb_ttp.Text = "Show balloon tips"
        Me.chb_ttp.UseVisualStyleBackColor = True
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(209, 93)
        Me.Controls.Add(Me.chb_ttp)
        Me.Controls.Add(Me.chb_gmode)
        Me.Controls.Add(Me.cb_lang)
        Me.Controls.Add(Me.Lb_lang)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lb_lang As System.Windows.Forms.Label
    Friend WithEvents cb_lang As System.Windows.Forms.ComboBox
    Friend WithEvents chb_gmode As System.Windows.Forms.CheckBox
    Friend WithEvents chb_ttp As System.Windows.Forms.CheckBox
End Class
