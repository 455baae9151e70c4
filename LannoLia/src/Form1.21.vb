' Handles the form's fiscal-printer management commands, the electronic journal (DGFE) controls,
' an MD5 check of input files, and the window's minimise-to-tray behaviour. Each command handler
' checks the default printer, disables the management buttons, opens communication and sends a
' named command with a 21-slot parameter array through DirectOcxCommand. It then re-enables the
' buttons through EnableManagementButtons. ManagingCommand is held True for the duration of each
' command. Every routine shares the same error path: on any runtime error it shows the error, sets
' ConfirmedApplicationExit and ends the application.
Imports System.IO
Imports System.Web.Services
Imports MelreRa
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "ELABORAZIONE MESSAGGI SERVER"

''' <summary>
''' Toggles command management on or off, then refreshes the warning label from the default
''' printer's state. Enabling is refused with a message when none of Printer(0) to Printer(3) is
''' installed, and the flag then stays False.
''' </summary>
Private Sub EnableManagement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableManagement.Click
        On Error GoTo ERROR_EnableManagement_Click

        Dim PrinterNumber As Integer
        Dim Status As MelreRa.enumEPS_OP_RETVALUE

        ' Turning management off hides the printer selector and warning label here. Turning it on
        ' makes only the warning visible; EnableSelPrinterButton below then decides about the
        ' selector.
        If CommandManagementEnabled = True Then
            CommandManagementEnabled = False
            EnableManagement.Text = ENA_MANAGEMENT(Language)
            lblWarning2.Visible = False
            DecPrinter.Visible = False
            IncPrinter.Visible = False
            lblSelPrinter.Visible = False
            lblPrinter.Visible = False
        Else
            If (Printer(0).Installed Or Printer(1).Installed Or Printer(2).Installed Or Printer(3).Installed) Then

                CommandManagementEnabled = True
                EnableManagement.Text = DIS_MANAGEMENT(Language)
                lblWarning2.Visible = True
            Else
                MsgBox(NO_PRINTER_CONFIGURED(Language), MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
            End If
        End If

        ' DefaultPrinter is 1-based, so default printer 2 gives index 1.
        PrinterNumber = DefaultPrinter - 1
        With Me
            ' The status query runs only when management ended up enabled. ButtonManagement still
            ' runs in every case, so the buttons follow the new state even when enabling was
            ' refused.
            If CommandManagementEnabled = True Then
                ManagingCommand = True
                If OpenCommunication(PrinterNumber) = 0 Then
                    Status = GetPrinterStatus(PrinterNumber)
                    ' LastState is read only after a zero status. The character at index 3 picks a
                    ' warning about what is left open on the printer: "0" for a fiscal receipt,
                    ' "2" for a non-fiscal one, "3" for a payment and "5" for a negative-amount
                    ' receipt. Any other value clears the warning.
                    If Status = 0 Then
                        Select Case LastState(3)
                            Case "0"
                                .lblWarning2.Text = CLOSE_FISCAL_RECEIPT(Language)
                            Case "2"
                                .lblWarning2.Text = CLOSE_NOT_FISCAL_RECEIPT(Language)
                            Case "3"
                                .lblWarning2.Text = CLOSE_PAYMENT(Language)
                            Case "5"
                                .lblWarning2.Text = VOID_NEG_AMOUNT_RECEIPT(Language)
                            Case Else
                                .lblWarning2.Text = ""
                        End Select
                    End If
                End If
                ManagingCommand = False
                .EnableSelPrinterButton()
            End If
            .ButtonManagement()
        End With
        Exit Sub

' Shared error path, repeated in every routine below. It reports the error and clears it, then
' Resume jumps to Resume1, which marks the exit as confirmed and closes the application rather
' than continuing.
ERROR_EnableManagement_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_EnableManagement_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

''' <summary>
''' Restores the management buttons after a command. Closure, time setting, fiscal and non-fiscal
''' close, void and exit follow their configuration flags, while the reading, drawer, DGFE and
''' diagnostic buttons are always enabled.
''' </summary>
Private Sub EnableManagementButtons()
        On Error GoTo ERROR_EnableManagementButtons

        With Me
            .FiscClosure.Enabled = dailyClosureButtonEnabled

            .ReadingDaily.Enabled = True
            .SetTime.Enabled = timeSettingButtonEnabled
            .openDrawer.Enabled = True
            .closeFiscReceipt.Enabled = closeFiscalButtonEnabled
            .closeNoFiscReceipt.Enabled = closeNoFiscalButtonEnabled
            .lastDgfeData.Enabled = True
            .voidFiscReceipt.Enabled = voidReceiptButtonEnabled
            .DgfePrinting.Enabled = True
            .DgfeReading.Enabled = True
            .DiagPrinter.Enabled = True
            .EnableManagement.Enabled = True
            .ExitButton.Enabled = programExitCommandEnabled
        End With
        Exit Sub

