' Drives a fiscal printer through the PrinterCmd object to read its status, send graphic coupons,
' read DGFE records, read the serial number and set the clock. Most methods wrap a PrinterCmd call
' in the same loop: send the command, pass any nonzero result to ErrorsRecovery, then retry or
' stop according to the code it returns. PrnIndex selects the Printer entry whose Model decides
' whether a command is sent, and ErrorsRecovery receives PrnIndex + 1. Results come back as return
' values and are also left in form fields such as LastState, PrinterModel, PrinterSN and the
' DgfeBox list. Any runtime error shows a numbered message box and calls Application.Exit.
Imports System.Math
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Threading
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Web.Services.Protocols
Imports System.Web.Services.Description
Imports MelreRa
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each method shows its own code as the first number in its error box, so an error box reading
    ''' 1034 came from ReadDgfeByDates; the second number is the runtime Err.Number.
    ''' </summary>
    Const ERROR_GetPrinterStatus As Integer = 1031
    Const ERROR_GraphicCouponActivation As Integer = 1032
    Const ERROR_GraphicCouponPrinting As Integer = 1033
    Const ERROR_ReadDgfeByDates As Integer = 1034
    Const ERROR_ReadDgfeByNum As Integer = 1035
    Const ERROR_GetSerialNumber As Integer = 1036
    Const ERROR_SetPrnClock As Integer = 1037
    Const ERROR_SetDateTime As Integer = 1038

    ''' <summary>
    ''' Reads the printer status with opReadStato(1) until it succeeds or ErrorsRecovery says to
    ''' stop. On success it copies LastCPUsw, LastMFsw and LastState into form fields. The result is
    ''' 116 when LastState is still empty after the loop, otherwise the last RetValue.
    ''' </summary>
    Public Function GetPrinterStatus(ByVal PrnIndex As Integer) As Integer
        Dim Retry As Short, NeedToExit As Boolean
        Dim RetValue As enumEPS_OP_RETVALUE
        On Error GoTo DefaultErrHand_GetPrinterStatus
        WaitForOcx()
        Retry = 0
        Do
            ' For FP210, FP260 and FP285 no command is sent, so RetValue keeps its initial 0 and
            ' the loop ends on the first pass; the PrinterCmd fields are then copied as they
            ' already stand.
            Select Case Printer(PrnIndex).Model
                Case "FP210", "FP260", "FP285"
                Case Else
                    RetValue = PrinterCmd.opReadStato(1)
            End Select
            ' The values are copied only on success, so after a failed read the form keeps those
            ' from the last good read.
            If RetValue = 0 Then
                FB_SwVer = PrinterCmd.LastCPUsw
                FM_SwVer = PrinterCmd.LastMFsw
                LastState = PrinterCmd.LastState
            Else
                ' Cases 1 and 2 share Retry, so their counts add up: after two buffer-full retries
                ' Retry is 2, and a following busy error raises it to 3 and ends the loop at once
                ' instead of allowing three more tries.
                Select Case ErrorsRecovery(RetValue, PrnIndex + 1)
                    Case 0  'Critical error; exit the application
                        NeedToExit = True
                    Case 1  '(HCP Buffer Full)  It try to loop for a given number of time
                        Retry += 1
                        If Retry >= 60 Then 'If Timeout is elapsed, exit the application
                            NeedToExit = True
                        Else
                            NeedToExit = False
                        End If
                    Case 2  'Other reversible errors (Printer is busy...)  It try to send the command for 3 times
                        Retry += 1
                        If Retry >= 3 Then 'If Timeout is elapsed, exit the application
                            NeedToExit = True
                        Else
                            NeedToExit = False
                        End If
                    Case 3  'Ignore the error
                        NeedToExit = True
                End Select
            End If
        Loop Until ((RetValue = 0) Or (NeedToExit))
        ' LastState is a form field that is set only on success, so a value left by an earlier
        ' call also passes this test and lets RetValue through.
        If LastState = "" Then 'Manage a timeout on the OPOS driver during the reading of the printer status
            GetPrinterStatus = 116
        Else
            GetPrinterStatus = RetValue
        End If
        Exit Function
' The handler shows the error and resumes at the exit label, which sets ConfirmedApplicationExit
' before Application.Exit. The function still returns to its caller with whatever value it had
' set, which is 0 if none was set.
DefaultErrHand_GetPrinterStatus:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_GetPrinterStatus) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_GetPrinterStatus
ExitApp_GetPrinterStatus:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Checks that GraphicFile exists in InputFilePath and returns 6 if it does not. Otherwise it
    ''' calls opActivateESCPOSCommand with Ope, the file's length, Flag2 and ExitID, retries
    ''' according to ErrorsRecovery, and returns the last RetValue.
    ''' </summary>
    Public Function GraphicCouponActivation(ByVal PrnIndex As Integer, ByVal Ope As Object, ByVal GraphicFile As Object) As Integer
        Dim Retry As Short, NeedToExit As Boolean
        Dim RetValue As enumEPS_OP_RETVALUE
        Dim Flag1 As Long
        Dim Flag2 As Boolean = False
        Dim ExitID As String = ""
        Dim Buffer() As Byte
        On Error GoTo DefaultErrHand_GraphicCouponActivation
        ' Dir$ returns the matching file name only when the file exists, so a mismatch with
        ' GraphicFile, including a missing file, returns 6 before WaitForOcx is called.
        If GraphicFile <> Dir$(InputFilePath + GraphicFile) Then
            GraphicCouponActivation = 6
            Exit Function
        Else
            WaitForOcx()
            Retry = 0
            Do
                Select Case Printer(PrnIndex).Model
                    Case "FP210", "FP260", "FP285"
                    Case Else
                        ' The license string and the file length are set again on every retry
                        ' pass, and FileLen reads the size afresh each time.
                        PrinterCmd.ExtendedGraphicLicense = "FPEXTENDEDGRAPHIC"
                        ReDim Buffer(ERROR_CreateOutputFile_Txt - 1)
                        ' CInt overflows for a file larger than Integer.MaxValue bytes, and that
                        ' error goes to the handler, which exits.
                        Flag1 = FileLen(InputFilePath + GraphicFile)
                        RetValue = PrinterCmd.opActivateESCPOSCommand(Ope, CInt(Flag1), Flag2, ExitID)
                End Select
                If RetValue <> 0 Then
                    Select Case ErrorsRecovery(RetValue, PrnIndex + 1)
                        Case 0  'Critical error; exit the application
                            NeedToExit = True
                        Case 1  '(HCP Buffer Full)  It try to loop for a given number of time
                            Retry += 1
                            If Retry >= 60 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 2  'Other reversible errors (Printer is busy...)  It try to send the command for 3 times
                            Retry += 1
                            If Retry >= 3 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 3  'Ignore the error
                            NeedToExit = True
                    End Select
                End If
            Loop Until ((RetValue = 0) Or (NeedToExit))
            ' The return value is 0 on success, otherwise the error the loop stopped on, including
            ' a case-3 error that ErrorsRecovery chose to ignore.
            GraphicCouponActivation = RetValue
        End If
        Exit Function
