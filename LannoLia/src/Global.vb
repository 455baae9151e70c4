Namespace LannoLia
    ''' <summary>
    ''' Settings read from settings.xml by Form1_Load and the state shared by Form1, DgfeForm and
    ''' DiagForm.
    ''' </summary>
    Public Module [Global]

        ''' <summary>
        ''' OPOS_SUCCESS is 0, the same value as the OPOS standard's success result code.
        ''' </summary>
        Public Const OPOS_SUCCESS As Integer = 0

        ''' <summary>
        ''' An enum starts at 0, so any PRINTER_SETTINGS entry that has not been filled in has
        ''' SERIAL as its Communication value.
        ''' </summary>
        Public Enum CommMode
            SERIAL
            LAN
        End Enum

        ' One PrinterN element of settings.xml
        Public Structure PRINTER_SETTINGS
            ''' <summary>
            ''' When a PRINTER_SETTINGS value is new, Installed and Configured are False, CashId is
            ''' 0 and the strings are Nothing, until something assigns them.
            ''' </summary>
            Dim Installed As Boolean
            Dim Model As String
            Dim CashId As Integer
            Dim Communication As CommMode
            Dim Port As String          ' "COMn" for Serial, the TCP port for LAN
            Dim Address As String
            Dim BaudRate As String
            Dim Configured As Boolean
        End Structure

        ' The EFTPOS element of settings.xml
        Public Structure EFTPOS_SETTINGS
            Dim Installed As Boolean
            Dim Model As String
            Dim IpPort As String
            Dim IpAddress As String
            Dim TimeOut As Integer      ' seconds
            Dim PrintReceipt As Boolean
        End Structure

        ''' <summary>
        ''' Printer(3) declares four entries, at indices 0 to 3. DefaultPrinter counts from 1, so
        ''' its value 4 is not a valid index into this array.
        ''' </summary>
        Public Printer(3) As PRINTER_SETTINGS
        Public EftPos As EFTPOS_SETTINGS
        Public DefaultPrinter As Integer        ' 1..4, 0 when none is installed
        ''' <summary>
        ''' Language is the index into the per-language message arrays, for example
        ''' EXIT_PROGRAM_MSG(Language) in Form1.Dispose and DGFE_READING_ON(Language) in
        ''' SavingDgfeForm. Each of those arrays needs an entry for every value Language can take.
        ''' </summary>
        Public Language As Integer              ' 0 English, 1 Italian

        '------------- Operating -------------
        Public FreeRunningMode As Boolean
        Public voidReceiptButtonEnabled As Boolean
        Public closeFiscalButtonEnabled As Boolean
        Public closeNoFiscalButtonEnabled As Boolean
        Public timeSettingButtonEnabled As Boolean
        Public dailyClosureButtonEnabled As Boolean
        ''' <summary>
        ''' Form1.Dispose reads this flag. When it is False, Dispose clears
        ''' ConfirmedApplicationExit, so printer communication stays open and the form is not
        ''' disposed.
        ''' </summary>
        Public programExitCommandEnabled As Boolean
        Public InputFileName As String
        Public InputFileExtension As String
        Public InputFilePath As String
        Public InputFileSeparator As Char()      ' each character separates the fields of a TXT line
        Public DeleteInputFile As Boolean
        Public CheckFileRequired As Boolean
        Public CheckEnabled As Boolean
        Public CheckFileExtension As String

        '------------- Display, ErrorManagement, OutputFile -------------
        Public MsgBoxEnabled As Boolean
        Public MsgNearToEndPaperEnabled As Boolean
        Public automaticAllVoid As Boolean
        Public OutputFileEnabled As Boolean
        Public OutputFilePath As String

        '------------- LogFiles -------------
        Public OutputLogFileEnabled As Boolean
        Public OutputLogFilePath As String
        Public OutputLogFileName As String
        Public OutputLogFileExt As String
        Public InputLogFileEnabled As Boolean
        Public InputLogFilePath As String
        Public InputLogFileName As String
        Public InputLogFileExt As String
        Public ClosureLogFileEnabled As Boolean
        Public ClosureLogFilePath As String
        Public ClosureLogFileName As String
        Public ClosureLogFileExt As String
        Public MaxSizeLogFile As Long           ' KB

        '------------- program state -------------
        Public LannoLiaVersion As String
        Public OpSystem As String
        ''' <summary>
        ''' Form1.Dispose sets this to True when the user answers Yes. While the exit command stays
        ''' enabled, later Dispose calls skip the question.
        ''' </summary>
        Public ConfirmedApplicationExit As Boolean
        Public ManagingCommand As Boolean
        Public CommandManagementEnabled As Boolean

        '------------- last values read from the printer -------------
        Public LastPrnDate As String
        Public LastNumSF As Long
        Public LastNumSNF As Long
        Public LastRepCode As Long
        Public LastState As String
        Public LastIsPaymentLightGlobal As Boolean
        Public FiscalTotal As Double
        Public InvoiceTotal As Double
        Public TotaleImportiLetti As Double

        '------------- shown by DiagForm -------------
        Public CashId As String
        Public PrinterModel As String
        Public PrinterSN As String
        Public FB_SwVer As String
        Public FM_SwVer As String
        Public PrinterDiag As String
        Public DgfeDiag As String
        Public DgfePerc As String
        Public DgfeNum As String
        Public DrawerDiag As String
        Public ReceiptDiag As String

        '------------- journal range chosen in DgfeForm -------------
        Public SelectDgfeMode As Integer        ' 0 none yet, 1 cancelled, 2 by dates, 3 by numbers
        ''' <summary>
        ''' StartDate and FinishDate apply when SelectDgfeMode is 2.
        ''' </summary>
        Public StartDate As Date
        Public FinishDate As Date
        ''' <summary>
        ''' StartNum and FinishNum apply when SelectDgfeMode is 3.
        ''' </summary>
        Public StartNum As Integer
        Public FinishNum As Integer

    End Module
End Namespace
