/*
 * Declares the COM contract through which managed code drives a printer control: an interface of
 * settings and operations, a dispatch-based source interface carrying one error callback, and an
 * event interface that hands handler subscription to an event provider. Connection properties are
 * set, and the link is opened and closed through the Port, Socket or Usb methods. The op* methods
 * and OutputStr each return an enumEPS_OP_RETVALUE status, while errors also reach subscribers
 * through FPError with both codes passed by reference. The empty interface at the end joins
 * operations and events into one type, and its CoClass attribute lets new MivolixFPControl()
 * create a MivolixFPControlClass.
 */
using System;
using System.Runtime.InteropServices;
namespace MelreRa
{
	/// <summary>
	/// Handler of the control's FPError event: the printer's error code and its extended code.
	/// </summary>
	public delegate void __MivolixFPControl_FPErrorEventHandler(ref short ErrorCode, ref int ErrorCodeExtended);

	/// <summary>
	/// Source interface of the control. Its IID is the one the event provider looks up on the
	/// control's connection point container; each sink helper implements it.
	/// </summary>
	[Guid("6AC04379-B61E-4CAA-ACEB-E2BF0A582459")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface __MivolixFPControl
	{
		/// <summary>
		/// Because the source interface is IDispatch-based, the control invokes this callback by
		/// dispatch id 1 rather than by name, so changing the number would stop handlers from being
		/// called.
		/// </summary>
		[DispId(1)]
		void FPError(ref short ErrorCode, ref int ErrorCodeExtended);
	}

	/// <summary>
	/// Event interface of the control: handlers added here go through the event provider, which
	/// advises a sink helper on the control's connection point.
	/// </summary>
	[ComEventInterface(typeof(__MivolixFPControl), typeof(__MivolixFPControl_EventProvider))]
	[ComVisible(false)]
	public interface __MivolixFPControl_Event
	{
		/// <summary>
		/// The delegate mirrors the source method's ref parameters, so a handler receives the same
		/// ErrorCode and ErrorCodeExtended references the control passed.
		/// </summary>
		event __MivolixFPControl_FPErrorEventHandler FPError;
	}

	/// <summary>
	/// The control's interface: port settings, the operations sent to the printer and the Last*
	/// values each operation leaves behind.
	/// </summary>
	[Guid("777956AB-A52F-48A2-84F9-B9964F749A0A")]
	public interface _MivolixFPControl
	{
		// Settings of the connection and of the control.
		string callingProcessName { get; set; }
		/// <summary>
		/// Named values are COMM_SERIAL (0), COMM_SOCKET (1) and COMM_USB (2); any other int cast
		/// to the enum is accepted by the type but has no name.
		/// </summary>
		enumEPS_COMM_MODALITY COMM_Modality { get; set; }
		short COMPort { get; set; }
		/// <summary>
		/// enumEPS_EUROSETTINGS names only EPS_EUROSET_RICERCA, which is 0 and therefore also the
		/// default of an unset value of that enum.
		/// </summary>
		enumEPS_EUROSETTINGS EuroSettings { get; set; }
		string ExtendedLicenseTicketing { get; set; }
		short Major { get; }
		short Minor { get; }
		short Revision { get; }
		bool OCXBusy { get; }
		string RemotePrinterIPAddress { get; set; }
		/// <summary>
		/// Being a short, this holds port numbers only up to 32767 as positive values.
		/// </summary>
		short RemotePrinterTCPPortNumber { get; set; }
		bool Retry { get; set; }
		string Settings { get; set; }
		/// <summary>
		/// TimeoutACK and TimeoutOP are shorts here, while LastTimeoutACK and LastTimeoutOP below
		/// are ints.
		/// </summary>
		short TimeoutACK { get; set; }
		short TimeoutOP { get; set; }
		short UsbAddress { get; set; }

		// Serial port, socket and USB.
		void PortOpen();
		void PortClose();
		bool PortIsOpen();
		/// <summary>
		/// Of the three IsOpen checks, only SocketIsOpen takes an argument, an int, the same type
		/// SocketOpen returns.
		/// </summary>
		int SocketOpen();
		void SocketClose();
		bool SocketIsOpen(int Socket);
		void UsbOpen();
		void UsbClose();
		bool UsbIsOpen();

		// Operations called directly.
		enumEPS_OP_RETVALUE opActivateESCPOSCommand(int Ope, int Length, bool Flag, string ExitID);
		/// <summary>
		/// Test a result against EPS_OP_SUCCESS (0) rather than by sign: failures are -1 and the
		/// positive codes 1 to 4, 7 and 8, while 5 and 6 have no name and print as bare numbers.
		/// </summary>
		enumEPS_OP_RETVALUE OutputStr(string Data);
		/// <summary>
		/// Date and time go in as five separate ints with no seconds field.
		/// </summary>
		enumEPS_OP_RETVALUE opProgDataOra(int Day, int Month, int Year, int Hour, int Minute);
		/// <summary>
		/// The range is given as start and end day, month and year as ints; opZDGFEDate below takes
		/// the same fields as strings and has no FirstRecord flag.
		/// </summary>
		enumEPS_OP_RETVALUE opReadDGFEDate(int Ope, int IniDay, int IniMonth, int IniYear, int EndDay, int EndMonth, int EndYear, bool FirstRecord);
		/// <summary>
		/// One date plus a number range IniNum to EndNum selects the records; opZDGFENumPro is the
		/// string-typed counterpart without FirstRecord.
		/// </summary>
		enumEPS_OP_RETVALUE opReadDGFENumPro(int Ope, int Day, int Month, int Year, int IniNum, int EndNum, bool FirstRecord);
		enumEPS_OP_RETVALUE opReadMatrFisc(int Ope);
		enumEPS_OP_RETVALUE opReadStato(int Ope);
		enumEPS_OP_RETVALUE opReadStatoRT(int Ope);

		// Operations sent by name; each argument is one slot of the caller's array.
		enumEPS_OP_RETVALUE opAddRowDesc(string Ope, string Type, string Index, string Font, string Text, string JumpLine);
		enumEPS_OP_RETVALUE opApriCassetto(string Ope);
		enumEPS_OP_RETVALUE opApriScontrinoFiscale(string Ope);
		/// <summary>
		/// Amount is text like every argument in this group, so the caller chooses its textual form
		/// and the interface converts nothing.
		/// </summary>
		enumEPS_OP_RETVALUE opBeginFiscalDocument(string Ope, string Amount, string Kind, string Type);
		enumEPS_OP_RETVALUE opDatiSNoFisc(string Ope, string Font, string Text);
		enumEPS_OP_RETVALUE opEndFiscalDocument(string Ope, string Conf, string Type);
		enumEPS_OP_RETVALUE opEndSNoFisc(string Ope);
		enumEPS_OP_RETVALUE opFattura(string Ope, string Number, string Type);
		enumEPS_OP_RETVALUE opIniSNoFisc(string Ope);
		enumEPS_OP_RETVALUE opMsgVisoreCortesia(string Ope, string Text, string Text2, string Type);
		enumEPS_OP_RETVALUE opPaymentLight(string Ope, string Text, string Amount, string Type, string Index, string Just);
		enumEPS_OP_RETVALUE opPrintBarcodeExtended(string Ope, string Position, string Width, string Height, string Hri, string Font, string Reserved1, string Reserved2, string Type, string Text);
		enumEPS_OP_RETVALUE opPrintTotalAmountFiscalDocument(string Ope, string Type);
		/// <summary>
		/// opProgConf, opProgFlag and opReadConf take no Ope argument, and opReadDataOra takes none
		/// at all, so the caller's array starts at a different slot for these.
		/// </summary>
		enumEPS_OP_RETVALUE opProgConf(string NumConf, string Value);
		enumEPS_OP_RETVALUE opProgFlag(string NumFlag, string Value);
		enumEPS_OP_RETVALUE opReadConf(string NumConf);
		enumEPS_OP_RETVALUE opReadDataOra();
		enumEPS_OP_RETVALUE opReadDGFEState(string Ope);
		enumEPS_OP_RETVALUE opReadNumeroScontrino(string Ope);
		/// <summary>
		/// The only argument in this group typed as an enum: its named values are Giornaliero (1)
		/// and EPS_CXC_GRUPPO_FINANZIARIO (2), so the default value 0 has no name.
		/// </summary>
		enumEPS_OP_RETVALUE opReadTotaleFinanziarioFiscaleGiornaliero(enumEPS_PERIODO Periodo);
		/// <summary>
		/// Argument order differs between these three: opRepartoLight takes Qty before Text, while
		/// opRepartoResoLight and opRepartoStornoLight take Text before Qty, so positional calls
		/// must follow each signature.
		/// </summary>
		enumEPS_OP_RETVALUE opRepartoLight(string Ope, string Qty, string Text, string UnitCost, string Dep, string Just);
		enumEPS_OP_RETVALUE opRepartoResoLight(string Ope, string Text, string Qty, string UnitCost, string Dep, string Just);
		enumEPS_OP_RETVALUE opRepartoStornoLight(string Ope, string Text, string Qty, string UnitCost, string Dep, string Just);
		enumEPS_OP_RETVALUE opRicFiscale(string Ope, string Number, string Type);
		enumEPS_OP_RETVALUE opRistampaScontr(string Ope);
		enumEPS_OP_RETVALUE opStampaVisSubtotale(string Ope, string Type, string Display);
		enumEPS_OP_RETVALUE opSubTot(string Ope, string Text, string Amount, string Type, string Index, string Just);
		enumEPS_OP_RETVALUE opValMinusLight(string Ope, string Text, string Amount, string Type, string Dep, string Just);
		enumEPS_OP_RETVALUE opVoidTot(string Ope);
		enumEPS_OP_RETVALUE opXTotFinGior(string Ope);
		enumEPS_OP_RETVALUE opZChiusuraFisc(string Ope);
		/// <summary>
		/// The date range is passed as seven strings, so no type check stops a day and a month from
		/// being swapped.
		/// </summary>
		enumEPS_OP_RETVALUE opZDGFEDate(string Ope, string IniDay, string IniMonth, string IniYear, string EndDay, string EndMonth, string EndYear);
		enumEPS_OP_RETVALUE opZDGFENumPro(string Ope, string Day, string Month, string Year, string IniNum, string EndNum);
		enumEPS_OP_RETVALUE opZTotFinGior(string Ope);

		// Results of the last operation.
		short LastRTNumberOfArchivedRejectedFiles { get; }
		bool LastForcedPaperWidth58 { get; }
		string LastDocumentRefundVoidStatus { get; }
		bool LastAutoZReportEnabled { get; }
		bool LastPrintX01FinancialReport { get; }
		short LastLatestZReportNumber { get; }
		/// <summary>
		/// The latest Z report's time is exposed twice: as separate short parts here and below, and
		/// as the single DateTime LastLatestZReportDate.
		/// </summary>
		short LastLatestZReportDay { get; }
		short LastLatestZReportMonth { get; }
		short LastLatestZReportYear { get; }
		short LastLatestZReportHour { get; }
		short LastLatestZReportMin { get; }
		DateTime LastLatestZReportDate { get; }
		string LastZReportSearchResultCode { get; }
		DateTime LastZReportPrinterDate { get; }
		string LastZReportTaxAuthorityOperationID { get; }
		DateTime LastZReportTaxAuthorityReplyDate { get; }
		short LastNumIndexInterventionFunction { get; }
		short LastNumSequenceRecord { get; }
		bool LastInterventionOperationFlag { get; }
		string LastAuthorisedTechCF { get; }
		string LastLabTaxCode { get; }
		string LastRetailerTaxCode { get; }
		string LastTaxAuthorityServiceCode { get; }
		string LastInterventionDescription { get; }
		string LastCAAECertificateURL { get; }
		string LastRxCommandInDirectIoMode { get; }
		string LastRxDataInDirectIoMode { get; }
		string LastNotUsed { get; }
		string LastEFTPOSOutcome { get; }
		/// <summary>
		/// These four counters are ints, so they cannot hold values above 2,147,483,647.
		/// </summary>
		int LastDiskPartitionBytesUsed { get; }
		int LastDiskPartitionBytesFree { get; }
		int LastDiskPartitionINodesUsed { get; }
		int LastDiskPartitionINodesFree { get; }
		/// <summary>
		/// These two grand totals are decimal, while LastGranTotale below is double, so mixing them
		/// in arithmetic needs an explicit conversion.
		/// </summary>
		decimal LastGranTotaleDocDiReso { get; }
		decimal LastGranTotaleDocDiAnnullo { get; }
		short LastWebServerSSLMode { get; }
		short LastWebSocketMode { get; }
		short LastFirmwareURLFileType { get; }
		string LastFirmwareURL { get; }
		string LastDepartmentOffsetMode { get; }
		short LastPersonalisedOffsetMultiple { get; }
		short LastAutoZReportMode { get; }
		string LastTillId { get; }
		string LastRequestType { get; }
		short LastNumberOfCurrentLotteryFiles { get; }
		short LastNumberOfOldLotteryFiles { get; }
		short LastNumberOfRejectedLotteryFiles { get; }
		short LastNumberOfQueuedLotteryDocuments { get; }
		short LastNumberOfCurrentLotteryDocuments { get; }
		short LastNumberOfAcceptedLotteryDocuments { get; }
		short LastNumberOfRejectedLotteryDocuments { get; }
		/// <summary>
		/// Unlike the read-only Last* values around it, ExtendedGraphicLicense can also be set.
		/// </summary>
		string ExtendedGraphicLicense { get; set; }
		short LastRTOutOfServiceCondition { get; }
		short LastRTRecoverCertificateCondition { get; }
		int LastAA { get; }
		string LastAliquota { get; }
		string LastBarcodePLU { get; }
		string LastBarcodePromo { get; }
		int LastCC { get; }
		string LastCodKeyPromo { get; }
		string LastCodOprSegr { get; }
		string LastCodPLU { get; }
		string LastCodPLUPromo { get; }
		string LastCodProd { get; }
		string LastConf { get; }
		string LastCPUsw { get; }
		string LastDate { get; }
		string LastDatoLetto { get; }
		string LastDescCartaCC { get; }
		string LastDescContante { get; }
		string LastDescEsenzione { get; }
		string LastDescOpr { get; }
		string LastDescPLU { get; }
		string LastDescPromo { get; }
		string LastDescReparto { get; }
		string LastDescrRigaIntestazione { get; }
		string LastDescTicket { get; }
		string LastDescValuta { get; }
		string LastDGFE { get; }
		int LastDGFENum { get; }
		string LastDGFEState { get; }
		int LastDGFEUtil { get; }
		int LastEERR { get; }
		int LastFlag { get; }
		int LastGG { get; }
		double LastGranTotale { get; }
		string LastGruppoStampa { get; }
		int LastHH { get; }
		double LastImp { get; }
		double LastImponibileLetto { get; }
		double LastImportoValuta { get; }
		bool LastIsPaymentLightGlobal { get; }
		int LastItem { get; }
		double LastLimite { get; }
		/// <summary>
		/// The fiscal number is available as an int here and as a string in LastMatrFiscExtended.
		/// </summary>
		int LastMatrFisc { get; }
		string LastMatrFiscExtended { get; }
		string LastMFsw { get; }
		int LastMin { get; }
		int LastMM { get; }
		string LastModel { get; }
		int LastNCartaCC { get; }
		int LastNContanteDesc { get; }
		double LastNettoPrecedente { get; }
		int LastNKey { get; }
		int LastNR { get; }
		int LastNReparto { get; }
		int LastNRepPLU { get; }
		int LastNRepPromo { get; }
		int LastNRigheBiancheFatt { get; }
		int LastNRigheFatt { get; }
		int LastNS { get; }
		int LastNTassa { get; }
		int LastNTassaRep { get; }
		int LastNTipoTicket { get; }
		int LastNum { get; }
		int LastNumAzzeramenti { get; }
		int LastNumConf { get; }
		int LastNumeroOperatore { get; }
		int LastNumFatt { get; }
		int LastNumFlag { get; }
		int LastNumPromo { get; }
		int LastNumRiga { get; }
		int LastNumSF { get; }
		int LastNumSNF { get; }
		int LastNumTick { get; }
		int LastNValuta { get; }
		string LastOEM { get; }
		string LastOP { get; }
		int LastOPCode { get; }
		int LastParametroDaLeggere { get; }
		double LastPerc { get; }
		double LastPercReparto { get; }
		int LastPerOpr { get; }
		double LastPre { get; }
		double LastPrezzo1 { get; }
		double LastPrezzo2 { get; }
		double LastPrezzo3 { get; }
		double LastPrice1PLU { get; }
		double LastPrice2PLU { get; }
		double LastPrice3PLU { get; }
		double LastPricePromo { get; }
		string LastPS2Fun { get; }
		string LastPS2Key { get; }
		double LastQta { get; }
		int LastRep { get; }
		double LastRest { get; }
		double LastRim { get; }
		string LastRTDeviceType { get; }
		string LastStampaIntestazione { get; }
		string LastState { get; }
		double LastSubRim { get; }
		double LastSubT { get; }
		double LastSubTotFisc { get; }
		double LastSubTotNFisc { get; }
		int LastSuperGruppoMerceologico { get; }
		/// <summary>
		/// Read back as ints, while the TimeoutACK and TimeoutOP settings above are shorts, so
		/// assigning one to the other needs a cast.
		/// </summary>
		int LastTimeoutACK { get; }
		int LastTimeoutOP { get; }
		int LastTipoPre { get; }
		string LastTipoRichiestaSubTotal { get; }
		string LastTipoStampa { get; }
		double LastTotAC { get; }
		int LastTotaleConteggiLetti { get; }
		double LastTotaleImportiLetti { get; }
		int LastTotalePezziLetti { get; }
		int LastTotalePezziRepartoLetti { get; }
		double LastTotAmountPLU { get; }
		double LastTotFisc { get; }
		double LastTotImp1 { get; }
		double LastTotImp2 { get; }
		int LastTotItemPLU { get; }
		double LastTotNFisc { get; }
		double LastTotOp1 { get; }
		double LastTotOp2 { get; }
		int LastTypePromo { get; }
		string LastUMFattura { get; }
		double LastValoreTicket { get; }
		/// <summary>
		/// Amounts typed double are binary floating point, so a value such as 0.1 is held
		/// approximately; round or compare with a tolerance before checking equality.
		/// </summary>
		double LastValoreValuta { get; }
	}

	/// <summary>
	/// The control as a coclass: its interface joined with its events.
	/// </summary>
	[ComImport]
	[Guid("777956AB-A52F-48A2-84F9-B9964F749A0A")]
	[CoClass(typeof(MivolixFPControlClass))]
	public interface MivolixFPControl : _MivolixFPControl, __MivolixFPControl_Event
	{
	}
}
