' Button handlers on the main form that drive the default fiscal printer: reading the daily
' financial total, running the fiscal closure, reading or printing the DGFE by date or by number
' range, and moving the default printer down or up. Each command handler disables the management
' buttons, sets ManagingCommand and turns DefaultPrinter (1 to 4) into an index into the Printer
' array. It then runs a chain of steps in which OpResult.ReceiptResult stays 0 only while every
' step succeeds: the installation check, OpenCommunication, GetPrinterStatus with its LastState(3)
' check, and finally the DirectOcxCommand calls. On failure the driver value goes into
' OcxDriverResult and PrinterCmd.LastEERR goes into PrinterResult. Any runtime error shows a coded
' message box and closes the application.
Option Strict Off
Option Explicit On

Namespace LannoLia

    Partial Public Class Form1
        Inherits System.Windows.Forms.Form
        ' ===========================================================================
        ' CODE TO READING DAILY FF AND DGFE
        ' ===========================================================================

#Region "ReadingDaily_Click"
        ''' <summary>
        ''' Reads the daily fiscal financial total from the default printer and shows it in a
        ''' message box. On any nonzero ReceiptResult nothing is shown; the busy flag is cleared and
        ''' the buttons are re-enabled.
        ''' </summary>
        Private Sub ReadingDaily_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadingDaily.Click
            '---
            Dim OpResult As OPERATION_RESULT
            Dim Scrivi As String
            ' With Option Strict Off this is an untyped array of 21 slots (indexes 0 to 20) used
            ' as the parameter list for DirectOcxCommand. Every slot is set to an empty string so
            ' that none is left as Nothing.
            Dim P(20)

            P(0) = ""
            P(1) = ""
            P(2) = ""
            P(3) = ""
            P(4) = ""
            P(5) = ""
            P(6) = ""
            P(7) = ""
            P(8) = ""
            P(9) = ""
            P(10) = ""
            P(11) = ""
            P(12) = ""
            P(13) = ""
            P(14) = ""
            P(15) = ""
            P(16) = ""
            P(17) = ""
            P(18) = ""
            P(19) = ""
            P(20) = ""
            '
            DisableManagementButtons()

            ' From this line on, any runtime error jumps to ErrorHandler below instead of
            ' propagating.
            On Error GoTo ErrorHandler
            '
            ManagingCommand = True
            '
            Dim printer_index As Integer = DefaultPrinter - 1 'Default Printer: Index of Printer List
            '
            'CHECK FOR CORRECT PRINTER
            If DefaultPrinter = 0 Then
                '---
                OpResult.ReceiptResult = 100
            Else
                ' DefaultPrinter counts from 1, so a DefaultPrinter of 3 checks Printer(2). A
                ' DefaultPrinter of 0 means no printer is selected; it is caught just above with
                ' code 100, before any index is used.
                If Not Printer(printer_index).Installed Then
                    '---
                    OpResult.ReceiptResult = 100
                Else
                    ' Zero is the only value that lets the later steps run, because each following
                    ' block first tests ReceiptResult = 0.
                    OpResult.ReceiptResult = 0
                End If
            End If

            'IS optional communication
            If OpResult.ReceiptResult = 0 Then
                ' The integer returned by OpenCommunication becomes ReceiptResult directly, so any
                ' nonzero value skips both the status check and the read.
                OpResult.ReceiptResult = OpenCommunication(printer_index)
                'STATE: OPEN COMMUNICATION
            End If

            'STATE: CHECK PRINTER STATUS
            If OpResult.ReceiptResult = 0 Then

                Dim CurrentState As MelreRa.enumEPS_OP_RETVALUE
                ' A nonzero return from the status query is recorded as code 101, together with
                ' the driver value and the printer's last error. LastState is examined only when
                ' the query returns zero.
                CurrentState = GetPrinterStatus(printer_index)
                '---
                If CurrentState <> 0 Then
                    OpResult.ReceiptResult = 101
                    OpResult.OcxDriverResult = CurrentState
                    OpResult.PrinterResult = PrinterCmd.LastEERR
                Else
                    ' The character at index 3 of LastState decides the outcome. The value 1 is
                    ' the only one that lets the read go ahead, after the printer is configured
                    ' once if its Configured flag is false. The values 0, 2, 3 and 5 give codes
                    ' 102, 103, 104 and 106, both 4 and 6 give 105, and any other character leaves
                    ' ReceiptResult at 0.
                    Select Case LastState(3)
                        Case "0"c
                            OpResult.ReceiptResult = 102
                            Exit Select
                        Case "1"c
                            If Not Printer(printer_index).Configured Then
                                ' ConfigPrinter returns a whole OPERATION_RESULT that replaces
                                ' OpResult. Configured is stored from its ReceiptResult so later
                                ' commands skip configuration. A failed configuration is forced to
                                ' code 101, whatever code ConfigPrinter returned.
                                OpResult = ConfigPrinter(printer_index)
                                '---
                                Printer(printer_index).Configured = (OpResult.ReceiptResult = 0)
                                '---
                                If Not Printer(printer_index).Configured Then
                                    OpResult.ReceiptResult = 101
                                End If
                            End If
                            Exit Select
                        Case "2"c
                            OpResult.ReceiptResult = 103
                            Exit Select
                        Case "3"c
                            OpResult.ReceiptResult = 104
                            Exit Select
                        Case "4"c
                            OpResult.ReceiptResult = 105
                            Exit Select
                        Case "5"c
                            OpResult.ReceiptResult = 106
                            Exit Select
                        Case "6"c
                            OpResult.ReceiptResult = 105
                            Exit Select
                        Case Else
                    End Select
                End If '(End CHECK PRINTER STATUS)

                If OpResult.ReceiptResult = 0 Then

                    ' Slot 0 carries a value from the MelreRa period enumeration; the other 20
                    ' slots stay empty strings.
                    P(0) = MelreRa.enumEPS_PERIODO.EPS_CXC_GRUPPO_FINANZIARIO
                    Dim Val As MelreRa.enumEPS_OP_RETVALUE = DirectOcxCommand(printer_index, "opReadTotaleFinanziarioFiscaleGiornaliero", P)
                    ' LastTotaleImportiLetti is fetched right after the command and stored in the
                    ' TotaleImportiLetti field, before Val is tested.
                    TotaleImportiLetti = ReadProperty("LastTotaleImportiLetti")

                    If OpResult.ReceiptResult = 0 Then
                        '---
                        If Val <> 0 Then
                            ' A nonzero driver return becomes code 101 with the driver and printer
                            ' error values. On success the total is shown after the localized
                            ' label; Str puts a leading space before a non-negative number.
                            OpResult.ReceiptResult = 101
                            OpResult.OcxDriverResult = Val
                            OpResult.PrinterResult = PrinterCmd.LastEERR
                        Else
                            'Message Var
                            Scrivi = TOT_AMOUNT_MSG(Language) & Str(TotaleImportiLetti)
                            MsgBox(Scrivi, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground)
                        End If
                    End If
                End If
            End If

            ' Normal exit: the busy flag is cleared and the buttons are re-enabled, whatever value
            ' ReceiptResult ended with.
            ManagingCommand = False
            EnableManagementButtons()
            Exit Sub

ErrorHandler:
            ' The message shows the handler's own error constant, then the VB error number and
            ' description. Execution then resumes at ErrorHandlerEnd, which sets
            ' ConfirmedApplicationExit and closes the application, so the handler never recovers
            ' and carries on.
            MsgBox("Error " + Str(ERROR_ReadingDaily_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
            Err.Clear()
            Resume ErrorHandlerEnd
ErrorHandlerEnd:
            ConfirmedApplicationExit = True
            Application.Exit()

        End Sub
#End Region

#Region "FiscClosure_Click"
        ''' <summary>
        ''' Runs the fiscal Z closure. The daily financial total is read first, and the closure is
        ''' sent only if that read succeeded. Afterwards the paper state is checked and, when
        ''' ClosureLogFileEnabled is set, the final result is logged.
        ''' </summary>
        Private Sub FiscClosure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiscClosure.Click
            '---
            Dim OpResult As OPERATION_RESULT
            ' This is the same 21-slot parameter list as in ReadingDaily_Click, again cleared to
            ' empty strings.
            Dim P(20)
            Dim Val As MelreRa.enumEPS_OP_RETVALUE

            P(0) = ""
            P(1) = ""
            P(2) = ""
            P(3) = ""
            P(4) = ""
            P(5) = ""
            P(6) = ""
            P(7) = ""
            P(8) = ""
            P(9) = ""
            P(10) = ""
            P(11) = ""
            P(12) = ""
            P(13) = ""
            P(14) = ""
            P(15) = ""
            P(16) = ""
            P(17) = ""
            P(18) = ""
            P(19) = ""
            P(20) = ""

            ' Here error trapping starts before the buttons are disabled, so an error raised
            ' inside DisableManagementButtons also reaches ErrorHandler.
            On Error GoTo ErrorHandler

            '
            DisableManagementButtons()
            '
            Dim printer_index As Integer = DefaultPrinter - 1 'Default Printer: Index of Printer List
            '
            ManagingCommand = True

            'CHECK FOR CORRECT PRINTER
            If DefaultPrinter = 0 Then
                '---
                OpResult.ReceiptResult = 100
            Else
                If Not Printer(printer_index).Installed Then
                    '---
                    OpResult.ReceiptResult = 100
                Else
                    OpResult.ReceiptResult = 0
                End If
            End If

            'IS optional communication
            If OpResult.ReceiptResult = 0 Then
                OpResult.ReceiptResult = OpenCommunication(printer_index)
                'STATE: OPEN COMMUNICATION
            End If

            'STATE: CHECK PRINTER STATUS
            If OpResult.ReceiptResult = 0 Then

                Dim CurrentState As MelreRa.enumEPS_OP_RETVALUE
                CurrentState = GetPrinterStatus(printer_index)
                '---
                If CurrentState <> 0 Then
                    OpResult.ReceiptResult = 101
                    OpResult.OcxDriverResult = CurrentState
                    OpResult.PrinterResult = PrinterCmd.LastEERR
                Else
                    ' This is the same LastState(3) mapping as in ReadingDaily_Click: only 1 lets
                    ' the closure go ahead.
                    Select Case LastState(3)
                        Case "0"c
                            OpResult.ReceiptResult = 102
                            Exit Select
                        Case "1"c
                            If Not Printer(printer_index).Configured Then
                                ' When configuration fails, this handler also copies CurrentState
                                ' and the printer's last error code into OpResult, along with code
                                ' 101.
                                OpResult = ConfigPrinter(printer_index)
                                '---
                                Printer(printer_index).Configured = (OpResult.ReceiptResult = 0)
                                '---
                                If Not Printer(printer_index).Configured Then
                                    OpResult.ReceiptResult = 101
                                    OpResult.OcxDriverResult = CurrentState
                                    OpResult.PrinterResult = PrinterCmd.LastEERR
                                End If
                            End If
                            Exit Select
                        Case "2"c
                            OpResult.ReceiptResult = 103
                            Exit Select
                        Case "3"c
                            OpResult.ReceiptResult = 104
                            Exit Select
                        Case "4"c
                            OpResult.ReceiptResult = 105
                            Exit Select
                        Case "5"c
                            OpResult.ReceiptResult = 106
                            Exit Select
                        Case "6"c
                            OpResult.ReceiptResult = 105
                            Exit Select
                        Case Else
                    End Select
                End If '(End: CHECK PRINTER STATUS)

                If OpResult.ReceiptResult = 0 Then

                    P(0) = MelreRa.enumEPS_PERIODO.EPS_CXC_GRUPPO_FINANZIARIO
                    ' The total is read into TotaleImportiLetti here but is not displayed, unlike
                    ' in ReadingDaily_Click.
                    Val = DirectOcxCommand(printer_index, "opReadTotaleFinanziarioFiscaleGiornaliero", P)
                    TotaleImportiLetti = ReadProperty("LastTotaleImportiLetti")

                    ' Slot 0 is reused with the value 1 for the closure command, while slots 1 to
                    ' 20 are still empty strings.
                    P(0) = 1
                    ' The closure runs only when the read returned 0. Otherwise Val keeps the
                    ' read's failure value and is turned into code 101 below.
                    If Val = 0 Then
                        Val = DirectOcxCommand(printer_index, "opZChiusuraFisc", P)
                        ' After the closure, the operation code, the LastNumSF value and the
                        ' printer date are copied from driver properties into form fields.
                        LastRepCode = ReadProperty("LastOPCode")
                        LastNumSF = ReadProperty("LastNumSF")
                        LastPrnDate = ReadProperty("LastDate")
                    End If

                    If OpResult.ReceiptResult = 0 Then
                        '---
                        If Val <> 0 Then
                            ' A failed read or closure sets only code 101 here; no driver or
                            ' printer error values are copied into OpResult.
                            OpResult.ReceiptResult = 101
                        Else
                            'CHECK FOR PAPER STATUS
                            Val = GetPrinterStatus(printer_index)
                            If Val <> 0 Then
                                OpResult.ReceiptResult = 101
                                OpResult.OcxDriverResult = Val
                                OpResult.PrinterResult = PrinterCmd.LastEERR
                            Else
                                ' LastState(0) drives the paper warning. The value 2 shows the
                                ' near-end message only when both MsgBoxEnabled and
                                ' MsgNearToEndPaperEnabled are set. The value 3 shows the end
                                ' message whenever MsgBoxEnabled is set. Other characters show
                                ' nothing, and neither warning changes ReceiptResult.
                                Select Case LastState(0)
                                    Case "2"c
                                        If MsgBoxEnabled And MsgNearToEndPaperEnabled Then
                                            MsgBox(PAPER_NEAR_TO_END_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly)
                                        End If
                                    Case "3"c
                                        If MsgBoxEnabled Then
                                            MsgBox(PAPER_END_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly)
                                        End If
                                End Select
                            End If
                        End If

                    End If

                End If

            End If

            ' The closure log receives the final ReceiptResult for every outcome that reaches this
            ' line, not only successful closures. This includes code 100 when no printer is
            ' installed.
            If ClosureLogFileEnabled Then
                ZLogFileManagement_ButtonCmd(OpResult.ReceiptResult)
            End If

            ManagingCommand = False
            EnableManagementButtons()
            Exit Sub

