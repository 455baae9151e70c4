''' <summary>
''' Keeps a program named LannoLia running as a hidden watchdog: on load it starts the program
''' unless it is already running, then a timer checks again on each tick and relaunches it if it has
''' stopped. Both paths use the same process-name scan, and each start, restart or already-running
''' detection is appended to a log file that is rolled over when it grows too large.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' These tags select the log entry layout in LogFileManagement; any value other than START or
    ''' RESTART falls into the already-running branch.
    ''' </summary>
    Const START As String = "Start"
    Const RESTART As String = "Restart"
    Const ALREADY_RUNNING As String = "Already_Running"

    ''' <summary>
    ''' Form-level fields reused by every scan, so each call to isLannoLiaRunning resets them first.
    ''' </summary>
    Dim processes As String
    Dim processIsRunning As Boolean = False
    Dim Proc As Process

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hides the form so the watchdog runs without a visible window.
        Me.Visible = False

        If Not isLannoLiaRunning() Then
            LogFileManagement(START)
            Process.Start("LannoLia.exe")
        Else
            LogFileManagement(ALREADY_RUNNING)
        End If
        ' Periodic checking begins only after the first launch or detection has been logged.
        checkLannoLiaTimer.Enabled = True
        checkLannoLiaTimer.Start()
    End Sub

    Private Sub checkLannoLiaTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkLannoLiaTimer.Tick
        ' The timer is stopped during the check and restarted at the end, so the next interval
        ' counts from after the scan and any launch.
        checkLannoLiaTimer.Stop()
        checkLannoLiaTimer.Enabled = False
        If Not isLannoLiaRunning() Then
            LogFileManagement(RESTART)
            ' The executable is given by relative name, so whether it is found depends on the
            ' current directory or search path.
            Process.Start("LannoLia.exe")
        End If
        '--- Timer restart -----
        checkLannoLiaTimer.Enabled = True
        checkLannoLiaTimer.Start()
    End Sub

    '''<summary>
    ''' This method doesn't report "LannoLia.exe" being executed
    '''</summary>
    Private Function isLannoLiaRunning3() As Boolean
        Return False
    End Function

    Private Function isLannoLiaRunning() As Boolean
        ' Both values are reset on every call, so a result from an earlier scan is never reused.
        processIsRunning = False
        processes = ""
        For Each Proc In Process.GetProcesses()
            '--- ugly way to do what I want,
            '--- cannot just process "LannoLia.exe" because this supervisor has the same name!!!
            processes = Proc.ProcessName
            ' Length guards keep Substring from throwing on short process names. ProcessName has
            ' no ".exe", and any name starting with "LannoLia" counts as running.
            If processes.Length >= 11 Then
                ' Supervisor names also start with "LannoLia", so they must be skipped before
                ' the general prefix test below. Otherwise this watchdog would count itself as the
                ' running program.
                If processes.Substring(0, 11) = "LannoLiaSpv" Then
                    Continue For
                End If
            End If
            If processes.Length >= 8 Then
                ' Example: "LannoLiaSpv" was skipped above, while "LannoLia" or "LannoLia2" has a
                ' first eight characters of "LannoLia" and ends the scan as running.
                If processes.Substring(0, 8) = "LannoLia" Then
                    processIsRunning = True
                    Exit For
                End If
            End If
        Next
        Return processIsRunning
    End Function

    '''<summary>
    ''' Manage log file
    '''</summary>
    Private Sub LogFileManagement(ByVal logInfo As String)
        Dim baseFileName As String = "LannoLiaSpvLog"
        Dim extension As String
        extension = ".txt"
        Dim logFilenamePath As String
        ' The log lives in the machine-wide application data folder, and the subfolder is created
        ' on first use.
        Dim logPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        logPath += "\EPSON\LannoLia"
        If Not System.IO.Directory.Exists(logPath) Then
            System.IO.Directory.CreateDirectory(logPath)
        End If
        logPath += "\"
        logFilenamePath = logPath + baseFileName + extension

        Dim sw As IO.StreamWriter

        ' The size is checked before writing, so the file can grow past this limit by one entry
        ' before it is rolled over.
        Const maxLogSize As Long = 1024000 '-- Log file max size in Byte

        If System.IO.File.Exists(logFilenamePath) Then
            Dim fileInfo As System.IO.FileInfo = New System.IO.FileInfo(logFilenamePath)
            If fileInfo.Length >= maxLogSize Then
                If System.IO.File.Exists(logPath + baseFileName + ".old") Then
                    Kill(logPath + baseFileName + ".old")
                End If
                Dim currentDateTime As DateTime
                currentDateTime = DateTime.Now
                Dim currentDateTime_str As String
                ' The stamp has four year digits followed by two-digit month, day, hour, minute
                ' and second, giving 14 digits, so archives made in different seconds get distinct
                ' names.
                currentDateTime_str = currentDateTime.Year & (currentDateTime.Month).ToString("00") & (currentDateTime.Day).ToString("00") & (currentDateTime.Hour).ToString("00") & (currentDateTime.Minute).ToString("00") & (currentDateTime.Second).ToString("00")
                Rename(logFilenamePath, logPath + baseFileName + "-" + currentDateTime_str + ".old.txt")
            End If
        End If
        ' After a rollover the file no longer exists, so a new one is started with a fresh header.
        If Not System.IO.File.Exists(logFilenamePath) Then
            sw = IO.File.CreateText(logFilenamePath)
            sw.WriteLine("==================================================")
            sw.WriteLine("====== LannoLiaSpv Supervisor Log File ========")
            ' The version is read from the running supervisor's own file.
            sw.WriteLine("====== Version: " + System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion + " ==========================")
            sw.WriteLine("====== File Created: " & Date.Now)
            sw.WriteLine("==================================================")
            sw.Close()
        End If

        ' The file is opened and closed on each call, so no writer stays open between log entries.
        sw = IO.File.AppendText(logFilenamePath)
        If logInfo = START Then
            sw.WriteLine("**************************************************")
            sw.WriteLine("* LannoLia Started: " & Date.Now)
            sw.WriteLine("**************************************************")
        ElseIf logInfo = RESTART Then
            sw.WriteLine("- LannoLia Restarted: " & Date.Now)
            sw.WriteLine("--------------------------------------------------")
        Else
            'Log that a existing deamon has been detected.
            sw.WriteLine("**************************************************")
            sw.WriteLine(" LannoLia already running: " & Date.Now)
            sw.WriteLine("**************************************************")
        End If
        sw.Close()
    End Sub

End Class
