' Builds diagnostic text for printer and payment failures, keeps three size-capped text logs, and
' sends a two-step configuration to a printer. GlobalErrorInfoTxt uses DescribeError to turn an
' OPERATION_RESULT into a readable message and wraps it with environment and printer state.
' OutputLogFileManagement writes that block into the output log. InputLogFileManagement records
' each incoming command file, and the two ZLogFileManagement routines append to a shared closure
' log, one for file-driven and one for button-driven runs. Every routine handles runtime errors
' the same way: it shows a message box with its own code, sets ConfirmedApplicationExit and calls
' Application.Exit.
Option Strict Off
Option Explicit On
Imports System.IO
Namespace LannoLia
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Routine codes shown as the first number in each error box, so a report shows which routine
    ''' failed; the second number in the box is the runtime Err.Number.
    ''' </summary>
    Private Const ERROR_DescribeError As Integer = 1026
    Private Const ERROR_OutputLogFileManagement As Integer = 1027
    Private Const ERROR_InputLogFileManagement As Integer = 1028
    Private Const ERROR_ZLogFileManagement_FileCmd As Integer = 1029
    Private Const ERROR_ConfigPrinter As Integer = 1030
    Private Const ERROR_ZLogFileManagement_ButtonCmd As Integer = 1081
    Private Const ERROR_GlobalErrorInfoTxt As Integer = 1082

    ''' <summary>
    ''' Returns a five-line key=value block. FieldSep joins fields on the same line and vbCrLf ends
    ''' each line, so the text always ends with a line break; with FieldSep ";" the first line reads
    ''' "Time=&lt;now&gt;;Description=&lt;DescribeError text&gt;".
    ''' </summary>
    Private Function GlobalErrorInfoTxt(ByVal FieldSep As String, ByVal ProcessResult As OPERATION_RESULT) As String
        On Error GoTo ErrorManagement
        Dim TmpInfoVal As String

        ' Now is turned into text with the current culture's date format, so the timestamp layout
        ' depends on the machine's regional settings.
        TmpInfoVal = "Time=" & Now & FieldSep
        ' The description comes from DescribeError, which also exits the application if it fails.
        TmpInfoVal = TmpInfoVal & "Description=" & DescribeError(ProcessResult) & vbCrLf
        ' OpSystem, LannoLiaVersion and the printer fields below are form-level values that must
        ' be filled before this runs; an empty value just gives an empty field, such as
        ' "PrinterSN=".
        TmpInfoVal = TmpInfoVal & "EnvironmentOpSystem=" & OpSystem & FieldSep
        TmpInfoVal = TmpInfoVal & "LannoLiaVersion=" & LannoLiaVersion & vbCrLf
        TmpInfoVal = TmpInfoVal & "PrinterModel=" & PrinterModel & FieldSep
        TmpInfoVal = TmpInfoVal & "PrinterSN=" & PrinterSN & FieldSep
        TmpInfoVal = TmpInfoVal & "FB_SwVer=" & FB_SwVer & FieldSep
        TmpInfoVal = TmpInfoVal & "FM_SwVer=" & FM_SwVer & vbCrLf
        ' LastState is written on its own line, so multi-field diagnostics from the printer stay
        ' apart from the model and version line.
        TmpInfoVal = TmpInfoVal & "PrinterDiag=" & LastState & vbCrLf
        TmpInfoVal = TmpInfoVal & "DgfeNum=" & DgfeNum & FieldSep
        TmpInfoVal = TmpInfoVal & "DgfePerc=" & DgfePerc & vbCrLf
        ' The Return before the handler label means the handler code runs only when an error is
        ' raised.
        Return TmpInfoVal
ErrorManagement:
        ' Errore is captured, but the message box uses the Err object directly.
        Dim Errore As Exception = Err.GetException()
        ' The box shows this routine's code followed by the runtime error number; Str puts a
        ' leading space before non-negative numbers, so the text reads "Error  1082, 5 ...".
        MsgBox("Error " & Str(ERROR_GlobalErrorInfoTxt) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' Resume clears the active error state before the shutdown steps run.
        Resume MyExitLine
MyExitLine:
        ' The flag is set before Application.Exit, so code that checks ConfirmedApplicationExit
        ' while the form closes sees the exit as confirmed.
        ConfirmedApplicationExit = True
        ' Application.Exit returns to this routine, so the function ends with its default Nothing
        ' and the caller goes on with that value.
        Application.Exit()
        Exit Function
    End Function

    ''' <summary>
    ''' Builds "&lt;message&gt;; Error Code: r; p; o; n" from the four result fields. PaymentResult
    ''' chooses a message first, and a known ReceiptResult then replaces it. ReceiptResult -1 hands
    ''' the choice to OcxDriverResult, and OcxDriverResult -1 hands it to PrinterResult. Example:
    ''' ReceiptResult -1, PaymentResult 0, OcxDriverResult -1, PrinterResult 3 gives "Printer
    ''' Off-Line: (Paper end OR Cover open); Error Code: -1; 0; -1; 3".
    ''' </summary>
    Private Function DescribeError(ByVal operationResult As OPERATION_RESULT) As String
        On Error GoTo ErrorManagement
        Dim TmpReturnVal As String
        Dim TmpString As String
        ' Fallback message for any combination that no Case below matches.
        TmpReturnVal = "Generic Error"

        ' The numeric summary is built before any message is chosen, so every returned string
        ' carries all four raw codes in the order receipt, payment, OCX driver, printer.
        TmpString = "Error Code: " + operationResult.ReceiptResult.ToString + "; "
        TmpString = TmpString + operationResult.PaymentResult.ToString + "; "
        TmpString = TmpString + operationResult.OcxDriverResult.ToString + "; "
        TmpString = TmpString + operationResult.PrinterResult.ToString


        ' There are no GoTo statements here, so a payment message can still be replaced by the
        ' receipt table below. For example, PaymentResult 201 with ReceiptResult 101 returns
        ' "Generic communication Error".
        Select Case operationResult.PaymentResult
            Case 200
                TmpReturnVal = "LannoLia didn't get connection Eft-Pos Software"
            Case 201
                TmpReturnVal = "Communication Time Out with Eft-Pos Software"
            Case 202
                TmpReturnVal = "The transaction has not been allowed"
            Case 203
                TmpReturnVal = "The Etf-Pos Xml file has not correctly received"
        End Select
        ' Cases are matched by value, so their order in the list (108 before 107) has no effect;
        ' values with no Case, such as 112 or 0, keep the payment or generic message.
        Select Case operationResult.ReceiptResult
            Case 100
                TmpReturnVal = "Printer is not defined in Config file"
                ' Each GoTo ExitPoint skips the rest of the Select; the same label is also reached
                ' by falling out of the End Select blocks.
                GoTo ExitPoint
            Case 101
                TmpReturnVal = "Generic communication Error"
                GoTo ExitPoint
            Case 102
                TmpReturnVal = "Previous Receipt has not been closed"
                GoTo ExitPoint
            Case 103
                TmpReturnVal = "A not fiscal receipt is still open"
                GoTo ExitPoint
            Case 104
                TmpReturnVal = "Previous payment has not been closed"
                GoTo ExitPoint
            Case 105
                TmpReturnVal = "Generic ESC/POS Error"
                GoTo ExitPoint
            Case 106
                TmpReturnVal = "Negative Amount on the previous receipt (Still open)"
                GoTo ExitPoint
            Case 108
                TmpReturnVal = "Receipt has not been closed"
                GoTo ExitPoint
            Case 107
                TmpReturnVal = "Void operation is not allowed"
                GoTo ExitPoint
            Case 109
                TmpReturnVal = "A not fiscal receipt is still open"
                GoTo ExitPoint
            Case 110
                TmpReturnVal = "Payment has not been closed"
                GoTo ExitPoint
            Case 111
                TmpReturnVal = "Negative Amount on the receipt"
                GoTo ExitPoint
            Case 113
                TmpReturnVal = "Input command file is not correct"
                GoTo ExitPoint
            Case 114
                TmpReturnVal = "Input file not compliant with check file"
                GoTo ExitPoint
            Case 115
                TmpReturnVal = "Not allowed! Previous receipt is closed"
                GoTo ExitPoint
            Case 116
                TmpReturnVal = "Received incomplete data set from the printer"
                GoTo ExitPoint
            Case 117
                TmpReturnVal = "Input file is missing! Found only check file"
                GoTo ExitPoint
            Case 118
                TmpReturnVal = "The required method is not available"
                GoTo ExitPoint
            ' -1 marks a result with no receipt-level code, so the OCX driver code is checked
            ' instead.
            Case -1
                ' OCX driver codes 1 to 15 each have their own message; any other value except -1
                ' leaves the earlier message in place.
                Select Case operationResult.OcxDriverResult
                    Case 7
                        TmpReturnVal = "The printer didn't reply with ACK"
                        GoTo ExitPoint
                    Case 4
                        TmpReturnVal = "Wrong checksum"
                        GoTo ExitPoint
                    Case 12
                        TmpReturnVal = "The TCP-IP socket creation failed"
                        GoTo ExitPoint
                    Case 5
                        TmpReturnVal = "The Property  EuroSettings is not correctly set"
                        GoTo ExitPoint
                    Case 10
                        TmpReturnVal = "The property ExtendedLicenseGraphic is not set to right license value"
                        GoTo ExitPoint
                    Case 11
                        TmpReturnVal = "The property ExtendedLicenseTicketing is not set to right license value"
                        GoTo ExitPoint
                    Case 6
                        TmpReturnVal = "Graphic file not found"
                        GoTo ExitPoint
                    Case 1
                        TmpReturnVal = "Fiscal cash register is not connected to the serial port"
                        GoTo ExitPoint
                    Case 9
                        TmpReturnVal = "Ocx Busy. It has been request a method before the previous one has been completed"
                        GoTo ExitPoint
                    Case 2
                        TmpReturnVal = "Communication port is not OPEN"
                        GoTo ExitPoint
                    Case 15
                        TmpReturnVal = "No data has been received"
                        GoTo ExitPoint
                    Case 14
                        TmpReturnVal = "Communication TimeOut"
                        GoTo ExitPoint
                    Case 8
                        TmpReturnVal = "In the communication process the printer has replied only with the ACK, the complete reply is missing"
                        GoTo ExitPoint
                    Case 13
                        TmpReturnVal = "The TCP-IP connection failed"
                        GoTo ExitPoint
                    Case 3
                        TmpReturnVal = "Communication TimeOut Expired"
                        GoTo ExitPoint
                    ' -1 at the driver level passes the choice down to the printer's own error
                    ' code.
                    Case -1
                        ' Printer codes 1 to 3 and 7 to 31 are covered; codes 4 to 6 and values
                        ' above 31 fall back to the earlier message.
                        Select Case operationResult.PrinterResult
                            Case 1
                                TmpReturnVal = "Journal paper close to end"
                                GoTo ExitPoint
                            Case 2
                                TmpReturnVal = "Receipt paper close to end"
                                GoTo ExitPoint
                            Case 3
                                TmpReturnVal = "Printer Off-Line: (Paper end OR Cover open)"
                                GoTo ExitPoint
                            Case 7
                                TmpReturnVal = "Slip printer not connected or not working "
                                GoTo ExitPoint
                            Case 8
                                TmpReturnVal = "Pushed a wrong key"
                                GoTo ExitPoint
                            Case 9
                                TmpReturnVal = "The date sent is before the expected value."
                                GoTo ExitPoint
                            Case 10
                                TmpReturnVal = "A field of the date sent is out of range"
                                GoTo ExitPoint
                            Case 11
                                TmpReturnVal = "Command sequence not allowed"
                                GoTo ExitPoint
                            Case 12
                                TmpReturnVal = "Tried to read or write not existing data."
                                GoTo ExitPoint
                            Case 13
                                TmpReturnVal = "A field of the record sent is not allowed"
                                GoTo ExitPoint
                            Case 14
                                TmpReturnVal = "The printer has not been configured with the serial number yet"
                                GoTo ExitPoint
                            Case 15
                                TmpReturnVal = "Tried to perform an already done operation"
                                GoTo ExitPoint
                            Case 16
                                TmpReturnVal = "A index parameter not allowed "
                                GoTo ExitPoint
                            Case 17
                                TmpReturnVal = "Operation not allowed now"
                                GoTo ExitPoint
                            Case 18
                                TmpReturnVal = "The operation required is not allowed"
                                GoTo ExitPoint
                            Case 19
                                TmpReturnVal = "The frame sent contains unaccettable words"
                                GoTo ExitPoint
                            Case 20
                                TmpReturnVal = "The number of digits of an input variable is greater than the maximum allowed"
                                GoTo ExitPoint
                            Case 21
                                TmpReturnVal = "A value is out of range"
                                GoTo ExitPoint
                            Case 22
                                TmpReturnVal = "The command requires that some parameters must be previously configured"
                                GoTo ExitPoint
                            Case 23
                                TmpReturnVal = "The maximum number of rows allowed for a receipt has been reached. The receipt must be closed performing the payment"
                                GoTo ExitPoint
                            Case 24
                                TmpReturnVal = "The maximum number of rows allowed for a receipt and the maximum number of partial payments have been reached. The receipt must be closed performing one global payment."
                                GoTo ExitPoint
                            Case 25
                                TmpReturnVal = "No operator have been selected while the device has been configured in order to use operators"
                                GoTo ExitPoint
                            Case 26
                                TmpReturnVal = "The amount in the cash is not enough for the required operation."
                                GoTo ExitPoint
                            Case 27
                                TmpReturnVal = "The price field is greater than the maximum allowed"
                                GoTo ExitPoint
                            Case 28
                                TmpReturnVal = "PC managed error. Communication time out error"
                                GoTo ExitPoint
                            Case 29
                                TmpReturnVal = "Slip printer is without paper"
                                GoTo ExitPoint
                            Case 30
                                TmpReturnVal = "Checksum of the fiscal code is wrong"
                                GoTo ExitPoint
                            Case 31
                                TmpReturnVal = "Locally managed error. PC didn't return the required data because they are not existing"
                                GoTo ExitPoint
                        End Select
                End Select
        End Select

