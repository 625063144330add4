<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoLock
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutoLock))
        Me.TimerLock = New System.Windows.Forms.Timer(Me.components)
        Me.lblIdleTime = New System.Windows.Forms.Label()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.NumericUpDownSS = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownHH = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownMM = New System.Windows.Forms.NumericUpDown()
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.chkScreenOff = New System.Windows.Forms.CheckBox()
        Me.radioLock = New System.Windows.Forms.RadioButton()
        Me.radioLogOff = New System.Windows.Forms.RadioButton()
        Me.radioShutdown = New System.Windows.Forms.RadioButton()
        Me.radioRestart = New System.Windows.Forms.RadioButton()
        Me.lblHHMMSS = New System.Windows.Forms.Label()
        Me.GroupBoxType = New System.Windows.Forms.GroupBox()
        Me.radioForced = New System.Windows.Forms.RadioButton()
        Me.radioIfIdle = New System.Windows.Forms.RadioButton()
        Me.chkMute = New System.Windows.Forms.CheckBox()
        Me.PictureBoxHelp = New System.Windows.Forms.PictureBox()
        Me.PictureBoxPaypal = New System.Windows.Forms.PictureBox()
        Me.radioNone = New System.Windows.Forms.RadioButton()
        CType(Me.NumericUpDownSS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxType.SuspendLayout()
        CType(Me.PictureBoxHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPaypal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimerLock
        '
        '
        'lblIdleTime
        '
        Me.lblIdleTime.AutoSize = True
        Me.lblIdleTime.Location = New System.Drawing.Point(14, 37)
        Me.lblIdleTime.Name = "lblIdleTime"
        Me.lblIdleTime.Size = New System.Drawing.Size(214, 13)
        Me.lblIdleTime.TabIndex = 0
        Me.lblIdleTime.Text = "Click on Start to initialize System Lockdown."
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(17, 172)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(87, 23)
        Me.cmdStart.TabIndex = 5
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmdStop
        '
        Me.cmdStop.Location = New System.Drawing.Point(160, 172)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(87, 23)
        Me.cmdStop.TabIndex = 6
        Me.cmdStop.Text = "Stop"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'NumericUpDownSS
        '
        Me.NumericUpDownSS.Location = New System.Drawing.Point(129, 63)
        Me.NumericUpDownSS.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDownSS.Name = "NumericUpDownSS"
        Me.NumericUpDownSS.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownSS.TabIndex = 10
        '
        'NumericUpDownHH
        '
        Me.NumericUpDownHH.Location = New System.Drawing.Point(17, 63)
        Me.NumericUpDownHH.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownHH.Name = "NumericUpDownHH"
        Me.NumericUpDownHH.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownHH.TabIndex = 11
        '
        'NumericUpDownMM
        '
        Me.NumericUpDownMM.Location = New System.Drawing.Point(73, 63)
        Me.NumericUpDownMM.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDownMM.Name = "NumericUpDownMM"
        Me.NumericUpDownMM.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownMM.TabIndex = 12
        '
        'NotifyIcon
        '
        Me.NotifyIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon.BalloonTipText = "Auto Lock"
        Me.NotifyIcon.BalloonTipTitle = "Auto Lock"
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "Auto Lock"
        Me.NotifyIcon.Visible = True
        '
        'chkScreenOff
        '
        Me.chkScreenOff.AutoSize = True
        Me.chkScreenOff.Location = New System.Drawing.Point(17, 98)
        Me.chkScreenOff.Name = "chkScreenOff"
        Me.chkScreenOff.Size = New System.Drawing.Size(77, 17)
        Me.chkScreenOff.TabIndex = 13
        Me.chkScreenOff.Text = "Screen Off"
        Me.chkScreenOff.UseVisualStyleBackColor = True
        '
        'radioLock
        '
        Me.radioLock.AutoSize = True
        Me.radioLock.Location = New System.Drawing.Point(17, 121)
        Me.radioLock.Name = "radioLock"
        Me.radioLock.Size = New System.Drawing.Size(66, 17)
        Me.radioLock.TabIndex = 14
        Me.radioLock.TabStop = True
        Me.radioLock.Text = "Lock PC"
        Me.radioLock.UseVisualStyleBackColor = True
        '
        'radioLogOff
        '
        Me.radioLogOff.AutoSize = True
        Me.radioLogOff.Location = New System.Drawing.Point(89, 121)
        Me.radioLogOff.Name = "radioLogOff"
        Me.radioLogOff.Size = New System.Drawing.Size(60, 17)
        Me.radioLogOff.TabIndex = 15
        Me.radioLogOff.TabStop = True
        Me.radioLogOff.Text = "Log Off"
        Me.radioLogOff.UseVisualStyleBackColor = True
        '
        'radioShutdown
        '
        Me.radioShutdown.AutoSize = True
        Me.radioShutdown.Location = New System.Drawing.Point(17, 144)
        Me.radioShutdown.Name = "radioShutdown"
        Me.radioShutdown.Size = New System.Drawing.Size(73, 17)
        Me.radioShutdown.TabIndex = 16
        Me.radioShutdown.TabStop = True
        Me.radioShutdown.Text = "Shutdown"
        Me.radioShutdown.UseVisualStyleBackColor = True
        '
        'radioRestart
        '
        Me.radioRestart.AutoSize = True
        Me.radioRestart.Location = New System.Drawing.Point(168, 121)
        Me.radioRestart.Name = "radioRestart"
        Me.radioRestart.Size = New System.Drawing.Size(59, 17)
        Me.radioRestart.TabIndex = 17
        Me.radioRestart.TabStop = True
        Me.radioRestart.Text = "Restart"
        Me.radioRestart.UseVisualStyleBackColor = True
        '
        'lblHHMMSS
        '
        Me.lblHHMMSS.AutoSize = True
        Me.lblHHMMSS.Location = New System.Drawing.Point(186, 67)
        Me.lblHHMMSS.Name = "lblHHMMSS"
        Me.lblHHMMSS.Size = New System.Drawing.Size(61, 13)
        Me.lblHHMMSS.TabIndex = 18
        Me.lblHHMMSS.Text = "HH:MM:SS"
        '
        'GroupBoxType
        '
        Me.GroupBoxType.Controls.Add(Me.radioForced)
        Me.GroupBoxType.Controls.Add(Me.radioIfIdle)
        Me.GroupBoxType.Location = New System.Drawing.Point(17, 8)
        Me.GroupBoxType.Name = "GroupBoxType"
        Me.GroupBoxType.Size = New System.Drawing.Size(143, 20)
        Me.GroupBoxType.TabIndex = 19
        Me.GroupBoxType.TabStop = False
        '
        'radioForced
        '
        Me.radioForced.AutoSize = True
        Me.radioForced.Location = New System.Drawing.Point(72, 4)
        Me.radioForced.Name = "radioForced"
        Me.radioForced.Size = New System.Drawing.Size(91, 17)
        Me.radioForced.TabIndex = 1
        Me.radioForced.TabStop = True
        Me.radioForced.Text = "Forced           "
        Me.radioForced.UseVisualStyleBackColor = True
        '
        'radioIfIdle
        '
        Me.radioIfIdle.AutoSize = True
        Me.radioIfIdle.Location = New System.Drawing.Point(0, 4)
        Me.radioIfIdle.Name = "radioIfIdle"
        Me.radioIfIdle.Size = New System.Drawing.Size(90, 17)
        Me.radioIfIdle.TabIndex = 0
        Me.radioIfIdle.TabStop = True
        Me.radioIfIdle.Text = "If Idle             "
        Me.radioIfIdle.UseVisualStyleBackColor = True
        '
        'chkMute
        '
        Me.chkMute.AutoSize = True
        Me.chkMute.Location = New System.Drawing.Point(100, 98)
        Me.chkMute.Name = "chkMute"
        Me.chkMute.Size = New System.Drawing.Size(121, 17)
        Me.chkMute.TabIndex = 20
        Me.chkMute.Text = "Mute System Sound"
        Me.chkMute.UseVisualStyleBackColor = True
        '
        'PictureBoxHelp
        '
        Me.PictureBoxHelp.BackgroundImage = My.Resources.Resources.Help
        Me.PictureBoxHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.PictureBoxHelp.ErrorImage = My.Resources.Resources.Help
        Me.PictureBoxHelp.Image = My.Resources.Resources.Help
        Me.PictureBoxHelp.InitialImage = My.Resources.Resources.Help
        Me.PictureBoxHelp.Location = New System.Drawing.Point(230, 12)
        Me.PictureBoxHelp.Name = "PictureBoxHelp"
        Me.PictureBoxHelp.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxHelp.TabIndex = 41
        Me.PictureBoxHelp.TabStop = False
        '
        'PictureBoxPaypal
        '
        Me.PictureBoxPaypal.BackgroundImage = My.Resources.Resources.PayPal_Logo
        Me.PictureBoxPaypal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxPaypal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxPaypal.ErrorImage = My.Resources.Resources.PayPal_Logo
        Me.PictureBoxPaypal.Image = My.Resources.Resources.PayPal_Logo
        Me.PictureBoxPaypal.InitialImage = My.Resources.Resources.PayPal_Logo
        Me.PictureBoxPaypal.Location = New System.Drawing.Point(109, 172)
        Me.PictureBoxPaypal.Name = "PictureBoxPaypal"
        Me.PictureBoxPaypal.Size = New System.Drawing.Size(46, 23)
        Me.PictureBoxPaypal.TabIndex = 40
        Me.PictureBoxPaypal.TabStop = False
        '
        'radioNone
        '
        Me.radioNone.AutoSize = True
        Me.radioNone.Location = New System.Drawing.Point(89, 144)
        Me.radioNone.Name = "radioNone"
        Me.radioNone.Size = New System.Drawing.Size(133, 17)
        Me.radioNone.TabIndex = 42
        Me.radioNone.TabStop = True
        Me.radioNone.Text = "None (only Screen Off)"
        Me.radioNone.UseVisualStyleBackColor = True
        '
        'AutoLock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(258, 208)
        Me.Controls.Add(Me.radioNone)
        Me.Controls.Add(Me.PictureBoxHelp)
        Me.Controls.Add(Me.PictureBoxPaypal)
        Me.Controls.Add(Me.chkMute)
        Me.Controls.Add(Me.GroupBoxType)
        Me.Controls.Add(Me.lblHHMMSS)
        Me.Controls.Add(Me.radioRestart)
        Me.Controls.Add(Me.radioShutdown)
        Me.Controls.Add(Me.radioLogOff)
        Me.Controls.Add(Me.radioLock)
        Me.Controls.Add(Me.chkScreenOff)
        Me.Controls.Add(Me.NumericUpDownMM)
        Me.Controls.Add(Me.NumericUpDownHH)
        Me.Controls.Add(Me.NumericUpDownSS)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.lblIdleTime)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "AutoLock"
        Me.Text = "Auto Lock"
        CType(Me.NumericUpDownSS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxType.ResumeLayout(False)
        Me.GroupBoxType.PerformLayout()
        CType(Me.PictureBoxHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPaypal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimerLock As System.Windows.Forms.Timer
    Friend WithEvents lblIdleTime As System.Windows.Forms.Label
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownSS As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownHH As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownMM As System.Windows.Forms.NumericUpDown
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents chkScreenOff As System.Windows.Forms.CheckBox
    Friend WithEvents radioLock As System.Windows.Forms.RadioButton
    Friend WithEvents radioLogOff As System.Windows.Forms.RadioButton
    Friend WithEvents radioShutdown As System.Windows.Forms.RadioButton
    Friend WithEvents radioRestart As System.Windows.Forms.RadioButton
    Friend WithEvents lblHHMMSS As System.Windows.Forms.Label
    Friend WithEvents GroupBoxType As System.Windows.Forms.GroupBox
    Friend WithEvents radioIfIdle As System.Windows.Forms.RadioButton
    Friend WithEvents radioForced As System.Windows.Forms.RadioButton
    Friend WithEvents chkMute As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBoxHelp As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxPaypal As System.Windows.Forms.PictureBox
    Friend WithEvents radioNone As System.Windows.Forms.RadioButton

End Class
