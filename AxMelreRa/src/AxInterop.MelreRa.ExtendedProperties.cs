/*
 * Exposes values of the hosted ActiveX control as properties of the AxHost wrapper. Every accessor
 * first checks the ocx reference. If ocx is null, it throws AxHost.InvalidActiveXStateException
 * carrying the property name and the access kind; otherwise it forwards to the member of ocx with
 * the same name and returns the result unchanged. No state other than ocx is involved, and this
 * part of the class only reads it, so calls succeed only once ocx has been set.
 * ExtendedGraphicLicense is the only property here with a setter, and the setter is guarded the
 * same way.
 */
namespace AxMelreRa
{
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;


    /// <summary>
    /// AxHost class for MivolixFPControl: the values of the control's later features (RT files,
    /// Z reports sent to the tax authority, lottery documents, disk, web server and firmware).
    /// </summary>
    public partial class AxMivolixFPControl : AxHost
    {
        /// <summary>
        /// Last real time number of archived rejected files
        /// </summary>
        [DispId(1745035147), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastRTNumberOfArchivedRejectedFiles 
        {
            // The getter hands back a 16-bit short. The caller sees whatever value in -32768 to
            // 32767 the control reports, with no conversion or range check here. DispId ties the
            // property to the control's dispatch member number.
            // DesignerSerializationVisibility.Hidden stops the Windows Forms designer from writing
            // the value into generated code, so the designer does not try to read it.
            get 
            {
                // The guard runs before ocx is touched, so a null ocx gives
                // AxHost.InvalidActiveXStateException instead of a NullReferenceException. The
                // string literal must match the property name. Renaming the property without
                // changing this literal would make the exception name the wrong member.
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRTNumberOfArchivedRejectedFiles", AxHost.ActiveXInvokeKind.PropertyGet);
                // Nothing is cached in this class. Each read goes back to ocx, so two reads in a
                // row can return different values if the control's value changes between them.
                return ocx.LastRTNumberOfArchivedRejectedFiles;
            }
        }
        
        /// <summary>
        /// Last printer is forced 58 mm
        /// </summary>
        [DispId(1745035146), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool LastForcedPaperWidth58 
        {
            get 
            {
                // This is the same guard used by every getter here. The name and
                // AxHost.ActiveXInvokeKind.PropertyGet travel with the exception, so a caller that
                // catches it can tell which member failed and that the failure was a read.
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastForcedPaperWidth58", AxHost.ActiveXInvokeKind.PropertyGet);
                // The bool is returned as is, with no fallback. Code that wants a default when the
                // control is absent must catch the exception rather than expect false.
                return ocx.LastForcedPaperWidth58;
            }
        }
        
        /// <summary>
        /// Last refund / void document status
        /// </summary>
        [DispId(1745035145), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDocumentRefundVoidStatus 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDocumentRefundVoidStatus", AxHost.ActiveXInvokeKind.PropertyGet);
                // The status comes back as a string with no parsing, trimming or validation here.
                // Interpreting its contents is left to the caller.
                return ocx.LastDocumentRefundVoidStatus;
            }
        }
        
        /// <summary>
        /// Last auto z report enabled
        /// </summary>
        [DispId(1745035144), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool LastAutoZReportEnabled 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastAutoZReportEnabled", AxHost.ActiveXInvokeKind.PropertyGet);
                // This flag is read independently of LastAutoZReportMode further down. Nothing in
                // this class keeps the two consistent with each other.
                return ocx.LastAutoZReportEnabled;
            }
        }
        
        /// <summary>
        /// Last X1 financial report
        /// </summary>
        [DispId(1745035143), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool LastPrintX01FinancialReport 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPrintX01FinancialReport", AxHost.ActiveXInvokeKind.PropertyGet);
                // A plain pass-through bool, guarded like the rest. Reading it before ocx is set
                // throws and never yields false.
                return ocx.LastPrintX01FinancialReport;
            }
        }
        