DefaultErrHand_GraphicCouponActivation:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_GraphicCouponActivation) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_GraphicCouponActivation
ExitApp_GraphicCouponActivation:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Sends the contents of GraphicFile to the printer as strings through OutputStr, one block at
    ''' a time. After a clean send it reads the status with opReadStato(Ope) and returns that
    ''' result. A missing file returns 6, as in GraphicCouponActivation.
    ''' </summary>
    Public Function GraphicCouponPrinting(ByVal PrnIndex As Integer, ByVal Ope As Object, ByVal GraphicFile As Object) As Integer
        Dim Retry As Short, NeedToExit As Boolean
        Dim RetValue As enumEPS_OP_RETVALUE
        Dim GraphicFileSize As Long
        Dim Buffer() As Byte
        Dim i As Integer
        Dim CodeBloc As String
        Dim fs As Stream
        Dim ByteLeft, NumCodeBlock As Integer
        On Error GoTo DefaultErrHand_GraphicCouponPrinting
        If GraphicFile <> Dir$(InputFilePath + GraphicFile) Then
            GraphicCouponPrinting = 6
            Exit Function
        Else
            WaitForOcx()
            Retry = 0
            Do
                Select Case Printer(PrnIndex).Model
                    Case "FP210", "FP260", "FP285"
                    Case Else
                        ReDim Buffer(ERROR_CreateOutputFile_Txt - 1)
                        ' Each pass reopens the file and starts from its first byte, so a retry
                        ' resends the whole file instead of resuming after the failed block.
                        fs = File.Open(InputFilePath + GraphicFile, FileMode.Open, FileAccess.Read)
                        GraphicFileSize = fs.Length
                        ' Full blocks are counted at 1024 bytes and the remainder goes last: a
                        ' 2500-byte file gives NumCodeBlock 2 and ByteLeft 452, and a 600-byte
                        ' file gives 0 full blocks and 600 left.
                        NumCodeBlock = GraphicFileSize \ 1024
                        ByteLeft = GraphicFileSize Mod 1024
                        For i = 1 To NumCodeBlock
                            ' Each read fills Buffer from index 0, and ByteArrayToString converts
                            ' the same count, so Buffer must hold at least that many bytes or the
                            ' read throws into the handler.
                            fs.Read(Buffer, 0, ERROR_CreateOutputFile_Xml)
                            CodeBloc = ByteArrayToString(Buffer, ERROR_CreateOutputFile_Xml)
                            ' A failed block ends the pass, so the retry check below sees its
                            ' result and the rest of the file is not sent.
                            RetValue = PrinterCmd.OutputStr(CodeBloc)
                            If RetValue <> 0 Then Exit For
                        Next
                        ' A loop that runs to the end leaves i at NumCodeBlock + 1 (3 for the
                        ' 2500-byte file, 1 when there are no full blocks), while Exit For leaves
                        ' i at the failed block. The remainder is therefore sent only when every
                        ' full block succeeded, and it is still sent as a zero-length conversion
                        ' when ByteLeft is 0.
                        If i > NumCodeBlock Then
                            fs.Read(Buffer, 0, ByteLeft)
                            CodeBloc = ByteArrayToString(Buffer, ByteLeft)
                            RetValue = PrinterCmd.OutputStr(CodeBloc)
                        End If
                        ' Closing the file inside the pass releases it before a retry opens it
                        ' again.
                        fs.Close()
                End Select
                If RetValue <> 0 Then
                    Select Case ErrorsRecovery(RetValue, PrnIndex + 1)
                        Case 0  'Critical error; exit the application
                            NeedToExit = True
                        Case 1  '(HCP Buffer Full)  It try to loop for a given number of time
                            Retry += 1
                            If Retry >= 60 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 2  'Other reversible errors (Printer is busy...)  It try to send the command for 3 times
                            Retry += 1
                            If Retry >= 3 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 3  'Ignore the error
                            NeedToExit = True
                    End Select
                End If
            Loop Until ((RetValue = 0) Or (NeedToExit))
            ' The status read replaces RetValue, so once sending succeeds the caller sees the
            ' result of opReadStato rather than that of the last OutputStr. This call has no retry
            ' around it.
            If RetValue = 0 Then
                RetValue = PrinterCmd.opReadStato(Ope)
            End If
            GraphicCouponPrinting = RetValue
        End If
        Exit Function
DefaultErrHand_GraphicCouponPrinting:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_GraphicCouponPrinting) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_GraphicCouponPrinting
ExitApp_GraphicCouponPrinting:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Reads DGFE records for a date range, one opReadDGFEDate call per pass, and appends each
    ''' LastDGFE value to DgfeBox. It stops when LastOPCode is 3102, when ErrorsRecovery says to
    ''' stop, or when StopDgfeReading is set. While it reads, Exit and Save are disabled and Stop
    ''' and Suspend are enabled, and this is reversed at the end.
    ''' </summary>
    Public Function ReadDgfeByDates(ByVal PrnIndex As Integer, ByVal Ope As Object, ByVal IniDay As Integer, ByVal IniMon As Integer, ByVal IniYear As Integer, ByVal EndDay As Integer, ByVal EndMon As Integer, ByVal EndYear As Integer) As Integer
        Dim Retry As Short, NeedToExit As Boolean
        Dim RetValue As enumEPS_OP_RETVALUE
        Dim Dgfe As String
        Dim FirstRecord As Boolean = True
        On Error GoTo DefaultErrHand_ReadDgfeByDates
        WaitForOcx()
        Retry = 0
        ' Both flags are checked inside the loop, so a value left over from a previous read would
        ' stop or pause this one at once.
        StopDgfeReading = False
        SuspendDgfeReading = False
        ExitDgfeButton.Enabled = False
        SaveDgfeButton.Enabled = False
        StopDgfeButton.Enabled = True
        SuspendDgfeButton.Enabled = True
        Do
            ' DoEvents lets the form handle clicks between records, so StopDgfeReading and
            ' SuspendDgfeReading can change during the loop. While the read is suspended, the loop
            ' only spins through DoEvents and sends nothing.
            Application.DoEvents()
            If SuspendDgfeReading = False Then 'True if the user deliberately suspends the loop
                lblDgfeReadStatus.Text = DGFE_READING_ON(Language)
                Select Case Printer(PrnIndex).Model
                    Case "FP210", "FP260", "FP285"
                    Case Else
                        ' FirstRecord is True only for the first call of this read and False after
                        ' it, so only that call is flagged as the start.
                        RetValue = PrinterCmd.opReadDGFEDate(Ope, IniDay, IniMon, IniYear, EndDay, EndMon, EndYear, FirstRecord)
                End Select
                ' Retry is never reset between records, so errors add up over the whole read:
                ' three busy errors anywhere in it end the read.
                If RetValue <> 0 Then
                    Select Case ErrorsRecovery(RetValue, PrnIndex + 1)
                        Case 0  'Critical error; exit the application
                            NeedToExit = True
                        Case 1  '(HCP Buffer Full)  It try to loop for a given number of time
                            Retry += 1
                            If Retry >= 60 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 2  'Other reversible errors (Printer is busy...)  It try to send the command for 3 times
                            Retry += 1
                            If Retry >= 3 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 3  'Ignore the error
                            NeedToExit = True
                    End Select
                End If
                ' LastDGFE is appended after every pass that is not suspended, whether the call
                ' failed or not, so the list gets one entry per call.
                Dgfe = PrinterCmd.LastDGFE 'Return the Extended Daily Report
                DgfeBox.Items.Add(Dgfe)
                ' Selecting the newest item marks the latest record; ReadDgfeByNum adds items
                ' without selecting them.
                DgfeBox.SetSelected(DgfeBox.Items.Count - 1, True)
                FirstRecord = False
            End If
        Loop Until ((PrinterCmd.LastOPCode = 3102) Or _
                    (NeedToExit) Or (StopDgfeReading))
        ' Only LastOPCode 3102 counts as a complete read. Any other exit, whether a user stop, a
        ' critical error, a retry limit or an ignored error, shows the interrupted text.
        If PrinterCmd.LastOPCode = 3102 Then
            lblDgfeReadStatus.Text = DGFE_READING_END(Language)
        Else
            lblDgfeReadStatus.Text = DGFE_READING_INTERRUPTED(Language)
        End If
        ExitDgfeButton.Enabled = True
        StopDgfeButton.Enabled = False
        SuspendDgfeButton.Enabled = False
        SaveDgfeButton.Enabled = True
        ' The last command result is returned, so a read the user stops after a successful record
        ' returns 0.
        ReadDgfeByDates = RetValue
        Exit Function
DefaultErrHand_ReadDgfeByDates:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_ReadDgfeByDates) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_ReadDgfeByDates
ExitApp_ReadDgfeByDates:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Runs the same loop as ReadDgfeByDates, but selects records by one day and a range from
    ''' IniNum to EndNum through opReadDGFENumPro. It uses the same flags, button changes, 3102 end
    ''' code and Retry that is never reset.
    ''' </summary>
    Public Function ReadDgfeByNum(ByVal PrnIndex As Integer, ByVal Ope As Object, ByVal Day As Integer, ByVal Mon As Integer, ByVal Year As Integer, ByVal IniNum As Integer, ByVal EndNum As Integer) As Integer
        Dim Retry As Short, NeedToExit As Boolean
        Dim RetValue As enumEPS_OP_RETVALUE
        Dim Dgfe As String
        Dim FirstRecord As Boolean = True
        On Error GoTo DefaultErrHand_ReadDgfeByNum
        WaitForOcx()
        Retry = 0
        StopDgfeReading = False
        SuspendDgfeReading = False
        ExitDgfeButton.Enabled = False
        SaveDgfeButton.Enabled = False
        StopDgfeButton.Enabled = True
        SuspendDgfeButton.Enabled = True
        Do
            Application.DoEvents()
            If SuspendDgfeReading = False Then 'True if the user deliberately suspends the loop
                lblDgfeReadStatus.Text = DGFE_READING_ON(Language)
                Select Case Printer(PrnIndex).Model
                    Case "FP210", "FP260", "FP285"
                    Case Else
                        RetValue = PrinterCmd.opReadDGFENumPro(Ope, Day, Mon, Year, IniNum, EndNum, FirstRecord)
                End Select
                If RetValue <> 0 Then
                    Select Case ErrorsRecovery(RetValue, PrnIndex + 1)
                        Case 0  'Critical error; exit the application
                            NeedToExit = True
                        Case 1  '(HCP Buffer Full)  It try to loop for a given number of time
                            Retry += 1
                            If Retry >= 60 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 2  'Other reversible errors (Printer is busy...)  It try to send the command for 3 times
                            Retry += 1
                            If Retry >= 3 Then 'If Timeout is elapsed, exit the application
                                NeedToExit = True
                            Else
                                NeedToExit = False
                            End If
                        Case 3  'Ignore the error
                            NeedToExit = True
                    End Select
                End If
                Dgfe = PrinterCmd.LastDGFE 'Return the Extended Daily Report
                DgfeBox.Items.Add(Dgfe)
                FirstRecord = False
            End If
        Loop Until ((PrinterCmd.LastOPCode = 3102) Or _
                    (NeedToExit) Or (StopDgfeReading))
        If PrinterCmd.LastOPCode = 3102 Then
            lblDgfeReadStatus.Text = DGFE_READING_END(Language)
        Else
            lblDgfeReadStatus.Text = DGFE_READING_INTERRUPTED(Language)
        End If
        ExitDgfeButton.Enabled = True
        StopDgfeButton.Enabled = False
        SuspendDgfeButton.Enabled = False
        SaveDgfeButton.Enabled = True
        ReadDgfeByNum = RetValue
        Exit Function