ERROR_EnableManagementButtons:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_EnableManagementButtons) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

''' <summary>
''' Disables every management button, including Exit, so no second printer command or exit can start
''' while one is in progress.
''' </summary>
Private Sub DisableManagementButtons()
        On Error GoTo ERROR_DisableManagementButtons

        With Me
            .FiscClosure.Enabled = False

            .openDrawer.Enabled = False
            .closeFiscReceipt.Enabled = False
            .closeNoFiscReceipt.Enabled = False
            .lastDgfeData.Enabled = False
            .voidFiscReceipt.Enabled = False
            .ReadingDaily.Enabled = False
            .SetTime.Enabled = False
            .DgfePrinting.Enabled = False
            .DgfeReading.Enabled = False
            .DiagPrinter.Enabled = False
            .EnableManagement.Enabled = False
            .ExitButton.Enabled = False
        End With
        Exit Sub

ERROR_DisableManagementButtons:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_DisableManagementButtons) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

''' <summary>
''' Leaves DGFE mode by clearing both the reading and printing flags. It then re-enables the
''' management and exit buttons and restores the configured button set.
''' </summary>
Private Sub ExitDgfeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitDgfeButton.Click
        On Error GoTo ERROR_ExitDgfeButton_Click

        ReadingDgfe = False
        PrintingDgfe = False

        With Me
            .EnableManagement.Enabled = True
            .ExitButton.Enabled = True
            .EnableManagementButtons()
            .ButtonManagement()
        End With
        Exit Sub

ERROR_ExitDgfeButton_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_ExitDgfeButton_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

''' <summary>
''' Only raises StopDgfeReading and changes nothing else. The stop takes effect wherever that flag
''' is checked.
''' </summary>
Private Sub StopDgfeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopDgfeButton.Click
        On Error GoTo ERROR_StopDgfeButton_Click

        StopDgfeReading = True
        Exit Sub

ERROR_StopDgfeButton_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_StopDgfeButton_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