' Joins the chosen message to the numeric summary with "; ".
ExitPoint:
        Return TmpReturnVal + "; " + TmpString
ErrorManagement:
        ' Same shutdown pattern as GlobalErrorInfoTxt; when an error occurs the function returns
        ' Nothing in place of a description.
        Dim Errore As Exception = Err.GetException()
        MsgBox("Error " & Str(ERROR_DescribeError) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume MyExitLine
MyExitLine:
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Function
    End Function

    Private Function CreatePrnOffLineMessageFile(ByVal NumPrinter) As Object
        Dim ListaFileName As String

    End Function

    ''' <summary>
    ''' Adds one record to the output log. The record has a header line with input file name, time,
    ''' printer and cash desk, then the GlobalErrorInfoTxt block, then the raw text of the input
    ''' command file if it still exists, then a row of asterisks. The log is rotated to ".old" when
    ''' it reaches the size cap.
    ''' </summary>
    Private Sub OutputLogFileManagement(ByVal InputFileInfo As INPUT_FILE_COMMAND, ByVal processResult As OPERATION_RESULT)
        On Error GoTo ErrorManagement
        Dim FileOut As String
        Dim FileIn As StreamReader
        Dim InputFileTxt As String
        Dim FileOutInfo As FileInfo
        Dim MyStreamWriter As StreamWriter
        Dim MaxBytesInLogFile As Long
        Dim i As Integer

        ' Printer numbers are 1-based and the Printer array is 0-based; i is only used when
        ' Printer is not 0, so index -1 is never read.
        i = InputFileInfo.Printer - 1
        'Max Size Log file (no constant, value in Config file)
        If MaxSizeLogFile > 0 And MaxSizeLogFile < 10000 Then
            MaxBytesInLogFile = MaxSizeLogFile * 1024
        Else : MaxBytesInLogFile = 5120000 'Default value 5Mb
        End If
        ' Path, name and extension are joined as they are, so OutputLogFilePath must already end
        ' with a directory separator.
        FileOut = OutputLogFilePath & OutputLogFileName & OutputLogFileExt
        'It was setted a 'Max Size of Log File' in Config file
        If File.Exists(FileOut) Then
            FileOutInfo = New FileInfo(FileOut)
            ' Size is checked before the record is written, so the live log can grow past the cap
            ' by one record before the next call rotates it.
            If FileOutInfo.Length < MaxBytesInLogFile Then
                MyStreamWriter = File.AppendText(FileOut)
            Else
                ' Any earlier ".old" file is deleted first because Rename raises an error when the
                ' target already exists; only one previous generation is kept.
                If File.Exists(OutputLogFilePath & OutputLogFileName & ".old") Then
                    Kill(OutputLogFilePath & OutputLogFileName & ".old")
                End If
                Rename(FileOut, OutputLogFilePath & OutputLogFileName & ".old")
                ' After rotation the record starts a new, empty log file.
                MyStreamWriter = File.CreateText(FileOut)
            End If
        Else : MyStreamWriter = File.CreateText(FileOut)
        End If
        'Record the new  info related to Input File
        InputFileTxt = "FileName=" & InputFileInfo.FileName & InputFileSeparator
        InputFileTxt = InputFileTxt & "Time=" & Now & InputFileSeparator
        ' Str adds a leading space for non-negative numbers, so printer 2 gives "Printer= 2",
        ' which matches the hard-coded "CashDesk= 0" below.
        InputFileTxt = InputFileTxt & "Printer=" & Str(InputFileInfo.Printer) & InputFileSeparator
        If InputFileInfo.Printer <> 0 Then
            ' CashId is looked up through the 0-based index i.
            InputFileTxt = InputFileTxt & "CashDesk=" & Str(Printer(i).CashId) & InputFileSeparator
        Else
            InputFileTxt = InputFileTxt & "CashDesk= 0" & InputFileSeparator
        End If
        ' The error block ends with vbCrLf and WriteLine adds another line break, so a blank line
        ' separates it from the copied input text.
        InputFileTxt = InputFileTxt & GlobalErrorInfoTxt(InputFileSeparator, processResult)
        MyStreamWriter.WriteLine(InputFileTxt)
        'Record the new Log file data
        If Dir(InputFileInfo.FilePathAndName, FileAttribute.Normal) <> "" Then
            FileIn = File.OpenText(InputFileInfo.FilePathAndName)
            ' The whole input file is read into memory and written as one block, keeping its
            ' original line breaks.
            InputFileTxt = FileIn.ReadToEnd
            MyStreamWriter.WriteLine(InputFileTxt)
            FileIn.Close()
        End If
        ' The asterisk row marks the end of one record in the log.
        MyStreamWriter.WriteLine("*********************************************")
        MyStreamWriter.Close()
        ' Exit Sub keeps the success path out of the error handler below.
        Exit Sub
ErrorManagement:
        Dim Errore As Exception = Err.GetException()
        MsgBox("Error " & Str(ERROR_OutputLogFileManagement) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume MyExitLine
MyExitLine:
        ' Resume Next stops a failing Close from sending control back into the handler.
        On Error Resume Next
        ' Either stream may still be open when the error happened, so each is closed only if it
        ' was created.
        If Not FileIn Is Nothing Then FileIn.Close()
        If Not MyStreamWriter Is Nothing Then MyStreamWriter.Close()
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Records every input command file as it arrives: a "FileName=&lt;full
    ''' path&gt;;Time=&lt;now&gt;" line, then the file's text, or the localized missing-file message
    ''' if the file is gone, then an asterisk row. It uses its own log path and the same rotation
    ''' rule as the output log.
    ''' </summary>
    Private Sub InputLogFileManagement(ByVal InputFileInfo As INPUT_FILE_COMMAND)
        On Error GoTo ErrorManagement
        Dim FileOutTxt As String
        Dim MyStreamWriter As StreamWriter
        Dim FileOut As StreamReader
        Dim OnlyOutFile As Boolean
        Dim MaxBytesInLogFile As Long

        'Max Size Log file (no constant, value in Config file)
        If MaxSizeLogFile > 0 And MaxSizeLogFile < 10000 Then
            ' Same kilobyte rule as the output log, but the fallback here is 1024000 bytes.
            MaxBytesInLogFile = MaxSizeLogFile * 1024
        Else : MaxBytesInLogFile = 1024000 'Default value 1Mb
        End If
        If File.Exists(InputLogFilePath & InputLogFileName & InputLogFileExt) Then
            Dim FileOutInfo As FileInfo = New FileInfo(InputLogFilePath & InputLogFileName & InputLogFileExt)
            ' Size is tested before writing, so rotation happens on the call after the cap is
            ' passed.
            If FileOutInfo.Length < MaxBytesInLogFile Then
                MyStreamWriter = File.AppendText(InputLogFilePath & InputLogFileName & InputLogFileExt)
            Else
                If File.Exists(InputLogFilePath & InputLogFileName & ".old") Then
                    ' The old copy is removed so Rename can reuse the ".old" name.
                    Kill(InputLogFilePath & InputLogFileName & ".old")
                End If
                Rename((InputLogFilePath & InputLogFileName & InputLogFileExt), (InputLogFilePath & InputLogFileName & ".old"))
                MyStreamWriter = File.CreateText(InputLogFilePath & InputLogFileName & InputLogFileExt)
            End If
        Else : MyStreamWriter = File.CreateText(InputLogFilePath & InputLogFileName & InputLogFileExt)
        End If
        'Record the new Log file data
        If Dir(InputFileInfo.FilePathAndName, FileAttribute.Normal) <> "" Then
            ' The reader opens before the header line is written, so an unreadable file goes to
            ' the handler before anything is logged.
            FileOut = File.OpenText(InputFileInfo.FilePathAndName)
            ' Unlike the output log, this header logs the full path (FilePathAndName), not just
            ' FileName.
            FileOutTxt = "FileName=" & InputFileInfo.FilePathAndName & InputFileSeparator
            FileOutTxt = FileOutTxt & "Time=" & Now
            MyStreamWriter.WriteLine(FileOutTxt)
            FileOutTxt = FileOut.ReadToEnd
            MyStreamWriter.WriteLine(FileOutTxt)
            FileOut.Close()
        Else
            FileOutTxt = "FileName=" & InputFileInfo.FilePathAndName & InputFileSeparator
            FileOutTxt = FileOutTxt & "Time=" & Now
            MyStreamWriter.WriteLine(FileOutTxt)
            ' The missing-file text is picked from Messages by the current Language, so the log
            ' language follows the user's language setting.
            MyStreamWriter.WriteLine(Messages.INPUT_FILE_MISSING(Language))
        End If
        MyStreamWriter.WriteLine("*********************************************")
        ' Closing the writer flushes the record to disk; the handler closes it too if an error
        ' came first.
        MyStreamWriter.Close()
        Exit Sub
ErrorManagement:
        Dim Errore As Exception = Err.GetException()
        MsgBox("Error " & Str(ERROR_InputLogFileManagement) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume MyExitLine
MyExitLine:
        On Error Resume Next
        ' The reader and writer are each closed only if they were opened before the error.
        If Not FileOut Is Nothing Then FileOut.Close()
        If Not MyStreamWriter Is Nothing Then MyStreamWriter.Close()
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Appends one record to the closure log for a command that came from a file. ErrCode 0 writes
    ''' the values from the last print run (date, receipt number, amount). Any other code writes
    ''' printer, cash desk, the code and a fixed description. Each record then gets an output-file
    ''' Ok/Missing marker, the input file text if present, and an asterisk row.
    ''' </summary>
    Private Sub ZLogFileManagement_FileCmd(ByVal InputFileInfo As INPUT_FILE_COMMAND, ByVal ErrCode As Short, ByVal OutFileFound As Boolean)
        On Error GoTo ErrorManagement
        Dim LogFileName As String
        Dim InputFileTxt As String
        Dim MyStreamWriter As StreamWriter
        Dim FileIn As StreamReader
        Dim StrLog As String
        Dim MaxBytesInLogFile As Long
        Dim i As Integer

        ' 0-based index for Printer, used only when the 1-based printer number is not 0.
        i = InputFileInfo.Printer - 1
        'Max Size Log file (no constant, value in Config file)
        If MaxSizeLogFile > 0 And MaxSizeLogFile < 10000 Then
            MaxBytesInLogFile = MaxSizeLogFile * 1024
        Else : MaxBytesInLogFile = 1024000 'Default value 1Mb
        End If
        ' Shares the closure log with ZLogFileManagement_ButtonCmd, so both add records to the
        ' same file and rotate it the same way.
        LogFileName = ClosureLogFilePath & ClosureLogFileName & ClosureLogFileExt
        'It was setted a 'Max Size of Log File' in Config file
        If File.Exists(LogFileName) Then
            Dim FileOutInfo As FileInfo = New FileInfo(LogFileName)
            ' Size is checked before writing; the log rotates on the first call after it reaches
            ' the cap.
            If FileOutInfo.Length < MaxBytesInLogFile Then
                MyStreamWriter = File.AppendText(LogFileName)
            Else
                If File.Exists(ClosureLogFilePath & ClosureLogFileName & ".old") Then
                    Kill(ClosureLogFilePath & ClosureLogFileName & ".old")
                End If
                ' The full log becomes ".old" and a new one is created, so at most two generations
                ' exist.
                Rename(LogFileName, (ClosureLogFilePath & ClosureLogFileName & ".old"))
                MyStreamWriter = File.CreateText(LogFileName)
            End If
        Else : MyStreamWriter = File.CreateText(LogFileName)
        End If
        ' Only a zero code counts as success; any other value, including negative ones, takes the
        ' error branch.
        If ErrCode = 0 Then
            StrLog = "FileName=" & InputFileInfo.FileName & InputFileSeparator
            StrLog = StrLog & "Result=Ok" & InputFileSeparator
            ' On success the time is LastPrnDate, the last print date already stored, not the time
            ' of logging.
            StrLog = StrLog & "Time=" & LastPrnDate & InputFileSeparator
            ' Str gives a leading space, so receipt 57 is logged as "FiscalReceiptNum= 57".
            StrLog = StrLog & "FiscalReceiptNum=" & Str(LastNumSF) & InputFileSeparator
            ' TotaleImportiLetti is written as the last field with no separator after it.
            StrLog = StrLog & "FinancialAmount=" & Str(TotaleImportiLetti)
        Else
            StrLog = "FileName=" & InputFileInfo.FileName & InputFileSeparator
            StrLog = StrLog & "Time=" & Now & InputFileSeparator
            StrLog = StrLog & "Printer=" & Str(InputFileInfo.Printer) & InputFileSeparator
            If InputFileInfo.Printer <> 0 Then
                StrLog = StrLog & "CashDesk=" & Str(Printer(i).CashId) & InputFileSeparator
            Else
                StrLog = StrLog & "CashDesk= 0" & InputFileSeparator
            End If
            ' For code 102 this writes "ErrorCode= 102" followed by the separator.
            StrLog = StrLog & "ErrorCode=" & Str(ErrCode) & InputFileSeparator
            StrLog = StrLog & "Description="
            ' The descriptions repeat the ReceiptResult table in DescribeError; an unlisted code
            ' such as 112 or a driver code becomes "Generic Error".
            Select Case ErrCode
                Case 0
                    StrLog = StrLog & "Printer OK"
                Case 100
                    StrLog = StrLog & "Printer is not defined in Config file"
                Case 101
                    StrLog = StrLog & "Generic communication Error"
                Case 102
                    StrLog = StrLog & "Previous Receipt has not been closed"
                Case 103
                    StrLog = StrLog & "A not fiscal receipt is still open"
                Case 104
                    StrLog = StrLog & "Previous payment has not been closed"
                Case 105
                    StrLog = StrLog & "Generic ESC/POS Error"
                Case 106
                    StrLog = StrLog & "Negative Amount on the previous receipt (Still open)"
                Case 108
                    StrLog = StrLog & "Receipt has not been closed"
                Case 107
                    StrLog = StrLog & "Void operation is not allowed"
                Case 109
                    StrLog = StrLog & "A not fiscal receipt is still open"
                Case 110
                    StrLog = StrLog & "Payment has not been closed"
                Case 111
                    StrLog = StrLog & "Negative Amount on the receipt"
                Case 113
                    StrLog = StrLog & "Input command file is not correct"
                Case 114
                    StrLog = StrLog & "Input file not compliant with check file"
                Case 115
                    StrLog = StrLog & "Not allowed! Previous receipt is closed"
                Case 116
                    StrLog = StrLog & "Received incomplete data set from the printer"
                Case 117
                    StrLog = StrLog & "Input file is missing! Found only check file"
                Case 118
                    StrLog = StrLog & "The required method is not available"
                Case Else
                    StrLog = StrLog & "Generic Error"
            End Select
        End If
        'Record the new  info related to Log file
        MyStreamWriter.WriteLine(StrLog)
        MyStreamWriter.WriteLine(" - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - ")
        ' OutFileFound comes from the caller, and this routine does not check it; it only records
        ' whether an output file was produced.
        If OutFileFound Then
            MyStreamWriter.WriteLine("Output File Ok")
        Else : MyStreamWriter.WriteLine("Output File Missing")
        End If
        MyStreamWriter.WriteLine(" - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - ")
        'Record the new Log file data
        If Dir(InputFileInfo.FilePathAndName, FileAttribute.Normal) <> "" Then
            FileIn = File.OpenText(InputFileInfo.FilePathAndName)
            InputFileTxt = FileIn.ReadToEnd
            MyStreamWriter.WriteLine(InputFileTxt)
            FileIn.Close()
        End If
        ' This asterisk row is longer than the one in the other logs and marks the end of a
        ' closure record.
        MyStreamWriter.WriteLine("*************************************************************")
        MyStreamWriter.Close()
        Exit Sub
ErrorManagement:
        Dim Errore As Exception = Err.GetException()
        MsgBox("Error " & Str(ERROR_ZLogFileManagement_FileCmd) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume MyExitLine
MyExitLine:
        ' Cleanup runs with errors ignored so a failed Close cannot loop back into the handler.
        On Error Resume Next
        If Not FileIn Is Nothing Then FileIn.Close()
        If Not MyStreamWriter Is Nothing Then MyStreamWriter.Close()
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same closure-log record as ZLogFileManagement_FileCmd, for runs started without an input
    ''' file. The header reads "No File" on its own line, the printer is DefaultPrinter, and there
    ''' is no output-file marker or copied input text.
    ''' </summary>
    Private Sub ZLogFileManagement_ButtonCmd(ByVal ErrCode As Short)
        On Error GoTo ErrorManagement
        Dim LogFileName As String
        Dim MyStreamWriter As StreamWriter
        Dim StrLog As String
        Dim MaxBytesInLogFile As Long
        Dim i As Integer

        'no input file
        i = DefaultPrinter - 1
        'Max Size Log file (no constant, value in Config file)
        If MaxSizeLogFile > 0 And MaxSizeLogFile < 10000 Then
            ' Same kilobyte cap and 1024000-byte fallback as the file-driven closure log, so both
            ' routines rotate the shared file at the same size.
            MaxBytesInLogFile = MaxSizeLogFile * 1024
        Else : MaxBytesInLogFile = 1024000 'Default value 1Mb
        End If
        LogFileName = ClosureLogFilePath & ClosureLogFileName & ClosureLogFileExt
        'It was setted a 'Max Size of Log File' in Config file
        If File.Exists(LogFileName) Then
            Dim FileOutInfo As FileInfo = New FileInfo(LogFileName)
            If FileOutInfo.Length < MaxBytesInLogFile Then
                MyStreamWriter = File.AppendText(LogFileName)
            Else
                If File.Exists(ClosureLogFilePath & ClosureLogFileName & ".old") Then
                    Kill(ClosureLogFilePath & ClosureLogFileName & ".old")
                End If
                ' The rotated file is named ".old" just as in the file-driven routine, so either
                ' routine may replace a copy made by the other.
                Rename(LogFileName, (ClosureLogFilePath & ClosureLogFileName & ".old"))
                MyStreamWriter = File.CreateText(LogFileName)
            End If
        Else : MyStreamWriter = File.CreateText(LogFileName)
        End If

        If ErrCode = 0 Then
            ' "No File" ends with vbCrLf, so the result fields start on a second line of the
            ' record.
            StrLog = "No File" & vbCrLf
            StrLog = StrLog & "Result=Ok" & InputFileSeparator
            ' As in the file-driven case, a successful record uses the stored last print date and
            ' totals, not values passed in.
            StrLog = StrLog & "Time=" & LastPrnDate & InputFileSeparator
            StrLog = StrLog & "FiscalReceiptNum=" & Str(LastNumSF) & InputFileSeparator
            StrLog = StrLog & "FinancialAmount=" & Str(TotaleImportiLetti)
        Else
            StrLog = "No File" & vbCrLf
            StrLog = StrLog & "Time=" & Now & InputFileSeparator
            ' For DefaultPrinter 1 this writes "Printer= 1", with the leading space from Str.
            StrLog = StrLog & "Printer=" & Str(DefaultPrinter) & InputFileSeparator
            If DefaultPrinter <> 0 Then
                StrLog = StrLog & "CashDesk=" & Str(Printer(i).CashId) & InputFileSeparator
            Else
                StrLog = StrLog & "CashDesk= 0" & InputFileSeparator
            End If

            StrLog = StrLog & "ErrorCode=" & Str(ErrCode) & InputFileSeparator
            StrLog = StrLog & "Description="

            ' Same description table as the file-driven routine; any code not listed gives
            ' "Generic Error".
            Select Case ErrCode
                Case 0
                    StrLog = StrLog & "Printer OK"
                Case 100
                    StrLog = StrLog & "Printer is not defined in Config file"
                Case 101
                    StrLog = StrLog & "Generic communication Error"
                Case 102
                    StrLog = StrLog & "Previous Receipt has not been closed"
                Case 103
                    StrLog = StrLog & "A not fiscal receipt is still open"
                Case 104
                    StrLog = StrLog & "Previous payment has not been closed"
                Case 105
                    StrLog = StrLog & "Generic ESC/POS Error"
                Case 106
                    StrLog = StrLog & "Negative Amount on the previous receipt (Still open)"
                Case 108
                    StrLog = StrLog & "Receipt has not been closed"
                Case 107
                    StrLog = StrLog & "Void operation is not allowed"
                Case 109
                    StrLog = StrLog & "A not fiscal receipt is still open"
                Case 110
                    StrLog = StrLog & "Payment has not been closed"
                Case 111
                    StrLog = StrLog & "Negative Amount on the receipt"
                Case 113
                    StrLog = StrLog & "Input command file is not correct"
                Case 114
                    StrLog = StrLog & "Input file not compliant with check file"
                Case 115
                    StrLog = StrLog & "Not allowed! Previous receipt is closed"
                Case 116
                    StrLog = StrLog & "Received incomplete data set from the printer"
                Case 117
                    StrLog = StrLog & "Input file is missing! Found only check file"
                Case 118
                    StrLog = StrLog & "The required method is not available"
                Case Else
                    StrLog = StrLog & "Generic Error"
            End Select
        End If
        'Record the new  info related to Log file
        MyStreamWriter.WriteLine(StrLog)
        ' Without an input-file block, a record here is just the StrLog text and the closing
        ' asterisk row.
        MyStreamWriter.WriteLine("*************************************************************")
        MyStreamWriter.Close()
        Exit Sub
ErrorManagement:
        Dim Errore As Exception = Err.GetException()
        MsgBox("Error " & Str(ERROR_ZLogFileManagement_ButtonCmd) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume MyExitLine
MyExitLine:
        ' This handler only sets the flag and exits; it does not close MyStreamWriter first.
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sends two configuration commands to printer PrnIndex in order, "opProgConf" and then
    ''' "opProgFlag". It stops at the first nonzero reply, so the second command goes out only after
    ''' the first succeeds. PrnIndex is used directly as the 0-based array index, unlike the logging
    ''' routines, which subtract 1.
    ''' </summary>
    Private Function ConfigPrinter(ByVal PrnIndex As Integer) As OPERATION_RESULT
        ' The 21-slot argument array starts with empty strings and only slots 0 and 1 are set; the
        ' same array is reused for the second command.
        Dim Command() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}, Risp As MelreRa.enumEPS_OP_RETVALUE
        On Error GoTo ErrorManagement
        Dim operationResult As OPERATION_RESULT

        ' A zero ReceiptResult marks success, and the other fields keep their default values on
        ' that path.
        operationResult.ReceiptResult = 0

        Command(0) = 11
        ' The first command carries this printer's configured CashId as its second argument.
        Command(1) = Printer(PrnIndex).CashId
        Risp = DirectOcxCommand(PrnIndex, "opProgConf", Command)
        If Risp <> 0 Then
            ' The driver reply goes into both OcxDriverResult and ReceiptResult. DescribeError
            ' looks at the OCX driver table only when ReceiptResult is -1, so any other reply is
            ' matched against the receipt table.
            operationResult.OcxDriverResult = Risp
            operationResult.ReceiptResult = Risp
            ' LastEERR is read right after the failing call, so PrinterResult holds the printer's
            ' error code for that call.
            operationResult.PrinterResult = PrinterCmd.LastEERR
            ' Returning here means a failed first command stops the sequence before "opProgFlag"
            ' is sent.
            Return operationResult
        End If
        Command(0) = 11
        ' Slot 1 changes from CashId to 1 for the flag command, while slot 0 stays 11.
        Command(1) = 1
        Risp = DirectOcxCommand(PrnIndex, "opProgFlag", Command)
        If Risp <> 0 Then
            operationResult.OcxDriverResult = Risp
            operationResult.ReceiptResult = Risp
            operationResult.PrinterResult = PrinterCmd.LastEERR
            Return operationResult
        End If

        ' Both commands returned 0, so the result holds ReceiptResult 0.
        Return operationResult
ErrorManagement:
        Dim Errore As Exception = Err.GetException()
        MsgBox("Error " & Str(ERROR_ConfigPrinter) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' After the shutdown steps below, the function returns the default OPERATION_RESULT, not
        ' the partly filled local.
        Resume MyExitLine
MyExitLine:
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Function
    End Function

End Class
End Namespace
