Imports System.Diagnostics
Imports System.Reflection

' The watchdog through its own Form1: process check, start/restart and its log.
Public Class LannoLiaSpvTests
    Implements IDisposable

    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "spvtest" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' This folder is machine-wide and shared by every test, so the constructor deletes the log to
    ''' start each test empty.
    ''' </summary>
    Private ReadOnly logDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "EPSON", "LannoLia")
    ''' <summary>
    ''' Every spawned process is added here, so Dispose can kill it and wait for it.
    ''' </summary>
    Private ReadOnly started As New List(Of Process)
    Private ReadOnly spv As New LannoLiaSpv.Form1()

    Public Sub New()
        Directory.CreateDirectory(work)
        Directory.CreateDirectory(logDir)
        File.Delete(LogFile)
    End Sub

    Private ReadOnly Property LogFile As String
        Get
            Return Path.Combine(logDir, "LannoLiaSpvLog.txt")
        End Get
    End Property

    ' Starts a process whose name is the given one (a copy of sleep).
    Private Sub RunProcessNamed(name As String)
        Dim exe = Path.Combine(work, name)
        ' A copy of sleep under the chosen name makes the process list show that name; this needs
        ' a Unix system path.
        File.Copy("/bin/sleep", exe)
        ' The argument 60 keeps it alive beyond the test, and Dispose kills it.
        Dim p = Process.Start(New ProcessStartInfo(exe, "60") With {.UseShellExecute = False})
        started.Add(p)
        ' Start returns before the child has taken its program's name: wait until it has.
        Dim deadline = Date.Now.AddSeconds(10)
        ' The process is looked up again on each pass to re-read its name; past the deadline the
        ' loop just ends, and the test's own assertion reports the failure.
        While Process.GetProcessById(p.Id).ProcessName <> name AndAlso Date.Now < deadline
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ' Under Mono a process that ends while the watchdog scans the list makes its name unreadable
    ' (InvalidOperationException before anything is started or logged): the call is made again.
    Private Function Invoke(name As String, ParamArray args As Object()) As Object
        Dim method = GetType(LannoLiaSpv.Form1).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic)
        Try
            Return method.Invoke(spv, args)
        Catch ex As TargetInvocationException When TypeOf ex.InnerException Is InvalidOperationException
            ' The call is retried once; a second failure propagates.
            Return method.Invoke(spv, args)
        End Try
    End Function

    <Fact>
    Public Sub StartsLannoLiaOnceAndLogsAlreadyRunning()
        ' LannoLia.exe in the working directory leaves its process id when the watchdog starts it.
        Dim fake = Path.Combine(work, "LannoLia.exe")
        Dim ran = Path.Combine(work, "ran")
        ' $$ is the shell's own id, and exec replaces the shell with sleep under that same id, so
        ' the recorded process is the one to kill.
        File.WriteAllText(fake, "#!/bin/sh" & vbLf & "echo $$ > """ & ran & """" & vbLf & "exec sleep 60" & vbLf)
        Process.Start("chmod", "+x " & fake).WaitForExit()
        Dim cwd = Environment.CurrentDirectory
        ' The watchdog looks for LannoLia.exe in the current directory; the Finally restores it
        ' because it is process-wide.
        Environment.CurrentDirectory = work
        Try
            Invoke("Form1_Load", spv, EventArgs.Empty)
            Dim deadline = Date.Now.AddSeconds(10)
            While Not File.Exists(ran) AndAlso Date.Now < deadline
                Threading.Thread.Sleep(100)
            End While
            ' A short wait after the file appears lets the id be written fully before it is read.
            Threading.Thread.Sleep(200)
            started.Add(Process.GetProcessById(CInt(File.ReadAllText(ran))))
            Assert.Contains("* LannoLia Started: ", File.ReadAllText(LogFile))

            File.Delete(ran)
            ' With a process named LannoLia running, the second Load must not start the script,
            ' and the absence of ran proves it did not.
            RunProcessNamed("LannoLia")
            Invoke("Form1_Load", spv, EventArgs.Empty)
            Threading.Thread.Sleep(500)
            Assert.False(File.Exists(ran))
            Assert.Contains(" LannoLia already running: ", File.ReadAllText(LogFile))
        Finally
            Environment.CurrentDirectory = cwd
        End Try
    End Sub

    <Fact>
    Public Sub CheckSeesLannoLiaButNotTheWatchdog()
        Assert.False(CBool(Invoke("isLannoLiaRunning")))
        RunProcessNamed("LannoLiaSpv")
        ' The watchdog's own name does not count, so the check matches the exact name rather than
        ' a prefix.
        Assert.False(CBool(Invoke("isLannoLiaRunning")))
        RunProcessNamed("LannoLia")
        Assert.True(CBool(Invoke("isLannoLiaRunning")))
    End Sub

    <Fact>
    Public Sub LogRotatesAtSizeLimit()
        File.WriteAllText(LogFile, New String("x"c, 1024000))
        ' Older rotated files are removed so that Single counts only the file this rotation makes.
        For Each old In Directory.GetFiles(logDir, "LannoLiaSpvLog-*.old.txt")
            File.Delete(old)
        Next
        Invoke("LogFileManagement", "Restart")
        Dim rotated = Directory.GetFiles(logDir, "LannoLiaSpvLog-*.old.txt")
        Assert.Single(rotated)
        ' The rotated file keeps the full content; the new log starts with a separator line
        ' followed by the Restarted entry.
        Assert.Equal(1024000, New FileInfo(rotated(0)).Length)
        Dim text = File.ReadAllText(LogFile)
        Assert.StartsWith("=====", text)
        Assert.Contains("- LannoLia Restarted: ", text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In started
            If Not p.HasExited Then p.Kill()
            ' Each process is awaited before the folder holding its executable is deleted
            ' recursively.
            p.WaitForExit()
        Next
        spv.Dispose()
        Directory.Delete(work, True)
    End Sub
End Class
