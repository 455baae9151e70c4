Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' LannoLia's start (Form1_Load, Form1.3.vb) on the printer stand-in: the settings are read,
''' each installed printer is opened and configured and the loop waits for command files.
''' </summary>
Public Class LannoLiaStartTests

    Private Shared ReadOnly TestsDir As String = Environment.CurrentDirectory

    ' Form1 shown in runDir as Sub Main shows it; Load runs to its end
    Private Shared Function StartForm1(ByVal runDir As String) As LannoLia.Form1
        Environment.CurrentDirectory = runDir
        Dim form As New LannoLia.Form1
        form.Show()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(25)
        Next
        Return form
    End Function

    Private Shared Function FormMember(ByVal form As LannoLia.Form1, ByVal name As String) As Object
        Return GetType(LannoLia.Form1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form, Nothing)
    End Function

    Private Shared Sub CloseForm1(ByVal form As LannoLia.Form1)
        LannoLia.Global.ConfirmedApplicationExit = True
        form.Dispose()
        Environment.CurrentDirectory = TestsDir
    End Sub

    <Fact>
    Public Sub StartsOnShippedSettingsAndWaitsForCommandFiles()
        Dim runDir As String = NewRunDir("LannoLiaStart")
        File.Copy(ShippedSettingsFile(), Path.Combine(runDir, "settings.xml"))
        Dim form As LannoLia.Form1 = StartForm1(runDir)
        Try
            Assert.True(LannoLia.Global.FreeRunningMode)
            Assert.Equal(1, LannoLia.Global.DefaultPrinter)
            Assert.True(FormMember(form, "PrinterCmd").PortIsOpen())
            Assert.Equal(4, LannoLia.Global.LastState.Length)
            Assert.True(LannoLia.Global.Printer(0).Configured)
            Dim loopTimer As Timer = FormMember(form, "Timer")
            Assert.True(loopTimer.Enabled)
            Assert.Equal(125, loopTimer.Interval)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    <Fact>
    Public Sub PrinterSectionSelectsItsSlotAndPort()
        Dim runDir As String = NewRunDir("LannoLiaStart")
        File.WriteAllText(Path.Combine(runDir, "settings.xml"),
            "<Settings><Operating Mode=""FreeRunning"" InputFileName=""*"" Extension=""Xml"" InputFilePath=""In"" programExitEnabled=""True"" />" &
            "<Printer1 Installed=""False"" CashId=""0"" Communication=""Serial"" Port=""COM3"" BaudRate=""57600"" />" &
            "<Printer2 Installed=""True"" CashId=""7"" Communication=""Serial"" Port=""COM1"" BaudRate=""57600"" />" &
            "<Printer3 Installed=""False"" /><Printer4 Installed=""False"" /></Settings>")
        Dim form As LannoLia.Form1 = StartForm1(runDir)
        Try
            Assert.Equal(2, LannoLia.Global.DefaultPrinter)
            Assert.Equal(7, LannoLia.Global.Printer(1).CashId)
            Assert.Equal(LannoLia.Global.CommMode.SERIAL, LannoLia.Global.Printer(1).Communication)
            Assert.True(LannoLia.Global.Printer(1).Configured)
            Assert.False(LannoLia.Global.Printer(0).Configured)
            Assert.Equal(1S, FormMember(form, "PrinterCmd").COMPort)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    ' LannoLia.exe "path/Settings.xml", started elsewhere, on a Settings.xml in LannoLiaConfig's
    ' form (UTF-16, root Settings); its input folder holds applicationExit, so it ends by itself,
    ' also with its icon in a tray on the display, and every other run with checking on but no
    ' check file required
    <Fact>
    Public Sub SettingsPathOnTheCommandLineIsRead()
        Dim runDir As String = NewRunDir("LannoLiaStart")
        Dim settingsFile As String = Path.Combine(runDir, "Settings.xml")
        Dim xml As New StringBuilder("<?xml version=""1.0"" encoding=""utf-16""?><Settings>")
        xml.Append("<Operating Mode=""FreeRunning"" Language=""ITALIAN"" programExitEnabled=""True"" InputFilePath=""" & Path.Combine(runDir, "In") & """ InputFileName=""*"" Extension=""Xml"" Separator="";"" DeleteInputFile=""True"" FileCheckRequired=""False"" EnableFileCheck=""{0}"" />")
        xml.Append("<Display MsgBox=""Enabled"" PaperNearToEnd=""Enabled"" /><ErrorManagement AutoAllVoid=""Disabled"" />")
        xml.Append("<OutputFile OutputFile=""Enabled"" OutputFilePath=""" & Path.Combine(runDir, "Out") & """ />")
        xml.Append("<LogFiles InputLogFile=""Disabled"" OutputLogFile=""Disabled"" ClosureLogFile=""Disabled"" LogFileSize=""4096"" />")
        For i As Integer = 1 To 10
            xml.Append("<Printer" & i & " Installed=""" & (i = 1).ToString & """ CashId=""0"" JavaPOSMode=""False"" Communication=""Serial"" Port=""COM" & i & """ Address="""" BaudRate=""57600"" PrinterSerialNumber="""" />")
        Next
        xml.Append("</Settings>")
        Dim exitFile As String = Path.Combine(runDir, "In", "exit.Xml")

        ' Mono finalizes in no fixed order at exit, so a tray icon left undisposed fails some runs only
        Using tray As Process = Process.Start("trayer")
            Threading.Thread.Sleep(1000)
            Try
                For run As Integer = 1 To 4
                    File.WriteAllText(settingsFile, String.Format(xml.ToString, run Mod 2 = 0), Encoding.Unicode)
                    File.WriteAllText(exitFile, "<applicationExit />")
                    Assert.True(RunLannoLia("""" & settingsFile & """", NewRunDir("LannoLiaStart")), "LannoLia did not take the settings path and end cleanly")
                    Assert.False(File.Exists(exitFile))
                Next
            Finally
                tray.Kill()
            End Try
        End Using
    End Sub

End Class
