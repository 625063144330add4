' Runs a Windows Forms idle watchdog. After Start, a 100 ms timer compares either the time since
' the last keyboard or mouse input, or a plain elapsed count, with the HH:MM:SS limit set on the
' form. Once the limit is passed, it locks the session, logs off, shuts down, restarts, or only
' turns the screen off. The selected option sets headerMessage, which prefixes the countdown in
' lblIdleTime and is copied into the tray icon text. Start disables every setting control;
' StopPerformClick halts the timer and re-enables them, and each action path calls it before
' acting.
Imports System.Runtime.InteropServices.DLLImportAttribute
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Runtime.InteropServices
Public Class AutoLock
#Region "DllImport"
    Private Declare Function LockWorkStation Lib "user32.dll" Alias "LockWorkStation" () As Long
    Private Declare Function GetTickCount Lib "kernel32" Alias "GetTickCount" () As Integer
    Private Declare Function GetLastInputInfo Lib "user32" Alias "GetLastInputInfo" (ByRef plii As LASTINPUTINFO) As Boolean
    ''' <summary>
    ''' Field order and 32-bit widths must match the native structure, because it is passed by
    ''' reference to GetLastInputInfo.
    ''' </summary>
    Private Structure LASTINPUTINFO
        Public cbSize As Int32
        Public dwTime As Int32
    End Structure
