Option Compare Text

Imports InputHelperLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub KeyboardHook_KeyUp(ByVal sender As Object, ByVal e As InputHelperLib.InputHelper.Hooks.KeyboardHookEventArgs) Handles KeyboardHook.KeyUp
        ' Key releases are never swallowed, so other applications still receive every key-up
        ' event.
        e.Block = False
    End Sub

    Private Sub btn_options_Click(sender As System.Object, e As System.EventArgs) Handles btn_options.Click
        Options.Show()
    End Sub

    Private Sub Tray_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tray.MouseDoubleClick
        Me.Visible = True
        Me.Opacity = 100
        Me.ShowInTaskbar = True
    End Sub

    Private Sub Main_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        ' Cancelling the close keeps the process and tray icon alive; Exit in the tray menu is the
        ' only way out. Application.Exit raises no Closing event on Windows, but Mono raises it.
        If CType(e, FormClosingEventArgs).CloseReason = CloseReason.ApplicationExitCall Then
            ' Mono's NotifyIcon(IContainer) does not join components, so Dispose would leave Tray
            ' to the finalizer, which fails once X has gone if a balloon was shown.
            Tray.Dispose()
            Return
        End If
        e.Cancel = True

        Me.Visible = False
        ' Option Compare Text makes this test case-insensitive, so "On" or "ON" also shows the
        ' balloon.
        If My.Settings.show_ttp = "on" Then Tray.ShowBalloonTip(1000, "Exit and Options", "right click", ToolTipIcon.Info)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Cleared before exiting so that OnOff no longer runs from the picture box or the tray
        ' menu item.
        My.Settings.may_start = False
        Application.Exit()
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Options.Show()
    End Sub

    Private Sub pb_onoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_onoff.Click
        ' OnOff runs only while may_start is True.
        If My.Settings.may_start = True Then OnOff()

    End Sub
    Private Sub EnableDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableDisable.Click
        If My.Settings.may_start = True Then OnOff()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.pb_onoff = New System.Windows.Forms.PictureBox()
        Me.btn_options = New System.Windows.Forms.Button()
        Me.Tray_mnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EnableDisable = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.pb_onoff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tray_mnu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pb_onoff
        '
        Me.pb_onoff.Image = Global.Transliter.My.Resources.Resources.on1
        Me.pb_onoff.Location = New System.Drawing.Point(1, 1)
        Me.pb_onoff.Name = "pb_onoff"
        Me.pb_onoff.Size = New System.Drawing.Size(180, 180)
        Me.pb_onoff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_onoff.TabIndex = 0
        Me.pb_onoff.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.Location = New System.Drawing.Point(0, 197)
        Me.btn_options.Name = "btn_options"
        Me.btn_options.Size = New System.Drawing.Size(181, 23)
        Me.btn_options.TabIndex = 1
        Me.btn_options.Text = "Options"
        Me.btn_options.UseVisualStyleBackColor = True
        '
        'Tray_mnu
        '
        Me.Tray_mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableDisable, Me.OptionsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.Tray_mnu.Name = "Tray_mnu"
        Me.Tray_mnu.Size = New System.Drawing.Size(117, 70)
        '
        'EnableDisable
        '
        Me.EnableDisable.Name = "EnableDisable"
        Me.EnableDisable.Size = New System.Drawing.Size(116, 22)
        Me.EnableDisable.Text = "Enable"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'Tray
        '
        Me.Tray.ContextMenuStrip = Me.Tray_mnu
        Me.Tray.Icon = CType(resources.GetObject("Tray.Icon"), System.Drawing.Icon)
        Me.Tray.Text = "Transliter"
        Me.Tray.Visible = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(1, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(180, 15)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Enable/Disable with F2"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(181, 220)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btn_options)
        Me.Controls.Add(Me.pb_onoff)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transliter 0.9.5"
        CType(Me.pb_onoff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tray_mnu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pb_onoff As System.Windows.Forms.PictureBox
    Friend WithEvents btn_options As System.Windows.Forms.Button
    Friend WithEvents Tray_mnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tray As System.Windows.Forms.NotifyIcon
    Friend WithEvents EnableDisable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
