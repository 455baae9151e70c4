/*
 * Holds the program's shared configuration and runtime state as public static fields of one static
 * class, along with the structs, enums and numeric codes that describe printers, input and check
 * files, processing steps and error outcomes. No logic runs here. Other code writes settings and
 * printer readings into these fields and reads them back, so each field is a single process-wide
 * value seen by every caller, with no locking around it. Fields with an initializer start from the
 * value shown. The rest hold the CLR default (false, 0, null, DateTime.MinValue or the enum member
 * valued 0) until something assigns them. Numeric codes are grouped by value range and only make
 * sense inside their own group.
 */
using System;
using System.Windows.Forms;
using System.Timers;

namespace LannoLia
{
    #region Variables

    /// <summary>
    /// Being static, the class has no instances, and its field initializers run once before any of
    /// its static fields is first used.
    /// </summary>
    static internal class Global
    {
        /// <summary>
        /// Settings for one printer. As a value type, copying an element of printerArray into a
        /// local gives a separate copy, so changes only stick when written through printerArray[i].
        /// A fresh element has Installed and configured false, cashId 0, null strings, commModality
        /// SERIAL and deviceType MF, because those are the zero members.
        /// </summary>
        public struct struct_FISCAL_PRINTER_CHARACTERISTICS
        {
            public bool Installed;                         // Printer presence

            public int cashId;

            public string JavaPOSMode;

            public enum_CommModality commModality;

            // Serial Comm
            public string serialCOMNumber;
            /// <summary>
            /// Serial line parameters are kept as text, and nothing here parses or range-checks
            /// them.
            /// </summary>
            public string baudRate;
            public string parity;
            public string dataBit;
            public string stopBit;

            // TCP/IP Comm
            public string IPAddress;
            /// <summary>
            /// TCPPort is a string so that DEFAULT_TCP_PORT can be assigned to it directly.
            /// </summary>
            public string TCPPort;

            // USB Comm
            public string USBAddress;

            public string serialNumber;
            public bool configured;

            public enum_DEVICE_TYPE deviceType;
        }

        /// <summary>
        /// Directory, file name and combined path are separate fields for both the input file and
        /// the check file. Nothing in the struct derives one from the others, so code that changes
        /// a name or path must also update the matching combined field.
        /// </summary>
        public struct struct_INPUT_AND_CHECK_FILE_CHARACTERISTICS
        {
            public enum_InputFileType inputFileType;
            public string inputFileName;
            public string inputFilePath;
            public string inputFilePathAndName;
            public string checkFileName;
            public string checkFilePath;
            public string checkFilePathAndFileName;
            public string headerLineTypeIdentifier;
            public int printerNumber;
        }

        /// <summary>
        /// Declaration order sets SERIAL = 0, LAN = 1 and USB = 2, so an unset commModality reads
        /// as SERIAL.
        /// </summary>
        public enum enum_CommModality
        {
            SERIAL,
            LAN,
            USB
        }

        public enum enum_DEVICE_TYPE
        {
            MF,
            RT
        }

        public enum enum_InputFileType
        {
            XML_FILE,
            TXT_FILE
        }

        #region LannoLia

        /// <summary>
        /// The values are explicit, 0 to 7, so a step can be stored or compared as an int. IDLE = 0
        /// is also what an unassigned variable of this type holds.
        /// </summary>
        public enum enum_LANNOLIA_PROCESSING_SEQUENCE
        {
            IDLE = 0,
            INPUT_FILE_READING_AND_PARSING = 1,
            OUTPUT_FILE_CREATION_AND_WRITING = 2,
            CLOSURE_LOG_FILE_CREATION_AND_WRITING = 3,
            INPUT_LOG_FILE_CREATION_AND_WRITING = 4,
            OUTPUT_LOG_FILE_CREATION_AND_WRITING = 5,
            INPUT_FILE_DELETION = 6,
            LANNOLIA_LOG_FILE_MANAGEMENT = 7
        }

