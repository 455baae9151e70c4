using System;

using System.ComponentModel;

using System.Diagnostics;

using System.Drawing;

using System.Runtime.CompilerServices;


using System.Windows.Forms;



using Microsoft.Win32;

using Microsoft.VisualBasic;

using Microsoft.VisualBasic.CompilerServices;

using System.Xml;

using System.IO;

namespace LannoLia
{
	public partial class form01_Main : System.Windows.Forms.Form
	{

		//Constant
		const int ERROR_Form1_Load = 1000;
		/// <summary>
		/// These codes are passed as functionCode to errorHandler and written into the crash log,
		/// so each value must stay distinct. errorHandler compares against
		/// ERROR_ShowRunTimeErrorMsgBox, and log_CrashFileManagement compares against
		/// ERROR_LannoLiaLogFileManagement, to avoid re-entering the routine that has just failed.
		/// </summary>
		const int ERROR_Form1_Activated = 1001;
		const int ERROR_MngInputFile = 1002;
		const int ERROR_MngInputFile_Xml = 1003;
		const int ERROR_MngInputFile_Txt = 1004;
		const int ERROR_PrinterFiscalReceiptManagement = 1005;
		const int ERROR_PrinterFiscalReceiptManagement_Xml = 1006;
		const int ERROR_PrinterFiscalReceiptManagement_Txt = 1007;
		const int ERROR_PrinterNonFiscalManagement = 1008;
		const int ERROR_PrinterNonFiscalManagement_Xml = 1009;
		const int ERROR_PrinterNonFiscalManagement_Txt = 1010;
		const int ERROR_PrinterCommandManagement = 1011;
		const int ERROR_PrinterCommandManagement_Xml = 1012;
		const int ERROR_PrinterCommandManagement_Txt = 1013;
		const int ERROR_PrinterFiscalReportManagement = 1014;
		const int ERROR_PrinterFiscalReportManagement_Xml = 1015;
		const int ERROR_PrinterFiscalReportManagement_Txt = 1016;
		const int ERROR_PrinterVoidFiscalReceiptManagement = 1017;
		const int ERROR_PrinterCloseFiscalReceiptManagement = 1018;
		const int ERROR_InitialSetting = 1019;
		const int ERROR_InitialCheck = 1020;
		const int ERROR_FinalCheck = 1021;
		const int ERROR_CreateOutputFile = 1023;
		const int ERROR_CreateOutputFile_Xml = 1024;
		const int ERROR_CreateOutputFile_Txt = 1025;
		const int ERROR_DescribeError = 1026;
		const int ERROR_OutputLogFileManagement = 1027;
		const int ERROR_InputLogFileManagement = 1028;
		const int ERROR_ZLogFileManagement_File = 1029;
		const int ERROR_ConfigPrinter = 1030;
		const int ERROR_GetPrinterStatus = 1031;
		const int ERROR_GraphicCouponActivation = 1032;
		const int ERROR_GraphicCouponPrinting = 1033;
		const int ERROR_ReadDgfeByDates = 1034;
		const int ERROR_ReadDgfeByNum = 1035;
		const int ERROR_GetSerialNumber = 1036;
		const int ERROR_SetPrinterClock = 1037;
		const int ERROR_SetDateTimeRoutine = 1038;
		const int ERROR_DirectOcxCommand = 1039;
		/// <summary>
		/// A few inner routines use a five-digit code built from a four-digit code times ten plus
		/// one, for example ReadPropertyWrapper 1041 and ReadProperty 10411, or
		/// ManageCommunicationWrapper 1045 and ManageCommunication 10451, so the crash log can tell
		/// a wrapper from the routine it calls.
		/// </summary>
		const int ERROR_SendOcxCommand = 10401;
		const int ERROR_ReadPropertyWrapper = 1041;
		const int ERROR_ReadProperty = 10411;
		const int ERROR_SetPropertyWrapper = 1042;
		const int ERROR_SetProperty = 10421;
		const int ERROR_ErrorRecoveryRoutine = 1043;
		const int ERROR_WaitForOcx = 1044;
		const int ERROR_ManageCommunicationWrapper = 1045;
		const int ERROR_ManageCommunication = 10451;
		const int ERROR_CloseAllCommunication = 1046;
		const int ERROR_ButtonManagement = 1047;
		const int ERROR_EnableSelPrinterButton = 1048;
		const int ERROR_ProgramExitButton_Click = 1049;
		const int ERROR_PrinterStatusButton_Click = 1050;
		const int ERROR_SetDateTimeButton_Click = 1051;
		const int ERROR_ReadDailyTotalButton_Click = 1052;
		const int ERROR_FiscalDailyClosureButton_Click = 1053;
		const int ERROR_ReadDgfeButton_Click = 1054;
		const int ERROR_PrintDgfeButton_Click = 1055;
		const int ERROR_DecPrinterButton_Click = 1057;
		const int ERROR_IncPrinterButton_Click = 1058;
		const int ERROR_EnableManagementButton_Click = 1059;
		const int ERROR_EnableManagementButtons = 1060;
		const int ERROR_DisableManagementButtons = 1061;
		const int ERROR_ExitDgfeButton_Click = 1062;
		const int ERROR_StopDgfeButton_Click = 1063;
		const int ERROR_SuspendDgfeButton_Click = 1064;
		const int ERROR_SaveDgfeButton_Click = 1065;
		const int ERROR_VoidFiscalReceiptOrDirectInvoiceButton_Click = 1066;
		const int ERROR_CloseNonFiscReceiptButton_Click = 1067;
		const int ERROR_CloseFiscReceiptOrDirInvoiceButton_Click = 1068;
		const int ERROR_VerifyCheckFile = 1070;
		const int ERROR_ProgramLoopTimer_Tick = 1071;
		const int ERROR_WaitMilliseconds = 1072;
		const int ERROR_RestoreWindow = 1073;
		const int ERROR_Form1_Resize = 1074;
		const int ERROR_PrevInstance = 1075;
		const int ERROR_NotifyIcon_MouseDown = 1076;
		const int ERROR_OpenDrawerButton_Click = 1077;
		const int ERROR_PrintDuplicateReceiptButton_Click = 1078;
		const int ERROR_ByteArrayToString = 1079;
		const int ERROR_HideWindow_Click = 1080;
		const int ERROR_ZLogFileManagement_Man = 1081;
		const int ERROR_GlobalErrorInfo_Txt = 1082;
		const int ERROR_GlobalErrorInfo_Xml = 1083;
		const int ERROR_CreditNoteDocAnnulloDocResoManagement_Xml = 1084;
		const int ERROR_CreditNoteDocAnnulloDocResoManagement_Txt =  1085;
		const int ERROR_PrinterFiscalDocumentManagement = 1086;
		const int ERROR_PrinterFiscalDocumentManagement_Xml = 1087;
		const int ERROR_PrinterFiscalDocumentManagement_Txt = 1088;
		const int ERROR_FiscalDailyClosureWithXReportButton_Click = 1089;
		const int ERROR_ReadDgfe = 1092;
		const int ERROR_PrintDgfe = 1093;
		const int ERROR_EjRead = 1095;
		const int ERROR_DescribeErrorMethod = 1098;
		const int ERROR_FormatLong = 1109;
		const int ERROR_WinEcrComFileManagement = 1110;
		const int ERROR_WinEcrComSaleManagement = 1111;
		const int ERROR_WinEcrComAdjManagement = 1112;
		const int ERROR_WinEcrComAdjPercAManagement = 1113;
		const int ERROR_WinEcrComAdjPercBManagement = 1114;
		const int ERROR_WinEcrComSubtotalManagement = 1115;
		const int ERROR_WinEcrComCloseManagement = 1116;
		const int ERROR_WinEcrComPromoMessageManagement = 1117;
		const int ERROR_WinEcrComCortMessageManagement = 1118;
		const int ERROR_FindUsbPrinter = 1120;
		const int ERROR_ProcessCmdKey = 1121;
		const int ERROR_UploadPluFromXmlFile = 1122;
		const int ERROR_ReadPluFromPrinterAndWriteXmlFile = 1123;
		const int ERROR_WinEcrComNonFiscalOpenManagement = 1124;
		const int ERROR_WinEcrComNonFiscalTextManagement = 1125;
		const int ERROR_WinEcrComNonFiscalCloseManagement = 1126;
		const int ERROR_WinEcrComInvOpenManagement = 1130;
		const int ERROR_GetLannoLiaSettings = 1131;
		const int ERROR_RetryTimer_Tick = 1132;
		const int ERROR_OpenMelreRaConfigXmlFile = 1133;
		const int ERROR_InitialGlobalPrinterSetting = 1135;
		const int ERROR_AreInputFilesPresent = 1136;
		const int ERROR_ClearInputDrectory = 1137;
		const int ERROR_ShowRunTimeErrorMsgBox = 1138;
		const int ERROR_WinEcrComDisplayManagement = 1139;
		const int ERROR_WinEcrComINPManagement = 1140;
		const int ERROR_EnableManagement_Command = 1142;
		const int ERROR_PurgeOldOutputFiles = 1143;
		const int ERROR_LannoLiaLogFileManagement = 1144;
		const int ERROR_ResetPrinterButton_Click = 1145;
		const int ERROR_WinEcrComAllegManagement = 1146;
		const int ERROR_QueryPrinterStatus = 1147;
		const int ERROR_GetPrinterRTStatus = 1148;
		const int ERROR_DeletePluList = 1149;
		const int ERROR_UpdatePluPriceList = 1150;
		const int ERROR_GetPluSalesData = 1151;
		const int ERROR_ManageControlPanelAndMessages = 1152;
		const int ERROR_WinEcrComINFOLEGGIManagement = 1153;

		// Wait on error prior to retry
		const int WAIT_BEFORE_RETRY_ON_ERROR = 2000;
		const int FILE_TIMEOUT = 15;
		const int DELETE_FILE_TIMEOUT = 5;
		/// <summary>
		/// Holds the same 125 that InitializeComponent assigns to programLoopTimer.Interval, which
		/// is in milliseconds. The two values are set separately, so changing one does not change
		/// the other.
		/// </summary>
		const double PROGRAM_LOOP_TIME = 125.0d;
		const int INVALID_SOCKET = -1;
		const int MAX_RECEIPT_LINES = 1000;
		const string USB_PRINTER_NOT_CONNECTED = "230";
		//*****************************
		//*** Local  Variables ***
		//*****************************
		private bool stopDgfeReading;

		private bool suspendDgfeReading;

		private bool readingDgfe;

		private bool printingDgfe;

		/// <summary>
		/// Set to true by printGraphicCoupon_Xml and printGraphicCoupon_Txt when a graphic is
		/// activated inside a fiscal receipt, which means the printing has been left for later in
		/// the receipt. graphicFile below keeps the path from the last graphic command, whichever
		/// form it came from.
		/// </summary>
		private bool sendGraphicFileActive;
		private string graphicFile;

		/// <summary>
		/// Index of the next free slot in ocxPropertyArray. The read-property parsers write at this
		/// index and then increment it, but only while it is below 150, so they fill slots 0 to 149
		/// and never write slot 150 of the 151-element array.
		/// </summary>
		private int ocxPropertyArrayCounter;
		/// <summary>
		/// Name and value of one property read back from the control, queued by
		/// parsePrintReadProperty_Xml and parsePrintReadProperty_Txt in the order the commands
		/// arrive.
		/// </summary>
		private struct struct_OCX_PROPERTY
		{
			public string Name;
			public object Value;
		} private struct_OCX_PROPERTY[] ocxPropertyArray = new struct_OCX_PROPERTY[151];

		//Private
		private Form03_ErrorMessage myForm03_ErrorMessage = new Form03_ErrorMessage();


		private int numberOfParameters;
		private bool communicationXlongTimeOut;
		/// <summary>
		/// Becomes true when a set-property command names TimeoutACK, at the same moment the
		/// numeric value is stored in Global.timeoutACK_Personal. userDefinedOPTimeout below does
		/// the same for TimeoutOP.
		/// </summary>
		private bool userDefinedACKTimeout = false;
		private bool userDefinedOPTimeout = false;
		private bool overrideACKTimeout = false;
		private bool overrideOPTimeout = false;
		private bool commSetByMelreRaXml = false;
		private bool savedIncPrnEnabled = false, savedDecPrnEnabled = false;
		private bool applicationExitByOperatorRequired = false;
		private bool applicationExitByOperatorConfirmed = false;
		private bool hasFormLoadCompleted = false;

		private bool isInvoiceDocument = false;
		private bool[] performingInitialSettingArray = new bool[] {false, false, false, false, false, false, false, false, false, false, false};

		private int rollReplaceTime = 80;
		private bool mainLoopStarted = false;

		private object[] QrCodeParametersArray = new object[] {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""};
		private string QrCodeOcxInputCommand = "";

		/// <summary>
		/// Windows message identifier for an ordinary key press. WM_SYSKEYDOWN below is the
		/// identifier for a key pressed together with Alt or for F10.
		/// </summary>
		private const int WM_KEYDOWN = 0x0100;

		private const int WM_SYSKEYDOWN = 0x0104;
		/// <summary>
		/// Windows Forms and hosted ActiveX controls require a single-threaded apartment on the UI
		/// thread, which is why the entry point carries STAThread.
		/// </summary>
		[STAThread]
		public static void Main()
        {
			// Runs the message loop on the form instance kept by the project's My.Forms
			// collection, so any code that reaches the form through that collection works on the
			// same instance that is shown here.
			Application.Run(LannoLia.My.MyProject.Forms.form01_Main);
        }
		/// <summary>
		/// Closes the printer communication before the components are disposed, while the control
		/// still exists.
		/// </summary>
		protected override void Dispose(bool disposing)
        {
			// Communication is closed on every Dispose call, including the finalizer path where
			// disposing is false, and always before the base class tears down the hosted control
			// and its handle.
			closeAllCommunication();
			if (disposing && components != null)
            {
				components.Dispose();
            }
			base.Dispose(disposing);
        }
		private System.ComponentModel.IContainer components;

		private Timer _programLoopTimer;
		/// <summary>
		/// Each of these setters moves the event handler from the old control to the new one, so
		/// replacing a control never leaves two handlers or a handler on a discarded control.
		/// </summary>
		internal virtual Timer programLoopTimer
		{
			get
			{
				return _programLoopTimer;
			}

			// Synchronized takes a lock on the form instance for the whole setter, so two threads
			// cannot swap the timer and its handler at the same time and leave a handler attached
			// to the wrong timer.
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The null check lets InitializeComponent assign the first timer while the backing
				// field is still null, and it lets a later assignment of null detach the Tick
				// handler without throwing.
				if (_programLoopTimer != null)
				{
					_programLoopTimer.Tick -= programLoopTimer_Tick;
				}
				_programLoopTimer = value;
				if (_programLoopTimer != null)
				{
					_programLoopTimer.Tick += programLoopTimer_Tick;
				}
			}
		}
		private Button _printerStatusButton;

