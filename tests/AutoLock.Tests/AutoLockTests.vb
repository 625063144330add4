<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real AutoLock form, one test a job of JOBS.md. The stand-ins in stubs/ record the
''' Windows calls in the file that STUBS_LOG names.
''' </summary>
Public Class AutoLockTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so every test gets its own empty temp file,
    ''' and Dispose deletes it afterwards.
    ''' </summary>
    Private ReadOnly log As String = Path.GetTempFileName()
    ''' <summary>
    ''' A fresh form per test means each test starts from the default settings that
    ''' StartShowsTheDefaults checks.
    ''' </summary>
    Private ReadOnly form As New Global.AutoLock.AutoLock()

    Public Sub New()
        ' Environment variables are process-wide, which is one reason the assembly attribute runs
        ' tests one at a time; otherwise parallel tests would overwrite each other's log path.
        Environment.SetEnvironmentVariable("STUBS_LOG", log)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        File.Delete(log)
    End Sub

    ' Pumps the form's messages, timer ticks included, until the condition holds or time runs out.
    Friend Shared Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        ' The deadline is taken from the wall clock, so slow ticks still end the wait after about
        ' the given number of seconds.
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > deadline
            ' The test thread owns the form, so form timers fire only while this loop hands
            ' control to the message queue.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' The condition is checked once more here: if it turned true during the last sleep, the
        ' call still succeeds, and on timeout it returns False so the caller's Assert.True fails.
        Return condition()
    End Function

    ' Real user input for the X server: the mouse moves by one pixel.
    Private Shared Sub MoveMouse()
        ' --sync makes xdotool wait until the pointer has moved, and WaitForExit holds the test
        ' until then, so the input is in place before the next step.
        Process.Start("xdotool", "mousemove_relative --sync 1 1").WaitForExit()
    End Sub

    ' Whether the X server shows the Auto Lock window.
    Friend Shared Function OnScreen() As Boolean
        ' The anchored pattern matches only the exact title "Auto Lock". Output is redirected so
        ' the found window ids are captured instead of printed.
        Dim search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --onlyvisible --name ""^Auto Lock$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        search.WaitForExit()
        ' xdotool search exits with 0 only when it found a matching window.
        Return search.ExitCode = 0
    End Function

    ''' <summary>
    ''' These controls are expected to be disabled while a countdown runs and enabled again after
    ''' Stop.
    ''' </summary>
    Private Function Options() As Control()
        Return New Control() {form.NumericUpDownHH, form.NumericUpDownMM, form.NumericUpDownSS, form.chkScreenOff, form.chkMute,
            form.radioLock, form.radioLogOff, form.radioRestart, form.radioShutdown, form.radioIfIdle, form.radioForced, form.radioNone}
    End Function

    <Fact>
    Public Sub StartShowsTheDefaults()
        Assert.True(form.radioIfIdle.Checked)
        Assert.True(form.radioLock.Checked)
        Assert.True(form.chkScreenOff.Checked)
        Assert.False(form.chkMute.Checked)
        Assert.Equal("0 : 0 : 10", String.Join(" : ", form.NumericUpDownHH.Value, form.NumericUpDownMM.Value, form.NumericUpDownSS.Value))
        Assert.True(form.cmdStart.Enabled)
        Assert.False(form.cmdStop.Enabled)
        Assert.Equal("Stopped", form.cmdStop.Text)
        Assert.Equal("Click on Start to initialize System Lockdown.", form.lblIdleTime.Text)
    End Sub

    ' The second case is a machine up for more than 24.9 days, when the tick count passes 2^31 ms.
    <Theory>
    <InlineData("0")>
    <InlineData("2147483648")>
    Public Sub IfIdleCountsDownFromTheLastInputAndRestartsOnInput(ByVal uptime As String)
        ' 2147483648 is 2^31, one more than Int32.MaxValue.
        Environment.SetEnvironmentVariable("STUBS_UPTIME_MS", uptime)
        form.NumericUpDownSS.Value = 30
        MoveMouse()
        form.cmdStart.PerformClick()
        Assert.Equal("Running...", form.cmdStart.Text)
        Assert.All(Options(), Sub(c) Assert.False(c.Enabled))
        ' The mouse moved just before Start, so 28 means two idle seconds have been counted
        ' against the 30 set above.
        Assert.True(PumpUntil(Function() form.lblIdleTime.Text = "System Lockdown within : 00:00:28"))
        MoveMouse()
        ' The one-second limit requires the fresh input to reset the display to the full 30
        ' quickly.
        Assert.True(PumpUntil(Function() form.lblIdleTime.Text = "System Lockdown within : 00:00:30", 1))
    End Sub

    <Fact>
    Public Sub ForcedCountdownLocksWithScreenOffAndMute()
        form.radioForced.Checked = True
        form.NumericUpDownSS.Value = 1
        form.chkMute.Checked = True
        Dim started As Date = Date.Now
        form.cmdStart.PerformClick()
        Assert.True(PumpUntil(Function() form.lblIdleTime.Text = "System Lockdown within : 00:00:01"))
        Assert.True(PumpUntil(Function() form.cmdStart.Enabled))
        ' With a one-second countdown, the whole run from Start until Start is enabled again must
        ' take between 3 and 5 seconds.
        Assert.InRange((Date.Now - started).TotalSeconds, 3, 5)
        ' The form's handle is formatted as a 64-bit number, so the expected line matches whatever
        ' value the handle has in this run.
        Dim mute As String = String.Format("SendMessageW {0} 793 {0} 524288", form.Handle.ToInt64())
        ' Both the order and the count are checked: mute appears once before LockWorkStation and
        ' once after it.
        Assert.Equal({"FindWindow (null) (null)", "SendMessage 1 274 61808 2", mute, "LockWorkStation", mute}, File.ReadAllLines(log))
        Assert.Equal("Stopped", form.cmdStop.Text)
        Assert.Equal("Click on Start to initialize System Lockdown.", form.lblIdleTime.Text)
    End Sub

    <Theory>
    <InlineData("radioLogOff", "System will Log Off within : ", "shutdown -l -t 00")>
    <InlineData("radioShutdown", "System will Shutdown within : ", "shutdown -s -t 00")>
    <InlineData("radioRestart", "System will Restart within : ", "shutdown -r -t 00")>
    Public Sub LogOffShutdownAndRestartRunTheShutdownCommand(ByVal action As String, ByVal header As String, ByVal command As String)
        ' Controls looks the button up by its Name among the form's direct children.
        CType(form.Controls(action), RadioButton).Checked = True
        form.radioForced.Checked = True
        form.NumericUpDownSS.Value = 1
        form.cmdStart.PerformClick()
        Assert.True(PumpUntil(Function() form.lblIdleTime.Text = header & "00:00:01"))
        ' The log is polled because the command is written only after the countdown ends.
        Assert.True(PumpUntil(Function() File.ReadAllText(log).Contains(command)))
        Assert.True(form.cmdStart.Enabled)
    End Sub

    <Fact>
    Public Sub NoneTurnsOnlyTheScreenOff()
        form.chkMute.Checked = True
        ' PerformClick runs the click handler, which Checked = True would not; that handler is
        ' what clears the mute box.
        form.radioNone.PerformClick()
        Assert.False(form.chkMute.Checked)
        Assert.True(form.chkScreenOff.Checked)
        ' The box is cleared, yet the expected log still holds the two screen-off lines.
        form.chkScreenOff.Checked = False
        form.radioForced.Checked = True
        form.NumericUpDownSS.Value = 1
        form.cmdStart.PerformClick()
        Assert.True(PumpUntil(Function() form.lblIdleTime.Text = "Screen Off within : 00:00:01"))
        Assert.True(PumpUntil(Function() form.cmdStart.Enabled))
        Assert.Equal({"FindWindow (null) (null)", "SendMessage 1 274 61808 2"}, File.ReadAllLines(log))
    End Sub

    <Fact>
    Public Sub StopEndsTheCountdownAndFreesTheOptions()
        form.cmdStart.PerformClick()
        form.cmdStop.PerformClick()
        ' The checks run without pumping, so Stop has to take effect at once.
        Assert.False(form.TimerLock.Enabled)
        Assert.Equal("Start", form.cmdStart.Text)
        Assert.Equal("Stopped", form.cmdStop.Text)
        Assert.All(Options(), Sub(c) Assert.True(c.Enabled))
    End Sub

    <Fact>
    Public Sub MinimisingGoesToTheTrayAndItsClickBringsTheWindowBack()
        form.WindowState = FormWindowState.Minimized
        Assert.True(PumpUntil(Function() Not form.Visible))
        Assert.True(form.NotifyIcon.Visible)
        Assert.Equal("AutoLock Not running", form.NotifyIcon.Text)
        ' OnMouseClick is not public, so reflection raises a left single click as if the user
        ' clicked the tray icon.
        GetType(NotifyIcon).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(form.NotifyIcon, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Assert.False(form.NotifyIcon.Visible)
        ' Mono leaves the form's Visible flag False here; the X server says whether the window is back.
        Assert.True(PumpUntil(AddressOf OnScreen))
    End Sub

    <Fact>
    Public Sub ClosingStopsTheCountdown()
        form.cmdStart.PerformClick()
        form.Close()
        Assert.Equal("Stopped", form.cmdStop.Text)
        ' An empty log shows that closing during a countdown ran no action at all.
        Assert.Empty(File.ReadAllLines(log))
    End Sub

    <Fact>
    Public Sub SecondsToDateTimeSerialShowsDaysHoursAndNegatives()
        ' 90061 = 86400 + 3600 + 60 + 1, which is one day, one hour, one minute and one second.
        Assert.Equal("1 day(s), 01:01:01", form.SecondsToDateTimeSerial(90061))
        Assert.Equal("00:00:59", form.SecondsToDateTimeSerial(59))
        Assert.Equal("00:-05", form.SecondsToDateTimeSerial(-5))
    End Sub
End Class

''' <summary>
''' The program's own start: My.Application creates the AutoLock form.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub TheProgramOpensTheAutoLockWindow()
        ' The path is quoted because the output directory may contain spaces.
        Dim program As Process = Process.Start("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoLock.exe") & """")
        Try
            Assert.True(AutoLockTests.PumpUntil(AddressOf AutoLockTests.OnScreen, 20))
        Finally
            ' Kill runs whether or not the assert passes, so the started program never stays open
            ' after the test.
            program.Kill()
        End Try
    End Sub
End Class
