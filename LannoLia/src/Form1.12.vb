' Runs report commands read from a text file on a fiscal printer, voids or closes an open receipt,
' and checks a printer at startup. Each routine turns the one-based printer number into a
' zero-based index. It sends named operations through DirectOcxCommand with a shared parameter
' array, then reads the driver's results by property name with ReadProperty into form-level fields
' such as LastNumSF and LastPrnDate. Outcomes are returned as numeric codes in OPERATION_RESULT. A
' runtime error in any routine shows a message box with that routine's error constant and then
' ends the application.
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Runtime.CompilerServices
Imports LannoLia.ExportExcel


Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Codes shown first in the error message box, so the routine that failed can be told apart
    ''' from the runtime error number that follows.
    ''' </summary>
    Private Const ERROR_FiscalReportManagement_Txt As Integer = 1016
    Private Const ERROR_VoidFiscalReceipt As Integer = 1017
    Private Const ERROR_CloseFiscalReceipt As Integer = 1018

#Region " Codice per la gestione dei direct I/O "

    'Array dei risultati delle read property

#End Region

#Region "Eliminato"
    ''' <summary>
    ''' Runs the file's commands one line at a time until end of file, a blank line, an unknown
    ''' command or a driver error. ReceiptResult stays 0 only if every command succeeded and at
    ''' least one Z, Z total or X report ran; a file of display or property commands alone ends with
    ''' 113.
    ''' </summary>
    Private Function FiscalReportManagement_Txt(ByVal InputFile As System.IO.StreamReader, ByVal InputFileInfo As INPUT_FILE_COMMAND) As Form1.OPERATION_RESULT
        Dim Cmd As String() 'array for input file string
        Dim Data As String 'input file row
        Dim Result As OPERATION_RESULT
        Dim Dayn As Integer
        Dim OcxResult As MelreRa.enumEPS_OP_RETVALUE
        Dim Counter As Integer
        Dim NumOfFields As Integer
        Dim OcxCommand As String
        Dim PropertyName As String
        Dim PropertyValue As Object
        ' Twenty-one slots, one array reused by every command, so values set for one command stay
        ' in slots the next command does not overwrite.
        Dim OcxParam() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim StampaStr As String
        Dim ElseCondition As Boolean
        ' Any runtime error, such as an index past the split fields when a line has too few
        ' fields, jumps to the handler, which ends the application.
        On Error GoTo ERROR_FiscalReportManagement_Txt
        ' Printer numbers in the input are one-based; the driver and the Printer array use
        ' zero-based indexes.
        Dayn = CInt(InputFileInfo.Printer - 1)

        'Initial Configuration
        Result.ReceiptResult = 0

        'Read first record from input file
        Data = InputFile.ReadLine()

        'Read input file
        Do Until Data = ""
            'Split input string
            Cmd = Data.Split(InputFileSeparator, 13)
            'Exec Command
            Select Case Cmd(0).ToLower
                ' The daily fiscal total is read first and kept in TotaleImportiLetti; the closing
                ' runs only if that read returned 0, so a failed read skips the closing and stops
                ' the loop with that code.
                Case "printZReport".ToLower
                    OcxParam(0) = MelreRa.enumEPS_PERIODO.Giornaliero
                    OcxResult = CType(Me.DirectOcxCommand(Dayn, "opReadTotaleFinanziarioFiscaleGiornaliero", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                    TotaleImportiLetti = CType(Me.ReadProperty("LastTotaleImportiLetti"), Double)
                    ' Slot 0 is reused: after the period argument of the read, it now carries the
                    ' second field of the line for the report operation.
                    OcxParam(0) = Cmd(1)
                    If OcxResult = 0 Then
                        OcxResult = CType(Me.DirectOcxCommand(Dayn, "opZChiusuraFisc", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                        LastRepCode = CType(Me.ReadProperty("LastOPCode"), Long)
                        LastNumSF = CType(Me.ReadProperty("LastNumSF"), Long)
                        LastPrnDate = CType(Me.ReadProperty("LastDate"), String)
                    End If
                    ' Marks that a report ran; without any such command the final status becomes
                    ' 113.
                    ElseCondition = True 'no default and no else

                ' Same two-step flow as the Z report, but it records the non-fiscal counter
                ' instead of the printer date.
                Case "printZTotReport".ToLower
                    OcxParam(0) = MelreRa.enumEPS_PERIODO.Giornaliero
                    OcxResult = CType(Me.DirectOcxCommand(Dayn, "opReadTotaleFinanziarioFiscaleGiornaliero", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                    TotaleImportiLetti = CType(Me.ReadProperty("LastTotaleImportiLetti"), Double)
                    OcxParam(0) = Cmd(1)
                    If OcxResult = 0 Then
                        OcxResult = CType(Me.DirectOcxCommand(Dayn, "opZTotFinGior", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                        LastRepCode = CType(Me.ReadProperty("LastOPCode"), Long)
                        LastNumSF = CType(Me.ReadProperty("LastNumSF"), Long)
                        LastNumSNF = CType(Me.ReadProperty("LastNumSNF"), Long)
                    End If
                    ElseCondition = True 'no default and no else
                ' Runs in one step with no total read first.
                Case "printXReport".ToLower
                    OcxParam(0) = Cmd(1)
                    OcxResult = CType(Me.DirectOcxCommand(Dayn, "opXTotFinGior", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                    LastRepCode = CType(Me.ReadProperty("LastOPCode"), Long)
                    LastNumSNF = CType(Me.ReadProperty("LastNumSNF"), Long)
                    ElseCondition = True 'no default and no else
                ' These two command names are accepted and do nothing, so they neither stop the
                ' loop nor count as a report.
                Case "printerFiscalReport".ToLower
                Case "Printer".ToLower
                ' Sends the two text fields to the customer display; slots 2 and 3 are blanked so
                ' earlier values are not sent.
                Case "displayText".ToLower
                    OcxParam(0) = Cmd(1)
                    OcxParam(1) = Cmd(2)
                    OcxParam(2) = ""
                    OcxParam(3) = ""
                    OcxResult = CType(Me.DirectOcxCommand(Dayn, "opMsgVisoreCortesia", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                ' Passes the operation name in field 1 and the remaining fields as parameters.
                ' Split stops at 13 parts, so at most 11 parameters (slots 0 to 10) are copied,
                ' and the loop above clears exactly those. For example, "directIO;opX;a;b" gives
                ' slots 0 and 1 as "a" and "b", and slots 2 to 10 as "".
                Case "directIO".ToLower
                    NumOfFields = Cmd.Length
                    OcxCommand = Cmd(1)
                    For Counter = 0 To 10
                        OcxParam(Counter) = ""
                    Next
                    For Counter = 0 To Cmd.Length - 3
                        OcxParam(Counter) = Cmd(Counter + 2)
                    Next
                    OcxResult = CType(Me.DirectOcxCommand(Dayn, OcxCommand, OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                ' Property commands do not set OcxResult, so the error check below sees the value
                ' left by the previous command, which is 0 when the loop is still running.
                Case "printSetProperty".ToLower
                    PropertyName = Cmd(1)
                    PropertyValue = Cmd(2)
                    Me.SetProperty(PropertyName, PropertyValue)
                Case "printReadProperty".ToLower
                    PropertyName = Cmd(1)
                    'controllo overflow array
                    If Me.OcxPropertyCounter < 150 Then
                        ' Results are kept only while fewer than 150 have been stored; later read
                        ' requests are dropped without an error.
                        OcxProperty(Me.OcxPropertyCounter).Name = PropertyName
                        OcxProperty(Me.OcxPropertyCounter).Value = Me.ReadProperty(PropertyName)
                        Me.OcxPropertyCounter += 1
                    End If
                ' An unknown command stops processing with 113, and the lines after it are not
                ' run.
                Case Else
                    Result.ReceiptResult = 113
                    Exit Do
            End Select


            'Check if error occurs
            If OcxResult <> 0 Then
                ' The driver code is copied into both the receipt and driver fields, and the
                ' printer's own error code is kept for the caller.
                Result.ReceiptResult = OcxResult
                Result.OcxDriverResult = OcxResult
                Result.PrinterResult = Me.PrinterCmd.LastEERR
                Exit Do
            End If
            ' At end of stream ReadLine returns Nothing, which Visual Basic compares equal to "",
            ' so the loop condition also ends the file.
            Data = InputFile.ReadLine()
        Loop

        'Status Management
        If Result.ReceiptResult = 0 And ElseCondition = False Then Result.ReceiptResult = 113
        ' Falls back to 101 if a driver error is still set while no status has been recorded.
        If Result.ReceiptResult = 0 Then
            If OcxResult <> 0 Then
                Result.ReceiptResult = 101 'Transaction Aborted, Resolve Fault and resend complete Receipt
            End If
        End If
        Return Result

' Reached only through On Error. The message includes the routine code, the error number and the
' description.
ERROR_FiscalReportManagement_Txt: 'Commento gestore errore
        Err.GetException()
        StampaStr = "Error " & Str(ERROR_FiscalReportManagement_Txt) & "," & Str(Err.Number) & " " & Err.Description
        MsgBox(StampaStr, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' Resume clears the error state and continues at the exit label, which ends the
        ' application; the function then returns a default result.
        Resume FiscalReportManagement_Txt_Exit
FiscalReportManagement_Txt_Exit:
        'Chiusura e uscita dell'applicazione
        ConfirmedApplicationExit = True
        System.Windows.Forms.Application.Exit()
    End Function

    ''' <summary>
    ''' Voids an open receipt only when the initial check reports 102 or 104. Any other outcome,
    ''' including 100 for a missing or uninstalled printer or a failed OpenCommunication, is
    ''' replaced by 107.
    ''' </summary>
    Private Function VoidFiscalReceipt(ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        Dim Result As OPERATION_RESULT
        Dim OcxResult As MelreRa.enumEPS_OP_RETVALUE = 0
        Dim Dayn As Integer
        Dim OcxParam() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim StampaStr As String
        On Error GoTo ERROR_VoidFiscalReceipt
        Dayn = CType(InputFileInfo.Printer - 1, Integer)
        'Initial Cofiguration
        Result.ReceiptResult = 0
        Result.StatusResult = 0
        'Check Command versus Configuration
        If InputFileInfo.Printer = 0 Then
            ' The zero check comes first so that Printer(-1) is never indexed when no printer was
            ' given.
            Result.ReceiptResult = 100
        ElseIf Printer(Dayn).Installed = False Then
            Result.ReceiptResult = 100
        End If
        'Open Communication with Printer
        If Result.ReceiptResult = 0 Then Result.ReceiptResult = Me.OpenCommunication(Dayn)
        'Initial Check
        If Result.ReceiptResult = 0 Then Result = InitialCheck(InputFileInfo, False)
        If Result.ReceiptResult = 102 Or Result.ReceiptResult = 104 Then
            OcxParam(0) = 1
            ' The subtotal result is overwritten by the void below without being checked; only the
            ' void's code decides the outcome.
            OcxResult = CType(Me.DirectOcxCommand(Dayn, "opSubTot", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
            FiscalTotal = Me.ReadProperty("LastSubTotFisc")
            OcxResult = CType(Me.DirectOcxCommand(Dayn, "opVoidTot", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
            LastPrnDate = CType(Me.ReadProperty("LastDate"), String)
            LastNumSF = CType(Me.ReadProperty("LastNumSF"), Long)
            ' On success the final check supplies the whole result and the remembered total is
            ' cleared. On failure only StatusResult changes, and ReceiptResult keeps the initial
            ' check's 102 or 104.
            If OcxResult = 0 Then
                Result = Me.FinalCheck(InputFileInfo, True)
                FiscalTotal = 0
            Else
                Result.StatusResult = 101
            End If
        Else
            Result.ReceiptResult = 107
        End If
        Return Result

ERROR_VoidFiscalReceipt: 'Commento gestore errore
        Err.GetException()
        StampaStr = "Error " & Str(ERROR_VoidFiscalReceipt) & "," & Str(Err.Number) & " " & Err.Description
        MsgBox(StampaStr, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume VoidFiscalReceipt_Exit
VoidFiscalReceipt_Exit:
        'Chiusura e uscita dell'applicazione
        ConfirmedApplicationExit = True
        System.Windows.Forms.Application.Exit()
    End Function

    ''' <summary>
    ''' Closes an open receipt with a single cash payment. Unlike VoidFiscalReceipt, a 100 or a
    ''' communication error is returned unchanged, and 115 is used only when the initial check found
    ''' no receipt to close.
    ''' </summary>
    Private Function CloseFiscalReceipt(ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        Dim Result As OPERATION_RESULT
        Dim OcxResult As MelreRa.enumEPS_OP_RETVALUE = 0
        Dim Dayn As Integer
        Dim OcxParam() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim StampaStr As String
        On Error GoTo ERROR_CloseFiscalReceipt
        Dayn = CType(InputFileInfo.Printer - 1, Integer)


        'Check Command versus Configuration
        If InputFileInfo.Printer = 0 Then
            Result.ReceiptResult = 100
        ElseIf Printer(Dayn).Installed = False Then
            Result.ReceiptResult = 100
        End If
        'Open Communication with Printer
        If Result.ReceiptResult = 0 Then Result.ReceiptResult = Me.OpenCommunication(Dayn)
        'Initial Check
        If Result.ReceiptResult = 0 Then
            Result = InitialCheck(InputFileInfo, False)
            If Result.ReceiptResult = 102 Or Result.ReceiptResult = 104 Then
                OcxParam(0) = 1
                OcxResult = CType(Me.DirectOcxCommand(Dayn, "opSubTot", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                FiscalTotal = CType(Me.ReadProperty("LastSubTotFisc"), Double)

                'Scontrino Standard
                OcxParam(1) = "Pagamento Contante"
                ' Slot 0 still holds the 1 set for the subtotal and is sent again with the
                ' payment; slots 1 to 5 carry the payment description and the numeric arguments.
                OcxParam(2) = 0
                OcxParam(3) = 0
                OcxParam(4) = 0
                OcxParam(5) = 1
                OcxResult = CType(Me.DirectOcxCommand(Dayn, "opPaymentLight", OcxParam), MelreRa.enumEPS_OP_RETVALUE)

                LastPrnDate = CType(Me.ReadProperty("LastDate"), String)
                LastNumSF = CType(Me.ReadProperty("LastNumSF"), Long)
                ' These properties are read even when the payment failed, so the fields may hold
                ' the driver's previous values.
                LastIsPaymentLightGlobal = CType(Me.ReadProperty("LastIsPaymentLightGlobal"), Boolean)

                If OcxResult = 0 Then
                    Result = Me.FinalCheck(InputFileInfo, False)
                Else
                    Result.StatusResult = 101
                End If
            Else
                ' Shows in the window title that no receipt was left open.
                Me.Text = "Scontrino precedente chiuso "
                Result.ReceiptResult = 115
            End If
        End If

        Return Result

ERROR_CloseFiscalReceipt: 'Commento gestore errore
        Err.GetException()
        StampaStr = "Error " & Str(ERROR_CloseFiscalReceipt) & "," & Str(Err.Number) & " " & Err.Description
        MsgBox(StampaStr, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume CloseFiscalReceipt_Exit
CloseFiscalReceipt_Exit:
        'Chiusura e uscita dell'applicazione
        ConfirmedApplicationExit = True
        System.Windows.Forms.Application.Exit()
    End Function
#End Region

    Private Const ERROR_InitialSetting As Integer = 1019
    ''' <summary>
    ''' Startup check for one printer, given as a zero-based index. It reads the printer state,
    ''' configures the printer if needed, reads the DGFE state and offers to set the printer clock
    ''' when it differs from the PC clock. It returns nothing; outcomes appear only through message
    ''' boxes and form fields.
    ''' </summary>
    Private Sub InitialSetting(ByVal PrnIndex As Integer)
        Dim Result As OPERATION_RESULT
        Dim OcxResult As MelreRa.enumEPS_OP_RETVALUE
        Dim Msg As String
        Dim MsgRisp As MsgBoxResult
        Dim OcxParam() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim StampaStr As String
        Dim PrinterRTCTime As Date
        Dim DiffTimeSpan As TimeSpan
        On Error GoTo ERROR_InitialSetting
        'Open Communication with Printer
        Result.ReceiptResult = OpenCommunication(PrnIndex)
        'Check Printer State
        If Result.ReceiptResult = 0 Then
            OcxResult = CType(GetPrinterStatus(PrnIndex), MelreRa.enumEPS_OP_RETVALUE)
            ' The status is read a second time when the first read succeeds, and only the second
            ' result is kept; LastState is taken to be filled by these calls.
            If OcxResult = 0 Then OcxResult = CType(GetPrinterStatus(PrnIndex), MelreRa.enumEPS_OP_RETVALUE)
            If OcxResult <> 0 Then
                Result.ReceiptResult = 101
                Result.OcxDriverResult = OcxResult
                Result.PrinterResult = Me.PrinterCmd.LastEERR
            Else
                ' Maps state character 3 to status codes; 4 and 6 both give 105. Only "1", or a
                ' character with no case here, leaves 0, which lets the clock check below run.
                Select Case LastState(3)
                    Case "0"
                        Result.ReceiptResult = 102
                    Case "1"
                        If Printer(PrnIndex).Configured = False Then
                            Result = Me.ConfigPrinter(PrnIndex)
                            ' A failed configuration is stored as not configured and turns the
                            ' status into 101, so the clock check is skipped.
                            Printer(PrnIndex).Configured = (Result.ReceiptResult = 0)
                            'If error in printer configuration break the initial configuration
                            If Printer(PrnIndex).Configured = False Then Result.ReceiptResult = 101
                        End If
                    Case "2"
                        Result.ReceiptResult = 103
                    Case "3"
                        Result.ReceiptResult = 104
                    Case "4"
                        Result.ReceiptResult = 105
                    Case "5"
                        Result.ReceiptResult = 106
                    Case "6"
                        Result.ReceiptResult = 105
                End Select
            End If
        End If

        'Read DGFE Serial Number
        If OcxResult = 0 Then OcxResult = CType(Me.GetSerialNumber(PrnIndex, 1), MelreRa.enumEPS_OP_RETVALUE)
        ' This step is gated only on OcxResult, which is still 0 after a failed OpenCommunication
        ' or a mapped state code, so the serial number is still requested in those cases.
        If OcxResult = 0 Then
            ' State character 1 values 2 and 6 only show a warning, when warnings are enabled;
            ' otherwise usage and number are read into DgfePerc and DgfeNum.
            If LastState(1) = "2" Then
                If MsgBoxEnabled = True Then MsgRisp = MsgBox("DGFE " & DGFE_NOT_FORMATTED(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly + MsgBoxStyle.MsgBoxSetForeground)
            ElseIf LastState(1) = "6" Then
                If MsgBoxEnabled = True Then MsgRisp = MsgBox("DGFE " & DGFE_MISSING(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly + MsgBoxStyle.MsgBoxSetForeground)
            Else
                OcxParam(0) = 1
                OcxResult = CType(Me.DirectOcxCommand(PrnIndex, "opReadDGFEState", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
                DgfePerc = CType(Me.ReadProperty("LastDGFEUtil"), String)
                DgfeNum = CType(Me.ReadProperty("LastDGFENum"), String)
            End If
        End If


        'Verify the printer time clock
        If Result.ReceiptResult = 0 Then
            ' ConfigPrinter runs again here whenever the status is 0, even if the printer was
            ' configured just above.
            Result = Me.ConfigPrinter(PrnIndex)
            Printer(PrnIndex).Configured = (Result.ReceiptResult = 0)
            OcxResult = CType(Me.DirectOcxCommand(PrnIndex, "opReadDataOra", OcxParam), MelreRa.enumEPS_OP_RETVALUE)
            LastPrnDate = CType(Me.ReadProperty("LastDate"), String)
            PrinterRTCTime = Date.Now
            ' The printer date string is converted with CType to Date; a string that cannot be
            ' converted raises an error and goes to the handler. A positive difference means the
            ' PC clock is ahead.
            DiffTimeSpan = PrinterRTCTime.Subtract(CType(LastPrnDate, Date))
            ' Hours other than 0 already covers every gap of an hour or more, so this fires when
            ' the gap is at least 31 whole minutes either way. For example, 45 minutes gives
            ' Minutes = 45 and fires, 30 minutes 50 seconds gives Minutes = 30 and does not, and
            ' -1 hour 5 minutes gives Hours = -1 and fires.
            If DiffTimeSpan.Days <> 0 Or DiffTimeSpan.Hours <> 0 Or DiffTimeSpan.Minutes > 30 Or DiffTimeSpan.Minutes < -30 Then
                ' Substring(4) compares everything after the first four characters; a serial
                ' shorter than four characters raises an error and ends the application through
                ' the handler.
                If PrinterSN.Substring(4) = "000000" Then
                    Msg = RTC_ERR_MSG_0(Language) & Str(PrnIndex + 1) & RTC_ERR_MSG_1(Language) & RTC_ERR_MSG_6(Language)
                    MsgRisp = MsgBox(Msg, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
                    If MsgRisp = MsgBoxResult.Yes Then Me.SetDateTime(PrnIndex)
                Else
                    Msg = RTC_ERR_MSG_0(Language) & Str(PrnIndex + 1) & RTC_ERR_MSG_2(Language)
                    ' Days appear in the message only when they are not zero; hours and minutes
                    ' are always shown, and a clock behind the PC shows as negative values.
                    If DiffTimeSpan.Days <> 0 Then Msg &= RTC_ERR_MSG_3(Language) & Str(DiffTimeSpan.Days) & "   "
                    Msg &= RTC_ERR_MSG_4(Language) & Str(DiffTimeSpan.Hours) & "   "
                    Msg &= RTC_ERR_MSG_5(Language) & Str(DiffTimeSpan.Minutes) & RTC_ERR_MSG_6(Language)
                    MsgRisp = MsgBox(Msg, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
                    If MsgRisp = MsgBoxResult.Yes Then Me.SetDateTime(PrnIndex)
                End If
            End If
        End If
        ' Normal exit; without it, execution would fall into the handler and close the
        ' application.
        Exit Sub

ERROR_InitialSetting: 'Commento gestore errore
        Err.GetException()
        StampaStr = "Error " & Str(ERROR_InitialSetting) & "," & Str(Err.Number) & " " & Err.Description
        MsgBox(StampaStr, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume InitialSetting_Exit
InitialSetting_Exit:
        'Chiusura e uscita dell'applicazione
        ConfirmedApplicationExit = True
        ' Application.Exit asks the message loop to stop; execution still returns from this Sub to
        ' its caller.
        System.Windows.Forms.Application.Exit()
    End Sub

End Class
End Namespace
