' Loads Settings.xml from the machine-wide application data folder in one forward pass of an
' XmlTextReader. Each recognised setting goes into the form's controls, or into
' printersSettingsArray for printer elements. Each known element name selects a block that walks
' that element's attributes and maps each one to a control state, a visibility toggle or a printer
' field. Element and attribute names, and most values, are compared in lower case, so case is
' ignored. Option Strict Off lets the Object results of IIf and the string attribute values go
' into Boolean and numeric properties by implicit conversion. A missing file returns after a
' message; any other error ends the application.
Option Strict Off
Option Explicit On
Imports System.Xml
Partial Public Class Form0_Main
    Inherits System.Windows.Forms.Form

    ' *****************************************************************************************************************************
    ' ******************************************************* READ XML SETTING FILE ***********************************************
    ' *****************************************************************************************************************************
    Private Sub readLannoLiaXMLSettingFile()
        ' These paths are rebuilt on every call; the folder may be created below, but the settings
        ' file itself is never written by this method.
        Dim g_userPath, g_settingsFilePath As String
        Dim reader As Xml.XmlTextReader
        Dim parsedName As String
        Dim g_tempString As String
        ' Index into printersSettingsArray taken from the digits after the word printer in an
        ' element name; only 1 to MAX_PRINTERS_SUPPORTED is ever used.
        Dim printerNumber As Integer

        ' Any runtime error from here on abandons the rest of the parse and jumps to the handler
        ' at the end. This includes a missing file, a malformed document or a failed CInt.
        ' Controls already assigned keep the values read so far.
        On Error GoTo readLannoLiaXMLSettingFileError


        ' CommonApplicationData is the machine-wide data folder, so every user of the machine
        ' reads the same settings file.
        g_userPath = _
            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        g_userPath += "\EPSON\LannoLia"
        g_settingsFilePath = g_userPath & "\Settings.xml"
        ' Dir$ with the Directory attribute returns an empty string only when the folder does not
        ' exist, which is the only case where MkDir runs; the settings file is not created, so a
        ' first run still reaches the file-not-found branch of the handler.
        If Dir$(g_userPath, FileAttribute.Directory) = "" Then _
            MkDir(g_userPath)

        ' A missing file raises FileNotFoundException, which the VB error object reports as number
        ' 53, the case handled separately in the handler.
        reader = New Xml.XmlTextReader(g_settingsFilePath)
        ' With no resolver, DTDs or external entities referenced by the file are not fetched while
        ' reading.
        reader.XmlResolver = Nothing
        ' Only Element nodes are examined and text content is never read, so every setting must be
        ' stored as an attribute to be picked up.
        While (reader.Read())
            Select Case reader.NodeType
                Case XmlNodeType.Element
                    ' Both sides are lowered, so OPERATING and operating match alike; an element
                    ' name listed in no Case falls to Case Else, which acts only on printer
                    ' elements.
                    Select Case reader.Name.ToLower
                        Case "Operating".ToLower()
                            ' MoveToNextAttribute walks the attributes in document order and
                            ' leaves the reader on the last one; the next outer Read continues
                            ' from there to the following node.
                            If reader.AttributeCount > 0 Then
                                While reader.MoveToNextAttribute()
                                    Select Case reader.Name.ToLower
                                        Case "Mode".ToLower
                                            ' The two radio buttons are set independently, so a
                                            ' Mode value other than FreeRunning or SingleShot
                                            ' leaves both unchecked.
                                            Me.freeRunningRadioButton.Checked = IIf(reader.Value.ToLower = "FreeRunning".ToLower, True, False)
                                            Me.singleShotRadioButton.Checked = IIf(reader.Value.ToLower = "SingleShot".ToLower, True, False)

                                        Case "Language".ToLower
                                            ' Only italian, in any case, selects Italian; any
                                            ' other value, including an empty one, falls back to
                                            ' English. Index 1 and 0 of LanguageComboBox must stay
                                            ' in that order for the combo to agree with
                                            ' currentLanguage and the flags.
                                            If (reader.Value.ToLower = "italian") Then
                                                currentLanguage = languages.ITALIAN
                                                LanguageComboBox.SelectedIndex = 1
                                                LanguageUnionJackFlag.Visible = False
                                                LanguageItalianFlag.Visible = True
                                            Else
                                                currentLanguage = languages.ENGLISH
                                                LanguageComboBox.SelectedIndex = 0
                                                LanguageUnionJackFlag.Visible = True
                                                LanguageItalianFlag.Visible = False
                                            End If

                                        Case "voidReceiptEnabled".ToLower
                                            ' Operating flags follow one rule: the text true in
                                            ' any case checks the box, and any other text, such as
                                            ' yes or 1, unchecks it.
                                            Me.voidReceiptCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "closeFiscalEnabled".ToLower
                                            Me.closeFiscalReceiptCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "closeNoFiscalEnabled".ToLower
                                            Me.closeNonFiscalReceiptCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "timeSettingEnabled".ToLower
                                            Me.dateTimeSettingCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "dailyClosureEnabled".ToLower
                                            Me.dailyClosureCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "programExitEnabled".ToLower
                                            Me.programExitCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "resetPrinterBeforeElaboration".ToLower()
                                            Me.resetPrinterBeforeElaborationCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "convertToFromCodePage437".ToLower()
                                            Me.codepage437ConversionCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "InputFilePath".ToLower
                                            Me.InputFilePath.Text = reader.Value

                                        Case "InputFileName".ToLower
                                            Me.InputFileName.Text = reader.Value

                                        Case "Extension".ToLower
                                            ' As with Mode, an extension other than Xml or Txt
                                            ' leaves both radio buttons unchecked.
                                            Me.InputFileExtensionXmlRadioButton.Checked = IIf(reader.Value.ToLower = "Xml".ToLower, True, False)
                                            Me.InputFileExtensionTxtRadioButton.Checked = IIf(reader.Value.ToLower = "Txt".ToLower, True, False)

                                        Case "TxtFileFormat".ToLower
                                            Select Case reader.Value.ToLower
                                                Case "WinEcrCom".ToLower
                                                    Me.TxtFileFormatDitronRadioButton.Checked = True
                                                Case "LannoLia".ToLower
                                                    Me.TxtFileFormatDitronRadioButton.Checked = False
                                            End Select
                                            ' This assignment runs after the Select above for
                                            ' every value and so decides the final state:
                                            ' WinEcrCom in any case checks the box, while LannoLia
                                            ' and every other value uncheck it.
                                            Me.TxtFileFormatDitronRadioButton.Checked = _
                                                            IIf(reader.Value.ToLower = "WinEcrCom".ToLower, True, False)

                                        Case "Separator".ToLower
                                            ' Separator values are compared exactly, without
                                            ' lowering; a value matching none of the six
                                            ' characters, or longer than one character, leaves
                                            ' every separator button unchecked.
                                            Me.SeparatorSemiColonRadioButton.Checked = IIf(reader.Value = ";", True, False)
                                            Me.SeparatorColonRadioButton.Checked = IIf(reader.Value = ":", True, False)
                                            Me.SeparatorPipeRadioButton.Checked = IIf(reader.Value = "|", True, False)
                                            Me.SeparatorSlashRadioButton.Checked = IIf(reader.Value = "/", True, False)
                                            Me.SeparatorBackSlashRadioButton.Checked = IIf(reader.Value = "\", True, False)
                                            Me.SeparatorStarRadioButton.Checked = IIf(reader.Value = "*", True, False)

                                        Case "DeleteInputFile".ToLower()
                                            Me.deleteInputFileCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "FileCheckRequired".ToLower
                                            ' HashTypeComboBox visibility is written both here and
                                            ' by EnableFileCheck, so whichever of the two
                                            ' attributes comes later in the element decides it;
                                            ' FileCheckRequired=True followed by
                                            ' EnableFileCheck=False leaves it hidden.
                                            Me.FileSyncCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)
                                            Me.HashTypeComboBox.Visible = Me.FileSyncCheckBox.Checked
                                            Me.controlFileExtension.Visible = Me.FileSyncCheckBox.Checked
                                            Me.FileIntegrityCheckBox.Visible = Me.FileSyncCheckBox.Checked

                                        Case "EnableFileCheck".ToLower
                                            Me.FileIntegrityCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)
                                            ' lblIntegrityCheckMode follows only this flag, not
                                            ' FileCheckRequired, so it can be shown while its
                                            ' checkbox is hidden.
                                            Me.lblIntegrityCheckMode.Visible = Me.FileIntegrityCheckBox.Checked
                                            Me.HashTypeComboBox.Visible = Me.FileIntegrityCheckBox.Checked

                                        Case "CheckFileExtension".ToLower
                                            Me.controlFileExtension.Text = reader.Value

                                    End Select
                                End While
                            End If

                        Case "Display".ToLower
                            If (reader.AttributeCount > 0) Then
                                While reader.MoveToNextAttribute
                                    Select Case reader.Name.ToLower
                                        Case "MsgBox".ToLower()
                                            ' Unlike the Operating flags, this flag and the other
                                            ' Enabled-style flags below count only the word
                                            ' Enabled, in any case; a value of True unchecks the
                                            ' box.
                                            Me.enableMsgBoxCheckBox.Checked = _
                                                    IIf(reader.Value.ToLower = "Enabled".ToLower(), True, False)

                                        Case "OutputLogMsgBox".ToLower()
                                            Me.enableOutputLogMsgBoxCheckBox.Checked = _
                                                    IIf(reader.Value.ToLower = "Enabled".ToLower(), True, False)

                                        Case "RollReplaceTime".ToLower
                                            ' Val reads the leading number and ignores the rest,
                                            ' so 30 and 30s both give 30, while text with no
                                            ' leading digits gives 0.
                                            Me.paperRollReplaceTimeInSeconds.Value = Val(reader.Value)

                                        Case "PaperNearToEnd".ToLower
                                            Dim value As String
                                            value = reader.Value
                                            ' Enabled and Restricted each check the main box and
                                            ' select one radio button. Any other value only
                                            ' unchecks the box and leaves whichever radio button
                                            ' was selected before.
                                            Select Case value.ToLower
                                                Case "Enabled".ToLower
                                                    Me.enableLowPaperMsgCheckBox.Checked = True
                                                    Me.paperLowAlwaysRadioButton.Checked = True
                                                Case "Restricted".ToLower()
                                                    Me.enableLowPaperMsgCheckBox.Checked = True
                                                    Me.paperLowRestrictedRadioButton.Checked = True
                                                Case Else
                                                    Me.enableLowPaperMsgCheckBox.Checked = False
                                            End Select

                                    End Select
                                End While
                            End If

                        Case "ErrorManagement".ToLower()
                            If (reader.AttributeCount > 0) Then
                                While (reader.MoveToNextAttribute())
                                    Select Case reader.Name.ToLower
                                        Case "AutoAllVoid".ToLower()
                                            ' Only the value Enabled checks
                                            ' automaticAllVoid_not_used; other attributes of this
                                            ' element match no Case and are skipped.
                                            Me.automaticAllVoid_not_used.Checked = _
                                                    IIf(reader.Value.ToLower = "Enabled".ToLower(), True, False)
                                    End Select
                                End While
                            End If

                        Case "OutputFile".ToLower
                            If (reader.AttributeCount > 0) Then
                                While (reader.MoveToNextAttribute())
                                    Select Case reader.Name.ToLower
                                        Case "OutputFile".ToLower
                                            Me.OutputFileCheckBox.Checked = IIf(reader.Value.ToLower = "Enabled".ToLower, True, False)
                                            ' The path box and its label are shown only while
                                            ' output file writing is on; OutputFilePath is still
                                            ' loaded into the hidden box either way.
                                            Me.OutputFilePath.Visible = Me.OutputFileCheckBox.Checked
                                            Me.lblOutputFilePath.Visible = Me.OutputFileCheckBox.Checked

                                        Case "OutputFilePath".ToLower
                                            Me.OutputFilePath.Text = reader.Value

                                        Case "AppendTimestampToOutputFileName".ToLower
                                            Me.OutputFilenameTimestampCheckBox.Checked = _
                                                IIf(reader.Value.ToLower = "True".ToLower, True, False)

                                        Case "OutputFileNamePrefixSuffix".ToLower
                                            ' The value is lowered before being assigned, unlike
                                            ' OutputFilePurgeRoutineTrigger below. The prefix or
                                            ' suffix text box is shown only when the combo's
                                            ' SelectedValue afterwards reads prefix or suffix.
                                            Me.outputFilenamePrefixSuffixComboBox.SelectedValue = reader.Value.ToLower()
                                            If Me.outputFilenamePrefixSuffixComboBox.SelectedValue = "prefix" _
                                                    Or Me.outputFilenamePrefixSuffixComboBox.SelectedValue = "suffix" Then
                                                Me.outputFilePrefixSuffixTextBox.Visible = True
                                            Else
                                                Me.outputFilePrefixSuffixTextBox.Visible = False
                                            End If

                                        Case "OutputFileNamePrefixSuffixText".ToLower
                                            Me.outputFilePrefixSuffixTextBox.Text = reader.Value

                                        Case "OutputFileAgeing".ToLower
                                            Me.OutputFileAgeingCheckBox.Checked = IIf(reader.Value.ToLower = "True".ToLower, True, False)
                                            ' The three label and field pairs for retention are
                                            ' shown together only while ageing is on; their text
                                            ' is still loaded by the next two attributes either
                                            ' way.
                                            Me.lblOutputFileMaxDays.Visible = Me.OutputFileAgeingCheckBox.Checked
                                            Me.OutputFileMaxDays.Visible = Me.OutputFileAgeingCheckBox.Checked
                                            Me.lblMaxOldOutputFiles.Visible = Me.OutputFileAgeingCheckBox.Checked
                                            Me.MaxOldOutputFiles.Visible = Me.OutputFileAgeingCheckBox.Checked
                                            Me.lblPurgeOutputFiles.Visible = Me.OutputFileAgeingCheckBox.Checked
                                            Me.purgeOutputFilesComboBox.Visible = Me.OutputFileAgeingCheckBox.Checked

                                        Case "MaxOldOutputFileDaysRetention".ToLower
                                            ' Retention limits are copied as raw text; no numeric
                                            ' check is made here.
                                            Me.OutputFileMaxDays.Text = reader.Value

                                        Case "MaxNumberOfOldOutputFiles".ToLower
                                            Me.MaxOldOutputFiles.Text = reader.Value

                                        Case "OutputFilePurgeRoutineTrigger".ToLower
                                            ' Assigned as written, without lowering.
                                            Me.purgeOutputFilesComboBox.SelectedValue = reader.Value
                                    End Select
                                End While
                            End If

                        Case "LogFiles".ToLower
                            If (reader.AttributeCount > 0) Then
                                While (reader.MoveToNextAttribute())
                                    Select Case reader.Name.ToLower
                                        Case "OutputLogFile".ToLower
                                            ' Each of the four log kinds (output, input, closure
                                            ' and LannoLia) has the same shape. An Enabled flag
                                            ' shows or hides the path, name and extension boxes
                                            ' with their labels, and three text attributes are
                                            ' copied as written.
                                            Me.OutputLogFileManagementCheckBox.Checked = IIf(reader.Value.ToLower = "Enabled".ToLower, True, False)
                                            Me.OutputLogFilePath.Visible = Me.OutputLogFileManagementCheckBox.Checked
                                            Me.lblOutputLogFilePath.Visible = Me.OutputLogFileManagementCheckBox.Checked
                                            Me.lblOutputLogFileName.Visible = Me.OutputLogFileManagementCheckBox.Checked
                                            Me.OutputLogFileName.Visible = Me.OutputLogFileManagementCheckBox.Checked
                                            Me.lblOutputLogFileExt.Visible = Me.OutputLogFileManagementCheckBox.Checked
                                            Me.OutputLogFileExt.Visible = Me.OutputLogFileManagementCheckBox.Checked

                                        Case "OutputLogFilePath".ToLower
                                            Me.OutputLogFilePath.Text = reader.Value

                                        Case "OutputLogFileName".ToLower
                                            Me.OutputLogFileName.Text = reader.Value

                                        Case "OutputLogFileExt".ToLower
                                            Me.OutputLogFileExt.Text = reader.Value

                                        Case "InputLogFile".ToLower
                                            Me.InputLogFileManagementCheckBox.Checked = IIf(reader.Value.ToLower = "Enabled".ToLower, True, False)
                                            Me.lblInputLogFileName.Visible = Me.InputLogFileManagementCheckBox.Checked
                                            Me.InputLogFileName.Visible = Me.InputLogFileManagementCheckBox.Checked
                                            Me.InputLogFilePath.Visible = Me.InputLogFileManagementCheckBox.Checked
                                            Me.lblInputLogFilePath.Visible = Me.InputLogFileManagementCheckBox.Checked
                                            Me.InputLogFileExt.Visible = Me.InputLogFileManagementCheckBox.Checked
                                            Me.lblInputLogFileExt.Visible = Me.InputLogFileManagementCheckBox.Checked

                                        Case "InputLogFilePath".ToLower
                                            Me.InputLogFilePath.Text = reader.Value

                                        Case "InputLogFileName".ToLower
                                            Me.InputLogFileName.Text = reader.Value

                                        Case "InputLogFileExt".ToLower
                                            Me.InputLogFileExt.Text = reader.Value

                                        Case "ClosureLogFile".ToLower
                                            Me.ClosureLogFileManagementCheckBox.Checked = IIf(reader.Value.ToLower = "Enabled".ToLower, True, False)
                                            Me.lblClosureLogFileName.Visible = Me.ClosureLogFileManagementCheckBox.Checked
                                            Me.ClosureLogFileName.Visible = Me.ClosureLogFileManagementCheckBox.Checked
                                            Me.ClosureLogFilePath.Visible = Me.ClosureLogFileManagementCheckBox.Checked
                                            Me.lblClosureLogFilePath.Visible = Me.ClosureLogFileManagementCheckBox.Checked
                                            Me.ClosureLogFileExt.Visible = Me.ClosureLogFileManagementCheckBox.Checked
                                            Me.lblClosureLogFileExt.Visible = Me.ClosureLogFileManagementCheckBox.Checked

                                        Case "ClosureLogFilePath".ToLower
                                            Me.ClosureLogFilePath.Text = reader.Value

                                        Case "ClosureLogFileName".ToLower
                                            Me.ClosureLogFileName.Text = reader.Value

                                        Case "ClosureLogFileExt".ToLower
                                            Me.ClosureLogFileExt.Text = reader.Value

                                        Case "LannoLiaLogFile".ToLower
                                            Me.LannoLiaLogFileManagementCheckBox.Checked = IIf(reader.Value.ToLower = "Enabled".ToLower, True, False)
                                            Me.lblLannoLiaLogFileName.Visible = Me.LannoLiaLogFileManagementCheckBox.Checked
                                            Me.LannoLiaLogFileName.Visible = Me.LannoLiaLogFileManagementCheckBox.Checked
                                            Me.LannoLiaLogFilePath.Visible = Me.LannoLiaLogFileManagementCheckBox.Checked
                                            Me.lblLannoLiaLogFilePath.Visible = Me.LannoLiaLogFileManagementCheckBox.Checked
                                            Me.LannoLiaLogFileExt.Visible = Me.LannoLiaLogFileManagementCheckBox.Checked
                                            Me.lblLannoLiaLogFileExt.Visible = Me.LannoLiaLogFileManagementCheckBox.Checked

                                        Case "LannoLiaLogFilePath".ToLower
                                            Me.LannoLiaLogFilePath.Text = reader.Value

                                        Case "LannoLiaLogFileName".ToLower
                                            Me.LannoLiaLogFileName.Text = reader.Value

                                        Case "LannoLiaLogFileExt".ToLower
                                            Me.LannoLiaLogFileExt.Text = reader.Value

                                        ' LogFileSize is a single value for all four log kinds and
                                        ' is copied as text.
                                        Case "LogFileSize".ToLower
                                            Me.LogFileSize.Text = reader.Value

                                        Case "LogFileAgeing".ToLower
                                            ' Log ageing uses True rather than Enabled, as the
                                            ' output file ageing flag does.
                                            Me.LogFileAgeingCheckBox.Checked = _
                                                IIf(reader.Value.ToLower = "True".ToLower, True, False)
                                            Me.lblLogMaxDays.Visible = Me.LogFileAgeingCheckBox.Checked
                                            Me.LogMaxDays.Visible = Me.LogFileAgeingCheckBox.Checked
                                            Me.lblMaxOldLogFiles.Visible = Me.LogFileAgeingCheckBox.Checked
                                            Me.MaxOldLogFiles.Visible = Me.LogFileAgeingCheckBox.Checked

                                        Case "MaxOldLogFileDaysRetention".ToLower
                                            Me.LogMaxDays.Text = reader.Value()

                                        Case "MaxNumberOfOldLogFiles".ToLower
                                            Me.MaxOldLogFiles.Text = reader.Value()

                                    End Select
                                End While
                            End If

                        Case Else
                            ' Printer elements are recognised by name: Printer2 lowers to
                            ' printer2, removing the word printer leaves 2, and that selects
                            ' printersSettingsArray(2). A name such as PrinterA leaves A, fails
                            ' IsNumeric and is skipped.
                            If reader.Name.ToLower.StartsWith("printer") Then
                                parsedName = reader.Name.ToLower.Replace("printer", "")
                                If IsNumeric(parsedName) Then
                                    printerNumber = CInt(parsedName)

                                    ' Numbers outside 1 to MAX_PRINTERS_SUPPORTED, such as
                                    ' printer0, and printer elements without attributes are
                                    ' ignored, so the array is used from index 1.
                                    If (reader.AttributeCount > 0 And _
                                            printerNumber > 0 And printerNumber <= MAX_PRINTERS_SUPPORTED) Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name.ToLower
                                                Case "Installed".ToLower
                                                    printersSettingsArray(printerNumber).Installed = _
                                                            IIf(reader.Value.ToLower = "True".ToLower, True, False)
                                                    ' The first printer in document order whose
                                                    ' Installed is true becomes
                                                    ' firstInstalledPrinterNumber; later installed
                                                    ' printers leave it alone because it is no longer 0.
                                                    ' The variable is not reset at the start of this
                                                    ' method, so a value left from an earlier call also
                                                    ' blocks the update.
                                                    If printersSettingsArray(printerNumber).Installed And firstInstalledPrinterNumber = 0 Then
                                                        firstInstalledPrinterNumber = printerNumber

                                                    End If

                                                Case "CashId".ToLower
                                                    ' CInt raises an error on non-numeric text, which
                                                    ' takes the whole load to the handler and, since
                                                    ' that is not error 53, ends the application.
                                                    printersSettingsArray(printerNumber).cashId = CInt(reader.Value)

                                                Case "JavaPOSMode".ToLower
                                                    printersSettingsArray(printerNumber).JavaPOSMode = reader.Value

                                                Case "Communication".ToLower
                                                    ' Values are matched in upper case; a value other
                                                    ' than SERIAL, LAN or USB leaves commModality as it
                                                    ' was.
                                                    Select Case reader.Value.ToUpper
                                                        Case "SERIAL".ToUpper()
                                                            printersSettingsArray(printerNumber).commModality = _
                                                                MelreRa.enumEPS_COMM_MODALITY.COMM_SERIAL
                                                        Case "LAN".ToUpper()
                                                            printersSettingsArray(printerNumber).commModality = _
                                                                MelreRa.enumEPS_COMM_MODALITY.COMM_SOCKET
                                                        Case "USB".ToUpper()
                                                            printersSettingsArray(printerNumber).commModality = _
                                                                MelreRa.enumEPS_COMM_MODALITY.COMM_USB
                                                    End Select

                                                Case "Port".ToLower
                                                    ' Port is parsed according to the commModality
                                                    ' already stored, so Communication must come before
                                                    ' Port within the same element. If Port comes first,
                                                    ' the modality held before this element decides how
                                                    ' Port is parsed.
                                                    If printersSettingsArray(printerNumber).commModality = _
                                                        MelreRa.enumEPS_COMM_MODALITY.COMM_SERIAL Then
                                                        ' Drops the first three characters and keeps the
                                                        ' rest, so COM5 gives 5 and COM12 gives 12. The
                                                        ' number is then clamped to 1 through 20, so COM25
                                                        ' is stored as 20 and COM0 as 1. A value of three
                                                        ' characters or fewer, or with non-digits after
                                                        ' them, raises an error and goes to the handler.
                                                        g_tempString = Mid(reader.Value, 4, Len(reader.Value) - 3)
                                                        If CInt(g_tempString) < 1 Then
                                                            printersSettingsArray(printerNumber).serialCOMNumber = 1
                                                        ElseIf CInt(g_tempString) > 20 Then
                                                            printersSettingsArray(printerNumber).serialCOMNumber = 20

                                                        Else
                                                            printersSettingsArray(printerNumber).serialCOMNumber = g_tempString
                                                        End If
                                                    Else
                                                        ' For LAN and USB the whole value is stored as
                                                        ' TCPPort, with no clamping.
                                                        printersSettingsArray(printerNumber).TCPPort = reader.Value
                                                    End If

                                                Case "Address".ToLower
                                                    printersSettingsArray(printerNumber).IPAddress = reader.Value

                                                Case "BaudRate".ToLower
                                                    printersSettingsArray(printerNumber).baudRate = reader.Value

                                                ' VB Case branches do not fall through, so Parity,
                                                ' DataBit and StopBit are matched and nothing is
                                                ' stored for them; only PrinterSerialNumber reaches
                                                ' the assignment below.
                                                Case "Parity".ToLower
                                                Case "DataBit".ToLower
                                                Case "StopBit".ToLower
                                                Case "PrinterSerialNumber".ToLower
                                                    printersSettingsArray(printerNumber).serialNumber = reader.Value
                                            End Select
                                        End While
                                    End If
                                End If
                            End If
                    End Select
            End Select
        End While
        ' Reached only when the whole document was read without error.
        reader.Close()
        ' With no installed printer found, printer 1 becomes the default, the same value the
        ' missing-file branch sets.
        If firstInstalledPrinterNumber = 0 Then
            firstInstalledPrinterNumber = 1
        End If
        ' CollectingXmlData is cleared only on this success path; the missing-file branch returns
        ' with it unchanged.
        CollectingXmlData = False

        Exit Sub
        ' ******************************************************************
        '                       ERRORS HANDLER 
        '
        ' ******************************************************************