		internal virtual Button printerStatusButton
		{
			get
			{
				return _printerStatusButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_printerStatusButton != null)
				{
					_printerStatusButton.Click -= printerStatusButton_Click;
				}
				_printerStatusButton = value;
				if (_printerStatusButton != null)
				{
					// The same detach, store, attach sequence is repeated for every button below;
					// only the handler name changes, so a new button added here must follow the
					// same three steps to get its Click handler.
					_printerStatusButton.Click += printerStatusButton_Click;
				}
			}
		}
		private Button _setDateTimeButton;

		internal virtual Button setDateTimeButton
		{
			get
			{
				return _setDateTimeButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_setDateTimeButton != null)
				{
					_setDateTimeButton.Click -= setDateTimeButton_Click;
				}
				_setDateTimeButton = value;
				if (_setDateTimeButton != null)
				{
					_setDateTimeButton.Click += setDateTimeButton_Click;
				}
			}
		}
		private Button _fiscalDailyClosureButton;

		internal virtual Button fiscalDailyClosureButton
		{
			get
			{
				return _fiscalDailyClosureButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_fiscalDailyClosureButton != null)
				{
					_fiscalDailyClosureButton.Click -= fiscalDailyClosureButton_Click;
				}
				_fiscalDailyClosureButton = value;
				if (_fiscalDailyClosureButton != null)
				{
					_fiscalDailyClosureButton.Click += fiscalDailyClosureButton_Click;
				}
			}
		}
		private Button _readMPD_DGFE_Button;

		internal virtual Button readMPD_DGFE_Button
		{
			get
			{
				return _readMPD_DGFE_Button;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_readMPD_DGFE_Button != null)
				{
					_readMPD_DGFE_Button.Click -= readMPD_DGFE_Button_Click;
				}
				_readMPD_DGFE_Button = value;
				if (_readMPD_DGFE_Button != null)
				{
					_readMPD_DGFE_Button.Click += readMPD_DGFE_Button_Click;
				}
			}
		}
		private Button _programExitButton;

		internal virtual Button programExitButton
		{
			get
			{
				return _programExitButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_programExitButton != null)
				{
					_programExitButton.Click -= programExitButton_Click;
				}
				_programExitButton = value;
				if (_programExitButton != null)
				{
					_programExitButton.Click += programExitButton_Click;
				}
			}
		}
		private Button _printMPD_DGFE_Button;

		internal virtual Button printMPD_DGFE_Button
		{
			get
			{
				return _printMPD_DGFE_Button;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_printMPD_DGFE_Button != null)
				{
					_printMPD_DGFE_Button.Click -= printMPD_DGFE_Button_Click;
				}
				_printMPD_DGFE_Button = value;
				if (_printMPD_DGFE_Button != null)
				{
					_printMPD_DGFE_Button.Click += printMPD_DGFE_Button_Click;
				}
			}
		}
		private Button _decPrinterButton;

		internal virtual Button decPrinterButton
		{
			get
			{
				return _decPrinterButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_decPrinterButton != null)
				{
					_decPrinterButton.Click -= decPrinterButton_Click;
				}
				_decPrinterButton = value;
				if (_decPrinterButton != null)
				{
					_decPrinterButton.Click += decPrinterButton_Click;
				}
			}
		}
		private Button _incPrinterButton;

		internal virtual Button incPrinterButton
		{
			get
			{
				return _incPrinterButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_incPrinterButton != null)
				{
					_incPrinterButton.Click -= incPrinterButton_Click;
				}
				_incPrinterButton = value;
				if (_incPrinterButton != null)
				{
					_incPrinterButton.Click += incPrinterButton_Click;
				}
			}
		}
		private Label _lblSelectedlPrinterIndication;

		internal virtual Label lblSelectedlPrinterIndication
		{
			get
			{
				return _lblSelectedlPrinterIndication;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// Labels have no event handled by this form, so their setters only store the
				// control and attach nothing.
				_lblSelectedlPrinterIndication = value;
			}
		}
		private Label _lblPrinterNumberSelectionText;

		internal virtual Label lblPrinterNumberSelectionText
		{
			get
			{
				return _lblPrinterNumberSelectionText;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblPrinterNumberSelectionText = value;
			}
		}
		private Label _lblTime;

		internal virtual Label lblTime
		{
			get
			{
				return _lblTime;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblTime = value;
			}
		}
		private Button _enableManagementButton;

		internal virtual Button enableManagementButton
		{
			get
			{
				return _enableManagementButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_enableManagementButton != null)
				{
					_enableManagementButton.Click -= enableManagementButton_Click;
				}
				_enableManagementButton = value;
				if (_enableManagementButton != null)
				{
					_enableManagementButton.Click += enableManagementButton_Click;
				}
			}
		}
		private ListBox _dgfeListBox;

		internal virtual ListBox dgfeListBox
		{
			get
			{
				return _dgfeListBox;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_dgfeListBox = value;
			}
		}
		private Button _stopDgfeButton;

		internal virtual Button stopDgfeButton
		{
			get
			{
				return _stopDgfeButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_stopDgfeButton != null)
				{
					_stopDgfeButton.Click -= stopDgfeButton_Click;
				}
				_stopDgfeButton = value;
				if (_stopDgfeButton != null)
				{
					_stopDgfeButton.Click += stopDgfeButton_Click;
				}
			}
		}
		private Button _saveDgfeButton;

		internal virtual Button saveDgfeButton
		{
			get
			{
				return _saveDgfeButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_saveDgfeButton != null)
				{
					_saveDgfeButton.Click -= saveDgfeButton_Click;
				}
				_saveDgfeButton = value;
				if (_saveDgfeButton != null)
				{
					_saveDgfeButton.Click += saveDgfeButton_Click;
				}
			}
		}
		private Button _exitMPD_DGFE_Button;

		internal virtual Button exitMPD_DGFE_Button
		{
			get
			{
				return _exitMPD_DGFE_Button;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_exitMPD_DGFE_Button != null)
				{
					_exitMPD_DGFE_Button.Click -= exitMPD_DGFE_Button_Click;
				}
				_exitMPD_DGFE_Button = value;
				if (_exitMPD_DGFE_Button != null)
				{
					_exitMPD_DGFE_Button.Click += exitMPD_DGFE_Button_Click;
				}
			}
		}
		private Button _suspendDgfeButton;

		internal virtual Button suspendDgfeButton
		{
			get
			{
				return _suspendDgfeButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_suspendDgfeButton != null)
				{
					_suspendDgfeButton.Click -= suspendDgfeButton_Click;
				}
				_suspendDgfeButton = value;
				if (_suspendDgfeButton != null)
				{
					_suspendDgfeButton.Click += suspendDgfeButton_Click;
				}
			}
		}
		private Label _lblMPD_DGFE_ReadStatus;

		internal virtual Label lblMPD_DGFE_ReadStatus
		{
			get
			{
				return _lblMPD_DGFE_ReadStatus;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblMPD_DGFE_ReadStatus = value;
			}
		}
		private Label _lbMPD_DGFE_ReadReq;

		internal virtual Label lbMPD_DGFE_ReadReq
		{
			get
			{
				return _lbMPD_DGFE_ReadReq;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbMPD_DGFE_ReadReq = value;
			}
		}
		private SaveFileDialog _saveFileDialog;

		internal virtual SaveFileDialog saveFileDialog
		{
			get
			{
				return _saveFileDialog;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_saveFileDialog = value;
			}
		}
		private NotifyIcon _notifyIcon;

		internal virtual NotifyIcon notifyIcon
		{
			get
			{
				return _notifyIcon;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_notifyIcon != null)
				{
					// The tray icon raises MouseDown rather than Click to NotifyIcon_MouseDown, so
					// the handler sees which mouse button was pressed.
					_notifyIcon.MouseDown -= NotifyIcon_MouseDown;
				}
				_notifyIcon = value;
				if (_notifyIcon != null)
				{
					_notifyIcon.MouseDown += NotifyIcon_MouseDown;
				}
			}
		}
		private Label _lblControlPanelWarning;

		internal virtual Label lblControlPanelWarning
		{
			get
			{
				return _lblControlPanelWarning;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblControlPanelWarning = value;
			}
		}
		private Button _readDailyTotalButton;

		internal virtual Button readDailyTotalButton
		{
			get
			{
				return _readDailyTotalButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_readDailyTotalButton != null)
				{
					_readDailyTotalButton.Click -= readDailyTotalButton_Click;
				}
				_readDailyTotalButton = value;
				if (_readDailyTotalButton != null)
				{
					_readDailyTotalButton.Click += readDailyTotalButton_Click;
				}
			}
		}
		private Button _voidTotButton;

		internal virtual Button voidTotButton
		{
			get
			{
				return _voidTotButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_voidTotButton != null)
				{
					_voidTotButton.Click -= voidTotButton_Click;
				}
				_voidTotButton = value;
				if (_voidTotButton != null)
				{
					_voidTotButton.Click += voidTotButton_Click;
				}
			}
		}
		private Button _closeDocCommOrDirInvoiceButton;

		internal virtual Button closeDocCommOrDirInvoiceButton
		{
			get
			{
				return _closeDocCommOrDirInvoiceButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_closeDocCommOrDirInvoiceButton != null)
				{
					_closeDocCommOrDirInvoiceButton.Click -= closeDocCommOrDirInvoiceButton_Click;
				}
				_closeDocCommOrDirInvoiceButton = value;
				if (_closeDocCommOrDirInvoiceButton != null)
				{
					_closeDocCommOrDirInvoiceButton.Click += closeDocCommOrDirInvoiceButton_Click;
				}
			}
		}
		private Button _closeManagementDocButton;

		internal virtual Button closeManagementDocButton
		{
			get
			{
				return _closeManagementDocButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_closeManagementDocButton != null)
				{
					_closeManagementDocButton.Click -= closeManagementDocButton_Click;
				}
				_closeManagementDocButton = value;
				if (_closeManagementDocButton != null)
				{
					_closeManagementDocButton.Click += closeManagementDocButton_Click;
				}
			}
		}
		private Button _openDrawerButton;

		internal virtual Button openDrawerButton
		{
			get
			{
				return _openDrawerButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_openDrawerButton != null)
				{
					_openDrawerButton.Click -= openDrawerButton_Click;
				}
				_openDrawerButton = value;
				if (_openDrawerButton != null)
				{
					_openDrawerButton.Click += openDrawerButton_Click;
				}
			}
		}
		private Button _printDuplicateReceiptButton;

		internal virtual Button printDuplicateReceiptButton
		{
			get
			{
				return _printDuplicateReceiptButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_printDuplicateReceiptButton != null)
				{
					_printDuplicateReceiptButton.Click -= printDuplicateReceiptButton_Click;
				}
				_printDuplicateReceiptButton = value;
				if (_printDuplicateReceiptButton != null)
				{
					_printDuplicateReceiptButton.Click += printDuplicateReceiptButton_Click;
				}
			}
		}
		private Button _hideControlPanelButton;

		internal virtual Button hideControlPanelButton
		{
			get
			{
				return _hideControlPanelButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_hideControlPanelButton != null)
				{
					// The handler name does not follow the control name here: this button raises
					// hideWindow_Click, so a search for hideControlPanelButton_Click finds
					// nothing.
					_hideControlPanelButton.Click -= hideWindow_Click;
				}
				_hideControlPanelButton = value;
				if (_hideControlPanelButton != null)
				{
					_hideControlPanelButton.Click += hideWindow_Click;
				}
			}
		}
		private FolderBrowserDialog _folderBrowserDialog1;

		internal virtual FolderBrowserDialog folderBrowserDialog1
		{
			get
			{
				return _folderBrowserDialog1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_folderBrowserDialog1 = value;
			}
		}
		private Timer _retryTimer;

		internal virtual Timer retryTimer
		{
			get
			{
				return _retryTimer;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_retryTimer != null)
				{
					_retryTimer.Tick -= retryTimer_Tick;
				}
				_retryTimer = value;
				if (_retryTimer != null)
				{
					// retryTimer_Tick is attached here, and waitBeforeRetry loops until this
					// timer's Enabled becomes false, so the handler attached in this setter is
					// part of how that wait ends.
					_retryTimer.Tick += retryTimer_Tick;
				}
			}
		}
		private Timer _offLineRollReplaceTimer;

		internal virtual Timer offLineRollReplaceTimer
		{
			get
			{
				return _offLineRollReplaceTimer;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_offLineRollReplaceTimer != null)
				{
					_offLineRollReplaceTimer.Tick -= offLineRollReplaceTimer_Tick;
				}
				_offLineRollReplaceTimer = value;
				if (_offLineRollReplaceTimer != null)
				{
					_offLineRollReplaceTimer.Tick += offLineRollReplaceTimer_Tick;
				}
			}
		}
		private AxMelreRa.AxEpsonFPControl _AxEpsonFPControl1;

		internal virtual AxMelreRa.AxEpsonFPControl AxEpsonFPControl1
		{
			get
			{
				return _AxEpsonFPControl1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The ActiveX printer control gets no event handler in its setter, so only the
				// instance is stored and every interaction with it goes through calls made by this
				// form.
				_AxEpsonFPControl1 = value;
			}
		}
		private Button _resetPrinterButton;

		internal virtual Button resetPrinterButton
		{
			get
			{
				return _resetPrinterButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_resetPrinterButton != null)
				{
					_resetPrinterButton.Click -= resetPrinterButton_Click;
				}
				_resetPrinterButton = value;
				if (_resetPrinterButton != null)
				{
					_resetPrinterButton.Click += resetPrinterButton_Click;
				}
			}
		}
		private Button _fiscalDailyClosureWithXReportButton;

		internal virtual Button fiscalDailyClosureWithXReportButton
		{
			get
			{
				return _fiscalDailyClosureWithXReportButton;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_fiscalDailyClosureWithXReportButton != null)
				{
					_fiscalDailyClosureWithXReportButton.Click -= fiscalDailyClosureWithXReportButton_Click;
				}
				_fiscalDailyClosureWithXReportButton = value;
				if (_fiscalDailyClosureWithXReportButton != null)
				{
					_fiscalDailyClosureWithXReportButton.Click += fiscalDailyClosureWithXReportButton_Click;
				}
			}
		}
		/// <summary>
		/// The debugger steps over this layout code. Each control is created through its property,
		/// so the setters above attach the handlers at that moment. The ActiveX control is wrapped
		/// in BeginInit and EndInit so that its saved OcxState from the resources is applied as one
		/// unit, and layout stays suspended until all controls are added. programLoopTimer gets
		/// only its 125 ms interval here; its Enabled is not set in this method.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
        {
			components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(form01_Main));
			programLoopTimer = new System.Windows.Forms.Timer(components);
			printerStatusButton = new System.Windows.Forms.Button();
			setDateTimeButton = new System.Windows.Forms.Button();
			fiscalDailyClosureButton = new System.Windows.Forms.Button();
			readMPD_DGFE_Button = new System.Windows.Forms.Button();
			printMPD_DGFE_Button = new System.Windows.Forms.Button();
			programExitButton = new System.Windows.Forms.Button();
			lblSelectedlPrinterIndication = new System.Windows.Forms.Label();
			decPrinterButton = new System.Windows.Forms.Button();
			incPrinterButton = new System.Windows.Forms.Button();
			lblPrinterNumberSelectionText = new System.Windows.Forms.Label();
			lblTime = new System.Windows.Forms.Label();
			enableManagementButton = new System.Windows.Forms.Button();
			dgfeListBox = new System.Windows.Forms.ListBox();
			stopDgfeButton = new System.Windows.Forms.Button();
			saveDgfeButton = new System.Windows.Forms.Button();
			exitMPD_DGFE_Button = new System.Windows.Forms.Button();
			suspendDgfeButton = new System.Windows.Forms.Button();
			lblMPD_DGFE_ReadStatus = new System.Windows.Forms.Label();
			lbMPD_DGFE_ReadReq = new System.Windows.Forms.Label();
			saveFileDialog = new System.Windows.Forms.SaveFileDialog();
			notifyIcon = new System.Windows.Forms.NotifyIcon(components);
			lblControlPanelWarning = new System.Windows.Forms.Label();
			readDailyTotalButton = new System.Windows.Forms.Button();
			voidTotButton = new System.Windows.Forms.Button();
			closeDocCommOrDirInvoiceButton = new System.Windows.Forms.Button();
			closeManagementDocButton = new System.Windows.Forms.Button();
			openDrawerButton = new System.Windows.Forms.Button();
			printDuplicateReceiptButton = new System.Windows.Forms.Button();
			hideControlPanelButton = new System.Windows.Forms.Button();
			fiscalDailyClosureWithXReportButton = new System.Windows.Forms.Button();
			folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
			retryTimer = new System.Windows.Forms.Timer(components);
			offLineRollReplaceTimer = new System.Windows.Forms.Timer(components);
			AxEpsonFPControl1 = new AxMelreRa.AxEpsonFPControl();
			resetPrinterButton = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.AxEpsonFPControl1)).BeginInit();
			this.SuspendLayout();
			// 
			// programLoopTimer
			// 
			programLoopTimer.Interval = 125;
			// 
			// printerStatusButton
			// 
			printerStatusButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			printerStatusButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			printerStatusButton.ForeColor = System.Drawing.SystemColors.WindowText;
			printerStatusButton.Location = new System.Drawing.Point(376, 320);
			printerStatusButton.Name = "printerStatusButton";
			printerStatusButton.Size = new System.Drawing.Size(128, 40);
			printerStatusButton.TabIndex = 2;
			printerStatusButton.Text = "Stato Stampante";
			printerStatusButton.UseVisualStyleBackColor = false;
			// 
			// setDateTimeButton
			// 
			setDateTimeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			setDateTimeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			setDateTimeButton.ForeColor = System.Drawing.SystemColors.WindowText;
			setDateTimeButton.Location = new System.Drawing.Point(16, 224);
			setDateTimeButton.Name = "setDateTimeButton";
			setDateTimeButton.Size = new System.Drawing.Size(128, 40);
			setDateTimeButton.TabIndex = 3;
			setDateTimeButton.Text = "Impostazione Data e Ora";
			setDateTimeButton.UseVisualStyleBackColor = false;
			// 
			// fiscalDailyClosureButton
			// 
			fiscalDailyClosureButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			fiscalDailyClosureButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			fiscalDailyClosureButton.ForeColor = System.Drawing.SystemColors.WindowText;
			fiscalDailyClosureButton.Location = new System.Drawing.Point(16, 272);
			fiscalDailyClosureButton.Name = "fiscalDailyClosureButton";
			fiscalDailyClosureButton.Size = new System.Drawing.Size(128, 40);
			fiscalDailyClosureButton.TabIndex = 4;
			fiscalDailyClosureButton.Text = "Chiusura Fiscale";
			fiscalDailyClosureButton.UseVisualStyleBackColor = false;
			// 
			// readMPD_DGFE_Button
			// 
			readMPD_DGFE_Button.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			readMPD_DGFE_Button.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			readMPD_DGFE_Button.ForeColor = System.Drawing.SystemColors.WindowText;
			readMPD_DGFE_Button.Location = new System.Drawing.Point(376, 224);
			readMPD_DGFE_Button.Name = "readMPD_DGFE_Button";
			readMPD_DGFE_Button.Size = new System.Drawing.Size(128, 40);
			readMPD_DGFE_Button.TabIndex = 5;
			readMPD_DGFE_Button.Text = "Lettura MPD (DGFE)";
			readMPD_DGFE_Button.UseVisualStyleBackColor = false;
			// 
			// printMPD_DGFE_Button
			// 
			printMPD_DGFE_Button.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			printMPD_DGFE_Button.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			printMPD_DGFE_Button.ForeColor = System.Drawing.SystemColors.WindowText;
			printMPD_DGFE_Button.Location = new System.Drawing.Point(376, 272);
			printMPD_DGFE_Button.Name = "printMPD_DGFE_Button";
			printMPD_DGFE_Button.Size = new System.Drawing.Size(128, 40);
			printMPD_DGFE_Button.TabIndex = 6;
			printMPD_DGFE_Button.Text = "Stampa da MPD (DGFE)";
			printMPD_DGFE_Button.UseVisualStyleBackColor = false;
			// 
			// programExitButton
			// 
			programExitButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			programExitButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			programExitButton.ForeColor = System.Drawing.SystemColors.WindowText;
			programExitButton.Location = new System.Drawing.Point(224, 479);
			programExitButton.Name = "programExitButton";
			programExitButton.Size = new System.Drawing.Size(128, 40);
			programExitButton.TabIndex = 8;
			programExitButton.Text = "Uscita dal Programma";
			programExitButton.UseVisualStyleBackColor = false;
			// 
			// lblSelectedlPrinterIndication
			// 
			lblSelectedlPrinterIndication.BackColor = System.Drawing.Color.Transparent;
			lblSelectedlPrinterIndication.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			lblSelectedlPrinterIndication.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			lblSelectedlPrinterIndication.Location = new System.Drawing.Point(240, 32);
			lblSelectedlPrinterIndication.Name = "lblSelectedlPrinterIndication";
			lblSelectedlPrinterIndication.Size = new System.Drawing.Size(40, 40);
			lblSelectedlPrinterIndication.TabIndex = 9;
			lblSelectedlPrinterIndication.Text = "1";
			lblSelectedlPrinterIndication.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// decPrinterButton
			// 
			decPrinterButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			decPrinterButton.ForeColor = System.Drawing.SystemColors.WindowText;
			decPrinterButton.Location = new System.Drawing.Point(200, 32);
			decPrinterButton.Name = "decPrinterButton";
			decPrinterButton.Size = new System.Drawing.Size(40, 40);
			decPrinterButton.TabIndex = 10;
			decPrinterButton.Text = "<<";
			decPrinterButton.UseVisualStyleBackColor = false;
			// 
			// incPrinterButton
			// 
			incPrinterButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			incPrinterButton.ForeColor = System.Drawing.SystemColors.WindowText;
			incPrinterButton.Location = new System.Drawing.Point(280, 32);
			incPrinterButton.Name = "incPrinterButton";
			incPrinterButton.Size = new System.Drawing.Size(40, 40);
			incPrinterButton.TabIndex = 11;
			incPrinterButton.Text = ">>";
			incPrinterButton.UseVisualStyleBackColor = false;
			// 
			// lblPrinterNumberSelectionText
			// 
			lblPrinterNumberSelectionText.BackColor = System.Drawing.Color.Transparent;
			lblPrinterNumberSelectionText.Font = new System.Drawing.Font("Microsoft Sans Serif", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			lblPrinterNumberSelectionText.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			lblPrinterNumberSelectionText.Location = new System.Drawing.Point(168, 8);
			lblPrinterNumberSelectionText.Name = "lblPrinterNumberSelectionText";
			lblPrinterNumberSelectionText.Size = new System.Drawing.Size(184, 24);
			lblPrinterNumberSelectionText.TabIndex = 12;
			lblPrinterNumberSelectionText.Text = "Selezione Stampante";
			lblPrinterNumberSelectionText.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// lblTime
			// 
			lblTime.BackColor = System.Drawing.Color.Transparent;
			lblTime.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			lblTime.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			lblTime.Location = new System.Drawing.Point(12, 487);
			lblTime.Name = "lblTime";
			lblTime.Size = new System.Drawing.Size(200, 32);
			lblTime.TabIndex = 13;
			lblTime.Text = "28/01/2021 09.00.00";
			lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// enableManagementButton
			// 
			enableManagementButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			enableManagementButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			enableManagementButton.ForeColor = System.Drawing.SystemColors.WindowText;
			enableManagementButton.Location = new System.Drawing.Point(376, 479);
			enableManagementButton.Name = "enableManagementButton";
			enableManagementButton.Size = new System.Drawing.Size(128, 40);
			enableManagementButton.TabIndex = 14;
			enableManagementButton.Text = "Abilita Comandi";
			enableManagementButton.UseVisualStyleBackColor = false;
			// 
			// dgfeListBox
			// 
			dgfeListBox.Font = new System.Drawing.Font("Courier New", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			dgfeListBox.ItemHeight = 16;
			dgfeListBox.Location = new System.Drawing.Point(50, 112);
			dgfeListBox.Name = "dgfeListBox";
			dgfeListBox.Size = new System.Drawing.Size(420, 228);
			dgfeListBox.TabIndex = 15;
			// 
			// stopDgfeButton
			// 
			stopDgfeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			stopDgfeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			stopDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText;
			stopDgfeButton.Location = new System.Drawing.Point(160, 376);
			stopDgfeButton.Name = "stopDgfeButton";
			stopDgfeButton.Size = new System.Drawing.Size(96, 42);
			stopDgfeButton.TabIndex = 16;
			stopDgfeButton.Text = "Interrompi";
			stopDgfeButton.UseVisualStyleBackColor = false;
			// 
			// saveDgfeButton
			// 
			saveDgfeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			saveDgfeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			saveDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText;
			saveDgfeButton.Location = new System.Drawing.Point(264, 376);
			saveDgfeButton.Name = "saveDgfeButton";
			saveDgfeButton.Size = new System.Drawing.Size(96, 42);
			saveDgfeButton.TabIndex = 17;
			saveDgfeButton.Text = "Salva";
			saveDgfeButton.UseVisualStyleBackColor = false;
			// 
			// exitMPD_DGFE_Button
			// 
			exitMPD_DGFE_Button.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			exitMPD_DGFE_Button.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			exitMPD_DGFE_Button.ForeColor = System.Drawing.SystemColors.WindowText;
			exitMPD_DGFE_Button.Location = new System.Drawing.Point(368, 376);
			exitMPD_DGFE_Button.Name = "exitMPD_DGFE_Button";
			exitMPD_DGFE_Button.Size = new System.Drawing.Size(96, 42);
			exitMPD_DGFE_Button.TabIndex = 18;
			exitMPD_DGFE_Button.Text = "Chiudi MPD (DGFE)";
			exitMPD_DGFE_Button.UseVisualStyleBackColor = false;
			// 
			// suspendDgfeButton
			// 
			suspendDgfeButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			suspendDgfeButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			suspendDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText;
			suspendDgfeButton.Location = new System.Drawing.Point(56, 376);
			suspendDgfeButton.Name = "suspendDgfeButton";
			suspendDgfeButton.Size = new System.Drawing.Size(96, 42);
			suspendDgfeButton.TabIndex = 19;
			suspendDgfeButton.Text = "Sospendi";
			suspendDgfeButton.UseVisualStyleBackColor = false;
			// 
			// lblMPD_DGFE_ReadStatus
			// 
			lblMPD_DGFE_ReadStatus.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			lblMPD_DGFE_ReadStatus.ForeColor = System.Drawing.SystemColors.WindowText;
			lblMPD_DGFE_ReadStatus.Location = new System.Drawing.Point(50, 344);
			lblMPD_DGFE_ReadStatus.Name = "lblMPD_DGFE_ReadStatus";
			lblMPD_DGFE_ReadStatus.Size = new System.Drawing.Size(420, 24);
			lblMPD_DGFE_ReadStatus.TabIndex = 20;
			lblMPD_DGFE_ReadStatus.Text = "Lettura MPD (DGFE) In Corso";
			lblMPD_DGFE_ReadStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// lbMPD_DGFE_ReadReq
			// 
			lbMPD_DGFE_ReadReq.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			lbMPD_DGFE_ReadReq.ForeColor = System.Drawing.SystemColors.WindowText;
			lbMPD_DGFE_ReadReq.Location = new System.Drawing.Point(50, 56);
			lbMPD_DGFE_ReadReq.Name = "lbMPD_DGFE_ReadReq";
			lbMPD_DGFE_ReadReq.Size = new System.Drawing.Size(420, 48);
			lbMPD_DGFE_ReadReq.TabIndex = 21;
			lbMPD_DGFE_ReadReq.Text = "Lettura MPD (DGFE) In Corso";
			lbMPD_DGFE_ReadReq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// saveFileDialog
			// 
			saveFileDialog.DefaultExt = "gfe";
			// 
			// notifyIcon
			// 
			notifyIcon.Icon = (System.Drawing.Icon)resources.GetObject("notifyIcon.Icon");
			notifyIcon.Text = "LannoLia";
			// 
			// lblControlPanelWarning
			// 
			lblControlPanelWarning.BackColor = System.Drawing.Color.Transparent;
			lblControlPanelWarning.Font = new System.Drawing.Font("Arial", 14.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			lblControlPanelWarning.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			lblControlPanelWarning.Location = new System.Drawing.Point(152, 152);
			lblControlPanelWarning.Name = "lblControlPanelWarning";
			lblControlPanelWarning.Size = new System.Drawing.Size(216, 136);
			lblControlPanelWarning.TabIndex = 24;
			lblControlPanelWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// readDailyTotalButton
			// 
			readDailyTotalButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			readDailyTotalButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			readDailyTotalButton.ForeColor = System.Drawing.SystemColors.WindowText;
			readDailyTotalButton.Location = new System.Drawing.Point(376, 128);
			readDailyTotalButton.Name = "readDailyTotalButton";
			readDailyTotalButton.Size = new System.Drawing.Size(128, 40);
			readDailyTotalButton.TabIndex = 26;
			readDailyTotalButton.Text = "Lettura Totale Giornaliero";
			readDailyTotalButton.UseVisualStyleBackColor = false;
			// 
			// voidTotButton
			// 
			voidTotButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			voidTotButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			voidTotButton.ForeColor = System.Drawing.SystemColors.WindowText;
			voidTotButton.Location = new System.Drawing.Point(16, 80);
			voidTotButton.Name = "voidTotButton";
			voidTotButton.Size = new System.Drawing.Size(128, 40);
			voidTotButton.TabIndex = 27;
			voidTotButton.Text = "Annulla Doc. Comm. / Fatt. Dir.";
			voidTotButton.UseVisualStyleBackColor = false;
			// 
			// closeDocCommOrDirInvoiceButton
			// 
			closeDocCommOrDirInvoiceButton.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
			closeDocCommOrDirInvoiceButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			closeDocCommOrDirInvoiceButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			closeDocCommOrDirInvoiceButton.ForeColor = System.Drawing.SystemColors.WindowText;
			closeDocCommOrDirInvoiceButton.Location = new System.Drawing.Point(16, 128);
			closeDocCommOrDirInvoiceButton.Name = "closeDocCommOrDirInvoiceButton";
			closeDocCommOrDirInvoiceButton.Size = new System.Drawing.Size(128, 40);
			closeDocCommOrDirInvoiceButton.TabIndex = 28;
			closeDocCommOrDirInvoiceButton.Text = "Chiudi Doc. Comm. / Fatt. Dir.";
			closeDocCommOrDirInvoiceButton.UseVisualStyleBackColor = false;
			// 
			// closeManagementDocButton
			// 
			closeManagementDocButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			closeManagementDocButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			closeManagementDocButton.ForeColor = System.Drawing.SystemColors.WindowText;
			closeManagementDocButton.Location = new System.Drawing.Point(16, 176);
			closeManagementDocButton.Name = "closeManagementDocButton";
			closeManagementDocButton.Size = new System.Drawing.Size(128, 40);
			closeManagementDocButton.TabIndex = 30;
			closeManagementDocButton.Text = "Chiudi Doc. Gestionale";
			closeManagementDocButton.UseVisualStyleBackColor = false;
			// 
			// openDrawerButton
			// 
			openDrawerButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			openDrawerButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			openDrawerButton.ForeColor = System.Drawing.SystemColors.WindowText;
			openDrawerButton.Location = new System.Drawing.Point(376, 80);
			openDrawerButton.Name = "openDrawerButton";
			openDrawerButton.Size = new System.Drawing.Size(128, 40);
			openDrawerButton.TabIndex = 32;
			openDrawerButton.Text = "Apertura Cassetto";
			openDrawerButton.UseVisualStyleBackColor = false;
			// 
			// printDuplicateReceiptButton
			// 
			printDuplicateReceiptButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			printDuplicateReceiptButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			printDuplicateReceiptButton.ForeColor = System.Drawing.SystemColors.WindowText;
			printDuplicateReceiptButton.Location = new System.Drawing.Point(376, 176);
			printDuplicateReceiptButton.Name = "printDuplicateReceiptButton";
			printDuplicateReceiptButton.Size = new System.Drawing.Size(128, 40);
			printDuplicateReceiptButton.TabIndex = 34;
			printDuplicateReceiptButton.Text = "Ristampa Ultimo Doc. Comm.";
			printDuplicateReceiptButton.UseVisualStyleBackColor = false;
			// 
			// hideControlPanelButton
			// 
			hideControlPanelButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			hideControlPanelButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			hideControlPanelButton.ForeColor = System.Drawing.SystemColors.WindowText;
			hideControlPanelButton.Location = new System.Drawing.Point(376, 433);
			hideControlPanelButton.Name = "hideControlPanelButton";
			hideControlPanelButton.Size = new System.Drawing.Size(128, 40);
			hideControlPanelButton.TabIndex = 35;
			hideControlPanelButton.Text = "Nascondi";
			hideControlPanelButton.UseVisualStyleBackColor = false;
			// 
			// fiscalDailyClosureWithXReportButton
			// 
			fiscalDailyClosureWithXReportButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			fiscalDailyClosureWithXReportButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			fiscalDailyClosureWithXReportButton.ForeColor = System.Drawing.SystemColors.WindowText;
			fiscalDailyClosureWithXReportButton.Location = new System.Drawing.Point(16, 320);
			fiscalDailyClosureWithXReportButton.Name = "fiscalDailyClosureWithXReportButton";
			fiscalDailyClosureWithXReportButton.Size = new System.Drawing.Size(128, 40);
			fiscalDailyClosureWithXReportButton.TabIndex = 39;
			fiscalDailyClosureWithXReportButton.Text = "Chiusura Fiscale con Finanziario";
			fiscalDailyClosureWithXReportButton.UseVisualStyleBackColor = false;
			// 
			// AxEpsonFPControl1
			// 
			AxEpsonFPControl1.Enabled = true;
			AxEpsonFPControl1.Location = new System.Drawing.Point(19, 15);
			AxEpsonFPControl1.Name = "AxEpsonFPControl1";
			AxEpsonFPControl1.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("AxEpsonFPControl1.OcxState")));
			AxEpsonFPControl1.Size = new System.Drawing.Size(66, 33);
			AxEpsonFPControl1.TabIndex = 42;
			// 
			// resetPrinterButton
			// 
			resetPrinterButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
			resetPrinterButton.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			resetPrinterButton.ForeColor = System.Drawing.SystemColors.WindowText;
			resetPrinterButton.Location = new System.Drawing.Point(376, 368);
			resetPrinterButton.Name = "resetPrinterButton";
			resetPrinterButton.Size = new System.Drawing.Size(128, 40);
			resetPrinterButton.TabIndex = 43;
			resetPrinterButton.Text = "Reset Stampante";
			resetPrinterButton.UseVisualStyleBackColor = false;
			// 
			// form01_Main
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
			this.BackColor = System.Drawing.Color.White;
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = new System.Drawing.Size(527, 541);
			this.ControlBox = false;
			this.Controls.Add(this.resetPrinterButton);
			this.Controls.Add(this.AxEpsonFPControl1);
			this.Controls.Add(this.fiscalDailyClosureWithXReportButton);
			this.Controls.Add(this.hideControlPanelButton);
			this.Controls.Add(this.printDuplicateReceiptButton);
			this.Controls.Add(this.openDrawerButton);
			this.Controls.Add(this.closeManagementDocButton);
			this.Controls.Add(this.closeDocCommOrDirInvoiceButton);
			this.Controls.Add(this.voidTotButton);
			this.Controls.Add(this.readDailyTotalButton);
			this.Controls.Add(this.lblControlPanelWarning);
			this.Controls.Add(this.lbMPD_DGFE_ReadReq);
			this.Controls.Add(this.lblMPD_DGFE_ReadStatus);
			this.Controls.Add(this.suspendDgfeButton);
			this.Controls.Add(this.exitMPD_DGFE_Button);
			this.Controls.Add(this.saveDgfeButton);
			this.Controls.Add(this.stopDgfeButton);
			this.Controls.Add(this.dgfeListBox);
			this.Controls.Add(this.enableManagementButton);
			this.Controls.Add(this.lblTime);
			this.Controls.Add(this.lblPrinterNumberSelectionText);
			this.Controls.Add(this.incPrinterButton);
			this.Controls.Add(this.decPrinterButton);
			this.Controls.Add(this.lblSelectedlPrinterIndication);
			this.Controls.Add(this.programExitButton);
			this.Controls.Add(this.printMPD_DGFE_Button);
			this.Controls.Add(this.readMPD_DGFE_Button);
			this.Controls.Add(this.fiscalDailyClosureButton);
			this.Controls.Add(this.setDateTimeButton);
			this.Controls.Add(this.printerStatusButton);
			this.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.Name = "form01_Main";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "LannoLia ";
			((System.ComponentModel.ISupportInitialize)(this.AxEpsonFPControl1)).EndInit();
			this.ResumeLayout(false);
		}

		/// <summary>
		/// The Resize and Load handlers are attached before InitializeComponent, so they are in
		/// place before any layout.
		/// </summary>
		public form01_Main()
		{
			// Load is raised when the form is first shown, which happens after this constructor
			// has returned, so Form1_Load can rely on every control that InitializeComponent
			// creates.
			Resize += Form1_Resize;
			Load += Form1_Load;
			//This call is required by the Windows Form Designer.
			InitializeComponent();

		}




		/// <summary>
		/// Reads one printer element's attributes into printerArray[printerNumber]. Parity N, 8
		/// data bits and 1 stop bit are set first, so a missing attribute keeps those values.
		/// configured is reset to false on every parse. Port and Address are stored only after all
		/// attributes are read, because their meaning depends on Communication, which may appear in
		/// any order.
		/// </summary>
		private void parsePrinterSettings(ref XmlReader XmlSettingFile, int printerNumber)
        {
			//Variabili di tipo stringa
			string IP_OrUsb_Address = "";
			// port holds the raw Port attribute until the communication mode is known after the
			// loop. The same text then becomes the COM number for serial or the TCP port for LAN.
			string port = ""; //COM Number | TCP Port | USB Protocol Number


			IP_OrUsb_Address = "";
			Global.printerArray[printerNumber].parity = "N";
			Global.printerArray[printerNumber].dataBit = "8";
			Global.printerArray[printerNumber].stopBit = "1";

			// Parsing degli attributi presenti nel tag.
			if (XmlSettingFile.AttributeCount > 0)
			{ // A tutti i tag files è possibile agganciare un attributo di numero
				while (XmlSettingFile.MoveToNextAttribute())
				{
					// In questo ciclo, dovrebbe transitare al più una volta
					string myKey = XmlSettingFile.Name.ToLower();

					// Names are compared after ToLower on both sides, so 'CashId', 'cashid' and
					// 'CASHID' all reach the same branch. Attribute names that no branch lists are
					// skipped without any message.
					if (string.Compare(myKey, ("installed").ToLower(), false) == 0)
					{
						// An empty value means not installed, and anything other than "true" in
						// any case also counts as false.
						if (string.Compare(XmlSettingFile.Value, "", false) != 0)
							Global.printerArray[printerNumber].Installed = (string.Compare(XmlSettingFile.Value.ToLower(), ("true").ToLower(), false) == 0) ? true : false;
						else
							Global.printerArray[printerNumber].Installed = false;
					}
					else if (string.Compare(myKey, ("CashId").ToLower(), false) == 0)
					{
						// An empty CashId gives 0. A non-numeric value makes ToInteger throw,
						// which leaves the remaining attributes of this element unread and the
						// port and address steps after the loop not run.
						if (string.Compare(XmlSettingFile.Value, "", false) != 0)
							Global.printerArray[printerNumber].cashId = Conversions.ToInteger(XmlSettingFile.Value);
						else
							Global.printerArray[printerNumber].cashId = 0;
					}
					else if (string.Compare(myKey, ("JavaPOSMode").ToLower(), false) == 0)
					{
						// JavaPOSMode is stored as text, and an empty value is replaced by the
						// string "0".
						if (string.Compare(XmlSettingFile.Value, "", false) != 0)
							Global.printerArray[printerNumber].JavaPOSMode = XmlSettingFile.Value;
						else
							Global.printerArray[printerNumber].JavaPOSMode = "0";
					}
					else if (string.Compare(myKey, ("Communication").ToLower(), false) == 0)
					{
						// Any value other than SERIAL or USB, compared after upper-casing, selects
						// LAN. For example "lan", "tcp" or an empty value all give LAN.
						if (string.Compare(XmlSettingFile.Value.ToUpper(), "SERIAL", false) == 0)
							Global.printerArray[printerNumber].commModality = Global.enum_CommModality.SERIAL;
						else if (string.Compare(XmlSettingFile.Value.ToUpper(), "USB", false) == 0)
							Global.printerArray[printerNumber].commModality = Global.enum_CommModality.USB;
						else
							Global.printerArray[printerNumber].commModality = Global.enum_CommModality.LAN;
					}
					else if (string.Compare(myKey, ("Port").ToLower(), false) == 0)
					{
						port = XmlSettingFile.Value;
					}
					else if (string.Compare(myKey, ("Address").ToLower(), false) == 0)
					{
						IP_OrUsb_Address = XmlSettingFile.Value;
					}
					else if (string.Compare(myKey, ("BaudRate").ToLower(), false) == 0)
					{
						// BaudRate, DataBit, StopBit and PrinterSerialNumber are stored exactly as
						// written, without any check of their form or range.
						Global.printerArray[printerNumber].baudRate = XmlSettingFile.Value;
					}
					else if (string.Compare(myKey, ("Parity").ToLower(), false) == 0)
					{
						// Only the first letter is kept, for example "Even" becomes "E". An empty
						// value makes Substring throw.
						Global.printerArray[printerNumber].parity = XmlSettingFile.Value.Substring(0, 1);
					}
					else if (string.Compare(myKey, ("DataBit").ToLower(), false) == 0)
					{
						Global.printerArray[printerNumber].dataBit = XmlSettingFile.Value;
					}
					else if (string.Compare(myKey, ("StopBit").ToLower(), false) == 0)
					{
						Global.printerArray[printerNumber].stopBit = XmlSettingFile.Value;
					}
					else if (string.Compare(myKey, ("PrinterSerialNumber").ToLower(), false) == 0)
					{
						Global.printerArray[printerNumber].serialNumber = XmlSettingFile.Value;
					}
				}
			}

			Global.printerArray[printerNumber].configured = false;
			// Serial mode uses Port as the COM number, and LAN uses it as the TCP port. For USB,
			// Port is ignored.
			if (Global.printerArray[printerNumber].commModality == Global.enum_CommModality.SERIAL)
			{
				// When the element has no Communication attribute, commModality keeps whatever
				// value this array entry already held, and that older value decides which of these
				// branches runs.
				Global.printerArray[printerNumber].serialCOMNumber = port;
			}
			else if (Global.printerArray[printerNumber].commModality == Global.enum_CommModality.LAN)
			{
				Global.printerArray[printerNumber].TCPPort = port;
			}

			//In caso lan setta indirizzo IP in caso usb setta indirizzo usb che contiene la relativa stringa di ricerca. In caso di seriale indirizzo irrilevante 
			if (Global.printerArray[printerNumber].commModality == Global.enum_CommModality.LAN)
				Global.printerArray[printerNumber].IPAddress = IP_OrUsb_Address;
			else if (Global.printerArray[printerNumber].commModality == Global.enum_CommModality.USB)
			{
				// For USB the Address text is kept as USBAddress. For serial, neither the Address
				// nor any earlier IP or USB address field is touched here.
				Global.printerArray[printerNumber].USBAddress = IP_OrUsb_Address;
			}
		}


		/// <summary>
		/// Stops the watchdog on logoff or shutdown, so it does not restart this program while the
		/// session ends.
		/// </summary>
		public void Handler_SessionEnding(object sender, Microsoft.Win32.SessionEndingEventArgs e)
		{
			// Both comparisons are evaluated because | does not short-circuit. They read only
			// e.Reason, so the outcome is the same as with ||.
			if (e.Reason == Microsoft.Win32.SessionEndReasons.Logoff | e.Reason == Microsoft.Win32.SessionEndReasons.SystemShutdown)
			{
				killWatchdogProcess();
			}
        }


		/// <summary>
		/// Joins fields that a quote split apart. If a field has an opening single quote and no
		/// closing one after it, the next field is appended to it, rejoined with the first
		/// DitronFieldSeparator character. The field it took from is then blanked, and the same
		/// field is checked again until its quote closes. For example, with fields ["a='x", "y'",
		/// "b=1"], field 0 becomes "a='x" + separator + "y'", field 1 becomes "", and the scan
		/// moves on to "b=1". Fields are merged in place, so the array length never changes and
		/// later code must accept empty entries.
		/// </summary>
		private void winEcrComCommaManagement(ref object[] commandFieldsArray)
		{
			string command;
			int fieldCounter = 0;

			int numberOfFields;

			int numberOfReremainingFields = 0;


			// An empty array makes the first read of field 0 throw. With one field, numberOfFields
			// - 1 is 0, but the check comes after the first pass, so field 0 is still examined
			// once; if it holds an unclosed quote, the append reads field 1 and throws.
			numberOfFields = commandFieldsArray.Length;


			// Index of the next field that can be appended to the current one. It is reset to the
			// field after the current one each time the current field is complete.
			int accodaInCorso = fieldCounter + 1;

			// in questo ciclo si cerca se il campo in esame ha il primo apici aperto.

			while (true)
			{
				// ToString is called on each entry, so a null field makes this line throw.
				command = commandFieldsArray[fieldCounter].ToString();
				int accodamentoDelCampo = command.IndexOf("'");

				if (accodamentoDelCampo >= 0)
				{
					if (accodamentoDelCampo < command.Length)
					{
						// The search restarts just after the first quote, so a closing quote gives
						// a value of zero or more and only a missing closing quote gives -1.
						accodamentoDelCampo = command.Substring(accodamentoDelCampo + 1).IndexOf("'");
					}

					if (accodamentoDelCampo == -1)
					{
						// The appended field must exist. A quote that is never closed keeps
						// pulling in later fields until the index runs past the end of the array.
						command = command + Global.DitronFieldSeparator[0] + commandFieldsArray[accodaInCorso].ToString();
						commandFieldsArray[fieldCounter] = command;
						commandFieldsArray[accodaInCorso] = "";
						// accodaInCorso advances while fieldCounter stays put. A value split over
						// three fields, such as "a='x", "y" and "z'", pulls in "y" and then "z'"
						// before field 0 closes, leaving fields 1 and 2 empty.
						accodaInCorso = accodaInCorso + 1;
					}
					else
					{
						// Fields blanked by a merge are visited later as ordinary fields without a
						// quote and counted by this branch or the one below, so the count that
						// ends the loop includes them.
						numberOfReremainingFields++;
						fieldCounter++;
						accodaInCorso = fieldCounter + 1;
					}
				}
				else
				{
					numberOfReremainingFields++;
					fieldCounter++;
					accodaInCorso = fieldCounter + 1;
				}

				// The loop stops once every field except the last has been accepted. The last
				// field is never checked for an open quote.
				if (numberOfReremainingFields >= numberOfFields - 1)
				{
					break;
				}

			}
		}

		/// <summary>
		/// Splits a text command line into the command word and name=value pairs. On return,
		/// lineCommand holds the first word of field 0, and field 0 keeps whatever follows that
		/// word so it is parsed as a parameter too. parameterNameArray and valueArray must be at
		/// least as long as commandFieldsArray, because they are filled by index.
		/// </summary>
		private void winEcrComDecodeFields(ref string lineCommand, ref object[] commandFieldsArray, ref string[] parameterNameArray, ref string[] valueArray)
		{
			int commandPointer;
			int fieldCounter;

			// lineCommand first receives the whole of field 0 and is cut down to the word before
			// the first space below.
			lineCommand = commandFieldsArray[0].ToString();
			commandPointer = lineCommand.IndexOf(" ");
			// The check is greater than zero rather than zero or more, so a leading space is
			// treated as having no parameters.
			if (commandPointer > 0)
			{
				lineCommand = lineCommand.Substring(0, commandPointer);
				// Field 0 keeps the text from the space on. For example "CMD qty=2" gives
				// lineCommand "CMD" and field 0 " qty=2", whose name is later trimmed to "qty"
				// with value "2".
				commandFieldsArray[0] = commandFieldsArray[0].ToString().Substring(commandPointer);
			}
			else
			{
				// With no space, field 0 is only the command word, so it is emptied rather than
				// parsed as a parameter.
				commandFieldsArray[0] = "";
			}

			// Every field, including what is left of field 0, is parsed into the name and value
			// arrays at the same index it has in commandFieldsArray.
			int startPosizioneIndice = 0;// Parametro vero
			for (fieldCounter = startPosizioneIndice; fieldCounter <= commandFieldsArray.Length - 1; fieldCounter++)
			{
				long endOfFieldPointer;

				// IndexOf works on each field's text. An empty field left by the comma merge gives
				// -1 and is stored as an empty name, and the trim loops below leave it empty.
				commandPointer = commandFieldsArray[fieldCounter].ToString().IndexOf("=");

				// Only an '=' after position 0 marks a value. A field that starts with '=' is kept
				// whole as a name.
				if (commandPointer > 0)
				{
					parameterNameArray[fieldCounter] = commandFieldsArray[fieldCounter].ToString().Substring(0, commandPointer);
					// The value is everything after the first '='. Later '=' characters stay
					// inside the value.
					valueArray[fieldCounter] = commandFieldsArray[fieldCounter].ToString().Substring(commandPointer + 1);

					// elimina eventuali blank presenti prima del contenuto del campo. Se lo spazio è presente in fondo al campo viene mantenuto perchè può far parte del contenuto del campo

					int fieldSpacePointer = 0; // posizione

					// An empty value gives -1 here, so the loop does not run, endOfFieldPointer
					// stays at 0 and Substring(0) returns the empty value unchanged.
					int endOfFieldLoopPointer = valueArray[fieldCounter].Length - 1; // posizione

					for (endOfFieldPointer = fieldSpacePointer; endOfFieldPointer <= endOfFieldLoopPointer; endOfFieldPointer++)
					{
						// Only the space character counts as blank in these loops; tabs and other
						// white space are kept as part of the value.
						if (string.Compare(valueArray[fieldCounter].Substring((int)endOfFieldPointer, 1), " ", false) != 0) // non blank
						{
							break;
						}

					}

					// When the value is all blanks, the loop ends at Length and Substring gives
					// "". The trailing loop then ends at -1 and keeps zero characters.
					valueArray[fieldCounter] = valueArray[fieldCounter].Substring((int)endOfFieldPointer);

					// elimina l'eventuale blank dopo il contenuto del campo

					endOfFieldLoopPointer = valueArray[fieldCounter].Length - 1;

					// The backward loop starts from the last character of the value that has
					// already been trimmed on the left, and stops at the last non-blank character.
					for (endOfFieldPointer = endOfFieldLoopPointer; endOfFieldPointer >= 0; endOfFieldPointer--)
					{
						if (string.Compare(valueArray[fieldCounter].Substring((int)endOfFieldPointer, 1), " ", false) != 0) // non blank
						{
							break;
						}

					}

					// Example: the value "  abc  " becomes "abc" after both trims.
					valueArray[fieldCounter] = valueArray[fieldCounter].Substring(0, (int)endOfFieldPointer + 1);

					// Code page conversion runs only after trimming, so characters it maps are
					// never removed as blanks.
					if (Global.convertToFromCodePage437)
					{
						// Conversion is applied to values only. Parameter names are never
						// converted, so a name keeps its original characters when matched by
						// callers.
						valueArray[fieldCounter] = convertToCP437(valueArray[fieldCounter]);
					}

				}
				else
				{
					// A field without '=' is kept as a name only, and its valueArray entry is left
					// as it was.
					parameterNameArray[fieldCounter] = commandFieldsArray[fieldCounter].ToString();
				}


				// elimina eventuali blank presenti prima del contenuto del campo. Se lo spazio è presente in fondo al campo viene mantenuto perchè può far parte del contenuto del campo
				int startOfFieldPointer = 0; // posizione della parola

				int commandFieldsSpacePointer = parameterNameArray[fieldCounter].Length - 1; // posizione delle parole

				for (endOfFieldPointer = startOfFieldPointer; endOfFieldPointer <= commandFieldsSpacePointer; endOfFieldPointer++)
				{
					if (string.Compare(parameterNameArray[fieldCounter].Substring((int)endOfFieldPointer, 1), " ", false) != 0) // non blank
					{
						break;
					}

				}

				// Names are trimmed the same way as values, in both directions. An all-blank name
				// becomes "".
				parameterNameArray[fieldCounter] = parameterNameArray[fieldCounter].Substring((int)endOfFieldPointer);

				// elimina gli eventuali blank dopo il contenuto del campo

				commandFieldsSpacePointer = parameterNameArray[fieldCounter].Length - 1; // posizione

				for (endOfFieldPointer = commandFieldsSpacePointer; endOfFieldPointer >= 0; endOfFieldPointer--)
				{
					if (string.Compare(parameterNameArray[fieldCounter].Substring((int)endOfFieldPointer, 1), " ", false) != 0) // non blank
					{
						break;
					}
				}

				parameterNameArray[fieldCounter] = parameterNameArray[fieldCounter].Substring(0, (int)endOfFieldPointer + 1);
			}
		}

		/// <summary>
		/// Maps single Unicode characters to their code page 437 byte values, returned as chars 128
		/// to 175 and 224 to 255. The box-drawing range 176 to 223 has no mapping. Any character
		/// not listed is copied unchanged. Each character is compared one at a time, so the cost
		/// grows with text length times the number of branches.
		/// </summary>
		private string convertToCP437(string inputText)
		{
			int inputCharCounter;
			// outputText grows by one string concatenation per character, so each input character
			// allocates a new string.
			string outputText = "";
			// An empty input skips the loop and returns an empty string. A null input makes the
			// Length read throw.
			for (inputCharCounter = 0; inputCharCounter <= inputText.Length - 1; inputCharCounter++)
			{
				//character substitution
				if (inputText.Substring((int)inputCharCounter, 1) == "Ç")
				{
					// Strings.Chr maps codes above 127 through the system's ANSI code page, so the
					// char stored for 128 depends on that setting. convertFromCP437 builds its
					// comparison values with the same Chr calls, so the two methods match each
					// other on the same machine.
					outputText = outputText + Strings.Chr(128);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ü")
				{
					outputText = (string)(outputText + Strings.Chr(129));
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "é")
				{
					outputText = outputText + Strings.Chr(130);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "â")
				{
					outputText = outputText + Strings.Chr(131);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ä")
				{
					outputText = outputText + Strings.Chr(132);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "à")
				{
					outputText = outputText + Strings.Chr(133);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "å")
				{
					outputText = outputText + Strings.Chr(134);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ç")
				{
					outputText = outputText + Strings.Chr(135);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ê")
				{
					outputText = outputText + Strings.Chr(136);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ë")
				{
					outputText = outputText + Strings.Chr(137);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "è")
				{
					outputText = outputText + Strings.Chr(138);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ï")
				{
					outputText = outputText + Strings.Chr(139);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "î")
				{
					outputText = outputText + Strings.Chr(140);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ì")
				{
					outputText = outputText + Strings.Chr(141);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Ä")
				{
					outputText = outputText + Strings.Chr(142);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Å")
				{
					outputText = (string)(outputText + Strings.Chr(143));
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "É")
				{
					outputText = (string)(outputText + Strings.Chr(144));
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "æ")
				{
					outputText = outputText + Strings.Chr(145);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Æ")
				{
					outputText = outputText + Strings.Chr(146);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ô")
				{
					outputText = outputText + Strings.Chr(147);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ö")
				{
					outputText = outputText + Strings.Chr(148);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ò")
				{
					outputText = outputText + Strings.Chr(149);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "û")
				{
					outputText = outputText + Strings.Chr(150);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ù")
				{
					outputText = outputText + Strings.Chr(151);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ÿ")
				{
					outputText = outputText + Strings.Chr(152);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Ö")
				{
					outputText = outputText + Strings.Chr(153);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Ü")
				{
					outputText = outputText + Strings.Chr(154);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "¢")
				{
					outputText = outputText + Strings.Chr(155);
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == "£" | (string)inputText.Substring((int)inputCharCounter, 1) == "€")
				{
					// Both £ and € map to 156. convertFromCP437 turns 156 back into €, so a £ that
					// goes out and comes back is returned as €.
					outputText = outputText + Strings.Chr(156);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "¥")
				{
					outputText = outputText + Strings.Chr(157);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "₧")
				{
					outputText = outputText + Strings.Chr(158);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ƒ")
				{
					outputText = outputText + Strings.Chr(159);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "á")
				{
					outputText = outputText + Strings.Chr(160);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "í")
				{
					outputText = outputText + Strings.Chr(161);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ó")
				{
					outputText = outputText + Strings.Chr(162);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ú")
				{
					outputText = outputText + Strings.Chr(163);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ñ")
				{
					outputText = outputText + Strings.Chr(164);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Ñ")
				{
					outputText = outputText + Strings.Chr(165);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ª")
				{
					outputText = outputText + Strings.Chr(166);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "º")
				{
					outputText = outputText + Strings.Chr(167);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "¿")
				{
					outputText = outputText + Strings.Chr(168);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "⌐")
				{
					outputText = outputText + Strings.Chr(169);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "¬")
				{
					outputText = outputText + Strings.Chr(170);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "½")
				{
					outputText = outputText + Strings.Chr(171);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "¼")
				{
					outputText = outputText + Strings.Chr(172);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "¡")
				{
					outputText = outputText + Strings.Chr(173);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "«")
				{
					outputText = outputText + Strings.Chr(174);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "»")
				{
					outputText = outputText + Strings.Chr(175);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "α")
				{
					// After 175 the table continues at 224. Unicode characters whose code page 437
					// position would be 176 to 223 have no branch and fall through to the copy
					// below.
					outputText = outputText + Strings.Chr(224);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ß")
				{
					outputText = outputText + Strings.Chr(225);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Γ")
				{
					outputText = outputText + Strings.Chr(226);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "π")
				{
					outputText = outputText + Strings.Chr(227);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Σ")
				{
					outputText = outputText + Strings.Chr(228);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "σ")
				{
					outputText = outputText + Strings.Chr(229);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "µ")
				{
					outputText = outputText + Strings.Chr(230);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "τ")
				{
					outputText = outputText + Strings.Chr(231);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Φ")
				{
					outputText = outputText + Strings.Chr(232);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Θ")
				{
					outputText = outputText + Strings.Chr(233);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "Ω")
				{
					outputText = outputText + Strings.Chr(234);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "δ")
				{
					outputText = outputText + Strings.Chr(235);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "∞")
				{
					outputText = outputText + Strings.Chr(236);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "φ")
				{
					outputText = outputText + Strings.Chr(237);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ε")
				{
					outputText = outputText + Strings.Chr(238);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "∩")
				{
					outputText = outputText + Strings.Chr(239);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "≡")
				{
					outputText = outputText + Strings.Chr(240);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "±")
				{
					outputText = outputText + Strings.Chr(241);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "≥")
				{
					outputText = outputText + Strings.Chr(242);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "≤")
				{
					outputText = outputText + Strings.Chr(243);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "⌠")
				{
					outputText = outputText + Strings.Chr(244);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "⌡")
				{
					outputText = outputText + Strings.Chr(245);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "÷")
				{
					outputText = outputText + Strings.Chr(246);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "≈")
				{
					outputText = outputText + Strings.Chr(247);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "°")
				{
					outputText = outputText + Strings.Chr(248);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "∙")
				{
					outputText = outputText + Strings.Chr(249);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "·")
				{
					outputText = outputText + Strings.Chr(250);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "√")
				{
					outputText = outputText + Strings.Chr(251);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "ⁿ")
				{
					outputText = outputText + Strings.Chr(252);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "²")
				{
					outputText = outputText + Strings.Chr(253);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "■")
				{
					outputText = outputText + Strings.Chr(254);
				}
				else if (inputText.Substring((int)inputCharCounter, 1) == "◙")
				{
					outputText = outputText + Strings.Chr(255);
				}
				else // no character substitution
				{
					// Characters without a branch, including plain ASCII letters and digits, are
					// copied one at a time without change.
					outputText = outputText + inputText.Substring((int)inputCharCounter, 1);
				}

			}

			return outputText;
		}
		/// <summary>
		/// Reverse of convertToCP437. It is applied to text that has already been turned into chars
		/// 128 to 255, and every listed code becomes a single Unicode character again.
		/// </summary>
		private string convertFromCP437(string inputText)
		{
			int inputCharCounter;
			string outputText = "";
			for (inputCharCounter = 0; inputCharCounter <= inputText.Length - 1; inputCharCounter++)
			{
				//character substitution
				if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(128)))
				{
					// Each comparison rebuilds the Chr value as a string for every character, so a
					// match uses exactly the same code-page mapping as convertToCP437.
					outputText = outputText + "Ç";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(129)))
				{
					outputText = outputText + "ü";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(130)))
				{
					outputText = outputText + "é";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(131)))
				{
					outputText = outputText + "â";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(132)))
				{
					outputText = outputText + "ä";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(133)))
				{
					outputText = outputText + "à";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(134)))
				{
					outputText = outputText + "å";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(135)))
				{
					outputText = outputText + "ç";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(136)))
				{
					outputText = outputText + "ê";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(137)))
				{
					outputText = outputText + "ë";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(138)))
				{
					outputText = outputText + "è";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(139)))
				{
					outputText = outputText + "ï";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(140)))
				{
					outputText = outputText + "î";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(141)))
				{
					outputText = outputText + "ì";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(142)))
				{
					outputText = outputText + "Ä";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(143)))
				{
					outputText = outputText + "Å";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(144)))
				{
					outputText = outputText + "É";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(145)))
				{
					outputText = outputText + "æ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(146)))
				{
					outputText = outputText + "Æ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(147)))
				{
					outputText = outputText + "ô";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(148)))
				{
					outputText = outputText + "ö";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(149)))
				{
					outputText = outputText + "ò";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(150)))
				{
					outputText = outputText + "û";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(151)))
				{
					outputText = outputText + "ù";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(152)))
				{
					outputText = outputText + "ÿ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(153)))
				{
					outputText = outputText + "Ö";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(154)))
				{
					outputText = outputText + "Ü";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(155)))
				{
					outputText = outputText + "¢";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(156)))
				{
					// 156 is always turned into €, the one character produced for that code.
					outputText = outputText + "€";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(157)))
				{
					outputText = outputText + "¥";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(158)))
				{
					outputText = outputText + "₧";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(159)))
				{
					outputText = outputText + "ƒ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(160)))
				{
					outputText = outputText + "á";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(161)))
				{
					outputText = outputText + "í";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(162)))
				{
					outputText = outputText + "ó";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(163)))
				{
					outputText = outputText + "ú";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(164)))
				{
					outputText = outputText + "ñ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(165)))
				{
					outputText = outputText + "Ñ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(166)))
				{
					outputText = outputText + "ª";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(167)))
				{
					outputText = outputText + "º";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(168)))
				{
					outputText = outputText + "¿";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(169)))
				{
					outputText = outputText + "⌐";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(170)))
				{
					outputText = outputText + "¬";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(171)))
				{
					outputText = outputText + "½";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(172)))
				{
					outputText = outputText + "¼";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(173)))
				{
					outputText = outputText + "¡";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(174)))
				{
					outputText = outputText + "«";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(175)))
				{
					outputText = outputText + "»";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(224)))
				{
					outputText = outputText + "α";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(225)))
				{
					outputText = outputText + "ß";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(226)))
				{
					outputText = outputText + "Γ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(227)))
				{
					outputText = outputText + "π";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(228)))
				{
					outputText = outputText + "Σ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(229)))
				{
					outputText = outputText + "σ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(230)))
				{
					outputText = outputText + "µ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(231)))
				{
					outputText = outputText + "τ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(232)))
				{
					outputText = outputText + "Φ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(233)))
				{
					outputText = outputText + "Θ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(234)))
				{
					outputText = outputText + "Ω";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(235)))
				{
					outputText = outputText + "δ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(236)))
				{
					outputText = outputText + "∞";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(237)))
				{
					outputText = outputText + "φ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(238)))
				{
					outputText = outputText + "ε";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(239)))
				{
					outputText = outputText + "∩";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(240)))
				{
					outputText = outputText + "≡";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(241)))
				{
					outputText = outputText + "±";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(242)))
				{
					outputText = outputText + "≥";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(243)))
				{
					outputText = outputText + "≤";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(244)))
				{
					outputText = outputText + "⌠";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(245)))
				{
					outputText = outputText + "⌡";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(246)))
				{
					outputText = outputText + "÷";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(247)))
				{
					outputText = outputText + "≈";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(248)))
				{
					outputText = outputText + "°";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(249)))
				{
					outputText = outputText + "∙";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(250)))
				{
					outputText = outputText + "·";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(251)))
				{
					outputText = outputText + "√";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(252)))
				{
					outputText = outputText + "ⁿ";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(253)))
				{
					outputText = outputText + "²";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(254)))
				{
					outputText = outputText + "■";
				}
				else if ((string)inputText.Substring((int)inputCharCounter, 1) == Conversions.ToString(Strings.Chr(255)))
				{
					outputText = outputText + "◙";
				}
				else // no character substitution
				{
					// Any character that does not match one of the listed codes is copied
					// unchanged, so text below 128 comes back exactly as given.
					outputText = outputText + inputText.Substring((int)inputCharCounter, 1);
				}

			}

			return outputText;
		}

		private void programExitButton_Click(Object sender, System.EventArgs e)
		{
			// The press is logged before applicationExit runs, so the log entry is written before
			// any shutdown step begins.
			if (Global.LannoLiaLogFileEnabled)
			{
				log_LannoLiaFileWrite("Pulsante " + programExitButton.Text + " premuto.", false);
			}


			applicationExit();

		}

		/// <summary>
		/// Temporizzatore per il retry di operazioni nel caso in cui la stampante non sia ad inizio scontrino (sequenza errata)
		/// Prima ancora di effettuare un retry ad operazioni XML. Usato però generalmente in tutti i tipi di retry.
		/// </summary>
		/// <remarks></remarks>
		private void waitBeforeRetry(int waitTime)
        {

			// A zero or negative wait falls back to WAIT_BEFORE_RETRY_ON_ERROR. For example
			// waitBeforeRetry(0) waits 2000 ms, while waitBeforeRetry(500) waits 500 ms.
			if (waitTime > 0)
			{
				retryTimer.Interval = waitTime;
			}
			else
			{
				retryTimer.Interval = WAIT_BEFORE_RETRY_ON_ERROR;
			}

			if (Global.LannoLiaLogFileEnabled)
			{
				// The log entry reports the interval that is actually used, after the fallback has
				// been applied.
				log_LannoLiaFileWrite("Attesa di " + Conversions.ToString(retryTimer.Interval) + "mS prima di retry", false);
			}


			// The wait ends only when retryTimer.Enabled becomes false. The timer's Tick goes to
			// retryTimer_Tick, attached in the retryTimer setter above.
			retryTimer.Enabled = true;

			retryTimer.Start();

			do
			{
				// DoEvents keeps pumping messages, so the timer's Tick can fire on this same UI
				// thread. It also lets button clicks and other timer ticks run in the middle of
				// this wait, so those handlers can start while a retry is pending.
				System.Windows.Forms.Application.DoEvents();
			}
			while (retryTimer.Enabled);


			// Disables the timer again so a later call starts from a stopped state.
			retryTimer.Enabled = false;

			retryTimer.Stop();


		}




		/// <summary>
		/// Clears the Tag on each tick. Code that reads the Tag can treat 0 as meaning the interval
		/// has passed.
		/// </summary>
		private void offLineRollReplaceTimer_Tick(System.Object sender, System.EventArgs e)
		{
			offLineRollReplaceTimer.Tag = 0;
		}



		/// <summary>
		/// Appends one crash entry under CommonApplicationData\EPSON\LannoLia. When the log
		/// reaches 1024000 bytes it is renamed to .old, replacing any earlier .old file, and a new
		/// log with a header is started. So at most about two files of this size are kept.
		/// </summary>
		public void log_CrashFileManagement(int functionCode, int errorCode, string errorDescription)
		{
			string logFileName, crashString;
			string fileName = "LannoLiaCrashLog";
			crashString = ".txt";

			// CommonApplicationData is shared by all users of the machine, so every account that
			// runs the program writes to the same crash log.
			string logDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData);

			logDir = logDir + "\\EPSON\\LannoLia";

			if (!(System.IO.Directory.Exists(logDir)))
			{
				// CreateDirectory also builds any missing parent folders, so one call is enough
				// for the nested path.
				System.IO.Directory.CreateDirectory(logDir);
			}


			logDir = logDir + "\\";


			logFileName = logDir + fileName + crashString;

			// 1024000 bytes is 1000 times 1024.
			long maxLogFileLength = 1024000;

			if (System.IO.File.Exists(logFileName))
			{
				System.IO.FileInfo fi = new System.IO.FileInfo(logFileName);

				// The size is checked before the new entry is written, so the file can pass the
				// limit by the last entry and is rotated only on the following call.
				if (fi.Length >= maxLogFileLength)
				{
					// This existence check uses a double backslash, because logDir already ends
					// with one. The Kill and Rename calls build the path with a single backslash.
					if (System.IO.File.Exists(logDir + "\\" + fileName + ".old"))
					{
						Microsoft.VisualBasic.FileSystem.Kill(logDir + fileName + ".old");
					}

					// Rename throws when the target already exists, which is why any older .old
					// file is deleted first.
					Microsoft.VisualBasic.FileSystem.Rename(logFileName, logDir + fileName + ".old");
				}
			}

			System.IO.StreamWriter sw;

			if (!(System.IO.File.Exists(logFileName)))
			{
				// CreateText starts an empty file; the header records the moment the file was
				// made, using the local clock.
				sw = System.IO.File.CreateText(logFileName);

				sw.WriteLine("*********************************************");
				sw.WriteLine("***** LannoLia Crash Log File *******");
				sw.WriteLine("***** File Created: " + Conversions.ToString(System.DateTime.Now));
				sw.WriteLine("*********************************************");

				sw.Close();
			}


			// The header is written and closed first, then the file is reopened for append, so
			// every entry follows a header even in a new file.
			sw = System.IO.File.AppendText(logFileName);

			// Each entry is four lines: version and time, function code, error number with
			// description, and a separator line.
			sw.WriteLine("* LannoLia " + Global.LannoLiaVersion + " Crashed: " + Conversions.ToString(System.DateTime.Now));
			sw.WriteLine("* Function Code: " + functionCode.ToString());
			sw.WriteLine("* Error Code: " + errorCode.ToString() + " - Description: " + errorDescription);
			sw.WriteLine("*********************************************");

			sw.Close();

			// Logging is skipped when the crash came from the log writer itself, which avoids an
			// endless crash-and-log loop.
			if (Global.LannoLiaLogFileEnabled & !(functionCode == ERROR_LannoLiaLogFileManagement))
			{
				log_LannoLiaFileWrite("Crash LannoLia. Per info aprire file " + logFileName, false);
			}

		}

		// Parameters used for return values of local functions

		private struct struct_OPERATION_RESULT
		{
			public int receiptResult;
			public int statusResult;
			public int OcxReturnValue;
			public int printerResult;
			/// <summary>
			/// Method name and parameters of the driver call, kept with the result so the call can
			/// be logged or retried.
			/// </summary>
			public string OcxMethod;
			public object[] OcxParameters;
			public bool RTDocDiAnnulloAuto;
		}

		/// <summary>
		/// Returns a result whose counters and flag are zeroed and whose method name is empty.
		/// parametersArray must be an object[], because it is cast directly and no copy is made.
		/// </summary>
		private form01_Main.struct_OPERATION_RESULT prepareOperationResult(object parametersArray)
		{
			// default already gives zeros, false and a null array reference, so the explicit
			// assignments below change only OcxMethod, from null to an empty string, and store the
			// parameter array.
			form01_Main.struct_OPERATION_RESULT operationResult = default(form01_Main.struct_OPERATION_RESULT);
			operationResult.receiptResult = 0;
			operationResult.statusResult = 0;
			operationResult.OcxReturnValue = 0;
			operationResult.printerResult = 0;
			operationResult.OcxMethod = "";
			// A null argument casts to a null array without error, while any object that is not an
			// object array throws InvalidCastException.
			operationResult.OcxParameters = (object[])parametersArray;
			operationResult.RTDocDiAnnulloAuto = false;
			return operationResult;
		}
		// ----------------------------------------------------------------------------------

		private Global.struct_INPUT_AND_CHECK_FILE_CHARACTERISTICS prepareInputAndCheckFileCharacteristics()
		{
			// Gives a blank description of an input file: TXT_FILE type, printer 0, and empty
			// strings where default would leave null.
			Global.struct_INPUT_AND_CHECK_FILE_CHARACTERISTICS inputAndCheckFileCharacteristics = default(Global.struct_INPUT_AND_CHECK_FILE_CHARACTERISTICS);

			inputAndCheckFileCharacteristics.inputFileType = Global.enum_InputFileType.TXT_FILE;
			inputAndCheckFileCharacteristics.inputFileName = "";
			inputAndCheckFileCharacteristics.inputFilePath = "";
			inputAndCheckFileCharacteristics.inputFilePathAndName = "";

			inputAndCheckFileCharacteristics.checkFileName = "";
			inputAndCheckFileCharacteristics.checkFilePath = "";
			inputAndCheckFileCharacteristics.checkFilePathAndFileName = "";

			inputAndCheckFileCharacteristics.headerLineTypeIdentifier = "";

			inputAndCheckFileCharacteristics.printerNumber = 0;

			return inputAndCheckFileCharacteristics;
		}

		/// <summary>
		/// Size codes double from 16MB at code 0. For example, code 3 gives 16 times 2 cubed, which
		/// is 128MB. Any code above 8, and any negative code, falls to "&gt;4GB".
		/// </summary>
		private string decodeDGFESizeCodeNumber(int sizeCode)
		{
			switch (sizeCode)
			{
				case 0:
					{
						return "16MB";
					}
				case 1:
					{
						return "32MB";
					}
				case 2:
					{
						return "64MB";
					}
				case 3:
					{
						return "128MB";
					}
				case 4:
					{
						return "256MB";
					}
				case 5:
					{
						return "512MB";
					}
				case 6:
					{
						return "1GB";
					}
				case 7:
					{
						return "2GB";
					}
				case 8:
					{
						return "4GB";
					}
				default:
					{
						return ">4GB";
					}
			}
		}

		private bool verifyAndCorrectIPAddressFormat(ref string addressInOut, string errorMessageSuffix)
		{

			short i;
			string[] dotSplitArray;
			int[] numbersArray = new int[4];
			bool valid = true;

			// Split keeps empty parts, so "1..2.3" gives four parts with an empty second one,
			// which passes the count check and is then caught by the empty-part check below.
			dotSplitArray = addressInOut.Split('.');

			// UBound of 3 means exactly four parts. "1.2.3" and "1.2.3.4.5" are both rejected
			// here.
			if (Information.UBound(dotSplitArray, 1) != 3)
			{
				Interaction.MsgBox(Messages.INI_SETTINGS_BAD_IP_ADDRESS_1[Global.currentLanguage] + errorMessageSuffix + " - " + addressInOut, MsgBoxStyle.Critical | MsgBoxStyle.Question | MsgBoxStyle.SystemModal | MsgBoxStyle.MsgBoxSetForeground, null);

				if (Global.LannoLiaLogFileEnabled)
				{
					// The suffix is flattened only for the log line; the message box above has
					// already shown it with its line breaks.
					errorMessageSuffix = errorMessageSuffix.Replace("\r\n", " ");
					log_LannoLiaFileWrite(Messages.INI_SETTINGS_BAD_IP_ADDRESS_1[Global.currentLanguage] + errorMessageSuffix + " - " + addressInOut, false);
				}

				valid = false;
			}
			else
			{
				for (i = 0; i <= 3; i++)
				{
					if (Strings.Len(dotSplitArray[i]) == 0)
					{
						Interaction.MsgBox(Messages.INI_SETTINGS_BAD_IP_ADDRESS_2[Global.currentLanguage] + errorMessageSuffix + " - " + addressInOut, MsgBoxStyle.Critical | MsgBoxStyle.Question | MsgBoxStyle.SystemModal | MsgBoxStyle.MsgBoxSetForeground, null);
						if (Global.LannoLiaLogFileEnabled)
						{
							errorMessageSuffix = errorMessageSuffix.Replace("\r\n", " ");
							log_LannoLiaFileWrite(Messages.INI_SETTINGS_BAD_IP_ADDRESS_2[Global.currentLanguage] + errorMessageSuffix + " - " + addressInOut, false);
						}
						valid = false;
						break;
					}
					else
					{
						// IsNumeric accepts forms such as signs or decimals, and ToInteger then
						// rounds or keeps them.
						if (Versioned.IsNumeric(dotSplitArray[i]))
						{
							numbersArray[i] = Conversions.ToInteger(dotSplitArray[i]);
						}
						else
						{
							Interaction.MsgBox(Messages.INI_SETTINGS_BAD_IP_ADDRESS_3[Global.currentLanguage] + errorMessageSuffix + " - " + addressInOut, MsgBoxStyle.Critical | MsgBoxStyle.Question | MsgBoxStyle.SystemModal | MsgBoxStyle.MsgBoxSetForeground, null);
							if (Global.LannoLiaLogFileEnabled)
							{
								errorMessageSuffix = errorMessageSuffix.Replace("\r\n", " ");
								log_LannoLiaFileWrite(Messages.INI_SETTINGS_BAD_IP_ADDRESS_3[Global.currentLanguage] + errorMessageSuffix + " - " + addressInOut, false);
							}
							valid = false;
							break;
						}

					}
				}

				if (valid)
				{
					// The address is rebuilt only after all four parts pass, so on failure the
					// caller's string comes back exactly as it went in.
					addressInOut = Conversions.ToString(numbersArray[0]) + "." + Conversions.ToString(numbersArray[1]) + "." + Conversions.ToString(numbersArray[2]) + "." + Conversions.ToString(numbersArray[3]);

				}
			}

			return valid;

		}

		/// <summary>
		/// Kills every process named LannoLiaSpv, not only one started by this program.
		/// </summary>
		private void killWatchdogProcess()
		{
			Process[] pList;
			Process p;


			// GetProcessesByName matches the executable name without its extension and returns an
			// empty array when none is running, in which case nothing is killed and nothing is
			// logged.
			pList = Process.GetProcessesByName("LannoLiaSpv"); //LannoLiaSpv
			// Kill throws if the process has already exited. That exception is not caught here.
			foreach (object currentP in pList)
			{
				p = (Process)currentP;
				// Kill requests termination and returns without waiting for the process to exit.
				// One log line is written for each process it was called on.
				p.Kill();

				if (Global.LannoLiaLogFileEnabled)
				{
					log_LannoLiaFileWrite("Processo LannoLiaSpv killato.", false);
				}

			}
		}

		/// <summary>
		/// Reads barcode or QR attributes from the current XML element and sends
		/// opPrintBarcodeExtended. The defaults are set before the attributes are read so that
		/// missing attributes keep them: width 2, and slots 6 and 7 set to "0". An operator
		/// attribute, if present, also updates Global.currentOperator for later commands.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE parseBarCodeQRCode_Xml(System.Xml.XmlReader inputFile, ref object[] parametersArray)
		{
			parametersArray[2] = 2;
			parametersArray[6] = "0"; // ReadFable e ReadRow per decodifica X
			parametersArray[7] = "0";
			string textValue = null;

			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("ope").ToLower(), false) == 0 || string.Compare(myKey, ("operator").ToLower(), false) == 0)
				{
					// The operator goes to Global.currentOperator rather than straight into slot
					// 0. Slot 0 is filled from it after the loop, so an element without an
					// operator attribute reuses the operator of an earlier command.
					Global.currentOperator = Conversions.ToInteger(inputFile.Value);
				}
				else if (string.Compare(myKey, ("pos").ToLower(), false) == 0 || string.Compare(myKey, ("position").ToLower(), false) == 0)
				{
					parametersArray[1] = inputFile.Value;
				}
				else if (string.Compare(myKey, ("width").ToLower(), false) == 0)
				{
					// Width is stored as the raw attribute string, replacing the integer default
					// 2, so in that case the driver call receives text for slot 2.
					parametersArray[2] = inputFile.Value;
				}
				else if (string.Compare(myKey, ("height").ToLower(), false) == 0 || string.Compare(myKey, ("size").ToLower(), false) == 0)
				{
					parametersArray[3] = inputFile.Value;
				}
				else if (string.Compare(myKey, ("hri").ToLower(), false) == 0 || string.Compare(myKey, ("hriPosition").ToLower(), false) == 0 || string.Compare(myKey, ("dataType").ToLower(), false) == 0)
				{
					// Upper-casing makes "below", "Below" and "BELOW" equal, and the digit "2"
					// lands on the same slot value as "BELOW".
					string hri = inputFile.Value.ToUpper();
                    if (string.Compare(hri, "DISABLED", false) == 0 || string.Compare(hri, "ALPHANUMERIC", false) == 0 || string.Compare(hri, "0", false) == 0)
                    {
                        parametersArray[4] = 0;
                    }
                    else if (string.Compare(hri, "ABOVE", false) == 0 || string.Compare(hri, "1", false) == 0)
                    {
                        parametersArray[4] = 1;
                    }
                    else if (string.Compare(hri, "BELOW", false) == 0 || string.Compare(hri, "2", false) == 0)
                    {
                        parametersArray[4] = 2;
                    }
                    else if (string.Compare(hri, "TWICE", false) == 0 || string.Compare(hri, "3", false) == 0)
                    {
                        parametersArray[4] = 3;
                    }
                    else if (string.Compare(hri, "BINARY", false) == 0 || string.Compare(hri, "9", false) == 0)
                    {
                        parametersArray[4] = 9;
                    }
                    else
                    {
                        // An unknown value keeps its original case, so "middle" is passed on as
                        // "middle".
                        parametersArray[4] = inputFile.Value;
                    }
                }
				else if (string.Compare(myKey, ("font").ToLower(), false) == 0 || string.Compare(myKey, ("hriFont").ToLower(), false) == 0 || string.Compare(myKey, ("errorCorrection").ToLower(), false) == 0)
				{
					// FONTA, A and LOW share code 0; FONTB, B and MEDIUMLOW share 1; FONTC, C and
					// MEDIUMHIGH share 2; only HIGH gives 3.
					string font = inputFile.Value.ToUpper();
                    if (string.Compare(font, "FONTA", false) == 0 || string.Compare(font, "A", false) == 0 || string.Compare(font, "LOW", false) == 0)
                    {
                        parametersArray[5] = 0;
                    }
                    else if (string.Compare(font, "FONTB", false) == 0 || string.Compare(font, "B", false) == 0 || string.Compare(font, "MEDIUMLOW", false) == 0)
                    {
                        parametersArray[5] = 1;
                    }
                    else if (string.Compare(font, "FONTC", false) == 0 || string.Compare(font, "C", false) == 0 || string.Compare(font, "MEDIUMHIGH", false) == 0)
                    {
                        parametersArray[5] = 2;
                    }
                    else if (string.Compare(font, "HIGH", false) == 0)
                    {
                        parametersArray[5] = 3;
                    }
                    else
                    {
                        parametersArray[5] = inputFile.Value;
                    }
                }
				else if (string.Compare(myKey, ("tipo").ToLower(), false) == 0 || string.Compare(myKey, ("codeType").ToLower(), false) == 0)
				{
					// The value is upper-cased before the call, and parseBarCodeQRCodeType falls
					// back to the string it was given, so from this path an unrecognized type
					// reaches the driver in upper case.
					parseBarCodeQRCodeType(inputFile.Value.ToUpper(), ref parametersArray);
				}
				else if (string.Compare(myKey, ("text").ToLower(), false) == 0 || string.Compare(myKey, ("code").ToLower(), false) == 0)
				{
					textValue = inputFile.Value;
				}
			}

			// Binary data (code 9) is sent without code page conversion so its bytes are
			// not remapped. The text is converted after all attributes are read, so the hri
			// or dataType attribute decides wherever it stands in the element.
			if (textValue != null)
			{
				// & does not short-circuit, so ToInteger runs even when the option is off.
				// Whenever text is given, slot 4 must hold a number or numeric text; a raw unknown
				// HRI value such as "middle", or whatever non-numeric value the caller left there,
				// makes this line throw.
				if (Global.convertToFromCodePage437 & Conversions.ToInteger(parametersArray[4]) != 9)
				{
					parametersArray[9] = convertToCP437(textValue);
				}
				else
				{
					parametersArray[9] = textValue;
				}
			}

			// Slot 0 is set after the loop, so an operator attribute is used wherever it appears
			// in the element.
			parametersArray[0] = Global.currentOperator;

			// The wrapper receives the array by reference, and its integer result is cast to the
			// driver's return enum.
			var parseBarCodeQR = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("opPrintBarcodeExtended", ref parametersArray);
			return parseBarCodeQR;
		}

		/// <summary>
		/// Text form of the barcode command. It uses fixed positions: [1] operator, [2] position,
		/// [3] width, [4] height, [5] HRI or data type, [6] font or error correction, [7] code
		/// type, [8] data. The line must have at least 9 fields.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE parseBarCodeQRCode_Txt(object[] lineCommand, ref object[] parametersArray)
		{

			// Fields are read by fixed index. A line with fewer than nine fields throws at
			// lineCommand[8] further down, after the earlier slots have already been written.
			Global.currentOperator = Conversions.ToInteger(lineCommand[1]);

			parametersArray[0] = Global.currentOperator;

			parametersArray[1] = RuntimeHelpers.GetObjectValue(lineCommand[2]);

			// A width that is empty or blank-only defaults to 2, as in the XML form.
			if (string.Compare(lineCommand[3].ToString().Replace(" ", ""), "", false) == 0)
			{
				//Se il campo non è impostato viene assegnato il 2.
				parametersArray[2] = 2;
			}
			else
			{
				parametersArray[2] = RuntimeHelpers.GetObjectValue(lineCommand[3]);
			}


			parametersArray[3] = RuntimeHelpers.GetObjectValue(lineCommand[4]);


			// hri keeps its original case and is upper-cased for each comparison, so the fallback
			// below stores the text exactly as it was written.
			string hri = lineCommand[5].ToString();
            string HRIFont;
            MelreRa.enumEPS_OP_RETVALUE barCodeQR;

            if (string.Compare(hri.ToUpper(), "DISABLED", false) == 0 || string.Compare(hri.ToUpper(), "ALPHANUMERIC", false) == 0 || string.Compare(hri.ToUpper(), "0", false) == 0)
            {
                parametersArray[4] = 0;
            }
            else if (string.Compare(hri.ToUpper(), "ABOVE", false) == 0 || string.Compare(hri.ToUpper(), "1", false) == 0)
            {
                parametersArray[4] = 1;
            }
            else if (string.Compare(hri.ToUpper(), "BELOW", false) == 0 || string.Compare(hri.ToUpper(), "2", false) == 0)
            {
                parametersArray[4] = 2;
            }
            else if (string.Compare(hri.ToUpper(), "TWICE", false) == 0 || string.Compare(hri.ToUpper(), "3", false) == 0)
            {
                parametersArray[4] = 3;
            }
            else if (string.Compare(hri.ToUpper(), "BINARY", false) == 0 || string.Compare(hri.ToUpper(), "9", false) == 0)
            {
                parametersArray[4] = 9;
            }
            else
            {
                parametersArray[4] = hri;
            }

            HRIFont = lineCommand[6].ToString();
            if (string.Compare(HRIFont.ToUpper(), "FONTA", false) == 0 || string.Compare(HRIFont.ToUpper(), "A", false) == 0 || string.Compare(HRIFont.ToUpper(), "LOW", false) == 0)
            {
                parametersArray[5] = 0;
            }
            else if (string.Compare(HRIFont.ToUpper(), "FONTB", false) == 0 || string.Compare(HRIFont.ToUpper(), "B", false) == 0 || string.Compare(HRIFont.ToUpper(), "MEDIUMLOW", false) == 0)
            {
                parametersArray[5] = 1;
            }
            else if (string.Compare(HRIFont.ToUpper(), "FONTC", false) == 0 || string.Compare(HRIFont.ToUpper(), "C", false) == 0 || string.Compare(HRIFont.ToUpper(), "MEDIUMHIGH", false) == 0)
            {
                parametersArray[5] = 2;
            }
            else if (string.Compare(HRIFont.ToUpper(), "HIGH", false) == 0)
            {
                parametersArray[5] = 3;
            }
            else
            {
                parametersArray[5] = HRIFont;
            }

            //Sono i nuovi campi inseriti con Demo 2.2. ReadFable e ReadRow per decodifica X
            parametersArray[6] = "0";
            parametersArray[7] = "0";

            //Tipo Codice a Barre
            string TipoCodBarre = lineCommand[7].ToString();

			// The type text goes in without upper-casing, so from this path an unknown type
			// reaches the driver exactly as written, unlike the XML path.
			parseBarCodeQRCodeType(TipoCodBarre, ref parametersArray);

			// This is the same rule as the XML form. Binary data is never converted to code page
			// 437.
			if (Global.convertToFromCodePage437 & Conversions.ToInteger(parametersArray[4]) != 9)
			{
				// Field 8 is the data; when conversion is on, it is turned into a string first.
				parametersArray[9] = convertToCP437(Conversions.ToString(lineCommand[8]));
			}
			else
			{
				parametersArray[9] = RuntimeHelpers.GetObjectValue(lineCommand[8]);
			}


			barCodeQR = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("opPrintBarcodeExtended", ref parametersArray);
			return barCodeQR;
		}

		/// <summary>
		/// Maps code type names to driver codes. The one-dimensional types use 0 to 6, and the
		/// extended symbologies and QR codes use 72 to 92. A name that is not recognized is passed
		/// through as the original, non-uppercased string, so a numeric code can be given directly.
		/// </summary>
		private void parseBarCodeQRCodeType(string barCodeQRCodeType, ref object[] parametersArray)
		{
			string tipo = barCodeQRCodeType.ToUpper();
            if (string.Compare(tipo, "UPC-A", false) == 0 || string.Compare(tipo, "UPCA", false) == 0)
            {
                parametersArray[8] = 0;
            }
            else if (string.Compare(tipo, "UPC-E", false) == 0 || string.Compare(tipo, "UPCE", false) == 0)
            {
                parametersArray[8] = 1;
            }
            else if (string.Compare(tipo, "EAN-13", false) == 0 || string.Compare(tipo, "EAN13", false) == 0 || string.Compare(tipo, "JAN-13", false) == 0 || string.Compare(tipo, "JAN13", false) == 0)
            {
                // The JAN names share the EAN codes: JAN-13 gives 2, like EAN-13, and JAN-8 gives
                // 3, like EAN-8.
                parametersArray[8] = 2;
            }
            else if (string.Compare(tipo, "EAN-8", false) == 0 || string.Compare(tipo, "EAN8", false) == 0 || string.Compare(tipo, "JAN-8", false) == 0 || string.Compare(tipo, "JAN8", false) == 0)
            {
                parametersArray[8] = 3;
            }
            else if (string.Compare(tipo, "CODE-39", false) == 0 || string.Compare(tipo, "CODE39", false) == 0)
            {
                parametersArray[8] = 4;
            }
            else if (string.Compare(tipo, "ITF", false) == 0)
            {
                parametersArray[8] = 5;
            }
            else if (string.Compare(tipo, "CODABAR", false) == 0 || string.Compare(tipo, "NW7", false) == 0)
            {
                // NW7 is accepted as another name for CODABAR; both give 6.
                parametersArray[8] = 6;
            }
            else if (string.Compare(tipo, "CODE-93", false) == 0 || string.Compare(tipo, "CODE93", false) == 0)
            {
                parametersArray[8] = 72; //0x48 
            }
            else if (string.Compare(tipo, "CODE-128", false) == 0 || string.Compare(tipo, "CODE128", false) == 0)
            {
                parametersArray[8] = 73; //0x49
            }
            else if (string.Compare(tipo, "GS1-128", false) == 0 || string.Compare(tipo, "GS1128", false) == 0)
            {
                // The GS1 types continue the run from 74 to 78, directly after CODE-128 at 73.
                parametersArray[8] = 74; //0x4A
            }
            else if (string.Compare(tipo, "GS1-DATABAR-OMNIDIRECTIONAL", false) == 0 || string.Compare(tipo, "GS1DATABAROMNIDIRECTIONAL", false) == 0)
            {
                parametersArray[8] = 75; //0x4B
            }
            else if (string.Compare(tipo, "GS1-DATABAR-TRUNCATED", false) == 0 || string.Compare(tipo, "GS1DATABARTRUNCATED", false) == 0)
            {
                parametersArray[8] = 76; //0x4C
            }
            else if (string.Compare(tipo, "GS1-DATABAR-LIMITED", false) == 0 || string.Compare(tipo, "GS1DATABARLIMITED", false) == 0)
            {
                parametersArray[8] = 77; //0x4D
            }
            else if (string.Compare(tipo, "GS1-DATABAR-EXPANDED", false) == 0 || string.Compare(tipo, "GS1DATABAREXPANDED", false) == 0)
            {
                parametersArray[8] = 78; //0x4E
            }
            else if (string.Compare(tipo, "QRCODE1", false) == 0)
            {
                parametersArray[8] = 91; //0x5B
            }
            else if (string.Compare(tipo, "QRCODE2", false) == 0)
            {
                parametersArray[8] = 92; //0x5C
            }
            else
            {
                // Every match stores an int, while the fallback stores a string, so slot 8 can
                // hold either type when it reaches the driver.
                parametersArray[8] = barCodeQRCodeType;
            }
        }

		/// <summary>
		/// Calls any control method named in ocxMethod with up to 20 string arguments, which come
		/// from attributes arg0 to arg19. Slots with no matching attribute stay "". The form's Name
		/// property is overwritten and used as a scratch string for the comparison.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE parseDirectIO_Xml(System.Xml.XmlReader inputFile, ref object[] parametersArray)
		{
			int parIndex;
			string OcxMethod = "";

			// All 20 argument slots are cleared first, so values from an earlier command cannot
			// carry into this call. Slots above 19 keep whatever they held before.
			for (parIndex = 0; parIndex <= 19; parIndex++)
			{
				this.Name = "Arg" + parIndex;
				parametersArray[parIndex] = "";
			}

			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("ocxMethod").ToLower(), false) == 0)
				{
					OcxMethod = inputFile.Value;
				}
				else
				{
					for (parIndex = 0; parIndex <= 19; parIndex++)
					{
						// For example, an attribute named Arg12 or ARG12 fills slot 12.
						this.Name = "arg" + parIndex;
						// Attribute names are matched case-insensitively against "arg" plus the
						// index. Names outside arg0 to arg19 are ignored.
						if (string.Compare(inputFile.Name.ToLower(), this.Name, false) == 0)
						{
							// Each argument is converted when the global option is on, whatever
							// its content.
							if (Global.convertToFromCodePage437)
							{
								parametersArray[parIndex] = convertToCP437(inputFile.Value);
							}
							else
							{
								parametersArray[parIndex] = inputFile.Value;
							}

							// The inner loop stops at the first matching index, so each attribute
							// fills exactly one slot.
							break;
						}
					}
				}
			}

			// If there is no ocxMethod attribute, an empty method name is passed to the wrapper.
			var parseDirectIO = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper(OcxMethod, ref parametersArray);
			return parseDirectIO;
		}

		/// <summary>
		/// Text form: [1] is the method name, and fields from [2] on fill argument slots 0 onward.
		/// More than 20 arguments would write past slot 19, up to the array's actual length.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE parseDirectIO_Txt(object[] lineCommand, ref object[] parametersArray)
		{
			int parIndex;
			string OcxMethod = "";

			OcxMethod = Conversions.ToString(lineCommand[1]);
			for (parIndex = 0; parIndex <= 19; parIndex++)
			{
				parametersArray[parIndex] = "";
			}

			// For a line with 5 fields, parIndex runs from 0 to 2 and copies fields 2, 3 and 4
			// into slots 0, 1 and 2.
			for (parIndex = 0; parIndex <= lineCommand.Length - 3; parIndex++)
			{
				if (Global.convertToFromCodePage437)
				{
					parametersArray[parIndex] = convertToCP437(Conversions.ToString(lineCommand[parIndex + 2]));
				}
				else
				{
					parametersArray[parIndex] = RuntimeHelpers.GetObjectValue(lineCommand[parIndex + 2]);
				}
			}

			var parseDirectIO = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper(OcxMethod, ref parametersArray);
			return parseDirectIO;
		}

		/// <summary>
		/// Sets a control property from the ocxProperty and setupValue attributes. TimeoutACK and
		/// TimeoutOP are also stored as user-defined, so later timeout handling can keep them.
		/// ocxProperty must come before setupValue, because the timeout check uses whatever
		/// property name has been read so far.
		/// </summary>
		private void parsePrintSetProperty_Xml(System.Xml.XmlReader inputFile)
		{
			string ocxProperty = "";
			// valoreProperty starts as the integer 0, so a command without setupValue sets the
			// property to 0.
			object valoreProperty = 0;


			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("ocxProperty").ToLower(), false) == 0)
				{
					ocxProperty = inputFile.Value;
				}
				else if (string.Compare(myKey, ("setupValue").ToLower(), false) == 0)
				{
					if (Global.convertToFromCodePage437)
					{
						// Digits have no branch in the conversion table and pass through
						// unchanged, so a numeric timeout parses the same whether conversion is on
						// or off.
						valoreProperty = convertToCP437(inputFile.Value);
					}
					else
					{
						valoreProperty = inputFile.Value;
					}

					// controllo per TimeoutACK
					if (string.Compare(ocxProperty.ToLower(), ("TimeoutACK").ToLower(), false) == 0)
					{
						// ToShort throws if the value is not numeric or does not fit in 16 bits.
						Global.timeoutACK_Personal = Conversions.ToShort(valoreProperty);
						userDefinedACKTimeout = true;
					}
					// controllo per TimeoutOP
					else if (string.Compare(ocxProperty.ToLower(), ("TimeoutOP").ToLower(), false) == 0)
					{
						Global.timeoutOP_Personal = Conversions.ToShort(valoreProperty);
						userDefinedOPTimeout = true;
					}
				}
			}


			setPropertyWrapper(ocxProperty, RuntimeHelpers.GetObjectValue(valoreProperty));


		}

		/// <summary>
		/// Text form: [1] is the property and [2] the value. Unlike the XML form, the TimeoutACK
		/// and TimeoutOP names are matched case-sensitively here.
		/// </summary>
		private void parsePrintSetProperty_Txt(object[] lineCommand)
		{
			string ocxProperty = "";
			object valoreProperty = 0;


			ocxProperty = Conversions.ToString(lineCommand[1]);

			if (Global.convertToFromCodePage437)
			{
				valoreProperty = convertToCP437(Conversions.ToString(lineCommand[2]));
			}
			else
			{
				valoreProperty = RuntimeHelpers.GetObjectValue(lineCommand[2]);
			}

			// controllo per TimeoutACK
			if (string.Compare(ocxProperty, "TimeoutACK", false) == 0)
			{
				// For example "5000" gives 5000, while a value above 32767, such as "40000",
				// throws an OverflowException before the property is set.
				Global.timeoutACK_Personal = Conversions.ToShort(valoreProperty);
				userDefinedACKTimeout = true;
			}
			// controllo per TimeoutOP
			else if (string.Compare(ocxProperty, "TimeoutOP", false) == 0)
			{
				Global.timeoutOP_Personal = Conversions.ToShort(valoreProperty);
				userDefinedOPTimeout = true;
			}


			setPropertyWrapper(ocxProperty, RuntimeHelpers.GetObjectValue(valoreProperty));


		}

		/// <summary>
		/// Reads one property and stores its name and value in the next slot of ocxPropertyArray.
		/// Requests beyond the first 150 are dropped silently.
		/// </summary>
		private void parsePrintReadProperty_Xml(System.Xml.XmlReader inputFile)
		{
			string ocxProperty = "";


			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("ocxProperty").ToLower(), false) == 0)
				{
					ocxProperty = inputFile.Value;
				}
			}


			// Once the counter reaches 150, the request is ignored and the counter stays at 150.
			if (ocxPropertyArrayCounter < 150)
			{
				if (string.Compare(ocxProperty, "", false) != 0)
				{
					ocxPropertyArray[ocxPropertyArrayCounter].Name = ocxProperty;
					// readPropertyWrapper is called immediately, so the value recorded is the one
					// the control reports at the moment this command is parsed.
					ocxPropertyArray[ocxPropertyArrayCounter].Value = RuntimeHelpers.GetObjectValue(readPropertyWrapper(ocxProperty));
				}
				else
				{
					// An empty property name still uses a slot, filled with an explanatory name
					// and no value, so the output keeps one entry per request.
					ocxPropertyArray[ocxPropertyArrayCounter].Name = "Property name not specified with ocxProperty attribute.";
				}

				ocxPropertyArrayCounter++;

			}


		}

		/// <summary>
		/// Text form. An empty name is passed straight to the reader, unlike the XML form.
		/// </summary>
		private void parsePrintReadProperty_Txt(object[] lineCommand)
		{
			string ocxProperty = "";


			ocxProperty = Conversions.ToString(lineCommand[1]);

			if (ocxPropertyArrayCounter < 150)
			{
				ocxPropertyArray[ocxPropertyArrayCounter].Name = ocxProperty;
				ocxPropertyArray[ocxPropertyArrayCounter].Value = RuntimeHelpers.GetObjectValue(readPropertyWrapper(ocxProperty));

				ocxPropertyArrayCounter++;

			}


		}

        /// <summary>
        /// Shows text on the customer display through opMsgVisoreCortesia. Slots 2 and 3 are always
        /// sent empty.
        /// </summary>
        private MelreRa.enumEPS_OP_RETVALUE parseDisplayText_Xml(System.Xml.XmlReader inputFile, ref object[] parameterArray)
		{
			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("Ope").ToLower(), false) == 0 || string.Compare(myKey, ("operator").ToLower(), false) == 0)
				{
					Global.currentOperator = Conversions.ToInteger(inputFile.Value);
				}
				else if (string.Compare(myKey, ("text").ToLower(), false) == 0 || string.Compare(myKey, ("data").ToLower(), false) == 0)
				{
					if (Global.convertToFromCodePage437)
					{
						// Slot 1 is written only when a text or data attribute exists; otherwise
						// it keeps whatever the caller's array already held.
						parameterArray[1] = convertToCP437(inputFile.Value);
					}
					else
					{
						parameterArray[1] = inputFile.Value;
					}
				}
			}


			parameterArray[0] = Global.currentOperator;
			parameterArray[2] = "";
			parameterArray[3] = "";

			var parserDisplayText = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("opMsgVisoreCortesia", ref parameterArray);
			return parserDisplayText;
		}

		private MelreRa.enumEPS_OP_RETVALUE parseDisplayText_Txt(object[] lineCommand, ref object[] parametersArray)
		{

			// Field 1 must be numeric, because ToInteger throws otherwise. The value also becomes
			// the operator that later commands reuse.
			Global.currentOperator = Conversions.ToInteger(lineCommand[1]);
			parametersArray[0] = Global.currentOperator;

			if (Global.convertToFromCodePage437)
			{
				parametersArray[1] = convertToCP437(Conversions.ToString(lineCommand[2]));
			}
			else
			{
				parametersArray[1] = RuntimeHelpers.GetObjectValue(lineCommand[2]);
			}

			parametersArray[2] = "";
			parametersArray[3] = "";

			var parserDisplayText = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("opMsgVisoreCortesia", ref parametersArray);
			return parserDisplayText;
		}

		/// <summary>
		/// Sounds the buzzer. The defaults, 1 cycle, length 100 and frequency 1000, are used for
		/// any attribute that is missing. The values are passed to the driver without any range
		/// check.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE parseSoundBuzzer_Xml(System.Xml.XmlReader inputFile, ref object[] parametersArray)
		{


			parametersArray[1] = 1;
			parametersArray[2] = 100;
			parametersArray[3] = 1000;

			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("Ope").ToLower(), false) == 0 || string.Compare(myKey, ("operator").ToLower(), false) == 0)
				{
					Global.currentOperator = Conversions.ToInteger(inputFile.Value);
				}
				else if (string.Compare(myKey, ("BeepCycles").ToLower(), false) == 0)
				{
					// Attribute values replace the integer defaults with strings, so the driver
					// can receive a mix. For example, with only BeepLength="200" it gets 1, "200"
					// and 1000.
					parametersArray[1] = inputFile.Value;
				}
				else if (string.Compare(myKey, ("BeepLength").ToLower(), false) == 0)
				{
					parametersArray[2] = inputFile.Value;
				}
				else if (string.Compare(myKey, ("BeepFrequency").ToLower(), false) == 0)
				{
					parametersArray[3] = inputFile.Value;
				}
			}

			parametersArray[0] = Global.currentOperator;

			var parserSoundBuzzer = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("soundBuzzer", ref parametersArray);
			return parserSoundBuzzer;
		}

		private MelreRa.enumEPS_OP_RETVALUE parseSoundBuzzer_Txt(object[] lineCommand, ref object[] parametersArray)
		{

			Global.currentOperator = Conversions.ToInteger(lineCommand[1]);
			parametersArray[0] = Global.currentOperator;
			// The text form has no defaults: fields 2 to 4 are copied as given, and an empty field
			// is sent empty.
			parametersArray[1] = RuntimeHelpers.GetObjectValue(lineCommand[2]);
			parametersArray[2] = RuntimeHelpers.GetObjectValue(lineCommand[3]);
			parametersArray[3] = RuntimeHelpers.GetObjectValue(lineCommand[4]);

			var parserSoundBuzzer = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("soundBuzzer", ref parametersArray);
			return parserSoundBuzzer;
		}

		/// <summary>
		/// Opens the drawer, then refreshes the last printer date and the last non-fiscal document
		/// number. These are read whatever the result of the open, and a non-numeric LastNumSNF
		/// makes ToLong throw.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE parseOpenDrawer_Xml(System.Xml.XmlReader inputFile, ref object[] parametersArray)
		{
			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("Ope").ToLower(), false) == 0 || string.Compare(myKey, ("operator").ToLower(), false) == 0)
				{
					Global.currentOperator = Conversions.ToInteger(inputFile.Value);
				}
			}

			parametersArray[0] = Global.currentOperator;
			// The command's result is kept while the two properties are read afterwards, and it is
			// this result that is returned.
			var parserOpenDrawer = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("opApriCassetto", ref parametersArray);

			//Add From 7.07
			Global.lastPrnDate = Conversions.ToString(readPropertyWrapper("LastDate"));
			Global.lastNumSNF = Conversions.ToLong(readPropertyWrapper("LastNumSNF"));

			return parserOpenDrawer;
		}

		private MelreRa.enumEPS_OP_RETVALUE parseOpenDrawer_Txt(object[] lineCommand, ref object[] parametersArray)
		{

			Global.currentOperator = Conversions.ToInteger(lineCommand[1]);
			parametersArray[0] = Global.currentOperator;


			var parserOpenDrawer = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("opApriCassetto", ref parametersArray);

			//Add from 7.07
			Global.lastPrnDate = Conversions.ToString(readPropertyWrapper("LastDate"));
			Global.lastNumSNF = Conversions.ToLong(readPropertyWrapper("LastNumSNF"));

			return parserOpenDrawer;
		}

		/// <summary>
		/// Activates a graphic file. Inside a fiscal receipt it only sets sendGraphicFileActive, so
		/// printing is left for later in the receipt. In other documents it prints at once. When
		/// activation fails, nothing else happens and the activation result is returned.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE printGraphicCoupon_Xml(string fileType, System.Xml.XmlReader inputFile, ref object[] parametersArray)
		{
			while (inputFile.MoveToNextAttribute())
			{
				// In questo ciclo, dovrebbe transitare al più una volta
				string myKey = inputFile.Name.ToLower();

				if (string.Compare(myKey, ("Ope").ToLower(), false) == 0 || string.Compare(myKey, ("operator").ToLower(), false) == 0)
				{
					Global.currentOperator = Conversions.ToInteger(inputFile.Value);
				}
				else if (string.Compare(myKey, ("GraphicFile").ToLower(), false) == 0)
				{
					// graphicFile is a form field, so an element without a GraphicFile attribute
					// reuses the path from the previous graphic command.
					graphicFile = inputFile.Value;
				}
			}

			parametersArray[0] = Global.currentOperator;
			MelreRa.enumEPS_OP_RETVALUE printParams = (MelreRa.enumEPS_OP_RETVALUE)graphicCouponActivation(graphicFile);

			if (printParams == MelreRa.enumEPS_OP_RETVALUE.OP_RETVALUE_OK)
			{
				// fileType is compared case-sensitively with "printerFiscalReceipt".
				if (string.Compare(fileType, "printerFiscalReceipt", false) == 0)
				{
					sendGraphicFileActive = true;
				}
				else
				{
					// For other document types, the printing result replaces the activation result
					// as the value returned.
					printParams = (MelreRa.enumEPS_OP_RETVALUE)graphicCouponPrinting(graphicFile);
				}
			}

			return printParams;
		}

		/// <summary>
		/// Text form: [1] is the operator and [2] the graphic file path. It follows the same rules
		/// for fiscal receipts and other documents as the XML form.
		/// </summary>
		private MelreRa.enumEPS_OP_RETVALUE printGraphicCoupon_Txt(string fileType, object[] lineCommand, ref object[] parametersArray)
		{

			Global.currentOperator = Conversions.ToInteger(lineCommand[1]);
			parametersArray[0] = Global.currentOperator;
			graphicFile = Conversions.ToString(lineCommand[2]);

			MelreRa.enumEPS_OP_RETVALUE printParams = (MelreRa.enumEPS_OP_RETVALUE)graphicCouponActivation(graphicFile);

			if (printParams == MelreRa.enumEPS_OP_RETVALUE.OP_RETVALUE_OK)
			{
				if (string.Compare(fileType, "printerFiscalReceipt", false) == 0)
				{
					sendGraphicFileActive = true;
				}
				else
				{
					printParams = (MelreRa.enumEPS_OP_RETVALUE)graphicCouponPrinting(graphicFile);
				}
			}

			return printParams;
		}
		/// <summary>
		/// Refreshes the RT status first, because the counters below depend on the current state. A
		/// document counts as non-fiscal in training, demo or simulation mode, in main state 2 with
		/// sub-state 8, or in any sub-state up to 5. Otherwise it counts as a receipt. The
		/// comparison strings are lowercased, so command must arrive in lowercase for a Z report to
		/// match.
		/// </summary>
		private void checkZReportFiscal(string command)
		{
			// In questo punto opportuno leggo lo stato stampante.
			getPrinterRTStatus();

			// For example, main state 1 with sub-state 7 outside training counts as a receipt,
			// while sub-state 3 counts as non-fiscal whatever the main state is.
			if ((Global.RTMainState == 2 && Global.RTSubState == 8) | (Global.RTSubState <= 5) | (Global.RTTrainingDemoSimulationMode == 1))
			{
				Global.totaleNonFiscaliLetti++;
			}
			else
			{
				Global.totaleScontriniLetti++;
			}
			// In caso di richiesta "printZReport" è un report fiscale
			if (!(string.Compare(command, ("printZReport").ToLower(), false) == 0) & !(string.Compare(command, ("opZChiusuraFisc").ToLower(), false) == 0) & Global.RTSubState >= 6)
			{                                                                   //Added 17.12.2014
				// This runs after the first count, so a command other than the two Z report names
				// with sub-state 6 or more adds a second increment. Sub-state 7 then adds one to
				// receipts and one to non-fiscal, and main state 2 with sub-state 8 adds two to
				// non-fiscal.
				Global.totaleNonFiscaliLetti++;
			}
		}

		/// <summary>
		/// Tells the operator why a request cannot run. A first digit of "1" in the configuration
		/// reply means a login is needed. In "Print" mode, a printer that is logged in but busy
		/// gets a separate message. In any other mode, the remaining session time is checked, and
		/// "0001" gives a one-minute warning. A reply shorter than 1 or 4 characters makes
		/// Substring throw.
		/// </summary>
		private void checkLoginStatus(string Mode)
		{
			var retValue = default(MelreRa.enumEPS_OP_RETVALUE);
			// The parameter array is local to this method, so these queries do not touch any
			// parameter array held by a caller.
			object[] parametersArray = new object[] {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""};
			string lastAccessControlParameterValue;
			string currentAccess;

			// Check if the printer is in login state
			parametersArray[0] = MelreRa.enum_EPS_READ_ACCESS_CONTROL_FUNCTION.EPS_READ_ACCESS_CONTROL_CONFIGURATION;
			// The reply to this query comes back through the LastAccessControlParameterValue
			// property, not through the return value, which only reports whether the call
			// succeeded.
			retValue = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("readAccessControlConfiguration", ref parametersArray);
			if (retValue == MelreRa.enumEPS_OP_RETVALUE.OP_RETVALUE_OK)
			{
				// Check login bit 
				lastAccessControlParameterValue = Conversions.ToString(readPropertyWrapper("LastAccessControlParameterValue"));
				lastAccessControlParameterValue = lastAccessControlParameterValue.Substring(0, 1);
				if (string.Compare(lastAccessControlParameterValue, "1", false) == 0)
				{
					Microsoft.VisualBasic.Interaction.MsgBox("Bisogna effettuare un login. Chiudere LannoLia ed aprire EpsonFpWizard oppure digitare 3333 --> Chiave --> 39 per gestire l'accesso.");
				}
				else if (string.Compare(Mode, "Print", false) == 0)
				{
					Microsoft.VisualBasic.Interaction.MsgBox("Login effettuato però non è possibile fare la richiesta ora. Verificare lo stato della stampante.");
				}
				else
				{
					// Check the remaining login time
					parametersArray[0] = MelreRa.enum_EPS_READ_ACCESS_CONTROL_FUNCTION.EPS_READ_ACCESS_CONTROL_STATUS;
					// The same method is called again with only slot 0 changed, this time
					// selecting the status query.
					retValue = (MelreRa.enumEPS_OP_RETVALUE)sendOcxCommandWrapper("readAccessControlConfiguration", ref parametersArray);
					if (retValue == MelreRa.enumEPS_OP_RETVALUE.OP_RETVALUE_OK)
					{
						currentAccess = Conversions.ToString(readPropertyWrapper("LastAccessControlParameterValue"));
						// "0001" in the first four characters gives the warning; any other value,
						// for example "0010", shows nothing.
						currentAccess = currentAccess.Substring(0, 4);
						if (string.Compare(currentAccess, "0001", false) == 0)
						{
							Microsoft.VisualBasic.Interaction.MsgBox("Tempo sessione login rimanente 1 minuto. La lettura potrebbe non completare.");
						}
					}
				}
			}
			else
			{
				// A failed first query in any mode other than Print ends without a message.
				if (string.Compare(Mode, "Print", false) == 0)
				{
					Microsoft.VisualBasic.Interaction.MsgBox("Non è possibile fare la richiesta ora. Verificare lo stato della stampante.");
				}
			}
		}

		/// <summary>
		/// Writes the current VB error to the crash log, then shows it. The message box is skipped
		/// when the failure came from the message box routine itself, which avoids recursion. Err
		/// is cleared last so the next error starts fresh.
		/// </summary>
		private void errorHandler(int functionCode)
		{

			var ex = Information.Err().GetException();

			string errorDescription;
			// Number and Description are copied into locals first, so the log and the message box
			// below both receive the same values.
			int errorNumber = Information.Err().Number;
			errorDescription = Information.Err().Description;
			log_CrashFileManagement(functionCode, errorNumber, errorDescription);

			// Showing the box from its own failure would fail again in the same way.
			if (functionCode != ERROR_ShowRunTimeErrorMsgBox)
			{
				showRunTimeErrorMsgBox(functionCode, errorNumber, errorDescription);
			}

			Information.Err().Clear();
		}
    }
}
