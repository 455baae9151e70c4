' Lets the main configuration form keep one set of connection settings per fiscal printer slot and
' check that a slot's printer answers. Settings move between the form controls and
' printersSettingsArray through savePrinterSettingsFromForm and fillPrinterSettingsToForm, and the
' slot selector saves the old slot before loading the new one. The communication test first saves
' the form, then opens AxEpsonFPControl over serial, socket or USB, reads the serial number with
' getSerialNumberFromPrinter, closes the link and reports in Italian or English according to
' currentLanguage. Error handlers end the application for any error except number 5.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class Form0_Main
    Inherits System.Windows.Forms.Form

    ' for as many print slots as its number of supported page modes.

#Region "Printer communication"

    ''' <summary>
    ''' Upper-cases the serial number and saves the current slot before the test, so
    ''' printersSettingsArray already holds what is on screen when commTest compares serial numbers
    ''' against the other slots.
    ''' </summary>
    Private Sub commTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterCommunicationTestButton.Click
        ' Communication test - ItalyRT
        PrinterSerialNumberTextBox.Text = PrinterSerialNumberTextBox.Text.ToUpper()
        savePrinterSettingsFromForm(CInt(NumericUpDownPrinterNum.Value))

        ' Passes the control values as plain arguments, so commTest reads the selected port, baud
        ' rate, address and serial number from its parameters rather than from the controls.
        commTest(CInt(NumericUpDownPrinterNum.Value), PrinterSerialCOMRadioButton.Checked, _
        CShort(PrinterSerialPortNumber.Value), Printer_2400.Checked, _
        Printer_4800.Checked, Printer_9600.Checked, Printer_19200.Checked, Printer_38400.Checked, _
        Printer_57600.Checked, Printer_115200.Checked, PrinterLANRadioButton.Checked, _
        PrinterIPAddressTextBox.Text, PrinterTCPPortTextBox.Text, PrinterUSBRadioButton.Checked, _
        PrinterSerialNumberTextBox.Text)

    End Sub

    ''' <summary>
    ''' Opens one connection, reads the serial number and closes the connection again, then shows
    ''' one result message. A non-empty serial number is the only proof of communication. If
    ''' commSetUpByMelreRaConfig is set, the control's own connection setup is used and every
    ''' parameter is ignored. Otherwise the first checked radio flag among serial, LAN and USB picks
    ''' the branch, and if none is checked nothing is opened and "Communication KO" is shown.
    ''' </summary>
    Private Sub commTest(ByVal printerNumber As Integer, ByVal serialCOMRadioButton As Boolean, ByVal serialPortNumber As Short, ByVal baud2400 As Boolean, _
    ByVal baud4800 As Boolean, ByVal baud9600 As Boolean, ByVal baud19200 As Boolean, ByVal baud38400 As Boolean, _
    ByVal baud57600 As Boolean, ByVal baud115200 As Boolean, ByVal LANRadioButton As Boolean, ByVal IPAddressTextBox As String, ByVal TCPPortTextBox As String, _
    ByVal USBRadioButton As Boolean, ByVal configuredSerialNumberTextBox As String)
        ' Communication test - ItalyRT
        Dim printerAlreadyConfigured As Boolean
        Dim alreadyConfiguredOnPrinter As String
        Dim communicatingWithPrinter As Boolean
        Dim IPaddressWellFormed As Boolean
        Dim baudRateString As String
        Dim IPVerificationMessage As String
        Dim usbPrinterNumber As Integer
        Dim lastFiveMatchQustion As String
        Dim detectedUSB_SerialNumberList As String
        Dim translatedFirstPartOfMessage, translatedSecondPartOfMessage, translatedMessage As String
        Dim openAttemptResult As Integer
        Dim errumsg As String

        ' These flags start cleared because every branch may leave early, and the closing report
        ' reads all three of them.
        printerAlreadyConfigured = False
        alreadyConfiguredOnPrinter = ""
        communicatingWithPrinter = False
        detectedUSB_SerialNumberList = ""
        ' Every runtime error below jumps to the handler at the end of this method.
        On Error GoTo ERR_commTest_Click

        ' The control is already set up for its connection, so only the port is opened. This
        ' branch never disables the form.
        If commSetUpByMelreRaConfig Then
            Cursor = Cursors.WaitCursor
            AxEpsonFPControl.PortOpen()

            If AxEpsonFPControl.PortIsOpen() Then
                ' Both timeouts are set only after a successful open, just before the
                ' serial-number query.
                AxEpsonFPControl.TimeoutOP = 5
                AxEpsonFPControl.TimeoutACK = 5

                ' An empty string from getSerialNumberFromPrinter means either read failed, and it
                ' counts as no communication.
                alreadyConfiguredOnPrinter = getSerialNumberFromPrinter()
                If Len(alreadyConfiguredOnPrinter) > 0 Then
                    communicatingWithPrinter = True
                End If
            End If
            ' Close any open PMODE structure for this PrinterNum so it will not have a lock on the file

            AxEpsonFPControl.PortClose()

            Cursor = Cursors.Default
        Else
            ' The form stays disabled while the port is in use and is enabled again on every way
            ' out of this branch, including the error exit.
            If serialCOMRadioButton Then ' Serial (COM)
                Me.Enabled = False
                AxEpsonFPControl.COMM_Modality = MelreRa.enumEPS_COMM_MODALITY.comm_serial

                AxEpsonFPControl.COMPORT = serialPortNumber
                ' When no baud flag is set, the string stays empty and Settings becomes ",n,8,1".
                baudRateString = ""

                If baud2400 Then
                    baudRateString = "2400"
                ElseIf baud4800 Then
                    baudRateString = "4800"
                ElseIf baud9600 Then
                    baudRateString = "9600"
                ElseIf baud19200 Then
                    baudRateString = "19200"
                ElseIf baud38400 Then
                    baudRateString = "38400"
                ElseIf baud57600 Then
                    baudRateString = "57600"
                ElseIf baud115200 Then
                    baudRateString = "115200"
                End If

                ' For example, with 9600 checked the settings become "9600,n,8,1": 9600 baud, no
                ' parity, 8 data bits, 1 stop bit.
                AxEpsonFPControl.Settings = baudRateString & ",n,8,1"
                Cursor = Cursors.WaitCursor
                AxEpsonFPControl.PortOpen()

                If AxEpsonFPControl.PortIsOpen() Then
                    AxEpsonFPControl.TimeoutOP = 5
                    AxEpsonFPControl.TimeoutACK = 5

                    alreadyConfiguredOnPrinter = getSerialNumberFromPrinter()

                    If Len(alreadyConfiguredOnPrinter) > 0 Then
                        communicatingWithPrinter = True
                    End If

                    AxEpsonFPControl.PortClose()
                End If

                Cursor = Cursors.Default
                Me.Enabled = True

            ElseIf LANRadioButton Then ' Ethernet address = LAN
                Me.Enabled = False
                AxEpsonFPControl.COMM_Modality = MelreRa.enumEPS_COMM_MODALITY.comm_socket

                ' This shows how to change the remote IP so it can handle printers having different IPs!
                IPVerificationMessage = IPAddressTextBox
                ' The check works on a copy of the entered address and rewrites it without leading
                ' zeros. The cleaned copy is then shown on the form and sent to the control.
                IPaddressWellFormed = verifyAndCorrectIPAddressFormat(IPVerificationMessage, "")

                If IPaddressWellFormed Then
                    PrinterIPAddressTextBox.Text = IPVerificationMessage
                    AxEpsonFPControl.RemotePrinterIPAddress = IPVerificationMessage
                Else
                    ' verifyAndCorrectIPAddressFormat has already shown the reason, so the method
                    ' only enables the form again before leaving.
                    Me.Enabled = True

                    Exit Sub
                End If

                ' An empty port falls back to 9100. The parameter is ByVal, so this default never
                ' reaches the text box or the saved settings.
                If TCPPortTextBox = "" Then
                    TCPPortTextBox = "9100"
                End If

                ' CShort raises a runtime error for a non-numeric or out-of-range port, and that
                ' error goes to the common handler.
                AxEpsonFPControl.RemotePrinterTCPPortNumber = CShort(TCPPortTextBox)
                Cursor = Cursors.WaitCursor

                ' The result of socketOpen is passed back into socketIsOpen to decide whether the
                ' socket is usable.
                openAttemptResult = AxEpsonFPControl.socketOpen()

                If AxEpsonFPControl.socketIsOpen(openAttemptResult) Then
                    AxEpsonFPControl.TimeoutOP = 5
                    AxEpsonFPControl.TimeoutACK = 5

                    alreadyConfiguredOnPrinter = getSerialNumberFromPrinter()
                    If Len(alreadyConfiguredOnPrinter) > 0 Then
                        communicatingWithPrinter = True
                    End If
                    ' Close any open PMODE structure for this PrinterNum so it will not have a lock on the file

                    AxEpsonFPControl.SocketClose()
                End If

                Cursor = Cursors.Default
                Me.Enabled = True

            ElseIf USBRadioButton Then ' USB
                ' Getting the USB serial number requires very long timeouts. Therefore, it is not a suitable check
                ' of existing printer configurations. We therefore need to check if any other configured printer on this
                ' PC is already configured with the serial number of the USB printer to be communicated

                ' First check if the supplied string has the right number of characters
                If Not (Trim(configuredSerialNumberTextBox).Length = MAX_PRINTERS_SUPPORTED) And Not (Trim(configuredSerialNumberTextBox).Length = 11) Then
                    ' Reached when the trimmed serial has neither accepted length. Nothing has
                    ' been opened and the form was never disabled, so leaving here needs no
                    ' cleanup.
                    If currentLanguage = languages.ITALIAN Then
                        MsgBox("Matricola invalida.", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.SystemModal)
                    Else
                        MsgBox("Invalid serial number.", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.SystemModal)
                    End If

                    Exit Sub
                End If

                If currentLanguage = languages.ITALIAN Then
                    translatedFirstPartOfMessage = "Matricola fiscale già configurata come stampante "
                    translatedSecondPartOfMessage = "." & vbCrLf & vbCrLf & "Non può essere utilizzato!"
                Else
                    translatedFirstPartOfMessage = "Serial number already configured as printer "
                    translatedSecondPartOfMessage = "." & vbCrLf & vbCrLf & "Cannot be used!"
                End If

                ' A serial number already saved in another slot blocks the test. The slot under
                ' test is skipped because its own entry was just saved from the form. The
                ' comparison uses the untrimmed parameter against the stored value.
                For serialForCheck As Integer = 1 To MAX_PRINTERS_SUPPORTED
                    ' Only check if it is not our printer slot being tested since this will always have the serial number stored if the USB serial number retrieval was succesful
                    ' and could give wrong results during a configuration change (FW or Matf), then abort the scan as soon as a USB port number is found
                    If Not serialForCheck = printerNumber Then
                        If configuredSerialNumberTextBox = printersSettingsArray(serialForCheck).serialNumber Then
                            MsgBox(translatedFirstPartOfMessage & serialForCheck & translatedSecondPartOfMessage, _
                        MsgBoxStyle.Critical)
                            printerAlreadyConfigured = True
                            Exit For
                        End If
                    End If
                Next

                ' The test polls USB addresses 1 to MAX_PRINTERS_SUPPORTED in turn and stops at
                ' the first accepted printer. Serial numbers that do not match are collected for
                ' the failure message.
                If Not printerAlreadyConfigured Then
                    Me.Enabled = False
                    AxEpsonFPControl.COMM_Modality = MelreRa.enumEPS_COMM_MODALITY.comm_USB
                    communicatingWithPrinter = False

                    Cursor = Cursors.WaitCursor
                    For usbPrinterNumber = 1 To MAX_PRINTERS_SUPPORTED
                        ' Configure a USB number on the control based on the current index
                        AxEpsonFPControl.UsbAddress = CShort(usbPrinterNumber)
                        AxEpsonFPControl.UsbOpen()

                        If AxEpsonFPControl.UsbIsOpen() Then
                            AxEpsonFPControl.TimeoutOP = 5
                            AxEpsonFPControl.TimeoutACK = 5

                            ' The read happens only after the device opens, so an address with
                            ' nothing attached adds nothing to the list.
                            alreadyConfiguredOnPrinter = getSerialNumberFromPrinter()

                            ' First check exact serial number match
                            If configuredSerialNumberTextBox = alreadyConfiguredOnPrinter Then
                                ' On an exact match the device is closed here, because Exit For
                                ' skips the UsbClose at the bottom of the loop.
                                communicatingWithPrinter = True
                                AxEpsonFPControl.UsbClose()
                                detectedUSB_SerialNumberList = ""
                                Exit For
                            Else
                                ' The last six digits of the printer serial number should always match. If not break.
                                If configuredSerialNumberTextBox.Substring(configuredSerialNumberTextBox.Length - 6, 6) _
                                    = alreadyConfiguredOnPrinter.Substring(alreadyConfiguredOnPrinter.Length - 6, 6) Then
                                    ' Serial numbers not matching but last six digits do
                                    lastFiveMatchQustion = ""
                                    ' Reached when only the last six characters match, which for a
                                    ' successful read are the zero-padded LastMatrFisc. For
                                    ' example, a configured "XXAB000123" and a read "YYCD000123"
                                    ' lead to this question.
                                    If currentLanguage = languages.ITALIAN Then
                                        lastFiveMatchQustion = "È stata trovata una stampante con una matricola " & _
                                            "simile avendo le stesse ultime sei cifre (" & configuredSerialNumberTextBox & " / " & alreadyConfiguredOnPrinter & "). Vuoi utilizzarla???"
                                    Else
                                        lastFiveMatchQustion = "A printer was found with a similar serial number having " & _
                                            "the same last six digits (" & configuredSerialNumberTextBox & " / " & alreadyConfiguredOnPrinter & "). Would you like to use it???"
                                    End If

                                    ' Printer with available USB connection exists that has the same last six serial number digits
                                    If MsgBox(lastFiveMatchQustion, MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.SystemModal) = MsgBoxResult.Yes Then
                                        ' Accepting the similar printer replaces the serial number
                                        ' on the form. printersSettingsArray still holds the old
                                        ' value until the next save.
                                        PrinterSerialNumberTextBox.Text = alreadyConfiguredOnPrinter ' Select the printer with similar serial number
                                        communicatingWithPrinter = True
                                        AxEpsonFPControl.UsbClose()
                                        detectedUSB_SerialNumberList = ""
                                        Exit For
                                    Else
                                        ' A refused match is added to the list of read numbers,
                                        ' and polling moves on to the next USB address.
                                        detectedUSB_SerialNumberList = detectedUSB_SerialNumberList & alreadyConfiguredOnPrinter & vbCrLf
                                    End If
                                Else
                                    ' Serial numbers not matching and last six digits not matching either
                                    detectedUSB_SerialNumberList = detectedUSB_SerialNumberList & alreadyConfiguredOnPrinter & vbCrLf
                                End If

                            End If
                        End If
                        ' Close any open PMODE structure for this PrinterNum so it will not have a lock on the file
                        AxEpsonFPControl.UsbClose()
                    Next

                    Cursor = Cursors.Default
                    Me.Enabled = True
                End If
            End If
        End If

        ' The success message shows the serial number actually read, which may differ from the
        ' configured one after a six-digit match.
        If communicatingWithPrinter Then
            If currentLanguage = languages.ITALIAN Then
                translatedMessage = "Comunicazione OK." & vbCrLf & vbCrLf & _
                       "Matricola stampante = " & alreadyConfiguredOnPrinter & vbCr
            Else
                translatedMessage = "Communication OK." & vbCrLf & vbCrLf & _
                       "Printer serial number = " & alreadyConfiguredOnPrinter & vbCrLf
            End If

            MsgBox(translatedMessage, MsgBoxStyle.Information)
        Else
            ' A duplicate-serial refusal has already shown its own message, so no further report
            ' is given.
            If Not printerAlreadyConfigured Then
                ' A non-empty list means at least one USB printer answered but none was accepted,
                ' which is reported apart from a total failure.
                If Len(detectedUSB_SerialNumberList) > 0 Then
                    If currentLanguage = languages.ITALIAN Then
                        MsgBox("Comunicazione OK però la matricola non coincide. Le seguenti matricole sono state lette:" & vbCrLf & vbCrLf & detectedUSB_SerialNumberList, MsgBoxStyle.Critical)
                    Else
                        MsgBox("Communication OK but the serial number does not match. The following serial numbers were read:" & vbCrLf & vbCrLf & detectedUSB_SerialNumberList, MsgBoxStyle.Critical)
                    End If
                Else
                    If currentLanguage = languages.ITALIAN Then
                        MsgBox("Comunicazione KO.", MsgBoxStyle.Critical)
                    Else
                        MsgBox("Communication KO.", MsgBoxStyle.Critical)
                    End If
                End If
            End If
        End If