        /// <summary>
        /// FREE_RUNNING is the first member, and LannoLiaMode below starts with it.
        /// </summary>
        public enum enum_LANNOLIA_MODE
        {
            FREE_RUNNING,
            SINGLE_SHOT
        }

        #endregion

        /// <summary>
        /// The timeouts are whole seconds held as ints. A millisecond-based API needs them
        /// multiplied by 1000, for example TIME_OUT_COMM_LAN 5 gives 5000 ms.
        /// </summary>
        public const int TIME_OUT_COMM_RS232 = 3; // seconds
        public const int TIME_OUT_COMM_USB = 3; // seconds

        public const int TIME_OUT_COMM_LAN = 5; // seconds

        public const int TIME_OUT_COMM_MELRERACONFIG = 5; // seconds

        public const int TIME_OUT_DEFAULT = 10; // seconds

        public const int TIME_OUT_COMM_XLONG = 120; // seconds

        public const int TIME_OUT_SCONTRINO_SICURO = 40; // seconds

        public const int TIME_OUT_FISCAL_DAILY_CLOSURE = 60; // seconds

        public const int TIME_OUT_CLOSING = 10; // seconds

        /// <summary>
        /// ERR_ codes 0 to 6 form their own set. The same numbers reappear in PRINTER_OK (0) and in
        /// the codes from 1 upward further down, so a bare number cannot say which set it came
        /// from.
        /// </summary>
        public const Int16 ERR_IGNORE = 0;
        public const Int16 ERR_RETRY = 1;
        public const Int16 ERR_RETRY_M = 2;
        public const Int16 ERR_RETRY_A = 3;
        public const Int16 ERR_RETRY_PAPER_ROLL_CHANGE_OFF_LINE = 4;
        public const Int16 ERR_NORECOVERY = 5;
        public const Int16 ERR_NORECOVERY_MSG_NO_INPUT_FILES_PRESENT = 6;

        // Error numbers for error logging scheme
        public const int ERROR_DiagForm_Load = 3000;
        public const int ERROR_ExitButton_Click = 3001;

        // passing modes from FrmEpsonFpModeSelection.vb
        public const short NO_ACTION = 0;
        public const short NO_DGFE = 1;
        public const short DGFE_BY_DATE = 2;
        public const short DGFE_BY_NUM = 3;