''' <summary>
''' Each click flips the suspend flag. The button caption then shows the opposite action (restart
''' while suspended, suspend while reading), and the status label shows the current state.
''' </summary>
Private Sub SuspendDgfeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SuspendDgfeButton.Click
        On Error GoTo ERROR_SuspendDgfeButton_Click

        SuspendDgfeReading = Not SuspendDgfeReading

        If SuspendDgfeReading = True Then
            SuspendDgfeButton.Text = RESTART_DGFE(Language)
            Me.lblDgfeReadStatus.Text = DGFE_SUSP_MSG(Language)
        Else
            SuspendDgfeButton.Text = SUSPEND_DGFE(Language)
            Me.lblDgfeReadStatus.Text = DGFE_READING_MSG(Language)
        End If

        Exit Sub

ERROR_SuspendDgfeButton_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_SuspendDgfeButton_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

''' <summary>
''' Writes every line shown in DgfeBox, in list order, to a text file the user chooses.
''' </summary>
Private Sub SaveDgfeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveDgfeButton.Click
        Dim l As Long
        Dim s As IO.StreamWriter
        Dim ItemsCount As Long

        Dim FileB As New SaveFileDialog

        On Error GoTo ERROR_SaveDgfeButton_Click

        FileB.Filter = "Text file|*.txt"
        FileB.Title = "Salva DGFE su File"
        FileB.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, so nothing is written.
        If FileB.FileName = "" Then Exit Sub

        ' CreateText replaces any existing file of that name. Each item is written through
        ' WriteLine(Object), which writes its text form.
        s = File.CreateText(FileB.FileName)
        ItemsCount = Me.DgfeBox.Items.Count
        For l = 0 To ItemsCount - 1
            s.WriteLine(Me.DgfeBox.Items(l))
        Next l

        s.Close()

        Exit Sub

ERROR_SaveDgfeButton_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_SaveDgfeButton_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Sends a total void of the current receipt to the default printer.
    ''' </summary>
    Private Sub voidFiscReceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles voidFiscReceipt.Click
        Dim [ParamArray]() As Object = {"", "", "", "", "", "", "", _
                                        "", "", "", "", "", "", "", _
                                        "", "", "", "", "", "", ""}
        Dim Status As MelreRa.enumEPS_OP_RETVALUE
        Dim CurrentPrinterError As Integer
        Dim PrinterNumber As Integer
        Dim ErrorCondition As Short

        CurrentPrinterError = 0
        ErrorCondition = 0

        On Error GoTo ERROR_voidFiscReceipt_Click

        ' Index is computed before validation; with no default printer (0) it is -1 and must not
        ' be used.
        PrinterNumber = DefaultPrinter - 1
        ManagingCommand = True

        DisableManagementButtons()

        ' The ElseIf keeps Printer(-1) from being indexed when DefaultPrinter is 0. Code 100 marks
        ' a missing or uninstalled printer, and any non-zero OpenCommunication result also skips
        ' the command.
        If DefaultPrinter = 0 Then
            ErrorCondition = 100
        ElseIf Printer(PrinterNumber).Installed = False Then
            ErrorCondition = 100
        End If

        If ErrorCondition = 0 Then ErrorCondition = OpenCommunication(PrinterNumber)

        If ErrorCondition = 0 Then

            PrinterNumber = DefaultPrinter - 1
            [ParamArray](0) = 1 'tipo annullo (1 totale, 0 parziale)
            Status = DirectOcxCommand(PrinterNumber, "opVoidTot", [ParamArray])
            ' The last printer date and receipt number are refreshed after the command whether it
            ' succeeded or not.
            LastPrnDate = CStr(ReadProperty("LastDate"))
            LastNumSF = CLng(ReadProperty("LastNumSF"))

            ' A zero status clears the pending-operation warning. Otherwise the printer's last
            ' error code is read into CurrentPrinterError.
            If Status = 0 Then
                lblWarning2.Text = ""
            Else
                CurrentPrinterError = CInt(ReadProperty("LastEERR"))
            End If
        End If

        ' Buttons come back and ManagingCommand is cleared even when validation or communication
        ' failed. They are not restored when an error reaches the handler, because that path exits
        ' the application.
        EnableManagementButtons()
        ManagingCommand = False

        Exit Sub

ERROR_voidFiscReceipt_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_voidFiscReceipt_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Closes an open non-fiscal receipt on the default printer, using the same printer validation
    ''' and button locking as the void command.
    ''' </summary>
    Private Sub closeNoFiscReceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeNoFiscReceipt.Click
        Dim ErrorCondition As Short = 0

        Dim [ParamArray]() As Object = {"", "", "", "", "", "", "", _
                                        "", "", "", "", "", "", "", _
                                        "", "", "", "", "", "", ""}

        Dim Status As MelreRa.enumEPS_OP_RETVALUE
        Dim PrinterNumber As Integer

        On Error GoTo ERROR_closeNoFiscReceipt_Click

        PrinterNumber = DefaultPrinter - 1
        ManagingCommand = True

        DisableManagementButtons()

        If DefaultPrinter = 0 Then
            ErrorCondition = 100
        ElseIf Printer(PrinterNumber).Installed = False Then
            ErrorCondition = 100
        End If

        If ErrorCondition = 0 Then ErrorCondition = OpenCommunication(PrinterNumber)

        If ErrorCondition = 0 Then

            [ParamArray](0) = 1 'opzione stampa/partecipazione fustella (1)
            Status = DirectOcxCommand(PrinterNumber, "opEndSNoFisc", [ParamArray])

            ' On failure the warning text is kept, so the user still sees what is left open.
            If Status = 0 Then
                lblWarning2.Text = ""
            End If
        End If
        ManagingCommand = False
        Call EnableManagementButtons()
        Exit Sub

ERROR_closeNoFiscReceipt_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_closeNoFiscReceipt_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Closes a fiscal receipt by sending a light payment command to the default printer.
    ''' </summary>
    Private Sub closeFiscReceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeFiscReceipt.Click
        Dim ErrorCondition As Short = 0

        Dim Status As MelreRa.enumEPS_OP_RETVALUE
        Dim PrinterNumber As Integer

        On Error GoTo ERROR_closeFiscReceipt_Click

        PrinterNumber = DefaultPrinter - 1
        ManagingCommand = True

        DisableManagementButtons()

        If DefaultPrinter = 0 Then
            ErrorCondition = 100
        ElseIf Printer(PrinterNumber).Installed = False Then
            ErrorCondition = 100
        End If

        If ErrorCondition = 0 Then ErrorCondition = OpenCommunication(PrinterNumber)

        If ErrorCondition = 0 Then
            ' The parameter array is built only once the printer is confirmed reachable. Slots 0
            ' to 5 carry the payment options, and the remaining slots stay as empty strings.
            Dim [ParamArray]() As Object = {"", "", "", "", "", "", "", _
                                            "", "", "", "", "", "", "", _
                                            "", "", "", "", "", "", ""}
            [ParamArray](0) = 1 '1=stampa, 0=partecipaz.fustella
            [ParamArray](1) = "Comando chiusura scontrino" 'Descrizione index 12-34
            [ParamArray](2) = 0 '0=stampa descrizione, 1=non stampa descrizione
            [ParamArray](3) = 0 'Sempre a 0
            [ParamArray](4) = 0 'oPag_ViGros
            [ParamArray](5) = 1 '=se 1 non occorre inviare tagli
            Status = DirectOcxCommand(PrinterNumber, "opPaymentLight", [ParamArray])

            If Status = 0 Then
                lblWarning2.Text = ""
            End If
        End If

        ManagingCommand = False
        EnableManagementButtons()
        Exit Sub

ERROR_closeFiscReceipt_Click:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_closeFiscReceipt_Click) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Returns the MD5 of InputText as 32 lowercase hex digits. The text is converted with
    ''' ASCIIEncoding, so any character outside ASCII is hashed as '?'.
    ''' </summary>
    Private Function GenerateMD5(ByVal InputText As String) As String
        On Error GoTo ERROR_GenerateMD5

        Dim AssciInfo() As Byte
        Dim HashValue() As Byte
        Dim MyMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim MyASCII As New System.Text.ASCIIEncoding()

        Dim Val1, Val2 As Byte

        Dim Result As String
        Dim i As Integer

        AssciInfo = MyASCII.GetBytes(InputText)

        HashValue = MyMD5.ComputeHash(AssciInfo)

        Result = ""

        ' An MD5 hash is always 16 bytes, and each byte becomes two hex digits. For example, byte
        ' &HA7 gives high nibble &HA0 / 16 = 10, which is written as 'a', and low nibble 7, which
        ' is written as '7', so "a7".
        For i = 0 To 15
            ' The masked value is a multiple of 16, so the division is exact and CByte receives a
            ' whole number from 0 to 15.
            Val1 = CByte((HashValue(i) And &HF0) / 16)
            Val2 = CByte(HashValue(i) And &HF)

            If Val1 < 10 Then
                Result = Result + Chr(Asc("0"c) + Val1)
            Else
                Result = Result + Chr(Asc("a"c) + Val1 - 10)
            End If
            If Val2 < 10 Then
                Result = Result + Chr(Asc("0"c) + Val2)
            Else
                Result = Result + Chr(Asc("a"c) + Val2 - 10)
            End If
        Next i

        ' Return skips the error block below, which runs only through On Error.
        Return Result

ERROR_GenerateMD5:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_GenerateMD5) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

    ''' <summary>
    ''' Checks an input file against its companion check file. It returns 117 when the input file
    ''' does not exist, 0 when checking is disabled or the hashes match, and 114 on a mismatch.
    ''' </summary>
    Private Function VerifyCheckFile(ByVal InputFileInfo As INPUT_FILE_COMMAND) As Short
        Dim AssciInfo() As Byte, HashValue() As Byte

        Dim CheckString As String = Space(10)

        On Error GoTo ERROR_VerifyCheckFile

        Dim InputFile As StreamReader
        Dim CheckFile As StreamReader

        Dim FileContents As String
        Dim CheckContents As String

        Dim Val1, Val2 As Byte

        ' File existence is tested before CheckEnabled, so a missing input file is reported even
        ' when checking is off.
        If Dir(InputFileInfo.FilePathAndName) = "" Then
            VerifyCheckFile = 117
            Exit Function
        End If

        If CheckEnabled = False Then
            VerifyCheckFile = 0
            Exit Function
        End If

        InputFile = File.OpenText(InputFileInfo.FilePathAndName)
        FileContents = InputFile.ReadToEnd()
        InputFile.Close()

        ' The check file is read in full and compared as a whole. It must therefore hold exactly
        ' the 32 hex digits with nothing else, though letter case does not matter because it is
        ' lowercased.
        CheckFile = File.OpenText(InputFileInfo.CheckPathAndName)
        CheckContents = CheckFile.ReadToEnd()
        CheckFile.Close()

        Dim MyMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim MyASCII As New System.Text.ASCIIEncoding()

        ' Same ASCII conversion and hex formatting as GenerateMD5, so both produce identical
        ' strings for the same text.
        AssciInfo = MyASCII.GetBytes(FileContents)

        HashValue = MyMD5.ComputeHash(AssciInfo)

        Dim Result As String
        Dim i As Long

        Result = ""

        For i = 0 To 15
            Val1 = CByte((HashValue(i) And &HF0) / 16)
            Val2 = CByte(HashValue(i) And &HF)

            If Val1 < 10 Then
                Result = Result + Chr(Asc("0"c) + Val1)
            Else
                Result = Result + Chr(Asc("a"c) + Val1 - 10)
            End If
            If Val2 < 10 Then
                Result = Result + Chr(Asc("0"c) + Val2)
            Else
                Result = Result + Chr(Asc("a"c) + Val2 - 10)
            End If
        Next i

        If Result = CheckContents.ToLower Then
            VerifyCheckFile = 0
        Else
            VerifyCheckFile = 114
        End If

        Exit Function

ERROR_VerifyCheckFile:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_VerifyCheckFile) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

''' <summary>
''' One-shot timer. It stops itself first so the tick cannot repeat, then runs the form's activation
''' logic, passing empty strings as sender and event arguments.
''' </summary>
Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick

        On Error GoTo ERROR_Timer_Tick

        Timer.Enabled = False
        Timer.Stop()
        Call Form1_Activated("", "")

        Exit Sub

ERROR_Timer_Tick:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_Timer_Tick) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Busy-waits for Millisec milliseconds while pumping the message loop, so the UI stays
    ''' responsive. Other event handlers can therefore run during the wait.
    ''' </summary>
    Private Sub WaitMillisec(ByVal Millisec As Integer)
        On Error GoTo ERROR_WaitMillisec

        Dim InitTime As Double
        Dim AttesaInSecondi As Double

        ' DateAndTime.Timer counts seconds since midnight. For example, 1500 ms becomes a 1.5 s
        ' threshold.
        AttesaInSecondi = Millisec / 1000
        InitTime = DateAndTime.Timer

        ' When Timer resets to zero at midnight, the absolute difference becomes large and ends
        ' the wait early instead of looping on.
        Do While System.Math.Abs(DateAndTime.Timer - InitTime) < AttesaInSecondi
            System.Windows.Forms.Application.DoEvents()
        Loop

        Exit Sub

ERROR_WaitMillisec:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_WaitMillisec) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Brings the form back from the hidden or minimised state and gives it focus. The tray icon is
    ''' shown only in free-running mode.
    ''' </summary>
    Private Sub RestoreWindow()
        On Error GoTo ERROR_RestoreWindow

        Me.Visible = True
        Me.Show()
        Me.NotifyIcon.Visible = FreeRunningMode
        WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Focus()
        Exit Sub

ERROR_RestoreWindow:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_RestoreWindow) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Minimising hides the form from the taskbar. The tray icon appears only when FreeRunningMode
    ''' is True; otherwise the form is hidden with no icon shown, and only RestoreWindow brings it
    ''' back.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error GoTo ERROR_Form1_Resize

        If (WindowState = System.Windows.Forms.FormWindowState.Minimized) Then
            Me.NotifyIcon.Visible = FreeRunningMode
            Me.Hide()
        End If
        Exit Sub

ERROR_Form1_Resize:
        Err.GetException()
        MsgBox("Error " + Str$(ERROR_Form1_Resize) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
        Err.Clear()
        Resume Resume1
Resume1:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

#End Region

End Class
End Namespace
