Imports System.Reflection

' The forms share one UI thread, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests

    ' Builds the window as Sub Main does and lets it load.
    Private Shared Function Started() As Form1
        ' The window is built and shown directly, and DoEvents lets the messages queued by showing
        ' it be handled before any test reads its state.
        Dim f As New Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Pumps the message loop until the condition holds, for at most the given seconds.
    Private Shared Function Pumped(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        ' Polls every 10 ms after one pump of the message loop, so the condition is first checked
        ' after pending messages run; if it never holds before the deadline the result is False,
        ' e.g. a 1.5 second wait makes about 150 checks.
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        While Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
            If condition() Then Return True
        End While
        Return False
    End Function

    ' Waits for Timer1 to rewrite the title.
    Private Shared Function Ticked(ByVal f As Form1, Optional ByVal seconds As Double = 5) As Boolean
        ' The title carries the remaining time, so any change to it counts as one tick; a title
        ' left unchanged for the whole wait counts as no tick.
        Dim before As String = f.Text
        Return Pumped(Function() f.Text <> before, seconds)
    End Function

    Private Shared Sub SetTime(ByVal f As Form1, ByVal h As Integer, ByVal m As Integer, ByVal s As Integer)
        f.HH.Value = h
        f.MM.Value = m
        f.SS.Value = s
        ' The three values are set before SET is clicked, because SET reads them to start the
        ' countdown.
        f.BtnSet.PerformClick()
    End Sub

    ' What SET locks and STOP unlocks.
    Private Shared Function Inputs(ByVal f As Form1) As Control()
        ' SET itself is included, so a second SetTime in the same test needs STOP first to unlock
        ' it.
        Return New Control() {f.HH, f.MM, f.SS, f.RBShutDown, f.RBrestart, f.RBlogoff, f.BtnSet}
    End Function

    <Fact>
    Public Sub StartOpensWithResourcesAndNothingActive()
        Using f As Form1 = Started()
            Assert.NotNull(f.SysTrayIcon.Icon)
            Assert.NotNull(f.BackgroundImage)
            Assert.False(f.BtnPause.Enabled)
            Assert.False(f.MIPause.Enabled)
            Assert.Equal("Status: Not Active", f.SysTrayIcon.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SetLocksInputsAndCountsDownWithClockBorrow()
        Using f As Form1 = Started()
            SetTime(f, 1, 0, 0)
            For Each c As Control In Inputs(f)
                Assert.False(c.Enabled, c.Name)
            Next
            Assert.True(f.BtnPause.Enabled)
            ' One second after 1:00:00 borrows across both fields: seconds 0 becomes 59, minutes 0
            ' becomes 59 and hours 1 becomes 0, giving 00:59:59.
            Assert.True(Ticked(f))
            Assert.Equal("PC Timer - 00:59:59", f.Text)
            Assert.Equal("Status: Counting Down [00:59:59]", f.SysTrayIcon.Text)

            ' STOP unlocks the inputs that SET locked, so a new time can be set; 0:05:00 then
            ' ticks to 00:04:59.
            f.BtnStop.PerformClick()
            SetTime(f, 0, 5, 0)
            Assert.True(Ticked(f))
            Assert.Equal("PC Timer - 00:04:59", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PauseAndResumeFromButtonAndTrayMenu()
        Using f As Form1 = Started()
            SetTime(f, 0, 0, 30)
            Assert.True(Ticked(f))
            ' The button and the tray item drive the same pause state, so each pass checks that
            ' both labels change whichever one is used.
            For Each pause As Action In New Action() {AddressOf f.BtnPause.PerformClick, AddressOf f.MIPause.PerformClick}
                pause()
                Assert.Equal("RESUME", f.BtnPause.Text)
                Assert.Equal("Resume", f.MIPause.Text)
                Assert.False(Ticked(f, 1.5))
                pause()
                Assert.Equal("PAUSE", f.BtnPause.Text)
                Assert.Equal("Pause", f.MIPause.Text)
                Assert.True(Ticked(f))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StopResetsFromButtonAndFromTrayWhileMinimised()
        Using f As Form1 = Started()
            SetTime(f, 0, 1, 0)
            Assert.True(Ticked(f))
            f.BtnPause.PerformClick()
            f.BtnStop.PerformClick()
            ' STOP puts the fields back to 0:0:10, compared as Decimal because NumericUpDown.Value
            ' is Decimal.
            Assert.Equal({0D, 0D, 10D}, {f.HH.Value, f.MM.Value, f.SS.Value})
            For Each c As Control In Inputs(f)
                Assert.True(c.Enabled, c.Name)
            Next
            Assert.False(f.BtnPause.Enabled)
            Assert.Equal("PAUSE", f.BtnPause.Text)
            Assert.Equal("PC Timer", f.Text)

            ' After a stop, the next PAUSE pauses again.
            SetTime(f, 0, 0, 30)
            f.BtnPause.PerformClick()
            Assert.Equal("RESUME", f.BtnPause.Text)
            f.BtnPause.PerformClick()
            Assert.True(Ticked(f))

            ' The tray menu's STOP must reset the form even while it sits minimised.
            f.WindowState = FormWindowState.Minimized
            Application.DoEvents()
            f.MIstop.PerformClick()
            Assert.False(f.Timer1.Enabled)
            Assert.Equal(10D, f.SS.Value)
            Assert.Equal("PC Timer", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MinimiseGoesToTrayAndOpenOrDoubleClickBringsItBack()
        Using f As Form1 = Started()
            ' Reflection calls the non-public OnDoubleClick to raise the icon's DoubleClick event
            ' as a real double click would.
            Dim doubleClick As MethodInfo = GetType(NotifyIcon).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            For Each open As Action In New Action() {AddressOf f.MIopen.PerformClick, Sub() doubleClick.Invoke(f.SysTrayIcon, {EventArgs.Empty})}
                ' The window manager deactivates, as Windows does, only the window that is active.
                Assert.True(Pumped(Function() Form.ActiveForm Is f))
                f.WindowState = FormWindowState.Minimized
                ' The move to the tray happens in a later message after minimising, so it is
                ' waited for rather than asserted at once.
                Assert.True(Pumped(Function() f.SysTrayIcon.Visible))
                Assert.False(f.ShowInTaskbar)
                open()
                Assert.Equal(FormWindowState.Normal, f.WindowState)
                Assert.True(f.ShowInTaskbar)
                Assert.False(f.SysTrayIcon.Visible)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensFromLinkAndTrayMenu()
        Using f As Form1 = Started()
            ' Reflection raises LinkClicked for the first link of the label, the way a mouse click
            ' on it would.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance) _
                .Invoke(f.LinkAbout, {New LinkLabelLinkClickedEventArgs(f.LinkAbout.Links(0))})
            f.MIabout.PerformClick()
            Dim abouts As List(Of about) = Application.OpenForms.OfType(Of about)().ToList()
            ' Each opening makes a new about window, so the link and the menu item give two open
            ' windows; they are closed so they do not outlive the test.
            Assert.Equal(2, abouts.Count)
            Assert.Equal("About", abouts(0).Text)
            abouts.ForEach(Sub(a) a.Close())
        End Using
    End Sub

    <Fact>
    Public Sub CountdownEndCallsExitWindowsExWithTheChosenFlag()
        ' The temporary file starts empty, so every line read back was written by the countdown.
        Dim log As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("USER32_STUB_LOG", log)
        Using f As Form1 = Started()
            For Each choice As KeyValuePair(Of RadioButton, Integer) In New Dictionary(Of RadioButton, Integer) From {{f.RBShutDown, 1}, {f.RBrestart, 2}, {f.RBlogoff, 0}}
                ' Shutdown is never clicked; the first round relies on it being selected when the
                ' form starts.
                If choice.Key IsNot f.RBShutDown Then choice.Key.PerformClick()
                SetTime(f, 0, 0, 1)
                Assert.True(Pumped(Function() Not f.Timer1.Enabled))
                Assert.Equal("PC Timer - 00:00:00", f.Text)
                ' Flags 1, 2 and 0 are the ExitWindowsEx shutdown, reboot and logoff values; the
                ' last line must match the choice just made.
                Assert.Equal("ExitWindowsEx uFlags=" & choice.Value & " dwReserved=65535", IO.File.ReadAllLines(log).Last())
                f.BtnStop.PerformClick()
            Next
        End Using
        ' One line per round means the STOP clicks add nothing to the log.
        Assert.Equal(3, IO.File.ReadAllLines(log).Length)
    End Sub

    <Fact>
    Public Sub ExitFromTrayMenuClosesTheWindow()
        ' No Using block, since exit from the tray closes and disposes the window itself.
        Dim f As Form1 = Started()
        f.MIexit.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

End Class