        /// <summary>
        /// PRINTER_OK is 0 and the conditions that follow run from 100 to 149. The values 112 and
        /// 138 are not used in this set.
        /// </summary>
        public const Int16 PRINTER_OK = 0;
        public const Int16 PRINTER_NOT_INSTALLED = 100;
        public const Int16 PRINTER_COMMUNICATION_ERROR = 101;
        public const Int16 PREVIOUS_FISCAL_RECEIPT_OR_DIR_INVOICE_OPEN = 102;
        public const Int16 PREVIOUS_NON_FISCAL_RECEIPT_OPEN = 103;
        public const Int16 PREVIOUS_PAYMENT_NOT_COMPLETED = 104;
        public const Int16 PREVIOUS_ERROR_ESC_POS_COMMAND_FISCAL_RECEIPT_CLOSED = 105;
        public const Int16 NEG_SUBTOTAL_ON_PREVIOUS_FISCAL_RECEIPT_OR_DIR_INVOICE = 106;
        public const Int16 VOID_OPERATION_NOT_ALLOWED = 107;
        public const Int16 CURR_FISCAL_RECEIPT_OR_DIR_INVOICE_OPEN = 108;
        public const Int16 CURR_NON_FISCAL_RECEIPT_OPEN = 109;
        public const Int16 CURR_PAYMENT_NOT_COMPLETED = 110;
        public const Int16 CURR_NEG_SUBTOTAL_ON_FISCAL_RECEIPT_OR_DIR_INVOICE = 111;
        public const Int16 INCORRECT_COMMAND_FILE = 113;
        public const Int16 CHECKFILE_MD5_CHECKSUM_KO = 114;
        public const Int16 NON_CLOSABLE_FISCAL_RECEIPT_OR_DIR_INVOICE_FOUND = 115;
        public const Int16 PRINTER_STATUS_REQUEST_INCOMPLETE_DATA_RECEIVED = 116;
        public const Int16 MISSING_INPUT_FILE = 117;
        public const Int16 OCX_METHOD_NOT_AVAILABLE = 118;
        public const Int16 ERROR_OPENING_FILE = 119;
        public const Int16 ERROR_INPUT_FILE_TOO_LARGE = 120;
        public const Int16 PREVIOUS_FISCAL_RECEIPT_OR_DIR_INVOICE_WAITING_TO_BE_CLOSED = 121;
        public const Int16 PRINTER_X_STATE = 122;
        public const Int16 PRINTER_Z_STATE = 123;
        public const Int16 PRINTER_S_STATE = 124;
        public const Int16 CREDIT_NOTE_OPEN_VIA_KEYBOARD_STATE = 125;
        public const Int16 PREVIOUS_FREE_INVOICE_OPEN = 126;
        public const Int16 PREVIOUS_CREDIT_NOTE_OPEN_VIA_DATA_COMMAND = 127;
        public const Int16 CURR_FISCAL_RECEIPT_OR_DIR_INVOICE_WAITING_TO_BE_CLOSED = 128;
        public const Int16 CURR_FREE_INVOICE_OPEN = 129;
        public const Int16 CURR_CREDIT_NOTE_OPEN_VIA_DATA_COMMAND = 130;
        public const Int16 UNRECOGNISED_LANNOLIA_COMMAND = 131;
        public const Int16 UNRECOGNISED_LANNOLIA_FILE_TYPE = 132;
        public const Int16 PREVIOUS_ERROR_ESC_POS_COMMAND_NON_FISCAL_RECEIPT_OPEN = 133;
        public const Int16 CURR_ERROR_ESC_POS_COMMAND_FISCAL_RECEIPT_CLOSED = 134;
        public const Int16 CURR_ERROR_ESC_POS_COMMAND_NON_FISCAL_RECEIPT_OPEN = 135;
        public const Int16 MISSING_MANDATORY_COMMAND_IN_REPORT_FILE = 136;
        public const Int16 INCORRECT_PLU_COMMAND_FILE = 137;
        public const Int16 ERROR_INPUT_FILE_TOO_MANY_LINES = 139;
        public const Int16 ERROR_INPUT_FILE_LINE_TOO_LONG = 140;
        public const Int16 DOC_TYPE_NOT_SPECIFIED = 141;
        public const Int16 UNSUPPORTED_OCX_METHOD = 142;
        public const Int16 UNRECOGNISED_OCX_METHOD = 143;
        public const Int16 UNSUPPORTED_OCX_LET_PROPERTY = 144;
        public const Int16 UNRECOGNISED_OCX_LET_PROPERTY = 145;
        public const Int16 UNSUPPORTED_OCX_GET_PROPERTY = 146;
        public const Int16 UNRECOGNISED_OCX_GET_PROPERTY = 147;
        public const Int16 PRINTER_NON_WORKING_PERIOD_STATE = 148;
        public const Int16 ERROR_D_TYPE_REFUND_VOID_BAD_DATA = 149;

        /// <summary>
        /// At -1 this code sits outside both the 0-to-149 set above and the 1-to-42 set below.
        /// </summary>
        public const Int16 PRINTER_EERR = - 1;

        /// <summary>
        /// The value 20 is shared with MAX_DIGITS_EXCEEDED below, so the number alone cannot tell
        /// these two apart. The surrounding context has to.
        /// </summary>
        public const Int16 OCX_GENERIC_ERROR = 20;

