/*
 * Declares the main window's controls, state fields and error codes, builds its layout, and holds
 * small helpers for the class. Each control lives in a private field behind a property whose
 * setter moves the event subscription from the old control to the new one, so the assignments in
 * InitializeComponent both create the controls and wire their handlers. The helpers convert text
 * to and from code page 437 character codes, wait out a retry delay while the message loop keeps
 * running, rotate and append a crash log, check IPv4 address text, decode a DGFE size code, run a
 * Greek daily transfer and stop the watchdog process at logoff or shutdown. The program starts the
 * form on an STA thread, and the form closes its communication before it releases its components.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using LannoLia.My;
using System.IO.Ports;

namespace LannoLia
{
    public partial class Form01_Main : System.Windows.Forms.Form
    {

        /// <summary>
        /// The container that owns the timers and the notify icon created with it in
        /// InitializeComponent. Dispose releases it, and with it those components.
        /// </summary>
        private System.ComponentModel.IContainer components;

        #region "Class State Variables"
        /// <summary>
        /// AccessedThroughProperty tells tools that this field is read and written through the
        /// Timer property. Code should assign the property, not the field; assigning the field
        /// skips moving the Tick handler.
        /// </summary>
        [AccessedThroughProperty("Timer")]
        private System.Windows.Forms.Timer _Timer;

        [AccessedThroughProperty("printerStatusButton")]
        private System.Windows.Forms.Button _printerStatusButton;

        [AccessedThroughProperty("setTimeButton")]
        private System.Windows.Forms.Button _setTimeButton;

        [AccessedThroughProperty("fiscClosureButton")]
        private System.Windows.Forms.Button _fiscClosureButton;

        [AccessedThroughProperty("dgfeReadingButton")]
        private System.Windows.Forms.Button _dgfeReadingButton;

        [AccessedThroughProperty("programExitButton")]
        private System.Windows.Forms.Button _programExitButton;

        [AccessedThroughProperty("dgfePrintingButton")]
        private System.Windows.Forms.Button _dgfePrintingButton;

        [AccessedThroughProperty("decPrinterButton")]
        private System.Windows.Forms.Button _decPrinterButton;

        [AccessedThroughProperty("incPrinterButton")]
        private System.Windows.Forms.Button _incPrinterButton;

        [AccessedThroughProperty("lblSelectedlPrinterIndication")]
        private System.Windows.Forms.Label _lblSelectedlPrinterIndication;

        [AccessedThroughProperty("lblPrinterNumberSelectionText")]
        private System.Windows.Forms.Label _lblPrinterNumberSelectionText;

        [AccessedThroughProperty("lblTime")]
        private System.Windows.Forms.Label _lblTime;

        [AccessedThroughProperty("enableManagementButton")]
        private System.Windows.Forms.Button _enableManagementButton;

        [AccessedThroughProperty("DgfeListBox")]
        private System.Windows.Forms.ListBox _DgfeListBox;

        [AccessedThroughProperty("stopDgfeButton")]
        private System.Windows.Forms.Button _stopDgfeButton;

        [AccessedThroughProperty("saveDgfeButton")]
        private System.Windows.Forms.Button _saveDgfeButton;

        [AccessedThroughProperty("exitDgfeButton")]
        private System.Windows.Forms.Button _exitDgfeButton;

        [AccessedThroughProperty("suspendDgfeButton")]
        private System.Windows.Forms.Button _suspendDgfeButton;

        [AccessedThroughProperty("lblDgfeReadStatus")]
        private System.Windows.Forms.Label _lblDgfeReadStatus;

        [AccessedThroughProperty("lblDgfeReadReq")]
        private System.Windows.Forms.Label _lblDgfeReadReq;

        [AccessedThroughProperty("SaveFileDialog")]
        private System.Windows.Forms.SaveFileDialog _SaveFileDialog;

        [AccessedThroughProperty("NotifyIcon")]
        private System.Windows.Forms.NotifyIcon _NotifyIcon;

        [AccessedThroughProperty("lblControlPanelWarning")]
        private System.Windows.Forms.Label _lblControlPanelWarning;

        [AccessedThroughProperty("readDailyButton")]
        private System.Windows.Forms.Button _readDailyButton;

        [AccessedThroughProperty("voidFiscReceiptOrDirInvoiceButton")]
        private System.Windows.Forms.Button _voidFiscReceiptOrDirInvoiceButton;

        [AccessedThroughProperty("closeFiscReceiptOrDireInvoiceButton")]
        private System.Windows.Forms.Button _closeFiscReceiptOrDireInvoiceButton;

        [AccessedThroughProperty("closeNonFiscReceiptButton")]
        private System.Windows.Forms.Button _closeNonFiscReceiptButton;

        [AccessedThroughProperty("openDrawerButton")]
        private System.Windows.Forms.Button _openDrawerButton;

        [AccessedThroughProperty("lastDgfeDataButton")]
        private System.Windows.Forms.Button _lastDgfeDataButton;

        [AccessedThroughProperty("hideControlPanelButton")]
        private System.Windows.Forms.Button _hideControlPanelButton;

        [AccessedThroughProperty("FolderBrowserDialog1")]
        private System.Windows.Forms.FolderBrowserDialog _FolderBrowserDialog1;

        [AccessedThroughProperty("Timer1")]
        private System.Windows.Forms.Timer _Timer1;

        [AccessedThroughProperty("Timer2")]
        private System.Windows.Forms.Timer _Timer2;

        /// <summary>
        /// The hosted ActiveX control. Unlike the buttons, its property setter attaches no
        /// handlers, and its saved state is loaded from the form's resources in
        /// InitializeComponent.
        /// </summary>
        [AccessedThroughProperty("AxEpsonFPControl1")]
        private AxMelreRa.AxEpsonFPControl _AxEpsonFPControl1;

        [AccessedThroughProperty("resetPrinterButton")]
        private System.Windows.Forms.Button _resetPrinterButton;

        [AccessedThroughProperty("fiscClosureFinButton")]
        private System.Windows.Forms.Button _fiscClosureFinButton;


        private bool StopDgfeReading;
        private bool SuspendDgfeReading;
        private bool ReadingDgfe;
        private bool PrintingDgfe;

        private bool SendGraphicFileActiv;
        private string GraphicFile;

        private int numOpeEftPos = 1;
        /// <summary>
        /// Both arrays hold 23 entries, indexes 0 to 22, and are sized alike so that the same index
        /// can address a row's text and its font number.
        /// </summary>
        private string[] posRecRow = new string[23];
        private int[] posRecFont = new int[23];
        private string eftposResult;
        private string eftposResDescription;
        #endregion
        #region "Struct and Variable Declarations"
        private int OcxPropertyCounter;
        /// <summary>
        /// A name/value pair for an OCX property. Value is typed as object, so a property of any
        /// type can be stored, boxed if it is a value type.
        /// </summary>
        private struct OCX_PROPERTY
        {
            public string Name;
            public object Value;
        }
        /// <summary>
        /// Holds 151 pairs, indexes 0 to 150. It is allocated once with the form, and every entry
        /// starts with a null Name and a null Value.
        /// </summary>
        private OCX_PROPERTY[] OcxProperty = new OCX_PROPERTY[151];

        /// <summary>
        /// Created together with the main form, so a single error-message form instance exists for
        /// the main form's lifetime.
        /// </summary>
        private Form03_ErrorMessage PrnErrorForm = new Form03_ErrorMessage();


        private int NumberOfParameters;
        /// <summary>
        /// Groups the result codes of several layers of one operation with the OCX method name and
        /// parameters that produced them. Because this is a struct, assigning it copies all the
        /// fields.
        /// </summary>
        private struct OPERATION_RESULT
        {
            public int ReceiptResult;
            public int StatusResult;
            public int OcxDriverResult;
            public int PrinterResult;
            public int PaymentResult;
            public int EftReceiptResult;

            public string ocxMethod;
            /// <summary>
            /// Copying an OPERATION_RESULT copies only this array reference, so both copies still
            /// share the same parameter array.
            /// </summary>
            public Object[] ocxParameters;
            public bool RTDocVoidableResult;
        }

        private bool CommunicationXlongTimeOut;
        private bool UserDefinedACKTimeout = false;
        private bool UserDefinedOPTimeout = false;
        private bool commSetByMelreRaXml;
        private bool savedIncPrnEnabled = false;
        private bool savedDecPrnEnabled = false;
        private bool programExitRequired = false;
        private bool programExitConfirmed = false;
        private bool isFormLoadCompleted = false;
        private const int invalidSocket = -1;
        private bool isInvoiceDocument = false;
        /// <summary>
        /// Four flags, indexes 0 to 3, all starting false.
        /// </summary>
        private bool[] PerformingInitialSetting = { false, false, false, false };
        private const int MAX_RECEIPT_LINES = 1000;
        private int rollReplaceTime = 80;
        private bool mainLoopStarted = false;

        /// <summary>
        /// The constructor sets this to 21 empty strings (indexes 0 to 20), so the bar code
        /// parsers, which write slots 0 to 9 of the array they receive, fit within it.
        /// </summary>
        private object[] qrcParameter;
        private string qrcOcxInputCommand;

        /// <summary>
        /// These equal the Win32 message identifiers WM_KEYDOWN (0x100) and WM_SYSKEYDOWN (0x104),
        /// so they can be compared directly with Message.Msg.
        /// </summary>
        private const int WM_KEYDOWN = 256;
        private const int WM_SYSKEYDOWN = 260;

        #endregion

        #region "Error Codes"
        /// <summary>
        /// Function codes identifying the routine that failed. CrashLogFileManagement writes the
        /// code it receives into the crash log and treats ERROR_LannoLiaLogFileManagement
        /// differently from the others.
        /// </summary>
        private const int ERROR_Form1_Load = 1000;
        private const int ERROR_Form1_Activated = 1001;
        private const int ERROR_MngInputFile = 1002;
        private const int ERROR_MngInputFile_Xml = 1003;
        private const int ERROR_MngInputFile_Txt = 1004;
        private const int ERROR_FiscalReceiptManagement = 1005;
        private const int ERROR_FiscalReceiptManagement_Xml = 1006;
        private const int ERROR_FiscalReceiptManagement_Txt = 1007;
        private const int ERROR_NonFiscalManagement_Global = 1008;
        private const int ERROR_NonFiscalManagement_Xml = 1009;
        private const int ERROR_NonFiscalManagement_Txt = 1010;
        private const int ERROR_PrinterCommandManagement = 1011;
        private const int ERROR_PrinterCommandManagement_Xml = 1012;
        private const int ERROR_PrinterCommandManagement_Txt = 1013;
        private const int ERROR_FiscalReportManagement = 1014;
        private const int ERROR_FiscalReportManagement_Xml = 1015;
        private const int ERROR_FiscalReportManagement_Txt = 1016;
        private const int ERROR_VoidFiscalReceipt = 1017;
        private const int ERROR_CloseFiscalReceipt = 1018;
        private const int ERROR_InitialSetting = 1019;
        private const int ERROR_InitialCheck = 1020;
        private const int ERROR_FinalCheck = 1021;

        private const int ERROR_CreateOutputFile = 1023;
        private const int ERROR_CreateOutputFile_Xml = 1024;
        private const int ERROR_CreateOutputFile_Txt = 1025;
        private const int ERROR_DescribeError = 1026;
        private const int ERROR_OutputLogFileManagement = 1027;
        private const int ERROR_InputLogFileManagement = 1028;
        private const int ERROR_ZLogFileManagement_File = 1029;
        private const int ERROR_ConfigPrinter = 1030;
        private const int ERROR_GetPrinterStatus = 1031;
        private const int ERROR_GraphicCouponActivation = 1032;
        private const int ERROR_GraphicCouponPrinting = 1033;
        private const int ERROR_ReadDgfeByDates = 1034;
        private const int ERROR_ReadDgfeByNum = 1035;
        private const int ERROR_GetSerialNumber = 1036;
        private const int ERROR_SetPrnClock = 1037;
        private const int ERROR_SetDateTime = 1038;

        private const int ERROR_DirectOcxCommand = 1039;
        private const int ERROR_SendOcxComm1 = 10401;
        private const int ERROR_SendOcxComm2 = 10402;
        private const int ERROR_SendOcxComm3 = 10403;
        private const int ERROR_SendOcxComm4 = 10404;

        private const int ERROR_ReadProperty = 1041;
        /// <summary>
        /// Sub-codes follow the pattern parent × 10 + step: ERROR_ReadProperty 1041 gives 10411 to
        /// 10414, and ERROR_SetProperty 1042 gives 10421 to 10424.
        /// </summary>
        private const int ERROR_ReadProp1 = 10411;
        private const int ERROR_ReadProp2 = 10412;
        private const int ERROR_ReadProp3 = 10413;
        private const int ERROR_ReadProp4 = 10414;

        private const int ERROR_SetProperty = 1042;
        private const int ERROR_SetProp1 = 10421;
        private const int ERROR_SetProp2 = 10422;
        private const int ERROR_SetProp3 = 10423;
        private const int ERROR_SetProp4 = 10424;

        private const int ERROR_ErrorsRecovery = 1043;
        private const int ERROR_WaitForOcx = 1044;

        private const int ERROR_OpenCommunication = 1045;
        /// <summary>
        /// Follows the same pattern: 1045 × 10 + 1 = 10451.
        /// </summary>
        private const int ERROR_OpenComm = 10451;
        private const int ERROR_CloseCommunication = 1046;

        private const int ERROR_ButtonManagement = 1047;
        private const int ERROR_EnableSelPrinterButton = 1048;

        private const int ERROR_ExitButton_Click = 1049;
        private const int ERROR_DiagPrinter_Click = 1050;
        private const int ERROR_SetTime_Click = 1051;
        private const int ERROR_ReadingDaily_Click = 1052;
        private const int ERROR_FiscClosure_Click = 1053;
        private const int ERROR_DgfeReading_Click = 1054;
        private const int ERROR_DgfePrinting_Click = 1055;
        private const int ERROR_EjPrintTransfer = 1056;
        private const int ERROR_DecPrinter_Click = 1057;
        private const int ERROR_IncPrinter_Click = 1058;
        private const int ERROR_EnableManagement_Click = 1059;
        private const int ERROR_EnableManagementButtons = 1060;
        private const int ERROR_DisableManagementButtons = 1061;
        private const int ERROR_ExitDgfeButton_Click = 1062;
        private const int ERROR_StopDgfeButton_Click = 1063;
        private const int ERROR_SuspendDgfeButton_Click = 1064;
        private const int ERROR_SaveDgfeButton_Click = 1065;
        private const int ERROR_voidFiscReceipt_Click = 1066;
        private const int ERROR_closeNoFiscReceipt_Click = 1067;
        private const int ERROR_closeFiscReceipt_Click = 1068;
        private const int ERROR_GenerateMD5 = 1069;
        private const int ERROR_VerifyCheckFile = 1070;
        private const int ERROR_Timer_Tick = 1071;
        private const int ERROR_WaitMillisec = 1072;
        private const int ERROR_RestoreWindow = 1073;
        private const int ERROR_Form1_Resize = 1074;
        private const int ERROR_PrevInstance = 1075;
        private const int ERROR_NotifyIcon_MouseDown = 1076;
        private const int ERROR_openDrawer_Click = 1077;
        private const int ERROR_lastDgfeData_Click = 1078;
        private const int ERROR_ByteArrayToString = 1079;
        private const int ERROR_hideWindow_Click = 1080;

        private const int ERROR_ZLogFileManagement_Man = 1081;
        private const int ERROR_GlobalErrorInfoTxt = 1082;
        private const int ERROR_GlobalErrorInfoXml = 1083;

        private const int ERROR_CreditNoteDocAnnulloDocResoManagement_Xml = 1084;
        private const int ERROR_CreditNoteDocAnnulloDocResoManagement_Txt = 1085;

        private const int ERROR_PrinterFiscalDocument = 1086;
        private const int ERROR_PrinterFiscalDocument_Xml = 1087;
        private const int ERROR_PrinterFiscalDocument_Txt = 1088;
        private const int ERROR_FiscClosureFin_Click = 1089;

        private const int ERROR_DailyTransfer = 1090;
        private const int ERROR_saveDailyTransferFile = 1091;
        private const int ERROR_DgfeReading_Italy = 1092;
        private const int ERROR_DgfeReading_International = 1092;
        private const int ERROR_DgfePrinting_Italy = 1093;
        private const int ERROR_DgfePrinting_International = 1094;
        private const int ERROR_EjRead = 1095;
        private const int ERROR_PrintEftRows = 1096;
        private const int ERROR_PrintEftReceipt = 1097;
        private const int ERROR_DescribeErrorMethod = 1098;
        private const int ERROR_EFTPOSQpayMC = 1100;
        private const int ERROR_EftPosPaymentResult_Txt = 1101;
        private const int ERROR_EftPosPaymentResult_Xml = 1102;
        private const int ERROR_getXmlFileElement = 1103;
        private const int ERROR_getXmlFileAttribute = 1104;
        private const int ERROR_closeLanCommunication = 1105;
        private const int ERROR_FiscalReceiptManagementGr_Xml = 1106;
        private const int ERROR_FiscalReceiptManagementGr_Txt = 1107;
        private const int ERROR_FiscalReceiptDitronManagement_Txt = 1108;
        private const int ERROR_FormatLong = 1109;
        private const int ERROR_WinEcrComFileManagement = 1110;
        private const int ERROR_WinEcrComSaleManagement = 1111;
        private const int ERROR_WinEcrComAdjManagement = 1112;
        private const int ERROR_WinEcrComAdjPercAManagement = 1113;
        private const int ERROR_WinEcrComAdjPercBManagement = 1114;
        private const int ERROR_WinEcrComSubtotalManagement = 1115;
        private const int ERROR_WinEcrComCloseManagement = 1116;
        private const int ERROR_WinEcrComPromoMessageManagement = 1117;
        private const int ERROR_WinEcrComCortMessageManagement = 1118;
        private const int ERROR_isCommByMelreRaConfigXml = 1119;
        private const int ERROR_FindUsbPrinter = 1120;
        private const int ERROR_ProcessCmdKey = 1121;
        private const int ERROR_flashPluFromXmlFile = 1122;
        private const int ERROR_ReadPluAndWriteXmlFile = 1123;
        private const int ERROR_WinEcrComNoFiscalOpenManagement = 1124;
        private const int ERROR_WinEcrComNoFiscalTextManagement = 1125;
        private const int ERROR_WinEcrComNoFiscalCloseManagement = 1126;
        private const int ERROR_WinEcrComInvoiceOpenManagement = 1127;
        private const int ERROR_WinEcrComInvoiceCloseManagement = 1128;
        private const int ERROR_SynoliaFiscalReceipt_Txt = 1129;
        private const int ERROR_WinEcrComInvOpenManagement = 1130;
        private const int ERROR_getLannoLiaSettings = 1131;
        private const int ERROR_Timer1_Tick = 1132;
        private const int ERROR_isCommByMelreRaConfigProgramDir = 1133;
        private const int ERROR_isCommByMelreRaConfigSystemDir = 1134;
        private const int ERROR_initialGlobalPrinterSetting = 1135;
        private const int ERROR_inputFilesPresent = 1136;
        private const int ERROR_clearInputDrectory = 1137;
        private const int ERROR_ShowRunTimeErrorMsgBox = 1138;
        private const int ERROR_WinEcrComDisplayManagement = 1139;
        private const int ERROR_WinEcrComCFManagement = 1140;
        private const int ERROR_WinEcrComZRepostManagement = 1141;
        private const int ERROR_EnableManagement_Command = 1142;
        private const int ERROR_PurgeOutputFiles = 1143;
        private const int ERROR_LannoLiaLogFileManagement = 1144;
        private const int ERROR_resetPrinter_Click = 1145;
        #endregion

        private const int TO_EFTPOS = 5;
        /// <summary>
        /// Milliseconds. Wait_Before_Retry falls back to this value whenever it is given a wait
        /// time of zero or less.
        /// </summary>
        private const int WAIT_BEFORE_RETRY_ON_ERROR = 2000;
        private const int FILE_TIMEOUT = 15;
        private const double PROGRAM_LOOP_TIME = 125;
        private const string USB_PRINTER_NOT_CONNECTED = "230";

        #region "OCX API declarations"
        /// <summary>
        /// The ANSI export with VBByRefStr marshalling passes both strings as by-reference VB-style
        /// buffers, and the converted text is written back into lpszDst. The destination string
        /// must therefore already be at least as long as the source.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("user32", EntryPoint = "CharToOemA", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
        public static extern long CharToOem([MarshalAs(UnmanagedType.VBByRefStr)] ref string lpszSrc, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpszDst);

        [System.Runtime.InteropServices.DllImport("PortSetting", EntryPoint = "GetEnablePortA", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
        public static extern long GetEnablePort();
        #endregion

        /// <summary>
        /// Application.Run uses MyProject.Forms.Form01_Main, the project's default instance of this
        /// form. Closing that instance ends the message loop and so the program.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            // Single-threaded apartment is required for Windows Forms and for hosting the MelreRa
            // ActiveX control on this form; without it the control cannot be created.
            System.Windows.Forms.Application.Run(MyProject.Forms.Form01_Main);
        }

        /// <summary>
        /// The Resize and Load handlers are attached before InitializeComponent runs, and
        /// qrcParameter gets its slots before any control exists.
        /// </summary>
        public Form01_Main()
        {
            this.Resize += new System.EventHandler(Form1_Resize);
            this.Load += new System.EventHandler(Form1_Load);
            // Every slot starts as "" rather than null, so a slot that is never written still
            // holds a string.
            this.qrcParameter = new object[] { "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "" };
            this.qrcOcxInputCommand = "";
            InitializeComponent();
        }

        // Form overrides dispose to clean up the component list.
        #region "Dispose"
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // CloseCommunication runs on every Dispose call, whether disposing is true or false,
            // and before the components are released. If it throws, neither the components nor the
            // base form are disposed.
            CloseCommunication();

            // components is null if InitializeComponent never ran. Disposing it releases the
            // timers and the notify icon that were created with it.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region "Windows Form Designer generated code"
        // NOTE: Metodo richiesto dal Windows Form Designer
        // Può essere modificato utilizzando il Windows Form Designer.  
        // Non modificarlo utilizzando l'editor di codice.
        internal virtual System.Windows.Forms.Timer Timer
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _Timer; }
            // MethodImplOptions.Synchronized locks on this form for the whole set, so two threads
            // cannot interleave the unhook, assign and hook steps.
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // The old timer's Tick handler is removed before the field changes, so a replaced
                // timer stops calling Timer_Tick. Assigning null just detaches the handler.
                if (_Timer != null)
                    _Timer.Tick -= Timer_Tick;
                _Timer = value;
                if (_Timer != null)
                    _Timer.Tick += Timer_Tick;
            }
        }

        /// <summary>
        /// Clicks go to DiagPrinter_Click. As with several buttons here, the handler name does not
        /// follow the control name.
        /// </summary>
        internal virtual System.Windows.Forms.Button printerStatusButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _printerStatusButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_printerStatusButton != null)
                    _printerStatusButton.Click -= DiagPrinter_Click;
                _printerStatusButton = value;
                if (_printerStatusButton != null)
                    _printerStatusButton.Click += DiagPrinter_Click;
            }
        }

        /// <summary>
        /// Clicks go to SetTime_Click.
        /// </summary>
        internal virtual System.Windows.Forms.Button setTimeButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _setTimeButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_setTimeButton != null)
                    _setTimeButton.Click -= SetTime_Click;
                _setTimeButton = value;
                if (_setTimeButton != null)
                    _setTimeButton.Click += SetTime_Click;
            }
        }

        internal virtual System.Windows.Forms.Button fiscClosureButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _fiscClosureButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_fiscClosureButton != null)
                    _fiscClosureButton.Click -= FiscClosure_Click;
                _fiscClosureButton = value;
                if (_fiscClosureButton != null)
                    _fiscClosureButton.Click += FiscClosure_Click;
            }
        }

        internal virtual System.Windows.Forms.Button dgfeReadingButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _dgfeReadingButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_dgfeReadingButton != null)
                    _dgfeReadingButton.Click -= DgfeReading_Click;
                _dgfeReadingButton = value;
                if (_dgfeReadingButton != null)
                    _dgfeReadingButton.Click += DgfeReading_Click;
            }
        }

        /// <summary>
        /// Clicks go to ExitButton_Click. With ControlBox turned off in InitializeComponent, this
        /// button is the form's visible way to exit.
        /// </summary>
        internal virtual System.Windows.Forms.Button programExitButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _programExitButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_programExitButton != null)
                    _programExitButton.Click -= ExitButton_Click;
                _programExitButton = value;
                if (_programExitButton != null)
                    _programExitButton.Click += ExitButton_Click;
            }
        }

        internal virtual System.Windows.Forms.Button dgfePrintingButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _dgfePrintingButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_dgfePrintingButton != null)
                    _dgfePrintingButton.Click -= DgfePrinting_Click;
                _dgfePrintingButton = value;
                if (_dgfePrintingButton != null)
                    _dgfePrintingButton.Click += DgfePrinting_Click;
            }
        }

        internal virtual System.Windows.Forms.Button decPrinterButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _decPrinterButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_decPrinterButton != null)
                    _decPrinterButton.Click -= DecPrinter_Click;
                _decPrinterButton = value;
                if (_decPrinterButton != null)
                    _decPrinterButton.Click += DecPrinter_Click;
            }
        }

        internal virtual System.Windows.Forms.Button incPrinterButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _incPrinterButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_incPrinterButton != null)
                    _incPrinterButton.Click -= IncPrinter_Click;
                _incPrinterButton = value;
                if (_incPrinterButton != null)
                    _incPrinterButton.Click += IncPrinter_Click;
            }
        }

        /// <summary>
        /// Labels get no handlers, so this setter and the other label setters only store the field;
        /// the Synchronized lock still applies.
        /// </summary>
        internal virtual System.Windows.Forms.Label lblSelectedlPrinterIndication
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lblSelectedlPrinterIndication; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _lblSelectedlPrinterIndication = value; }
        }

        internal virtual System.Windows.Forms.Label lblPrinterNumberSelectionText
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lblPrinterNumberSelectionText; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _lblPrinterNumberSelectionText = value; }
        }

        internal virtual System.Windows.Forms.Label lblTime
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lblTime; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _lblTime = value; }
        }

        internal virtual System.Windows.Forms.Button enableManagementButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _enableManagementButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_enableManagementButton != null)
                    _enableManagementButton.Click -= EnableManagement_Click;
                _enableManagementButton = value;
                if (_enableManagementButton != null)
                    _enableManagementButton.Click += EnableManagement_Click;
            }
        }

        /// <summary>
        /// The list box also gets no handlers; its font and size are set in InitializeComponent.
        /// </summary>
        internal virtual System.Windows.Forms.ListBox DgfeListBox
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _DgfeListBox; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _DgfeListBox = value; }
        }

        internal virtual System.Windows.Forms.Button stopDgfeButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _stopDgfeButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_stopDgfeButton != null)
                    _stopDgfeButton.Click -= StopDgfeButton_Click;
                _stopDgfeButton = value;
                if (_stopDgfeButton != null)
                    _stopDgfeButton.Click += StopDgfeButton_Click;
            }
        }

        internal virtual System.Windows.Forms.Button saveDgfeButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _saveDgfeButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_saveDgfeButton != null)
                    _saveDgfeButton.Click -= SaveDgfeButton_Click;
                _saveDgfeButton = value;
                if (_saveDgfeButton != null)
                    _saveDgfeButton.Click += SaveDgfeButton_Click;
            }
        }

        internal virtual System.Windows.Forms.Button exitDgfeButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _exitDgfeButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_exitDgfeButton != null)
                    _exitDgfeButton.Click -= ExitDgfeButton_Click;
                _exitDgfeButton = value;
                if (_exitDgfeButton != null)
                    _exitDgfeButton.Click += ExitDgfeButton_Click;
            }
        }

        internal virtual System.Windows.Forms.Button suspendDgfeButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _suspendDgfeButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_suspendDgfeButton != null)
                    _suspendDgfeButton.Click -= SuspendDgfeButton_Click;
                _suspendDgfeButton = value;
                if (_suspendDgfeButton != null)
                    _suspendDgfeButton.Click += SuspendDgfeButton_Click;
            }
        }

        internal virtual System.Windows.Forms.Label lblDgfeReadStatus
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lblDgfeReadStatus; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _lblDgfeReadStatus = value; }
        }

        internal virtual System.Windows.Forms.Label lblDgfeReadReq
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lblDgfeReadReq; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _lblDgfeReadReq = value; }
        }

        /// <summary>
        /// The dialog's default extension is set to "gfe" in InitializeComponent, and the setter
        /// attaches no handlers.
        /// </summary>
        internal virtual System.Windows.Forms.SaveFileDialog SaveFileDialog
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _SaveFileDialog; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _SaveFileDialog = value; }
        }

        /// <summary>
        /// The only control here wired on MouseDown instead of Click, so NotifyIcon_MouseDown sees
        /// every mouse button press on the tray icon.
        /// </summary>
        internal virtual System.Windows.Forms.NotifyIcon NotifyIcon
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _NotifyIcon; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_NotifyIcon != null)
                    _NotifyIcon.MouseDown -= NotifyIcon_MouseDown;
                _NotifyIcon = value;
                if (_NotifyIcon != null)
                    _NotifyIcon.MouseDown += NotifyIcon_MouseDown;
            }
        }

        internal virtual System.Windows.Forms.Label lblControlPanelWarning
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lblControlPanelWarning; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _lblControlPanelWarning = value; }
        }

        /// <summary>
        /// Clicks go to ReadingDaily_Click.
        /// </summary>
        internal virtual System.Windows.Forms.Button readDailyButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _readDailyButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_readDailyButton != null)
                    _readDailyButton.Click -= ReadingDaily_Click;
                _readDailyButton = value;
                if (_readDailyButton != null)
                    _readDailyButton.Click += ReadingDaily_Click;
            }
        }

        /// <summary>
        /// Clicks go to voidFiscalReceiptOrDirectInvoice_Click, even though the button's caption
        /// speaks only of voiding a receipt.
        /// </summary>
        internal virtual System.Windows.Forms.Button voidFiscReceiptOrDirInvoiceButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _voidFiscReceiptOrDirInvoiceButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_voidFiscReceiptOrDirInvoiceButton != null)
                    _voidFiscReceiptOrDirInvoiceButton.Click -= voidFiscalReceiptOrDirectInvoice_Click;
                _voidFiscReceiptOrDirInvoiceButton = value;
                if (_voidFiscReceiptOrDirInvoiceButton != null)
                    _voidFiscReceiptOrDirInvoiceButton.Click += voidFiscalReceiptOrDirectInvoice_Click;
            }
        }

        /// <summary>
        /// Clicks go to closeFiscReceipt_Click; the property and field name spell "DireInvoice",
        /// and the code must use that spelling.
        /// </summary>
        internal virtual System.Windows.Forms.Button closeFiscReceiptOrDireInvoiceButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _closeFiscReceiptOrDireInvoiceButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_closeFiscReceiptOrDireInvoiceButton != null)
                    _closeFiscReceiptOrDireInvoiceButton.Click -= closeFiscReceipt_Click;
                _closeFiscReceiptOrDireInvoiceButton = value;
                if (_closeFiscReceiptOrDireInvoiceButton != null)
                    _closeFiscReceiptOrDireInvoiceButton.Click += closeFiscReceipt_Click;
            }
        }

        internal virtual System.Windows.Forms.Button closeNonFiscReceiptButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _closeNonFiscReceiptButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_closeNonFiscReceiptButton != null)
                    _closeNonFiscReceiptButton.Click -= closeNonFiscReceipt_Click;
                _closeNonFiscReceiptButton = value;
                if (_closeNonFiscReceiptButton != null)
                    _closeNonFiscReceiptButton.Click += closeNonFiscReceipt_Click;
            }
        }

        internal virtual System.Windows.Forms.Button openDrawerButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _openDrawerButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_openDrawerButton != null)
                    _openDrawerButton.Click -= openDrawer_Click;
                _openDrawerButton = value;
                if (_openDrawerButton != null)
                    _openDrawerButton.Click += openDrawer_Click;
            }
        }

        internal virtual System.Windows.Forms.Button lastDgfeDataButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lastDgfeDataButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_lastDgfeDataButton != null)
                    _lastDgfeDataButton.Click -= lastDgfeData_Click;
                _lastDgfeDataButton = value;
                if (_lastDgfeDataButton != null)
                    _lastDgfeDataButton.Click += lastDgfeData_Click;
            }
        }

        /// <summary>
        /// Clicks go to hideWindow_Click.
        /// </summary>
        internal virtual System.Windows.Forms.Button hideControlPanelButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _hideControlPanelButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_hideControlPanelButton != null)
                    _hideControlPanelButton.Click -= hideWindow_Click;
                _hideControlPanelButton = value;
                if (_hideControlPanelButton != null)
                    _hideControlPanelButton.Click += hideWindow_Click;
            }
        }

        internal virtual System.Windows.Forms.FolderBrowserDialog FolderBrowserDialog1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _FolderBrowserDialog1; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _FolderBrowserDialog1 = value; }
        }

        /// <summary>
        /// Ticks go to Timer1_Tick. Wait_Before_Retry sets this timer's Interval and then loops
        /// while its Enabled property stays true.
        /// </summary>
        internal virtual System.Windows.Forms.Timer Timer1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _Timer1; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_Timer1 != null)
                    _Timer1.Tick -= Timer1_Tick;
                _Timer1 = value;
                if (_Timer1 != null)
                    _Timer1.Tick += Timer1_Tick;
            }
        }

        /// <summary>
        /// Ticks go to Timer2_Tick, which writes 0 into the timer's Tag on every tick.
        /// </summary>
        internal virtual System.Windows.Forms.Timer Timer2
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _Timer2; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_Timer2 != null)
                    _Timer2.Tick -= Timer2_Tick;
                _Timer2 = value;
                if (_Timer2 != null)
                    _Timer2.Tick += Timer2_Tick;
            }
        }

        /// <summary>
        /// The setter stores the control without wiring any events, so replacing the control does
        /// not move any handlers.
        /// </summary>
        internal virtual AxMelreRa.AxEpsonFPControl AxEpsonFPControl1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _AxEpsonFPControl1; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set { _AxEpsonFPControl1 = value; }
        }

        /// <summary>
        /// Clicks go to resetPrinterButton_Click.
        /// </summary>
        internal virtual System.Windows.Forms.Button resetPrinterButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _resetPrinterButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_resetPrinterButton != null)
                    _resetPrinterButton.Click -= resetPrinterButton_Click;
                _resetPrinterButton = value;
                if (_resetPrinterButton != null)
                    _resetPrinterButton.Click += resetPrinterButton_Click;
            }
        }

        /// <summary>
        /// Clicks go to FiscClosureFin_Click.
        /// </summary>
        internal virtual System.Windows.Forms.Button fiscClosureFinButton
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _fiscClosureFinButton; }
            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_fiscClosureFinButton != null)
                    _fiscClosureFinButton.Click -= FiscClosureFin_Click;
                _fiscClosureFinButton = value;
                if (_fiscClosureFinButton != null)
                    _fiscClosureFinButton.Click += FiscClosureFin_Click;
            }
        }

        /// <summary>
        /// Each control is assigned through its property, so the handlers are attached at that
        /// moment. The ActiveX control is wrapped in BeginInit/EndInit so that its OcxState from
        /// the resources is applied in one step. Timer is given a 50 ms interval but is not
        /// enabled. SaveFileDialog defaults to the "gfe" extension. ControlBox and MaximizeBox are
        /// off, and the form opens centred on screen.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form01_Main));
            this.Timer = new System.Windows.Forms.Timer(this.components);
            this.printerStatusButton = new System.Windows.Forms.Button();
            this.setTimeButton = new System.Windows.Forms.Button();
            this.fiscClosureButton = new System.Windows.Forms.Button();
            this.dgfeReadingButton = new System.Windows.Forms.Button();
            this.dgfePrintingButton = new System.Windows.Forms.Button();
            this.programExitButton = new System.Windows.Forms.Button();
            this.lblSelectedlPrinterIndication = new System.Windows.Forms.Label();
            this.decPrinterButton = new System.Windows.Forms.Button();
            this.incPrinterButton = new System.Windows.Forms.Button();
            this.lblPrinterNumberSelectionText = new System.Windows.Forms.Label();
            this.lblTime = new System.Windows.Forms.Label();
            this.enableManagementButton = new System.Windows.Forms.Button();
            this.DgfeListBox = new System.Windows.Forms.ListBox();
            this.stopDgfeButton = new System.Windows.Forms.Button();
            this.saveDgfeButton = new System.Windows.Forms.Button();
            this.exitDgfeButton = new System.Windows.Forms.Button();
            this.suspendDgfeButton = new System.Windows.Forms.Button();
            this.lblDgfeReadStatus = new System.Windows.Forms.Label();
            this.lblDgfeReadReq = new System.Windows.Forms.Label();
            this.SaveFileDialog = new System.Windows.Forms.SaveFileDialog();
            this.NotifyIcon = new System.Windows.Forms.NotifyIcon(this.components);
            this.lblControlPanelWarning = new System.Windows.Forms.Label();
            this.readDailyButton = new System.Windows.Forms.Button();
            this.voidFiscReceiptOrDirInvoiceButton = new System.Windows.Forms.Button();
            this.closeFiscReceiptOrDireInvoiceButton = new System.Windows.Forms.Button();
            this.closeNonFiscReceiptButton = new System.Windows.Forms.Button();
            this.openDrawerButton = new System.Windows.Forms.Button();
            this.lastDgfeDataButton = new System.Windows.Forms.Button();
            this.hideControlPanelButton = new System.Windows.Forms.Button();
            this.fiscClosureFinButton = new System.Windows.Forms.Button();
            this.FolderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            this.Timer1 = new System.Windows.Forms.Timer(this.components);
            this.Timer2 = new System.Windows.Forms.Timer(this.components);
            this.AxEpsonFPControl1 = new AxMelreRa.AxEpsonFPControl();
            this.resetPrinterButton = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)this.AxEpsonFPControl1).BeginInit();
            this.SuspendLayout();
            //
            //Timer
            //
            this.Timer.Interval = 50;
            //
            //printerStatusButton
            //
            this.printerStatusButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.printerStatusButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.printerStatusButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.printerStatusButton.Location = new System.Drawing.Point(376, 320);
            this.printerStatusButton.Name = "printerStatusButton";
            this.printerStatusButton.Size = new System.Drawing.Size(128, 40);
            this.printerStatusButton.TabIndex = 2;
            this.printerStatusButton.Text = "Stato Stampante";
            this.printerStatusButton.UseVisualStyleBackColor = false;
            //
            //setTimeButton
            //
            this.setTimeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.setTimeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.setTimeButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.setTimeButton.Location = new System.Drawing.Point(16, 224);
            this.setTimeButton.Name = "setTimeButton";
            this.setTimeButton.Size = new System.Drawing.Size(128, 40);
            this.setTimeButton.TabIndex = 3;
            this.setTimeButton.Text = "Impostazione Data e Ora";
            this.setTimeButton.UseVisualStyleBackColor = false;
            //
            //fiscClosureButton
            //
            this.fiscClosureButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.fiscClosureButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fiscClosureButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.fiscClosureButton.Location = new System.Drawing.Point(16, 272);
            this.fiscClosureButton.Name = "fiscClosureButton";
            this.fiscClosureButton.Size = new System.Drawing.Size(128, 40);
            this.fiscClosureButton.TabIndex = 4;
            this.fiscClosureButton.Text = "Chiusura Fiscale";
            this.fiscClosureButton.UseVisualStyleBackColor = false;
            //
            //dgfeReadingButton
            //
            this.dgfeReadingButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.dgfeReadingButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dgfeReadingButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.dgfeReadingButton.Location = new System.Drawing.Point(376, 224);
            this.dgfeReadingButton.Name = "dgfeReadingButton";
            this.dgfeReadingButton.Size = new System.Drawing.Size(128, 40);
            this.dgfeReadingButton.TabIndex = 5;
            this.dgfeReadingButton.Text = "Lettura DGFE";
            this.dgfeReadingButton.UseVisualStyleBackColor = false;
            //
            //dgfePrintingButton
            //
            this.dgfePrintingButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.dgfePrintingButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dgfePrintingButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.dgfePrintingButton.Location = new System.Drawing.Point(376, 272);
            this.dgfePrintingButton.Name = "dgfePrintingButton";
            this.dgfePrintingButton.Size = new System.Drawing.Size(128, 40);
            this.dgfePrintingButton.TabIndex = 6;
            this.dgfePrintingButton.Text = "Stampa DGFE";
            this.dgfePrintingButton.UseVisualStyleBackColor = false;
            //
            //programExitButton
            //
            this.programExitButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.programExitButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.programExitButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.programExitButton.Location = new System.Drawing.Point(224, 479);
            this.programExitButton.Name = "programExitButton";
            this.programExitButton.Size = new System.Drawing.Size(128, 40);
            this.programExitButton.TabIndex = 8;
            this.programExitButton.Text = "Uscita dal Programma";
            this.programExitButton.UseVisualStyleBackColor = false;
            //
            //lblSelectedlPrinterIndication
            //
            this.lblSelectedlPrinterIndication.BackColor = System.Drawing.Color.Transparent;
            this.lblSelectedlPrinterIndication.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblSelectedlPrinterIndication.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblSelectedlPrinterIndication.Location = new System.Drawing.Point(240, 32);
            this.lblSelectedlPrinterIndication.Name = "lblSelectedlPrinterIndication";
            this.lblSelectedlPrinterIndication.Size = new System.Drawing.Size(40, 40);
            this.lblSelectedlPrinterIndication.TabIndex = 9;
            this.lblSelectedlPrinterIndication.Text = "1";
            this.lblSelectedlPrinterIndication.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //decPrinterButton
            //
            this.decPrinterButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.decPrinterButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.decPrinterButton.Location = new System.Drawing.Point(200, 32);
            this.decPrinterButton.Name = "decPrinterButton";
            this.decPrinterButton.Size = new System.Drawing.Size(40, 40);
            this.decPrinterButton.TabIndex = 10;
            this.decPrinterButton.Text = "<<";
            this.decPrinterButton.UseVisualStyleBackColor = false;
            //
            //incPrinterButton
            //
            this.incPrinterButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.incPrinterButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.incPrinterButton.Location = new System.Drawing.Point(280, 32);
            this.incPrinterButton.Name = "incPrinterButton";
            this.incPrinterButton.Size = new System.Drawing.Size(40, 40);
            this.incPrinterButton.TabIndex = 11;
            this.incPrinterButton.Text = ">>";
            this.incPrinterButton.UseVisualStyleBackColor = false;
            //
            //lblPrinterNumberSelectionText
            //
            this.lblPrinterNumberSelectionText.BackColor = System.Drawing.Color.Transparent;
            this.lblPrinterNumberSelectionText.Font = new System.Drawing.Font("Microsoft Sans Serif", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblPrinterNumberSelectionText.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblPrinterNumberSelectionText.Location = new System.Drawing.Point(168, 8);
            this.lblPrinterNumberSelectionText.Name = "lblPrinterNumberSelectionText";
            this.lblPrinterNumberSelectionText.Size = new System.Drawing.Size(184, 24);
            this.lblPrinterNumberSelectionText.TabIndex = 12;
            this.lblPrinterNumberSelectionText.Text = "Selezione Stampante";
            this.lblPrinterNumberSelectionText.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            //
            //lblTime
            //
            this.lblTime.BackColor = System.Drawing.Color.Transparent;
            this.lblTime.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTime.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblTime.Location = new System.Drawing.Point(12, 487);
            this.lblTime.Name = "lblTime";
            this.lblTime.Size = new System.Drawing.Size(200, 32);
            this.lblTime.TabIndex = 13;
            this.lblTime.Text = "01/01/2018 17.05.46";
            this.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //enableManagementButton
            //
            this.enableManagementButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.enableManagementButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.enableManagementButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.enableManagementButton.Location = new System.Drawing.Point(376, 479);
            this.enableManagementButton.Name = "enableManagementButton";
            this.enableManagementButton.Size = new System.Drawing.Size(128, 40);
            this.enableManagementButton.TabIndex = 14;
            this.enableManagementButton.Text = "Abilita Comandi";
            this.enableManagementButton.UseVisualStyleBackColor = false;
            //
            //DgfeListBox
            //
            this.DgfeListBox.Font = new System.Drawing.Font("Courier New", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.DgfeListBox.ItemHeight = 16;
            this.DgfeListBox.Location = new System.Drawing.Point(50, 112);
            this.DgfeListBox.Name = "DgfeListBox";
            this.DgfeListBox.Size = new System.Drawing.Size(420, 228);
            this.DgfeListBox.TabIndex = 15;
            //
            //stopDgfeButton
            //
            this.stopDgfeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.stopDgfeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.stopDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.stopDgfeButton.Location = new System.Drawing.Point(160, 376);
            this.stopDgfeButton.Name = "stopDgfeButton";
            this.stopDgfeButton.Size = new System.Drawing.Size(96, 32);
            this.stopDgfeButton.TabIndex = 16;
            this.stopDgfeButton.Text = "Interrompi";
            this.stopDgfeButton.UseVisualStyleBackColor = false;
            //
            //saveDgfeButton
            //
            this.saveDgfeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.saveDgfeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.saveDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.saveDgfeButton.Location = new System.Drawing.Point(264, 376);
            this.saveDgfeButton.Name = "saveDgfeButton";
            this.saveDgfeButton.Size = new System.Drawing.Size(96, 32);
            this.saveDgfeButton.TabIndex = 17;
            this.saveDgfeButton.Text = "Salva";
            this.saveDgfeButton.UseVisualStyleBackColor = false;
            //
            //exitDgfeButton
            //
            this.exitDgfeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.exitDgfeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.exitDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.exitDgfeButton.Location = new System.Drawing.Point(368, 376);
            this.exitDgfeButton.Name = "exitDgfeButton";
            this.exitDgfeButton.Size = new System.Drawing.Size(96, 32);
            this.exitDgfeButton.TabIndex = 18;
            this.exitDgfeButton.Text = "Chiudi DGFE";
            this.exitDgfeButton.UseVisualStyleBackColor = false;
            //
            //suspendDgfeButton
            //
            this.suspendDgfeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.suspendDgfeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.suspendDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.suspendDgfeButton.Location = new System.Drawing.Point(56, 376);
            this.suspendDgfeButton.Name = "suspendDgfeButton";
            this.suspendDgfeButton.Size = new System.Drawing.Size(96, 32);
            this.suspendDgfeButton.TabIndex = 19;
            this.suspendDgfeButton.Text = "Sospendi";
            this.suspendDgfeButton.UseVisualStyleBackColor = false;
            //
            //lblDgfeReadStatus
            //
            this.lblDgfeReadStatus.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.lblDgfeReadStatus.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lblDgfeReadStatus.Location = new System.Drawing.Point(50, 344);
            this.lblDgfeReadStatus.Name = "lblDgfeReadStatus";
            this.lblDgfeReadStatus.Size = new System.Drawing.Size(420, 24);
            this.lblDgfeReadStatus.TabIndex = 20;
            this.lblDgfeReadStatus.Text = "Lettura DGFE In Corso";
            this.lblDgfeReadStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblDgfeReadReq
            //
            this.lblDgfeReadReq.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.lblDgfeReadReq.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lblDgfeReadReq.Location = new System.Drawing.Point(50, 56);
            this.lblDgfeReadReq.Name = "lblDgfeReadReq";
            this.lblDgfeReadReq.Size = new System.Drawing.Size(420, 48);
            this.lblDgfeReadReq.TabIndex = 21;
            this.lblDgfeReadReq.Text = "Lettura DGFE In Corso";
            this.lblDgfeReadReq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //SaveFileDialog
            //
            this.SaveFileDialog.DefaultExt = "gfe";
            //
            //NotifyIcon
            //
            this.NotifyIcon.Icon = (System.Drawing.Icon)resources.GetObject("NotifyIcon.Icon");
            this.NotifyIcon.Text = "LannoLia";
            //
            //lblControlPanelWarning
            //
            this.lblControlPanelWarning.BackColor = System.Drawing.Color.Transparent;
            this.lblControlPanelWarning.Font = new System.Drawing.Font("Arial", 14.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblControlPanelWarning.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblControlPanelWarning.Location = new System.Drawing.Point(152, 152);
            this.lblControlPanelWarning.Name = "lblControlPanelWarning";
            this.lblControlPanelWarning.Size = new System.Drawing.Size(216, 136);
            this.lblControlPanelWarning.TabIndex = 24;
            this.lblControlPanelWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //readDailyButton
            //
            this.readDailyButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.readDailyButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.readDailyButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.readDailyButton.Location = new System.Drawing.Point(376, 128);
            this.readDailyButton.Name = "readDailyButton";
            this.readDailyButton.Size = new System.Drawing.Size(128, 40);
            this.readDailyButton.TabIndex = 26;
            this.readDailyButton.Text = "Lettura Totale Giornaliero";
            this.readDailyButton.UseVisualStyleBackColor = false;
            //
            //voidFiscReceiptOrDirInvoiceButton
            //
            this.voidFiscReceiptOrDirInvoiceButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.voidFiscReceiptOrDirInvoiceButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.voidFiscReceiptOrDirInvoiceButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.voidFiscReceiptOrDirInvoiceButton.Location = new System.Drawing.Point(16, 80);
            this.voidFiscReceiptOrDirInvoiceButton.Name = "voidFiscReceiptOrDirInvoiceButton";
            this.voidFiscReceiptOrDirInvoiceButton.Size = new System.Drawing.Size(128, 40);
            this.voidFiscReceiptOrDirInvoiceButton.TabIndex = 27;
            this.voidFiscReceiptOrDirInvoiceButton.Text = "Annulla Scontrino";
            this.voidFiscReceiptOrDirInvoiceButton.UseVisualStyleBackColor = false;
            //
            //closeFiscReceiptOrDireInvoiceButton
            //
            this.closeFiscReceiptOrDireInvoiceButton.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
            this.closeFiscReceiptOrDireInvoiceButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.closeFiscReceiptOrDireInvoiceButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.closeFiscReceiptOrDireInvoiceButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.closeFiscReceiptOrDireInvoiceButton.Location = new System.Drawing.Point(16, 128);
            this.closeFiscReceiptOrDireInvoiceButton.Name = "closeFiscReceiptOrDireInvoiceButton";
            this.closeFiscReceiptOrDireInvoiceButton.Size = new System.Drawing.Size(128, 40);
            this.closeFiscReceiptOrDireInvoiceButton.TabIndex = 28;
            this.closeFiscReceiptOrDireInvoiceButton.Text = "Chiudi Scontrino Fiscale";
            this.closeFiscReceiptOrDireInvoiceButton.UseVisualStyleBackColor = false;
            //
            //closeNonFiscReceiptButton
            //
            this.closeNonFiscReceiptButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.closeNonFiscReceiptButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.closeNonFiscReceiptButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.closeNonFiscReceiptButton.Location = new System.Drawing.Point(16, 176);
            this.closeNonFiscReceiptButton.Name = "closeNonFiscReceiptButton";
            this.closeNonFiscReceiptButton.Size = new System.Drawing.Size(128, 40);
            this.closeNonFiscReceiptButton.TabIndex = 30;
            this.closeNonFiscReceiptButton.Text = "Chiudi Scontrino Non Fiscale";
            this.closeNonFiscReceiptButton.UseVisualStyleBackColor = false;
            //
            //openDrawerButton
            //
            this.openDrawerButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.openDrawerButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.openDrawerButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.openDrawerButton.Location = new System.Drawing.Point(376, 80);
            this.openDrawerButton.Name = "openDrawerButton";
            this.openDrawerButton.Size = new System.Drawing.Size(128, 40);
            this.openDrawerButton.TabIndex = 32;
            this.openDrawerButton.Text = "Apertura Cassetto";
            this.openDrawerButton.UseVisualStyleBackColor = false;
            //
            //lastDgfeDataButton
            //
            this.lastDgfeDataButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.lastDgfeDataButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lastDgfeDataButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.lastDgfeDataButton.Location = new System.Drawing.Point(376, 176);
            this.lastDgfeDataButton.Name = "lastDgfeDataButton";
            this.lastDgfeDataButton.Size = new System.Drawing.Size(128, 40);
            this.lastDgfeDataButton.TabIndex = 34;
            this.lastDgfeDataButton.Text = "Stampa da Dgfe Ultimo scontrino";
            this.lastDgfeDataButton.UseVisualStyleBackColor = false;
            //
            //hideControlPanelButton
            //
            this.hideControlPanelButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.hideControlPanelButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.hideControlPanelButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.hideControlPanelButton.Location = new System.Drawing.Point(376, 433);
            this.hideControlPanelButton.Name = "hideControlPanelButton";
            this.hideControlPanelButton.Size = new System.Drawing.Size(128, 40);
            this.hideControlPanelButton.TabIndex = 35;
            this.hideControlPanelButton.Text = "Nascondi";
            this.hideControlPanelButton.UseVisualStyleBackColor = false;
            //
            //fiscClosureFinButton
            //
            this.fiscClosureFinButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.fiscClosureFinButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fiscClosureFinButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.fiscClosureFinButton.Location = new System.Drawing.Point(16, 320);
            this.fiscClosureFinButton.Name = "fiscClosureFinButton";
            this.fiscClosureFinButton.Size = new System.Drawing.Size(128, 40);
            this.fiscClosureFinButton.TabIndex = 39;
            this.fiscClosureFinButton.Text = "Chiusura Fiscale con Finanziario";
            this.fiscClosureFinButton.UseVisualStyleBackColor = false;
            //
            //AxEpsonFPControl1
            //
            this.AxEpsonFPControl1.Enabled = true;
            this.AxEpsonFPControl1.Location = new System.Drawing.Point(19, 15);
            this.AxEpsonFPControl1.Name = "AxEpsonFPControl1";
            this.AxEpsonFPControl1.OcxState = (System.Windows.Forms.AxHost.State)resources.GetObject("AxEpsonFPControl1.OcxState");
            this.AxEpsonFPControl1.Size = new System.Drawing.Size(66, 33);
            this.AxEpsonFPControl1.TabIndex = 42;
            //
            //resetPrinterButton
            //
            this.resetPrinterButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.resetPrinterButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.resetPrinterButton.ForeColor = System.Drawing.SystemColors.WindowText;
            this.resetPrinterButton.Location = new System.Drawing.Point(376, 368);
            this.resetPrinterButton.Name = "resetPrinterButton";
            this.resetPrinterButton.Size = new System.Drawing.Size(128, 40);
            this.resetPrinterButton.TabIndex = 43;
            this.resetPrinterButton.Text = "Reset Stampante";
            this.resetPrinterButton.UseVisualStyleBackColor = false;
            //
            //Form01_Main
            //
            this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
            this.BackColor = System.Drawing.Color.White;
            this.BackgroundImage = (System.Drawing.Image)resources.GetObject("$this.BackgroundImage");
            this.ClientSize = new System.Drawing.Size(527, 541);
            this.ControlBox = false;
            this.Controls.Add(this.resetPrinterButton);
            this.Controls.Add(this.AxEpsonFPControl1);
            this.Controls.Add(this.fiscClosureFinButton);
            this.Controls.Add(this.hideControlPanelButton);
            this.Controls.Add(this.lastDgfeDataButton);
            this.Controls.Add(this.openDrawerButton);
            this.Controls.Add(this.closeNonFiscReceiptButton);
            this.Controls.Add(this.closeFiscReceiptOrDireInvoiceButton);
            this.Controls.Add(this.voidFiscReceiptOrDirInvoiceButton);
            this.Controls.Add(this.readDailyButton);
            this.Controls.Add(this.lblControlPanelWarning);
            this.Controls.Add(this.lblDgfeReadReq);
            this.Controls.Add(this.lblDgfeReadStatus);
            this.Controls.Add(this.suspendDgfeButton);
            this.Controls.Add(this.exitDgfeButton);
            this.Controls.Add(this.saveDgfeButton);
            this.Controls.Add(this.stopDgfeButton);
            this.Controls.Add(this.DgfeListBox);
            this.Controls.Add(this.enableManagementButton);
            this.Controls.Add(this.lblTime);
            this.Controls.Add(this.lblPrinterNumberSelectionText);
            this.Controls.Add(this.incPrinterButton);
            this.Controls.Add(this.decPrinterButton);
            this.Controls.Add(this.lblSelectedlPrinterIndication);
            this.Controls.Add(this.programExitButton);
            this.Controls.Add(this.dgfePrintingButton);
            this.Controls.Add(this.dgfeReadingButton);
            this.Controls.Add(this.fiscClosureButton);
            this.Controls.Add(this.setTimeButton);
            this.Controls.Add(this.printerStatusButton);
            this.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
            this.MaximizeBox = false;
            this.Name = "Form01_Main";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "LannoLia ";
            ((System.ComponentModel.ISupportInitialize)this.AxEpsonFPControl1).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        #region "Session Handler for shutdown"
        // handle shutdown
        public void Handler_SessionEnding(object sender, Microsoft.Win32.SessionEndingEventArgs e)
        {

            // Only the Logoff and SystemShutdown reasons act. For any other end reason the handler
            // returns without doing anything. The non-short-circuit `|` evaluates both
            // comparisons, which has no side effects here.
            if (e.Reason == Microsoft.Win32.SessionEndReasons.Logoff | e.Reason == Microsoft.Win32.SessionEndReasons.SystemShutdown)
            {

                // terminate watchdog process, otherwise LannoLia restart
                killWatchdogProcess();


            }

        }
        #endregion

        #region "ASCII character conversion functions"
        /// <summary>
        /// Builds the result one character at a time. Each character listed below is replaced by
        /// Strings.Chr of its code page 437 number (128 to 175 or 224 to 255), and every other
        /// character is copied unchanged. For example, "Però €5" becomes "Per" + Chr(149) + " " +
        /// Chr(156) + "5". Codes 176 to 223 are never produced. A null inputText throws when Length
        /// is read.
        /// </summary>
        private string ConvertToCP437(string inputText)
        {
            int i;
            // Starting from "" means an empty input returns "" unchanged.
            string cp437Text = "";

            // For an empty string the upper bound is -1, so the body never runs. The checked
            // arithmetic only matters if the length arithmetic overflows, which a real string
            // cannot cause.
            for (i = 0; i <= checked(inputText.Length - 1); i = checked(i + 1))
            {
                // Each one-character substring is compared ordinally (false selects binary
                // comparison), so 'É' and 'é' go to different branches. A surrogate pair is split
                // into two halves, and both are copied unchanged.
                if (Operators.CompareString(inputText.Substring(i, 1), "Ç", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(128));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ü", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(129));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "é", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(130));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "â", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(131));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ä", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(132));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "à", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(133));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "å", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(134));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ç", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(135));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ê", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(136));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ë", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(137));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "è", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(138));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ï", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(139));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "î", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(140));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ì", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(141));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Ä", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(142));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Å", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(143));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "É", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(144));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "æ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(145));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Æ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(146));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ô", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(147));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ö", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(148));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ò", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(149));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "û", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(150));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ù", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(151));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ÿ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(152));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Ö", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(153));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Ü", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(154));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "¢", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(155));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "£", false) == 0 | Operators.CompareString(inputText.Substring(i, 1), "€", false) == 0)
                {
                    // Both £ and € map to 156. ConvertFromCP437 turns 156 back into € only, so a £
                    // sent through both conversions comes back as €.
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(156));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "¥", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(157));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "₧", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(158));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ƒ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(159));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "á", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(160));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "í", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(161));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ó", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(162));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ú", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(163));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ñ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(164));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Ñ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(165));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ª", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(166));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "º", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(167));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "¿", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(168));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "⌐", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(169));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "¬", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(170));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "½", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(171));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "¼", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(172));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "¡", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(173));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "«", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(174));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "»", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(175));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "α", false) == 0)
                {
                    // The table jumps from 175 to 224 here, so the codes in between are neither
                    // produced nor decoded.
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(224));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ß", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(225));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Γ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(226));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "π", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(227));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Σ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(228));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "σ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(229));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "µ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(230));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "τ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(231));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Φ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(232));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Θ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(233));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "Ω", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(234));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "δ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(235));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "∞", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(236));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "φ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(237));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ε", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(238));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "∩", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(239));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "≡", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(240));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "±", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(241));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "≥", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(242));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "≤", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(243));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "⌠", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(244));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "⌡", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(245));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "÷", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(246));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "≈", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(247));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "°", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(248));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "∙", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(249));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "·", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(250));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "√", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(251));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "ⁿ", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(252));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "²", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(253));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "■", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(254));
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), "◙", false) == 0)
                {
                    cp437Text = cp437Text + Conversions.ToString(Strings.Chr(255));
                }
                else
                {
                    // This covers plain ASCII and any character not in the table, so the output
                    // has exactly as many characters as the input.
                    cp437Text = cp437Text + inputText.Substring(i, 1);
                }
            }
            // The result is a .NET string of substituted characters, not a byte array.
            return cp437Text;
        }

        /// <summary>
        /// The reverse of ConvertToCP437. Each character with a code from 128 to 175 or 224 to 255
        /// is turned back into the Unicode character from the same table, and everything else,
        /// including characters from 176 to 223, is copied unchanged. An empty input returns "".
        /// </summary>
        private string ConvertFromCP437(string inputText)
        {
            int i;
            string cp437Text = "";

            // The same empty-string behaviour applies: a length of zero gives an upper bound of
            // -1, and the loop never runs.
            for (i = 0; i <= checked(inputText.Length - 1); i = checked(i + 1))
            {
                if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(128)), false) == 0)
                {
                    cp437Text = cp437Text + "Ç";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(129)), false) == 0)
                {
                    cp437Text = cp437Text + "ü";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(130)), false) == 0)
                {
                    cp437Text = cp437Text + "é";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(131)), false) == 0)
                {
                    cp437Text = cp437Text + "â";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(132)), false) == 0)
                {
                    cp437Text = cp437Text + "ä";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(133)), false) == 0)
                {
                    cp437Text = cp437Text + "à";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(134)), false) == 0)
                {
                    cp437Text = cp437Text + "å";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(135)), false) == 0)
                {
                    cp437Text = cp437Text + "ç";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(136)), false) == 0)
                {
                    cp437Text = cp437Text + "ê";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(137)), false) == 0)
                {
                    cp437Text = cp437Text + "ë";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(138)), false) == 0)
                {
                    cp437Text = cp437Text + "è";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(139)), false) == 0)
                {
                    cp437Text = cp437Text + "ï";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(140)), false) == 0)
                {
                    cp437Text = cp437Text + "î";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(141)), false) == 0)
                {
                    cp437Text = cp437Text + "ì";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(142)), false) == 0)
                {
                    cp437Text = cp437Text + "Ä";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(143)), false) == 0)
                {
                    cp437Text = cp437Text + "Å";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(144)), false) == 0)
                {
                    cp437Text = cp437Text + "É";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(145)), false) == 0)
                {
                    cp437Text = cp437Text + "æ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(146)), false) == 0)
                {
                    cp437Text = cp437Text + "Æ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(147)), false) == 0)
                {
                    cp437Text = cp437Text + "ô";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(148)), false) == 0)
                {
                    cp437Text = cp437Text + "ö";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(149)), false) == 0)
                {
                    cp437Text = cp437Text + "ò";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(150)), false) == 0)
                {
                    cp437Text = cp437Text + "û";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(151)), false) == 0)
                {
                    cp437Text = cp437Text + "ù";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(152)), false) == 0)
                {
                    cp437Text = cp437Text + "ÿ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(153)), false) == 0)
                {
                    cp437Text = cp437Text + "Ö";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(154)), false) == 0)
                {
                    cp437Text = cp437Text + "Ü";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(155)), false) == 0)
                {
                    cp437Text = cp437Text + "¢";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(156)), false) == 0)
                {
                    // Only € comes back for 156, even though ConvertToCP437 also maps £ to 156, so
                    // the two conversions are exact inverses for every other listed character.
                    cp437Text = cp437Text + "€";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(157)), false) == 0)
                {
                    cp437Text = cp437Text + "¥";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(158)), false) == 0)
                {
                    cp437Text = cp437Text + "₧";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(159)), false) == 0)
                {
                    cp437Text = cp437Text + "ƒ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(160)), false) == 0)
                {
                    cp437Text = cp437Text + "á";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(161)), false) == 0)
                {
                    cp437Text = cp437Text + "í";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(162)), false) == 0)
                {
                    cp437Text = cp437Text + "ó";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(163)), false) == 0)
                {
                    cp437Text = cp437Text + "ú";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(164)), false) == 0)
                {
                    cp437Text = cp437Text + "ñ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(165)), false) == 0)
                {
                    cp437Text = cp437Text + "Ñ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(166)), false) == 0)
                {
                    cp437Text = cp437Text + "ª";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(167)), false) == 0)
                {
                    cp437Text = cp437Text + "º";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(168)), false) == 0)
                {
                    cp437Text = cp437Text + "¿";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(169)), false) == 0)
                {
                    cp437Text = cp437Text + "⌐";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(170)), false) == 0)
                {
                    cp437Text = cp437Text + "¬";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(171)), false) == 0)
                {
                    cp437Text = cp437Text + "½";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(172)), false) == 0)
                {
                    cp437Text = cp437Text + "¼";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(173)), false) == 0)
                {
                    cp437Text = cp437Text + "¡";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(174)), false) == 0)
                {
                    cp437Text = cp437Text + "«";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(175)), false) == 0)
                {
                    cp437Text = cp437Text + "»";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(224)), false) == 0)
                {
                    cp437Text = cp437Text + "α";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(225)), false) == 0)
                {
                    cp437Text = cp437Text + "ß";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(226)), false) == 0)
                {
                    cp437Text = cp437Text + "Γ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(227)), false) == 0)
                {
                    cp437Text = cp437Text + "π";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(228)), false) == 0)
                {
                    cp437Text = cp437Text + "Σ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(229)), false) == 0)
                {
                    cp437Text = cp437Text + "σ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(230)), false) == 0)
                {
                    cp437Text = cp437Text + "µ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(231)), false) == 0)
                {
                    cp437Text = cp437Text + "τ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(232)), false) == 0)
                {
                    cp437Text = cp437Text + "Φ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(233)), false) == 0)
                {
                    cp437Text = cp437Text + "Θ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(234)), false) == 0)
                {
                    cp437Text = cp437Text + "Ω";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(235)), false) == 0)
                {
                    cp437Text = cp437Text + "δ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(236)), false) == 0)
                {
                    cp437Text = cp437Text + "∞";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(237)), false) == 0)
                {
                    cp437Text = cp437Text + "φ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(238)), false) == 0)
                {
                    cp437Text = cp437Text + "ε";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(239)), false) == 0)
                {
                    cp437Text = cp437Text + "∩";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(240)), false) == 0)
                {
                    cp437Text = cp437Text + "≡";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(241)), false) == 0)
                {
                    cp437Text = cp437Text + "±";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(242)), false) == 0)
                {
                    cp437Text = cp437Text + "≥";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(243)), false) == 0)
                {
                    cp437Text = cp437Text + "≤";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(244)), false) == 0)
                {
                    cp437Text = cp437Text + "⌠";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(245)), false) == 0)
                {
                    cp437Text = cp437Text + "⌡";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(246)), false) == 0)
                {
                    cp437Text = cp437Text + "÷";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(247)), false) == 0)
                {
                    cp437Text = cp437Text + "≈";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(248)), false) == 0)
                {
                    cp437Text = cp437Text + "°";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(249)), false) == 0)
                {
                    cp437Text = cp437Text + "∙";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(250)), false) == 0)
                {
                    cp437Text = cp437Text + "·";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(251)), false) == 0)
                {
                    cp437Text = cp437Text + "√";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(252)), false) == 0)
                {
                    cp437Text = cp437Text + "ⁿ";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(253)), false) == 0)
                {
                    cp437Text = cp437Text + "²";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(254)), false) == 0)
                {
                    cp437Text = cp437Text + "■";
                }
                else if (Operators.CompareString(inputText.Substring(i, 1), Conversions.ToString(Strings.Chr(255)), false) == 0)
                {
                    cp437Text = cp437Text + "◙";
                }
                else
                {
                    // Unmapped characters pass straight through, so applying this to text that was
                    // never converted changes only characters that happen to have listed codes.
                    cp437Text = cp437Text + inputText.Substring(i, 1);
                }
            }
            return cp437Text;
        }
        #endregion


        private void CreatePrnOffLineMessageFile(int NumPrinter)
        {
        } // CreatePrnOffLineMessageFile(NumPrinter)

        #region "Daily transfer file from printer EFT management"

        /// <summary>
        /// Reads the whole DGFE through EJPrintTransferGreece with every filter and category flag
        /// at 0 except FiltDateTime. A SavingDgfeForm stays on screen for the duration of the call,
        /// and the method returns the operation's result code as an int.
        /// </summary>
        private int StartDailyTransferGreece(int prnIndex, int OperatorNumber)
        {

            // Only ItemEJCT gets a value here; the other short flags are all assigned below before
            // the call.
            short EctAll, FiltDateTime, VerifiedSiginatureEjct, ItemEJCT = 0;
            MelreRa.enumEPS_OP_RETVALUE opResult;

            short FilterDate, FiltTime, ReadGrCode, ReadDgCode, ReadOpCode, ReadDGFE;
            short ReadCashIO, ReadPeriodical, ReadFiscal, ReadOther, FilterSessions, FilterRange, FilterFrom;

            // Passed to the transfer as text, so the call receives "0".
            double ToNumber = 0;

            SavingDgfeForm OutOfService;

            int nOperatorNumber;
            MelreRa.enum_EPS_DGFE_REPORT GetMfReportType;

            //Make the daily transfer on the printer
            ReadGrCode = 0;
            ReadOpCode = 0;
            ReadCashIO = 0;
            ReadPeriodical = 0;
            ReadDGFE = 0;
            EctAll = 0;
            // The only flag set to 1; every other read and filter flag stays 0.
            FiltDateTime = 1;
            FilterRange = 0;
            FilterDate = 0;
            FiltTime = 0;
            ReadFiscal = 0;
            ReadOther = 0;
            FilterSessions = 0;
            FilterFrom = 0;
            VerifiedSiginatureEjct = 0;
            ReadDgCode = 0;
            // Selects the DGFE report type for the transfer.
            GetMfReportType = MelreRa.enum_EPS_DGFE_REPORT.EPS_MFRPT_DGFE;

            // Show is modeless, so this method carries on into the transfer call while the form is
            // displayed, and closes it as soon as the call returns.
            OutOfService = new SavingDgfeForm();
            // Formatting with "00" and parsing back gives the same number: 7 becomes "07" and then
            // 7, and 123 stays 123.
            nOperatorNumber = Conversions.ToInteger(OperatorNumber.ToString("00"));

            OutOfService.Show();
            // The int returned by EJPrintTransferGreece is cast to the enum and back to int on
            // return; neither cast changes the number.
            opResult = (MelreRa.enumEPS_OP_RETVALUE)EJPrintTransferGreece(prnIndex, nOperatorNumber, GetMfReportType, ItemEJCT,
                                                        FiltDateTime, VerifiedSiginatureEjct, EctAll,
                                                        FilterRange, FilterDate, FiltTime, ReadGrCode, ReadDgCode, ReadOpCode, ReadDGFE,
                                                        Conversions.ToString(ToNumber), ReadCashIO, ReadPeriodical, ReadFiscal,
                                                        ReadOther, FilterSessions, FilterFrom);
            OutOfService.Close();

            // The flag is set whatever opResult holds, so callers must check the returned code to
            // know whether the transfer succeeded.
            Global.dailyTransferCompleted = true;
            // The returned number is the raw MelreRa operation result code.
            return (int)opResult;
        }

        #endregion

        #region "OCX functions"

        /// <summary>
        /// Blocks the calling code for a delay while keeping the UI responsive. It sets Timer1,
        /// enables it, and pumps messages with Application.DoEvents until Timer1.Enabled becomes
        /// false. Nothing in this method clears that flag, so ending the wait depends on code run
        /// from the pumped messages. Because of DoEvents, other handlers, including button clicks,
        /// can run inside the wait.
        /// </summary>
        private void Wait_Before_Retry(int waitTime)
        {

            // A positive argument is used as the interval in milliseconds; zero or a negative
            // value falls back to WAIT_BEFORE_RETRY_ON_ERROR. For example, 500 gives 500 ms, while
            // 0 or -1 gives 2000 ms.
            if (waitTime > 0)
            {
                Timer1.Interval = waitTime;
            }

            else
            {
                Timer1.Interval = WAIT_BEFORE_RETRY_ON_ERROR;
            }

            // Logs the interval actually used, for example "Attesa di 2000mS prima di retry" when
            // the fallback applies.
            if (Global.LannoLiaLogFileEnabled)
            {
                WriteToLannoLiaLogFile("Attesa di " + Conversions.ToString(Timer1.Interval) + "mS prima di retry");
            }

            // Setting Enabled and calling Start have the same effect on a Windows Forms timer;
            // together they ensure the timer is running before the loop starts checking it.
            Timer1.Enabled = true;
            Timer1.Start();
            // A do-while loop pumps at least once. It exits only after Enabled has been observed
            // false between DoEvents calls, so a Tick handler that disables the timer ends the
            // wait on the next check.
            do
            {
                Application.DoEvents();
            }
            while (Timer1.Enabled);
            // Leaves Timer1 stopped, whatever cleared it, so a later call starts from a known
            // state.
            Timer1.Enabled = false;
            Timer1.Stop();

        } // Wait_Before_Retry(ByVal waitTime As Integer)


        #endregion

        /// <summary>
        /// Stores the int 0, boxed, in Tag on every tick; the timer itself keeps running.
        /// </summary>
        private void Timer2_Tick(System.Object sender, System.EventArgs e)
        {
            Timer2.Tag = 0;
        }

        #region "Crash Log file Management"
        /// <summary>
        /// The log lives under CommonApplicationData\EPSON\LannoLia, so it is shared by all users;
        /// the folder is created on first use.
        /// </summary>
        public void CrashLogFileManagement(int FunctionCode, int ErrorCode, string ErrorDescription)
        {
            string absoluteFileName, LannoLiaDir;
            // With the ".txt" extension below, the active log is LannoLiaCrashLog.txt, and the
            // rotated copy is LannoLiaCrashLog.old.
            string shortFilename = "LannoLiaCrashLog";
            string extentionFileName;

            extentionFileName = ".txt";
            // Saved file as default in the ProgramData folder
            LannoLiaDir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
            // CommonApplicationData is usually C:\ProgramData, which gives
            // C:\ProgramData\EPSON\LannoLia.
            LannoLiaDir += "\\EPSON\\LannoLia";
            if (!((System.IO.Directory.Exists(LannoLiaDir))))
            {
                System.IO.Directory.CreateDirectory(LannoLiaDir);
            }
            // The trailing backslash is added only after the directory check, so later paths are
            // built by simple concatenation.
            LannoLiaDir = LannoLiaDir + "\\";

            // For example, C:\ProgramData\EPSON\LannoLia\LannoLiaCrashLog.txt.
            absoluteFileName = LannoLiaDir + shortFilename + extentionFileName;

            //Setting a limitation in the size of the log file of 1.000 Kylobytes

            long maxLogFileLength = 1024000;
            // Rotation keeps at most two files. Once the log reaches 1,024,000 bytes (1000 ×
            // 1024), any earlier .old file is deleted and the current log is renamed to .old, so
            // the next write starts a fresh log with a new header.
            if ((System.IO.File.Exists(absoluteFileName)))
            {
                System.IO.FileInfo infoReader = new System.IO.FileInfo(absoluteFileName);
                if (infoReader.Length >= maxLogFileLength)
                {
                    if ((System.IO.File.Exists(LannoLiaDir + "\\" + shortFilename + ".old")))
                    {
                        // The previous .old is removed first, because Rename fails when the target
                        // file already exists.
                        Microsoft.VisualBasic.FileSystem.Kill(LannoLiaDir + shortFilename + ".old");
                    }
                    // After this, the .txt file no longer exists, so the existence check below
                    // creates a new one.
                    Microsoft.VisualBasic.FileSystem.Rename(absoluteFileName, (LannoLiaDir + shortFilename + ".old"));
                }
            }

            System.IO.StreamWriter myLogFile;

            // Creates the file if it does not exist
            if (!((System.IO.File.Exists(absoluteFileName))))
            {
                // Creates a new Log File
                myLogFile = System.IO.File.CreateText(absoluteFileName);
                // The header is written only when the file is created, so an appended log has one
                // header at its top.
                myLogFile.WriteLine("*********************************************");
                myLogFile.WriteLine("***** LannoLia Crash Log File *******");
                myLogFile.WriteLine("***** File Created: " + Conversions.ToString(System.DateTime.Now));
                myLogFile.WriteLine("*********************************************");
                // The writer is closed before AppendText reopens the same file; otherwise the
                // second open would conflict with the first.
                myLogFile.Close();
            }

            // Starts logging to file
            myLogFile = System.IO.File.AppendText(absoluteFileName);
            // Each crash adds a block of four lines: time, function code, error code with its
            // description, and a separator.
            myLogFile.WriteLine("* LannoLia Crashed: " + Conversions.ToString(System.DateTime.Now));
            myLogFile.WriteLine("* Function Code: " + FunctionCode.ToString());
            myLogFile.WriteLine("* Error Code: " + ErrorCode.ToString() + " - Description: " + ErrorDescription);
            myLogFile.WriteLine("*********************************************");
            myLogFile.Close();

            // When the crash came from the log-file routine itself, this skips calling
            // WriteToLannoLiaLogFile again, so a failing log writer is not re-entered from its own
            // error path.
            if (Global.LannoLiaLogFileEnabled & FunctionCode != ERROR_LannoLiaLogFileManagement)
            {
                WriteToLannoLiaLogFile("Crash LannoLia. Per info aprire file " + absoluteFileName);
            }

        } // CrashLogFileManagement(ByVal FunctionCode As Integer, ByVal ErrorCode As Integer)

        #endregion

        #region "Decode DGFE size code functions"
        /// <summary>
        /// Each code doubles the size of the one before, starting from 16MB: code n means 16MB ×
        /// 2^n. So 5 gives 16 × 32 = 512MB, 6 gives 1GB and 8 gives 4GB.
        /// </summary>
        private string DecodeDGFESizeCodeNumber(int sizeCode)
        {

            switch (sizeCode)
            {
                case 0:
                    return "16MB";

                case 1:
                    return "32MB";

                case 2:
                    return "64MB";

                case 3:
                    return "128MB";

                case 4:
                    return "256MB";

                case 5:
                    return "512MB";

                case 6:
                    return "1GB";

                case 7:
                    return "2GB";

                case 8:
                    return "4GB";

                // Any other value, including a negative code, also reads as ">4GB".
                default:
                    return ">4GB";
            }

        } // DecodeDGFESizeCodeNumber(ByVal sizeCode As Integer) As String
        #endregion

        // Verify the ip address format

        #region "General functions"
        private bool verifyAndCorrectIPAddressFormat(ref string addressInOut,
                             string errorMessageSuffix)
        {
            // Checks an IPv4 address string and rewrites it in canonical form. On success,
            // addressInOut is replaced by the four parsed components joined with dots, and the
            // method returns true. On the first problem found, it shows a message box, logs if
            // logging is enabled, leaves addressInOut unchanged and returns false.
            string[] address;
            int index;
            int[] ipComponentValue = new int[5];
            bool formatIsCorrect = true;

            address = addressInOut.Split('.');

            // Force length 4 (as it were with split() '.' count is 3 by definition)

            if (Information.UBound(address, 1) != 3)
            {
                // The message box shows errorMessageSuffix as given, but the log copy replaces
                // CRLF with spaces so that each log entry stays on one line.
                Interaction.MsgBox(Messages.INI_SETTINGS_BAD_IP_ADDRESS_1[Global.Language] + errorMessageSuffix + " - " + addressInOut);

                if (Global.LannoLiaLogFileEnabled)
                {
                    WriteToLannoLiaLogFile(Messages.INI_SETTINGS_BAD_IP_ADDRESS_1[Global.Language] + errorMessageSuffix.Replace("\r\n", " ") + " - " + addressInOut);
                }
                formatIsCorrect = false;
            }

            else
            {
                // check the ip address component format

                for (index = 0; index <= 3; index++)
                {

                    // An empty component, as in "10..0.1", is rejected before the numeric test.
                    if ((Strings.Len(address[index]) == 0))
                    {
                        Interaction.MsgBox(Messages.INI_SETTINGS_BAD_IP_ADDRESS_2[Global.Language] + errorMessageSuffix + " - " + addressInOut);

                        if (Global.LannoLiaLogFileEnabled)
                        {
                            WriteToLannoLiaLogFile(Messages.INI_SETTINGS_BAD_IP_ADDRESS_2[Global.Language] + errorMessageSuffix.Replace("\r\n", " ") + " - " + addressInOut);
                        }
                        formatIsCorrect = false;
                        break;
                    }

                    // Only numeric text is accepted; a part such as "a1" ends the loop with the
                    // third error message.
                    if (Information.IsNumeric(address[index]))
                    {
                        ipComponentValue[index] = Conversions.ToInteger(address[index]);
                    }

                    else
                    {
                        Interaction.MsgBox(Messages.INI_SETTINGS_BAD_IP_ADDRESS_3[Global.Language] + errorMessageSuffix + " - " + addressInOut);
                        if (Global.LannoLiaLogFileEnabled)
                        {
                            WriteToLannoLiaLogFile(Messages.INI_SETTINGS_BAD_IP_ADDRESS_3[Global.Language] + errorMessageSuffix.Replace("\r\n", " ") + " - " + addressInOut);
                        }
                        formatIsCorrect = false;
                        break;
                    }

                }

                if (formatIsCorrect)
                {
                    addressInOut = Conversions.ToString(ipComponentValue[0]) + "." +
                    Conversions.ToString(ipComponentValue[1]) + "." +
                    Conversions.ToString(ipComponentValue[2]) + "." +
                    Conversions.ToString(ipComponentValue[3]);
                }
            }
            // True only when all four components passed; addressInOut was rewritten only in that
            // case.
            return formatIsCorrect;
        } // verifyAndCorrectIPAdressFormat(ByRef addressInOut As String, _
          //                                   ByVal errorMessageSuffix As String) As Boolean

        private void killWatchdogProcess()
        {
            System.Diagnostics.Process proc;
            // Every process named LannoLiaSpv is killed, not just one, so duplicate watchdog
            // instances are also stopped; an empty list simply does nothing.
            System.Diagnostics.Process[] pList = System.Diagnostics.Process.GetProcessesByName("LannoLiaSpv");

            // Processes are killed one after another in the order GetProcessesByName returns them.
            foreach(System.Diagnostics.Process currentProc in pList){
                proc = currentProc;
                proc.Kill();
                // One log line is written for each process killed, so two running watchdog
                // instances produce two lines.
                if (Global.LannoLiaLogFileEnabled)
                {
                    WriteToLannoLiaLogFile("Processo LannoLiaSpv killato.");
                }
            }
        }

        #endregion


    }
}
