' Manages the link to up to four printers through the one shared PrinterCmd control. It opens and
' closes that link, turns the control's return codes into a continue/retry decision, waits for the
' control to go idle, and sets which buttons are shown. [Global].DefaultPrinter is 1-based while
' [Global].Printer is 0-based, so the handlers pass DefaultPrinter - 1 as the index. The click
' handlers follow one order: disable the management buttons, raise [Global].ManagingCommand, check
' that the selected printer is installed, open communication, run the printer commands, then clear
' the flag and re-enable the buttons. Every routine here uses the same On Error pattern, which on
' any runtime error shows a critical message box and ends the application.
Option Strict Off
Option Explicit On

Imports MelreRa

Namespace LannoLia
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region "Subs / Functions"

	''' <summary>
	''' Maps a printer operation return code to a Short that the caller acts on: 0 continue, 1
	''' error, 2 alert, 3 repeat the command, as the ReturnProc comment lists. For communication
	''' errors it also uses the detail code PrinterCmd.LastEERR. NumPrinter is 1-based: messages
	''' show it as is, and it is lowered by one before it goes to OpenCommunication.
	''' </summary>
	Private Function ErrorsRecovery(ByVal ErrCode As MelreRa.enumEPS_OP_RETVALUE, ByVal NumPrinter As Integer) As Short
		''***************************************************************************
		''*                                                                         *
		''*  Descrizione:        gestisce gli errori restituiti dalla stampante     *
		''*                                                                         *
		''*  Note:               nessuna.                                           *
		''*                                                                         *
		''*  Funzioni chiamate:  -OpenCommunication                                 *
		''*                      -CreatePrnOffLineMessageFile                       *
		''*                      -WaitMillisec                                      *
		''*                                                                         *
		''***************************************************************************
		On Error GoTo ERROR_ErrorsRecovery
		Dim MsgToShow As String ''messaggio da visualizzare all'operatore
		Dim ReturnProc As Short 'Stato in uscita 0=OK proseguo 1=Errore esco 2 =Alert 3=Comand Not Ok ripeti
		Dim res As MsgBoxResult

		' For NOCOLLEGATE and NOAPERTE the result is the enum's own numeric value. Only a result
		' of 1 reaches the operator dialog below, so the NOCOLLEGATE message is shown only if that
		' enum value is 1.
		Select Case ErrCode

			Case enumEPS_OP_RETVALUE.EPS_OP_SUCCESS ''errore 0 - Successo
				ReturnProc = CShort(enumEPS_OP_RETVALUE.EPS_OP_SUCCESS)

			Case enumEPS_OP_RETVALUE.EPS_OP_NOCOLLEGATE 'errore 1- Stampante non riconosciuta procedo
				MsgToShow = Messages.ERR_PRN_INFO([Global].Language) & Str(NumPrinter) & Messages.ERR_NOCOLL_MSG([Global].Language)
				ReturnProc = CShort(enumEPS_OP_RETVALUE.EPS_OP_NOCOLLEGATE)

			Case enumEPS_OP_RETVALUE.EPS_OP_NOAPERTE 'errore 2- Stampante non aperta prima del test procedo
				' Opens the link immediately so that the caller's next attempt finds the printer
				' open; the 0-based index is NumPrinter - 1, e.g. printer 2 opens slot 1.
				OpenCommunication(NumPrinter - 1)
				ReturnProc = CShort(enumEPS_OP_RETVALUE.EPS_OP_NOAPERTE)

			' Parameter, disabled-command, match and unsupported-feature errors are all reported
			' as an alert (2) rather than as an error, so the caller can go on.
			Case enumEPS_OP_RETVALUE.EPS_OP_PARAMETRI_NOOK 'Errore 3 - parametro errato
				ReturnProc = 2

			Case enumEPS_OP_RETVALUE.EPS_OP_NO_POS_AVANZATO 'Errore 4 - comando disabilitato sulla stampante
				ReturnProc = 2


			Case enumEPS_OP_RETVALUE.EPS_OP_MATCH_NOOK 'Errore 07- match nok procedo
				ReturnProc = 2

			Case enumEPS_OP_RETVALUE.EPS_OP_NO_SERVIZIO 'Errore 8 - funzionalità non supportata dalla stampante
				ReturnProc = 2

			Case enumEPS_OP_RETVALUE.EPS_OP_COMUNICAZIONE_NOOK 'Errore -1 - Errore comunicazione
				' The generic communication error is refined by the control's last extended code.
				' Codes 1 and 2 count as success, and 3 (offline) and 29 (slip paper) need the
				' operator. Every other value, including ones not listed, asks for the command to
				' be repeated.
				Select Case PrinterCmd.LastEERR
					Case 1
						ReturnProc = 0
					Case 2
						ReturnProc = 0

					Case 3
						' The offline marker file is written before the message text is built, so
						' it exists whether or not a dialog is shown afterwards.
						CreatePrnOffLineMessageFile(NumPrinter)
						MsgToShow = Messages.ERR_PRN_INFO([Global].Language) & Str(NumPrinter) & Messages.ERR_OFFLINE_MSG([Global].Language)
						ReturnProc = 1

					Case 7
						ReturnProc = 3
					Case 8
						ReturnProc = 3
					Case 9
						ReturnProc = 3
					Case 10
						ReturnProc = 3
					Case 11
						ReturnProc = 3
					Case 12
						ReturnProc = 3
					Case 13
						ReturnProc = 3
					Case 14
						ReturnProc = 3
					Case 15
						ReturnProc = 3
					Case 16
						ReturnProc = 3
					Case 17
						ReturnProc = 3
					Case 18
						ReturnProc = 3
					Case 19
						ReturnProc = 3
					Case 20
						ReturnProc = 3
					Case 21
						ReturnProc = 3
					Case 22
						ReturnProc = 3
					Case 23
						ReturnProc = 3
					Case 24
						ReturnProc = 3
					Case 25
						ReturnProc = 3
					Case 26
						ReturnProc = 3
					Case 27
						ReturnProc = 3
					Case 28
						ReturnProc = 3
					Case 29
						MsgToShow = Messages.ERR_PRN_INFO([Global].Language) & Str(NumPrinter) & Messages.SLIP_PAPER_ERR_MSG([Global].Language)
						ReturnProc = 1

					Case 30
						ReturnProc = 3
					Case 31
						ReturnProc = 3
					Case Else
						ReturnProc = 3

				End Select

			' Any return code not listed above is treated as a control failure, with a generic
			' message and result 1.
			Case Else
				MsgToShow = Messages.OCX_ERROR_MSG([Global].Language)
				ReturnProc = 1
		End Select

		' Only result 1 involves the operator. With message boxes enabled, Retry keeps 1, and
		' Cancel or any other answer turns it into 3. With them disabled the routine waits and
		' lowers the result to 2, so an unattended run does not stop on this dialog.
		If ReturnProc = 1 Then ''verifica modalita di funzionamento automatico/manuale per simulare operatore            

			If MsgBoxEnabled Then
				res = MsgBox(MsgToShow, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)

				Select Case res

					Case MsgBoxResult.Retry
						ReturnProc = 1
					Case Else
						ReturnProc = 3
				End Select
			Else

				WaitMillisec(ERROR_Form1_Load)
				ReturnProc = 2
			End If
		End If

		ErrorsRecovery = ReturnProc
		Exit Function