' Normal completion and the recovered error 5 both end here. The form is enabled again even if a
' branch left it disabled.
EXIT_commTest_Click:
        Me.Enabled = True
        Exit Sub

ERR_commTest_Click:
        ' Error 5 is the only error treated as recoverable: it shows a message about saving the
        ' trace and resumes at the normal exit.
        If Err.Number = 5 Then

            If currentLanguage = languages.ITALIAN Then
                errumsg = "Utente Limitato" & vbCrLf & "La trace non può essere salvata nella directory indicata."
            Else
                errumsg = "Limited User" & vbCrLf & "Trace cannot be saved in the selected directory."
            End If

            MsgBox(errumsg, _
            MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.SystemModal)
            Err.Clear()
            Resume EXIT_commTest_Click
        End If
        ' Any other error is reported through showRunTimeErrorMsgBox and then ends the whole
        ' application.
        showRunTimeErrorMsgBox(ERROR_commTest_Click, Err.Number, Err.Description)
        Err.Clear()
        Resume WHERE_COMMON_ERRORS_TERMINATE_PROGRAM
WHERE_COMMON_ERRORS_TERMINATE_PROGRAM:
        System.Windows.Forms.Application.Exit()
    End Sub

#End Region

    ''' <summary>
    ''' Builds the printer's serial number from two status reads on the connection already opened by
    ''' the caller. It returns an empty string if the serial-number read fails.
    ''' </summary>
    Private Function getSerialNumberFromPrinter() As String
        ' Return the printer serial serial number
        Dim RT As Boolean
        Dim RTDeviceType As String
        Dim printerSerialNumber As String
        Dim packetOffineResultCode As Integer

        getSerialNumberFromPrinter = ""
        RT = False
        RTDeviceType = ""
        printerSerialNumber = ""
        ' A zero result means the printer answered the RT status request, and its device type is
        ' then used in the serial number.
        packetOffineResultCode = AxEpsonFPControl.opReadStatoRT(1)

        If packetOffineResultCode = 0 Then
            RT = True
            RTDeviceType = AxEpsonFPControl.LastRTDeviceType
        End If

        ' Only a zero result here produces a serial number. Otherwise the function returns the
        ' empty string it started with.
        packetOffineResultCode = AxEpsonFPControl.opReadMatrFisc(1)

        If packetOffineResultCode = 0 Then
            If RT Then
                ' RT order is OEM, device type, model, then the number padded to six digits. For
                ' example, LastMatrFisc 42 becomes "000042" at the end.
                printerSerialNumber = AxEpsonFPControl.LastOEM & RTDeviceType & AxEpsonFPControl.LastModel & _
                AxEpsonFPControl.LastMatrFisc.ToString("000000")
            Else
                ' The non-RT order puts the model before OEM and has no device type. Both orders
                ' end with the same six padded digits that commTest compares.
                printerSerialNumber = AxEpsonFPControl.LastModel & AxEpsonFPControl.LastOEM & AxEpsonFPControl.LastMatrFisc.ToString("000000")
            End If

        End If

        getSerialNumberFromPrinter = printerSerialNumber
    End Function

    ''' <summary>
    ''' Shows or hides all output-file ageing controls together, following the check box.
    ''' </summary>
    Private Sub OutputFileAgeingCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutputFileAgeingCheckBox.CheckedChanged
        ' *************************************
        lblOutputFileMaxDays.Visible = OutputFileAgeingCheckBox.Checked
        OutputFileMaxDays.Visible = OutputFileAgeingCheckBox.Checked
        lblMaxOldOutputFiles.Visible = OutputFileAgeingCheckBox.Checked
        MaxOldOutputFiles.Visible = OutputFileAgeingCheckBox.Checked
        lblPurgeOutputFiles.Visible = OutputFileAgeingCheckBox.Checked
        purgeOutputFilesComboBox.Visible = OutputFileAgeingCheckBox.Checked

        Exit Sub

ERR_OutputFileAgeingCheckBox_CheckedChanged:
        showRunTimeErrorMsgBox(ERROR_OutputFileAgeingCheckBox_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume WHERE_COMMON_ERRORS_TERMINATE_PROGRAM
WHERE_COMMON_ERRORS_TERMINATE_PROGRAM:
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows or hides the log ageing controls together, following the check box.
    ''' </summary>
    Private Sub LogFileAgeingCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogFileAgeingCheckBox.CheckedChanged
        ' *************************************
        On Error GoTo ERR_LogFileAgeingCheckBox_CheckedChanged
        lblLogMaxDays.Visible = LogFileAgeingCheckBox.Checked
        LogMaxDays.Visible = LogFileAgeingCheckBox.Checked
        lblMaxOldLogFiles.Visible = LogFileAgeingCheckBox.Checked
        MaxOldLogFiles.Visible = LogFileAgeingCheckBox.Checked

        Exit Sub