        /// <summary>
        /// This set runs from 1 to 42 with gaps at 4 to 6, 31 to 33 and 36. Its values overlap the
        /// ERR_ codes and OCX_GENERIC_ERROR.
        /// </summary>
        public const Int16 JOURNAL_PAPER_LOW = 1;
        public const Int16 RECEIPT_PAPER_LOW = 2;
        public const Int16 PRINTER_OFFLINE = 3;
        public const Int16 SLIP_PRINTER_KO = 7;
        public const Int16 INCORRECT_KEY_PRESSED = 8;
        public const Int16 DATE_PRIOR_TO_LAST_Z_REPORT_DATE = 9;
        public const Int16 INVALID_INPUT_DATE = 10;
        public const Int16 COMMAND_OUT_OF_SEQUENCE = 11;
        public const Int16 NON_EXISTENT_DATA = 12;
        public const Int16 INCORRECT_FIELD_VALUE = 13;
        public const Int16 PROG_FISCAL_SERIAL_NUMBER = 14;
        public const Int16 ALREADY_EXISTS = 15;
        public const Int16 NOT_EXPECTED = 16;
        public const Int16 NOT_ALLOWED_NOW = 17;
        public const Int16 NOT_ALLOWED = 18;
        public const Int16 PROHIBITED_WORD = 19;
        public const Int16 MAX_DIGITS_EXCEEDED = 20;
        public const Int16 VALUE_OUT_OF_RANGE = 21;
        public const Int16 ONE_OR_MORE_REQUIRED_PARAMS_NOT_YET_CONFIGURED = 22;
        public const Int16 RECEIPT_MUST_BE_CLOSED = 23;
        public const Int16 PAYMENT_MUST_BE_CLOSED = 24;
        public const Int16 MISSING_OPERATOR_INDICATION = 25;
        public const Int16 INSUFFICIENT_CASH = 26;
        public const Int16 DEPARTMENT_MAX_PRICE_EXCEEDED = 27;
        public const Int16 COMMUNICATION_ERROR = 28;
        public const Int16 SLIP_FORM_MISSING = 29;
        public const Int16 TAX_OR_LOTTERY_CHECKSUM_ERROR = 30;
        public const Int16 DAILY_TRANSFER_REQUIRED_OR_NO_INVOICING_OR_SECURE_SERVICE_NA = 34;
        public const Int16 SET_OPERATOR_OR_SLIP_CONNECTION_ERROR = 35;
        public const Int16 REMOVE_SLIP_FORM = 37;
        public const Int16 REC_NUMBER_OVERFLOW_OR_EFTPOS_ERROR = 38;
        public const Int16 DOC_ALREADY_VOIDED = 39;
        public const Int16 DOC_ALREADY_REFUNDED = 40;
        public const Int16 REF_VOID_DOC_TYPE_ERRONEOUS = 41;
        public const Int16 REF_REFUND_DOC_TYPE_ERRONEOUS = 42;

        /// <summary>
        /// The port is a string to match the TCPPort field of the printer struct.
        /// </summary>
        public const string DEFAULT_TCP_PORT = "9100";

        public static string hostOperatingSystemInfo;

        /// <summary>
        /// used to store the version of LannoLia format
        /// </summary>
        public static string LannoLiaVersion;

        public static string MelreRaControlVersion;

        public static int currentLanguage;

        #region EpsonFpConfig from file

        // [General]
        public static string inputFilePath;
        public static string inputFileNamePattern;
        public static bool checkFileRequired;
        public static bool MD5CheckRequired;
        public static string checkFileExtensionKeyword;
        public static string inputFileExtensionKeyword;
        public static bool deleteInputFile;
        public static bool msgBoxEnabled;

        /// <summary>
        /// These are the values msgNearToEndPaperManagement is expected to hold.
        /// </summary>
        public const int PAPER_NEAR_TO_END_DISABLED = 0;
        public const int PAPER_NEAR_TO_END_ENABLED = 1;
        public const int PAPER_NEAR_TO_END_RESTRICTED = 2;

        /// <summary>
        /// This field has no initializer, so it starts at 0, which equals
        /// PAPER_NEAR_TO_END_DISABLED.
        /// </summary>
        public static int msgNearToEndPaperManagement;
        public static bool automaticAllVoid;

        // [Output file]
        public static bool outputFileEnabled;
        public static string outputFilePath;

        // [Input log file]
        public static bool inputLogFileEnabled;
        public static string inputLogFileName;
        public static string InputLogFileExt;
        public static string inputLogFilePath;

