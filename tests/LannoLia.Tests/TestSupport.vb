Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What the LannoLia tests share: a run folder, the shipped settings.xml, Mono's message boxes
''' and a LannoLia run as its own process.
''' </summary>
Module TestSupport

    ' LannoLia/src/settings.xml, found upwards from the test assembly
    Function ShippedSettingsFile() As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "LannoLia"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(dir, "LannoLia", "src", "settings.xml")
    End Function

    ' A fresh run folder with In, Out and Log, named from prefix
    Function NewRunDir(ByVal prefix As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid.ToString("N"))
        For Each folder As String In {"In", "Out", "Log"}
            Directory.CreateDirectory(Path.Combine(dir, folder))
        Next
        Return dir
    End Function

    ' The text of a message box (Mono draws MsgBox as a MessageBoxForm holding it in
    ' msgbox_text), or Nothing for any other form
    Function MessageBoxText(ByVal f As Form) As String
        If f.GetType().Name <> "MessageBoxForm" Then Return Nothing
        Return CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
    End Function

    ' LannoLia.exe run by mono in workDir with the given command line, as the README starts it;
    ' True when it ended by itself within a minute with exit code 0
    Function RunLannoLia(ByVal arguments As String, ByVal workDir As String) As Boolean
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LannoLia.exe") & """ " & arguments)
        start.UseShellExecute = False
        start.WorkingDirectory = workDir
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        start.EnvironmentVariables("LANG") = "it_IT.UTF-8"
        Using program As Process = Process.Start(start)
            Dim ended As Boolean = program.WaitForExit(60000)
            If Not ended Then program.Kill()
            Return ended AndAlso program.ExitCode = 0
        End Using
    End Function

End Module
