' Fills a printer-connection and file-handling settings form, and keeps its dependent controls
' visible only while the options they rely on are selected. readMelreRaXMLConfigFile reads
' MelreRaConfig.xml, fills the communication controls and may lock them. While reading, it sets
' the shared flag commSetUpByMelreRaConfig, and showHideCommunicationFormItems later checks that
' flag before it will reveal the USB group box. Several handlers set another checkbox's Checked
' value, which raises that checkbox's own handler, so visibility changes cascade: the message-box
' handler drives the low-paper handler, and the format handlers drive the file-sync handler. Every
' routine except traceLogSuggestionMessage uses On Error GoTo. On an error it reports its own
' error code through showRunTimeErrorMsgBox and exits the application; the one exception is a
' missing configuration file while reading.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports MelreRa

Partial Public Class Form0_Main
	Inherits System.Windows.Forms.Form
	
	
    ''' <summary>
    ''' Presets the connection controls from the driver's own MelreRaConfig.xml, read from a fixed
    ''' location under the common application data folder. A missing file is not an error: the form
    ''' keeps its defaults and no trace log suggestion is shown. Any other error, including a
    ''' non-numeric commPort, shows a message and closes the application.
    ''' </summary>
    Private Sub readMelreRaXMLConfigFile()

        Dim pathMelreRaConfig As String
        Dim userFileMelreRaConfig As String
        Dim strValue As String
        Dim res As Boolean

        Dim num As Integer

        On Error GoTo ERROR_Read_MelreRaConfig_Xml

        ' Reset on every call, so a True left by an earlier read cannot hide the USB box or let
        ' the ipAddress, tcpPortNumber, commPort and baudRate attributes through when this file
        ' has no modality.
        commSetUpByMelreRaConfig = False
        'pathMelreRaConfig=%CommonAppData%\EPSON\MelreRaConfig
        pathMelreRaConfig = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        ' Fixed folder under the common application data path, shared by all users of the machine,
        ' not the per-user roaming folder.
        pathMelreRaConfig = pathMelreRaConfig & "\EPSON\MelreRaConfig"
        userFileMelreRaConfig = pathMelreRaConfig & "\MelreRaConfig.xml"

        'Check if folder exists
        If Dir(pathMelreRaConfig, FileAttribute.Directory) = "" Then
            ' Only the folder is created, never the XML file, so on a first run the later Read
            ' fails with the not-found error that the handler below swallows.
            MkDir(pathMelreRaConfig)
        End If

        Dim textReader As XmlTextReader = New XmlTextReader(userFileMelreRaConfig)
        ' With no resolver, external DTDs and entities referenced by the file are not fetched.
        textReader.XmlResolver = Nothing
        Dim reader As XmlReader = textReader
        ' Only element nodes are inspected; all values come from attributes, read by
        ' MoveToNextAttribute. Read then continues from the attribute position to the next node.
        Do While reader.Read
            If reader.NodeType = XmlNodeType.Element Then
                ' Element and attribute names are lowered before matching, and each Case literal
                ' is lowered too, so "TraceLog", "tracelog" and "TRACELOG" all match the same
                ' branch.
                Select Case reader.Name.ToLower
                    Case "trace", "traceLog".ToLower
                        If reader.AttributeCount > 0 Then

                            Do While reader.MoveToNextAttribute
                                Select Case reader.Name.ToLower
                                    Case "enabled"
                                        ' Only the exact value "1" turns the trace flag on. Any
                                        ' other value, such as "0" or "true", leaves it as it was,
                                        ' and this routine never sets it back to False.
                                        If reader.Value.ToUpper = "1" Then
                                            MelreRaTraceLogOn = True
                                        End If
                                End Select
                            Loop
                        End If
                    ' A fullSync element is matched only so that it falls into this empty branch;
                    ' its attributes are not read.
                    Case "fullsync", "fullSync".ToLower
                        ' Do not consider this info
                    Case "communication"
                        If reader.AttributeCount > 0 Then

                            Do While reader.MoveToNextAttribute

                                Select Case reader.Name.ToLower
                                    Case "modality"
                                        ' Any of the three known modalities locks the
                                        ' communication controls, so the user cannot override what
                                        ' the file chose; an unknown or empty modality unlocks
                                        ' them instead.
                                        If (reader.Value.ToUpper = "SERIAL") Or (reader.Value.ToUpper = "TCP") Or (reader.Value.ToUpper = "USB") Then
                                            ' The flag is set before any radio button is checked
                                            ' below. Checking the button raises its CheckedChanged
                                            ' handler, which calls showHideCommunicationFormItems,
                                            ' and that routine already sees the flag as True.
                                            commSetUpByMelreRaConfig = True
                                            Call enableDisableCommunicationFormItems(False)
                                        Else ' not otherwise defined
                                            Call enableDisableCommunicationFormItems(True)
                                        End If
                                        If reader.Value.ToUpper = "SERIAL" Then
                                            ' The modality is stored for the printer indexed by
                                            ' firstInstalledPrinterNumber as well as shown on the
                                            ' form, so the array and the radio buttons agree after
                                            ' the read.
                                            printersSettingsArray(firstInstalledPrinterNumber).commModality = enumEPS_COMM_MODALITY.COMM_SERIAL
                                            PrinterSerialCOMRadioButton.Checked = True
                                            PrinterSerialPortGroupBox.Visible = True
                                            PrinterBaudRateGroupBox.Visible = True
                                        ElseIf (reader.Value.ToUpper = "TCP") Then
                                            printersSettingsArray(firstInstalledPrinterNumber).commModality = enumEPS_COMM_MODALITY.COMM_SOCKET
                                            PrinterLANRadioButton.Checked = True
                                            PrinterIPAddressGroupBox.Visible = True
                                            PrinterTCPPortGroupBox.Visible = True
                                        ElseIf (reader.Value.ToUpper = "USB") Then
                                            printersSettingsArray(firstInstalledPrinterNumber).commModality = enumEPS_COMM_MODALITY.COMM_USB
                                            ' USB shows no group box here. Because the flag is
                                            ' already True, the handler raised by this Checked
                                            ' change leaves PrinterUSBGroupBox as it was instead
                                            ' of showing it.
                                            PrinterUSBRadioButton.Checked = True
                                        End If
                                    ' This attribute, tcpPortNumber, commPort and baudRate all
                                    ' depend on commSetUpByMelreRaConfig, which only the modality
                                    ' attribute sets. Attributes are read in document order, so in
                                    ' a file where modality comes after them, this check uses the
                                    ' flag from earlier in the file or its initial False.
                                    Case "ipAddress".ToLower
                                        strValue = reader.Value
                                        ' The empty Then branch skips an empty address when the
                                        ' file chose no modality, or chose a modality other than
                                        ' TCP. Every non-empty address is validated even without a
                                        ' modality, and an empty one is validated when the file
                                        ' chose TCP.
                                        If ((strValue = "") And (commSetUpByMelreRaConfig = False)) Or ((strValue = "") And (commSetUpByMelreRaConfig = True) And (PrinterLANRadioButton.Checked = False)) Then
                                        Else
                                            ' The language only picks the suffix text passed to
                                            ' verifyAndCorrectIPAddressFormat; the text box takes
                                            ' strValue only when that call returns True.
                                            If currentLanguage = languages.ITALIAN Then
                                                res = verifyAndCorrectIPAddressFormat(strValue, vbNewLine & vbNewLine & "Chiudere questo LannoLiaConfig ed aprire MelreRaConfig o vedere file MelreRaConfig.xml.")
                                            Else
                                                res = verifyAndCorrectIPAddressFormat(strValue, vbNewLine & vbNewLine & "Close this LannoLiaConfig and open MelreRaConfig or view MelreRaConfig.xml file.")
                                            End If
                                            If res Then
                                                PrinterIPAddressTextBox.Text = strValue
                                            End If
                                        End If
                                    Case "tcpPortNumber".ToLower
                                        If commSetUpByMelreRaConfig Then
                                            ' Copied as text with no check on range or digits.
                                            PrinterTCPPortTextBox.Text = reader.Value
                                        End If
                                    Case "commPort".ToLower
                                        If commSetUpByMelreRaConfig Then
                                            ' An empty value writes 0 to the port selector
                                            ' unclamped. Any other value is converted and clamped
                                            ' to 1..20: "0" gives 1, "25" gives 20, "7" stays 7. A
                                            ' non-numeric value raises a conversion error that
                                            ' goes to the handler below.
                                            If reader.Value = "" Then
                                                num = 0
                                            Else
                                                num = CType(reader.Value, Integer)
                                                Select Case num
                                                    Case Is < 1
                                                        num = 1
                                                    Case Is > 20
                                                        num = 20
                                                End Select
                                            End If
                                            PrinterSerialPortNumber.Value = num
                                        End If
                                    Case "baudRate".ToLower
                                        If commSetUpByMelreRaConfig = True Then
                                            ' Only these seven exact strings select a button. A
                                            ' value such as "1200" or " 9600" leaves the current
                                            ' baud selection unchanged.
                                            Select Case reader.Value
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
                                            End Select
                                        End If
                                    ' Any other attribute of the communication element is ignored.
                                    Case Else
                                        'Do Nothing
                                End Select
                            Loop

                        End If
                End Select
            End If
        Loop
        ' Reached only when the whole file was read without error; the suggestion below depends
        ' only on whether a trace element enabled logging.
        reader.Close()
        If MelreRaTraceLogOn = False Then
            traceLogSuggestionMessage()
        End If
        Exit Sub

