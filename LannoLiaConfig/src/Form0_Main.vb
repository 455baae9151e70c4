' Sets up a Windows Forms form: the constructor calls InitializeComponent after the base Form
' constructor, and Dispose releases the components container before the base form cleans up. The
' Friend WithEvents fields hold the form's controls, including two tab controls, tab pages for
' operating setup, error management, control-panel buttons, country, printers, logs, output files
' and input files, a timer and a folder browser. A block of integer constants gives each routine
' its own error code in the 1000 range. The private fields that follow hold working state shared
' by the form's methods, notably a fiscal-printer settings array sized from
' MAX_PRINTERS_SUPPORTED.
Partial Public Class Form0_Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Every control field below is declared without an initializer, so each stays Nothing until
    ''' InitializeComponent assigns it. Any setup code added to this constructor must therefore go
    ''' after that call, or touching a control raises a NullReferenceException.
    ''' </summary>
    Public Sub New()
        ' The base Form constructor has to run first, so the window's own state exists before any
        ' child control is created and added to it.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True for an explicit Dispose call and False when the finalizer runs. Other
        ' managed objects are released only in the first case, because during finalization they
        ' may already have been collected.
        If disposing Then
            ' Guarded because the components field has no initializer, so it is Nothing unless
            ' something assigns a container to it.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Sits outside both If blocks, so the base form always releases its window handle and
        ' child controls, whether disposing is False or components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend visibility lets any code in the same assembly reach these controls directly.
    ''' WithEvents means a handler declared with a Handles clause on one of these fields is hooked
    ''' up when the field is assigned, and it moves to the new object if the field is reassigned.
    ''' </summary>
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents saveButton As System.Windows.Forms.Button
    Friend WithEvents enableMsgBoxCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents enableLowPaperMsgCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents automaticAllVoid_not_used As System.Windows.Forms.CheckBox
    Friend WithEvents upperTabControl As System.Windows.Forms.TabControl
    Friend WithEvents closeFiscalReceiptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents voidReceiptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents dateTimeSettingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents dailyClosureCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents closeNonFiscalReceiptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents programExitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents operatingSetupTabPage As System.Windows.Forms.TabPage
    Friend WithEvents freeRunningRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents singleShotRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents OperatingModeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LanguageGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents errorManagementTabPage As System.Windows.Forms.TabPage
    Friend WithEvents enableControlPanelButtonsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents countryOptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents countryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents countryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageUnionJackFlag As System.Windows.Forms.PictureBox
    Friend WithEvents LanguageItalianFlag As System.Windows.Forms.PictureBox
    Friend WithEvents paperLowGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents paperLowRestrictedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents paperLowAlwaysRadioButton As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A FolderBrowserDialog reports its choice through SelectedPath, and that value is meaningful
    ''' only when ShowDialog returns DialogResult.OK. Callers filling the path text boxes from it
    ''' need to check the result first.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblPaperRollReplaceTime As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so code that stores it in an Integer setting needs an
    ''' explicit conversion. The value is also clamped to the control's Minimum and Maximum.
    ''' </summary>
    Friend WithEvents paperRollReplaceTimeInSeconds As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' The only control whose type comes from outside System.Windows.Forms. Because it is
    ''' WithEvents, its events can be handled with Handles clauses like those of the other controls.
    ''' </summary>
    Friend WithEvents AxEpsonFPControl As AxMelreRa.AxMivolixFPControl
    Friend WithEvents resetPrinterBeforeElaborationCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents codepage437ConversionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents enableOutputLogMsgBoxCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can read and
    ''' write these controls without marshalling. A handler that runs too long stalls the form.
    ''' </summary>
    Friend WithEvents saveTimeInterval As System.Windows.Forms.Timer
    Friend WithEvents PrintersTabPage As System.Windows.Forms.TabPage
    Friend WithEvents lblPrinterNum As System.Windows.Forms.Label
    ''' <summary>
    ''' Like the other NumericUpDown fields, it yields a Decimal. Turning it into an array index
    ''' needs a conversion and must stay within the bounds of printersSettingsArray.
    ''' </summary>
    Friend WithEvents NumericUpDownPrinterNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents PrinterInstalledCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrinterJavaPOSModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrinterTCPPortGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PrinterTCPPortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrinterSerialPortGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinterCOM As System.Windows.Forms.Label
    Friend WithEvents PrinterSerialPortNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents PrinterBaudRateGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' If these seven baud-rate RadioButtons share a parent container and keep AutoCheck on,
    ''' checking one unchecks the rest, so at most one rate is selected at a time.
    ''' </summary>
    Friend WithEvents Printer_115200 As System.Windows.Forms.RadioButton
    Friend WithEvents Printer_57600 As System.Windows.Forms.RadioButton
    Friend WithEvents Printer_38400 As System.Windows.Forms.RadioButton
    Friend WithEvents Printer_19200 As System.Windows.Forms.RadioButton
    Friend WithEvents Printer_9600 As System.Windows.Forms.RadioButton
    Friend WithEvents Printer_4800 As System.Windows.Forms.RadioButton
    Friend WithEvents Printer_2400 As System.Windows.Forms.RadioButton
    Friend WithEvents PrinterUSBGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinterSerialNumber As System.Windows.Forms.Label
    Friend WithEvents PrinterSerialNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrinterCommChannelGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The three channel buttons follow the same exclusive-check rule when they sit in one
    ''' container. CheckedChanged fires on both the button being cleared and the one being set, so a
    ''' handler sees two events per switch.
    ''' </summary>
    Friend WithEvents PrinterUSBRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PrinterLANRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PrinterSerialCOMRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PrinterIPAddressGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PrinterIPAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrinterCommunicationTestButton As System.Windows.Forms.Button
    Friend WithEvents noSetUpMessage As System.Windows.Forms.Label
    Friend WithEvents PrinterCashRegisterIDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PrinterCashRegisterIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrinterModelGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LogOptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LannoLiaLogGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblLannoLiaLogFileExt As System.Windows.Forms.Label
    Friend WithEvents LannoLiaLogFileExt As System.Windows.Forms.TextBox
    Friend WithEvents lblLannoLiaLogFilePath As System.Windows.Forms.Label
    Friend WithEvents LannoLiaLogFileName As System.Windows.Forms.TextBox
    Friend WithEvents LannoLiaLogFilePath As System.Windows.Forms.TextBox
    Friend WithEvents LannoLiaLogFileManagementCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lblLannoLiaLogFileName As System.Windows.Forms.Label
    Friend WithEvents LogFileSize As System.Windows.Forms.TextBox
    Friend WithEvents lblLogFileSize As System.Windows.Forms.Label
    Friend WithEvents InputLogGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblInputLogFileExt As System.Windows.Forms.Label
    Friend WithEvents InputLogFileExt As System.Windows.Forms.TextBox
    Friend WithEvents lblInputLogFilePath As System.Windows.Forms.Label
    Friend WithEvents InputLogFileName As System.Windows.Forms.TextBox
    Friend WithEvents InputLogFilePath As System.Windows.Forms.TextBox
    Friend WithEvents InputLogFileManagementCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lblInputLogFileName As System.Windows.Forms.Label
    Friend WithEvents OutputLogGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblOutputLogFileExt As System.Windows.Forms.Label
    Friend WithEvents OutputLogFileExt As System.Windows.Forms.TextBox
    Friend WithEvents lblOutputLogFilePath As System.Windows.Forms.Label
    Friend WithEvents OutputLogFileName As System.Windows.Forms.TextBox
    Friend WithEvents OutputLogFilePath As System.Windows.Forms.TextBox
    Friend WithEvents OutputLogFileManagementCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lblOutputLogFileName As System.Windows.Forms.Label
    Friend WithEvents LogFileAgeingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MaxOldLogFiles As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxOldLogFiles As System.Windows.Forms.Label
    Friend WithEvents LogMaxDays As System.Windows.Forms.TextBox
    Friend WithEvents lblLogMaxDays As System.Windows.Forms.Label
    Friend WithEvents LogFileAgeingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ZRepLogGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblClosureLogFileExt As System.Windows.Forms.Label
    Friend WithEvents ClosureLogFileExt As System.Windows.Forms.TextBox
    Friend WithEvents lblClosureLogFilePath As System.Windows.Forms.Label
    Friend WithEvents ClosureLogFileName As System.Windows.Forms.TextBox
    Friend WithEvents ClosureLogFilePath As System.Windows.Forms.TextBox
    Friend WithEvents ClosureLogFileManagementCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lblClosureLogFileName As System.Windows.Forms.Label
    Friend WithEvents OutputFileOptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents OutputFilenamePrefixSuffixGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents outputFilePrefixSuffixTextBox As System.Windows.Forms.TextBox
    Friend WithEvents outputFilenamePrefixSuffixComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OutputFilenameTimestampGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OutputFilenameTimestampCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OutputFileAgeingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents purgeOutputFilesComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents lblPurgeOutputFiles As System.Windows.Forms.Label
    Friend WithEvents MaxOldOutputFiles As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxOldOutputFiles As System.Windows.Forms.Label
    Friend WithEvents OutputFileMaxDays As System.Windows.Forms.TextBox
    Friend WithEvents lblOutputFileMaxDays As System.Windows.Forms.Label
    Friend WithEvents OutputFileAgeingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents dailyTransferGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblDailyTransferPath As System.Windows.Forms.Label
    Friend WithEvents dailyTransferPath As System.Windows.Forms.TextBox
    Friend WithEvents OutputFileGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblOutputFilePath As System.Windows.Forms.Label
    Friend WithEvents OutputFilePath As System.Windows.Forms.TextBox
    Friend WithEvents OutputFileCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents InputFileOptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InputFileTxtFormatGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TxtFileFormatDitronRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TxtFileFormatEpsonRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InputFilePath As System.Windows.Forms.TextBox
    Friend WithEvents FileSyncIntGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents controlFileExtension As System.Windows.Forms.TextBox
    Friend WithEvents FileSyncCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lblControlFileExtension As System.Windows.Forms.Label
    Friend WithEvents lblIntegrityCheckMode As System.Windows.Forms.Label
    Friend WithEvents HashTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FileIntegrityCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lblInputFilePath As System.Windows.Forms.Label
    Friend WithEvents InputFileName As System.Windows.Forms.TextBox
    Friend WithEvents TxtFileFieldSeparatorsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SeparatorStarRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SeparatorBackSlashRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SeparatorSlashRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SeparatorPipeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SeparatorColonRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SeparatorSemiColonRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InputFileExtensionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents InputFileExtensionTxtRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InputFileExtensionXmlRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents deleteInputFileCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lblInputFileName As System.Windows.Forms.Label
    Friend WithEvents lowerTabControl As System.Windows.Forms.TabControl
    Friend WithEvents countryItalianFlag As System.Windows.Forms.PictureBox
#End Region

#Region " Variables & Costants declarations "

    ''' <summary>
    ''' Dim at class level makes this field Private, the same as the declarations below. It starts
    ''' as Nothing, not as a string value, until something assigns it.
    ''' </summary>
    Dim sPath As String

    ''' <summary>
    ''' Also sizes printersSettingsArray. In VB the number in an array declaration is the upper
    ''' bound, so (10 + 1) creates indices 0 through 11, which is twelve slots of
    ''' struct_FISCAL_PRINTER_SETTINGS.
    ''' </summary>
    Private Const MAX_PRINTERS_SUPPORTED As Integer = 10

    ' Codice errore assegnato ad ogni singola routine
    Private Const ERROR_Form0_Main_Load As Integer = 1000
    ''' <summary>
    ''' The codes are distinct but not contiguous: 1003–1007, 1016–1021 and others are unused, and
    ''' 1061 sits out of numeric order between 1041 and 1042. A new routine needs a value that none
    ''' of these constants already holds, or its errors can't be told apart.
    ''' </summary>
    Private Const ERROR_Form0_Main_Activate As Integer = 1001
    Private Const ERROR_Prn_Installed_CheckedChanged As Integer = 1002
    Private Const ERROR_ApplyButton_Click As Integer = 1008
    Private Const ERROR_ExitButtom_Click As Integer = 1009
    Private Const ERROR_OkButton_Click As Integer = 1010
    Private Const ERROR_Write_XmlSettingFile As Integer = 1011
    Private Const ERROR_Read_XmlSettingFile As Integer = 1012
    Private Const ERROR_Read_MelreRaConfig_Xml As Integer = 1013
    Private Const ERROR_ComButton_CheckedChanged As Integer = 1014
    Private Const ERROR_TcpIpButton_CheckedChanged As Integer = 1015
    Private Const ERROR_ExtensionTxt_CheckedChanged As Integer = 1022
    Private Const ERROR_ExtensionXml_CheckedChanged As Integer = 1023
    Private Const ERROR_CheckEnabled_CheckedChanged As Integer = 1024
    Private Const ERROR_OutputFileManagement_CheckedChanged As Integer = 1025
    Private Const ERROR_InputLogFileManagement_CheckedChanged As Integer = 1026
    Private Const ERROR_OutputLogFileManagement_CheckedChanged As Integer = 1027
    Private Const ERROR_ClosureLogFileManagement_CheckedChanged As Integer = 1028
    Private Const ERROR_EnableMsgBox_CheckedChanged As Integer = 1029
    Private Const ERROR_FileCheckRequired_CheckedChanged As Integer = 1034
    Private Const ERROR_LanguageComboBox_SelectedIndexChanged As Integer = 1037
    Private Const ERROR_countryComboBox_SelectedIndexChanged As Integer = 1038
    Private Const ERROR_epsonFormat_CheckedChanged As Integer = 1039
    Private Const ERROR_ditronFormat_CheckedChanged As Integer = 1040
    Private Const ERROR_ShowPrinterInstalledMsgBox As Integer = 1041
    ''' <summary>
    ''' Numerically the highest code, even though it is declared in the middle of the list. Sorting
    ''' the list by value would move it to the end.
    ''' </summary>
    Private Const ERROR_ShowOnePrinterAlreadyInstalledMsgBox As Integer = 1061
    Private Const ERROR_ShowNoSetUpMessage As Integer = 1042
    Private Const ERROR_SetPrn_Communication As Integer = 1043
    Private Const ERROR_PrinterUSBRadioButton_CheckedChanged As Integer = 1047
    Private Const ERROR_EnableComSetting As Integer = 1051
    Private Const ERROR_initCommunicationTabs As Integer = 1052
    Private Const ERROR_EnaNearToEndPaperMsg_CheckedChanged As Integer = 1053
    Private Const ERROR_commTest_Click As Integer = 1054
    Private Const ERROR_OutputFileAgeingCheckBox_CheckedChanged As Integer = 1058
    Private Const ERROR_LogFileAgeingCheckBox_CheckedChanged As Integer = 1059
    Private Const ERROR_LannoLiaLogFileManagement_CheckedChanged As Integer = 1060

    ' Variables used
    Private printersSettingsArray(MAX_PRINTERS_SUPPORTED + 1) As struct_FISCAL_PRINTER_SETTINGS
    ''' <summary>
    ''' There is no initializer, so this field holds the default value of the languages type until
    ''' code assigns a language.
    ''' </summary>
    Private currentLanguage As languages
    Private firstInstalledPrinterNumber As Integer = 0
    ''' <summary>
    ''' Starts at 1, while firstInstalledPrinterNumber starts at 0. With the array bounds 0 to 11,
    ''' both starting values are valid indices into printersSettingsArray.
    ''' </summary>
    Private previousUpDownPrinterNumber As Integer = 1
    Private CollectingXmlData As Boolean = True
    Private MessageFP90FwRel As Boolean = False
    Private commSetUpByMelreRaConfig As Boolean = False
    Private MelreRaTraceLogOn As Boolean = False
    ''' <summary>
    ''' This field and MelreRaControlVersion have no initializers, so they are Nothing until
    ''' assigned. The VB = operator treats Nothing like an empty string, but calling a member such
    ''' as Length on either of them first raises a NullReferenceException.
    ''' </summary>
    Private LannoLiaConfigVersion As String
    Private MelreRaControlVersion As String
    ''' <summary>
    ''' Starts True, unlike most of the Boolean flags here. Code that checks it before any edit sees
    ''' the saved state.
    ''' </summary>
    Private settingsFileSaved As Boolean = True
    Private preventDuplicateMessageBox As Boolean = False
    ''' <summary>
    ''' Initialized when it is declared, unlike the two version strings above, so string members can
    ''' be called on it from the start.
    ''' </summary>
    Private messageBoxText As String = ""

#End Region

End Class