ErrorHandler:
            MsgBox("Error " + Str(ERROR_FiscClosure_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
            Err.Clear()
            Resume ErrorHandlerEnd
ErrorHandlerEnd:
            ConfirmedApplicationExit = True
            Application.Exit()

        End Sub
#End Region

#Region "DgfeReading_Click"
        ''' <summary>
        ''' Asks for a DGFE mode through DgfeForm, then reads the DGFE either by date range or by
        ''' number range. Before the read, DgfeBox is cleared and lblDgfeReadReq is filled with a
        ''' description of the request.
        ''' </summary>
        Private Sub DgfeReading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DgfeReading.Click
            '---
            Dim OpResult As OPERATION_RESULT
            ' A new DgfeForm is created on every click, even when the printer check fails and the
            ' form is never shown.
            Dim F As New DgfeForm

            On Error GoTo ErrorHandler

            'Show Dgfe Mode Selection Form
            '-----------------------------
            DisableManagementButtons()
            '---
            Dim printer_index As Integer = DefaultPrinter - 1 'Default Printer: Index of Printer List
            '---
            ManagingCommand = True

            'CHECK FOR CORRECT PRINTER
            If DefaultPrinter = 0 Then
                '---
                OpResult.ReceiptResult = 100
            Else
                If Not Printer(printer_index).Installed Then
                    '---
                    OpResult.ReceiptResult = 100
                Else
                    OpResult.ReceiptResult = 0
                End If
            End If

            'IS optional communication
            If OpResult.ReceiptResult = 0 Then
                '---
                SelectDgfeMode = 0
                ' Show does not wait for the form, so SelectDgfeMode is reset to 0 first and the
                ' loop below watches for it to change.
                F.Show()

                ' Application.DoEvents keeps processing window messages so DgfeForm stays
                ' responsive. The handler does not continue until SelectDgfeMode becomes nonzero,
                ' and StartDate, FinishDate, StartNum and FinishNum are read only after that.
                Do
                    'avoids blocking the application during cycle
                    '-------------------------------------------
                    Application.DoEvents()
                Loop While SelectDgfeMode = 0

                ' Mode 1 ends the command with no printer traffic. Mode 2 reads by dates and mode
                ' 3 by numbers. Any other nonzero mode still runs the communication and status
                ' steps but neither read.
                If (SelectDgfeMode <> 1) Then

                    'Initialization
                    ReadingDgfe = True
                    ' ReadingDgfe is raised before ButtonManagement is called. EnableManagement
                    ' and ExitButton are then disabled for the rest of the command.
                    ButtonManagement()
                    EnableManagement.Enabled = False
                    ExitButton.Enabled = False

                    'Communication TO Printer : OPEN OK !!!!!!!
                    If OpResult.ReceiptResult = 0 Then
                        ' Unlike the other command handlers, communication is opened only after
                        ' the mode has been chosen, so choosing mode 1 never opens communication.
                        OpResult.ReceiptResult = OpenCommunication(printer_index)
                        'STATE: OPEN COMMUNICATION
                    End If

                    'STATE: CHECK PRINTER STATUS
                    If OpResult.ReceiptResult = 0 Then

                        Dim CurrentState As MelreRa.enumEPS_OP_RETVALUE
                        CurrentState = GetPrinterStatus(printer_index)
                        '---
                        If CurrentState <> 0 Then
                            OpResult.ReceiptResult = 101
                            OpResult.OcxDriverResult = CurrentState
                            OpResult.PrinterResult = PrinterCmd.LastEERR
                        Else
                            Select Case LastState(3)
                                Case "0"c
                                    OpResult.ReceiptResult = 102
                                    Exit Select
                                Case "1"c
                                    If Not Printer(printer_index).Configured Then
                                        OpResult = ConfigPrinter(printer_index)
                                        '---
                                        Printer(printer_index).Configured = (OpResult.ReceiptResult = 0)
                                        If Not Printer(printer_index).Configured Then
                                            OpResult.ReceiptResult = 101
                                        End If
                                    End If
                                    Exit Select
                                Case "2"c
                                    OpResult.ReceiptResult = 103
                                    Exit Select
                                Case "3"c
                                    OpResult.ReceiptResult = 104
                                    Exit Select
                                Case "4"c
                                    OpResult.ReceiptResult = 105
                                    Exit Select
                                Case "5"c
                                    OpResult.ReceiptResult = 106
                                    Exit Select
                                Case "6"c
                                    OpResult.ReceiptResult = 105
                                    Exit Select
                                Case Else
                            End Select
                        End If '(End CHECK PRINTER STATUS)

                        'Dgfe Reading
                        '------------
                        If OpResult.ReceiptResult = 0 Then

                            Dim Val As MelreRa.enumEPS_OP_RETVALUE
                            Dim D1 As Integer, M1 As Integer, Y1 As Integer
                            Dim D2 As Integer, M2 As Integer, Y2 As Integer
                            Dim N1 As Integer, N2 As Integer

                            DgfeBox.Items.Clear()

                            ' The label starts with the localized reading title and a line break.
                            ' Each mode then appends its range: mode 2 adds the dates from
                            ' StartDate to FinishDate, and mode 3 adds the start date and the
                            ' number range.
                            lblDgfeReadReq.Text = DGFE_READING(Language) & vbNewLine

                            If SelectDgfeMode = 2 Then

                                D1 = StartDate.Day
                                M1 = StartDate.Month
                                Y1 = StartDate.Year

                                D2 = FinishDate.Day
                                M2 = FinishDate.Month
                                Y2 = FinishDate.Year

                                lblDgfeReadReq.Text = lblDgfeReadReq.Text & DGFE_READING_FROM(Language) & StartDate.Date & DGFE_READING_TO(Language) & FinishDate.Date
                                ' Both read calls pass 1 as the second argument. Each date is
                                ' passed as three separate integers: day, month and year.
                                Val = ReadDgfeByDates(printer_index, 1, D1, M1, Y1, D2, M2, Y2)
                            ElseIf SelectDgfeMode = 3 Then

                                D1 = StartDate.Day
                                M1 = StartDate.Month
                                Y1 = StartDate.Year

                                N1 = StartNum
                                N2 = FinishNum

                                lblDgfeReadReq.Text = lblDgfeReadReq.Text & StartDate.Date & vbNewLine & FROM_N(Language) & Str(N1) & TO_N(Language) & Str(N2)
                                ' Mode 3 uses only StartDate together with the range from StartNum
                                ' to FinishNum; FinishDate is not read in this mode.
                                Val = ReadDgfeByNum(printer_index, 1, D1, M1, Y1, N1, N2)
                            End If

                            ' A nonzero result from either read becomes code 101 with the driver
                            ' and printer error values. No paper check follows a DGFE read.
                            If OpResult.ReceiptResult = 0 Then
                                '---
                                If Val <> 0 Then
                                    OpResult.ReceiptResult = 101
                                    OpResult.OcxDriverResult = Val
                                    OpResult.PrinterResult = PrinterCmd.LastEERR
                                End If
                            End If

                        End If

                    End If
                End If

            End If
            '
            EnableManagementButtons()
            ManagingCommand = False
            Exit Sub

ErrorHandler:
            MsgBox("Error " + Str(ERROR_DgfeReading_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
            Err.Clear()
            Resume ErrorHandlerEnd
ErrorHandlerEnd:
            ConfirmedApplicationExit = True
            Application.Exit()

        End Sub
#End Region

#Region "DgfePrinting_Click"
        ''' <summary>
        ''' Prints the DGFE by the date range or number range chosen in DgfeForm, passing the range
        ''' through the P parameter list. It then checks the paper state in the same way as the
        ''' fiscal closure.
        ''' </summary>
        Private Sub DgfePrinting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DgfePrinting.Click
            '---
            Dim OpResult As OPERATION_RESULT
            Dim F As New DgfeForm
            Dim P(20)

            P(0) = ""
            P(1) = ""
            P(2) = ""
            P(3) = ""
            P(4) = ""
            P(5) = ""
            P(6) = ""
            P(7) = ""
            P(8) = ""
            P(9) = ""
            P(10) = ""
            P(11) = ""
            P(12) = ""
            P(13) = ""
            P(14) = ""
            P(15) = ""
            P(16) = ""
            P(17) = ""
            P(18) = ""
            P(19) = ""
            P(20) = ""

            On Error GoTo ErrorHandler
            '
            DisableManagementButtons()
            ManagingCommand = True
            '
            Dim printer_index As Integer = DefaultPrinter - 1 'Default Printer: Index of Printer List
            '
            'CHECK FOR CORRECT PRINTER
            If DefaultPrinter = 0 Then
                '---
                OpResult.ReceiptResult = 100
            Else
                If Not Printer(printer_index).Installed Then
                    '---
                    OpResult.ReceiptResult = 100
                Else
                    OpResult.ReceiptResult = 0
                End If
            End If

            'IS optional communication
            If OpResult.ReceiptResult = 0 Then
                ' Here communication is opened before the mode form is shown, so a communication
                ' failure means DgfeForm never appears.
                OpResult.ReceiptResult = OpenCommunication(printer_index)
            End If

            If OpResult.ReceiptResult = 0 Then

                SelectDgfeMode = 0
                ' This is the same wait as in DgfeReading_Click: the loop keeps processing
                ' messages until SelectDgfeMode becomes nonzero.
                F.Show()
                '
                Do
                    'avoids blocking the application during cycle
                    '-------------------------------------------
                    Application.DoEvents()
                Loop While SelectDgfeMode = 0

                ' Mode 1 skips everything below, including the status check. Modes other than 2
                ' and 3 pass the status check but send no print command.
                If SelectDgfeMode <> 1 Then

                    'STATE: CHECK PRINTER STATUS
                    Dim CurrentState As MelreRa.enumEPS_OP_RETVALUE
                    CurrentState = GetPrinterStatus(printer_index)
                    '---
                    If CurrentState <> 0 Then
                        OpResult.ReceiptResult = 101
                        OpResult.OcxDriverResult = CurrentState
                        OpResult.PrinterResult = PrinterCmd.LastEERR
                    Else
                        Select Case LastState(3)
                            Case "0"c
                                OpResult.ReceiptResult = 102
                                Exit Select
                            Case "1"c
                                If Not Printer(printer_index).Configured Then
                                    OpResult = ConfigPrinter(printer_index)
                                    '---
                                    Printer(printer_index).Configured = (OpResult.ReceiptResult = 0)
                                    '---
                                    If Not Printer(printer_index).Configured Then
                                        OpResult.ReceiptResult = 101
                                    End If
                                End If
                                Exit Select
                            Case "2"c
                                OpResult.ReceiptResult = 103
                                Exit Select
                            Case "3"c
                                OpResult.ReceiptResult = 104
                                Exit Select
                            Case "4"c
                                OpResult.ReceiptResult = 105
                                Exit Select
                            Case "5"c
                                OpResult.ReceiptResult = 106
                                Exit Select
                            Case "6"c
                                OpResult.ReceiptResult = 105
                                Exit Select
                            Case Else
                        End Select
                    End If '(End CHECK PRINTER STATUS)

                    'DGFE PRINT
                    If OpResult.ReceiptResult = 0 Then

                        Dim Val As MelreRa.enumEPS_OP_RETVALUE

                        If SelectDgfeMode = 2 Then
                            'DGFE PRINT BY DATES
                            P(0) = 1
                            ' The two dates fill slots 1 to 6 as day, month and year each, while
                            ' slots 7 to 20 stay empty strings.
                            P(1) = StartDate.Day
                            P(2) = StartDate.Month
                            P(3) = StartDate.Year
                            P(4) = FinishDate.Day
                            P(5) = FinishDate.Month
                            P(6) = FinishDate.Year
                            Val = DirectOcxCommand(printer_index, "opZDGFEDate", P)

                        ElseIf SelectDgfeMode = 3 Then
                            'DGFE PRINT BY NUM
                            P(0) = 1 'FIRM INDEX
                            P(1) = StartDate.Day
                            P(2) = StartDate.Month
                            P(3) = StartDate.Year
                            ' The number range follows the single start date, in slots 4 and 5.
                            P(4) = StartNum
                            P(5) = FinishNum

                            Val = DirectOcxCommand(printer_index, "opZDGFENumPro", P)

                        End If

                        If OpResult.ReceiptResult = 0 Then
                            '---
                            If Val <> 0 Then
                                OpResult.ReceiptResult = 101
                                OpResult.OcxDriverResult = Val
                                OpResult.PrinterResult = PrinterCmd.LastEERR
                            Else
                                'CHECK FOR PAPER STATUS
                                Val = GetPrinterStatus(printer_index)
                                If Val <> 0 Then
                                    OpResult.ReceiptResult = 101
                                    OpResult.OcxDriverResult = Val
                                    OpResult.PrinterResult = PrinterCmd.LastEERR
                                Else
                                    ' This is the same paper warning as after the fiscal closure:
                                    ' 2 is the near-end message, gated by two flags, and 3 is the
                                    ' end message. ReceiptResult is left unchanged.
                                    Select Case LastState(0)
                                        Case "2"c
                                            If MsgBoxEnabled And MsgNearToEndPaperEnabled Then
                                                MsgBox(PAPER_NEAR_TO_END_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly)
                                            End If
                                        Case "3"c
                                            If MsgBoxEnabled Then
                                                MsgBox(PAPER_END_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly)
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ManagingCommand = False
            EnableManagementButtons()
            Exit Sub

ErrorHandler:
            MsgBox("Error " + Str(ERROR_DgfePrinting_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
            Err.Clear()
            Resume ErrorHandlerEnd
ErrorHandlerEnd:
            ConfirmedApplicationExit = True
            Application.Exit()

        End Sub
#End Region

#Region "DecPrinter_Click"
        ''' <summary>
        ''' Moves DefaultPrinter to the nearest lower slot whose printer is installed. It then opens
        ''' communication with that printer and puts a status-dependent warning in lblWarning2.
        ''' </summary>
        Private Sub DecPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecPrinter.Click

            Dim ReceiptResult As Integer

            On Error GoTo ErrorHandler

            ' Slots are searched downward from the current one, skipping printers that are not
            ' installed. For example, with DefaultPrinter 4, Printer(2) not installed and
            ' Printer(1) installed, DefaultPrinter becomes 2 and printer_index becomes 1. If no
            ' lower printer is installed, or DefaultPrinter is already 1, the value stays
            ' unchanged.
            If DefaultPrinter = 4 Then
                If Printer(2).Installed Then
                    DefaultPrinter = 3
                ElseIf Printer(1).Installed Then
                    DefaultPrinter = 2
                ElseIf Printer(0).Installed Then
                    DefaultPrinter = 1
                End If
            ElseIf DefaultPrinter = 3 Then
                If Printer(1).Installed Then
                    DefaultPrinter = 2
                ElseIf Printer(0).Installed Then
                    DefaultPrinter = 1
                End If
            ElseIf DefaultPrinter = 2 Then
                If Printer(0).Installed Then
                    DefaultPrinter = 1
                End If
            End If

            Dim printer_index As Integer = DefaultPrinter - 1 'Default Printer: Index of Printer List

            ManagingCommand = True

            ' Communication is opened with whichever printer is now the default, even when
            ' DefaultPrinter did not change.
            ReceiptResult = OpenCommunication(printer_index)
            If ReceiptResult = 0 Then
                '---
                Dim CurrentState As MelreRa.enumEPS_OP_RETVALUE
                CurrentState = GetPrinterStatus(printer_index)
                '---
                If CurrentState = 0 Then
                    ' LastState(3) picks a localized warning: 0, 2, 3 and 5 each have their own
                    ' message, and any other value clears the label. If communication or the
                    ' status query fails, the label keeps its previous text.
                    Select Case LastState(3)
                        Case "0"c
                            lblWarning2.Text = CLOSE_FISCAL_RECEIPT(Language)
                            Exit Select
                        Case "2"c
                            lblWarning2.Text = CLOSE_NOT_FISCAL_RECEIPT(Language)
                            Exit Select
                        Case "3"c
                            lblWarning2.Text = CLOSE_PAYMENT(Language)
                            Exit Select
                        Case "5"c
                            lblWarning2.Text = VOID_NEG_AMOUNT_RECEIPT(Language)
                            Exit Select
                        Case Else
                            lblWarning2.Text = ""
                            Exit Select
                    End Select
                End If
            End If

            ManagingCommand = False
            ' This handler calls EnableSelPrinterButton rather than EnableManagementButtons, and
            ' it does not disable the management buttons at its start.
            EnableSelPrinterButton()
            Exit Sub

ErrorHandler:
            MsgBox("Error " + Str(ERROR_DecPrinter_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
            Err.Clear()
            Resume ErrorHandlerEnd
ErrorHandlerEnd:
            ConfirmedApplicationExit = True
            Application.Exit()


        End Sub
#End Region

#Region "IncPrinter_Click"
        ''' <summary>
        ''' Works like DecPrinter_Click in the other direction, moving DefaultPrinter to the nearest
        ''' higher slot whose printer is installed.
        ''' </summary>
        Private Sub IncPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncPrinter.Click

            Dim ReceiptResult As Integer

            On Error GoTo ErrorHandler

            ' For example, DefaultPrinter 1 with Printer(1) not installed and Printer(2) installed
            ' becomes 3, giving printer_index 2. At 4, or when no higher printer is installed, the
            ' value stays unchanged.
            If DefaultPrinter = 1 Then
                If Printer(1).Installed Then
                    DefaultPrinter = 2
                ElseIf Printer(2).Installed Then
                    DefaultPrinter = 3
                ElseIf Printer(3).Installed Then
                    DefaultPrinter = 4
                End If
            ElseIf DefaultPrinter = 2 Then
                If Printer(2).Installed Then
                    DefaultPrinter = 3
                ElseIf Printer(3).Installed Then
                    DefaultPrinter = 4
                End If
            ElseIf DefaultPrinter = 3 Then
                If Printer(3).Installed Then
                    DefaultPrinter = 4
                End If
            End If

            Dim printer_index As Integer = DefaultPrinter - 1 'Default Printer: Index of Printer List

            ManagingCommand = True

            ReceiptResult = OpenCommunication(printer_index)
            If ReceiptResult = 0 Then
                '---
                Dim CurrentState As MelreRa.enumEPS_OP_RETVALUE
                CurrentState = GetPrinterStatus(printer_index)
                '---
                If CurrentState = 0 Then
                    ' This is the same warning mapping as in DecPrinter_Click; any unlisted value
                    ' clears lblWarning2.
                    Select Case LastState(3)
                        Case "0"c
                            lblWarning2.Text = CLOSE_FISCAL_RECEIPT(Language)
                            Exit Select
                        Case "2"c
                            lblWarning2.Text = CLOSE_NOT_FISCAL_RECEIPT(Language)
                            Exit Select
                        Case "3"c
                            lblWarning2.Text = CLOSE_PAYMENT(Language)
                            Exit Select
                        Case "5"c
                            lblWarning2.Text = VOID_NEG_AMOUNT_RECEIPT(Language)
                            Exit Select
                        Case Else
                            lblWarning2.Text = ""
                            Exit Select
                    End Select
                End If
            End If

            ManagingCommand = False
            EnableSelPrinterButton()
            Exit Sub

ErrorHandler:
            MsgBox("Error " + Str(ERROR_IncPrinter_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
            Err.Clear()
            Resume ErrorHandlerEnd
ErrorHandlerEnd:
            ConfirmedApplicationExit = True
            Application.Exit()


        End Sub
#End Region

        ''' <summary>
        ''' Each handler's error message begins with one of these codes. For example, a runtime
        ''' error in FiscClosure_Click shows "Error", then 1053, then the VB error number and
        ''' description.
        ''' </summary>
        Private Const ERROR_ReadingDaily_Click As Integer = 1052
        Private Const ERROR_FiscClosure_Click As Integer = 1053
        Private Const ERROR_DgfeReading_Click As Integer = 1054
        Private Const ERROR_DgfePrinting_Click As Integer = 1055
        Private Const ERROR_DecPrinter_Click As Integer = 1057
        Private Const ERROR_IncPrinter_Click As Integer = 1058

        '
    End Class

End Namespace