' Shared fatal handler: it reports the error number and description in a critical box and clears
' the error. Resume then jumps to the exit label, which also ends the error-handling state, before
' it flags a confirmed exit and closes the application.
ERROR_ErrorsRecovery:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_ErrorsRecovery) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_ErrorsRecovery_NoResume
ERROR_ErrorsRecovery_NoResume:
		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()
		' The function returns whatever ReturnProc held when the error occurred, which is 0 if no
		' branch had assigned it yet.
		ErrorsRecovery = ReturnProc
	End Function
	''' <summary>
	''' Pumps window messages while PrinterCmd.OCXBusy is set, giving the control up to 3 seconds.
	''' It returns True if the control went idle in time or was idle on entry, and False on timeout.
	''' </summary>
	Public Function WaitForOcx() As Boolean

		''***************************************************************************
		''*                                                                         *
		''*  Descrizione: Aspetta un determinato tempo oppure aspetta che il        *
		''*  controllo OCX termini il processo.                                     *
		''*                                                                         *
		''*  Note:               nessuna.                                           *
		''*                                                                         *
		''*  Funzioni chiamate:  nessuna                                            *
		''*                                                                         *
		''***************************************************************************
		On Error GoTo ERROR_WaitForOcx
		Dim Timer0 As String
		Dim b_WaitOype As Boolean

		' The start time is seconds since midnight from DateAndTime.Timer, kept as text and
		' converted back for each check. For example, a start of 100.5 and a current reading of
		' 103.6 give 3.1, which ends the wait with False.
		Timer0 = CStr(DateAndTime.Timer)
		b_WaitOype = True

		'** aspetta che OCX risponda comunque: esce dal ciclo di attesa in 3 sec
		While PrinterCmd.OCXBusy
			' DoEvents lets the form and the control handle pending messages during the wait, so
			' the window stays responsive on the UI thread.
			Application.DoEvents()

			If DateAndTime.Timer - CDbl(Timer0) >= 3 Then
				b_WaitOype = False
				Exit While
			End If
		End While

		WaitForOcx = b_WaitOype
		Exit Function