        /// <summary>
        /// Last last z report progressive number (GAP)
        /// </summary>
        [DispId(1745035142), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastLatestZReportNumber 
        {
            // This getter and the day, month, year, hour and minute getters below each read a
            // separate short from ocx. The class neither combines them nor checks them against
            // each other or against LastLatestZReportDate.
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLatestZReportNumber", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastLatestZReportNumber;
            }
        }
        
        /// <summary>
        /// Last last z report day (GAP)
        /// </summary>
        [DispId(1745035141), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastLatestZReportDay 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLatestZReportDay", AxHost.ActiveXInvokeKind.PropertyGet);
                // The day is passed through unchecked. A value outside 1 to 31 would reach the
                // caller unchanged, since nothing here validates it.
                return ocx.LastLatestZReportDay;
            }
        }
        
        /// <summary>
        /// Last last z report month (GAP)
        /// </summary>
        [DispId(1745035140), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastLatestZReportMonth 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLatestZReportMonth", AxHost.ActiveXInvokeKind.PropertyGet);
                // The month is also an independent short. Building a DateTime from these parts is
                // the caller's job and can throw if the parts do not form a real date.
                return ocx.LastLatestZReportMonth;
            }
        }
        
        /// <summary>
        /// Last last z report year (GAP)
        /// </summary>
        [DispId(1745035139), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastLatestZReportYear 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLatestZReportYear", AxHost.ActiveXInvokeKind.PropertyGet);
                // No century or range adjustment is applied to the year. The short is returned
                // exactly as ocx gives it.
                return ocx.LastLatestZReportYear;
            }
        }
        
        /// <summary>
        /// Last last z report hour (GAP)
        /// </summary>
        [DispId(1745035138), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastLatestZReportHour 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLatestZReportHour", AxHost.ActiveXInvokeKind.PropertyGet);
                // The hour and minute are shorts, but C# widens short operands to int in
                // arithmetic. For hour 23 and minute 59, 23 * 60 + 59 gives the int 1439 minutes
                // of the day without any cast.
                return ocx.LastLatestZReportHour;
            }
        }
        
        /// <summary>
        /// Last last z report minute (GAP)
        /// </summary>
        [DispId(1745035137), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastLatestZReportMin 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLatestZReportMin", AxHost.ActiveXInvokeKind.PropertyGet);
                // This is the last of the separate time parts. A caller that needs hour and minute
                // from the same moment should read them together, because each read is a separate
                // call to ocx.
                return ocx.LastLatestZReportMin;
            }
        }
        
        /// <summary>
        /// Last last z report date
        /// </summary>
        [DispId(1745035136), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.DateTime LastLatestZReportDate 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLatestZReportDate", AxHost.ActiveXInvokeKind.PropertyGet);
                // DateTime is a value type, so the caller receives its own copy. Changing it
                // cannot affect anything here. It is read separately from the individual date-part
                // getters above.
                return ocx.LastLatestZReportDate;
            }
        }
        
        /// <summary>
        /// Last z report browsing result code
        /// </summary>
        [DispId(1745035135), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastZReportSearchResultCode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastZReportSearchResultCode", AxHost.ActiveXInvokeKind.PropertyGet);
                // The result code is a string and is not mapped to any enum or number here.
                // Comparisons against expected codes happen in calling code.
                return ocx.LastZReportSearchResultCode;
            }
        }
        
        /// <summary>
        /// Last z report printer date
        /// </summary>
        [DispId(1745035134), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.DateTime LastZReportPrinterDate 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastZReportPrinterDate", AxHost.ActiveXInvokeKind.PropertyGet);
                // The printer date is returned as a DateTime value copy, independently of the tax
                // authority reply date read below.
                return ocx.LastZReportPrinterDate;
            }
        }
        
        /// <summary>
        /// Last z report tax authority operation id
        /// </summary>
        [DispId(1745035133), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastZReportTaxAuthorityOperationID 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastZReportTaxAuthorityOperationID", AxHost.ActiveXInvokeKind.PropertyGet);
                // The operation id is passed through as a string, so its exact characters are kept
                // as the control reports them.
                return ocx.LastZReportTaxAuthorityOperationID;
            }
        }
        
        /// <summary>
        /// Last z report tax authority reply date
        /// </summary>
        [DispId(1745035132), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.DateTime LastZReportTaxAuthorityReplyDate 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastZReportTaxAuthorityReplyDate", AxHost.ActiveXInvokeKind.PropertyGet);
                // This date and LastZReportPrinterDate come from two separate calls. Any
                // difference between them is computed by the caller, for example with DateTime
                // subtraction giving a TimeSpan.
                return ocx.LastZReportTaxAuthorityReplyDate;
            }
        }
        
        /// <summary>
        /// Intervention index
        /// </summary>
        [DispId(1745035131), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumIndexInterventionFunction 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumIndexInterventionFunction", AxHost.ActiveXInvokeKind.PropertyGet);
                // The index is a short returned unchanged. Using it as an array index in calling
                // code needs its own bounds check, because none happens here.
                return ocx.LastNumIndexInterventionFunction;
            }
        }
        
        /// <summary>
        /// Last record sequence number
        /// </summary>
        [DispId(1745035130), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumSequenceRecord 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumSequenceRecord", AxHost.ActiveXInvokeKind.PropertyGet);
                // The sequence number is a short. Arithmetic on it in calling code widens to int,
                // so adding 1 to 32767 gives 32768 unless the result is cast back to short.
                return ocx.LastNumSequenceRecord;
            }
        }
        
        /// <summary>
        /// Last intervention operation flag
        /// </summary>
        [DispId(1745035129), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool LastInterventionOperationFlag 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastInterventionOperationFlag", AxHost.ActiveXInvokeKind.PropertyGet);
                // Only the guard and a direct read; no default value is supplied when ocx is
                // missing.
                return ocx.LastInterventionOperationFlag;
            }
        }
        
        /// <summary>
        /// Tax id of authorized technician
        /// </summary>
        [DispId(1745035128), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastAuthorisedTechCF 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastAuthorisedTechCF", AxHost.ActiveXInvokeKind.PropertyGet);
                // These tax code getters return strings rather than numbers. Any leading zeros in
                // the value therefore survive untouched.
                return ocx.LastAuthorisedTechCF;
            }
        }
        
        /// <summary>
        /// Tax id of the fiscal laboratory
        /// </summary>
        [DispId(1745035127), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastLabTaxCode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLabTaxCode", AxHost.ActiveXInvokeKind.PropertyGet);
                // Guarded exactly like the others. The exception names LastLabTaxCode and the
                // PropertyGet kind when ocx is null.
                return ocx.LastLabTaxCode;
            }
        }
        
        /// <summary>
        /// Tax id of the retailer
        /// </summary>
        [DispId(1745035126), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastRetailerTaxCode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRetailerTaxCode", AxHost.ActiveXInvokeKind.PropertyGet);
                // The string is returned as the control reports it, with no formatting or case
                // change.
                return ocx.LastRetailerTaxCode;
            }
        }
        
        /// <summary>
        /// Last Tax Authority Service Code
        /// </summary>
        [DispId(1745035125), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastTaxAuthorityServiceCode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTaxAuthorityServiceCode", AxHost.ActiveXInvokeKind.PropertyGet);
                // The service code is a string forwarded unchanged from ocx.
                return ocx.LastTaxAuthorityServiceCode;
            }
        }
        
        /// <summary>
        /// Last intervention description
        /// </summary>
        [DispId(1745035124), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastInterventionDescription 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastInterventionDescription", AxHost.ActiveXInvokeKind.PropertyGet);
                // The description text is neither truncated nor trimmed here, so its length is
                // whatever the control returns.
                return ocx.LastInterventionDescription;
            }
        }
        
        /// <summary>
        /// Last ECR certificate URL
        /// </summary>
        [DispId(1745035123), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastCAAECertificateURL 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCAAECertificateURL", AxHost.ActiveXInvokeKind.PropertyGet);
                // The URL is a raw string. Callers need to parse it, for example with
                // Uri.TryCreate, before using it as an address.
                return ocx.LastCAAECertificateURL;
            }
        }
        
        /// <summary>
        /// Last received command in direct I/O mode
        /// </summary>
        [DispId(1745035329), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastRxCommandInDirectIoMode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRxCommandInDirectIoMode", AxHost.ActiveXInvokeKind.PropertyGet);
                // The command getter above and this data getter are separate reads of ocx, so a
                // caller that pairs them relies on nothing changing between the two calls.
                return ocx.LastRxCommandInDirectIoMode;
            }
        }
        
        /// <summary>
        /// Last received data in direct I/O mode
        /// </summary>
        [DispId(1745035328), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastRxDataInDirectIoMode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRxDataInDirectIoMode", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastRxDataInDirectIoMode;
            }
        }
        
        /// <summary>
        /// Not used
        /// </summary>
        [DispId(1745035327), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastNotUsed 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNotUsed", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNotUsed;
            }
        }
        
        /// <summary>
        ///  Last EFTPOS payment outcome
        /// </summary>
        [DispId(1745035326), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastEFTPOSOutcome 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastEFTPOSOutcome", AxHost.ActiveXInvokeKind.PropertyGet);
                // The outcome is a string with no parsing here. Mapping it to success or failure
                // is done by the caller.
                return ocx.LastEFTPOSOutcome;
            }
        }
        
        /// <summary>
        /// Last disk partition bytes used
        /// </summary>
        [DispId(1745035325), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastDiskPartitionBytesUsed 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDiskPartitionBytesUsed", AxHost.ActiveXInvokeKind.PropertyGet);
                // The byte counts are int, so each one alone tops out at 2,147,483,647. Adding
                // used and free as int can wrap: 1,500,000,000 + 1,000,000,000 in an unchecked
                // context gives -1,794,967,296. Widening to long before adding avoids this.
                return ocx.LastDiskPartitionBytesUsed;
            }
        }
        
        /// <summary>
        /// Last disk partition bytes free
        /// </summary>
        [DispId(1745035324), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastDiskPartitionBytesFree 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDiskPartitionBytesFree", AxHost.ActiveXInvokeKind.PropertyGet);
                // The free byte count is an independent read. Used plus free from two calls may
                // not describe the same moment.
                return ocx.LastDiskPartitionBytesFree;
            }
        }
        
        /// <summary>
        /// Last disk partition inodes used
        /// </summary>
        [DispId(1745035323), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastDiskPartitionINodesUsed 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDiskPartitionINodesUsed", AxHost.ActiveXInvokeKind.PropertyGet);
                // The inode counts use the same int range as the byte counts and are passed
                // through without conversion.
                return ocx.LastDiskPartitionINodesUsed;
            }
        }
        
        /// <summary>
        /// Last disk partition inodes free
        /// </summary>
        [DispId(1745035322), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastDiskPartitionINodesFree 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDiskPartitionINodesFree", AxHost.ActiveXInvokeKind.PropertyGet);
                // This value and the used inode count come from separate calls. A total computed
                // by the caller should be widened to long for the same reason as the byte counts.
                return ocx.LastDiskPartitionINodesFree;
            }
        }
        
        /// <summary>
        /// Last Cumulative amount of return documents
        /// </summary>
        [DispId(1745035321), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual decimal LastGranTotaleDocDiReso 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastGranTotaleDocDiReso", AxHost.ActiveXInvokeKind.PropertyGet);
                // The amount is a decimal, so base-10 arithmetic on it in calling code is exact,
                // and no rounding is applied here.
                return ocx.LastGranTotaleDocDiReso;
            }
        }
        
        /// <summary>
        /// Last Cumulative amount of void documents
        /// </summary>
        [DispId(1745035320), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual decimal LastGranTotaleDocDiAnnullo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastGranTotaleDocDiAnnullo", AxHost.ActiveXInvokeKind.PropertyGet);
                // This is the second cumulative decimal, read separately from the one above.
                // Summing the two is left to callers.
                return ocx.LastGranTotaleDocDiAnnullo;
            }
        }
        
        /// <summary>
        /// Last web server SSL mode
        /// </summary>
        [DispId(1745035319), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastWebServerSSLMode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastWebServerSSLMode", AxHost.ActiveXInvokeKind.PropertyGet);
                // The mode is a short code that this class does not interpret. Its meaning comes
                // only from the control.
                return ocx.LastWebServerSSLMode;
            }
        }
        
        /// <summary>
        /// Last webserver socket support
        /// </summary>
        [DispId(1745035318), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastWebSocketMode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastWebSocketMode", AxHost.ActiveXInvokeKind.PropertyGet);
                // This is another short mode code, independent of the SSL mode above and returned
                // without mapping.
                return ocx.LastWebSocketMode;
            }
        }
        
        /// <summary>
        /// Last firmware URL file type
        /// </summary>
        [DispId(1745035317), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastFirmwareURLFileType 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastFirmwareURLFileType", AxHost.ActiveXInvokeKind.PropertyGet);
                // The file type is a short code, forwarded as is and not checked against the URL
                // read below.
                return ocx.LastFirmwareURLFileType;
            }
        }
        
        /// <summary>
        /// Last download URL firmware file
        /// </summary>
        [DispId(1745035316), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastFirmwareURL 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastFirmwareURL", AxHost.ActiveXInvokeKind.PropertyGet);
                // The firmware URL is a raw string, like the certificate URL above, and needs
                // parsing by the caller.
                return ocx.LastFirmwareURL;
            }
        }
        
        /// <summary>
        /// Last department offset mode
        /// </summary>
        [DispId(1745035315), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDepartmentOffsetMode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDepartmentOffsetMode", AxHost.ActiveXInvokeKind.PropertyGet);
                // This mode is a string while LastPersonalisedOffsetMultiple below is a short, so
                // comparisons must use the matching type.
                return ocx.LastDepartmentOffsetMode;
            }
        }
        
        /// <summary>
        /// Last personalised offset multiple
        /// </summary>
        [DispId(1745035314), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastPersonalisedOffsetMultiple 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPersonalisedOffsetMultiple", AxHost.ActiveXInvokeKind.PropertyGet);
                // The multiple is returned as a short. Multiplying it in calling code happens in
                // int after widening.
                return ocx.LastPersonalisedOffsetMultiple;
            }
        }
        
        /// <summary>
        /// Last auto Z report mode
        /// </summary>
        [DispId(1745035313), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastAutoZReportMode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastAutoZReportMode", AxHost.ActiveXInvokeKind.PropertyGet);
                // This short mode and the bool LastAutoZReportEnabled are separate reads with no
                // cross-check in this class.
                return ocx.LastAutoZReportMode;
            }
        }
        
        /// <summary>
        /// Last till id
        /// </summary>
        [DispId(1745035700), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastTillId 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTillId", AxHost.ActiveXInvokeKind.PropertyGet);
                // The till id is a string and passes through unchanged.
                return ocx.LastTillId;
            }
        }
        
        /// <summary>
        /// Last request type
        /// </summary>
        [DispId(1745035699), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastRequestType 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRequestType", AxHost.ActiveXInvokeKind.PropertyGet);
                // The request type is returned as a string, not as an enum.
                return ocx.LastRequestType;
            }
        }
        
        /// <summary>
        /// Last number of current lottery files (GAP)
        /// </summary>
        [DispId(1745035698), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumberOfCurrentLotteryFiles 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumberOfCurrentLotteryFiles", AxHost.ActiveXInvokeKind.PropertyGet);
                // Each lottery file and document count is its own short read from ocx. The counts
                // are not totalled or checked against each other here.
                return ocx.LastNumberOfCurrentLotteryFiles;
            }
        }
        
        /// <summary>
        /// Last number of old lottery files (GAP)
        /// </summary>
        [DispId(1745035697), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumberOfOldLotteryFiles 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumberOfOldLotteryFiles", AxHost.ActiveXInvokeKind.PropertyGet);
                // This file count is independent of the current-file count above. A caller summing
                // them gets an int result.
                return ocx.LastNumberOfOldLotteryFiles;
            }
        }
        
        /// <summary>
        /// Last number of rejected lottery files (GAP)
        /// </summary>
        [DispId(1745035696), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumberOfRejectedLotteryFiles 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumberOfRejectedLotteryFiles", AxHost.ActiveXInvokeKind.PropertyGet);
                // Rejected files are read in their own call, guarded like the rest.
                return ocx.LastNumberOfRejectedLotteryFiles;
            }
        }
        
        /// <summary>
        /// Last number of queued lottery documents (GAP)
        /// </summary>
        [DispId(1745035695), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumberOfQueuedLotteryDocuments 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumberOfQueuedLotteryDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
                // The queued-document count is a short, returned unchanged.
                return ocx.LastNumberOfQueuedLotteryDocuments;
            }
        }
        
        /// <summary>
        /// Last number of current lottery documents (GAP)
        /// </summary>
        [DispId(1745035694), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumberOfCurrentLotteryDocuments 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumberOfCurrentLotteryDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
                // Current documents are another independent short read.
                return ocx.LastNumberOfCurrentLotteryDocuments;
            }
        }
        
        /// <summary>
        /// Last number of accepted lottery documents (GAP)
        /// </summary>
        [DispId(1745035693), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumberOfAcceptedLotteryDocuments 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumberOfAcceptedLotteryDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
                // Accepted and rejected counts are separate reads. Adding them gives an int, so
                // 32000 + 1000 is 33000, but casting that back to short in an unchecked context
                // gives 33000 - 65536 = -32536.
                return ocx.LastNumberOfAcceptedLotteryDocuments;
            }
        }
        
        /// <summary>
        /// Last number of rejected lottery documents (GAP)
        /// </summary>
        [DispId(1745035692), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastNumberOfRejectedLotteryDocuments 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumberOfRejectedLotteryDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
                // This is the last lottery count, with the same guard and pass-through as the
                // others.
                return ocx.LastNumberOfRejectedLotteryDocuments;
            }
        }
        
        /// <summary>
        /// Extended graphic printing license
        /// </summary>
        [DispId(1745035691), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string ExtendedGraphicLicense 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("ExtendedGraphicLicense", AxHost.ActiveXInvokeKind.PropertyGet);
                // The getter half of the only read-write property in this file, checked the same
                // way as every read-only getter.
                return ocx.ExtendedGraphicLicense;
            }
            // The setter repeats the null check but passes AxHost.ActiveXInvokeKind.PropertySet,
            // so the exception shows that a write failed rather than a read.
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("ExtendedGraphicLicense", AxHost.ActiveXInvokeKind.PropertySet);
                // The value is handed straight to ocx. No null, length or format check is done in
                // this class before the assignment.
                ocx.ExtendedGraphicLicense = value;
            }
        }
        
        /// <summary>
        /// Last real time out of service condition
        /// </summary>
        [DispId(1745035690), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastRTOutOfServiceCondition 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRTOutOfServiceCondition", AxHost.ActiveXInvokeKind.PropertyGet);
                // The condition is a short code returned without interpretation. Reading it before
                // ocx is set throws like every other getter.
                return ocx.LastRTOutOfServiceCondition;
            }
        }
        
        /// <summary>
        /// Last real time recover certificate condition
        /// </summary>
        [DispId(1745035689), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short LastRTRecoverCertificateCondition 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRTRecoverCertificateCondition", AxHost.ActiveXInvokeKind.PropertyGet);
                // This final getter follows the same guard-then-forward pattern. It is read
                // independently of LastRTOutOfServiceCondition, and nothing links the two values
                // here.
                return ocx.LastRTRecoverCertificateCondition;
            }
        }
    }
}