ERROR_Read_MelreRaConfig_Xml:

        ' The check covers an error raised before the reader was created, such as a failing MkDir,
        ' when textReader is still Nothing.
        If textReader IsNot Nothing Then
            textReader.Close()
        End If
        ' Error 53 is what the Err object reports for a file-not-found exception; that case
        ' returns quietly with the form's defaults and controls left as they were.
        Select Case Err.Number
            Case 53
                Err.Clear()
                Exit Sub ' file not found Ok
            Case Else
        End Select

        Call showRunTimeErrorMsgBox(Me.ERROR_Read_MelreRaConfig_Xml, Err.Number, Err.Description)
        Err.Clear()
        ' Resuming at a label ends the error-handling state before the exit request;
        ' Application.Exit asks the message loop to close, and this routine then returns normally.
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Builds the text in the shared messageBoxText field in the current language and shows it in a
    ''' plain message box. It has no error handler, so any error it raises goes to its caller's
    ''' handler.
    ''' </summary>
    Private Sub traceLogSuggestionMessage()
        If currentLanguage = languages.ITALIAN Then
            messageBoxText = "Epson consiglia di abilitare la funzione trace log nel tool MelreRaConfig."
        Else
            messageBoxText = "Epson recommends activating the trace log function in the MelreRaConfig tool."
        End If
        MsgBox(messageBoxText)
    End Sub

    Private Sub initCommunicationTabs()
        On Error GoTo ERROR_initCommunicationTabs      ' Set up error handler.

        ' Marks the printer as installed, which showHideCommunicationFormItems requires before it
        ' shows any connection group box.
        PrinterInstalledCheckBox.Checked = True
        noSetUpMessage.Visible = True

        Exit Sub

ERROR_initCommunicationTabs:
        If currentLanguage = languages.ITALIAN Then
            messageBoxText = "Errore "
        Else
            messageBoxText = "Error "
        End If
        ' This handler shows its own critical, system-modal box before the common one, so the user
        ' sees two messages. Str puts a leading space before non-negative numbers, so Str(7) gives
        ' " 7" and the text reads "Error  7, ..." with a double space.
        MsgBox(messageBoxText & Str(Me.ERROR_initCommunicationTabs) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.SystemModal)

        Call showRunTimeErrorMsgBox(Me.ERROR_initCommunicationTabs, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Switches Enabled on the three modality buttons, the address and port text boxes, the serial
    ''' port selector and the seven baud buttons together. Group box visibility is left to
    ''' showHideCommunicationFormItems.
    ''' </summary>
    Private Sub enableDisableCommunicationFormItems(ByVal valueIn As Boolean)
        On Error GoTo ERROR_EnableComSetting

        PrinterSerialCOMRadioButton.Enabled = valueIn
        PrinterLANRadioButton.Enabled = valueIn
        PrinterUSBRadioButton.Enabled = valueIn

        PrinterIPAddressTextBox.Enabled = valueIn
        PrinterTCPPortTextBox.Enabled = valueIn

        PrinterSerialPortNumber.Enabled = valueIn
        Printer_2400.Enabled = valueIn
        Printer_4800.Enabled = valueIn
        Printer_9600.Enabled = valueIn
        Printer_19200.Enabled = valueIn
        Printer_38400.Enabled = valueIn
        Printer_57600.Enabled = valueIn
        Printer_115200.Enabled = valueIn

        Exit Sub
