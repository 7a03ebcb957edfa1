' Counts down a time held in HH, MM and SS. When it reaches zero, it asks Windows through
' ExitWindowsEx to log off, shut down or restart, as chosen by three radio buttons whose handlers
' store the choice in exitFlag. On load the form rejects a second copy of itself by process name,
' then on NT-family systems enables the shutdown privilege in its own process token through the
' advapi32 calls declared here. BtnSet starts Timer1 and locks the inputs, BtnPause toggles it
' through unPaused, and BtnStop restores the idle state; the tray menu items reuse these handlers.
' Each Timer1 tick borrows across fields, formats the remaining time and shows it in the window
' title and tray tooltip.
Imports System.Runtime.InteropServices


Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Holds the two 32-bit halves of a locally unique identifier as filled in by
    ''' LookupPrivilegeValue; sequential layout keeps LowPart first, as the native structure
    ''' expects.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure LUID
        Dim LowPart As Integer
        Dim HighPart As Integer
    End Structure

    ''' <summary>
    ''' Lays out the privilege count followed by one inline LUID and its attributes, which leaves
    ''' room for a single privilege entry only, so PrivilegeCount must stay 1; Marshal.SizeOf of
    ''' this structure gives the buffer length passed to AdjustTokenPrivileges.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TOKEN_PRIVILEGES
        Dim PrivilegeCount As Integer
        Dim Privileges As LUID
        Dim Attributes As Integer
    End Structure

    ''' <summary>
    ''' Timer1_Tick calls this once the countdown reaches zero, passing exitFlag as uFlags.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="ExitWindowsEx", _
        CharSet:=CharSet.Ansi, SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function ExitWindowsEx( _
        ByVal uFlags As Integer, _
        ByVal dwReserved As Integer) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="GetCurrentProcess", _
        CharSet:=CharSet.Ansi, SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function GetCurrentProcess() As IntPtr
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", _
        CharSet:=CharSet.Ansi, SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function CloseHandle( _
        ByVal hObject As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' TokenHandle is filled through ByRef; Form1_Load closes that handle with CloseHandle after
    ''' adjusting privileges.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="OpenProcessToken", _
        CharSet:=CharSet.Ansi, SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function OpenProcessToken( _
        ByVal ProcessHandle As IntPtr, _
        ByVal DesiredAccess As Integer, _
        ByRef TokenHandle As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The ANSI entry point is named explicitly because ExactSpelling stops the marshaller from
    ''' appending A or W to the name.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="LookupPrivilegeValueA", _
        CharSet:=CharSet.Ansi, SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function LookupPrivilegeValue( _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpSystemName As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpName As String, _
        ByRef lpLuid As LUID) As Integer
    End Function

    ''' <summary>
    ''' PreviousState receives the privilege state from before the change, up to BufferLength bytes,
    ''' and ReturnLength receives the byte count for it.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="AdjustTokenPrivileges", _
        CharSet:=CharSet.Ansi, SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function AdjustTokenPrivileges( _
        ByVal TokenHandle As IntPtr, _
        ByVal DisableAllPrivileges As Integer, _
        ByRef NewState As TOKEN_PRIVILEGES, _
        ByVal BufferLength As Integer, _
        ByRef PreviousState As TOKEN_PRIVILEGES, _
        ByRef ReturnLength As Integer) As Integer
    End Function

    ''' <summary>
    ''' True while counting down or idle, False only while paused; BtnPause_Click flips it and
    ''' BtnStop_Click forces it back to True.
    ''' </summary>
    Private unPaused As Boolean = True

#Region " ONLY If using other code "
    <STAThread()> _
    Shared Sub Main()
        Application.Run(New Form1)
    End Sub
#End Region
    ''' <summary>
    ''' Value handed to ExitWindowsEx: the handlers set 0 for log off, 1 for shut down and 2 for
    ''' restart, and it starts at 1, the same value as the shut-down choice.
    ''' </summary>
    Private exitFlag As Integer = 1
    ''' <summary>
    ''' Each handler sets all three buttons and exitFlag together, so the flag always matches the
    ''' visible choice.
    ''' </summary>
    Private Sub RBShutDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBShutDown.Click
        RBShutDown.Checked = True
        RBlogoff.Checked = False
        RBrestart.Checked = False
        exitFlag = 1
    End Sub

    Private Sub RBrestart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBrestart.Click
        RBShutDown.Checked = False
        RBlogoff.Checked = False
        RBrestart.Checked = True
        exitFlag = 2
    End Sub

    Private Sub RBlogoff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBlogoff.Click
        RBShutDown.Checked = False
        RBlogoff.Checked = True
        RBrestart.Checked = False
        exitFlag = 0
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Check to see if the application running.
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then

            ' If running, lets show a message and exit.
            MessageBox.Show("Another instance of OGtimer is already running." & vbCrLf & _
            "Please check for OGtimer icon on System Tray.", "OGtimer Load Error!", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Application.Exit()
        End If


#Region " Privilege check "

        Dim os As PlatformID

        ' The token adjustment below runs only when the platform reports Win32NT and is skipped
        ' entirely otherwise.
        os = System.Environment.OSVersion.Platform

        ' Make sure the program is not running on Windows 9x/ME family
        If os = PlatformID.Win32NT Then

            Dim hTokenHandle As IntPtr
            Dim pLuid As LUID
            Dim hCurrentProcess As IntPtr
            Dim tkp As TOKEN_PRIVILEGES
            Dim tkpPrevious As TOKEN_PRIVILEGES
            Dim ReturnLength As Integer

            hCurrentProcess = GetCurrentProcess

            ' hTokenHandle receives the token that the following steps adjust and then close.
            OpenProcessToken(hCurrentProcess, 40, hTokenHandle)

            Dim sReserved As String = "", sName As String = "SeShutdownPrivilege"
            ' pLuid receives the identifier for SeShutdownPrivilege, which is the only privilege
            ' this form enables.
            LookupPrivilegeValue(sReserved, sName, pLuid)

            ' One entry, the shutdown LUID, with Attributes set to 2; the count matches the single
            ' slot the structure has.
            tkp.PrivilegeCount = 1
            tkp.Privileges = pLuid
            tkp.Attributes = 2

            ' DisableAllPrivileges is 0, so only the listed privilege changes; tkpPrevious is
            ' sized with Marshal.SizeOf so that the old state fits.
            AdjustTokenPrivileges(hTokenHandle, 0, tkp, Marshal.SizeOf(tkpPrevious), tkpPrevious, ReturnLength)
            CloseHandle(hTokenHandle)

        End If

#End Region

        ' Pause stays unavailable until BtnSet starts a countdown.
        BtnPause.Enabled = False
        MIPause.Enabled = False
        SysTrayIcon.Text = "Status: Not Active"
    End Sub

    Private Sub BtnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSet.Click
        ' Locks the time fields and the action choice while Timer1 runs, so exitFlag cannot change
        ' mid-countdown. If HH, MM and SS are all zero, the first tick reaches the exit call.
        Timer1.Enabled = True
        HH.Enabled = False
        MM.Enabled = False
        SS.Enabled = False
        RBShutDown.Enabled = False
        RBrestart.Enabled = False
        RBlogoff.Enabled = False
        BtnSet.Enabled = False
        BtnPause.Enabled = True
        MIPause.Enabled = True
        SysTrayIcon.Text = "Status: Counting down"
    End Sub

    Private Sub BtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStop.Click
        ' Returns every control to its idle state and resets the time to 0:00:10; unPaused is
        ' reset so the next Set starts with the button reading PAUSE.
        Timer1.Enabled = False
        HH.Value = 0
        MM.Value = 0
        SS.Value = 10
        HH.Enabled = True
        MM.Enabled = True
        SS.Enabled = True
        RBShutDown.Enabled = True
        RBrestart.Enabled = True
        RBlogoff.Enabled = True
        BtnSet.Enabled = True
        Me.Text = "PC Timer" ' remove displayed time from window title
        BtnPause.Enabled = False
        MIPause.Enabled = False
        SysTrayIcon.Text = "Status: Not Active"
        BtnPause.Text = "PAUSE"
        MIPause.Text = "Pause"
        unPaused = True
    End Sub

    Private Sub BtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPause.Click
        ' Pausing only disables Timer1 and leaves HH, MM and SS as they are, so resuming continues
        ' from the same remaining time.
        If Not unPaused Then
            unPaused = True
            BtnPause.Text = "PAUSE"
            Timer1.Enabled = True
            MIPause.Text = "Pause"
            SysTrayIcon.Text = "Status: Counting Down"
        Else
            unPaused = False
            BtnPause.Text = "RESUME"
            MIPause.Text = "Resume"
            Timer1.Enabled = False
            SysTrayIcon.Text = "Status: Paused"
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim sHH As String, sMM As String, sSS As String

#Region " Countdown "

        ' Borrows like a clock: with SS at 0 it takes one from MM, or from HH when MM is also 0,
        ' and refills the lower fields to 59. For example, 1:00:00 becomes 0:59:59 and 0:05:00
        ' becomes 0:04:59; only 0:00:00 reaches the exit call.
        If SS.Value = 0 Then
            If MM.Value = 0 Then
                If HH.Value = 0 Then
                    ' Timer1 is stopped before the exit request so that no later tick repeats the
                    ' call.
                    Timer1.Enabled = False
                    ' exitFlag follows the selected radio button, so that button decides between
                    ' log off, shut down and restart.
                    ExitWindowsEx(exitFlag, &HFFFF)
                Else
                    HH.Value = HH.Value - 1
                    MM.Value = MM.Value + 59
                    SS.Value = SS.Value + 59
                End If
            Else
                MM.Value = MM.Value - 1
                SS.Value = SS.Value + 59
            End If
        Else
            SS.Value = SS.Value - 1
        End If

#End Region

        ' Pads single-digit values, so an HH of 5 becomes 05 while 12 stays 12, keeping the text
        ' in a fixed HH:MM:SS shape.
        If HH.Value < 10 Then sHH = "0" & HH.Value Else sHH = HH.Value  'dress up the string 2 digit, add 0 to one digit values
        If MM.Value < 10 Then sMM = "0" & MM.Value Else sMM = MM.Value
        If SS.Value < 10 Then sSS = "0" & SS.Value Else sSS = SS.Value

        Try
            Me.Text = "PC Timer - " & sHH & ":" & sMM & ":" & sSS    'show remaining time at the window title
        Catch ex As Exception
            ' ActiveForm.Text sometimes cause error when the time's up
            ' so, just to be sure that errors will catched.
            MsgBox(ex.ToString & " Because of active form")
        End Try

        ' Updated on every tick along with the title, so both show the same remaining time.
        SysTrayIcon.Text = "Status: Counting Down [" & _
            sHH & ":" & sMM & ":" & sSS & "]"    'show remaining time at the tray icon text

    End Sub

    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Minimizing hides the taskbar button and shows the tray icon; MIopen_Click reverses both.
        If Me.WindowState = FormWindowState.Minimized Then    'check if form minimized, send it to system tray
            SysTrayIcon.Visible = True
            Me.ShowInTaskbar = False
        End If
    End Sub

    Private Sub MIexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIexit.Click
        ' Closes the form and then ends the message loop started by Application.Run in Main.
        Me.Close()
        Application.Exit()
    End Sub

    Private Sub MIPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIPause.Click
        ' Reuses the button handler, which ignores sender and e, so the menu item and the button
        ' share one pause state.
        BtnPause_Click(Nothing, Nothing)
    End Sub

    Private Sub MIstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIstop.Click
        ' Delegates to the button handler so the menu and the button reset the same controls.
        BtnStop_Click(Nothing, Nothing)
    End Sub

    Private Sub MIopen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIopen.Click
        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        SysTrayIcon.Visible = False
    End Sub

    Private Sub SysTrayIcon_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SysTrayIcon.DoubleClick
        ' Double-clicking the tray icon restores the window the same way the Open menu item does.
        MIopen_Click(Nothing, Nothing)
    End Sub

    Private Sub MIabout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MIabout.Click
        ' Creates a new about form on each click and shows it modeless, so several can be open at
        ' once.
        Dim frmAbout As New about
        frmAbout.Show()
    End Sub

    Private Sub LinkAbout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkAbout.LinkClicked
        ' Behaves the same as the About menu item, creating a separate about form each time.
        Dim frmAbout As New about
        frmAbout.Show()
    End Sub


End Class