        // [Output log file]
        public static bool outputLogFileEnabled;
        public static string outputLogFileName;
        public static string outputLogFileExt;
        public static string outputLogFilePath;

        // [Closure log file]
        public static bool closureLogFileEnabled;
        public static string closureLogFileName;
        public static string closureLogFileExt;
        public static string closureLogFilePath;

        // [LannoLia LOG]
        public static string LannoLiaLogFileName;
        public static string LannoLiaLogFileExt;
        public static string LannoLiaLogFilePath;

        // [Other settings]
        public static string outputFilePurgeRoutineTrigger;

        #endregion

        /// <summary>
        /// printerArray below is sized from this constant plus two.
        /// </summary>
        public const int MAX_PRINTERS_SUPPORTED = 10;

        public static double fiscalTotal;      // Allegato

        public static double invoiceTotal;      // Allegato

        public static string lastPrnDate;

        public static string lastEFTPOSOutcome;

        public static double totaleImportiLetti;

        public static Int64 totaleScontriniLetti;

        public static Int64 totaleNonFiscaliLetti;

        public static Int64 lastOPCode;

        public static Int64 lastNumZ;

        public static Int64 lastNumSF;

        public static Int64 lastNumSNF;

        public static string lastState;

        public static bool lastIsPaymentLightGlobal;

        /// <summary>
        /// This cashId is a string, while the struct's cashId is an int. Nothing here converts
        /// between the two.
        /// </summary>
        public static string cashId;

        public static Int64 numberOfClosures;

        /// <summary>
        /// Both fields start at their zero members, GRUPPO_UNDEFINED and MODELLO_UNDEFINED. No
        /// mapping from model to group is defined in this class.
        /// </summary>
        public static enum_GRUPPO_MODELLO currentPrinterGroup;

        public static enum_MODELLO_STAMPANTE currentPrinterModelID;

        /// <summary>
        /// This is held apart from modelNames, and nothing here keeps it in step with
        /// currentPrinterModelID.
        /// </summary>
        public static string currentPrinterModelName;

        public static string printerSerialNumber;

        public static string FB_SwVer;

        public static string FM_SwVer;

        public static string FM_State;

        public static string printerDiag;

        public static string MPD_DGFE_Diag;

        public static string DgfePerc;

        public static string DgfeNum;

        public static string spare;

        public static string RTDeviceType;

        public static Int32 RTMainState;

        public static Int32 RTSubState;

        public static bool RTDayOpened;

        public static bool RTNonWorkingPeriod;

        public static Int32 RTNumberOfCurrentFiles;

        public static Int32 RTNumberOfOldFiles;

        public static Int32 RTNumberOfRejectedFiles;

        /// <summary>
        /// The RT certificate dates read as DateTime.MinValue until assigned.
        /// </summary>
        public static DateTime RTDateDeviceCertificateExpiration;

        public static DateTime RTDateCAAECertificateExpiration;

        public static Int32 RTFirmwareBuildNumber;

        public static Int32 RTSDFileSystemVersionNumber;

        public static Int32 RTTrainingDemoSimulationMode;

        public static string RTFirmwareUpdateResult;

        public static Int32 RTNumberOfArchivedRejectedFiles;

        public static Int32 RTOutOfServiceCondition;

        public static Int32 RTRecoverCertificateCondition;

        public static int DgfeSizeInt;

        public static string DgfeSizeHumanReadable;

        public static string drawerDiag;

        public static string receiptDiag;

        public static string operatingStatus;

        /// <summary>
        /// Control-panel single-shot starts off, and the mode and processing step start at
        /// FREE_RUNNING and IDLE.
        /// </summary>
        public static bool singleShotControlPanel = false;
        public static enum_LANNOLIA_MODE LannoLiaMode = enum_LANNOLIA_MODE.FREE_RUNNING;

        public static enum_LANNOLIA_PROCESSING_SEQUENCE LannoLiaProcessingSequence = enum_LANNOLIA_PROCESSING_SEQUENCE.IDLE;

        /// <summary>
        /// Both command flags start false because they have no initializer.
        /// </summary>
        public static bool managingCommand;