ERR_LogFileAgeingCheckBox_CheckedChanged:
        showRunTimeErrorMsgBox(ERROR_LogFileAgeingCheckBox_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume WHERE_COMMON_ERRORS_TERMINATE_PROGRAM
WHERE_COMMON_ERRORS_TERMINATE_PROGRAM:
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' The prefix/suffix text box is hidden for the "none" and "retrospective" values and shown for
    ''' every other selection.
    ''' </summary>
    Private Sub outputFilenamePrefixSuffixComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outputFilenamePrefixSuffixComboBox.SelectedIndexChanged
        ' *************************************
        If outputFilenamePrefixSuffixComboBox.SelectedValue = "none" Or outputFilenamePrefixSuffixComboBox.SelectedValue = "retrospective" Then
            outputFilePrefixSuffixTextBox.Visible = False
        Else
            outputFilePrefixSuffixTextBox.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Checks that the address has exactly four dot-separated numeric parts. On success it writes
    ''' the address back rebuilt from the parsed integers. On failure it shows one message with
    ''' errorMessageSuffix appended and leaves addressInOut unchanged.
    ''' </summary>
    Private Function verifyAndCorrectIPAddressFormat(ByRef addressInOut As String, ByVal errorMessageSuffix As String) As Boolean
        ' **************************************************************************************************
        ' PURPOSE: Confirm the IP address is correctly formatted
        ' PARAMETERS: IPaddress - input/output ByRef
        Dim ipAddressSplit() As String
        Dim IPSection As Integer
        Dim IPSectionVal(4) As Integer

        verifyAndCorrectIPAddressFormat = True

        ' Use the Split method to confirm only numeric values are there
        ipAddressSplit = Split(addressInOut, ".")

        ' Split returns one more element than the number of dots, so an upper bound of 3 means
        ' exactly four parts.
        If UBound(ipAddressSplit) <> 3 Then
            If currentLanguage = languages.ITALIAN Then
                MsgBox("Formato indirizzo IP errato." & errorMessageSuffix)
            Else
                MsgBox("IP address format error." & errorMessageSuffix)
            End If

            verifyAndCorrectIPAddressFormat = False
        Else
            For IPSection = 0 To 3
                ' The first empty part, as in "10..0.1", reports the problem and stops the scan.
                If Len(ipAddressSplit(IPSection)) = 0 Then
                    If currentLanguage = languages.ITALIAN Then
                        MsgBox("Una parte dell'indirizzo IP non contiene un valore." & errorMessageSuffix)
                    Else
                        MsgBox("Part of the IP address does not contain a value." & errorMessageSuffix)
                    End If

                    verifyAndCorrectIPAddressFormat = False
                    Exit For
                End If

                ' Any part that IsNumeric accepts is converted with CInt. The numbers are not
                ' range-checked here.
                If IsNumeric(ipAddressSplit(IPSection)) Then
                    IPSectionVal(IPSection) = CInt(ipAddressSplit(IPSection))
                Else
                    If currentLanguage = languages.ITALIAN Then
                        MsgBox("Indirizzo IP deve essere numerico." & errorMessageSuffix)
                    Else
                        MsgBox("IP address must be numeric." & errorMessageSuffix)
                    End If

                    verifyAndCorrectIPAddressFormat = False
                    Exit For
                End If
            Next IPSection

            If verifyAndCorrectIPAddressFormat Then ' Then remove unwanted leading zeroes if present by constructing the address from the recovered numbers
                addressInOut = CStr(IPSectionVal(0)) & "." & CStr(IPSectionVal(1)) & "." & CStr(IPSectionVal(2)) & "." & CStr(IPSectionVal(3))
            End If
        End If
    End Function

    ''' <summary>
    ''' Swaps the slot shown on the form: the slot being left is saved, then the new one is loaded,
    ''' and previousUpDownPrinterNumber tracks which slot the form currently holds.
    ''' </summary>
    Private Sub NumericUpDownPrinterNum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDownPrinterNum.ValueChanged
        ' ******************************************************************************************************************************************
        ' PURPOSE: Save previous printer being configured and show new printer being selected

        If commSetUpByMelreRaConfig And PrinterInstalledCheckBox.Checked Then
            ' Setting Value back raises this event again. The flag toggles so the warning appears
            ' once, and the inner call only clears the flag, because the value it sets back is
            ' unchanged and raises no further event.
            If preventDuplicateMessageBox = False Then  ' Not comming from itself
                showOnePrinterAlreadyInstalledMsgBox()
                preventDuplicateMessageBox = True
            Else
                preventDuplicateMessageBox = False
            End If

            NumericUpDownPrinterNum.Value = previousUpDownPrinterNumber

            Exit Sub
        End If

        ' The save must come before the fill, because both work through the same controls.
        savePrinterSettingsFromForm(previousUpDownPrinterNumber)
        fillPrinterSettingsToForm(CInt(NumericUpDownPrinterNum.Value))
        previousUpDownPrinterNumber = CInt(NumericUpDownPrinterNum.Value)
    End Sub

    ''' <summary>
    ''' A non-numeric cash ID leaves the stored value unchanged. JavaPOSMode is kept as "1" or "0".
    ''' Connection fields are stored only when commSetUpByMelreRaConfig is False, matching
    ''' fillPrinterSettingsToForm.
    ''' </summary>
    Private Sub savePrinterSettingsFromForm(ByVal printerNumber As Integer)
        ' **************************************************************************************************
        ' PURPOSE: Save printer settings value to the array storing the values

        printersSettingsArray(printerNumber).Installed = PrinterInstalledCheckBox.Checked
        ' A non-numeric cash ID is not converted, so the slot keeps its earlier value.
        If IsNumeric(PrinterCashRegisterIDTextBox.Text) Then
            printersSettingsArray(printerNumber).cashId = CInt(PrinterCashRegisterIDTextBox.Text)
        End If

        If PrinterJavaPOSModeCheckBox.Checked Then
            printersSettingsArray(printerNumber).JavaPOSMode = "1"
        Else
            printersSettingsArray(printerNumber).JavaPOSMode = "0"
        End If

        ' Connection fields are stored only when this program sets up communication itself.
        If commSetUpByMelreRaConfig = False Then
            If PrinterSerialCOMRadioButton.Checked Then
                printersSettingsArray(printerNumber).commModality = MelreRa.enumEPS_COMM_MODALITY.comm_serial
            ElseIf PrinterLANRadioButton.Checked Then
                printersSettingsArray(printerNumber).commModality = MelreRa.enumEPS_COMM_MODALITY.comm_socket
            Else
                printersSettingsArray(printerNumber).commModality = MelreRa.enumEPS_COMM_MODALITY.comm_USB
            End If
            printersSettingsArray(printerNumber).serialCOMNumber = PrinterSerialPortNumber.Value
            printersSettingsArray(printerNumber).baudRate = getBaudRate()
            printersSettingsArray(printerNumber).IPAddress = PrinterIPAddressTextBox.Text
            printersSettingsArray(printerNumber).TCPPort = PrinterTCPPortTextBox.Text
            printersSettingsArray(printerNumber).serialNumber = PrinterSerialNumberTextBox.Text
        End If
    End Sub

    ''' <summary>
    ''' Loads one slot into the controls. Installed, cash ID and JavaPOS mode are always loaded, and
    ''' the connection fields only under the same condition used when saving.
    ''' </summary>
    Private Sub fillPrinterSettingsToForm(ByVal currentPrinterNumber As Integer)
        ' **************************************************************************************************
        ' PURPOSE: Fill in printer settings from the array storing the values

        PrinterInstalledCheckBox.Checked = printersSettingsArray(currentPrinterNumber).Installed
        ' Option Strict Off lets the integer cash ID be assigned to Text as its string form.
        PrinterCashRegisterIDTextBox.Text = printersSettingsArray(currentPrinterNumber).cashId

        If printersSettingsArray(currentPrinterNumber).JavaPOSMode = "1" Then
            PrinterJavaPOSModeCheckBox.Checked = True
        Else
            PrinterJavaPOSModeCheckBox.Checked = False
        End If

        ' The stored modality picks the radio button: serial, then socket, and any other value
        ' selects USB.
        If commSetUpByMelreRaConfig = False Then
            If printersSettingsArray(currentPrinterNumber).commModality = MelreRa.enumEPS_COMM_MODALITY.comm_serial Then
                PrinterSerialCOMRadioButton.Checked = True
            ElseIf printersSettingsArray(currentPrinterNumber).commModality = MelreRa.enumEPS_COMM_MODALITY.comm_socket Then
                PrinterLANRadioButton.Checked = True
            Else
                PrinterUSBRadioButton.Checked = True
            End If
            ' The port number is kept as a string in the array and converted to Decimal here, so a
            ' non-numeric stored value raises an error.
            PrinterSerialPortNumber.Value = CDec(printersSettingsArray(currentPrinterNumber).serialCOMNumber)
            setBaudRate(printersSettingsArray(currentPrinterNumber).baudRate)
            PrinterIPAddressTextBox.Text = printersSettingsArray(currentPrinterNumber).IPAddress
            PrinterTCPPortTextBox.Text = printersSettingsArray(currentPrinterNumber).TCPPort
            PrinterSerialNumberTextBox.Text = printersSettingsArray(currentPrinterNumber).serialNumber
        End If

    End Sub

    ''' <summary>
    ''' Checks the baud buttons from the lowest rate up and returns the first checked one. It
    ''' returns "57600" when none is checked.
    ''' </summary>
    Private Function getBaudRate() As String
        ' **************************************************************************************************
        ' PURPOSE: Return the printer printer baud rate selected

        If Printer_2400.Checked Then Return "2400"
        If Printer_4800.Checked Then Return "4800"
        If Printer_9600.Checked Then Return "9600"
        If Printer_19200.Checked Then Return "19200"
        If Printer_38400.Checked Then Return "38400"
        If Printer_57600.Checked Then Return "57600"
        If Printer_115200.Checked Then Return "115200"

        Return "57600" ' Default value
    End Function

    ''' <summary>
    ''' Mirrors getBaudRate. Any unrecognised string, including an empty one, selects 57600, so
    ''' saving and loading round-trip to a valid rate.
    ''' </summary>
    Private Sub setBaudRate(ByVal baudRate As String)
        ' **************************************************************************************************
        ' PURPOSE: Select the printer baud rate

        Select Case baudRate
            Case "2400"
                Printer_2400.Checked = True
            Case "4800"
                Printer_4800.Checked = True
            Case "9600"
                Printer_9600.Checked = True
            Case "19200"
                Printer_19200.Checked = True
            Case "38400"
                Printer_38400.Checked = True
            Case "57600"
                Printer_57600.Checked = True
            Case "115200"
                Printer_115200.Checked = True
            Case Else
                Printer_57600.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Values compared against currentLanguage to choose between the Italian and English message
    ''' text.
    ''' </summary>
    Private Enum languages
        ITALIAN = 1
        ENGLISH = 2
    End Enum

    ''' <summary>
    ''' One entry per printer slot in printersSettingsArray, indexed from 1 to
    ''' MAX_PRINTERS_SUPPORTED. Port number, TCP port and baud rate are kept as strings and
    ''' converted when applied to the form or the control.
    ''' </summary>
    Private Structure struct_FISCAL_PRINTER_SETTINGS
        Dim Installed As Boolean
        Dim cashId As Integer
        Dim JavaPOSMode As String
        Dim commModality As MelreRa.enumEPS_COMM_MODALITY
        Dim serialCOMNumber As String
        Dim IPAddress As String
        Dim TCPPort As String
        Dim baudRate As String
        Dim serialNumber As String
    End Structure

#Region "Designer variables"

#End Region

End Class