DefaultErrHand_ReadDgfeByNum:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_ReadDgfeByNum) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_ReadDgfeByNum
ExitApp_ReadDgfeByNum:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Calls opReadMatrFisc and, on success, sets PrinterModel from the two-letter LastModel code
    ''' and builds PrinterSN from LastMatrFiscExtended. It returns the last RetValue.
    ''' </summary>
    Public Function GetSerialNumber(ByVal PrnIndex As Integer, ByVal Ope As Object) As Integer
        Dim Retry As Short, NeedToExit As Boolean
        Dim RetValue As enumEPS_OP_RETVALUE
        On Error GoTo DefaultErrHand_GetSerialNumber
        WaitForOcx()
        Retry = 0
        Do
            Select Case Printer(PrnIndex).Model
                Case "FP210", "FP260", "FP285"
                Case Else
                    RetValue = PrinterCmd.opReadMatrFisc(Ope)
            End Select
            If RetValue = 0 Then
                ' An unlisted code leaves PrinterModel as it was before this call.
                Select Case PrinterCmd.LastModel
                    Case "EI"
                        PrinterModel = "EPSON FP285"
                    Case "EM"
                        PrinterModel = "EPSON FP90II"
                    Case "EN"
                        PrinterModel = "EPSON FP90"
                    Case "EO"
                        PrinterModel = "EPSON FP81"
                    Case "EP"
                        PrinterModel = "EPSON FP210"
                    Case "ES"
                        PrinterModel = "EPSON FP260"
                    Case Else
                        'Undetected Model
                End Select
                ' PrinterSN takes positions 6 to 9 of LastMatrFiscExtended and puts them in front
                ' of positions 0 to 5, so "123456ABCD" becomes "ABCD123456". A value shorter than
                ' ten characters makes Substring throw into the handler, which exits.
                PrinterSN = PrinterCmd.LastMatrFiscExtended.Substring(6, 4)
                PrinterSN &= PrinterCmd.LastMatrFiscExtended.Substring(0, 6)
            Else
                Select Case ErrorsRecovery(RetValue, PrnIndex + 1)
                    Case 0  'Critical error; exit the application
                        NeedToExit = True
                    Case 1  '(HCP Buffer Full)  It try to loop for a given number of time
                        Retry += 1
                        If Retry >= 60 Then 'If Timeout is elapsed, exit the application
                            NeedToExit = True
                        Else
                            NeedToExit = False
                        End If
                    Case 2  'Other reversible errors (Printer is busy...)
                        Retry += 1
                        ' Retry is at least 1 after the increment, so a busy error always ends
                        ' this loop on the spot, where the other methods allow up to three tries.
                        If Retry >= 1 Then 'If Timeout is elapsed, exit the application
                            NeedToExit = True
                        Else
                            NeedToExit = False
                        End If
                    Case 3  'Ignore the error
                        NeedToExit = True
                End Select
            End If
        Loop Until ((RetValue = 0) Or (NeedToExit))
        GetSerialNumber = RetValue
        Exit Function