' Same fatal handler as ErrorsRecovery: report the error, set the confirmed-exit flag, close the
' application.
ERROR_WaitForOcx:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_WaitForOcx) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_WaitForOcx_NoResume
ERROR_WaitForOcx_NoResume:
		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()
		WaitForOcx = b_WaitOype

	End Function

	''' <summary>
	''' Points the shared PrinterCmd control at printer slot PrnIndex (0-based) over a serial port
	''' or a TCP socket, then applies the euro setting. It reopens the link only when the current
	''' COM number, TCP port or address differs from the configuration. DiagPrinter_Click and
	''' SetTime_Click continue only when this returns 0.
	''' </summary>
	Private Function OpenCommunication(ByVal PrnIndex As Integer) As Integer

		''***************************************************************************
		''*                                                                         *
		''*  Descrizione: apre la comunicazione con la stampante                    *
		''*                                                                         *
		''*  Note:               nessuna.                                           *
		''*                                                                         *
		''*  Funzioni chiamate: -                                                   *
		''***************************************************************************
		Dim ReturnProcedure As Short
		Dim Port As String

		On Error GoTo ERROR_OpenCommunication
		ReturnProcedure = 0

		' Serial case: the configured Port is read as three letters followed by a number, and the
		' number is taken by dropping the first three characters, e.g. "COM12" gives 12. A Port
		' shorter than three characters or without a numeric tail raises an error, which ends in
		' the fatal handler.
		If [Global].Printer(PrnIndex).Communication = [Global].CommMode.SERIAL Then
			'**********verifica se seriale o socket***************************
			If PrinterCmd.PortIsOpen Then
				Port = [Global].Printer(PrnIndex).Port ' aggiunta modifica per maggiore automatismo impostazione porta
				' An open port that already uses this COM number is left untouched. Otherwise the
				' port is closed before COMPort is changed and is then reopened with this
				' printer's number and settings.
				If CDbl(Port.Substring(3, Port.Length - 3)) <> PrinterCmd.COMPort Then
					PrinterCmd.PortClose()
					PrinterCmd.COMM_Modality = enumEPS_COMM_MODALITY.COMM_SERIAL
					PrinterCmd.COMPort = CShort(Port.Substring(3, Port.Length - 3))
					' Settings is the configured BaudRate text followed directly by n,8,1, meaning
					' no parity, 8 data bits and 1 stop bit.
					PrinterCmd.Settings = [Global].Printer(PrnIndex).BaudRate & "n,8,1"
					PrinterCmd.PortOpen()
				End If

			Else

				PrinterCmd.COMM_Modality = enumEPS_COMM_MODALITY.COMM_SERIAL
				Port = [Global].Printer(PrnIndex).Port ' aggiunta modifica per maggiore automatismo impostazione porta
				PrinterCmd.COMPort = CShort(Port.Substring(3, Port.Length - 3))
				PrinterCmd.Settings = [Global].Printer(PrnIndex).BaudRate & "n,8,1"
				PrinterCmd.PortOpen()

			End If
		Else
			'**********verifica se seriale o socket***************************
			' si possono verificare tre possibilità. Socket aperto con IPnew=IPold e PRnew=PRold) e quindi
			' nessun ulteriore aggiornamento
			' socket aperto ma Ipnew<>IPOld e/o PrnNew<>PrnOld
			' socket chiuso e nuova condizione da aprire
			' con il sottostante if si gestisce il secondo punto 
			' prevedendo la riapertura con i nuovi parametri.
			Dim socket As Integer

			' Socket case: here Port holds a TCP port number. It is compared as a Double and
			' assigned as a Short, so it must be numeric and no larger than 32767, or the
			' conversion error reaches the fatal handler. An open socket is reused only when both
			' the port and the address match.
			If PrinterCmd.SocketIsOpen(socket) Then 'primo punto nuove condizioni = vecchie condizioni e nessuna operazione
				If PrinterCmd.RemotePrinterTCPPortNumber <> CDbl([Global].Printer(PrnIndex).Port) Or PrinterCmd.RemotePrinterIPAddress <> [Global].Printer(PrnIndex).Address Then
					PrinterCmd.COMM_Modality = enumEPS_COMM_MODALITY.COMM_SOCKET
					PrinterCmd.RemotePrinterTCPPortNumber = CShort([Global].Printer(PrnIndex).Port)
					PrinterCmd.RemotePrinterIPAddress = [Global].Printer(PrnIndex).Address
					PrinterCmd.SocketOpen()
				End If
			Else 'terzo punto socket chiuso aprire con nuovi parametri
				PrinterCmd.COMM_Modality = enumEPS_COMM_MODALITY.COMM_SOCKET
				PrinterCmd.RemotePrinterTCPPortNumber = CShort([Global].Printer(PrnIndex).Port)
				PrinterCmd.RemotePrinterIPAddress = [Global].Printer(PrnIndex).Address
				PrinterCmd.SocketOpen()
			End If
		End If

		'inzializza la stampante all'utlizzo nell'EURO

		PrinterCmd.EuroSettings = enumEPS_EUROSETTINGS.EPS_EUROSET_RICERCA

		' ReturnProcedure keeps its initial 0, so a call that completes returns 0. Failures leave
		' through the error handler instead, which ends the application.
		OpenCommunication = ReturnProcedure
		Exit Function