readLannoLiaXMLSettingFileError:
        Err.GetException()
        ' Number 53 is the VB runtime code for file not found, the expected case on a first run.
        Select Case (Err.Number)
            Case 53
                messageBoxText = "File Setttings.xml non trovato." & vbCrLf & vbCrLf & _
                                     "Uno nuovo sarà creato." & vbCrLf & vbCrLf & _
                                     "File Setttings.xml not found." & vbCrLf & vbCrLf & _
                                     "A new one will be created."
                ' The message box is system modal and brought to the foreground. Its text carries
                ' both Italian and English, since no language setting has been read at this point.
                MsgBox(messageBoxText, vbSystemModal + vbInformation + MsgBoxStyle.MsgBoxSetForeground)
                Err.Clear()
                ' Returns with the controls in whatever state they had before the call, apart from
                ' anything already set.
                firstInstalledPrinterNumber = 1
                Exit Sub

            Case Else
                ' Any other error, such as a malformed document or bad numeric text, is reported
                ' with its number and description and then leads to the application exiting.
                showRunTimeErrorMsgBox(ERROR_Read_XmlSettingFile, Err.Number, Err.Description)
                Err.Clear()
                ' The reader is closed here because the normal Close after the loop was skipped.
                If reader IsNot Nothing Then reader.Close()
                ' Resume also resets the error state before jumping to the exit label.
                Resume readLannoLiaXMLSettingFileExit
        End Select

readLannoLiaXMLSettingFileExit:
        ' Application.Exit returns after requesting the shutdown, so the caller still resumes once
        ' this Sub ends.
        System.Windows.Forms.Application.Exit()

    End Sub


End Class
