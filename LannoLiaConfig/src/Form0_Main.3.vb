Partial Public Class Form0_Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form0_Main))
        Me.enableMsgBoxCheckBox = New System.Windows.Forms.CheckBox
        Me.ExitButton = New System.Windows.Forms.Button
        Me.saveButton = New System.Windows.Forms.Button
        Me.enableLowPaperMsgCheckBox = New System.Windows.Forms.CheckBox
        Me.automaticAllVoid_not_used = New System.Windows.Forms.CheckBox
        Me.closeFiscalReceiptCheckBox = New System.Windows.Forms.CheckBox
        Me.voidReceiptCheckBox = New System.Windows.Forms.CheckBox
        Me.dateTimeSettingCheckBox = New System.Windows.Forms.CheckBox
        Me.upperTabControl = New System.Windows.Forms.TabControl
        Me.countryOptionsTabPage = New System.Windows.Forms.TabPage
        Me.countryGroupBox = New System.Windows.Forms.GroupBox
        Me.countryComboBox = New System.Windows.Forms.ComboBox
        Me.countryItalianFlag = New System.Windows.Forms.PictureBox
        Me.LanguageGroupBox = New System.Windows.Forms.GroupBox
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox
        Me.LanguageUnionJackFlag = New System.Windows.Forms.PictureBox
        Me.LanguageItalianFlag = New System.Windows.Forms.PictureBox
        Me.operatingSetupTabPage = New System.Windows.Forms.TabPage
        Me.codepage437ConversionCheckBox = New System.Windows.Forms.CheckBox
        Me.resetPrinterBeforeElaborationCheckBox = New System.Windows.Forms.CheckBox
        Me.OperatingModeGroupBox = New System.Windows.Forms.GroupBox
        Me.freeRunningRadioButton = New System.Windows.Forms.RadioButton
        Me.singleShotRadioButton = New System.Windows.Forms.RadioButton
        Me.errorManagementTabPage = New System.Windows.Forms.TabPage
        Me.enableOutputLogMsgBoxCheckBox = New System.Windows.Forms.CheckBox
        Me.lblPaperRollReplaceTime = New System.Windows.Forms.Label
        Me.paperRollReplaceTimeInSeconds = New System.Windows.Forms.NumericUpDown
        Me.paperLowGroupBox = New System.Windows.Forms.GroupBox
        Me.paperLowAlwaysRadioButton = New System.Windows.Forms.RadioButton
        Me.paperLowRestrictedRadioButton = New System.Windows.Forms.RadioButton
        Me.enableControlPanelButtonsTabPage = New System.Windows.Forms.TabPage
        Me.programExitCheckBox = New System.Windows.Forms.CheckBox
        Me.closeNonFiscalReceiptCheckBox = New System.Windows.Forms.CheckBox
        Me.dailyClosureCheckBox = New System.Windows.Forms.CheckBox
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.saveTimeInterval = New System.Windows.Forms.Timer(Me.components)
        Me.AxEpsonFPControl = New AxMelreRa.AxMivolixFPControl
        Me.PrintersTabPage = New System.Windows.Forms.TabPage
        Me.lblPrinterNum = New System.Windows.Forms.Label
        Me.NumericUpDownPrinterNum = New System.Windows.Forms.NumericUpDown
        Me.PrinterInstalledCheckBox = New System.Windows.Forms.CheckBox
        Me.PrinterJavaPOSModeCheckBox = New System.Windows.Forms.CheckBox
        Me.PrinterTCPPortGroupBox = New System.Windows.Forms.GroupBox
        Me.PrinterTCPPortTextBox = New System.Windows.Forms.TextBox
        Me.PrinterSerialPortGroupBox = New System.Windows.Forms.GroupBox
        Me.lblPrinterCOM = New System.Windows.Forms.Label
        Me.PrinterSerialPortNumber = New System.Windows.Forms.NumericUpDown
        Me.PrinterBaudRateGroupBox = New System.Windows.Forms.GroupBox
        Me.Printer_115200 = New System.Windows.Forms.RadioButton
        Me.Printer_57600 = New System.Windows.Forms.RadioButton
        Me.Printer_38400 = New System.Windows.Forms.RadioButton
        Me.Printer_19200 = New System.Windows.Forms.RadioButton
        Me.Printer_9600 = New System.Windows.Forms.RadioButton
        Me.Printer_4800 = New System.Windows.Forms.RadioButton
        Me.Printer_2400 = New System.Windows.Forms.RadioButton
        Me.PrinterUSBGroupBox = New System.Windows.Forms.GroupBox
        Me.lblPrinterSerialNumber = New System.Windows.Forms.Label
        Me.PrinterSerialNumberTextBox = New System.Windows.Forms.TextBox
        Me.PrinterCommChannelGroupBox = New System.Windows.Forms.GroupBox
        Me.PrinterUSBRadioButton = New System.Windows.Forms.RadioButton
        Me.PrinterLANRadioButton = New System.Windows.Forms.RadioButton
        Me.PrinterSerialCOMRadioButton = New System.Windows.Forms.RadioButton
        Me.PrinterIPAddressGroupBox = New System.Windows.Forms.GroupBox
        Me.PrinterIPAddressTextBox = New System.Windows.Forms.TextBox
        Me.PrinterCommunicationTestButton = New System.Windows.Forms.Button
        Me.noSetUpMessage = New System.Windows.Forms.Label
        Me.PrinterCashRegisterIDGroupBox = New System.Windows.Forms.GroupBox
        Me.PrinterCashRegisterIDTextBox = New System.Windows.Forms.TextBox
        Me.PrinterModelGroupBox = New System.Windows.Forms.GroupBox
        Me.LogOptionsTabPage = New System.Windows.Forms.TabPage
        Me.LannoLiaLogGroupBox = New System.Windows.Forms.GroupBox
        Me.lblLannoLiaLogFileExt = New System.Windows.Forms.Label
        Me.LannoLiaLogFileExt = New System.Windows.Forms.TextBox
        Me.lblLannoLiaLogFilePath = New System.Windows.Forms.Label
        Me.LannoLiaLogFileName = New System.Windows.Forms.TextBox
        Me.LannoLiaLogFilePath = New System.Windows.Forms.TextBox
        Me.LannoLiaLogFileManagementCheckBox = New System.Windows.Forms.CheckBox
        Me.lblLannoLiaLogFileName = New System.Windows.Forms.Label
        Me.LogFileSize = New System.Windows.Forms.TextBox
        Me.lblLogFileSize = New System.Windows.Forms.Label
        Me.InputLogGroupBox = New System.Windows.Forms.GroupBox
        Me.lblInputLogFileExt = New System.Windows.Forms.Label
        Me.InputLogFileExt = New System.Windows.Forms.TextBox
        Me.lblInputLogFilePath = New System.Windows.Forms.Label
        Me.InputLogFileName = New System.Windows.Forms.TextBox
        Me.InputLogFilePath = New System.Windows.Forms.TextBox
        Me.InputLogFileManagementCheckBox = New System.Windows.Forms.CheckBox
        Me.lblInputLogFileName = New System.Windows.Forms.Label
        Me.OutputLogGroupBox = New System.Windows.Forms.GroupBox
        Me.lblOutputLogFileExt = New System.Windows.Forms.Label
        Me.OutputLogFileExt = New System.Windows.Forms.TextBox
        Me.lblOutputLogFilePath = New System.Windows.Forms.Label
        Me.OutputLogFileName = New System.Windows.Forms.TextBox
        Me.OutputLogFilePath = New System.Windows.Forms.TextBox
        Me.OutputLogFileManagementCheckBox = New System.Windows.Forms.CheckBox
        Me.lblOutputLogFileName = New System.Windows.Forms.Label
        Me.LogFileAgeingGroupBox = New System.Windows.Forms.GroupBox
        Me.MaxOldLogFiles = New System.Windows.Forms.TextBox
        Me.lblMaxOldLogFiles = New System.Windows.Forms.Label
        Me.LogMaxDays = New System.Windows.Forms.TextBox
        Me.lblLogMaxDays = New System.Windows.Forms.Label
        Me.LogFileAgeingCheckBox = New System.Windows.Forms.CheckBox
        Me.ZRepLogGroupBox = New System.Windows.Forms.GroupBox
        Me.lblClosureLogFileExt = New System.Windows.Forms.Label
        Me.ClosureLogFileExt = New System.Windows.Forms.TextBox
        Me.lblClosureLogFilePath = New System.Windows.Forms.Label
        Me.ClosureLogFileName = New System.Windows.Forms.TextBox
        Me.ClosureLogFilePath = New System.Windows.Forms.TextBox
        Me.ClosureLogFileManagementCheckBox = New System.Windows.Forms.CheckBox
        Me.lblClosureLogFileName = New System.Windows.Forms.Label
        Me.OutputFileOptionsTabPage = New System.Windows.Forms.TabPage
        Me.OutputFilenamePrefixSuffixGroupBox = New System.Windows.Forms.GroupBox
        Me.outputFilePrefixSuffixTextBox = New System.Windows.Forms.TextBox
        Me.outputFilenamePrefixSuffixComboBox = New System.Windows.Forms.ComboBox
        Me.OutputFilenameTimestampGroupBox = New System.Windows.Forms.GroupBox
        Me.OutputFilenameTimestampCheckBox = New System.Windows.Forms.CheckBox
        Me.OutputFileAgeingGroupBox = New System.Windows.Forms.GroupBox
        Me.purgeOutputFilesComboBox = New System.Windows.Forms.ComboBox
        Me.lblPurgeOutputFiles = New System.Windows.Forms.Label
        Me.MaxOldOutputFiles = New System.Windows.Forms.TextBox
        Me.lblMaxOldOutputFiles = New System.Windows.Forms.Label
        Me.OutputFileMaxDays = New System.Windows.Forms.TextBox
        Me.lblOutputFileMaxDays = New System.Windows.Forms.Label
        Me.OutputFileAgeingCheckBox = New System.Windows.Forms.CheckBox
        Me.dailyTransferGroupBox = New System.Windows.Forms.GroupBox
        Me.lblDailyTransferPath = New System.Windows.Forms.Label
        Me.dailyTransferPath = New System.Windows.Forms.TextBox
        Me.OutputFileGroupBox = New System.Windows.Forms.GroupBox
        Me.lblOutputFilePath = New System.Windows.Forms.Label
        Me.OutputFilePath = New System.Windows.Forms.TextBox
        Me.OutputFileCheckBox = New System.Windows.Forms.CheckBox
        Me.InputFileOptionsTabPage = New System.Windows.Forms.TabPage
        Me.InputFileTxtFormatGroupBox = New System.Windows.Forms.GroupBox
        Me.TxtFileFormatDitronRadioButton = New System.Windows.Forms.RadioButton
        Me.TxtFileFormatEpsonRadioButton = New System.Windows.Forms.RadioButton
        Me.InputFilePath = New System.Windows.Forms.TextBox
        Me.FileSyncIntGroupBox = New System.Windows.Forms.GroupBox
        Me.controlFileExtension = New System.Windows.Forms.TextBox
        Me.FileSyncCheckBox = New System.Windows.Forms.CheckBox
        Me.lblControlFileExtension = New System.Windows.Forms.Label
        Me.lblIntegrityCheckMode = New System.Windows.Forms.Label
        Me.HashTypeComboBox = New System.Windows.Forms.ComboBox
        Me.FileIntegrityCheckBox = New System.Windows.Forms.CheckBox
        Me.lblInputFilePath = New System.Windows.Forms.Label
        Me.InputFileName = New System.Windows.Forms.TextBox
        Me.TxtFileFieldSeparatorsGroupBox = New System.Windows.Forms.GroupBox
        Me.SeparatorStarRadioButton = New System.Windows.Forms.RadioButton
        Me.SeparatorBackSlashRadioButton = New System.Windows.Forms.RadioButton
        Me.SeparatorSlashRadioButton = New System.Windows.Forms.RadioButton
        Me.SeparatorPipeRadioButton = New System.Windows.Forms.RadioButton
        Me.SeparatorColonRadioButton = New System.Windows.Forms.RadioButton
        Me.SeparatorSemiColonRadioButton = New System.Windows.Forms.RadioButton
        Me.InputFileExtensionGroupBox = New System.Windows.Forms.GroupBox
        Me.InputFileExtensionTxtRadioButton = New System.Windows.Forms.RadioButton
        Me.InputFileExtensionXmlRadioButton = New System.Windows.Forms.RadioButton
        Me.deleteInputFileCheckBox = New System.Windows.Forms.CheckBox
        Me.lblInputFileName = New System.Windows.Forms.Label
        Me.lowerTabControl = New System.Windows.Forms.TabControl
        Me.upperTabControl.SuspendLayout()
        Me.countryOptionsTabPage.SuspendLayout()
        Me.countryGroupBox.SuspendLayout()
        CType(Me.countryItalianFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LanguageGroupBox.SuspendLayout()
        CType(Me.LanguageUnionJackFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LanguageItalianFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.operatingSetupTabPage.SuspendLayout()
        Me.OperatingModeGroupBox.SuspendLayout()
        Me.errorManagementTabPage.SuspendLayout()
        CType(Me.paperRollReplaceTimeInSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.paperLowGroupBox.SuspendLayout()
        Me.enableControlPanelButtonsTabPage.SuspendLayout()
        CType(Me.AxEpsonFPControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrintersTabPage.SuspendLayout()
        CType(Me.NumericUpDownPrinterNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrinterTCPPortGroupBox.SuspendLayout()
        Me.PrinterSerialPortGroupBox.SuspendLayout()
        CType(Me.PrinterSerialPortNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrinterBaudRateGroupBox.SuspendLayout()
        Me.PrinterUSBGroupBox.SuspendLayout()
        Me.PrinterCommChannelGroupBox.SuspendLayout()
        Me.PrinterIPAddressGroupBox.SuspendLayout()
        Me.PrinterCashRegisterIDGroupBox.SuspendLayout()
        Me.LogOptionsTabPage.SuspendLayout()
        Me.LannoLiaLogGroupBox.SuspendLayout()
        Me.InputLogGroupBox.SuspendLayout()
        Me.OutputLogGroupBox.SuspendLayout()
        Me.LogFileAgeingGroupBox.SuspendLayout()
        Me.ZRepLogGroupBox.SuspendLayout()
        Me.OutputFileOptionsTabPage.SuspendLayout()
        Me.OutputFilenamePrefixSuffixGroupBox.SuspendLayout()
        Me.OutputFilenameTimestampGroupBox.SuspendLayout()
        Me.OutputFileAgeingGroupBox.SuspendLayout()
        Me.dailyTransferGroupBox.SuspendLayout()
        Me.OutputFileGroupBox.SuspendLayout()
        Me.InputFileOptionsTabPage.SuspendLayout()
        Me.InputFileTxtFormatGroupBox.SuspendLayout()
        Me.FileSyncIntGroupBox.SuspendLayout()
        Me.TxtFileFieldSeparatorsGroupBox.SuspendLayout()
        Me.InputFileExtensionGroupBox.SuspendLayout()
        Me.lowerTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'enableMsgBoxCheckBox
        '
        Me.enableMsgBoxCheckBox.Location = New System.Drawing.Point(11, 8)
        Me.enableMsgBoxCheckBox.Name = "enableMsgBoxCheckBox"
        Me.enableMsgBoxCheckBox.Size = New System.Drawing.Size(160, 16)
        Me.enableMsgBoxCheckBox.TabIndex = 4
        Me.enableMsgBoxCheckBox.Text = "Enable Message Boxes"
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(511, 497)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(104, 32)
        Me.ExitButton.TabIndex = 9
        Me.ExitButton.Text = "EXIT"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'saveButton
        '
        Me.saveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.saveButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.saveButton.Location = New System.Drawing.Point(317, 497)
        Me.saveButton.Name = "saveButton"
        Me.saveButton.Size = New System.Drawing.Size(104, 32)
        Me.saveButton.TabIndex = MAX_PRINTERS_SUPPORTED
        Me.saveButton.Text = "SAVE"
        Me.saveButton.UseVisualStyleBackColor = False
        '
        'enableLowPaperMsgCheckBox
        '
        Me.enableLowPaperMsgCheckBox.Location = New System.Drawing.Point(3, 11)
        Me.enableLowPaperMsgCheckBox.Name = "enableLowPaperMsgCheckBox"
        Me.enableLowPaperMsgCheckBox.Size = New System.Drawing.Size(250, 16)
        Me.enableLowPaperMsgCheckBox.TabIndex = 19
        Me.enableLowPaperMsgCheckBox.Text = "Enable Paper Low Messages"
        Me.enableLowPaperMsgCheckBox.Visible = False
        '
        'automaticAllVoid_not_used
        '
        Me.automaticAllVoid_not_used.Location = New System.Drawing.Point(632, 8)
        Me.automaticAllVoid_not_used.Name = "automaticAllVoid_not_used"
        Me.automaticAllVoid_not_used.Size = New System.Drawing.Size(63, 16)
        Me.automaticAllVoid_not_used.TabIndex = 0
        Me.automaticAllVoid_not_used.Text = "Automatic All Void in Case of Error"
        Me.automaticAllVoid_not_used.Visible = False
        '
        'closeFiscalReceiptCheckBox
        '
        Me.closeFiscalReceiptCheckBox.Location = New System.Drawing.Point(160, 18)
        Me.closeFiscalReceiptCheckBox.Name = "closeFiscalReceiptCheckBox"
        Me.closeFiscalReceiptCheckBox.Size = New System.Drawing.Size(144, 16)
        Me.closeFiscalReceiptCheckBox.TabIndex = 0
        Me.closeFiscalReceiptCheckBox.Text = "Close Fiscal Receipt"
        '
        'voidReceiptCheckBox
        '
        Me.voidReceiptCheckBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.voidReceiptCheckBox.Location = New System.Drawing.Point(24, 52)
        Me.voidReceiptCheckBox.Name = "voidReceiptCheckBox"
        Me.voidReceiptCheckBox.Size = New System.Drawing.Size(104, 16)
        Me.voidReceiptCheckBox.TabIndex = 4
        Me.voidReceiptCheckBox.Text = "Void Receipt"
        Me.voidReceiptCheckBox.UseVisualStyleBackColor = False
        '
        'dateTimeSettingCheckBox
        '
        Me.dateTimeSettingCheckBox.Location = New System.Drawing.Point(344, 52)
        Me.dateTimeSettingCheckBox.Name = "dateTimeSettingCheckBox"
        Me.dateTimeSettingCheckBox.Size = New System.Drawing.Size(136, 16)
        Me.dateTimeSettingCheckBox.TabIndex = 19
        Me.dateTimeSettingCheckBox.Text = "Printer Clock Setup"
        '
        'upperTabControl
        '
        Me.upperTabControl.Controls.Add(Me.countryOptionsTabPage)
        Me.upperTabControl.Controls.Add(Me.operatingSetupTabPage)
        Me.upperTabControl.Controls.Add(Me.errorManagementTabPage)
        Me.upperTabControl.Controls.Add(Me.enableControlPanelButtonsTabPage)
        Me.upperTabControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.upperTabControl.Location = New System.Drawing.Point(8, 1)
        Me.upperTabControl.Name = "upperTabControl"
        Me.upperTabControl.SelectedIndex = 0
        Me.upperTabControl.Size = New System.Drawing.Size(712, 115)
        Me.upperTabControl.TabIndex = 16
        '
        'countryOptionsTabPage
        '
        Me.countryOptionsTabPage.Controls.Add(Me.countryGroupBox)
        Me.countryOptionsTabPage.Controls.Add(Me.LanguageGroupBox)
        Me.countryOptionsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.countryOptionsTabPage.Name = "countryOptionsTabPage"
        Me.countryOptionsTabPage.Size = New System.Drawing.Size(704, 89)
        Me.countryOptionsTabPage.TabIndex = 4
        Me.countryOptionsTabPage.Text = "Country Options"
        '
        'countryGroupBox
        '
        Me.countryGroupBox.Controls.Add(Me.countryComboBox)
        Me.countryGroupBox.Controls.Add(Me.countryItalianFlag)
        Me.countryGroupBox.Location = New System.Drawing.Point(8, MAX_PRINTERS_SUPPORTED)
        Me.countryGroupBox.Name = "countryGroupBox"
        Me.countryGroupBox.Size = New System.Drawing.Size(200, 64)
        Me.countryGroupBox.TabIndex = 9
        Me.countryGroupBox.TabStop = False
        Me.countryGroupBox.Text = "Fiscal Country"
        '
        'countryComboBox
        '
        Me.countryComboBox.Location = New System.Drawing.Point(8, 24)
        Me.countryComboBox.Name = "countryComboBox"
        Me.countryComboBox.Size = New System.Drawing.Size(80, 21)
        Me.countryComboBox.TabIndex = 6
        Me.countryComboBox.Text = "Italy"
        '
        'countryItalianFlag
        '
        Me.countryItalianFlag.Image = CType(resources.GetObject("countryItalianFlag.Image"), System.Drawing.Image)
        Me.countryItalianFlag.Location = New System.Drawing.Point(120, 16)
        Me.countryItalianFlag.Name = "countryItalianFlag"
        Me.countryItalianFlag.Size = New System.Drawing.Size(60, 40)
        Me.countryItalianFlag.TabIndex = 3
        Me.countryItalianFlag.TabStop = False
        '
        'LanguageGroupBox
        '
        Me.LanguageGroupBox.Controls.Add(Me.LanguageComboBox)
        Me.LanguageGroupBox.Controls.Add(Me.LanguageUnionJackFlag)
        Me.LanguageGroupBox.Controls.Add(Me.LanguageItalianFlag)
        Me.LanguageGroupBox.Location = New System.Drawing.Point(232, MAX_PRINTERS_SUPPORTED)
        Me.LanguageGroupBox.Name = "LanguageGroupBox"
        Me.LanguageGroupBox.Size = New System.Drawing.Size(200, 64)
        Me.LanguageGroupBox.TabIndex = 8
        Me.LanguageGroupBox.TabStop = False
        Me.LanguageGroupBox.Text = "Language"
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.Location = New System.Drawing.Point(8, 24)
        Me.LanguageComboBox.Name = "LanguageComboBox"
        Me.LanguageComboBox.Size = New System.Drawing.Size(80, 21)
        Me.LanguageComboBox.TabIndex = 6
        Me.LanguageComboBox.Text = "English"
        '
        'LanguageUnionJackFlag
        '
        Me.LanguageUnionJackFlag.Image = CType(resources.GetObject("LanguageUnionJackFlag.Image"), System.Drawing.Image)
        Me.LanguageUnionJackFlag.Location = New System.Drawing.Point(102, 16)
        Me.LanguageUnionJackFlag.Name = "LanguageUnionJackFlag"
        Me.LanguageUnionJackFlag.Size = New System.Drawing.Size(80, 40)
        Me.LanguageUnionJackFlag.TabIndex = 4
        Me.LanguageUnionJackFlag.TabStop = False
        '
        'LanguageItalianFlag
        '
        Me.LanguageItalianFlag.Image = CType(resources.GetObject("LanguageItalianFlag.Image"), System.Drawing.Image)
        Me.LanguageItalianFlag.Location = New System.Drawing.Point(102, 16)
        Me.LanguageItalianFlag.Name = "LanguageItalianFlag"
        Me.LanguageItalianFlag.Size = New System.Drawing.Size(72, 40)
        Me.LanguageItalianFlag.TabIndex = 3
        Me.LanguageItalianFlag.TabStop = False
        '
        'operatingSetupTabPage
        '
        Me.operatingSetupTabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.operatingSetupTabPage.Controls.Add(Me.codepage437ConversionCheckBox)
        Me.operatingSetupTabPage.Controls.Add(Me.resetPrinterBeforeElaborationCheckBox)
        Me.operatingSetupTabPage.Controls.Add(Me.OperatingModeGroupBox)
        Me.operatingSetupTabPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.operatingSetupTabPage.Location = New System.Drawing.Point(4, 22)
        Me.operatingSetupTabPage.Name = "operatingSetupTabPage"
        Me.operatingSetupTabPage.Size = New System.Drawing.Size(704, 89)
        Me.operatingSetupTabPage.TabIndex = 0
        Me.operatingSetupTabPage.Text = "Operating Setup"
        '
        'codepage437ConversionCheckBox
        '
        Me.codepage437ConversionCheckBox.Location = New System.Drawing.Point(416, 44)
        Me.codepage437ConversionCheckBox.Name = "codepage437ConversionCheckBox"
        Me.codepage437ConversionCheckBox.Size = New System.Drawing.Size(212, 24)
        Me.codepage437ConversionCheckBox.TabIndex = 9
        Me.codepage437ConversionCheckBox.Text = "Codepage 437 Conversion"
        '
        'resetPrinterBeforeElaborationCheckBox
        '
        Me.resetPrinterBeforeElaborationCheckBox.Location = New System.Drawing.Point(416, 12)
        Me.resetPrinterBeforeElaborationCheckBox.Name = "resetPrinterBeforeElaborationCheckBox"
        Me.resetPrinterBeforeElaborationCheckBox.Size = New System.Drawing.Size(212, 24)
        Me.resetPrinterBeforeElaborationCheckBox.TabIndex = 8
        Me.resetPrinterBeforeElaborationCheckBox.Text = "Reset Printer Before Elaboration"
        '
        'OperatingModeGroupBox
        '
        Me.OperatingModeGroupBox.Controls.Add(Me.freeRunningRadioButton)
        Me.OperatingModeGroupBox.Controls.Add(Me.singleShotRadioButton)
        Me.OperatingModeGroupBox.Location = New System.Drawing.Point(16, 20)
        Me.OperatingModeGroupBox.Name = "OperatingModeGroupBox"
        Me.OperatingModeGroupBox.Size = New System.Drawing.Size(368, 56)
        Me.OperatingModeGroupBox.TabIndex = 7
        Me.OperatingModeGroupBox.TabStop = False
        Me.OperatingModeGroupBox.Text = "Operating Mode"
        '
        'freeRunningRadioButton
        '
        Me.freeRunningRadioButton.Location = New System.Drawing.Point(8, 24)
        Me.freeRunningRadioButton.Name = "freeRunningRadioButton"
        Me.freeRunningRadioButton.Size = New System.Drawing.Size(161, 26)
        Me.freeRunningRadioButton.TabIndex = 5
        Me.freeRunningRadioButton.Text = "Free Running (Demon)"
        '
        'singleShotRadioButton
        '
        Me.singleShotRadioButton.Location = New System.Drawing.Point(171, 24)
        Me.singleShotRadioButton.Name = "singleShotRadioButton"
        Me.singleShotRadioButton.Size = New System.Drawing.Size(191, 26)
        Me.singleShotRadioButton.TabIndex = 6
        Me.singleShotRadioButton.Text = "Single Shot (Command line)"
        '
        'errorManagementTabPage
        '
        Me.errorManagementTabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.errorManagementTabPage.Controls.Add(Me.enableOutputLogMsgBoxCheckBox)
        Me.errorManagementTabPage.Controls.Add(Me.lblPaperRollReplaceTime)
        Me.errorManagementTabPage.Controls.Add(Me.paperRollReplaceTimeInSeconds)
        Me.errorManagementTabPage.Controls.Add(Me.paperLowGroupBox)
        Me.errorManagementTabPage.Controls.Add(Me.enableMsgBoxCheckBox)
        Me.errorManagementTabPage.Controls.Add(Me.automaticAllVoid_not_used)
        Me.errorManagementTabPage.Location = New System.Drawing.Point(4, 22)
        Me.errorManagementTabPage.Name = "errorManagementTabPage"
        Me.errorManagementTabPage.Size = New System.Drawing.Size(704, 89)
        Me.errorManagementTabPage.TabIndex = 2
        Me.errorManagementTabPage.Text = "Error and Paper Management"
        '
        'enableOutputLogMsgBoxCheckBox
        '
        Me.enableOutputLogMsgBoxCheckBox.Location = New System.Drawing.Point(11, 33)
        Me.enableOutputLogMsgBoxCheckBox.Name = "enableOutputLogMsgBoxCheckBox"
        Me.enableOutputLogMsgBoxCheckBox.Size = New System.Drawing.Size(242, 19)
        Me.enableOutputLogMsgBoxCheckBox.TabIndex = 24
        Me.enableOutputLogMsgBoxCheckBox.Text = "Enable Output Log  Message Boxes"
        '
        'lblPaperRollReplaceTime
        '
        Me.lblPaperRollReplaceTime.Location = New System.Drawing.Point(386, 12)
        Me.lblPaperRollReplaceTime.Name = "lblPaperRollReplaceTime"
        Me.lblPaperRollReplaceTime.Size = New System.Drawing.Size(157, 12)
        Me.lblPaperRollReplaceTime.TabIndex = 22
        Me.lblPaperRollReplaceTime.Text = "Paper Replace Time (secs)"
        Me.lblPaperRollReplaceTime.Visible = False
        '
        'paperRollReplaceTimeInSeconds
        '
        Me.paperRollReplaceTimeInSeconds.Location = New System.Drawing.Point(331, MAX_PRINTERS_SUPPORTED)
        Me.paperRollReplaceTimeInSeconds.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.paperRollReplaceTimeInSeconds.Name = "paperRollReplaceTimeInSeconds"
        Me.paperRollReplaceTimeInSeconds.Size = New System.Drawing.Size(45, 20)
        Me.paperRollReplaceTimeInSeconds.TabIndex = 21
        Me.paperRollReplaceTimeInSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.paperRollReplaceTimeInSeconds.Value = New Decimal(New Integer() {80, 0, 0, 0})
        Me.paperRollReplaceTimeInSeconds.Visible = False
        '
        'paperLowGroupBox
        '
        Me.paperLowGroupBox.Controls.Add(Me.enableLowPaperMsgCheckBox)
        Me.paperLowGroupBox.Controls.Add(Me.paperLowAlwaysRadioButton)
        Me.paperLowGroupBox.Controls.Add(Me.paperLowRestrictedRadioButton)
        Me.paperLowGroupBox.Location = New System.Drawing.Point(8, 49)
        Me.paperLowGroupBox.Name = "paperLowGroupBox"
        Me.paperLowGroupBox.Size = New System.Drawing.Size(626, 31)
        Me.paperLowGroupBox.TabIndex = 20
        Me.paperLowGroupBox.TabStop = False
        Me.paperLowGroupBox.Visible = False
        '
        'paperLowAlwaysRadioButton
        '
        Me.paperLowAlwaysRadioButton.AutoSize = True
        Me.paperLowAlwaysRadioButton.Checked = True
        Me.paperLowAlwaysRadioButton.Location = New System.Drawing.Point(280, 8)
        Me.paperLowAlwaysRadioButton.Name = "paperLowAlwaysRadioButton"
        Me.paperLowAlwaysRadioButton.Size = New System.Drawing.Size(64, 17)
        Me.paperLowAlwaysRadioButton.TabIndex = 20
        Me.paperLowAlwaysRadioButton.TabStop = True
        Me.paperLowAlwaysRadioButton.Text = "Always"
        Me.paperLowAlwaysRadioButton.UseVisualStyleBackColor = True
        '
        'paperLowRestrictedRadioButton
        '
        Me.paperLowRestrictedRadioButton.AutoSize = True
        Me.paperLowRestrictedRadioButton.Location = New System.Drawing.Point(364, 8)
        Me.paperLowRestrictedRadioButton.Name = "paperLowRestrictedRadioButton"
        Me.paperLowRestrictedRadioButton.Size = New System.Drawing.Size(256, 17)
        Me.paperLowRestrictedRadioButton.TabIndex = 21
        Me.paperLowRestrictedRadioButton.Text = "Restricted (printerCommand files exempt)"
        Me.paperLowRestrictedRadioButton.UseVisualStyleBackColor = True
        '
        'enableControlPanelButtonsTabPage
        '
        Me.enableControlPanelButtonsTabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.enableControlPanelButtonsTabPage.Controls.Add(Me.programExitCheckBox)
        Me.enableControlPanelButtonsTabPage.Controls.Add(Me.closeNonFiscalReceiptCheckBox)
        Me.enableControlPanelButtonsTabPage.Controls.Add(Me.dailyClosureCheckBox)
        Me.enableControlPanelButtonsTabPage.Controls.Add(Me.voidReceiptCheckBox)
        Me.enableControlPanelButtonsTabPage.Controls.Add(Me.dateTimeSettingCheckBox)
        Me.enableControlPanelButtonsTabPage.Controls.Add(Me.closeFiscalReceiptCheckBox)
        Me.enableControlPanelButtonsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.enableControlPanelButtonsTabPage.Name = "enableControlPanelButtonsTabPage"
        Me.enableControlPanelButtonsTabPage.Size = New System.Drawing.Size(704, 89)
        Me.enableControlPanelButtonsTabPage.TabIndex = 3
        Me.enableControlPanelButtonsTabPage.Text = "Commands Enabled (Control Panel Buttons)"
        '
        'programExitCheckBox
        '
        Me.programExitCheckBox.Location = New System.Drawing.Point(344, 18)
        Me.programExitCheckBox.Name = "programExitCheckBox"
        Me.programExitCheckBox.Size = New System.Drawing.Size(136, 16)
        Me.programExitCheckBox.TabIndex = 22
        Me.programExitCheckBox.Text = "LannoLia Exit"
        '
        'closeNonFiscalReceiptCheckBox
        '
        Me.closeNonFiscalReceiptCheckBox.Location = New System.Drawing.Point(160, 52)
        Me.closeNonFiscalReceiptCheckBox.Name = "closeNonFiscalReceiptCheckBox"
        Me.closeNonFiscalReceiptCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.closeNonFiscalReceiptCheckBox.TabIndex = 21
        Me.closeNonFiscalReceiptCheckBox.Text = "Close Non-Fiscal Receipt"
        '
        'dailyClosureCheckBox
        '
        Me.dailyClosureCheckBox.Location = New System.Drawing.Point(24, 18)
        Me.dailyClosureCheckBox.Name = "dailyClosureCheckBox"
        Me.dailyClosureCheckBox.Size = New System.Drawing.Size(112, 16)
        Me.dailyClosureCheckBox.TabIndex = 20
        Me.dailyClosureCheckBox.Text = "Z Report"
        '
        'AxEpsonFPControl
        '
        Me.AxEpsonFPControl.Enabled = True
        Me.AxEpsonFPControl.Location = New System.Drawing.Point(39, 496)
        Me.AxEpsonFPControl.Name = "AxEpsonFPControl"
        Me.AxEpsonFPControl.OcxState = CType(resources.GetObject("AxEpsonFPControl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxEpsonFPControl.Size = New System.Drawing.Size(66, 33)
        Me.AxEpsonFPControl.TabIndex = 17
        '
        'PrintersTabPage
        '
        Me.PrintersTabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.PrintersTabPage.Controls.Add(Me.lblPrinterNum)
        Me.PrintersTabPage.Controls.Add(Me.NumericUpDownPrinterNum)
        Me.PrintersTabPage.Controls.Add(Me.PrinterInstalledCheckBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterJavaPOSModeCheckBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterTCPPortGroupBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterSerialPortGroupBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterBaudRateGroupBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterUSBGroupBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterCommChannelGroupBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterIPAddressGroupBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterCommunicationTestButton)
        Me.PrintersTabPage.Controls.Add(Me.noSetUpMessage)
        Me.PrintersTabPage.Controls.Add(Me.PrinterCashRegisterIDGroupBox)
        Me.PrintersTabPage.Controls.Add(Me.PrinterModelGroupBox)
        Me.PrintersTabPage.Location = New System.Drawing.Point(4, 24)
        Me.PrintersTabPage.Name = "PrintersTabPage"
        Me.PrintersTabPage.Size = New System.Drawing.Size(704, 336)
        Me.PrintersTabPage.TabIndex = 0
        Me.PrintersTabPage.Text = "Printers"
        '
        'lblPrinterNum
        '
        Me.lblPrinterNum.AutoSize = True
        Me.lblPrinterNum.Location = New System.Drawing.Point(21, 20)
        Me.lblPrinterNum.Name = "lblPrinterNum"
        Me.lblPrinterNum.Size = New System.Drawing.Size(94, 15)
        Me.lblPrinterNum.TabIndex = 4
        Me.lblPrinterNum.Text = "Printer Number"
        '
        'NumericUpDownPrinterNum
        '
        Me.NumericUpDownPrinterNum.Location = New System.Drawing.Point(27, 38)
        Me.NumericUpDownPrinterNum.Maximum = New Decimal(New Integer() {MAX_PRINTERS_SUPPORTED, 0, 0, 0})
        Me.NumericUpDownPrinterNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownPrinterNum.Name = "NumericUpDownPrinterNum"
        Me.NumericUpDownPrinterNum.Size = New System.Drawing.Size(74, 21)
        Me.NumericUpDownPrinterNum.TabIndex = 24
        Me.NumericUpDownPrinterNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PrinterInstalledCheckBox
        '
        Me.PrinterInstalledCheckBox.Location = New System.Drawing.Point(170, 16)
        Me.PrinterInstalledCheckBox.Name = "PrinterInstalledCheckBox"
        Me.PrinterInstalledCheckBox.Size = New System.Drawing.Size(128, 24)
        Me.PrinterInstalledCheckBox.TabIndex = 14
        Me.PrinterInstalledCheckBox.Text = "Printer Installed"
        '
        'PrinterJavaPOSModeCheckBox
        '
        Me.PrinterJavaPOSModeCheckBox.Location = New System.Drawing.Point(341, 187)
        Me.PrinterJavaPOSModeCheckBox.Name = "PrinterJavaPOSModeCheckBox"
        Me.PrinterJavaPOSModeCheckBox.Size = New System.Drawing.Size(116, 24)
        Me.PrinterJavaPOSModeCheckBox.TabIndex = 13
        Me.PrinterJavaPOSModeCheckBox.Text = "JavaPOS Mode"
        '
        'PrinterTCPPortGroupBox
        '
        Me.PrinterTCPPortGroupBox.Controls.Add(Me.PrinterTCPPortTextBox)
        Me.PrinterTCPPortGroupBox.Location = New System.Drawing.Point(484, 64)
        Me.PrinterTCPPortGroupBox.Name = "PrinterTCPPortGroupBox"
        Me.PrinterTCPPortGroupBox.Size = New System.Drawing.Size(145, 80)
        Me.PrinterTCPPortGroupBox.TabIndex = 7
        Me.PrinterTCPPortGroupBox.TabStop = False
        Me.PrinterTCPPortGroupBox.Text = "TCP Port Number"
        '
        'PrinterTCPPortTextBox
        '
        Me.PrinterTCPPortTextBox.Location = New System.Drawing.Point(8, 38)
        Me.PrinterTCPPortTextBox.Name = "PrinterTCPPortTextBox"
        Me.PrinterTCPPortTextBox.Size = New System.Drawing.Size(120, 21)
        Me.PrinterTCPPortTextBox.TabIndex = 1
        Me.PrinterTCPPortTextBox.Text = "9100"
        '
        'PrinterSerialPortGroupBox
        '
        Me.PrinterSerialPortGroupBox.Controls.Add(Me.lblPrinterCOM)
        Me.PrinterSerialPortGroupBox.Controls.Add(Me.PrinterSerialPortNumber)
        Me.PrinterSerialPortGroupBox.Location = New System.Drawing.Point(324, 64)
        Me.PrinterSerialPortGroupBox.Name = "PrinterSerialPortGroupBox"
        Me.PrinterSerialPortGroupBox.Size = New System.Drawing.Size(145, 80)
        Me.PrinterSerialPortGroupBox.TabIndex = 1
        Me.PrinterSerialPortGroupBox.TabStop = False
        Me.PrinterSerialPortGroupBox.Text = "Serial Port"
        Me.PrinterSerialPortGroupBox.Visible = False
        '
        'lblPrinterCOM
        '
        Me.lblPrinterCOM.AutoSize = True
        Me.lblPrinterCOM.Location = New System.Drawing.Point(8, 41)
        Me.lblPrinterCOM.Name = "lblPrinterCOM"
        Me.lblPrinterCOM.Size = New System.Drawing.Size(34, 15)
        Me.lblPrinterCOM.TabIndex = 3
        Me.lblPrinterCOM.Text = "COM"
        '
        'PrinterSerialPortNumber
        '
        Me.PrinterSerialPortNumber.Location = New System.Drawing.Point(90, 38)
        Me.PrinterSerialPortNumber.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.PrinterSerialPortNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PrinterSerialPortNumber.Name = "PrinterSerialPortNumber"
        Me.PrinterSerialPortNumber.Size = New System.Drawing.Size(38, 21)
        Me.PrinterSerialPortNumber.TabIndex = 2
        Me.PrinterSerialPortNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PrinterSerialPortNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PrinterBaudRateGroupBox
        '
        Me.PrinterBaudRateGroupBox.Controls.Add(Me.Printer_115200)
        Me.PrinterBaudRateGroupBox.Controls.Add(Me.Printer_57600)
        Me.PrinterBaudRateGroupBox.Controls.Add(Me.Printer_38400)
        Me.PrinterBaudRateGroupBox.Controls.Add(Me.Printer_19200)
        Me.PrinterBaudRateGroupBox.Controls.Add(Me.Printer_9600)
        Me.PrinterBaudRateGroupBox.Controls.Add(Me.Printer_4800)
        Me.PrinterBaudRateGroupBox.Controls.Add(Me.Printer_2400)
        Me.PrinterBaudRateGroupBox.Location = New System.Drawing.Point(484, 64)
        Me.PrinterBaudRateGroupBox.Name = "PrinterBaudRateGroupBox"
        Me.PrinterBaudRateGroupBox.Size = New System.Drawing.Size(205, 80)
        Me.PrinterBaudRateGroupBox.TabIndex = 0
        Me.PrinterBaudRateGroupBox.TabStop = False
        Me.PrinterBaudRateGroupBox.Text = "Baud Rate"
        Me.PrinterBaudRateGroupBox.Visible = False
        '
        'Printer_115200
        '
        Me.Printer_115200.Location = New System.Drawing.Point(136, 24)
        Me.Printer_115200.Name = "Printer_115200"
        Me.Printer_115200.Size = New System.Drawing.Size(67, 16)
        Me.Printer_115200.TabIndex = 6
        Me.Printer_115200.Text = "115200"
        '
        'Printer_57600
        '
        Me.Printer_57600.Location = New System.Drawing.Point(72, 56)
        Me.Printer_57600.Name = "Printer_57600"
        Me.Printer_57600.Size = New System.Drawing.Size(64, 16)
        Me.Printer_57600.TabIndex = 5
        Me.Printer_57600.Text = "57600"
        '
        'Printer_38400
        '
        Me.Printer_38400.Location = New System.Drawing.Point(72, 40)
        Me.Printer_38400.Name = "Printer_38400"
        Me.Printer_38400.Size = New System.Drawing.Size(64, 16)
        Me.Printer_38400.TabIndex = 4
        Me.Printer_38400.Text = "38400"
        '
        'Printer_19200
        '
        Me.Printer_19200.Location = New System.Drawing.Point(72, 24)
        Me.Printer_19200.Name = "Printer_19200"
        Me.Printer_19200.Size = New System.Drawing.Size(64, 16)
        Me.Printer_19200.TabIndex = 3
        Me.Printer_19200.Text = "19200"
        '
        'Printer_9600
        '
        Me.Printer_9600.Location = New System.Drawing.Point(8, 56)
        Me.Printer_9600.Name = "Printer_9600"
        Me.Printer_9600.Size = New System.Drawing.Size(56, 16)
        Me.Printer_9600.TabIndex = 2
        Me.Printer_9600.Text = "9600"
        '
        'Printer_4800
        '
        Me.Printer_4800.Location = New System.Drawing.Point(8, 40)
        Me.Printer_4800.Name = "Printer_4800"
        Me.Printer_4800.Size = New System.Drawing.Size(56, 16)
        Me.Printer_4800.TabIndex = 1
        Me.Printer_4800.Text = "4800"
        '
        'Printer_2400
        '
        Me.Printer_2400.Location = New System.Drawing.Point(8, 24)
        Me.Printer_2400.Name = "Printer_2400"
        Me.Printer_2400.Size = New System.Drawing.Size(56, 16)
        Me.Printer_2400.TabIndex = 0
        Me.Printer_2400.Text = "2400"
        '
        'PrinterUSBGroupBox
        '
        Me.PrinterUSBGroupBox.Controls.Add(Me.lblPrinterSerialNumber)
        Me.PrinterUSBGroupBox.Controls.Add(Me.PrinterSerialNumberTextBox)
        Me.PrinterUSBGroupBox.Location = New System.Drawing.Point(324, 64)
        Me.PrinterUSBGroupBox.Name = "PrinterUSBGroupBox"
        Me.PrinterUSBGroupBox.Size = New System.Drawing.Size(232, 80)
        Me.PrinterUSBGroupBox.TabIndex = 9
        Me.PrinterUSBGroupBox.TabStop = False
        Me.PrinterUSBGroupBox.Text = "USB Printer"
        Me.PrinterUSBGroupBox.Visible = False
        '
        'lblPrinterSerialNumber
        '
        Me.lblPrinterSerialNumber.Location = New System.Drawing.Point(14, 38)
        Me.lblPrinterSerialNumber.Name = "lblPrinterSerialNumber"
        Me.lblPrinterSerialNumber.Size = New System.Drawing.Size(93, 19)
        Me.lblPrinterSerialNumber.TabIndex = 5
        Me.lblPrinterSerialNumber.Text = "Serial Number"
        Me.lblPrinterSerialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrinterSerialNumberTextBox
        '
        Me.PrinterSerialNumberTextBox.Location = New System.Drawing.Point(108, 38)
        Me.PrinterSerialNumberTextBox.MaxLength = 11
        Me.PrinterSerialNumberTextBox.Name = "PrinterSerialNumberTextBox"
        Me.PrinterSerialNumberTextBox.Size = New System.Drawing.Size(99, 21)
        Me.PrinterSerialNumberTextBox.TabIndex = 0
        Me.PrinterSerialNumberTextBox.Text = "PrinterSN"
        '
        'PrinterCommChannelGroupBox
        '
        Me.PrinterCommChannelGroupBox.Controls.Add(Me.PrinterUSBRadioButton)
        Me.PrinterCommChannelGroupBox.Controls.Add(Me.PrinterLANRadioButton)
        Me.PrinterCommChannelGroupBox.Controls.Add(Me.PrinterSerialCOMRadioButton)
        Me.PrinterCommChannelGroupBox.Location = New System.Drawing.Point(324, 8)
        Me.PrinterCommChannelGroupBox.Name = "PrinterCommChannelGroupBox"
        Me.PrinterCommChannelGroupBox.Size = New System.Drawing.Size(224, 40)
        Me.PrinterCommChannelGroupBox.TabIndex = 4
        Me.PrinterCommChannelGroupBox.TabStop = False
        Me.PrinterCommChannelGroupBox.Text = "Communication Channel"
        Me.PrinterCommChannelGroupBox.Visible = False
        '
        'PrinterUSBRadioButton
        '
        Me.PrinterUSBRadioButton.Location = New System.Drawing.Point(164, 20)
        Me.PrinterUSBRadioButton.Name = "PrinterUSBRadioButton"
        Me.PrinterUSBRadioButton.Size = New System.Drawing.Size(60, 16)
        Me.PrinterUSBRadioButton.TabIndex = 4
        Me.PrinterUSBRadioButton.Text = "USB"
        '
        'PrinterLANRadioButton
        '
        Me.PrinterLANRadioButton.Location = New System.Drawing.Point(90, 20)
        Me.PrinterLANRadioButton.Name = "PrinterLANRadioButton"
        Me.PrinterLANRadioButton.Size = New System.Drawing.Size(58, 16)
        Me.PrinterLANRadioButton.TabIndex = 2
        Me.PrinterLANRadioButton.Text = "LAN"
        '
        'PrinterSerialCOMRadioButton
        '
        Me.PrinterSerialCOMRadioButton.Location = New System.Drawing.Point(8, 20)
        Me.PrinterSerialCOMRadioButton.Name = "PrinterSerialCOMRadioButton"
        Me.PrinterSerialCOMRadioButton.Size = New System.Drawing.Size(75, 16)
        Me.PrinterSerialCOMRadioButton.TabIndex = 0
        Me.PrinterSerialCOMRadioButton.Text = "Serial"
        '
        'PrinterIPAddressGroupBox
        '
        Me.PrinterIPAddressGroupBox.Controls.Add(Me.PrinterIPAddressTextBox)
        Me.PrinterIPAddressGroupBox.Location = New System.Drawing.Point(324, 64)
        Me.PrinterIPAddressGroupBox.Name = "PrinterIPAddressGroupBox"
        Me.PrinterIPAddressGroupBox.Size = New System.Drawing.Size(145, 80)
        Me.PrinterIPAddressGroupBox.TabIndex = 6
        Me.PrinterIPAddressGroupBox.TabStop = False
        Me.PrinterIPAddressGroupBox.Text = "IP Address"
        '
        'PrinterIPAddressTextBox
        '
        Me.PrinterIPAddressTextBox.Location = New System.Drawing.Point(8, 38)
        Me.PrinterIPAddressTextBox.Name = "PrinterIPAddressTextBox"
        Me.PrinterIPAddressTextBox.Size = New System.Drawing.Size(120, 21)
        Me.PrinterIPAddressTextBox.TabIndex = MAX_PRINTERS_SUPPORTED
        '
        'PrinterCommunicationTestButton
        '
        Me.PrinterCommunicationTestButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.PrinterCommunicationTestButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrinterCommunicationTestButton.Location = New System.Drawing.Point(518, 173)
        Me.PrinterCommunicationTestButton.Name = "PrinterCommunicationTestButton"
        Me.PrinterCommunicationTestButton.Size = New System.Drawing.Size(114, 50)
        Me.PrinterCommunicationTestButton.TabIndex = 12
        Me.PrinterCommunicationTestButton.Text = "Communication Test"
        Me.PrinterCommunicationTestButton.UseVisualStyleBackColor = False
        Me.PrinterCommunicationTestButton.Visible = False
        '
        'noSetUpMessage
        '
        Me.noSetUpMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.noSetUpMessage.Location = New System.Drawing.Point(170, 237)
        Me.noSetUpMessage.Name = "noSetUpMessage"
        Me.noSetUpMessage.Size = New System.Drawing.Size(462, 86)
        Me.noSetUpMessage.TabIndex = 8
        '
        'PrinterCashRegisterIDGroupBox
        '
        Me.PrinterCashRegisterIDGroupBox.Controls.Add(Me.PrinterCashRegisterIDTextBox)
        Me.PrinterCashRegisterIDGroupBox.Location = New System.Drawing.Point(164, 64)
        Me.PrinterCashRegisterIDGroupBox.Name = "PrinterCashRegisterIDGroupBox"
        Me.PrinterCashRegisterIDGroupBox.Size = New System.Drawing.Size(145, 80)
        Me.PrinterCashRegisterIDGroupBox.TabIndex = 5
        Me.PrinterCashRegisterIDGroupBox.TabStop = False
        Me.PrinterCashRegisterIDGroupBox.Text = "Cash Register Number"
        Me.PrinterCashRegisterIDGroupBox.Visible = False
        '
        'PrinterCashRegisterIDTextBox
        '
        Me.PrinterCashRegisterIDTextBox.Location = New System.Drawing.Point(6, 38)
        Me.PrinterCashRegisterIDTextBox.Name = "PrinterCashRegisterIDTextBox"
        Me.PrinterCashRegisterIDTextBox.Size = New System.Drawing.Size(120, 21)
        Me.PrinterCashRegisterIDTextBox.TabIndex = 0
        Me.PrinterCashRegisterIDTextBox.Text = "0"
        '
        'PrinterModelGroupBox
        '
        Me.PrinterModelGroupBox.Location = New System.Drawing.Point(164, 150)
        Me.PrinterModelGroupBox.Name = "PrinterModelGroupBox"
        Me.PrinterModelGroupBox.Size = New System.Drawing.Size(161, 47)
        Me.PrinterModelGroupBox.TabIndex = 2
        Me.PrinterModelGroupBox.TabStop = False
        Me.PrinterModelGroupBox.Text = "Printer Model Now Autodetected"
        Me.PrinterModelGroupBox.Visible = False
        '
        'LogOptionsTabPage
        '
        Me.LogOptionsTabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.LogOptionsTabPage.Controls.Add(Me.LannoLiaLogGroupBox)
        Me.LogOptionsTabPage.Controls.Add(Me.LogFileSize)
        Me.LogOptionsTabPage.Controls.Add(Me.lblLogFileSize)
        Me.LogOptionsTabPage.Controls.Add(Me.InputLogGroupBox)
        Me.LogOptionsTabPage.Controls.Add(Me.OutputLogGroupBox)
        Me.LogOptionsTabPage.Controls.Add(Me.LogFileAgeingGroupBox)
        Me.LogOptionsTabPage.Controls.Add(Me.ZRepLogGroupBox)
        Me.LogOptionsTabPage.Location = New System.Drawing.Point(4, 24)
        Me.LogOptionsTabPage.Name = "LogOptionsTabPage"
        Me.LogOptionsTabPage.Size = New System.Drawing.Size(704, 336)
        Me.LogOptionsTabPage.TabIndex = 7
        Me.LogOptionsTabPage.Text = "Log Options"
        '
        'LannoLiaLogGroupBox
        '
        Me.LannoLiaLogGroupBox.Controls.Add(Me.lblLannoLiaLogFileExt)
        Me.LannoLiaLogGroupBox.Controls.Add(Me.LannoLiaLogFileExt)
        Me.LannoLiaLogGroupBox.Controls.Add(Me.lblLannoLiaLogFilePath)
        Me.LannoLiaLogGroupBox.Controls.Add(Me.LannoLiaLogFileName)
        Me.LannoLiaLogGroupBox.Controls.Add(Me.LannoLiaLogFilePath)
        Me.LannoLiaLogGroupBox.Controls.Add(Me.LannoLiaLogFileManagementCheckBox)
        Me.LannoLiaLogGroupBox.Controls.Add(Me.lblLannoLiaLogFileName)
        Me.LannoLiaLogGroupBox.Location = New System.Drawing.Point(8, 259)
        Me.LannoLiaLogGroupBox.Name = "LannoLiaLogGroupBox"
        Me.LannoLiaLogGroupBox.Size = New System.Drawing.Size(456, 70)
        Me.LannoLiaLogGroupBox.TabIndex = 18
        Me.LannoLiaLogGroupBox.TabStop = False
        Me.LannoLiaLogGroupBox.Text = "LannoLia Log"
        '
        'lblLannoLiaLogFileExt
        '
        Me.lblLannoLiaLogFileExt.Location = New System.Drawing.Point(320, 12)
        Me.lblLannoLiaLogFileExt.Name = "lblLannoLiaLogFileExt"
        Me.lblLannoLiaLogFileExt.Size = New System.Drawing.Size(72, 16)
        Me.lblLannoLiaLogFileExt.TabIndex = 7
        Me.lblLannoLiaLogFileExt.Text = "Extension"
        Me.lblLannoLiaLogFileExt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LannoLiaLogFileExt
        '
        Me.LannoLiaLogFileExt.Enabled = False
        Me.LannoLiaLogFileExt.Location = New System.Drawing.Point(400, 11)
        Me.LannoLiaLogFileExt.Name = "LannoLiaLogFileExt"
        Me.LannoLiaLogFileExt.Size = New System.Drawing.Size(48, 21)
        Me.LannoLiaLogFileExt.TabIndex = 5
        Me.LannoLiaLogFileExt.Text = ".txt"
        '
        'lblLannoLiaLogFilePath
        '
        Me.lblLannoLiaLogFilePath.Location = New System.Drawing.Point(112, 48)
        Me.lblLannoLiaLogFilePath.Name = "lblLannoLiaLogFilePath"
        Me.lblLannoLiaLogFilePath.Size = New System.Drawing.Size(48, 16)
        Me.lblLannoLiaLogFilePath.TabIndex = 4
        Me.lblLannoLiaLogFilePath.Text = "[path]"
        Me.lblLannoLiaLogFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LannoLiaLogFileName
        '
        Me.LannoLiaLogFileName.Location = New System.Drawing.Point(168, 16)
        Me.LannoLiaLogFileName.Name = "LannoLiaLogFileName"
        Me.LannoLiaLogFileName.Size = New System.Drawing.Size(120, 21)
        Me.LannoLiaLogFileName.TabIndex = 2
        '
        'LannoLiaLogFilePath
        '
        Me.LannoLiaLogFilePath.Location = New System.Drawing.Point(168, 43)
        Me.LannoLiaLogFilePath.Name = "LannoLiaLogFilePath"
        Me.LannoLiaLogFilePath.Size = New System.Drawing.Size(280, 21)
        Me.LannoLiaLogFilePath.TabIndex = 1
        '
        'LannoLiaLogFileManagementCheckBox
        '
        Me.LannoLiaLogFileManagementCheckBox.Location = New System.Drawing.Point(8, 30)
        Me.LannoLiaLogFileManagementCheckBox.Name = "LannoLiaLogFileManagementCheckBox"
        Me.LannoLiaLogFileManagementCheckBox.Size = New System.Drawing.Size(80, 16)
        Me.LannoLiaLogFileManagementCheckBox.TabIndex = 0
        Me.LannoLiaLogFileManagementCheckBox.Text = "Enabled"
        '
        'lblLannoLiaLogFileName
        '
        Me.lblLannoLiaLogFileName.Location = New System.Drawing.Point(96, 21)
        Me.lblLannoLiaLogFileName.Name = "lblLannoLiaLogFileName"
        Me.lblLannoLiaLogFileName.Size = New System.Drawing.Size(72, 16)
        Me.lblLannoLiaLogFileName.TabIndex = 3
        Me.lblLannoLiaLogFileName.Text = "Filename"
        '
        'LogFileSize
        '
        Me.LogFileSize.Location = New System.Drawing.Point(609, 41)
        Me.LogFileSize.Name = "LogFileSize"
        Me.LogFileSize.Size = New System.Drawing.Size(64, 21)
        Me.LogFileSize.TabIndex = 15
        Me.LogFileSize.Text = "4096"
        Me.LogFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLogFileSize
        '
        Me.lblLogFileSize.Location = New System.Drawing.Point(484, 33)
        Me.lblLogFileSize.Name = "lblLogFileSize"
        Me.lblLogFileSize.Size = New System.Drawing.Size(127, 37)
        Me.lblLogFileSize.TabIndex = 17
        Me.lblLogFileSize.Text = "Max Log File Size (kbytes)"
        Me.lblLogFileSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InputLogGroupBox
        '
        Me.InputLogGroupBox.Controls.Add(Me.lblInputLogFileExt)
        Me.InputLogGroupBox.Controls.Add(Me.InputLogFileExt)
        Me.InputLogGroupBox.Controls.Add(Me.lblInputLogFilePath)
        Me.InputLogGroupBox.Controls.Add(Me.InputLogFileName)
        Me.InputLogGroupBox.Controls.Add(Me.InputLogFilePath)
        Me.InputLogGroupBox.Controls.Add(Me.InputLogFileManagementCheckBox)
        Me.InputLogGroupBox.Controls.Add(Me.lblInputLogFileName)
        Me.InputLogGroupBox.Location = New System.Drawing.Point(8, 14)
        Me.InputLogGroupBox.Name = "InputLogGroupBox"
        Me.InputLogGroupBox.Size = New System.Drawing.Size(456, 60)
        Me.InputLogGroupBox.TabIndex = 13
        Me.InputLogGroupBox.TabStop = False
        Me.InputLogGroupBox.Text = "Input Log"
        '
        'lblInputLogFileExt
        '
        Me.lblInputLogFileExt.Location = New System.Drawing.Point(320, 12)
        Me.lblInputLogFileExt.Name = "lblInputLogFileExt"
        Me.lblInputLogFileExt.Size = New System.Drawing.Size(72, 16)
        Me.lblInputLogFileExt.TabIndex = 6
        Me.lblInputLogFileExt.Text = "Extension"
        Me.lblInputLogFileExt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InputLogFileExt
        '
        Me.InputLogFileExt.Enabled = False
        Me.InputLogFileExt.Location = New System.Drawing.Point(400, 11)
        Me.InputLogFileExt.Name = "InputLogFileExt"
        Me.InputLogFileExt.Size = New System.Drawing.Size(48, 21)
        Me.InputLogFileExt.TabIndex = 5
        Me.InputLogFileExt.Text = ".txt"
        '
        'lblInputLogFilePath
        '
        Me.lblInputLogFilePath.Location = New System.Drawing.Point(112, 38)
        Me.lblInputLogFilePath.Name = "lblInputLogFilePath"
        Me.lblInputLogFilePath.Size = New System.Drawing.Size(48, 16)
        Me.lblInputLogFilePath.TabIndex = 4
        Me.lblInputLogFilePath.Text = "[path]"
        Me.lblInputLogFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InputLogFileName
        '
        Me.InputLogFileName.Location = New System.Drawing.Point(168, 11)
        Me.InputLogFileName.Name = "InputLogFileName"
        Me.InputLogFileName.Size = New System.Drawing.Size(120, 21)
        Me.InputLogFileName.TabIndex = 2
        '
        'InputLogFilePath
        '
        Me.InputLogFilePath.Location = New System.Drawing.Point(168, 35)
        Me.InputLogFilePath.Name = "InputLogFilePath"
        Me.InputLogFilePath.Size = New System.Drawing.Size(280, 21)
        Me.InputLogFilePath.TabIndex = 1
        '
        'InputLogFileManagementCheckBox
        '
        Me.InputLogFileManagementCheckBox.Location = New System.Drawing.Point(8, 30)
        Me.InputLogFileManagementCheckBox.Name = "InputLogFileManagementCheckBox"
        Me.InputLogFileManagementCheckBox.Size = New System.Drawing.Size(88, 16)
        Me.InputLogFileManagementCheckBox.TabIndex = 0
        Me.InputLogFileManagementCheckBox.Text = "Enabled"
        '
        'lblInputLogFileName
        '
        Me.lblInputLogFileName.Location = New System.Drawing.Point(88, 12)
        Me.lblInputLogFileName.Name = "lblInputLogFileName"
        Me.lblInputLogFileName.Size = New System.Drawing.Size(72, 16)
        Me.lblInputLogFileName.TabIndex = 3
        Me.lblInputLogFileName.Text = "Filename"
        Me.lblInputLogFileName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OutputLogGroupBox
        '
        Me.OutputLogGroupBox.Controls.Add(Me.lblOutputLogFileExt)
        Me.OutputLogGroupBox.Controls.Add(Me.OutputLogFileExt)
        Me.OutputLogGroupBox.Controls.Add(Me.lblOutputLogFilePath)
        Me.OutputLogGroupBox.Controls.Add(Me.OutputLogFileName)
        Me.OutputLogGroupBox.Controls.Add(Me.OutputLogFilePath)
        Me.OutputLogGroupBox.Controls.Add(Me.OutputLogFileManagementCheckBox)
        Me.OutputLogGroupBox.Controls.Add(Me.lblOutputLogFileName)
        Me.OutputLogGroupBox.Location = New System.Drawing.Point(8, 101)
        Me.OutputLogGroupBox.Name = "OutputLogGroupBox"
        Me.OutputLogGroupBox.Size = New System.Drawing.Size(456, 60)
        Me.OutputLogGroupBox.TabIndex = 12
        Me.OutputLogGroupBox.TabStop = False
        Me.OutputLogGroupBox.Text = "Output Log"
        '
        'lblOutputLogFileExt
        '
        Me.lblOutputLogFileExt.Location = New System.Drawing.Point(320, 12)
        Me.lblOutputLogFileExt.Name = "lblOutputLogFileExt"
        Me.lblOutputLogFileExt.Size = New System.Drawing.Size(72, 16)
        Me.lblOutputLogFileExt.TabIndex = 7
        Me.lblOutputLogFileExt.Text = "Extension"
        Me.lblOutputLogFileExt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OutputLogFileExt
        '
        Me.OutputLogFileExt.Enabled = False
        Me.OutputLogFileExt.Location = New System.Drawing.Point(400, 11)
        Me.OutputLogFileExt.Name = "OutputLogFileExt"
        Me.OutputLogFileExt.Size = New System.Drawing.Size(48, 21)
        Me.OutputLogFileExt.TabIndex = 5
        Me.OutputLogFileExt.Text = ".txt"
        '
        'lblOutputLogFilePath
        '
        Me.lblOutputLogFilePath.Location = New System.Drawing.Point(112, 38)
        Me.lblOutputLogFilePath.Name = "lblOutputLogFilePath"
        Me.lblOutputLogFilePath.Size = New System.Drawing.Size(48, 16)
        Me.lblOutputLogFilePath.TabIndex = 4
        Me.lblOutputLogFilePath.Text = "[path]"
        Me.lblOutputLogFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OutputLogFileName
        '
        Me.OutputLogFileName.Location = New System.Drawing.Point(168, 11)
        Me.OutputLogFileName.Name = "OutputLogFileName"
        Me.OutputLogFileName.Size = New System.Drawing.Size(120, 21)
        Me.OutputLogFileName.TabIndex = 2
        '
        'OutputLogFilePath
        '
        Me.OutputLogFilePath.Location = New System.Drawing.Point(168, 35)
        Me.OutputLogFilePath.Name = "OutputLogFilePath"
        Me.OutputLogFilePath.Size = New System.Drawing.Size(280, 21)
        Me.OutputLogFilePath.TabIndex = 1
        '
        'OutputLogFileManagementCheckBox
        '
        Me.OutputLogFileManagementCheckBox.Location = New System.Drawing.Point(8, 30)
        Me.OutputLogFileManagementCheckBox.Name = "OutputLogFileManagementCheckBox"
        Me.OutputLogFileManagementCheckBox.Size = New System.Drawing.Size(80, 16)
        Me.OutputLogFileManagementCheckBox.TabIndex = 0
        Me.OutputLogFileManagementCheckBox.Text = "Enabled"
        '
        'lblOutputLogFileName
        '
        Me.lblOutputLogFileName.Location = New System.Drawing.Point(96, 12)
        Me.lblOutputLogFileName.Name = "lblOutputLogFileName"
        Me.lblOutputLogFileName.Size = New System.Drawing.Size(72, 16)
        Me.lblOutputLogFileName.TabIndex = 3
        Me.lblOutputLogFileName.Text = "File Name"
        '
        'LogFileAgeingGroupBox
        '
        Me.LogFileAgeingGroupBox.Controls.Add(Me.MaxOldLogFiles)
        Me.LogFileAgeingGroupBox.Controls.Add(Me.lblMaxOldLogFiles)
        Me.LogFileAgeingGroupBox.Controls.Add(Me.LogMaxDays)
        Me.LogFileAgeingGroupBox.Controls.Add(Me.lblLogMaxDays)
        Me.LogFileAgeingGroupBox.Controls.Add(Me.LogFileAgeingCheckBox)
        Me.LogFileAgeingGroupBox.Location = New System.Drawing.Point(487, 101)
        Me.LogFileAgeingGroupBox.Name = "LogFileAgeingGroupBox"
        Me.LogFileAgeingGroupBox.Size = New System.Drawing.Size(208, 228)
        Me.LogFileAgeingGroupBox.TabIndex = 19
        Me.LogFileAgeingGroupBox.TabStop = False
        Me.LogFileAgeingGroupBox.Text = "Log File Ageing"
        '
        'MaxOldLogFiles
        '
        Me.MaxOldLogFiles.Location = New System.Drawing.Point(137, 121)
        Me.MaxOldLogFiles.Name = "MaxOldLogFiles"
        Me.MaxOldLogFiles.Size = New System.Drawing.Size(63, 21)
        Me.MaxOldLogFiles.TabIndex = 7
        '
        'lblMaxOldLogFiles
        '
        Me.lblMaxOldLogFiles.Location = New System.Drawing.Point(6, 128)
        Me.lblMaxOldLogFiles.Name = "lblMaxOldLogFiles"
        Me.lblMaxOldLogFiles.Size = New System.Drawing.Size(114, 16)
        Me.lblMaxOldLogFiles.TabIndex = 6
        Me.lblMaxOldLogFiles.Text = "Max Old Log Files"
        Me.lblMaxOldLogFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogMaxDays
        '
        Me.LogMaxDays.Location = New System.Drawing.Point(137, 83)
        Me.LogMaxDays.Name = "LogMaxDays"
        Me.LogMaxDays.Size = New System.Drawing.Size(63, 21)
        Me.LogMaxDays.TabIndex = 5
        '
        'lblLogMaxDays
        '
        Me.lblLogMaxDays.Location = New System.Drawing.Point(6, 88)
        Me.lblLogMaxDays.Name = "lblLogMaxDays"
        Me.lblLogMaxDays.Size = New System.Drawing.Size(72, 16)
        Me.lblLogMaxDays.TabIndex = 5
        Me.lblLogMaxDays.Text = "Max Days"
        Me.lblLogMaxDays.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogFileAgeingCheckBox
        '
        Me.LogFileAgeingCheckBox.Location = New System.Drawing.Point(9, 44)
        Me.LogFileAgeingCheckBox.Name = "LogFileAgeingCheckBox"
        Me.LogFileAgeingCheckBox.Size = New System.Drawing.Size(88, 16)
        Me.LogFileAgeingCheckBox.TabIndex = 0
        Me.LogFileAgeingCheckBox.Text = "Enabled"
        '
        'ZRepLogGroupBox
        '
        Me.ZRepLogGroupBox.Controls.Add(Me.lblClosureLogFileExt)
        Me.ZRepLogGroupBox.Controls.Add(Me.ClosureLogFileExt)
        Me.ZRepLogGroupBox.Controls.Add(Me.lblClosureLogFilePath)
        Me.ZRepLogGroupBox.Controls.Add(Me.ClosureLogFileName)
        Me.ZRepLogGroupBox.Controls.Add(Me.ClosureLogFilePath)
        Me.ZRepLogGroupBox.Controls.Add(Me.ClosureLogFileManagementCheckBox)
        Me.ZRepLogGroupBox.Controls.Add(Me.lblClosureLogFileName)
        Me.ZRepLogGroupBox.Location = New System.Drawing.Point(8, 183)
        Me.ZRepLogGroupBox.Name = "ZRepLogGroupBox"
        Me.ZRepLogGroupBox.Size = New System.Drawing.Size(456, 60)
        Me.ZRepLogGroupBox.TabIndex = 17
        Me.ZRepLogGroupBox.TabStop = False
        Me.ZRepLogGroupBox.Text = "Z-Report Log"
        '
        'lblClosureLogFileExt
        '
        Me.lblClosureLogFileExt.Location = New System.Drawing.Point(320, 12)
        Me.lblClosureLogFileExt.Name = "lblClosureLogFileExt"
        Me.lblClosureLogFileExt.Size = New System.Drawing.Size(72, 16)
        Me.lblClosureLogFileExt.TabIndex = 7
        Me.lblClosureLogFileExt.Text = "Extension"
        Me.lblClosureLogFileExt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ClosureLogFileExt
        '
        Me.ClosureLogFileExt.Enabled = False
        Me.ClosureLogFileExt.Location = New System.Drawing.Point(400, 11)
        Me.ClosureLogFileExt.Name = "ClosureLogFileExt"
        Me.ClosureLogFileExt.Size = New System.Drawing.Size(48, 21)
        Me.ClosureLogFileExt.TabIndex = 5
        Me.ClosureLogFileExt.Text = ".txt"
        '
        'lblClosureLogFilePath
        '
        Me.lblClosureLogFilePath.Location = New System.Drawing.Point(112, 38)
        Me.lblClosureLogFilePath.Name = "lblClosureLogFilePath"
        Me.lblClosureLogFilePath.Size = New System.Drawing.Size(48, 16)
        Me.lblClosureLogFilePath.TabIndex = 4
        Me.lblClosureLogFilePath.Text = "[path]"
        Me.lblClosureLogFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ClosureLogFileName
        '
        Me.ClosureLogFileName.Location = New System.Drawing.Point(168, 11)
        Me.ClosureLogFileName.Name = "ClosureLogFileName"
        Me.ClosureLogFileName.Size = New System.Drawing.Size(120, 21)
        Me.ClosureLogFileName.TabIndex = 2
        '
        'ClosureLogFilePath
        '
        Me.ClosureLogFilePath.Location = New System.Drawing.Point(168, 35)
        Me.ClosureLogFilePath.Name = "ClosureLogFilePath"
        Me.ClosureLogFilePath.Size = New System.Drawing.Size(280, 21)
        Me.ClosureLogFilePath.TabIndex = 1
        '
        'ClosureLogFileManagementCheckBox
        '
        Me.ClosureLogFileManagementCheckBox.Location = New System.Drawing.Point(8, 30)
        Me.ClosureLogFileManagementCheckBox.Name = "ClosureLogFileManagementCheckBox"
        Me.ClosureLogFileManagementCheckBox.Size = New System.Drawing.Size(80, 16)
        Me.ClosureLogFileManagementCheckBox.TabIndex = 0
        Me.ClosureLogFileManagementCheckBox.Text = "Enabled"
        '
        'lblClosureLogFileName
        '
        Me.lblClosureLogFileName.Location = New System.Drawing.Point(96, 12)
        Me.lblClosureLogFileName.Name = "lblClosureLogFileName"
        Me.lblClosureLogFileName.Size = New System.Drawing.Size(72, 16)
        Me.lblClosureLogFileName.TabIndex = 3
        Me.lblClosureLogFileName.Text = "File Name"
        '
        'OutputFileOptionsTabPage
        '
        Me.OutputFileOptionsTabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.OutputFileOptionsTabPage.Controls.Add(Me.OutputFilenamePrefixSuffixGroupBox)
        Me.OutputFileOptionsTabPage.Controls.Add(Me.OutputFilenameTimestampGroupBox)
        Me.OutputFileOptionsTabPage.Controls.Add(Me.OutputFileAgeingGroupBox)
        Me.OutputFileOptionsTabPage.Controls.Add(Me.dailyTransferGroupBox)
        Me.OutputFileOptionsTabPage.Controls.Add(Me.OutputFileGroupBox)
        Me.OutputFileOptionsTabPage.Location = New System.Drawing.Point(4, 24)
        Me.OutputFileOptionsTabPage.Name = "OutputFileOptionsTabPage"
        Me.OutputFileOptionsTabPage.Size = New System.Drawing.Size(704, 336)
        Me.OutputFileOptionsTabPage.TabIndex = 5
        Me.OutputFileOptionsTabPage.Text = "Output File Options"
        '
        'OutputFilenamePrefixSuffixGroupBox
        '
        Me.OutputFilenamePrefixSuffixGroupBox.Controls.Add(Me.outputFilePrefixSuffixTextBox)
        Me.OutputFilenamePrefixSuffixGroupBox.Controls.Add(Me.outputFilenamePrefixSuffixComboBox)
        Me.OutputFilenamePrefixSuffixGroupBox.Location = New System.Drawing.Point(257, 84)
        Me.OutputFilenamePrefixSuffixGroupBox.Name = "OutputFilenamePrefixSuffixGroupBox"
        Me.OutputFilenamePrefixSuffixGroupBox.Size = New System.Drawing.Size(292, 56)
        Me.OutputFilenamePrefixSuffixGroupBox.TabIndex = 21
        Me.OutputFilenamePrefixSuffixGroupBox.TabStop = False
        Me.OutputFilenamePrefixSuffixGroupBox.Text = "Output Filename Prefix / Suffix"
        '
        'outputFilePrefixSuffixTextBox
        '
        Me.outputFilePrefixSuffixTextBox.Location = New System.Drawing.Point(194, 25)
        Me.outputFilePrefixSuffixTextBox.Name = "outputFilePrefixSuffixTextBox"
        Me.outputFilePrefixSuffixTextBox.Size = New System.Drawing.Size(82, 21)
        Me.outputFilePrefixSuffixTextBox.TabIndex = 11
        Me.outputFilePrefixSuffixTextBox.Text = "Out"
        '
        'outputFilenamePrefixSuffixComboBox
        '
        Me.outputFilenamePrefixSuffixComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.outputFilenamePrefixSuffixComboBox.Location = New System.Drawing.Point(5, 23)
        Me.outputFilenamePrefixSuffixComboBox.Name = "outputFilenamePrefixSuffixComboBox"
        Me.outputFilenamePrefixSuffixComboBox.Size = New System.Drawing.Size(137, 23)
        Me.outputFilenamePrefixSuffixComboBox.TabIndex = MAX_PRINTERS_SUPPORTED
        '
        'OutputFilenameTimestampGroupBox
        '
        Me.OutputFilenameTimestampGroupBox.Controls.Add(Me.OutputFilenameTimestampCheckBox)
        Me.OutputFilenameTimestampGroupBox.Location = New System.Drawing.Point(8, 84)
        Me.OutputFilenameTimestampGroupBox.Name = "OutputFilenameTimestampGroupBox"
        Me.OutputFilenameTimestampGroupBox.Size = New System.Drawing.Size(248, 56)
        Me.OutputFilenameTimestampGroupBox.TabIndex = 15
        Me.OutputFilenameTimestampGroupBox.TabStop = False
        Me.OutputFilenameTimestampGroupBox.Text = "Output Filename Timestamp Insertion"
        '
        'OutputFilenameTimestampCheckBox
        '
        Me.OutputFilenameTimestampCheckBox.Location = New System.Drawing.Point(8, 30)
        Me.OutputFilenameTimestampCheckBox.Name = "OutputFilenameTimestampCheckBox"
        Me.OutputFilenameTimestampCheckBox.Size = New System.Drawing.Size(88, 16)
        Me.OutputFilenameTimestampCheckBox.TabIndex = 0
        Me.OutputFilenameTimestampCheckBox.Text = "Enabled"
        '
        'OutputFileAgeingGroupBox
        '
        Me.OutputFileAgeingGroupBox.Controls.Add(Me.purgeOutputFilesComboBox)
        Me.OutputFileAgeingGroupBox.Controls.Add(Me.lblPurgeOutputFiles)
        Me.OutputFileAgeingGroupBox.Controls.Add(Me.MaxOldOutputFiles)
        Me.OutputFileAgeingGroupBox.Controls.Add(Me.lblMaxOldOutputFiles)
        Me.OutputFileAgeingGroupBox.Controls.Add(Me.OutputFileMaxDays)
        Me.OutputFileAgeingGroupBox.Controls.Add(Me.lblOutputFileMaxDays)
        Me.OutputFileAgeingGroupBox.Controls.Add(Me.OutputFileAgeingCheckBox)
        Me.OutputFileAgeingGroupBox.Location = New System.Drawing.Point(8, 155)
        Me.OutputFileAgeingGroupBox.Name = "OutputFileAgeingGroupBox"
        Me.OutputFileAgeingGroupBox.Size = New System.Drawing.Size(541, 107)
        Me.OutputFileAgeingGroupBox.TabIndex = 20
        Me.OutputFileAgeingGroupBox.TabStop = False
        Me.OutputFileAgeingGroupBox.Text = "Output File Ageing"
        '
        'purgeOutputFilesComboBox
        '
        Me.purgeOutputFilesComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.purgeOutputFilesComboBox.Location = New System.Drawing.Point(337, 27)
        Me.purgeOutputFilesComboBox.Name = "purgeOutputFilesComboBox"
        Me.purgeOutputFilesComboBox.Size = New System.Drawing.Size(188, 23)
        Me.purgeOutputFilesComboBox.TabIndex = 9
        '
        'lblPurgeOutputFiles
        '
        Me.lblPurgeOutputFiles.Location = New System.Drawing.Point(246, 29)
        Me.lblPurgeOutputFiles.Name = "lblPurgeOutputFiles"
        Me.lblPurgeOutputFiles.Size = New System.Drawing.Size(98, 16)
        Me.lblPurgeOutputFiles.TabIndex = 8
        Me.lblPurgeOutputFiles.Text = "Purge Trigger"
        Me.lblPurgeOutputFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaxOldOutputFiles
        '
        Me.MaxOldOutputFiles.Location = New System.Drawing.Point(165, 67)
        Me.MaxOldOutputFiles.Name = "MaxOldOutputFiles"
        Me.MaxOldOutputFiles.Size = New System.Drawing.Size(63, 21)
        Me.MaxOldOutputFiles.TabIndex = 7
        '
        'lblMaxOldOutputFiles
        '
        Me.lblMaxOldOutputFiles.Location = New System.Drawing.Point(41, 69)
        Me.lblMaxOldOutputFiles.Name = "lblMaxOldOutputFiles"
        Me.lblMaxOldOutputFiles.Size = New System.Drawing.Size(131, 16)
        Me.lblMaxOldOutputFiles.TabIndex = 6
        Me.lblMaxOldOutputFiles.Text = "Max Old Output Files"
        Me.lblMaxOldOutputFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OutputFileMaxDays
        '
        Me.OutputFileMaxDays.Location = New System.Drawing.Point(165, 27)
        Me.OutputFileMaxDays.Name = "OutputFileMaxDays"
        Me.OutputFileMaxDays.Size = New System.Drawing.Size(63, 21)
        Me.OutputFileMaxDays.TabIndex = 5
        '
        'lblOutputFileMaxDays
        '
        Me.lblOutputFileMaxDays.Location = New System.Drawing.Point(103, 29)
        Me.lblOutputFileMaxDays.Name = "lblOutputFileMaxDays"
        Me.lblOutputFileMaxDays.Size = New System.Drawing.Size(72, 16)
        Me.lblOutputFileMaxDays.TabIndex = 5
        Me.lblOutputFileMaxDays.Text = "Max Days"
        Me.lblOutputFileMaxDays.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OutputFileAgeingCheckBox
        '
        Me.OutputFileAgeingCheckBox.Location = New System.Drawing.Point(9, 30)
        Me.OutputFileAgeingCheckBox.Name = "OutputFileAgeingCheckBox"
        Me.OutputFileAgeingCheckBox.Size = New System.Drawing.Size(88, 16)
        Me.OutputFileAgeingCheckBox.TabIndex = 0
        Me.OutputFileAgeingCheckBox.Text = "Enabled"
        '
        'dailyTransferGroupBox
        '
        Me.dailyTransferGroupBox.Controls.Add(Me.lblDailyTransferPath)
        Me.dailyTransferGroupBox.Controls.Add(Me.dailyTransferPath)
        Me.dailyTransferGroupBox.Location = New System.Drawing.Point(8, 268)
        Me.dailyTransferGroupBox.Name = "dailyTransferGroupBox"
        Me.dailyTransferGroupBox.Size = New System.Drawing.Size(456, 52)
        Me.dailyTransferGroupBox.TabIndex = 18
        Me.dailyTransferGroupBox.TabStop = False
        Me.dailyTransferGroupBox.Text = "Daily Transfer Path"
        Me.dailyTransferGroupBox.Visible = False
        '
        'lblDailyTransferPath
        '
        Me.lblDailyTransferPath.Location = New System.Drawing.Point(109, 22)
        Me.lblDailyTransferPath.Name = "lblDailyTransferPath"
        Me.lblDailyTransferPath.Size = New System.Drawing.Size(48, 16)
        Me.lblDailyTransferPath.TabIndex = 4
        Me.lblDailyTransferPath.Text = "[path]"
        Me.lblDailyTransferPath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDailyTransferPath.Visible = False
        '
        'dailyTransferPath
        '
        Me.dailyTransferPath.Location = New System.Drawing.Point(163, 22)
        Me.dailyTransferPath.Name = "dailyTransferPath"
        Me.dailyTransferPath.Size = New System.Drawing.Size(280, 21)
        Me.dailyTransferPath.TabIndex = 1
        Me.dailyTransferPath.Text = "C:\"
        Me.dailyTransferPath.Visible = False
        '
        'OutputFileGroupBox
        '
        Me.OutputFileGroupBox.Controls.Add(Me.lblOutputFilePath)
        Me.OutputFileGroupBox.Controls.Add(Me.OutputFilePath)
        Me.OutputFileGroupBox.Controls.Add(Me.OutputFileCheckBox)
        Me.OutputFileGroupBox.Location = New System.Drawing.Point(8, 12)
        Me.OutputFileGroupBox.Name = "OutputFileGroupBox"
        Me.OutputFileGroupBox.Size = New System.Drawing.Size(456, 56)
        Me.OutputFileGroupBox.TabIndex = 14
        Me.OutputFileGroupBox.TabStop = False
        Me.OutputFileGroupBox.Text = "Output File"
        '
        'lblOutputFilePath
        '
        Me.lblOutputFilePath.Location = New System.Drawing.Point(109, 29)
        Me.lblOutputFilePath.Name = "lblOutputFilePath"
        Me.lblOutputFilePath.Size = New System.Drawing.Size(48, 16)
        Me.lblOutputFilePath.TabIndex = 4
        Me.lblOutputFilePath.Text = "[path]"
        Me.lblOutputFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OutputFilePath
        '
        Me.OutputFilePath.Location = New System.Drawing.Point(163, 25)
        Me.OutputFilePath.Name = "OutputFilePath"
        Me.OutputFilePath.Size = New System.Drawing.Size(280, 21)
        Me.OutputFilePath.TabIndex = 1
        '
        'OutputFileCheckBox
        '
        Me.OutputFileCheckBox.Location = New System.Drawing.Point(8, 30)
        Me.OutputFileCheckBox.Name = "OutputFileCheckBox"
        Me.OutputFileCheckBox.Size = New System.Drawing.Size(88, 16)
        Me.OutputFileCheckBox.TabIndex = 0
        Me.OutputFileCheckBox.Text = "Enabled"
        '
        'InputFileOptionsTabPage
        '
        Me.InputFileOptionsTabPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.InputFileOptionsTabPage.Controls.Add(Me.InputFileTxtFormatGroupBox)
        Me.InputFileOptionsTabPage.Controls.Add(Me.InputFilePath)
        Me.InputFileOptionsTabPage.Controls.Add(Me.FileSyncIntGroupBox)
        Me.InputFileOptionsTabPage.Controls.Add(Me.lblInputFilePath)
        Me.InputFileOptionsTabPage.Controls.Add(Me.InputFileName)
        Me.InputFileOptionsTabPage.Controls.Add(Me.TxtFileFieldSeparatorsGroupBox)
        Me.InputFileOptionsTabPage.Controls.Add(Me.InputFileExtensionGroupBox)
        Me.InputFileOptionsTabPage.Controls.Add(Me.deleteInputFileCheckBox)
        Me.InputFileOptionsTabPage.Controls.Add(Me.lblInputFileName)
        Me.InputFileOptionsTabPage.Location = New System.Drawing.Point(4, 24)
        Me.InputFileOptionsTabPage.Name = "InputFileOptionsTabPage"
        Me.InputFileOptionsTabPage.Size = New System.Drawing.Size(704, 336)
        Me.InputFileOptionsTabPage.TabIndex = 4
        Me.InputFileOptionsTabPage.Text = "Input File Options"
        '
        'InputFileTxtFormatGroupBox
        '
        Me.InputFileTxtFormatGroupBox.Controls.Add(Me.TxtFileFormatDitronRadioButton)
        Me.InputFileTxtFormatGroupBox.Controls.Add(Me.TxtFileFormatEpsonRadioButton)
        Me.InputFileTxtFormatGroupBox.Location = New System.Drawing.Point(168, 72)
        Me.InputFileTxtFormatGroupBox.Name = "InputFileTxtFormatGroupBox"
        Me.InputFileTxtFormatGroupBox.Size = New System.Drawing.Size(296, 59)
        Me.InputFileTxtFormatGroupBox.TabIndex = 15
        Me.InputFileTxtFormatGroupBox.TabStop = False
        Me.InputFileTxtFormatGroupBox.Text = "Txt File Format"
        '
        'TxtFileFormatDitronRadioButton
        '
        Me.TxtFileFormatDitronRadioButton.Location = New System.Drawing.Point(155, 23)
        Me.TxtFileFormatDitronRadioButton.Name = "TxtFileFormatDitronRadioButton"
        Me.TxtFileFormatDitronRadioButton.Size = New System.Drawing.Size(77, 26)
        Me.TxtFileFormatDitronRadioButton.TabIndex = 1
        Me.TxtFileFormatDitronRadioButton.Text = "D-Type"
        '
        'TxtFileFormatEpsonRadioButton
        '
        Me.TxtFileFormatEpsonRadioButton.Checked = True
        Me.TxtFileFormatEpsonRadioButton.Location = New System.Drawing.Point(8, 24)
        Me.TxtFileFormatEpsonRadioButton.Name = "TxtFileFormatEpsonRadioButton"
        Me.TxtFileFormatEpsonRadioButton.Size = New System.Drawing.Size(128, 26)
        Me.TxtFileFormatEpsonRadioButton.TabIndex = 0
        Me.TxtFileFormatEpsonRadioButton.TabStop = True
        Me.TxtFileFormatEpsonRadioButton.Text = "LannoLia"
        '
        'InputFilePath
        '
        Me.InputFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputFilePath.Location = New System.Drawing.Point(168, 32)
        Me.InputFilePath.Name = "InputFilePath"
        Me.InputFilePath.Size = New System.Drawing.Size(319, 21)
        Me.InputFilePath.TabIndex = 3
        '
        'FileSyncIntGroupBox
        '
        Me.FileSyncIntGroupBox.Controls.Add(Me.controlFileExtension)
        Me.FileSyncIntGroupBox.Controls.Add(Me.FileSyncCheckBox)
        Me.FileSyncIntGroupBox.Controls.Add(Me.lblControlFileExtension)
        Me.FileSyncIntGroupBox.Controls.Add(Me.lblIntegrityCheckMode)
        Me.FileSyncIntGroupBox.Controls.Add(Me.HashTypeComboBox)
        Me.FileSyncIntGroupBox.Controls.Add(Me.FileIntegrityCheckBox)
        Me.FileSyncIntGroupBox.Location = New System.Drawing.Point(11, 200)
        Me.FileSyncIntGroupBox.Name = "FileSyncIntGroupBox"
        Me.FileSyncIntGroupBox.Size = New System.Drawing.Size(381, 120)
        Me.FileSyncIntGroupBox.TabIndex = 14
        Me.FileSyncIntGroupBox.TabStop = False
        Me.FileSyncIntGroupBox.Text = "File Synchronisation and Integrity Check"
        '
        'controlFileExtension
        '
        Me.controlFileExtension.Location = New System.Drawing.Point(294, 39)
        Me.controlFileExtension.MaxLength = 3
        Me.controlFileExtension.Name = "controlFileExtension"
        Me.controlFileExtension.Size = New System.Drawing.Size(54, 21)
        Me.controlFileExtension.TabIndex = 6
        Me.controlFileExtension.Text = "on"
        '
        'FileSyncCheckBox
        '
        Me.FileSyncCheckBox.Location = New System.Drawing.Point(16, 40)
        Me.FileSyncCheckBox.Name = "FileSyncCheckBox"
        Me.FileSyncCheckBox.Size = New System.Drawing.Size(133, 24)
        Me.FileSyncCheckBox.TabIndex = 5
        Me.FileSyncCheckBox.Text = "Synchronisation"
        '
        'lblControlFileExtension
        '
        Me.lblControlFileExtension.Location = New System.Drawing.Point(157, 44)
        Me.lblControlFileExtension.Name = "lblControlFileExtension"
        Me.lblControlFileExtension.Size = New System.Drawing.Size(138, 20)
        Me.lblControlFileExtension.TabIndex = 4
        Me.lblControlFileExtension.Text = "Control File Extension"
        '
        'lblIntegrityCheckMode
        '
        Me.lblIntegrityCheckMode.Location = New System.Drawing.Point(157, 90)
        Me.lblIntegrityCheckMode.Name = "lblIntegrityCheckMode"
        Me.lblIntegrityCheckMode.Size = New System.Drawing.Size(105, 16)
        Me.lblIntegrityCheckMode.TabIndex = 3
        Me.lblIntegrityCheckMode.Text = "Kind (hash type)"
        Me.lblIntegrityCheckMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HashTypeComboBox
        '
        Me.HashTypeComboBox.Location = New System.Drawing.Point(276, 88)
        Me.HashTypeComboBox.Name = "HashTypeComboBox"
        Me.HashTypeComboBox.Size = New System.Drawing.Size(72, 23)
        Me.HashTypeComboBox.TabIndex = 1
        Me.HashTypeComboBox.Text = "MD5"
        '
        'FileIntegrityCheckBox
        '
        Me.FileIntegrityCheckBox.Location = New System.Drawing.Point(16, 88)
        Me.FileIntegrityCheckBox.Name = "FileIntegrityCheckBox"
        Me.FileIntegrityCheckBox.Size = New System.Drawing.Size(133, 24)
        Me.FileIntegrityCheckBox.TabIndex = 0
        Me.FileIntegrityCheckBox.Text = "Integrity Check"
        '
        'lblInputFilePath
        '
        Me.lblInputFilePath.Location = New System.Drawing.Point(168, 16)
        Me.lblInputFilePath.Name = "lblInputFilePath"
        Me.lblInputFilePath.Size = New System.Drawing.Size(88, 16)
        Me.lblInputFilePath.TabIndex = 13
        Me.lblInputFilePath.Text = "[path]"
        '
        'InputFileName
        '
        Me.InputFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputFileName.Location = New System.Drawing.Point(8, 32)
        Me.InputFileName.Name = "InputFileName"
        Me.InputFileName.Size = New System.Drawing.Size(152, 21)
        Me.InputFileName.TabIndex = 12
        Me.InputFileName.Text = "sco*"
        '
        'TxtFileFieldSeparatorsGroupBox
        '
        Me.TxtFileFieldSeparatorsGroupBox.Controls.Add(Me.SeparatorStarRadioButton)
        Me.TxtFileFieldSeparatorsGroupBox.Controls.Add(Me.SeparatorBackSlashRadioButton)
        Me.TxtFileFieldSeparatorsGroupBox.Controls.Add(Me.SeparatorSlashRadioButton)
        Me.TxtFileFieldSeparatorsGroupBox.Controls.Add(Me.SeparatorPipeRadioButton)
        Me.TxtFileFieldSeparatorsGroupBox.Controls.Add(Me.SeparatorColonRadioButton)
        Me.TxtFileFieldSeparatorsGroupBox.Controls.Add(Me.SeparatorSemiColonRadioButton)
        Me.TxtFileFieldSeparatorsGroupBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TxtFileFieldSeparatorsGroupBox.Location = New System.Drawing.Point(168, 136)
        Me.TxtFileFieldSeparatorsGroupBox.Name = "TxtFileFieldSeparatorsGroupBox"
        Me.TxtFileFieldSeparatorsGroupBox.Size = New System.Drawing.Size(296, 48)
        Me.TxtFileFieldSeparatorsGroupBox.TabIndex = 11
        Me.TxtFileFieldSeparatorsGroupBox.TabStop = False
        Me.TxtFileFieldSeparatorsGroupBox.Text = "Text File Field Separator"
        '
        'SeparatorStarRadioButton
        '
        Me.SeparatorStarRadioButton.Location = New System.Drawing.Point(56, 24)
        Me.SeparatorStarRadioButton.Name = "SeparatorStarRadioButton"
        Me.SeparatorStarRadioButton.Size = New System.Drawing.Size(32, 16)
        Me.SeparatorStarRadioButton.TabIndex = 5
        Me.SeparatorStarRadioButton.Text = " *"
        '
        'SeparatorBackSlashRadioButton
        '
        Me.SeparatorBackSlashRadioButton.Location = New System.Drawing.Point(152, 24)
        Me.SeparatorBackSlashRadioButton.Name = "SeparatorBackSlashRadioButton"
        Me.SeparatorBackSlashRadioButton.Size = New System.Drawing.Size(32, 16)
        Me.SeparatorBackSlashRadioButton.TabIndex = 4
        Me.SeparatorBackSlashRadioButton.Text = " \"
        '
        'SeparatorSlashRadioButton
        '
        Me.SeparatorSlashRadioButton.Location = New System.Drawing.Point(248, 24)
        Me.SeparatorSlashRadioButton.Name = "SeparatorSlashRadioButton"
        Me.SeparatorSlashRadioButton.Size = New System.Drawing.Size(32, 16)
        Me.SeparatorSlashRadioButton.TabIndex = 3
        Me.SeparatorSlashRadioButton.Text = " /"
        '
        'SeparatorPipeRadioButton
        '
        Me.SeparatorPipeRadioButton.Location = New System.Drawing.Point(104, 24)
        Me.SeparatorPipeRadioButton.Name = "SeparatorPipeRadioButton"
        Me.SeparatorPipeRadioButton.Size = New System.Drawing.Size(32, 16)
        Me.SeparatorPipeRadioButton.TabIndex = 2
        Me.SeparatorPipeRadioButton.Text = " |"
        '
        'SeparatorColonRadioButton
        '
        Me.SeparatorColonRadioButton.Location = New System.Drawing.Point(8, 24)
        Me.SeparatorColonRadioButton.Name = "SeparatorColonRadioButton"
        Me.SeparatorColonRadioButton.Size = New System.Drawing.Size(32, 16)
        Me.SeparatorColonRadioButton.TabIndex = 1
        Me.SeparatorColonRadioButton.Text = " :"
        '
        'SeparatorSemiColonRadioButton
        '
        Me.SeparatorSemiColonRadioButton.Location = New System.Drawing.Point(200, 24)
        Me.SeparatorSemiColonRadioButton.Name = "SeparatorSemiColonRadioButton"
        Me.SeparatorSemiColonRadioButton.Size = New System.Drawing.Size(32, 16)
        Me.SeparatorSemiColonRadioButton.TabIndex = 0
        Me.SeparatorSemiColonRadioButton.Text = " ;"
        '
        'InputFileExtensionGroupBox
        '
        Me.InputFileExtensionGroupBox.Controls.Add(Me.InputFileExtensionTxtRadioButton)
        Me.InputFileExtensionGroupBox.Controls.Add(Me.InputFileExtensionXmlRadioButton)
        Me.InputFileExtensionGroupBox.Location = New System.Drawing.Point(8, 72)
        Me.InputFileExtensionGroupBox.Name = "InputFileExtensionGroupBox"
        Me.InputFileExtensionGroupBox.Size = New System.Drawing.Size(152, 59)
        Me.InputFileExtensionGroupBox.TabIndex = MAX_PRINTERS_SUPPORTED
        Me.InputFileExtensionGroupBox.TabStop = False
        Me.InputFileExtensionGroupBox.Text = "File Extension"
        '
        'InputFileExtensionTxtRadioButton
        '
        Me.InputFileExtensionTxtRadioButton.Location = New System.Drawing.Point(96, 24)
        Me.InputFileExtensionTxtRadioButton.Name = "InputFileExtensionTxtRadioButton"
        Me.InputFileExtensionTxtRadioButton.Size = New System.Drawing.Size(48, 24)
        Me.InputFileExtensionTxtRadioButton.TabIndex = 1
        Me.InputFileExtensionTxtRadioButton.Text = ".Txt"
        '
        'InputFileExtensionXmlRadioButton
        '
        Me.InputFileExtensionXmlRadioButton.Location = New System.Drawing.Point(8, 24)
        Me.InputFileExtensionXmlRadioButton.Name = "InputFileExtensionXmlRadioButton"
        Me.InputFileExtensionXmlRadioButton.Size = New System.Drawing.Size(56, 24)
        Me.InputFileExtensionXmlRadioButton.TabIndex = 0
        Me.InputFileExtensionXmlRadioButton.Text = ".Xml"
        '
        'deleteInputFileCheckBox
        '
        Me.deleteInputFileCheckBox.Location = New System.Drawing.Point(8, 144)
        Me.deleteInputFileCheckBox.Name = "deleteInputFileCheckBox"
        Me.deleteInputFileCheckBox.Size = New System.Drawing.Size(152, 40)
        Me.deleteInputFileCheckBox.TabIndex = 5
        Me.deleteInputFileCheckBox.Text = "Delete After Processing"
        '
        'lblInputFileName
        '
        Me.lblInputFileName.Location = New System.Drawing.Point(8, 16)
        Me.lblInputFileName.Name = "lblInputFileName"
        Me.lblInputFileName.Size = New System.Drawing.Size(88, 16)
        Me.lblInputFileName.TabIndex = 4
        Me.lblInputFileName.Text = "File Name"
        '
        'lowerTabControl
        '
        Me.lowerTabControl.Controls.Add(Me.InputFileOptionsTabPage)
        Me.lowerTabControl.Controls.Add(Me.OutputFileOptionsTabPage)
        Me.lowerTabControl.Controls.Add(Me.LogOptionsTabPage)
        Me.lowerTabControl.Controls.Add(Me.PrintersTabPage)
        Me.lowerTabControl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lowerTabControl.Location = New System.Drawing.Point(8, 122)
        Me.lowerTabControl.Name = "lowerTabControl"
        Me.lowerTabControl.SelectedIndex = 0
        Me.lowerTabControl.Size = New System.Drawing.Size(712, 364)
        Me.lowerTabControl.TabIndex = 12
        '
        'Form0_Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(728, 541)
        Me.Controls.Add(Me.AxEpsonFPControl)
        Me.Controls.Add(Me.lowerTabControl)
        Me.Controls.Add(Me.upperTabControl)
        Me.Controls.Add(Me.saveButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form0_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LannoLiaConfig"
        Me.upperTabControl.ResumeLayout(False)
        Me.countryOptionsTabPage.ResumeLayout(False)
        Me.countryGroupBox.ResumeLayout(False)
        CType(Me.countryItalianFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LanguageGroupBox.ResumeLayout(False)
        CType(Me.LanguageUnionJackFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LanguageItalianFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.operatingSetupTabPage.ResumeLayout(False)
        Me.OperatingModeGroupBox.ResumeLayout(False)
        Me.errorManagementTabPage.ResumeLayout(False)
        CType(Me.paperRollReplaceTimeInSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.paperLowGroupBox.ResumeLayout(False)
        Me.paperLowGroupBox.PerformLayout()
        Me.enableControlPanelButtonsTabPage.ResumeLayout(False)
        CType(Me.AxEpsonFPControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrintersTabPage.ResumeLayout(False)
        Me.PrintersTabPage.PerformLayout()
        CType(Me.NumericUpDownPrinterNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrinterTCPPortGroupBox.ResumeLayout(False)
        Me.PrinterTCPPortGroupBox.PerformLayout()
        Me.PrinterSerialPortGroupBox.ResumeLayout(False)
        Me.PrinterSerialPortGroupBox.PerformLayout()
        CType(Me.PrinterSerialPortNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrinterBaudRateGroupBox.ResumeLayout(False)
        Me.PrinterUSBGroupBox.ResumeLayout(False)
        Me.PrinterUSBGroupBox.PerformLayout()
        Me.PrinterCommChannelGroupBox.ResumeLayout(False)
        Me.PrinterIPAddressGroupBox.ResumeLayout(False)
        Me.PrinterIPAddressGroupBox.PerformLayout()
        Me.PrinterCashRegisterIDGroupBox.ResumeLayout(False)
        Me.PrinterCashRegisterIDGroupBox.PerformLayout()
        Me.LogOptionsTabPage.ResumeLayout(False)
        Me.LogOptionsTabPage.PerformLayout()
        Me.LannoLiaLogGroupBox.ResumeLayout(False)
        Me.LannoLiaLogGroupBox.PerformLayout()
        Me.InputLogGroupBox.ResumeLayout(False)
        Me.InputLogGroupBox.PerformLayout()
        Me.OutputLogGroupBox.ResumeLayout(False)
        Me.OutputLogGroupBox.PerformLayout()
        Me.LogFileAgeingGroupBox.ResumeLayout(False)
        Me.LogFileAgeingGroupBox.PerformLayout()
        Me.ZRepLogGroupBox.ResumeLayout(False)
        Me.ZRepLogGroupBox.PerformLayout()
        Me.OutputFileOptionsTabPage.ResumeLayout(False)
        Me.OutputFilenamePrefixSuffixGroupBox.ResumeLayout(False)
        Me.OutputFilenamePrefixSuffixGroupBox.PerformLayout()
        Me.OutputFilenameTimestampGroupBox.ResumeLayout(False)
        Me.OutputFileAgeingGroupBox.ResumeLayout(False)
        Me.OutputFileAgeingGroupBox.PerformLayout()
        Me.dailyTransferGroupBox.ResumeLayout(False)
        Me.dailyTransferGroupBox.PerformLayout()
        Me.OutputFileGroupBox.ResumeLayout(False)
        Me.OutputFileGroupBox.PerformLayout()
        Me.InputFileOptionsTabPage.ResumeLayout(False)
        Me.InputFileOptionsTabPage.PerformLayout()
        Me.InputFileTxtFormatGroupBox.ResumeLayout(False)
        Me.FileSyncIntGroupBox.ResumeLayout(False)
        Me.FileSyncIntGroupBox.PerformLayout()
        Me.TxtFileFieldSeparatorsGroupBox.ResumeLayout(False)
        Me.InputFileExtensionGroupBox.ResumeLayout(False)
        Me.lowerTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