ERROR_OpenCommunication:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_OpenCommunication) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_OpenCommunication_NoResume
ERROR_OpenCommunication_NoResume:
		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()

	End Function
	''' <summary>
	''' Walks printer slots 0 to 3. For each installed slot it closes PrinterCmd's serial port or
	''' socket, depending on that slot's transport. All slots share one control, so once a matching
	''' slot has closed it, the IsOpen checks for later slots find it already closed.
	''' </summary>
	Private Sub CloseCommunication()
		''***************************************************************************
		''*                                                                         *
		''*  Descrizione: chiude la comunicazione con la stampante                  *
		''*                                                                         *
		''*  Note:               nessuna.                                           *
		''*                                                                         *
		''*                                                                         *
		''*                                                                         *
		''*  Funzioni chiamate:                                                     *
		''***************************************************************************
		On Error GoTo ERROR_CloseCommunication

		Dim PrnIndex, socket As Integer
		''chiude l'eventuale comunicazione con le stampanti
		''che vengono utilizzate

		For PrnIndex = 0 To 3
			If [Global].Printer(PrnIndex).Installed Then
				If [Global].Printer(PrnIndex).Communication = [Global].CommMode.SERIAL Then
					If PrinterCmd.PortIsOpen Then
						PrinterCmd.PortClose()
					End If
				Else
					If PrinterCmd.SocketIsOpen(socket) Then
						PrinterCmd.SocketClose()
					End If
				End If
			End If
		Next
		Exit Sub

ERROR_CloseCommunication:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_CloseCommunication) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_CloseCommunication_NoResume
ERROR_CloseCommunication_NoResume:
		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()

	End Sub

	''' <summary>
	''' Sets control visibility for three states. With management disabled, only hideWindow is
	''' shown. With management enabled during a DGFE read, only the DGFE panel and its buttons are
	''' shown. Otherwise the normal command buttons appear, six of them gated by their configuration
	''' flags.
	''' </summary>
	Private Sub ButtonManagement()

		''***************************************************************************
		''*                                                                         *
		''*  Descrizione: gestisce l'abilitazione e la visualizzazione dei pulsanti *
		''*               per le varie modalità in cui si può trovare FPMATE        *
		''*                                                                         *
		''*  Note: nessuna                                                          *
		''*                                                                         *
		''*  Funzioni chiamate: -                                                   *
		''***************************************************************************
		On Error GoTo ERROR_ButtonManagement

		If CommandManagementEnabled Then
			' During a DGFE read the normal commands, the exit button and the management toggle
			' are hidden. That leaves the panel's own exit, stop, save and suspend buttons to end
			' the read.
			If ReadingDgfe Then ' DGFE in lettura

				voidFiscReceipt.Visible = False
				closeFiscReceipt.Visible = False
				closeNoFiscReceipt.Visible = False
				SetTime.Visible = False
				FiscClosure.Visible = False
				DiagPrinter.Visible = False
				openDrawer.Visible = False
				lastDgfeData.Visible = False

				ReadingDaily.Visible = False

				DgfeReading.Visible = False
				DgfePrinting.Visible = False
				lblWarning2.Visible = False
				ExitButton.Visible = False '' spegne per sicurezza perchè non si può spegnere
				EnableManagement.Visible = False

				DgfeBox.Visible = True
				lblDgfeReadStatus.Visible = True
				lblDgfeReadReq.Visible = True
				ExitDgfeButton.Visible = True
				StopDgfeButton.Visible = True
				SaveDgfeButton.Visible = True
				SuspendDgfeButton.Visible = True
			Else

				voidFiscReceipt.Visible = voidReceiptButtonEnabled
				closeFiscReceipt.Visible = closeFiscalButtonEnabled
				closeNoFiscReceipt.Visible = closeNoFiscalButtonEnabled
				SetTime.Visible = timeSettingButtonEnabled
				FiscClosure.Visible = dailyClosureButtonEnabled
				ExitButton.Visible = programExitCommandEnabled
				EnableManagement.Visible = True
				DiagPrinter.Visible = True
				openDrawer.Visible = True
				lastDgfeData.Visible = True

				ReadingDaily.Visible = True

				DgfeReading.Visible = True
				DgfePrinting.Visible = True
				DgfeBox.Visible = False
				lblWarning2.Visible = True

				lblDgfeReadStatus.Visible = False
				lblDgfeReadReq.Visible = False
				ExitDgfeButton.Visible = False
				StopDgfeButton.Visible = False
				SaveDgfeButton.Visible = False
				SuspendDgfeButton.Visible = False
			End If

			hideWindow.Visible = False
		Else

			' This branch never touches ExitButton or EnableManagement, so with management
			' disabled they keep whatever visibility they last had.
			DiagPrinter.Visible = False
			openDrawer.Visible = False
			closeFiscReceipt.Visible = False
			closeNoFiscReceipt.Visible = False
			lastDgfeData.Visible = False
			voidFiscReceipt.Visible = False
			ReadingDaily.Visible = False
			FiscClosure.Visible = False
			SetTime.Visible = False
			DgfeReading.Visible = False
			DgfePrinting.Visible = False
			DgfeBox.Visible = False
			lblWarning2.Visible = False
			lblDgfeReadStatus.Visible = False
			lblDgfeReadReq.Visible = False
			ExitDgfeButton.Visible = False
			StopDgfeButton.Visible = False
			SaveDgfeButton.Visible = False
			SuspendDgfeButton.Visible = False

			hideWindow.Visible = True
		End If
		Exit Sub

ERROR_ButtonManagement:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_ButtonManagement) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_ButtonManagement_NoResume
ERROR_ButtonManagement_NoResume:
		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()
	End Sub

	''' <summary>
	''' Enables the decrement or increment button only when an installed printer exists below or
	''' above the selected one. For example, DefaultPrinter 2 with only Printer(0) installed enables
	''' DecPrinter alone. When neither button is enabled, including for a DefaultPrinter outside 1
	''' to 4, the whole selector is hidden.
	''' </summary>
	Private Sub EnableSelPrinterButton()
		''***************************************************************************
		''*                                                                         *
		''*  Descrizione:        abilita i pulsanti per selezionare la stampante    *
		''*                                                                         *
		''*  Note: nessuna.                                                         *
		''*                                                                         *
		''*  Funzioni chiamate: -                                                   *
		''***************************************************************************
		On Error GoTo ERROR_EnableSelPrinterButton

		DecPrinter.Enabled = False
		IncPrinter.Enabled = False

		If [Global].DefaultPrinter = 1 Then
			If [Global].Printer(1).Installed Or [Global].Printer(2).Installed Or [Global].Printer(3).Installed Then IncPrinter.Enabled = True
		ElseIf [Global].DefaultPrinter = 2 Then
			If [Global].Printer(0).Installed Then DecPrinter.Enabled = True
			If [Global].Printer(2).Installed Or [Global].Printer(3).Installed Then IncPrinter.Enabled = True
		ElseIf [Global].DefaultPrinter = 3 Then
			If [Global].Printer(0).Installed Or [Global].Printer(1).Installed Then DecPrinter.Enabled = True
			If [Global].Printer(3).Installed Then IncPrinter.Enabled = True
		ElseIf [Global].DefaultPrinter = 4 Then
			If [Global].Printer(0).Installed Or [Global].Printer(1).Installed Or [Global].Printer(2).Installed Then DecPrinter.Enabled = True
		End If

		' The label shows the 1-based printer number and is updated even when the selector ends up
		' hidden.
		lblSelPrinter.Text = CStr([Global].DefaultPrinter)

		If DecPrinter.Enabled = True Or IncPrinter.Enabled = True Then
			DecPrinter.Visible = True
			IncPrinter.Visible = True
			lblSelPrinter.Visible = True
			lblPrinter.Visible = True
		Else
			DecPrinter.Visible = False
			IncPrinter.Visible = False
			lblSelPrinter.Visible = False
			lblPrinter.Visible = False
		End If
		Exit Sub

ERROR_EnableSelPrinterButton:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_EnableSelPrinterButton) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_EnableSelPrinterButton_NoResume
ERROR_EnableSelPrinterButton_NoResume:
		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()
	End Sub

#End Region

#Region "Buttons routines"
	''' <summary>
	''' Asks for confirmation. Only Yes raises the same confirmed-exit flag the fatal handlers use
	''' and closes the application; any other answer leaves the form running.
	''' </summary>
	Private Sub ExitButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitButton.Click

		''***************************************************************************
		''*                                                                         *
		''*  Descrizione: chiede conferma e chiude il programma                     *
		''*                                                                         *
		''*  Note:               nessuna.                                           *
		''*                                                                         *
		''*                                                                         *
		''*                                                                         *
		''*  Funzioni chiamate:                                                     *
		''***************************************************************************
		Dim Risposta As MsgBoxResult

		On Error GoTo ERROR_ExitButton_Click

		Risposta = MsgBox(Messages.EXIT_PROGRAM_MSG([Global].Language), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)

		If Risposta = MsgBoxResult.Yes Then
			[Global].ConfirmedApplicationExit = True
			System.Windows.Forms.Application.Exit()
		End If
		Exit Sub

ERROR_ExitButton_Click:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_ExitButton_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_ExitButton_Click_NoResume
ERROR_ExitButton_Click_NoResume:
		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()

	End Sub

	' *************************************************************************
	' *    Gestione pulsanti di diagnostica e allineamento data e ora         *
	'**************************************************************************
	Private Sub DiagPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DiagPrinter.Click
		'**************************************************************************
		'**************************************************************************
		'**                                                                      **
		'**  Descrizione: controlla lo stato della stampante                     **
		'**                                                                      **
		'**  Note:               nessuna.                                        **
		'**                                                                      **
		'**  Funzioni chiamate:  -OpenCommunication                              **
		'**                      -GetPrinterStatus                               **
		'**                      -DirectOcxCommand                               **
		'**                      -GetSerialNumber                                **
		'**                                                                      **
		'**************************************************************************
		'**************************************************************************

		Dim ret, Idx As Integer
		' Runs diagnostics on the selected printer. It resets every [Global] diagnostic field to
		' the not-collected text, then fills what it can from the printer status, date, DGFE state
		' and configuration id. Finally it shows DiagForm and waits until the form is closed.
		Dim popupForm As DiagForm
		' Twenty-one argument slots passed to DirectOcxCommand. Only slot 0 is set here: to 1
		' before the DGFE state read and to 11 before the configuration read.
		Dim Command() As Object = New Object() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
		popupForm = New DiagForm

		On Error GoTo ERROR_DiagPrinter_Click

		' The management buttons stay disabled and ManagingCommand stays True for the whole
		' diagnostic, including the wait on the popup. Both are restored at the end only on the
		' normal path, because the error path ends the application.
		DisableManagementButtons()

		'attivazione diagnostica di un sigolo registratore telematico
		Idx = [Global].DefaultPrinter - 1

		'** se la stampante non è stata abilitata esce subito
		[Global].ManagingCommand = True

		' ret starts at 0, and 100 marks that no printer is selected or the selected one is not
		' installed. The ElseIf stops Printer(-1) from being read when DefaultPrinter is 0.
		If [Global].DefaultPrinter = 0 Then
			ret = 100
		ElseIf [Global].Printer(Idx).Installed = False Then
			ret = 100
		End If

		If ret = 0 Then
			ret = OpenCommunication(Idx) 'apre la comunicazione con la stampante
		End If

		' Defaults are written first, so any field that the reads below cannot fill still holds
		' the not-collected text.
		If ret = 0 Then
			[Global].CashId = Messages.NOT_COLLECTED([Global].Language) 'CashId di default
			[Global].PrinterModel = Messages.NOT_COLLECTED([Global].Language) 'modello di default
			[Global].PrinterSN = Messages.NOT_COLLECTED([Global].Language) 'n. di serie di default
			[Global].FB_SwVer = Messages.NOT_COLLECTED([Global].Language) 'versione del firmware di default
			[Global].FM_SwVer = Messages.NOT_COLLECTED([Global].Language) 'versione del firmware di default
			[Global].PrinterDiag = Messages.NOT_COLLECTED([Global].Language) 'stato di default
			[Global].DgfeDiag = Messages.NOT_COLLECTED([Global].Language) 'stato di default
			[Global].DgfePerc = Messages.NOT_COLLECTED([Global].Language) 'stato di default
			[Global].DgfeNum = Messages.NOT_COLLECTED([Global].Language) 'stato di default
			[Global].DrawerDiag = Messages.NOT_COLLECTED([Global].Language) 'stato di default
			[Global].ReceiptDiag = Messages.NOT_COLLECTED([Global].Language) 'stato di default

			ret = GetPrinterStatus(Idx)
			If ret = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then

				[Global].FB_SwVer = PrinterCmd.LastCPUsw
				[Global].FM_SwVer = PrinterCmd.LastMFsw

				' LastState is read one character at a time: position 0 is the printer flag, 1 the
				' DGFE flag, 2 the drawer flag and 3 the document flag. Any character that is not
				' listed maps to the not-recognised text.
				Select Case [Global].LastState(0) 'iFlag
					Case "0"c ''ok
						[Global].PrinterDiag = Messages.STATUS_OK([Global].Language)
					Case "2"c
						[Global].PrinterDiag = Messages.PAPER_NEAR_TO_END([Global].Language)
					Case "3"c
						[Global].PrinterDiag = Messages.PRINTER_OFF_LINE([Global].Language)
					Case Else
						[Global].PrinterDiag = Messages.NOT_RECOGNIZED([Global].Language) 'variabile non corretta
				End Select

				Select Case [Global].LastState(1) 'iFlagDgfe
					Case "0"c 'ok
						[Global].DgfeDiag = Messages.STATUS_OK([Global].Language)
					Case "1"c
						[Global].DgfeDiag = Messages.DGFE_NEAR_TO_END([Global].Language)
					Case "2"c
						[Global].DgfeDiag = Messages.DGFE_NOT_FORMATTED([Global].Language)
					Case "3"c
						[Global].DgfeDiag = Messages.DGFE_PREVIOUS([Global].Language)
					Case "4"c
						[Global].DgfeDiag = Messages.DGFE_OTHER_PRINTER([Global].Language)
					Case "5"c
						[Global].DgfeDiag = Messages.DGFE_FULL([Global].Language)
					Case "6"c
						[Global].DgfeDiag = Messages.DGFE_MISSING([Global].Language)
					Case Else
						[Global].DgfeDiag = Messages.NOT_RECOGNIZED([Global].Language) 'variabile non corretta
				End Select

				Select Case [Global].LastState(2) ''iFlagOpen 
					Case "0"c ''aperto
						[Global].DrawerDiag = Messages.DRAWER_OPEN([Global].Language)
					Case "1"c ''close
						[Global].DrawerDiag = Messages.DRAWER_CLOSE([Global].Language)
					Case Else
						[Global].DrawerDiag = Messages.NOT_RECOGNIZED([Global].Language) 'variabile non corretta
				End Select

				Select Case [Global].LastState(3)
					Case "0"c 'iFlagDoc
						[Global].ReceiptDiag = Messages.FISC_RECEIPT_OPEN([Global].Language)
					Case "1"c
						[Global].ReceiptDiag = Messages.RECEIPT_CLOSE([Global].Language)
					Case "2"c
						[Global].ReceiptDiag = Messages.NOT_FISC_RECEIPT_OPEN([Global].Language)
					Case "3"c
						[Global].ReceiptDiag = Messages.PAYMENT_OPEN([Global].Language)
					Case "4"c
						[Global].ReceiptDiag = Messages.ESCPOS_ERR_RECEIPT_CLOSE([Global].Language)
					Case "5"c
						[Global].ReceiptDiag = Messages.NEGATIVE_AMOUNT([Global].Language)
					Case "6"c
						[Global].ReceiptDiag = Messages.ESCPOS_ERR_RECEIPT_OPEN([Global].Language)

					Case Else
						[Global].ReceiptDiag = Messages.NOT_RECOGNIZED([Global].Language) 'variabile non corretta
				End Select

			End If

			' LastPrnDate is always taken from LastDate first and is replaced by the not-collected
			' text when the read did not succeed.
			ret = DirectOcxCommand(Idx, "opReadDataOra", Command)
			[Global].LastPrnDate = CStr(ReadProperty("LastDate"))

			If ret <> CShort(enumEPS_OP_RETVALUE.EPS_OP_SUCCESS) Then
				[Global].LastPrnDate = Messages.NOT_COLLECTED([Global].Language)
			End If

			'************************************************************************************

			ret = GetSerialNumber(Idx, 1) 'lettura seriale per confronto

			Command(0) = 1
			ret = DirectOcxCommand(Idx, "opReadDGFEState", Command)
			' DGFE usage and number are copied from the control whatever the result of the state
			' read was.
			[Global].DgfePerc = CStr(ReadProperty("LastDGFEUtil"))
			[Global].DgfeNum = CStr(ReadProperty("LastDGFENum"))

			Command(0) = 11
			ret = DirectOcxCommand(Idx, "opReadConf", Command) ''cerca in numero di id
			' CashId is set only when LastNumConf equals Command(0), i.e. configuration entry 11.
			' The comparison is between Object values, which Option Strict Off allows.
			If ReadProperty("LastNumConf") = Command(0) Then [Global].CashId = CStr(ReadProperty("LastConf")) ' leggi la configurazione e lassegni

			popupForm.Show()

		End If
		' Pumps messages until DiagForm is closed. When the popup was never shown because ret was
		' not 0, Visible is False, so the body runs once and the handler goes straight on.
		Do

			Application.DoEvents()

		Loop While popupForm.Visible

		[Global].ManagingCommand = False

		EnableManagementButtons()
		Exit Sub

ERROR_DiagPrinter_Click:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_DiagPrinter_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_DiagPrinter_Click_NoResume
ERROR_DiagPrinter_Click_NoResume:

		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()

	End Sub

	''' <summary>
	''' Applies the same selection and installed checks as DiagPrinter_Click, then asks the operator
	''' to confirm. It writes date and time to the selected printer only on Yes; No leaves the
	''' printer untouched.
	''' </summary>
	Private Sub SetTime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SetTime.Click

		''***************************************************************************
		''*                                                                         *
		''*  Descrizione: setta la data e l'ora nella stampante SELEZIONATA:        *
		''*                                                                         *
		''*  Note:               nessuna.                                           *
		''*                                                                         *
		''*  Funzioni chiamate:  	-OpenCommunication                              *
		''*                      -SetDateTime                                       *
		''*                                                                         *
		''***************************************************************************

		Dim ret As Integer
		Dim Idx As Integer
		Dim Risposta As MsgBoxResult
		Dim tempMessage As String

		On Error GoTo ERROR_SetTime_Click

		DisableManagementButtons()

		' ALLINEAMENTO STAMPANTE SINGOLARMENTE
		Idx = [Global].DefaultPrinter - 1
		[Global].ManagingCommand = True

		' The ElseIf again keeps Printer(-1) from being read when no printer is selected
		' (DefaultPrinter 0, so Idx is -1).
		If [Global].DefaultPrinter = 0 Then
			ret = 100
		ElseIf [Global].Printer(Idx).Installed = False Then
			ret = 100
		End If

		If ret = 0 Then
			ret = OpenCommunication(Idx) 'apre la comunicazione con la stampante
		End If

		If ret = 0 Then
			tempMessage = Messages.SET_DATE_MSG([Global].Language)
			Risposta = MsgBox(tempMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground)
			If Risposta = MsgBoxResult.Yes Then
				SetDateTime(Idx)
			End If
		End If

		' Reached after a refused confirmation, a failed printer check or a completed write alike,
		' so on every normal return the flag is cleared and the buttons are restored.
		[Global].ManagingCommand = False

		EnableManagementButtons()
		Exit Sub

ERROR_SetTime_Click:
		Err.GetException()
		MsgBox("Error " & Str(ERROR_SetTime_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
		Err.Clear()
		Resume ERROR_SetTime_Click_NoResume
ERROR_SetTime_Click_NoResume:

		[Global].ConfirmedApplicationExit = True
		System.Windows.Forms.Application.Exit()

	End Sub

#End Region


End Class
End Namespace
