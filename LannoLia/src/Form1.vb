Option Explicit On
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Threading
Imports CrystalDecisions
Imports Crystaldecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Microsoft.Win32

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Global constants "

    '******************************************************************************************************

    Private Const ERROR_Form1_Load = 1000
    Private Const ERROR_MngInputFile_Xml = 1003
    Private Const ERROR_FiscalReceiptManagement_Txt = 1007
    Private Const ERROR_NonFiscalManagement_Global = 1008
    Private Const ERROR_NonFiscalManagement_Xml = 1009
    Private Const ERROR_FiscalReportManagement = 1014
    Private Const ERROR_FiscalReportManagement_Xml = 1015

    '1017-1049

    Private Const ERROR_SendOcxCommand = 1040
    Private Const ERROR_ErrorsRecovery = 1043
    Private Const ERROR_WaitForOcx = 1044
    Private Const ERROR_OpenCommunication = 1045
    Private Const ERROR_CloseCommunication = 1046
    Private Const ERROR_ButtonManagement = 1047
    Private Const ERROR_EnableSelPrinterButton = 1048
    Private Const ERROR_ExitButton_Click = 1049
    Private Const ERROR_DiagPrinter_Click = 1050
    Private Const ERROR_SetTime_Click = 1051
    'costante non usata 1056
    Private Const ERROR_EnableManagement_Click = 1059
    Private Const ERROR_EnableManagementButtons = 1060
    Private Const ERROR_DisableManagementButtons = 1061
    Private Const ERROR_ExitDgfeButton_Click = 1062
    Private Const ERROR_StopDgfeButton_Click = 1063
    Private Const ERROR_SuspendDgfeButton_Click = 1064
    Private Const ERROR_SaveDgfeButton_Click = 1065
    Private Const ERROR_voidFiscReceipt_Click = 1066
    Private Const ERROR_closeNoFiscReceipt_Click = 1067
    Private Const ERROR_closeFiscReceipt_Click = 1068
    Private Const ERROR_GenerateMD5 = 1069
    Private Const ERROR_VerifyCheckFile = 1070
    Private Const ERROR_Timer_Tick = 1071
    Private Const ERROR_WaitMillisec = 1072
    Private Const ERROR_RestoreWindow = 1073
    Private Const ERROR_Form1_Resize = 1074
    Private Const ERROR_PrinterFiscalDocument_Txt = 1088

    'aggiornamento 1.8.4 (versione eftpos Qpay)
    Private Const ERROR_EFTPOSQpayMC = 1100
    Private Const ERROR_EftPosPaymentResult_Xml = 1102
    '
    'versione 1.9.0 lettura di attributi e contenuti

    '******************************************************************************************************
    'aggiornamento 1.8.4
    Private Const TO_EFTPOS = 5
    '******************************************************************************************************
    ''' <summary>
    ''' 125 ms gives 8 passes a second, so the FILE_TIMEOUT of 2.5 s spans 20 such passes.
    ''' </summary>
    Private Const PROGRAM_LOOP_TIME As Double = 125    'milliseconds

#End Region

#Region "Global variables"

    '------------------------------------------------------------
    'variabili relative alle operazioni di Dgfe Reading Writing
    '------------------------------------------------------------
    Private StopDgfeReading As Boolean        'variabile di supporto per l'operazione di Reading/Printing
    Private SuspendDgfeReading As Boolean     'variabile di supporto per l'operazione di Reading/Printing
    Private ReadingDgfe As Boolean            'variabile di supporto per l'operazione di Reading
    Private PrintingDgfe As Boolean           'variabile di supporto per l'operazione di Printing

    '------------------------------------------------------------
    Private SendGraphicFileActiv As Boolean   'consente di attivare la stampa del coupon grafico
    Private GraphicFile As String             'memorizza il percorso del file grafico da stapmare

    'aggiornamento 1.8.4
    Private numOpeEftPos As Integer = 1   'numero di operazioni EftPos effettuate all'interno di un unico documento Fiscale
    'aggiornamento 1.8.4
    Private posRecRow(22) As String       'array contenente le 23 righe POS recepit
    ''' <summary>
    ''' Parallel to posRecRow: the font at index i belongs to row i, so both arrays must keep the
    ''' same bound.
    ''' </summary>
    Private posRecFont(22) As Integer     'FONT da attriburie alla riga POS Receipt
    Private eftposResult As String        'risultato ottenuto dall'esecuzione del pagamento EFTPOS
    Private eftposResDescription As String        'risultato ottenuto dall'esecuzione del pagamento EFTPOS


    '-------------variabili utilizzate per la verifica delle proprietà dell'OCX---------------------------
    Private OcxPropertyCounter As Integer
    '-------------variabili utilizzate per la verifica delle proprietà dell'OCX---------------------------
    Dim OcxProperty(150) As OCX_PROPERTY

#End Region

#Region " Windows generated code "

    ''' <summary>
    ''' Windows Forms and the ActiveX controls on this form need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Runs the message loop until the form closes. Mono raises ObjectDisposedException when
        ' Form1_Load itself ends the program (SingleShot, exit command, no printer): it has ended.
        Try
            Application.Run(New Form1)
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch the controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Disposal is conditional. Printer communication is closed and the base form is disposed only
    ''' when ConfirmedApplicationExit is True at this point.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        ' When the exit command is enabled, the user is asked once; a confirmation already given
        ' is not asked again.
        If programExitCommandEnabled = True Then
            If ConfirmedApplicationExit = False Then
                Dim msgRes As MsgBoxResult
                ' MsgBoxSetForeground brings the prompt in front, so it shows even while the
                ' window sits in the system tray.
                msgRes = MsgBox(EXIT_PROGRAM_MSG(Language), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
                If msgRes = MsgBoxResult.Yes Then
                    ConfirmedApplicationExit = True
                End If
            End If
        Else
            ' With the exit command disabled the flag is cleared, so the block below is skipped
            ' even after an earlier confirmation.
            ConfirmedApplicationExit = False
        End If

        ' Answering No leaves everything undisposed: communication stays open and MyBase.Dispose
        ' is not called.
        If ConfirmedApplicationExit = True Then
            '------------------------------------------------------------
            'chiude la comunicazione con la Stampante/RT
            CloseCommunication()
            '------------------------------------------------------------
            If disposing Then
                ' components is Nothing when the designer added no components that need disposing.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                ' Mono's NotifyIcon(IContainer) does not add the icon to components: it leaves the tray here.
                NotifyIcon.Dispose()
            End If
            '------------------------------------------------------------
            MyBase.Dispose(disposing)
            '------------------------------------------------------------
        End If
        '------------------------------------------------------------

    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents DiagPrinter As System.Windows.Forms.Button
    Friend WithEvents SetTime As System.Windows.Forms.Button
    Friend WithEvents FiscClosure As System.Windows.Forms.Button
    Friend WithEvents DgfeReading As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents DgfePrinting As System.Windows.Forms.Button
    Friend WithEvents DecPrinter As System.Windows.Forms.Button
    Friend WithEvents IncPrinter As System.Windows.Forms.Button
    Friend WithEvents lblSelPrinter As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents EnableManagement As System.Windows.Forms.Button
    Friend WithEvents DgfeBox As System.Windows.Forms.ListBox
    Friend WithEvents StopDgfeButton As System.Windows.Forms.Button
    Friend WithEvents SaveDgfeButton As System.Windows.Forms.Button
    Friend WithEvents ExitDgfeButton As System.Windows.Forms.Button
    Friend WithEvents SuspendDgfeButton As System.Windows.Forms.Button
    Friend WithEvents lblDgfeReadStatus As System.Windows.Forms.Label
    Friend WithEvents lblDgfeReadReq As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents lblWarning2 As System.Windows.Forms.Label
    Friend WithEvents ReadingDaily As System.Windows.Forms.Button
    Friend WithEvents voidFiscReceipt As System.Windows.Forms.Button
    Friend WithEvents closeFiscReceipt As System.Windows.Forms.Button
    Friend WithEvents closeNoFiscReceipt As System.Windows.Forms.Button
    Friend WithEvents openDrawer As System.Windows.Forms.Button
    Friend WithEvents lastDgfeData As System.Windows.Forms.Button
    Friend WithEvents hideWindow As System.Windows.Forms.Button
    Friend WithEvents SocketQpay As AxMSWinsockLib.AxWinsock
    Friend WithEvents AxWinsock1 As AxMSWinsockLib.AxWinsock
    Friend WithEvents PrinterCmd As AxMelreRa.AxMivolixFPControl
#End Region

End Class
End Namespace