ERROR_EnableComSetting:

        Call showRunTimeErrorMsgBox(Me.ERROR_EnableComSetting, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        System.Windows.Forms.Application.Exit()
    End Sub


    ''' <summary>
    ''' All three modality handlers delegate to showHideCommunicationFormItems, which reads the
    ''' current state of every button. When the buttons share a container, one switch raises the
    ''' handler on the button losing the check and on the one gaining it, and both calls give the
    ''' same result.
    ''' </summary>
    Private Sub PrinterSerialCOMRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterSerialCOMRadioButton.CheckedChanged
        On Error GoTo ERROR_ComButton_CheckedChanged    ' Set up error handler.

        showHideCommunicationFormItems()

        Exit Sub
ERROR_ComButton_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_ComButton_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Same pattern as the serial handler: the layout is rebuilt from the current checked states,
    ''' not from this event.
    ''' </summary>
    Private Sub PrinterLANRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterLANRadioButton.CheckedChanged
        On Error GoTo ERROR_TcpIpButton_CheckedChanged    ' Set up error handler.

        showHideCommunicationFormItems()

        Exit Sub
ERROR_TcpIpButton_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_TcpIpButton_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Same pattern again; for USB, showHideCommunicationFormItems decides whether the USB group
    ''' box appears.
    ''' </summary>
    Private Sub PrinterUSBRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterUSBRadioButton.CheckedChanged
        On Error GoTo ERROR_PrinterUSBRadioButton_CheckedChanged    ' Set up error handler.

        showHideCommunicationFormItems()

        Exit Sub
ERROR_PrinterUSBRadioButton_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_PrinterUSBRadioButton_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Chooses which of the five connection group boxes are visible from the installed checkbox and
    ''' the modality buttons. Exactly one modality's boxes are shown, or none when the printer is
    ''' not installed.
    ''' </summary>
    Private Sub showHideCommunicationFormItems()

        On Error GoTo ERROR_SetPrn_Communication      ' Set up error handler.

        If PrinterInstalledCheckBox.Checked = True Then
            ' Serial shows the port and baud boxes, LAN shows the address and TCP port boxes, and
            ' USB takes the final Else; at most one branch applies.
            If PrinterSerialCOMRadioButton.Checked Then

                PrinterSerialPortGroupBox.Visible = True
                PrinterBaudRateGroupBox.Visible = True

                PrinterIPAddressGroupBox.Visible = False
                PrinterTCPPortGroupBox.Visible = False

                PrinterUSBGroupBox.Visible = False

            ElseIf PrinterLANRadioButton.Checked = True Then

                PrinterSerialPortGroupBox.Visible = False
                PrinterBaudRateGroupBox.Visible = False

                PrinterIPAddressGroupBox.Visible = True
                PrinterTCPPortGroupBox.Visible = True

                PrinterUSBGroupBox.Visible = False

            Else

                PrinterSerialPortGroupBox.Visible = False
                PrinterBaudRateGroupBox.Visible = False

                PrinterIPAddressGroupBox.Visible = False
                PrinterTCPPortGroupBox.Visible = False

                ' When the file fixed the modality, the USB box is neither shown nor hidden here.
                ' It keeps whatever visibility it had, while the serial and LAN boxes are still
                ' hidden.
                If commSetUpByMelreRaConfig = False Then
                    PrinterUSBGroupBox.Visible = True
                End If
            End If
        Else

            ' With no printer installed, all five boxes are hidden whatever modality is selected.
            PrinterSerialPortGroupBox.Visible = False
            PrinterBaudRateGroupBox.Visible = False

            PrinterIPAddressGroupBox.Visible = False
            PrinterTCPPortGroupBox.Visible = False

            PrinterUSBGroupBox.Visible = False

        End If

        Exit Sub
ERROR_SetPrn_Communication:

        Call showRunTimeErrorMsgBox(Me.ERROR_SetPrn_Communication, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The handler does not test its own button's state, so it also runs when the button loses its
    ''' check; the XML handler then sets the final layout for that case.
    ''' </summary>
    Private Sub ExtensionTxt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputFileExtensionTxtRadioButton.CheckedChanged
        On Error GoTo ERROR_ExtensionTxt_CheckedChanged   ' Set up error handler.

        InputFileTxtFormatGroupBox.Visible = True
        ' When the format button that uses field separators is checked, the separators and the
        ' sync group appear. Otherwise the separators hide and file sync is unchecked, which
        ' raises FileCheckRequired_CheckedChanged and hides the integrity controls;
        ' FileSyncIntGroupBox keeps its visibility.
        If TxtFileFormatEpsonRadioButton.Checked Then
            TxtFileFieldSeparatorsGroupBox.Visible = True
            FileSyncIntGroupBox.Visible = True
        Else
            TxtFileFieldSeparatorsGroupBox.Visible = False
            FileSyncCheckBox.Checked = False
        End If

        Exit Sub
ERROR_ExtensionTxt_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_ExtensionTxt_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub ExtensionXml_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputFileExtensionXmlRadioButton.CheckedChanged
        On Error GoTo ERROR_ExtensionXml_CheckedChanged   ' Set up error handler.

        ' XML input has no text format or separators, but it keeps the sync group visible.
        TxtFileFieldSeparatorsGroupBox.Visible = False
        InputFileTxtFormatGroupBox.Visible = False
        FileSyncIntGroupBox.Visible = True

        Exit Sub
ERROR_ExtensionXml_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_ExtensionXml_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub CheckEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileIntegrityCheckBox.CheckedChanged
        On Error GoTo ERROR_CheckEnabled_CheckedChanged   ' Set up error handler.

        ' The hash type list and its label appear only while the integrity check is on.
        ' FileCheckRequired_CheckedChanged applies the same rule when sync is turned back on.
        If FileIntegrityCheckBox.Checked Then
            HashTypeComboBox.Visible = True
            lblIntegrityCheckMode.Visible = True
        Else
            HashTypeComboBox.Visible = False
            lblIntegrityCheckMode.Visible = False
        End If

        Exit Sub
ERROR_CheckEnabled_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_CheckEnabled_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub OutputFileManagement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutputFileCheckBox.CheckedChanged

        On Error GoTo ERROR_OutputFileManagement_CheckedChanged   ' Set up error handler.

        ' All five output-file controls follow the checkbox directly, so checking shows them all
        ' and unchecking hides them all.
        lblOutputFilePath.Visible = OutputFileCheckBox.Checked
        OutputFilePath.Visible = OutputFileCheckBox.Checked

        OutputFilenameTimestampGroupBox.Visible = OutputFileCheckBox.Checked
        OutputFilenamePrefixSuffixGroupBox.Visible = OutputFileCheckBox.Checked
        OutputFileAgeingGroupBox.Visible = OutputFileCheckBox.Checked

        Exit Sub
ERROR_OutputFileManagement_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_OutputFileManagement_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()

    End Sub


    Private Sub InputLogFileManagement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputLogFileManagementCheckBox.CheckedChanged

        On Error GoTo ERROR_InputLogFileManagement_CheckedChanged   ' Set up error handler.

        ' LogFileSize, its label and LogFileAgeingGroupBox are shared by the four log kinds. They
        ' appear when any log checkbox is checked and hide only when all four are unchecked. For
        ' example, with input and closure logs checked, unchecking input leaves them visible
        ' because closure is still checked.
        If InputLogFileManagementCheckBox.Checked = True Then
            LogFileSize.Visible = True
            lblLogFileSize.Visible = True
            LogFileAgeingGroupBox.Visible = True
        Else
            If (OutputLogFileManagementCheckBox.Checked = False) And _
            (ClosureLogFileManagementCheckBox.Checked = False) And _
            (LannoLiaLogFileManagementCheckBox.Checked = False) Then
                LogFileSize.Visible = False
                lblLogFileSize.Visible = False
                LogFileAgeingGroupBox.Visible = False
            End If

        End If

        ' Path, name and extension controls belong to the input log alone, so they follow this
        ' checkbox whatever the other logs are.
        InputLogFilePath.Visible = InputLogFileManagementCheckBox.Checked
        lblInputLogFilePath.Visible = InputLogFileManagementCheckBox.Checked

        InputLogFileName.Visible = InputLogFileManagementCheckBox.Checked
        lblInputLogFileName.Visible = InputLogFileManagementCheckBox.Checked

        InputLogFileExt.Visible = InputLogFileManagementCheckBox.Checked
        lblInputLogFileExt.Visible = InputLogFileManagementCheckBox.Checked

        Exit Sub
ERROR_InputLogFileManagement_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_InputLogFileManagement_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub OutputLogFileManagement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutputLogFileManagementCheckBox.CheckedChanged

        On Error GoTo ERROR_OutputLogFileManagement_CheckedChanged   ' Set up error handler.

        ' Same shared-control rule as the input log, with the other three checkboxes tested when
        ' this one is cleared.
        If OutputLogFileManagementCheckBox.Checked = True Then
            LogFileSize.Visible = True
            lblLogFileSize.Visible = True
            LogFileAgeingGroupBox.Visible = True
        Else
            If (InputLogFileManagementCheckBox.Checked = False) And _
            (ClosureLogFileManagementCheckBox.Checked = False) And _
            (LannoLiaLogFileManagementCheckBox.Checked = False) Then
                LogFileSize.Visible = False
                lblLogFileSize.Visible = False
                LogFileAgeingGroupBox.Visible = False
            End If

        End If

        ' The output log's own path, name and extension controls follow only this checkbox.
        OutputLogFilePath.Visible = OutputLogFileManagementCheckBox.Checked
        lblOutputLogFilePath.Visible = OutputLogFileManagementCheckBox.Checked

        OutputLogFileName.Visible = OutputLogFileManagementCheckBox.Checked
        lblOutputLogFileName.Visible = OutputLogFileManagementCheckBox.Checked

        OutputLogFileExt.Visible = OutputLogFileManagementCheckBox.Checked
        lblOutputLogFileExt.Visible = OutputLogFileManagementCheckBox.Checked

        Exit Sub
ERROR_OutputLogFileManagement_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_OutputLogFileManagement_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub ClosureLogFileManagement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosureLogFileManagementCheckBox.CheckedChanged

        On Error GoTo ERROR_ClosureLogFileManagement_CheckedChanged   ' Set up error handler.

        ' Same shared-control rule as the input log, with the input, output and LannoLia
        ' checkboxes tested when this one is cleared.
        If ClosureLogFileManagementCheckBox.Checked = True Then
            LogFileSize.Visible = True
            lblLogFileSize.Visible = True
            LogFileAgeingGroupBox.Visible = True
        Else
            If (InputLogFileManagementCheckBox.Checked = False) And _
            (OutputLogFileManagementCheckBox.Checked = False) And _
            (LannoLiaLogFileManagementCheckBox.Checked = False) Then
                LogFileSize.Visible = False
                lblLogFileSize.Visible = False
                LogFileAgeingGroupBox.Visible = False
            End If
        End If

        ' The closure log's own path, name and extension controls follow only this checkbox.
        ClosureLogFilePath.Visible = ClosureLogFileManagementCheckBox.Checked
        lblClosureLogFilePath.Visible = ClosureLogFileManagementCheckBox.Checked

        ClosureLogFileName.Visible = ClosureLogFileManagementCheckBox.Checked
        lblClosureLogFileName.Visible = ClosureLogFileManagementCheckBox.Checked

        ClosureLogFileExt.Visible = ClosureLogFileManagementCheckBox.Checked
        lblClosureLogFileExt.Visible = ClosureLogFileManagementCheckBox.Checked

        Exit Sub
ERROR_ClosureLogFileManagement_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_ClosureLogFileManagement_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub


    Private Sub LannoLiaLogFileManagement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LannoLiaLogFileManagementCheckBox.CheckedChanged

        On Error GoTo ERROR_LannoLiaLogFileManagement_CheckedChanged   ' Set up error handler.

        ' Same shared-control rule as the input log, with the input, output and closure checkboxes
        ' tested when this one is cleared.
        If LannoLiaLogFileManagementCheckBox.Checked = True Then
            LogFileSize.Visible = True
            lblLogFileSize.Visible = True
            LogFileAgeingGroupBox.Visible = True
        Else
            If (InputLogFileManagementCheckBox.Checked = False) And _
            (OutputLogFileManagementCheckBox.Checked = False) And _
            (ClosureLogFileManagementCheckBox.Checked = False) Then
                LogFileSize.Visible = False
                lblLogFileSize.Visible = False
                LogFileAgeingGroupBox.Visible = False
            End If
        End If

        ' The LannoLia log's own path, name and extension controls follow only this checkbox.
        LannoLiaLogFilePath.Visible = LannoLiaLogFileManagementCheckBox.Checked
        lblLannoLiaLogFilePath.Visible = LannoLiaLogFileManagementCheckBox.Checked

        LannoLiaLogFileName.Visible = LannoLiaLogFileManagementCheckBox.Checked
        lblLannoLiaLogFileName.Visible = LannoLiaLogFileManagementCheckBox.Checked

        LannoLiaLogFileExt.Visible = LannoLiaLogFileManagementCheckBox.Checked
        lblLannoLiaLogFileExt.Visible = LannoLiaLogFileManagementCheckBox.Checked

        Exit Sub
ERROR_LannoLiaLogFileManagement_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_LannoLiaLogFileManagement_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub EnableMsgBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles enableMsgBoxCheckBox.CheckedChanged

        On Error GoTo ERROR_EnableMsgBox_CheckedChanged   ' Set up error handler.

        ' Turning message boxes on forces the low-paper message on, which raises
        ' EnaNearToEndPaperMsg_CheckedChanged to show its two radio buttons; turning them off
        ' forces it off and hides them. Either way, any earlier low-paper choice is overwritten.
        ' The paper-roll replace time is visible only while message boxes are off.
        If enableMsgBoxCheckBox.Checked Then
            enableOutputLogMsgBoxCheckBox.Visible = True
            paperLowGroupBox.Visible = True
            enableLowPaperMsgCheckBox.Checked = True
            lblPaperRollReplaceTime.Visible = False
            paperRollReplaceTimeInSeconds.Visible = False
        Else
            enableOutputLogMsgBoxCheckBox.Visible = False
            paperLowGroupBox.Visible = False
            enableLowPaperMsgCheckBox.Checked = False
            paperRollReplaceTimeInSeconds.Visible = True
            lblPaperRollReplaceTime.Visible = True
        End If

        Exit Sub
ERROR_EnableMsgBox_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_EnableMsgBox_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub


    Private Sub FileCheckRequired_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileSyncCheckBox.CheckedChanged
        On Error GoTo ERROR_FileCheckRequired_CheckedChanged   ' Set up error handler.

        ' Sync on shows the integrity checkbox and the control-file extension. The hash controls
        ' appear only if integrity is also checked, so they need both boxes checked. Sync off
        ' hides all five controls without changing the integrity checkbox's value.
        If FileSyncCheckBox.Checked Then
            FileIntegrityCheckBox.Visible = True
            lblControlFileExtension.Visible = True
            controlFileExtension.Visible = True
            If FileIntegrityCheckBox.Checked Then
                HashTypeComboBox.Visible = True
                lblIntegrityCheckMode.Visible = True
            End If
        Else
            FileIntegrityCheckBox.Visible = False
            lblControlFileExtension.Visible = False
            controlFileExtension.Visible = False
            HashTypeComboBox.Visible = False
            lblIntegrityCheckMode.Visible = False
        End If

        Exit Sub
ERROR_FileCheckRequired_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_FileCheckRequired_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub LanguageComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LanguageComboBox.SelectedIndexChanged

        On Error GoTo ERROR_LanguageComboBox_SelectedIndexChanged   ' Set up error handler.

        ' Only "Italiano" selects Italian. "English" and any other item, including no selection,
        ' select English and the matching flag.
        Select Case LanguageComboBox.SelectedItem
            Case "Italiano"
                LanguageItalianFlag.Visible = True
                LanguageUnionJackFlag.Visible = False
                currentLanguage = languages.ITALIAN
            Case "English"
                LanguageItalianFlag.Visible = False
                LanguageUnionJackFlag.Visible = True
                currentLanguage = languages.ENGLISH
            Case Else
                LanguageItalianFlag.Visible = False
                LanguageUnionJackFlag.Visible = True
                currentLanguage = languages.ENGLISH
        End Select

        ' Runs after currentLanguage has been set in every branch of the Select.
        Call prepareNoSetUpMessage()
        Exit Sub
ERROR_LanguageComboBox_SelectedIndexChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_LanguageComboBox_SelectedIndexChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()

    End Sub


    ''' <summary>
    ''' Only the error handler is installed; a country change has no effect in this form.
    ''' </summary>
    Private Sub countryComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles countryComboBox.SelectedIndexChanged
        On Error GoTo ERROR_countryComboBox_SelectedIndexChanged   ' Set up error handler.

        Exit Sub

ERROR_countryComboBox_SelectedIndexChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_countryComboBox_SelectedIndexChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub


    ''' <summary>
    ''' Like ExtensionTxt_CheckedChanged, this ignores its own button's state, so it runs when the
    ''' button is checked and when it is unchecked.
    ''' </summary>
    Private Sub epsonFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFileFormatEpsonRadioButton.CheckedChanged
        On Error GoTo ERROR_epsonFormat_CheckedChanged   ' Set up error handler.

        TxtFileFieldSeparatorsGroupBox.Visible = True
        FileSyncIntGroupBox.Visible = True

        Exit Sub
ERROR_epsonFormat_CheckedChanged:
        Call showRunTimeErrorMsgBox(Me.ERROR_epsonFormat_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub ditronFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFileFormatDitronRadioButton.CheckedChanged
        On Error GoTo ERROR_ditronFormat_CheckedChanged   ' Set up error handler.

        ' Unchecking file sync raises FileCheckRequired_CheckedChanged, which hides the integrity
        ' checkbox, control-file extension and hash controls. The sync group box itself stays
        ' visible.
        TxtFileFieldSeparatorsGroupBox.Visible = False
        FileSyncCheckBox.Checked = False

        Exit Sub

ERROR_ditronFormat_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_ditronFormat_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

    Private Sub EnaNearToEndPaperMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles enableLowPaperMsgCheckBox.CheckedChanged
        On Error GoTo ERROR_EnaNearToEndPaperMsg_CheckedChanged   ' Set up error handler.

        ' The two low-paper radio buttons follow this checkbox. EnableMsgBox_CheckedChanged sets
        ' it, so they also follow the message-box option.
        If enableLowPaperMsgCheckBox.Checked Then
            paperLowAlwaysRadioButton.Visible = True
            paperLowRestrictedRadioButton.Visible = True
        Else
            paperLowAlwaysRadioButton.Visible = False
            paperLowRestrictedRadioButton.Visible = False

        End If
        Exit Sub

ERROR_EnaNearToEndPaperMsg_CheckedChanged:

        Call showRunTimeErrorMsgBox(Me.ERROR_EnaNearToEndPaperMsg_CheckedChanged, Err.Number, Err.Description)
        Err.Clear()
        Resume Resume2
Resume2:
        Application.Exit()
    End Sub

End Class