        public static bool commandManagementEnabled;

        // This global flag represents the condition of command Void Receipt enabled or not
        public static bool voidReceiptButtonEnabled = true;

        // This global flag represents the condition of command Close Fiscal enabled or not
        public static bool closeFiscalButtonEnabled = true;

        // This global flag represents the condition of command Close Non Fiscal enabled or not
        public static bool closeNonFiscalButtonEnabled = true;

        // This global flag represents the condition of command Time Setting enabled or not
        public static bool timeSettingButtonEnabled = true;

        // This global flag represents the condition of command Daily Closure enabled or not
        public static bool dailyClosureButtonEnabled = true;

        /// <summary>
        /// Like the button flags above, program exit starts enabled. The reset and code page 437
        /// flags below start off.
        /// </summary>
        public static bool programExitCommandEnabled = true;

        public static bool resetPrinterBeforeElaboration = false;

        public static bool convertToFromCodePage437 = false;

        /// <summary>
        /// This starts at 0, the value of NO_ACTION.
        /// </summary>
        public static short selectDgfeMode;

        public static DateTime DgfeStartDate;

        public static DateTime DgfeEndDate;

        public static int DgfeStartNum;

        public static int DgfeEndNum;

        // ------ INPUT FOLDER ------

        public static string inputTxtFileFormat = "LannoLia";

        /// <summary>
        /// Each of these is a single two-element array created at type initialization, with both
        /// chars '\0' until filled. Writing an element changes it for every reader, since they all
        /// share the same array.
        /// </summary>
        public static char[] inputFileSeparator = new char[2];

        public static char[] DitronFieldSeparator = new char[2];

        public static char[] DitronTextDelimitator = new char[2];

        // ------ OUTPUT FOLDER ------

        public static bool outputLogMsgBoxEnabled = false;

        public static bool outputFileAgeing = false;

        /// <summary>
        /// Zero retention and zero file counts are the defaults while output file ageing is off.
        /// </summary>
        public static long maxOldOutputFileDaysRetention = 0;

        public static long maxNumberOfOldOutputFiles = 0;

        // ------ LANNOLIA LOG FILE ------

        public static bool LannoLiaLogFileEnabled = false;

        public static long maxSizeLogFile = 4096;

        public static bool logFileAgeing = false;

        /// <summary>
        /// The log retention limits default to 0, matching logFileAgeing starting false.
        /// </summary>
        public static long maxOldLogFileDaysRetention = 0;

        public static long maxNumberOfOldLogFiles = 0;

        // ------ APPEND TIMESTAMP TO OUTPUT FILE NAME ------

        public static bool appendTimestampToOutputFileName = false;

        /// <summary>
        /// Both prefix/suffix fields start as empty strings, not null.
        /// </summary>
        public static string outputFileNamePrefixSuffix = "";

        public static string outputFileNamePrefixSuffixText = "";

        // Printer array used for printer initialization
        public static struct_FISCAL_PRINTER_CHARACTERISTICS[] printerArray = new struct_FISCAL_PRINTER_CHARACTERISTICS[MAX_PRINTERS_SUPPORTED + 2];

        /// <summary>
        /// printerArray has MAX_PRINTERS_SUPPORTED + 2 = 12 slots, indices 0 to 11. Both printer
        /// numbers start at 0, the first slot, and any number above 11 would throw
        /// IndexOutOfRangeException when used as an index.
        /// </summary>
        public static int defaultPrinterNumber = 0;

        public static int currentPrinterNumber = 0;

        // Printer models enumeration
        public enum enum_MODELLO_STAMPANTE
        {
            /// <summary>
            /// The values are explicit and contiguous from 0 to 22 because they double as indexes
            /// into modelNames.
            /// </summary>
            MODELLO_UNDEFINED = 0,
            FP_UNKNOWN = 1,
            FP210 = 2,
            FP260 = 3,
            FP285 = 4,
            FP90 = 5,
            FP90II = 6,
            FP81 = 7,
            FPH6000 = 8,
            FP90III = 9,
            FP81II = 10,
            FP81S = 11,
            FP81IIS = 12,
            FP81IIT = 13,
            FP81II_58MM = 14,
            FP81IIS_58MM = 15,
            FP90IIIRT_MODIFICATO = 16,
            FP81IIRT_MODIFICATO = 17,
            FP90IIIRT_NATIVO = 18,
            FP81IIRT_NATIVO = 19,
            SERVER_RT90 = 20,
            FP_UNKNOWN_RT = 21,
            FP81F = 22
        }