DefaultErrHand_GetSerialNumber:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_GetSerialNumber) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_GetSerialNumber
ExitApp_GetSerialNumber:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Sends one opProgDataOra request with no retry loop, reports the outcome in a message box and
    ''' returns RetValue.
    ''' </summary>
    Public Function SetPrnClock(ByVal PrnIndex As Integer, ByVal Day As Integer, ByVal Month As Object, ByVal Year As Object, ByVal Hour As Object, ByVal Minute As Object) As Integer
        Dim RetValue As enumEPS_OP_RETVALUE
        On Error GoTo DefaultErrHand_SetPrnClock
        WaitForOcx()
        Select Case Printer(PrnIndex).Model
            Case "FP210", "FP260", "FP285"
            Case Else
                RetValue = PrinterCmd.opProgDataOra(Day, Month, Year, Hour, Minute)
        End Select
        If RetValue <> 0 Then
            Select Case RetValue
                Case -1
                    ' For RetValue -1, the printer's LastEERR picks the message. Code 17 shows
                    ' nothing here because SetDateTime checks LastEERR 17 after this call and asks
                    ' whether to run opZChiusuraFisc.
                    Select Case PrinterCmd.LastEERR
                        Case 9
                            MsgBox(DATE_BEFORE_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, )
                        Case 10
                            MsgBox(WRONG_DATE_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, )
                        Case 17
                        Case Else
                            MsgBox(PRINTER_ERROR_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, )
                    End Select
                Case Else   'Unclassified Error
                    MsgBox(COMM_ERROR_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, )
            End Select
        Else
            ' For the skipped models RetValue is 0 here, so the success message appears even
            ' though no command was sent.
            MsgBox(PROG_DATE_TIME_OK_MSG(Language), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.MsgBoxSetForeground, )
        End If
        SetPrnClock = RetValue
        Exit Function