#End Region
    ''' <summary>
    ''' Limit in seconds, rebuilt from the three spinners on every tick, so it always reflects their
    ''' current values.
    ''' </summary>
    Dim Time As Integer
    ''' <summary>
    ''' Countdown prefix; the radio handlers below overwrite it with the text for the chosen action.
    ''' </summary>
    Dim headerMessage As String = "Click on Start to initialize System Lockdown."

    Const MONITOR_OFF As Integer = 2

#Region "Screen Off code"

        ''' <summary>
        ''' Sends WM_SYSCOMMAND with SC_MONITORPOWER and lParam MONITOR_OFF to the window FindWindow
        ''' returns when given neither class nor title.
        ''' </summary>
        Public Sub TurnOffLCD()
            SendMessage(FindWindow(Nothing, Nothing).ToInt32(), _
            WM_SYSCOMMAND, SC_MONITORPOWER, _
            MONITOR_OFF)

            ' the screen saver does not really turn off your LCD, rather it simply sends a 
            ' command to your computer video card asking that it turn off the power to your screen
        End Sub

#End Region

#Region "Sound Mute code"

    <DllImport("user32.dll", EntryPoint:="FindWindow", SetLastError:=True)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="SendMessage")> _
    Private Shared Function SendMessage(ByVal hWnd%, ByVal hMsg%, ByVal wParam%, ByVal lParam%) As Integer
    End Function
    ''' <summary>
    ''' IntPtr-typed overload, used for the mute command so the form's own handle can be passed
    ''' directly.
    ''' </summary>
    Declare Function SendMessageW Lib "user32.dll" _
    (ByVal hWnd As System.IntPtr, _
    ByVal Msg As Integer, _
    ByVal wParam As System.IntPtr, _
    ByVal lParam As System.IntPtr) _
    As System.IntPtr
    Dim SC_MONITORPOWER As Integer = 61808
    Dim WM_SYSCOMMAND As Integer = 274
    ''' <summary>
    ''' Sent as lParam of WM_APPCOMMAND; each send toggles the mute state, which is why the lock
    ''' path sends it twice.
    ''' </summary>
    Const APPCOMMAND_VOLUME_MUTE = &H80000
    Const WM_APPCOMMAND = &H319

#End Region

    ''' <summary>
    ''' Tick count for the fixed-time mode; at the 100 ms interval, ten ticks make one second. Start
    ''' and Stop reset it to zero.
    ''' </summary>
    Dim fixedTime As Integer = 0

#Region "Date Time Conversion"

    'Convert Seconds to Date Time 00:00:00 
    'Creates a function to convert seconds to hh:mm:ss
    Public Function SecondsToDateTimeSerial(ByVal Sec As Long) As String
        ' Peels off whole days, hours and minutes with integer division. For example, 90061 gives
        ' 1 day, remainder 3661, then 1 hour, remainder 61, then 1 minute and 1 second.
        Dim remain As Long = Sec
        Dim day, hour, minute, second As Long
        day = remain \ 86400 ' seconds per day (60 * 60 * 24) 
        remain -= day * 86400
        hour = remain \ 3600 ' seconds per hour (60 * 60) 
        remain -= hour * 3600
        minute = remain \ 60
        remain -= minute * 60
        second = remain
        ' The day prefix appears only from 86400 up, and the hour field is dropped for negative
        ' input. For example, 90061 becomes "1 day(s), 01:01:01" and 90 becomes "00:01:30".
        Return CStr(IIf(Sec >= 86400, day & " day(s), ", Nothing)) & CStr(IIf(Sec >= 0, Format(hour, "0#") & ":", Nothing)) & Format(minute, "0#") & ":" & Format(second, "0#")
    End Function

#End Region

    Private Sub AutoLock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Startup defaults: idle mode, lock action, screen off, and a 10 second limit.
        radioIfIdle.Checked = True
        cmdStop.Enabled = False
        cmdStart.Enabled = True
        NumericUpDownHH.Enabled = True
        NumericUpDownMM.Enabled = True
        NumericUpDownSS.Enabled = True
        chkScreenOff.Checked = True
        radioLock.Checked = True
        NumericUpDownSS.Value = 10
        NotifyIcon.Visible = False
        cmdStop.Text = "Stopped"
        lblIdleTime.Text = "Click on Start to initialize System Lockdown."

        'Tooltips
        Dim toolTip1 As New ToolTip()
        ' Set up the ToolTip text for the Object.
        toolTip1.ShowAlways = True
                toolTip1.SetToolTip(PictureBoxPaypal, "Please donate if you like my software, and thanks for using it.")
        Dim toolTip2 As New ToolTip()

        ' Set up the ToolTip text for the Object.

        toolTip2.ShowAlways = True

        toolTip2.SetToolTip(PictureBoxHelp, "View help topics. Require internet connection.")

    End Sub


    Private Sub AutoLock_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' cmdStop is enabled only while running, so this stops the timer before the form goes
        ' away.
        If cmdStop.Enabled Then
            StopPerformClick()
        End If
    End Sub

    Private Sub AutoLock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Converts the spinners to seconds. For example, 0 h, 1 m, 30 s gives ((0*60)+1)*60+30 =
        ' 90.
        Time = Int(Int(Int(Int(NumericUpDownHH.Text) * 60) + NumericUpDownMM.Text) * 60) + NumericUpDownSS.Text   'Math Operation HH:MM:SS value to Seconds integer
        Dim tick As LASTINPUTINFO
        tick.cbSize = Len(tick)
        GetLastInputInfo(tick)
        Try
            'when the form has been minimized
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Minimized
                'show the notify icon
                NotifyIcon.Visible = True
                ' The balloon reports either "Not running" or the current countdown text,
                ' depending on whether the timer is active.
                If Not TimerLock.Enabled Then
                    'show a the balloon tooltip
                    NotifyIcon.ShowBalloonTip(1, "AutoLock", "Not running", ToolTipIcon.Warning)
                    NotifyIcon.Text = "AutoLock Not running"

                Else
                    NotifyIcon.ShowBalloonTip(1, "AutoLock", lblIdleTime.Text, ToolTipIcon.Info)
                    NotifyIcon.Text = lblIdleTime.Text
                End If
                ' Hiding the form leaves the tray icon as the only way back, handled by
                ' NotifyIcon_MouseClick.
                Me.Hide()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub NotifyIcon_MouseClick(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles NotifyIcon.MouseClick

        ' Reverses the minimize: shows the form, restores it and removes the tray icon.
        Try
            'show the form
            Me.Show()
            'change the WindowState to normal
            Me.WindowState = FormWindowState.Normal
            'hide the notifyIcon
            NotifyIcon.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TimerLock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerLock.Tick
        ' Copies the label before it is updated below, so the tray text trails the label by one
        ' tick.
        NotifyIcon.Text = lblIdleTime.Text
        Time = Int(Int(Int(Int(NumericUpDownHH.Text) * 60) + NumericUpDownMM.Text) * 60) + NumericUpDownSS.Text   'Math Operation HH:MM:SS value to Seconds integer
        Dim tick As LASTINPUTINFO

        ' Idle mode measures seconds since the last input. Otherwise the fixed branch counts time
        ' from Start, regardless of input.
        If radioIfIdle.Checked = True Then
            tick.cbSize = Len(tick)

            GetLastInputInfo(tick)

            ' Remaining time is the limit minus whole idle seconds. For example, a limit of 10
            ' with 3400 ms idle rounds to 3 and shows "00:00:07". Any input resets the idle time
            ' and so restarts the countdown.
            lblIdleTime.Text = headerMessage & SecondsToDateTimeSerial(Time - (FormatNumber((GetTickCount - tick.dwTime) / 1000, 0)))
            lblIdleTime.Refresh()

            ' Compared at two decimals, so with a limit of 10 the action fires once idle time
            ' reaches 10.01 seconds.
            If CDbl(FormatNumber((GetTickCount - tick.dwTime) / 1000, 2)) > Time Then
                If radioLock.Checked = True Then
                    ' The timer is disabled first so no further tick can start the action again
                    ' while it runs.
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    ' Resets the form to its stopped state before the session is locked, so the
                    ' settings are editable on return.
                    StopPerformClick()
                    LockWorkStation()   'Lock PC
                    ' Sends the toggle again after a two second pause to undo the earlier mute.
                    ' The pause blocks the UI thread.
                    If chkMute.Checked Then
                        Threading.Thread.Sleep(2000)
                        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    End If

                ElseIf radioLogOff.Checked Then
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    StopPerformClick()
                    ' shutdown -l logs off; -t 00 sets a zero delay. The -s and -r variants below
                    ' shut down and restart.
                    Process.Start("shutdown", "-l -t 00")  'Log Off PC

                ElseIf radioShutdown.Checked Then
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    StopPerformClick()
                    Process.Start("shutdown", "-s -t 00")  'Shutdown PC

                ElseIf radioRestart.Checked Then
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    StopPerformClick()
                    Process.Start("shutdown", "-r -t 00")  'Restart PC
                ElseIf radioNone.Checked Then
                    TimerLock.Enabled = False
                    ' This option turns the screen off without checking chkScreenOff and never
                    ' mutes.
                    TurnOffLCD() 'Call Screen off function
                    StopPerformClick()

                End If
            End If

        Else
            ' One increment per 100 ms tick. For example, after 45 ticks, 45/10 rounds to 5 whole
            ' seconds, so a limit of 90 shows "00:01:25".
            fixedTime = fixedTime + 1
            lblIdleTime.Text = headerMessage & SecondsToDateTimeSerial(Time - (FormatNumber(fixedTime / 10, 0)))
            lblIdleTime.Refresh()

            ' Fires when ticks/10 exceeds the limit. With a limit of 90, that is tick 901.
            If CDbl(FormatNumber(fixedTime / 10, 2)) > Time Then
                If radioLock.Checked = True Then
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    StopPerformClick()
                    LockWorkStation()   'Lock PC

                    If chkMute.Checked Then
                        Threading.Thread.Sleep(2000)
                        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    End If

                ElseIf radioLogOff.Checked Then
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
                    StopPerformClick()

                    Process.Start("shutdown", "-l -t 00")  'Log Off PC

                ElseIf radioShutdown.Checked Then
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)

                    StopPerformClick()
                    Process.Start("shutdown", "-s -t 00")  'Shutdown PC

                ElseIf radioRestart.Checked Then
                    TimerLock.Enabled = False
                    If chkScreenOff.Checked Then TurnOffLCD() 'Call Screen off function
                    If chkMute.Checked Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)

                    StopPerformClick()
                    Process.Start("shutdown", "-r -t 00")  'Restart PC
                ElseIf radioNone.Checked Then
                    TimerLock.Enabled = False
                    TurnOffLCD() 'Call Screen off function
                    StopPerformClick()
                End If
            End If
        End If

    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' The 100 ms interval is what the fixedTime/10 conversion assumes.
        TimerLock.Interval = 100
        fixedTime = 0
        TimerLock.Enabled = True
        cmdStart.Text = "Running..."
        cmdStop.Text = "Stop"
        ' Locking all settings while running keeps the mode and action stable for the whole
        ' countdown.
        cmdStart.Enabled = False
        cmdStop.Enabled = True
        NumericUpDownHH.Enabled = False
        NumericUpDownMM.Enabled = False
        NumericUpDownSS.Enabled = False
        chkScreenOff.Enabled = False
        chkMute.Enabled = False
        radioLock.Enabled = False
        radioLogOff.Enabled = False
        radioRestart.Enabled = False
        radioShutdown.Enabled = False
        radioIfIdle.Enabled = False
        radioForced.Enabled = False
        radioNone.Enabled = False
    End Sub


    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click

        StopPerformClick()
    End Sub
    ''' <summary>
    ''' Shared by the Stop button, form closing and every action path. It stops the timer, clears
    ''' the tick count, restores the idle message and re-enables all settings.
    ''' </summary>
    Private Sub StopPerformClick()
        TimerLock.Enabled = False
        fixedTime = 0
        cmdStart.Text = "Start"
        cmdStop.Text = "Stopped"
        cmdStart.Enabled = True
        cmdStop.Enabled = False
        lblIdleTime.Text = "Click on Start to initialize System Lockdown."
        NumericUpDownHH.Enabled = True
        NumericUpDownMM.Enabled = True
        NumericUpDownSS.Enabled = True
        chkScreenOff.Enabled = True
        chkMute.Enabled = True
        radioLock.Enabled = True
        radioLogOff.Enabled = True
        radioRestart.Enabled = True
        radioShutdown.Enabled = True
        radioIfIdle.Enabled = True
        radioForced.Enabled = True
        radioNone.Enabled = True
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when this button is unchecked, so the header text can be set by a
    ''' handler other than the newly selected option's.
    ''' </summary>
    Private Sub radioLock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioLock.CheckedChanged
        headerMessage = "System Lockdown within : "
    End Sub

    Private Sub radioLogOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioLogOff.CheckedChanged
        headerMessage = "System will Log Off within : "
    End Sub

    Private Sub radioShutdown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioShutdown.CheckedChanged
        headerMessage = "System will Shutdown within : "
    End Sub

    Private Sub radioRestart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioRestart.CheckedChanged
        headerMessage = "System will Restart within : "
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so only a user click applies these settings: mute
    ''' cleared, screen off forced on, and the screen-off header.
    ''' </summary>
    Private Sub radioNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioNone.Click
        chkMute.Checked = False
        chkScreenOff.Checked = True
        headerMessage = "Screen Off within : "
    End Sub
    Private Sub PictureBoxPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxPaypal.Click
        ' Opens the page through the shell's default handler.
        System.Diagnostics.Process.Start("http://freeware-tools.example/donate.php")

    End Sub
    Private Sub PictureBoxHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxHelp.Click
        ' Opens the online help page, which needs a network connection as the tooltip set in Load
        ' says.
        System.Diagnostics.Process.Start("http://freeware-tools.example/autolock.php#help")


    End Sub
End Class