        /// <summary>
        /// Look up a name with modelNames[(int)model]. For example, FP81F = 22 gives the last
        /// entry, "EPSON FP81 F". The array has 23 entries, so any new enum member needs a string
        /// at the same position, or the lookup throws IndexOutOfRangeException.
        /// </summary>
        public static string[] modelNames = new string[]{
            "UNDEFINED",                     //   0 - MODELLO_UNDEFINED
            "EPSON SERIE FP",                //   1 - FP_UNKNOWN
            "EPSON FP210",                   //   2 - FP210
            "EPSON FP260",                   //   3 - FP260
            "EPSON FP285",                   //   4 - FP285
            "EPSON FP90",                    //   5 - FP90
            "EPSON FP90II",                  //   6 - FP90II
            "EPSON FP81",                    //   7 - FP81
            "EPSON FPH6000",                 //   8 - FPH6000
            "EPSON FP90III",                 //   9 - FP90III
            "EPSON FP81II",                  //  10 - FP81II
            "EPSON FP81S",                   //  11 - FP81S
            "EPSON FP81II S",                //  12 - FP81IIS
            "EPSON FP81II T",                //  13 - FP81IIT
            "EPSON FP81II 58MM",             //  14 - FP81II_58MM
            "EPSON FP81IIS 58MM",            //  15 - FP81IIS_58MM
            "EPSON FP90III RT MODIFICATO",   //  16 - FP90IIIRT_MODIFICATO
            "EPSON FP81II RT MODIFICATO",    //  17 - FP81IIRT_MODIFICATO
            "EPSON FP90III RT NATIVO",       //  18 - FP90IIIRT_NATIVO
            "EPSON FP81II RT NATIVO",        //  19 - FP81IIRT_NATIVO
            "SERVER RT90",                   //  20 - SERVER_RT90
            "EPSON SERIE FP RT",             //  21 - FP_UNKNOWN_RT
            "EPSON FP81 F"};                 //  22 - FP81F

        /// <summary>
        /// GRUPPO_UNDEFINED is member 0, so an unassigned group reads as undefined.
        /// </summary>
        public enum enum_GRUPPO_MODELLO
        {
            GRUPPO_UNDEFINED,
            GRUPPO_UNKNOWN,
            GRUPPO_EAGLE_RT,
            GRUPPO_EAGLE_MF,
            GRUPPO_FALCON,
            GRUPPO_FP90,
            GRUPPO_DP
        }

        // index = 0 is "no operator", not to be used
        // index = 1 is operator #1
        public static int currentOperator = 1;

        // variables for graphics

        public static bool graphicFilePending = false;

        /// <summary>
        /// Conversions.ToShort from the Visual Basic runtime parses "0" when the type initializes,
        /// so all four timeouts start at 0. The project needs a reference to Microsoft.VisualBasic
        /// for these lines to build.
        /// </summary>
        public static Int16 timeoutACK_Personal = Microsoft.VisualBasic.CompilerServices.Conversions.ToShort("0");
        public static Int16 timeoutOP_Personal = Microsoft.VisualBasic.CompilerServices.Conversions.ToShort("0");
        public static Int16 timeoutACK_Override = Microsoft.VisualBasic.CompilerServices.Conversions.ToShort("0");
        public static Int16 timeoutOP_Override = Microsoft.VisualBasic.CompilerServices.Conversions.ToShort("0");

        /// <summary>
        /// Both flags start false and stay that way until some caller sets them.
        /// </summary>
        public static bool interruptGetLannoLiaSettings = false;

        public static bool applicationExitDueToErrorCalled = false;
    }

    #endregion
}