DefaultErrHand_SetPrnClock:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_SetPrnClock) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_SetPrnClock
ExitApp_SetPrnClock:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Sets the printer clock to the PC's current time after the user confirms it, repeating until
    ''' the clock is set or the user cancels. Nothing happens unless GetPrinterStatus returns 0
    ''' first.
    ''' </summary>
    Private Sub SetDateTime(ByVal PrnIndex As Integer)
        Dim SplitText() As String
        Dim CurrDate, PrnMsg As String
        ' These are the twenty-one parameters for DirectOcxCommand; only the first is set, to 1,
        ' before the opZChiusuraFisc call, and it stays 1 on later passes.
        Dim PrinterParams() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", _
                                         "", "", "", "", "", "", "", ""}
        Dim Day, Month, Year, Hour, Minute As Integer
        Dim Retry As Integer = 0
        Dim Answer As MsgBoxResult
        Dim RetValue As enumEPS_OP_RETVALUE
        On Error GoTo DefaultErrHand_SetDateTime
        RetValue = GetPrinterStatus(PrnIndex)
        If RetValue = 0 Then
            Do
                ' Assigning DateTime.Now to a String formats it with the current culture, so the
                ' fields below are correct only when that culture writes day, month, year, hour
                ' and minute first, in that order.
                CurrDate = System.DateTime.Now
                ' Any listed character separates fields, and the limit of 6 keeps the seconds and
                ' anything after them together in a sixth piece that is not used; a string like
                ' dd/mm/yyyy hh:mm:ss yields dd, mm, yyyy, hh, mm and ss.
                SplitText = CurrDate.Split("/-,.;:| \=*".ToCharArray(), 6)
                Day = CType(SplitText(0), Integer)
                Month = CType(SplitText(1), Integer)
                Year = CType(SplitText(2), Integer)
                Hour = CType(SplitText(3), Integer)
                Minute = CType(SplitText(4), Integer)
                PrnMsg = SET_DATE_INFO(Language)
                PrnMsg &= "                  " & SplitText(0) & "/" & SplitText(1) & "/" & SplitText(2)
                PrnMsg &= " " & SplitText(3) & "." & SplitText(4)
                ' The time is read anew on each pass, so after a failed attempt the prompt shows
                ' the current time again.
                Answer = MsgBox(PrnMsg, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
                If Answer = MsgBoxResult.Ok Then
                    RetValue = SetPrnClock(PrnIndex, Day, Month, Year, Hour, Minute)
                    ' LastEERR is read from the printer object after SetPrnClock. Code 17 is the
                    ' one that SetPrnClock leaves silent, so it is handled here by asking whether
                    ' to run opZChiusuraFisc.
                    If PrinterCmd.LastEERR = 17 Then
                        PrnMsg = FISC_CLOS_INFO(Language)
                        Answer = MsgBox(PrnMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
                        If Answer = MsgBoxResult.Yes Then
                            'Chiusura Fiscale
                            PrinterParams(0) = 1
                            ' After the call, LastOPCode, LastNumSF and LastDate are copied into
                            ' form fields through ReadProperty, whatever the call returned.
                            RetValue = DirectOcxCommand(PrnIndex, "opZChiusuraFisc", PrinterParams)
                            LastRepCode = ReadProperty("LastOPCode")
                            LastNumSF = ReadProperty("LastNumSF")
                            LastPrnDate = ReadProperty("LastDate")
                        End If
                        ' After a No, RetValue still holds the failed SetPrnClock result, and
                        ' Answer is No rather than Cancel, so the loop asks again with a fresh
                        ' time. After a successful opZChiusuraFisc the clock is set once more
                        ' straight away.
                        If RetValue = 0 Then
                            RetValue = SetPrnClock(PrnIndex, Day, Month, Year, Hour, Minute)
                        End If
                    End If
                End If
            Loop Until ((RetValue = 0) Or (Answer = MsgBoxResult.Cancel))
        End If
        ' Return leaves the Sub before the handler label, which is reached only through On Error.
        Return
DefaultErrHand_SetDateTime:
        Dim errordesc As Exception
        errordesc = Err.GetException
        MsgBox("Error " & Str(ERROR_SetDateTime) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground) 'Anomalia non classificata
        Err.Clear()
        Resume ExitApp_SetDateTime
ExitApp_SetDateTime:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub

End Class
End Namespace
