' Checks the folder, file-name and ageing settings entered on the main form, offering to create
' any missing folder, and then saves all settings as an indented XML document named Settings.xml
' under the machine-wide application data folder. Each failed check shows a warning in Italian or
' English, chosen by currentLanguage, and leaves the function returning False. Once the checks
' pass, the LAN printer addresses in printersSettingsArray are checked and stored back, the
' current Windows user is made owner of the settings folder, and the form's controls and printer
' slots are written out as XML attributes. Runtime errors go to one handler, which either returns
' False or reports the error and closes the application.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Security.AccessControl
Imports System.Security.Principal


Partial Public Class Form0_Main
    Inherits System.Windows.Forms.Form

#Region "    writeXmlSettingFile   "

    Private Function writeXmlSettingFile() As Boolean

        Dim tmpString As String
        Dim PrinterIPAddress As String
        Dim settingFile As String
        Dim settingFileFullName As String
        ' The account of the user running the form; it becomes the owner of the settings folder
        ' before the file is written.
        Dim windowsUser As New NTAccount(WindowsIdentity.GetCurrent().Name)

        ' From here on, any runtime error (a failed MkDir, folder security change or file write)
        ' jumps to ErrorHandler instead of propagating to the caller.
        On Error GoTo ErrorHandler
        '
        ' check if Input folder is defined
        '
        If InputFilePath.Text = "" Then
            ' Every message in this function comes in an Italian and an English version, picked by
            ' currentLanguage; any language other than ITALIAN gets the English text.
            If currentLanguage = languages.ITALIAN Then
                MsgBox("Cartella di input non specificata!", 48)
            Else
                MsgBox("Input folder non specified!", 48)
            End If
            ' The result was never assigned, so leaving here returns the Boolean default, False,
            ' and nothing is written.
            Exit Function
        Else
            ' Dir with the Directory attribute returns an empty string when nothing is found at
            ' the path, which is taken to mean the folder is missing.
            If Dir(InputFilePath.Text, FileAttribute.Directory) = "" Then
                tmpString = ""
                If currentLanguage = languages.ITALIAN Then
                    tmpString = "Cartella di input " & InputFilePath.Text & " non esiste. Vuoi crearla???"
                Else
                    tmpString = "Input file folder " & InputFilePath.Text & " does not exist. Would you like to create it???"
                End If
                ' If the user answers No, the function carries on without creating the folder;
                ' only the Yes answer calls MkDir.
                If MsgBox(tmpString, MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                    MkDir(InputFilePath.Text)
                End If
            End If
        End If
        '
        ' check if Output folder is defined
        '
        If OutputFileCheckBox.Checked = True Then
            ' An empty output path blocks saving only when output files are enabled; with output
            ' disabled, the path text is still saved as it stands.
            If OutputFilePath.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("File di Output abilitato però non è stata specificata una cartella!", 48)
                Else
                    MsgBox("Output file enabled but no folder specified!", 48)
                End If
                Exit Function
            Else
                ' Paths are compared as plain strings, so "C:\In" and "C:\In\" count as different
                ' folders and skip these clash checks.
                If OutputFilePath.Text = InputFilePath.Text Then
                    ' An empty, "*" or "*.*" search pattern would match every file in a shared
                    ' folder, so this combination always blocks saving.
                    If ((InputFileName.Text = "") Or (InputFileName.Text = "*") Or (InputFileName.Text = "*.*")) Then
                        If currentLanguage = languages.ITALIAN Then
                            MsgBox("Percorso di file di output uguale a quello di input e criterio di ricerca troppo genericoa. File di output saranno erroneamente interpretati come file di input.", 48)
                        Else
                            MsgBox("Output file path same as input folder and input file search criteria too loose. Output files will be erroneously interpreted as input files.", 48)
                        End If
                        Exit Function
                    ElseIf outputFilenamePrefixSuffixComboBox.SelectedValue <> "prefix" Then
                        If currentLanguage = languages.ITALIAN Then
                            MsgBox("Percorso di file di output uguale a quello di input senza un prefisso impostato nel file di output. File di output saranno erroneamente interpretati come file di input.", 48)
                        Else
                            MsgBox("Output file path same as input folder with no output file prefix set. Output files could be erroneously interpreted as input files.", 48)
                        End If
                        Exit Function
                    Else
                        If currentLanguage = languages.ITALIAN Then
                            ' With a prefix set, the shared folder is allowed only after the user
                            ' confirms; answering No stops the save.
                            If MsgBox("Percorso di file di output uguale a quello della cartella di input. Epson consiglia l'utilizzo di una cartella separata. Sei sicuro???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                                Exit Function
                            End If
                        Else
                            If MsgBox("Output file path same as input folder. Epson recommends using a separate folder. Are you sure???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' This existence check sits outside the output-enabled block, so the prompt appears
        ' whenever OutputFilePath names no existing folder, even with output files turned off.
        If Dir(OutputFilePath.Text, FileAttribute.Directory) = "" Then
            If currentLanguage = languages.ITALIAN Then
                If MsgBox("Cartella di Output file " & OutputFilePath.Text & " non esiste. Vuoi creala???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                    MkDir(OutputFilePath.Text)
                End If
            Else
                If MsgBox("Output file folder " & OutputFilePath.Text & " does not exist. Would you like to create it???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                    MkDir(OutputFilePath.Text)
                End If
            End If
        End If

        ' Each enabled log type below goes through the same four steps in order: a folder is
        ' required, a file name is required, a folder equal to the input folder needs
        ' confirmation, and a missing folder may be created.
        If InputLogFileManagementCheckBox.Checked = True Then
            '
            ' check if input log file folder is selected
            '
            If InputLogFilePath.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di input abilitato però non è stata specificata una cartella!", 48)
                Else
                    MsgBox("Input log file enabled but no folder specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if input log file name is selected
            '
            If InputLogFileName.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di input abilitato però non è stato specificato un filename!", 48)
                Else
                    MsgBox("Input log file enabled but no filename specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if Input log file path clash with Input File Path
            '
            If InputLogFilePath.Text = InputFilePath.Text Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Percorso di log di input uguale a quello della cartella di input. Epson consiglia l'utilizzo di una cartella separata. Sei sicuro???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                Else
                    If MsgBox("Input log file path same as input folder. Epson recommends using a separate folder. Are you sure???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                End If
            End If
            '
            ' check if input log file folder exist
            '
            If Dir(InputLogFilePath.Text, FileAttribute.Directory) = "" Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Cartella di log di input " & InputLogFilePath.Text & " non esiste. Vuoi crearla???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(InputLogFilePath.Text)
                    End If
                Else
                    If MsgBox("Input log file folder " & InputLogFilePath.Text & " does not exist. Would you like to create it???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(InputLogFilePath.Text)
                    End If
                End If
            End If
        End If

        ' The output log follows the same steps as the input log, with its own folder and name
        ' controls.
        If OutputLogFileManagementCheckBox.Checked = True Then
            '
            ' check if output log file folder is selected
            '
            If OutputLogFilePath.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di output abilitato però non è stata specificata una cartella!", 48)
                Else
                    MsgBox("Output log file enabled but no folder specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if output log file name is selected
            '
            If OutputLogFileName.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di output abilitato però non è stato specificato un filename!", 48)
                Else
                    MsgBox("Output log file enabled but no filename specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if output log file path clash with Input File Path
            '
            If OutputLogFilePath.Text = InputFilePath.Text Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Percorso di log di output uguale a quello della cartella di input. Epson consiglia l'utilizzo di una cartella separata. Sei sicuro???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                Else
                    If MsgBox("Output log file path same as input folder. Epson recommends using a separate folder. Are you sure???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                End If
            End If
            '
            ' check if output log file folder exist
            '
            If Dir(OutputLogFilePath.Text, FileAttribute.Directory) = "" Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Cartella di log di output " & OutputLogFilePath.Text & " non esiste. Vuoi crearla???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(OutputLogFilePath.Text)
                    End If
                Else
                    If MsgBox("Output log file folder " & OutputLogFilePath.Text & " does not exist. Would you like to create it???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(OutputLogFilePath.Text)
                    End If
                End If
            End If
        End If

        ' The closure log block uses "Z Report" in the Italian and English required-field messages
        ' and "Closure" in the English clash and folder messages.
        If ClosureLogFileManagementCheckBox.Checked = True Then
            '
            ' check if closure log file folder is selected
            '
            If ClosureLogFilePath.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di Z Report abilitato però non è stata specificata una cartella!", 48)
                Else
                    MsgBox("Z Report log file enabled but no folder specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if closure log file name is selected
            '
            If ClosureLogFileName.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di Z Report abilitato però non è stato specificato un filename!", 48)
                Else
                    MsgBox("Z Report log file enabled but no filename specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if closure log file path clash with Input File Path
            '
            If ClosureLogFilePath.Text = InputFilePath.Text Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Percorso di log di Z Report uguale a quello della cartella di input. Epson consiglia l'utilizzo di una cartella separata. Sei sicuro???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                Else
                    If MsgBox("Closure log file path same as input folder. Epson recommends using a separate folder. Are you sure???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                End If
            End If
            '
            ' check if closure log file folder exist
            '
            If Dir(ClosureLogFilePath.Text, FileAttribute.Directory) = "" Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Cartella di log di Z Report " & ClosureLogFilePath.Text & " non esiste. Vuoi crearla???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(ClosureLogFilePath.Text)
                    End If
                Else
                    If MsgBox("Closure log file folder " & ClosureLogFilePath.Text & " does not exist. Would you like to create it???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(ClosureLogFilePath.Text)
                    End If
                End If
            End If
        End If

        ' The program's own log follows the same steps, with its own folder and name controls.
        If LannoLiaLogFileManagementCheckBox.Checked = True Then
            '
            ' check if LannoLia log file folder is selected
            '
            If LannoLiaLogFilePath.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di LannoLia abilitato però non è stata specificata una cartella!", 48)
                Else
                    MsgBox("LannoLia log file enabled but no folder specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if LannoLia log file name is selected
            '
            If LannoLiaLogFileName.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Log di LannoLia abilitato però non è stato specificato un filename!", 48)
                Else
                    MsgBox("LannoLia log file enabled but no filename specified!", 48)
                End If
                Exit Function
            End If
            '
            ' check if LannoLia log file path clash with Input File Path
            '
            If LannoLiaLogFilePath.Text = InputFilePath.Text Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Percorso di log di LannoLia uguale a quello della cartella di input. Epson consiglia l'utilizzo di una cartella separata. Sei sicuro???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                Else
                    If MsgBox("LannoLia log file path same as input folder. Epson recommends using a separate folder. Are you sure???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.No Then
                        Exit Function
                    End If
                End If
            End If
            '
            ' check if LannoLia log file folder exist
            '
            If Dir(LannoLiaLogFilePath.Text, FileAttribute.Directory) = "" Then
                If currentLanguage = languages.ITALIAN Then
                    If MsgBox("Cartella di log di LannoLia " & LannoLiaLogFilePath.Text & " non esiste. Vuoi crearla???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(LannoLiaLogFilePath.Text)
                    End If
                Else
                    If MsgBox("LannoLia log file folder " & LannoLiaLogFilePath.Text & " does not exist. Would you like to create it???", MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                        MkDir(LannoLiaLogFilePath.Text)
                    End If
                End If
            End If
        End If
        ' Ageing limits are only checked for being non-empty; their text is saved unchanged, with
        ' no check that it is a number.
        If OutputFileAgeingCheckBox.Checked Then
            If OutputFileMaxDays.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Abilitato ageing dei file di output però non sono stati indicati max days!", 48)
                Else
                    MsgBox("Output file ageing enabled but max days not indicated!", 48)
                End If
                Exit Function
            End If
            If MaxOldOutputFiles.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Abilitato ageing dei file di output però non sono stati indicati max files!", 48)
                Else
                    MsgBox("Output file ageing enabled but max files not indicated!", 48)
                End If
                Exit Function
            End If
        End If
        ' The log ageing limits follow the same rule and are saved in the LogFiles element.
        If LogFileAgeingCheckBox.Checked Then
            If LogMaxDays.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Abilitato ageing dei file di log però non sono stati indicati max days!", 48)
                Else
                    MsgBox("Log file ageing enabled but max days not indicated!", 48)
                End If
                Exit Function
            End If
            If MaxOldLogFiles.Text = "" Then
                If currentLanguage = languages.ITALIAN Then
                    MsgBox("Abilitato ageing dei file di log però non sono stati indicati max files!", 48)
                Else
                    MsgBox("Log file ageing enabled but max files not indicated!", 48)
                End If
                Exit Function
            End If
        End If
        '
        ' check if a network printer is installed and the IP address is valid
        '
        For i As Integer = 1 To MAX_PRINTERS_SUPPORTED Step 1
            ' Only installed printers that use socket communication have their address checked;
            ' serial and other printers keep whatever IPAddress they hold.
            If (printersSettingsArray(i).Installed = True) And (printersSettingsArray(i).commModality = MelreRa.enumEPS_COMM_MODALITY.COMM_SOCKET) Then
                PrinterIPAddress = printersSettingsArray(i).IPAddress
                ' The address passes through the local PrinterIPAddress, and whatever it holds
                ' after the call is stored back into the array, so the Address attribute written
                ' later uses that value.
                If verifyAndCorrectIPAddressFormat(PrinterIPAddress, " Printer " & i) Then
                    printersSettingsArray(i).IPAddress = PrinterIPAddress
                Else
                    ' A rejected address stops the save before the settings folder or file is
                    ' touched.
                    Return False
                End If
            End If
        Next i

        ' UnicodeEncoding with its defaults is UTF-16 little-endian with a byte order mark, so the
        ' XML declaration and file content are in UTF-16.
        Dim uniEncoding As New UnicodeEncoding()

        ' CommonApplicationData is the folder shared by all users, not a per-user profile folder.
        settingFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        ' On a default Windows install this gives C:\ProgramData\EPSON\LannoLia.
        settingFile = settingFile & "\EPSON\LannoLia"

        ' dInfo is the target for applying the changed owner back onto the folder.
        Dim dInfo As DirectoryInfo = New DirectoryInfo(settingFile)
        ' The folder must already exist, because its current security descriptor is read here.
        ' Only the Owner section is read and written, so the folder's access rules are not
        ' replaced.
        ' Only Windows has folder owners to set.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            ' If the folder is missing or its owner cannot be read, the exception goes to
            ' ErrorHandler and no settings file is written.
            Dim dSecurity As DirectorySecurity = New DirectorySecurity(settingFile, AccessControlSections.Owner)
            ' Changing the owner needs rights the current user may lack; such a failure also goes
            ' to ErrorHandler.
            dSecurity.SetOwner(windowsUser)
            dInfo.SetAccessControl(dSecurity)
        End If


        ' For example, C:\ProgramData\EPSON\LannoLia\Settings.xml.
        settingFileFullName = settingFile & "\Settings.xml"

        ' The writer creates Settings.xml, or overwrites it if it exists, as soon as it is
        ' constructed.
        Dim writer As New XmlTextWriter(settingFileFullName, uniEncoding)
        '
        ' Write XML Setting file
        '
        writer.Formatting = Formatting.Indented
        ' Each nesting level is indented with three of the writer's indent characters, which are
        ' spaces by default.
        writer.Indentation = 3
        ' Writes the XML declaration first; Settings is the single root element that holds all the
        ' sections.
        writer.WriteStartDocument()
        writer.WriteStartElement("Settings")

        'Operating

        writer.WriteStartElement("Operating")

        ' Free-running mode forces the delete-input-file option on; this must come before the
        ' DeleteInputFile attribute further down, so that attribute is written as True in this
        ' mode.
        If freeRunningRadioButton.Checked Then
            writer.WriteAttributeString("Mode", "FreeRunning")
            deleteInputFileCheckBox.Checked = True
        Else
            writer.WriteAttributeString("Mode", "SingleShot")
        End If
        If currentLanguage = languages.ITALIAN Then
            writer.WriteAttributeString("Language", "ITALIAN")
        Else
            writer.WriteAttributeString("Language", "ENGLISH")
        End If
        ' The fiscal country is always written as ITALY, whatever language is selected.
        writer.WriteAttributeString("FiscalCountry", "ITALY")

        If voidReceiptCheckBox.Checked Then
            writer.WriteAttributeString("voidReceiptEnabled", "True")
        Else
            writer.WriteAttributeString("voidReceiptEnabled", "False")
        End If
        If closeFiscalReceiptCheckBox.Checked Then
            writer.WriteAttributeString("closeFiscalEnabled", "True")
        Else
            writer.WriteAttributeString("closeFiscalEnabled", "False")
        End If
        If closeNonFiscalReceiptCheckBox.Checked Then
            writer.WriteAttributeString("closeNoFiscalEnabled", "True")
        Else
            writer.WriteAttributeString("closeNoFiscalEnabled", "False")
        End If
        If dateTimeSettingCheckBox.Checked Then
            writer.WriteAttributeString("timeSettingEnabled", "True")
        Else
            writer.WriteAttributeString("timeSettingEnabled", "False")
        End If
        If dailyClosureCheckBox.Checked Then
            writer.WriteAttributeString("dailyClosureEnabled", "True")
        Else
            writer.WriteAttributeString("dailyClosureEnabled", "False")
        End If
        If programExitCheckBox.Checked Then
            writer.WriteAttributeString("programExitEnabled", "True")
        Else
            writer.WriteAttributeString("programExitEnabled", "False")
        End If
        If resetPrinterBeforeElaborationCheckBox.Checked Then
            writer.WriteAttributeString("resetPrinterBeforeElaboration", "True")
        Else
            writer.WriteAttributeString("resetPrinterBeforeElaboration", "False")
        End If

        If codepage437ConversionCheckBox.Checked Then
            writer.WriteAttributeString("convertToFromCodePage437", "True")
        Else
            writer.WriteAttributeString("convertToFromCodePage437", "False")
        End If

        writer.WriteAttributeString("InputFilePath", InputFilePath.Text)
        writer.WriteAttributeString("InputFileName", InputFileName.Text)
        ' TxtFileFormat is written only for the Txt extension; with Xml chosen, the attribute is
        ' left out entirely.
        If InputFileExtensionXmlRadioButton.Checked Then
            writer.WriteAttributeString("Extension", "Xml")
        Else
            writer.WriteAttributeString("Extension", "Txt")
            If TxtFileFormatDitronRadioButton.Checked Then
                writer.WriteAttributeString("TxtFileFormat", "WinEcrCom")
            Else
                writer.WriteAttributeString("TxtFileFormat", "LannoLia")
            End If
        End If
        ' If none of the six separator buttons is checked, no Separator attribute is written.
        If SeparatorSemiColonRadioButton.Checked Then
            writer.WriteAttributeString("Separator", ";")
        ElseIf SeparatorColonRadioButton.Checked Then
            writer.WriteAttributeString("Separator", ":")
        ElseIf SeparatorPipeRadioButton.Checked Then
            writer.WriteAttributeString("Separator", "|")
        ElseIf SeparatorSlashRadioButton.Checked Then
            writer.WriteAttributeString("Separator", "/")
        ElseIf SeparatorBackSlashRadioButton.Checked Then
            writer.WriteAttributeString("Separator", "\")
        ElseIf SeparatorStarRadioButton.Checked Then
            writer.WriteAttributeString("Separator", "*")
        End If
        If deleteInputFileCheckBox.Checked Then
            writer.WriteAttributeString("DeleteInputFile", "True")
        Else
            writer.WriteAttributeString("DeleteInputFile", "False")
        End If
        ' CheckFileExtension is written only when file sync is on; with sync off, both check flags
        ' are written as False.
        If FileSyncCheckBox.Checked Then
            writer.WriteAttributeString("FileCheckRequired", "True")
            writer.WriteAttributeString("CheckFileExtension", controlFileExtension.Text)
            If FileIntegrityCheckBox.Checked Then
                writer.WriteAttributeString("EnableFileCheck", "True")
                ' MD5 is the only check mode this code writes, and only when integrity checking is
                ' enabled.
                writer.WriteAttributeString("CheckFileMode", "MD5")
            Else
                writer.WriteAttributeString("EnableFileCheck", "False")
            End If
        Else
            writer.WriteAttributeString("FileCheckRequired", "False")
            writer.WriteAttributeString("EnableFileCheck", "False")
        End If

        writer.WriteEndElement()

        'Display
        writer.WriteStartElement("Display")
        If enableMsgBoxCheckBox.Checked Then
            writer.WriteAttributeString("MsgBox", "Enabled")
            ' With message boxes enabled, the roll replace time is always written as "80" and the
            ' numeric control is ignored; otherwise the control's value is written, for example
            ' 120 becomes "120".
            writer.WriteAttributeString("RollReplaceTime", "80")
        Else
            writer.WriteAttributeString("MsgBox", "Disabled")
            writer.WriteAttributeString("RollReplaceTime", paperRollReplaceTimeInSeconds.Value.ToString)
        End If
        If enableOutputLogMsgBoxCheckBox.Checked Then
            writer.WriteAttributeString("OutputLogMsgBox", "Enabled")
        Else
            writer.WriteAttributeString("OutputLogMsgBox", "Disabled")
        End If
        If enableLowPaperMsgCheckBox.Checked Then
            ' PaperNearToEnd has three states: Enabled when the "always" button is checked,
            ' Restricted when any other option is chosen, Disabled when the low-paper message is
            ' off.
            If paperLowAlwaysRadioButton.Checked Then
                writer.WriteAttributeString("PaperNearToEnd", "Enabled")
            Else
                writer.WriteAttributeString("PaperNearToEnd", "Restricted")
            End If
        Else
            writer.WriteAttributeString("PaperNearToEnd", "Disabled")
        End If
        writer.WriteEndElement() 'Display

        'Error management
        writer.WriteStartElement("ErrorManagement")
        ' AutoAllVoid reflects the automaticAllVoid_not_used checkbox exactly as it stands on the
        ' form.
        If automaticAllVoid_not_used.Checked Then
            writer.WriteAttributeString("AutoAllVoid", "Enabled")
        Else
            writer.WriteAttributeString("AutoAllVoid", "Disabled")
        End If
        writer.WriteEndElement() 'ErrorManagement

        'End Error management


        'Output file management
        writer.WriteStartElement("OutputFile")
        If OutputFileCheckBox.Checked Then
            writer.WriteAttributeString("OutputFile", "Enabled")
        Else
            writer.WriteAttributeString("OutputFile", "Disabled")
        End If
        ' The output path and the naming options are saved even when output files are disabled, so
        ' they are kept for the next time output is enabled.
        writer.WriteAttributeString("OutputFilePath", OutputFilePath.Text)
        If OutputFilenameTimestampCheckBox.Checked Then
            writer.WriteAttributeString("AppendTimestampToOutputFileName", "True")
        Else
            writer.WriteAttributeString("AppendTimestampToOutputFileName", "False")
        End If
        ' With Option Strict Off, the combo box's SelectedValue object is converted to a string by
        ' late binding when it is passed in.
        writer.WriteAttributeString("OutputFileNamePrefixSuffix", outputFilenamePrefixSuffixComboBox.SelectedValue)
        writer.WriteAttributeString("OutputFileNamePrefixSuffixText", outputFilePrefixSuffixTextBox.Text)
        If OutputFileAgeingCheckBox.Checked Then
            writer.WriteAttributeString("OutputFileAgeing", "True")
        Else
            writer.WriteAttributeString("OutputFileAgeing", "False")
        End If
        ' The ageing limits are saved whether or not ageing is enabled; an empty text gives an
        ' empty attribute.
        writer.WriteAttributeString("MaxOldOutputFileDaysRetention", OutputFileMaxDays.Text)
        writer.WriteAttributeString("MaxNumberOfOldOutputFiles", MaxOldOutputFiles.Text)
        writer.WriteAttributeString("OutputFilePurgeRoutineTrigger", purgeOutputFilesComboBox.SelectedValue)
        writer.WriteEndElement() 'Output file

        'Log file management
        writer.WriteStartElement("LogFiles")
        If InputLogFileManagementCheckBox.Checked Then
            writer.WriteAttributeString("InputLogFile", "Enabled")
        Else
            writer.WriteAttributeString("InputLogFile", "Disabled")
        End If
        ' Each log keeps its enabled flag, path, name and extension, even when that log is
        ' disabled.
        writer.WriteAttributeString("InputLogFilePath", InputLogFilePath.Text)
        writer.WriteAttributeString("InputLogFileName", InputLogFileName.Text)
        writer.WriteAttributeString("InputLogFileExt", InputLogFileExt.Text)
        If OutputLogFileManagementCheckBox.Checked Then
            writer.WriteAttributeString("OutputLogFile", "Enabled")
        Else
            writer.WriteAttributeString("OutputLogFile", "Disabled")
        End If
        writer.WriteAttributeString("OutputLogFilePath", OutputLogFilePath.Text)
        writer.WriteAttributeString("OutputLogFileName", OutputLogFileName.Text)
        writer.WriteAttributeString("OutputLogFileExt", OutputLogFileExt.Text)
        If ClosureLogFileManagementCheckBox.Checked Then
            writer.WriteAttributeString("ClosureLogFile", "Enabled")
        Else
            writer.WriteAttributeString("ClosureLogFile", "Disabled")
        End If
        writer.WriteAttributeString("ClosureLogFilePath", ClosureLogFilePath.Text)
        writer.WriteAttributeString("ClosureLogFileName", ClosureLogFileName.Text)
        writer.WriteAttributeString("ClosureLogFileExt", ClosureLogFileExt.Text)
        If LannoLiaLogFileManagementCheckBox.Checked Then
            writer.WriteAttributeString("LannoLiaLogFile", "Enabled")
        Else
            writer.WriteAttributeString("LannoLiaLogFile", "Disabled")
        End If
        writer.WriteAttributeString("LannoLiaLogFilePath", LannoLiaLogFilePath.Text)
        writer.WriteAttributeString("LannoLiaLogFileName", LannoLiaLogFileName.Text)
        writer.WriteAttributeString("LannoLiaLogFileExt", LannoLiaLogFileExt.Text)
        ' A single LogFileSize value is written for all four log types.
        writer.WriteAttributeString("LogFileSize", LogFileSize.Text)
        If LogFileAgeingCheckBox.Checked Then
            writer.WriteAttributeString("LogFileAgeing", "True")
        Else
            writer.WriteAttributeString("LogFileAgeing", "False")
        End If
        writer.WriteAttributeString("MaxOldLogFileDaysRetention", LogMaxDays.Text)
        writer.WriteAttributeString("MaxNumberOfOldLogFiles", MaxOldLogFiles.Text)
        writer.WriteEndElement() 'Log file

        ' Every printer slot from 1 to MAX_PRINTERS_SUPPORTED gets its own element, Printer1,
        ' Printer2 and so on, whether or not a printer is installed there.
        For i As Integer = 1 To MAX_PRINTERS_SUPPORTED Step 1
            writer.WriteStartElement("Printer" & i)
            If printersSettingsArray(i).Installed Then
                writer.WriteAttributeString("Installed", "True")
            Else
                writer.WriteAttributeString("Installed", "False")
            End If
            ' Option Strict Off lets non-string fields such as cashId be converted implicitly to
            ' attribute text.
            writer.WriteAttributeString("CashId", printersSettingsArray(i).cashId)
            writer.WriteAttributeString("JavaPOSMode", printersSettingsArray(i).JavaPOSMode)
            If printersSettingsArray(i).commModality = MelreRa.enumEPS_COMM_MODALITY.COMM_SERIAL Then
                writer.WriteAttributeString("Communication", "Serial")
                ' The port name is "COM" followed by the stored number, so serialCOMNumber 3 gives
                ' "COM3".
                tmpString = "COM" & printersSettingsArray(i).serialCOMNumber
                writer.WriteAttributeString("Port", tmpString)
            ElseIf printersSettingsArray(i).commModality = MelreRa.enumEPS_COMM_MODALITY.COMM_SOCKET Then
                writer.WriteAttributeString("Communication", "LAN")
                ' LAN printers store their TCP port in Port, while the address goes in the
                ' separate Address attribute below.
                writer.WriteAttributeString("Port", printersSettingsArray(i).TCPPort)
            Else
                ' Any mode other than COMM_SERIAL or COMM_SOCKET is saved as USB and gets no Port
                ' attribute.
                writer.WriteAttributeString("Communication", "USB")
            End If
            ' Address and BaudRate are written for every communication mode, not only the modes
            ' that use them.
            writer.WriteAttributeString("Address", printersSettingsArray(i).IPAddress)
            writer.WriteAttributeString("BaudRate", printersSettingsArray(i).baudRate)
            ' The serial number is saved in upper case, so "ab12" is written as "AB12".
            writer.WriteAttributeString("PrinterSerialNumber", printersSettingsArray(i).serialNumber.ToUpper)

            writer.WriteEndElement()  'Printer
        Next i

        writer.WriteEndElement() 'Settings

        ' Close flushes and releases the file, so Settings.xml is complete before the confirmation
        ' message appears.
        writer.Close()
        If currentLanguage = languages.ITALIAN Then
            MsgBox("File Settings.xml salvato nella seguente cartella:" & vbCrLf & vbCrLf & settingFile, MsgBoxStyle.Information + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground)
        Else
            MsgBox("File Settings.xml saved in the following folder:" & vbCrLf & vbCrLf & settingFile, MsgBoxStyle.Information + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground)
        End If

        ' This return keeps a successful run from falling through into the error handler below.
        Return True


ErrorHandler:
        ' Err.GetException takes the exception behind the current error.
        Dim ex As Exception = Err.GetException()
        ' The writer is Nothing if the error came before the file was opened; otherwise it is
        ' closed so the file is not left locked.
        If writer IsNot Nothing Then writer.Close()

        ' Error number 5 is reported as a limited-user permission problem, and the function
        ' returns False while the application keeps running.
        If Err.Number = 5 Then
            Dim Msg As String
            If currentLanguage = languages.ITALIAN Then
                Msg = "Utente Limitato" & vbCrLf & "Non ha l'autorizzazione per l'operazione richiesta."
            Else
                Msg = "Limited User" & vbCrLf & "Is not allowed to perform the required operation."
            End If
            MsgBox(Msg, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground)
            Err.Clear()
            Return False
        Else
            ' Any other error is reported with its number and description, and the handler then
            ' moves on to closing the application.
            showRunTimeErrorMsgBox(ERROR_Write_XmlSettingFile, Err.Number, Err.Description)
            Err.Clear()
            Resume ExitHere
        End If

ExitHere:
        ' Reached only from the error handler; Application.Exit closes the application's forms.
        Application.Exit()
        ' The result is still unassigned here, so the function returns False.
        Exit Function


    End Function

#End Region

End Class
