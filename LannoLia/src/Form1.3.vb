' Loads the startup configuration and decides how the program runs. Form1_Load splits the command
' line into an optional settings file path, a command and a second argument, then reads the
' settings XML in one pass. Attributes of known elements are copied into form-level fields such as
' the printer table, log file paths and button flags. Those fields then set the captions, which
' buttons are shown, the default printer and which printers are initialised. The parsed command
' goes to Form1_Activated: in free-running mode the form stays alive, otherwise the application
' exits once that call returns.
Imports System.Xml

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads, before the user can interact with it; almost every form-level
    ''' setting that other handlers read is filled in here.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This Subroutine is to load all form variables from Settings.xml
        ' from Comand sent by Old LannoLia
        ' At the end, program decides mode of operation
        Dim OldCommand As String = ""
        ' OldCommand and OldInteger stay empty when no arguments are given, and are passed
        ' unchanged to Form1_Activated at the end.
        Dim OldInteger As String = ""
        ' This initial value is overwritten below before it is ever used.
        Dim settingsFile As String = "Settings.Xml"
        OpSystem = System.Environment.OSVersion.ToString
        ' The form is minimized and hidden while settings load, so no window appears during
        ' startup; in free-running mode only the notification icon is made visible later.
        Me.WindowState = FormWindowState.Minimized
        Me.Visible = False
        ' Reads the file version of the running assembly, so the title bar always matches the
        ' deployed binary.
        LannoLiaVersion = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        Me.Text = "LannoLia " & LannoLiaVersion
        ' From here on, any runtime error jumps to ERROR1, which always ends the program; the
        ' statements above are not covered by this handler.
        On Error GoTo ERROR1
        ' The timer is stopped before anything is read, so no tick can fire while the settings
        ' fields are only partly filled.
        Timer.Stop()
        Timer.Enabled = False

        ' Scans command line arguments
        Dim Work As String = Command()
        ' Starts as an empty array and is only filled when the command line is not empty.
        Dim CommandArg As String() = {}
        ' This lower-case value is both the default file name and the key for the suffix tests
        ' below, which lowercase the last 12 characters of an argument before comparing them with
        ' it.
        settingsFile = "settings.xml"
        If Work <> "" Then
            ' Splits on "|" into at most three parts, so any extra separators stay in the last
            ' part. For example "A|B|C|D" gives "A", "B" and "C|D".
            CommandArg = Work.Split(New Char() {"|"c}, 3)
            Select Case CommandArg.Length
                Case 1
                    ' With one argument, the Length guard keeps Substring from getting a negative
                    ' start index. "D:\Pos\Settings.XML" ends in "settings.xml" after lowercasing,
                    ' so it becomes the settings path; "PRINT" does not, so it becomes the
                    ' command.
                    If CommandArg(0).Length >= 12 AndAlso CommandArg(0).Substring(CommandArg(0).Length - 12, 12).ToLower = settingsFile Then
                        settingsFile = CommandArg(0)
                    Else
                        OldCommand = CommandArg(0)
                    End If
                Case 2
                    ' With two arguments, the first is the settings path if it has the suffix, and
                    ' the second is then the command. Otherwise the pair is command plus integer,
                    ' for example "PRINT|5" gives OldCommand "PRINT" and OldInteger "5".
                    If CommandArg(0).Length >= 12 AndAlso CommandArg(0).Substring(CommandArg(0).Length - 12, 12).ToLower = settingsFile Then
                        settingsFile = CommandArg(0)
                        OldCommand = CommandArg(1)
                    Else
                        OldCommand = CommandArg(0)
                        OldInteger = CommandArg(1)
                    End If
                ' With three arguments the meaning is purely positional; the first part is taken
                ' as the settings path without any suffix check.
                Case 3
                    settingsFile = CommandArg(0)
                    OldCommand = CommandArg(1)
                    OldInteger = CommandArg(2)
            End Select
        End If

        ' Open Settings.xml file and read parameters of FpMate
        Dim readXml As XmlReader = New XmlTextReader(settingsFile) With {.XmlResolver = Nothing}
        ' This is a single forward pass. Only element nodes of known names are handled, and
        ' unknown elements and attributes are ignored. A missing attribute leaves its field at its
        ' previous value, and an element that appears twice overwrites the values from its first
        ' appearance.
        Do While (readXml.Read())
            If readXml.NodeType = XmlNodeType.Element Then
                Select Case readXml.Name
                    Case "Operating"
                        If readXml.AttributeCount > 0 Then
                            ' MoveToNextAttribute walks the current element's attributes one by
                            ' one. The next Read call continues with the node after the element.
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "Mode"
                                        ' Any value other than exactly "FreeRunning", including an
                                        ' empty one, selects the command-driven mode.
                                        If readXml.Value = "FreeRunning" Then
                                            FreeRunningMode = True
                                        Else
                                            FreeRunningMode = False
                                        End If
                                    Case "Language"
                                        If readXml.Value = "ITALIAN" Then
                                            ' Language is an index into the caption tables used
                                            ' further down: 1 selects the Italian strings and
                                            ' every other value selects index 0.
                                            Language = 1
                                        Else
                                            Language = 0
                                        End If
                                    Case "voidReceiptEnabled"
                                        ' This and the similar flags below follow one rule: the
                                        ' value "True" turns the flag on and anything else turns
                                        ' it off.
                                        If readXml.Value = "True" Then
                                            voidReceiptButtonEnabled = True
                                        Else
                                            voidReceiptButtonEnabled = False
                                        End If
                                    Case "closeFiscalEnabled"
                                        If readXml.Value = "True" Then
                                            closeFiscalButtonEnabled = True
                                        Else
                                            closeFiscalButtonEnabled = False
                                        End If
                                    Case "closeNoFiscalEnabled"
                                        If readXml.Value = "True" Then
                                            closeNoFiscalButtonEnabled = True
                                        Else
                                            closeNoFiscalButtonEnabled = False
                                        End If
                                    Case "timeSettingEnabled"
                                        If readXml.Value = "True" Then
                                            timeSettingButtonEnabled = True
                                        Else
                                            timeSettingButtonEnabled = False
                                        End If
                                    Case "dailyClosureEnabled"
                                        If readXml.Value = "True" Then
                                            dailyClosureButtonEnabled = True
                                        Else
                                            dailyClosureButtonEnabled = False
                                        End If
                                    Case "programExitEnabled"
                                        If readXml.Value = "True" Then
                                            programExitCommandEnabled = True
                                        Else
                                            programExitCommandEnabled = False
                                        End If
                                    Case "InputFileName"
                                        ' The file name and extension are stored as given, with no
                                        ' trimming or validation.
                                        InputFileName = readXml.Value
                                    Case "Extension"
                                        InputFileExtension = readXml.Value
                                    Case "InputFilePath"
                                        InputFilePath = readXml.Value
                                        ' The empty check is needed because Substring(Length - 1)
                                        ' on an empty string raises an error. A trailing separator
                                        ' is added so that a file name can be appended directly.
                                        ' For example, "C:\In" becomes "C:\In\" on Windows.
                                        If InputFilePath <> "" Then
                                            If InputFilePath.Substring(InputFilePath.Length - 1, 1) <> "\" Then
                                                InputFilePath += IO.Path.DirectorySeparatorChar
                                            End If
                                        End If
                                    ' The separator string is kept exactly as written, including
                                    ' any spaces.
                                    Case "Separator"
                                        InputFileSeparator = readXml.Value
                                    Case "DeleteInputFile"
                                        If readXml.Value = "True" Then
                                            DeleteInputFile = True
                                        Else
                                            DeleteInputFile = False
                                        End If
                                    Case "FileCheckRequired"
                                        If readXml.Value = "True" Then
                                            CheckFileRequired = True
                                        Else
                                            CheckFileRequired = False
                                        End If
                                    ' EnableFileCheck and FileCheckRequired are read into two
                                    ' separate flags, CheckEnabled and CheckFileRequired.
                                    Case "EnableFileCheck"
                                        If readXml.Value = "True" Then
                                            CheckEnabled = True
                                        Else
                                            CheckEnabled = False
                                        End If
                                    ' The check file extension is stored raw, like the input
                                    ' extension.
                                    Case "CheckFileExtension"
                                        CheckFileExtension = readXml.Value
                                End Select
                            Loop
                        End If
                    Case "Display"
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    ' The Display, ErrorManagement, OutputFile and LogFiles
                                    ' elements use the word "Enabled" for true, unlike the "True"
                                    ' used under Operating; any other value means disabled.
                                    Case "MsgBox"
                                        If readXml.Value = "Enabled" Then
                                            MsgBoxEnabled = True
                                        Else
                                            MsgBoxEnabled = False
                                        End If
                                    Case "PaperNearToEnd"
                                        If readXml.Value = "Enabled" Then
                                            MsgNearToEndPaperEnabled = True
                                        Else
                                            MsgNearToEndPaperEnabled = False
                                        End If
                                End Select
                            Loop
                        End If
                    Case "ErrorManagement"
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "AutoAllVoid"
                                        If readXml.Value = "Enabled" Then
                                            automaticAllVoid = True
                                        Else
                                            automaticAllVoid = False
                                        End If
                                End Select
                            Loop
                        End If
                    ' The element name OutputFile is also the name of one of its own attributes.
                    Case "OutputFile"
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "OutputFile"
                                        If readXml.Value = "Enabled" Then
                                            OutputFileEnabled = True
                                        Else
                                            OutputFileEnabled = False
                                        End If
                                    ' The path is normalised in the same way as InputFilePath: if
                                    ' it is not empty and does not end in a backslash, a separator
                                    ' is appended.
                                    Case "OutputFilePath"
                                        OutputFilePath = readXml.Value
                                        If OutputFilePath <> "" Then
                                            If OutputFilePath.Substring(OutputFilePath.Length - 1, 1) <> "\" Then
                                                OutputFilePath += IO.Path.DirectorySeparatorChar
                                            End If
                                        End If
                                End Select
                            Loop
                        End If
                    Case "LogFiles"
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "OutputLogFile"
                                        If readXml.Value = "Enabled" Then
                                            OutputLogFileEnabled = True
                                        Else
                                            OutputLogFileEnabled = False
                                        End If
                                    Case "OutputLogFilePath"
                                        ' The three log paths get the same trailing-separator
                                        ' normalisation, so a file name can be appended to them
                                        ' directly.
                                        OutputLogFilePath = readXml.Value
                                        If OutputLogFilePath <> "" Then
                                            If OutputLogFilePath.Substring(OutputLogFilePath.Length - 1, 1) <> "\" Then
                                                OutputLogFilePath += IO.Path.DirectorySeparatorChar
                                            End If
                                        End If
                                    Case "OutputLogFileName"
                                        OutputLogFileName = readXml.Value
                                        ' The default name applies only when the attribute is
                                        ' present but empty; if the attribute is absent, the field
                                        ' keeps whatever value it had.
                                        If OutputLogFileName = "" Then OutputLogFileName = "OutputLogFpMate"
                                    Case "OutputLogFileExt"
                                        OutputLogFileExt = readXml.Value
                                    Case "InputLogFile"
                                        If readXml.Value = "Enabled" Then
                                            InputLogFileEnabled = True
                                        Else
                                            InputLogFileEnabled = False
                                        End If
                                    Case "InputLogFilePath"
                                        InputLogFilePath = readXml.Value
                                        If InputLogFilePath <> "" Then
                                            If InputLogFilePath.Substring(InputLogFilePath.Length - 1, 1) <> "\" Then
                                                InputLogFilePath += IO.Path.DirectorySeparatorChar
                                            End If
                                        End If
                                    Case "InputLogFileName"
                                        InputLogFileName = readXml.Value
                                        ' The input log gets its own default base name when its
                                        ' attribute is empty.
                                        If InputLogFileName = "" Then InputLogFileName = "InputLogFpMate"
                                    Case "InputLogFileExt"
                                        InputLogFileExt = readXml.Value
                                    Case "ClosureLogFile"
                                        If readXml.Value = "Enabled" Then
                                            ClosureLogFileEnabled = True
                                        Else
                                            ClosureLogFileEnabled = False
                                        End If
                                    Case "ClosureLogFilePath"
                                        ClosureLogFilePath = readXml.Value
                                        If ClosureLogFilePath <> "" Then
                                            If ClosureLogFilePath.Substring(ClosureLogFilePath.Length - 1, 1) <> "\" Then
                                                ClosureLogFilePath += IO.Path.DirectorySeparatorChar
                                            End If
                                        End If
                                    Case "ClosureLogFileName"
                                        ClosureLogFileName = readXml.Value
                                        ' The closure log's default name differs from the other
                                        ' two logs.
                                        If ClosureLogFileName = "" Then ClosureLogFileName = "RepZLog"
                                    Case "ClosureLogFileExt"
                                        ClosureLogFileExt = readXml.Value
                                    Case "LogFileSize"
                                        ' CLng raises a runtime error on a non-numeric value. That
                                        ' error leads to ERROR1, the generic message and program
                                        ' exit, and the same holds for every CInt conversion
                                        ' below.
                                        MaxSizeLogFile = CLng(readXml.Value)
                                End Select
                            Loop
                        End If
                    ' The elements Printer1 to Printer4 fill the slots Printer(0) to Printer(3),
                    ' so the slot index is always one less than the number in the element name.
                    Case "Printer1"
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "Installed"
                                        If readXml.Value = "True" Then
                                            Printer(0).Installed = True
                                        Else
                                            Printer(0).Installed = False
                                        End If
                                    Case "Model"
                                        Printer(0).Model = readXml.Value
                                    Case "CashId"
                                        ' CashId must be numeric; an empty or text value stops
                                        ' startup through the error handler.
                                        Printer(0).CashId = CInt(readXml.Value)
                                    Case "Communication"
                                        ' Only "Serial" selects serial communication; any other
                                        ' value, including an empty one, selects LAN.
                                        If readXml.Value = "Serial" Then
                                            Printer(0).Communication = CommMode.SERIAL
                                        Else
                                            Printer(0).Communication = CommMode.LAN
                                        End If
                                    Case "Port"
                                        Printer(0).Port = readXml.Value
                                    Case "Address"
                                        Printer(0).Address = readXml.Value
                                    Case "BaudRate"
                                        ' BaudRate is assigned as read from the file, like Port
                                        ' and Address.
                                        Printer(0).BaudRate = readXml.Value
                                End Select
                            Loop
                        End If
                        ' Configured is reset after each printer element is read, so every listed
                        ' printer starts as not yet set up until InitialSetting runs for it.
                        Printer(0).Configured = False

                    ' Same attribute handling as Printer1, applied to slot 1.
                    Case "Printer2"
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "Installed"
                                        If readXml.Value = "True" Then
                                            Printer(1).Installed = True
                                        Else
                                            Printer(1).Installed = False
                                        End If
                                    Case "Model"
                                        Printer(1).Model = readXml.Value
                                    Case "CashId"
                                        Printer(1).CashId = CInt(readXml.Value)
                                    Case "Communication"
                                        If readXml.Value = "Serial" Then
                                            Printer(1).Communication = CommMode.SERIAL
                                        Else
                                            Printer(1).Communication = CommMode.LAN
                                        End If
                                    Case "Port"
                                        Printer(1).Port = readXml.Value
                                    Case "Address"
                                        Printer(1).Address = readXml.Value
                                    Case "BaudRate"
                                        Printer(1).BaudRate = readXml.Value
                                End Select
                            Loop
                        End If
                        Printer(1).Configured = False

                    ' Same attribute handling, applied to slot 2.
                    Case "Printer3"
                        Printer(2).Configured = False
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "Installed"
                                        If readXml.Value = "True" Then
                                            Printer(2).Installed = True
                                        Else
                                            Printer(2).Installed = False
                                        End If
                                    Case "Model"
                                        Printer(2).Model = readXml.Value
                                    Case "CashId"
                                        Printer(2).CashId = CInt(readXml.Value)
                                    Case "Communication"
                                        If readXml.Value = "Serial" Then
                                            Printer(2).Communication = CommMode.SERIAL
                                        Else
                                            Printer(2).Communication = CommMode.LAN
                                        End If
                                    Case "Port"
                                        Printer(2).Port = readXml.Value
                                    Case "Address"
                                        Printer(2).Address = readXml.Value
                                    Case "BaudRate"
                                        Printer(2).BaudRate = readXml.Value
                                End Select
                            Loop
                        End If
                        Printer(2).Configured = False

                    ' Same attribute handling, applied to slot 3.
                    Case "Printer4"
                        If readXml.AttributeCount > 0 Then
                            Printer(3).Configured = False
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "Installed"
                                        If readXml.Value = "True" Then
                                            Printer(3).Installed = True
                                        Else
                                            Printer(3).Installed = False
                                        End If
                                    Case "Model"
                                        Printer(3).Model = readXml.Value
                                    Case "CashId"
                                        Printer(3).CashId = CInt(readXml.Value)
                                    Case "Communication"
                                        If readXml.Value = "Serial" Then
                                            Printer(3).Communication = CommMode.SERIAL
                                        Else
                                            Printer(3).Communication = CommMode.LAN
                                        End If
                                    Case "Port"
                                        Printer(3).Port = readXml.Value
                                    Case "Address"
                                        Printer(3).Address = readXml.Value
                                    Case "BaudRate"
                                        Printer(3).BaudRate = readXml.Value
                                End Select
                            Loop
                        End If
                        Printer(3).Configured = False
                    ' The EFTPOS element describes one payment terminal, held in the single EftPos
                    ' record rather than in the printer table.
                    Case "EFTPOS"
                        If readXml.AttributeCount > 0 Then
                            Do While (readXml.MoveToNextAttribute())
                                Select Case readXml.Name
                                    Case "Installed"
                                        If readXml.Value = "True" Then
                                            EftPos.Installed = True
                                        Else
                                            EftPos.Installed = False
                                        End If
                                    Case "Model"
                                        EftPos.Model = readXml.Value
                                    Case "Port"
                                        EftPos.IpPort = readXml.Value
                                    Case "Address"
                                        EftPos.IpAddress = readXml.Value
                                    Case "TimeOut"
                                        ' TimeOut goes through CInt, so a non-numeric value ends
                                        ' startup through the error handler.
                                        EftPos.TimeOut = CInt(readXml.Value)
                                    Case "PrinterStation"
                                        ' Receipts are printed on the fiscal printer only when the
                                        ' station is exactly "fiscalPrinter"; any other value
                                        ' clears PrintReceipt.
                                        If readXml.Value = "fiscalPrinter" Then
                                            EftPos.PrintReceipt = True
                                        Else
                                            EftPos.PrintReceipt = False
                                        End If

                                End Select
                            Loop
                        End If
                End Select
            End If
        Loop

        ' Close settings.xml
        readXml.Close()

        ' Checks Default Printer
        If Printer(0).Installed = True Then
            ' DefaultPrinter is 1-based and picks the first installed slot in order. For example,
            ' if only Printer2 and Printer4 are installed, it becomes 2.
            DefaultPrinter = 1
        ElseIf Printer(1).Installed = True Then
            DefaultPrinter = 2
        ElseIf Printer(2).Installed = True Then
            DefaultPrinter = 3
        ElseIf Printer(3).Installed = True Then
            DefaultPrinter = 4
        Else
            ' A value of 0 means no printer is installed; in that case startup stops at the check
            ' further down.
            DefaultPrinter = 0
        End If

        ' Deactivate Printer Selection
        lblPrinter.Visible = False
        ' The printer selection controls start hidden whatever the settings say.
        DecPrinter.Visible = False
        IncPrinter.Visible = False
        lblSelPrinter.Visible = False
        lblWarning2.Visible = False
        ' Each caption table is indexed by Language. For example, "ITALIAN" in the settings gives
        ' index 1 for every label set here.
        EnableManagement.Text = ENA_MANAGEMENT(Language)
        hideWindow.Text = HIDE_WINDOW(Language)
        ExitButton.Text = EXIT_BUTTON(Language)
        voidFiscReceipt.Text = VOID_RECEIPT(Language)
        DiagPrinter.Text = PRINTER_STATUS(Language)
        DgfeReading.Text = DGFE_READ(Language)
        DgfePrinting.Text = DGFE_PRINT(Language)
        openDrawer.Text = OPEN_DRAWER(Language)
        ReadingDaily.Text = T_AMOUNT_DAY(Language)
        lastDgfeData.Text = REPRINT_RECEIPT(Language)
        closeFiscReceipt.Text = CLOSE_FISC(Language)
        closeNoFiscReceipt.Text = CLOSE_NO_FISC(Language)
        FiscClosure.Text = DAILY_CLOSURE(Language)
        SetTime.Text = DATE_TIME_SETTING(Language)
        SuspendDgfeButton.Text = SUSPEND_DGFE(Language)
        StopDgfeButton.Text = STOP_DGFE(Language)
        SaveDgfeButton.Text = SAVE_DGFE(Language)
        ExitDgfeButton.Text = EXIT_DGFE(Language)
        lblDgfeReadReq.Text = DGFE_READING_MSG(Language)

        ' Command management starts off on every launch; no setting from the file changes these
        ' two flags here.
        ManagingCommand = False
        CommandManagementEnabled = False
        ' Each optional button is both shown and enabled from the same flag, so a disabled button
        ' is also invisible.
        voidFiscReceipt.Visible = voidReceiptButtonEnabled
        closeFiscReceipt.Visible = closeFiscalButtonEnabled
        closeNoFiscReceipt.Visible = closeNoFiscalButtonEnabled
        SetTime.Visible = timeSettingButtonEnabled
        FiscClosure.Visible = dailyClosureButtonEnabled
        ExitButton.Visible = programExitCommandEnabled
        voidFiscReceipt.Enabled = voidReceiptButtonEnabled
        closeFiscReceipt.Enabled = closeFiscalButtonEnabled
        closeNoFiscReceipt.Enabled = closeNoFiscalButtonEnabled
        SetTime.Enabled = timeSettingButtonEnabled
        FiscClosure.Enabled = dailyClosureButtonEnabled
        ExitButton.Enabled = programExitCommandEnabled

        ' ButtonManagement runs only after the flags and captions above are set, so it sees the
        ' values loaded from the file.
        ButtonManagement()

        ' The duplicate-instance check comes after the settings are read, so its message appears
        ' in the configured language. The program then exits before any printer is opened.
        If PrevInstance() Then
            MsgBox(PROGRAM_ALREADY_RUNNING(Language), MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
            GoTo ExitAll
        End If

        ' Checks if at least a printer has been installed
        If (Printer(0).Installed = False And Printer(1).Installed = False And Printer(2).Installed = False And Printer(3).Installed = False) Then
            MsgBox(NO_PRINTER_CONFIGURED(Language), MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
            GoTo ExitAll
        End If
        ' Activates NotifyIcon
        NotifyIcon.Visible = FreeRunningMode

        ' For FreeRunning Mode opens all Printers
        If FreeRunningMode Then
            ' All four slots are checked, but InitialSetting runs only for installed printers and
            ' only in free-running mode. In command mode no printer is opened here.
            For Index As Integer = 0 To 3
                If Printer(Index).Installed Then
                    InitialSetting(Index)
                End If
            Next Index
        End If
        ' Work out which Operating Mode has to be
        Form1_Activated(OldCommand, OldInteger)
        ' Form1_Activated has just been called with the parsed command and argument. In command
        ' mode the program then exits through ExitAll; in free-running mode it keeps running.
        If Not FreeRunningMode Then GoTo ExitAll
        ' Exit Sub stops normal flow from falling into the error handler below.
        Exit Sub
        '---------------------------------
        '       Errors Handling
        '--------------------------------
ERROR1:
        ' Every trapped runtime error from the load lands here.
        With Err.GetException
            Select Case Err.Number
                ' Error 53 is Visual Basic's file-not-found error. Here it means the settings file
                ' given on the command line, or the default one, could not be opened.
                Case 53
                    MsgBox(SETTINGS_MISSING(Language), MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
                    Resume ExitAll
                Case Else
            End Select
            ' For any other error, the message shows the routine's error code, the error number
            ' and its description. Str adds a leading space before each positive number.
            MsgBox("Error " & Str(ERROR_Form1_Load) & " " & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
            ' Resume clears the error state and continues at ExitAll, so every error path ends the
            ' application.
            Resume ExitAll
        End With

ExitAll:
        ' The flag is set before Application.Exit, so it is already true while the forms are
        ' closing.
        ConfirmedApplicationExit = True
        ' Application.Exit closes all forms and ends the message loop; Form1_Load still returns
        ' normally after this call.
        Application.Exit()
    End Sub 'Form1_Load
End Class
End Namespace
