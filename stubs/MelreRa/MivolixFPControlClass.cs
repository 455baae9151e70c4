// A plain stand-in for the fiscal-printer ActiveX control and the printer behind it: there is no
// COM and no printer here. It keeps in memory what the printer keeps while the program runs (port,
// open document and its total, counters, clock, electronic journal, daily totals, drawer, display),
// writes every printed line to a text file standing for the paper roll (MELRERA_PAPER_ROLL, else
// MelreRaPaperRoll.txt in the working directory), answers through the Last* properties, and raises
// FPError to the sinks advised on its connection point when an operation fails. Its serial identity
// is fixed: RT printer 99MEM123456 (OEM 99, RT device type M, model EM, fiscal number 123456), on
// serial port COM1, USB address 1, or any LAN address with a TCP port above 0.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace MelreRa
{
	[Guid("DD0715CF-3748-40EB-AC5B-0CB66099842F")]
	public partial class MivolixFPControlClass : MivolixFPControl, IConnectionPointContainer, IConnectionPoint
	{
		// Printer error codes (LastEERR) the callers know, and the one for a document in the wrong state.
		private const int ErrDateBefore = 9, ErrWrongDate = 10, ErrWrongState = 11, ErrClosureNeeded = 17;
		private const int JournalCapacity = 100000;

		private class Record
		{
			public DateTime Date;
			public int Number;
			public string Text;
		}

		// Open document: 'N' none, 'F' fiscal receipt, 'P' fiscal receipt being paid, 'S' non-fiscal, 'D' fiscal document.
		private char doc = 'N';
		private bool portOpen, socketOpen, usbOpen, drawerOpen;
		private int socketNumber, receipts, nonFiscal, zReports, escposLeft;
		private decimal total, paid, dayTotal, grandTotal;
		private TimeSpan clockOffset;
		private DateTime lastDocumentDate = DateTime.MinValue;
		private readonly List<Record> journal = new List<Record>();
		private readonly List<string> lastFiscalDocument = new List<string>();
		private List<Record> dgfeSelection;
		private int dgfeNext;
		private string display = "";
		private readonly Dictionary<int, string> conf = new Dictionary<int, string>();
		private readonly Dictionary<int, string> flags = new Dictionary<int, string>();
		private readonly Dictionary<int, __MivolixFPControl> sinks = new Dictionary<int, __MivolixFPControl>();
		private int lastCookie;
		private __MivolixFPControl_EventProvider events;

		public static string PaperRollPath
		{
			get { return Environment.GetEnvironmentVariable("MELRERA_PAPER_ROLL") ?? Path.Combine(Environment.CurrentDirectory, "MelreRaPaperRoll.txt"); }
		}

		private DateTime Clock { get { return DateTime.Now + clockOffset; } }

		// ---- Events: handlers go through the event provider, which advises a sink helper here.
		public event __MivolixFPControl_FPErrorEventHandler FPError
		{
			add
			{
				lock (this) { if (events == null) events = new __MivolixFPControl_EventProvider(this); }
				((__MivolixFPControl_Event)events).FPError += value;
			}
			remove
			{
				if (events == null) return;
				try { ((__MivolixFPControl_Event)events).FPError -= value; }
				catch (ArgumentException) { } // the provider releases its connection point as a COM object, which this class is not
			}
		}

		/// <summary>
		/// Neither enumerator is available in this stub: EnumConnectionPoints and EnumConnections
		/// throw NotSupportedException, whereas a COM connection point container hands back an
		/// enumerator of its connection points. Callers must reach the single connection point
		/// through FindConnectionPoint instead.
		/// </summary>
		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }
		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
		{
			// Only the GUID of the event interface is accepted, and the container returns itself
			// as that connection point. Any other interface gives an ArgumentException in this
			// stub, whereas a COM container answers with the CONNECT_E_NOCONNECTION failure
			// result, which .NET callers see as a COMException.
			if (riid != typeof(__MivolixFPControl).GUID) throw new ArgumentException("No connection point for " + riid);
			ppCP = this;
		}
		public void GetConnectionInterface(out Guid pIID) { pIID = typeof(__MivolixFPControl).GUID; }
		public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { ppCPC = this; }
		public void Advise(object pUnkSink, out int pdwCookie)
		{
			// In this stub the sink is cast straight to the event interface, so any other object
			// throws InvalidCastException before it is stored, whereas a COM connection point
			// refuses it with a failure result. Cookies start at 1 and grow by one with each
			// Advise.
			lock (sinks) { pdwCookie = ++lastCookie; sinks.Add(pdwCookie, (__MivolixFPControl)pUnkSink); }
		}
		/// <summary>
		/// In this stub an unknown or already removed cookie is ignored, because Dictionary.Remove
		/// just returns false; a COM connection point reports CONNECT_E_NOCONNECTION for such a
		/// cookie.
		/// </summary>
		public void Unadvise(int dwCookie) { lock (sinks) sinks.Remove(dwCookie); }
		public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }

		// ---- Settings and connection.
		public string callingProcessName { get; set; }
		public enumEPS_COMM_MODALITY COMM_Modality { get; set; }
		public short COMPort { get; set; }
		public enumEPS_EUROSETTINGS EuroSettings { get; set; }
		public string ExtendedGraphicLicense { get; set; }
		public string ExtendedLicenseTicketing { get; set; }
		public string RemotePrinterIPAddress { get; set; }
		public short RemotePrinterTCPPortNumber { get; set; }
		public bool Retry { get; set; }
		public string Settings { get; set; }
		public short TimeoutACK { get; set; }
		public short TimeoutOP { get; set; }
		public short UsbAddress { get; set; }

		// The printer sits on serial port COM1 and USB address 1; nothing answers elsewhere.
		public void PortOpen() { portOpen = COMPort == 1; }
		public void PortClose() { portOpen = false; }
		public bool PortIsOpen() { return portOpen; }
		public int SocketOpen()
		{
			if (string.IsNullOrEmpty(RemotePrinterIPAddress) || RemotePrinterTCPPortNumber <= 0) return 0;
			socketOpen = true;
			return ++socketNumber;
		}
		public void SocketClose() { socketOpen = false; }
		public bool SocketIsOpen(int Socket) { return socketOpen; }
		public void UsbOpen() { usbOpen = UsbAddress == 1; }
		public void UsbClose() { usbOpen = false; }
		public bool UsbIsOpen() { return usbOpen; }

		// ---- Answers the operations leave behind.
		public string LastState { get; private set; }
		public string LastCPUsw { get; private set; }
		public string LastMFsw { get; private set; }
		public int LastEERR { get; private set; }
		public int LastOPCode { get; private set; }
		public string LastDate { get; private set; }
		public int LastGG { get; private set; }
		public int LastMM { get; private set; }
		public int LastAA { get; private set; }
		public int LastHH { get; private set; }
		public int LastMin { get; private set; }
		public int LastNumSF { get; private set; }
		public int LastNumSNF { get; private set; }
		public int LastNumAzzeramenti { get; private set; }
		public double LastSubTotFisc { get; private set; }
		public double LastTotaleImportiLetti { get; private set; }
		public double LastGranTotale { get; private set; }
		public bool LastIsPaymentLightGlobal { get; private set; }
		public string LastModel { get; private set; }
		public string LastOEM { get; private set; }
		public string LastRTDeviceType { get; private set; }
		public int LastMatrFisc { get; private set; }
		public string LastMatrFiscExtended { get; private set; }
		public int LastDGFEUtil { get; private set; }
		public int LastDGFENum { get; private set; }
		public string LastDGFE { get; private set; }
		public int LastNumConf { get; private set; }
		public string LastConf { get; private set; }

		// Runs one operation: the port must be open and the open document one of those in docs;
		// the body prints and answers the printer's error code (0 = done). A failure raises FPError.
		private enumEPS_OP_RETVALUE Send(string docs, Func<int> body)
		{
			enumEPS_OP_RETVALUE result = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS;
			LastEERR = 0;
			if (!(portOpen || socketOpen || usbOpen)) result = enumEPS_OP_RETVALUE.EPS_OP_NOAPERTE;
			else if (docs.IndexOf(doc) < 0) LastEERR = ErrWrongState;
			else
			{
				try { LastEERR = body(); }
				catch (FormatException) { result = enumEPS_OP_RETVALUE.EPS_OP_PARAMETRI_NOOK; }
				catch (OverflowException) { result = enumEPS_OP_RETVALUE.EPS_OP_PARAMETRI_NOOK; }
			}
			if (LastEERR != 0) result = enumEPS_OP_RETVALUE.EPS_OP_COMUNICAZIONE_NOOK;
			LastDate = Clock.ToString(CultureInfo.CurrentCulture);
			if (result != enumEPS_OP_RETVALUE.EPS_OP_SUCCESS)
			{
				short code = (short)result;
				int extended = LastEERR;
				List<__MivolixFPControl> advised;
				lock (sinks) advised = new List<__MivolixFPControl>(sinks.Values);
				foreach (__MivolixFPControl sink in advised) sink.FPError(ref code, ref extended);
			}
			return result;
		}

		// Prints a line on the paper roll; lines of fiscal documents also go to the journal.
		private void Print(string line)
		{
			File.AppendAllText(PaperRollPath, line + Environment.NewLine);
			if (doc == 'F' || doc == 'P' || doc == 'D')
			{
				journal.Add(new Record { Date = Clock, Number = doc == 'D' ? 0 : receipts + 1, Text = line });
				lastFiscalDocument.Add(line);
			}
		}

		private static decimal Amount(string value)
		{
			if (string.IsNullOrEmpty(value)) return 0;
			return decimal.Parse(value.Replace(',', '.'), NumberStyles.Number, CultureInfo.InvariantCulture);
		}

		private static int Number(string value) { return int.Parse(value ?? "", CultureInfo.InvariantCulture); }

		private static string Line(string text, decimal amount)
		{
			return string.Format(CultureInfo.InvariantCulture, "{0,-30}{1,10:0.00}", text, amount);
		}

		// Opens a document: the drawer is shut before it, and a fiscal one starts a new copy.
		private void Open(char kind, string title)
		{
			drawerOpen = false;
			if (kind != 'S') lastFiscalDocument.Clear();
			doc = kind;
			Print(title);
		}

		private void Close(string footer)
		{
			Print(footer);
			Print(Clock.ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture));
			lastDocumentDate = Clock;
			doc = 'N';
		}

		// ---- Status, identity and clock.
		public enumEPS_OP_RETVALUE opReadStato(int Ope)
		{
			return Send("NFPSD", () =>
			{
				char document = doc == 'N' ? '1' : doc == 'F' ? (total < 0 ? '5' : '0') : doc == 'P' ? '3' : '2';
				char dgfe = journal.Count >= JournalCapacity ? '5' : journal.Count * 10 >= JournalCapacity * 9 ? '1' : '0';
				LastState = new string(new[] { '0', dgfe, drawerOpen ? '0' : '1', document });
				LastCPUsw = "01.00";
				LastMFsw = "01.00";
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opReadStatoRT(int Ope)
		{
			return Send("NFPSD", () => { LastRTDeviceType = "M"; return 0; });
		}

		public enumEPS_OP_RETVALUE opReadMatrFisc(int Ope)
		{
			return Send("NFPSD", () =>
			{
				LastModel = "EM";
				LastOEM = "99";
				LastMatrFisc = 123456;
				LastMatrFiscExtended = LastMatrFisc.ToString("000000") + LastOEM + LastModel;
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opReadDataOra()
		{
			return Send("NFPSD", () =>
			{
				DateTime now = Clock;
				LastGG = now.Day;
				LastMM = now.Month;
				LastAA = now.Year;
				LastHH = now.Hour;
				LastMin = now.Minute;
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opProgDataOra(int Day, int Month, int Year, int Hour, int Minute)
		{
			return Send("N", () =>
			{
				DateTime date;
				if (Year < 100) Year += 2000;
				try { date = new DateTime(Year, Month, Day, Hour, Minute, 0); }
				catch (ArgumentOutOfRangeException) { return ErrWrongDate; }
				if (date.AddMinutes(1) <= lastDocumentDate) return ErrDateBefore;
				if ((receipts > 0 || dayTotal != 0) && date.Date != lastDocumentDate.Date) return ErrClosureNeeded;
				clockOffset = date - DateTime.Now;
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opReadNumeroScontrino(string Ope)
		{
			return Send("NFPSD", () => { LastNumSF = receipts + 1; return 0; });
		}

		public enumEPS_OP_RETVALUE opProgConf(string NumConf, string Value)
		{
			return Send("N", () => { conf[Number(NumConf)] = Value; return 0; });
		}

		public enumEPS_OP_RETVALUE opReadConf(string NumConf)
		{
			return Send("NFPSD", () =>
			{
				string value;
				LastNumConf = Number(NumConf);
				LastConf = conf.TryGetValue(LastNumConf, out value) ? value : "";
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opProgFlag(string NumFlag, string Value)
		{
			return Send("N", () => { flags[Number(NumFlag)] = Value; return 0; });
		}

		public enumEPS_OP_RETVALUE opApriCassetto(string Ope)
		{
			return Send("NFPSD", () => { drawerOpen = true; return 0; });
		}

		public enumEPS_OP_RETVALUE opMsgVisoreCortesia(string Ope, string Text, string Text2, string Type)
		{
			return Send("NFPSD", () => { display = (Text + " " + Text2).Trim(); return 0; });
		}

		// ---- Fiscal receipt.
		private void OpenReceipt()
		{
			if (doc != 'N') return;
			total = 0;
			paid = 0;
			Open('F', "SCONTRINO FISCALE N. " + (receipts + 1));
		}

		public enumEPS_OP_RETVALUE opApriScontrinoFiscale(string Ope)
		{
			return Send("N", () => { OpenReceipt(); return 0; });
		}

		private enumEPS_OP_RETVALUE Item(string label, int sign, string Text, string Qty, string UnitCost)
		{
			return Send("NF", () =>
			{
				decimal quantity = string.IsNullOrEmpty(Qty) ? 1 : Amount(Qty), amount = quantity * Amount(UnitCost);
				OpenReceipt();
				if (quantity != 1) Print(string.Format(CultureInfo.InvariantCulture, "{0} x {1:0.00}", quantity, Amount(UnitCost)));
				Print(Line((label + Text).Trim(), sign * amount));
				total += sign * amount;
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opRepartoLight(string Ope, string Qty, string Text, string UnitCost, string Dep, string Just)
		{
			return Item("", 1, Text, Qty, UnitCost);
		}

		public enumEPS_OP_RETVALUE opRepartoResoLight(string Ope, string Text, string Qty, string UnitCost, string Dep, string Just)
		{
			return Item("RESO ", -1, Text, Qty, UnitCost);
		}

		public enumEPS_OP_RETVALUE opRepartoStornoLight(string Ope, string Text, string Qty, string UnitCost, string Dep, string Just)
		{
			return Item("STORNO ", -1, Text, Qty, UnitCost);
		}

		public enumEPS_OP_RETVALUE opValMinusLight(string Ope, string Text, string Amount, string Type, string Dep, string Just)
		{
			return Item("SCONTO ", -1, Text, "1", Amount);
		}

		public enumEPS_OP_RETVALUE opStampaVisSubtotale(string Ope, string Type, string Display)
		{
			return Send("F", () => { Print(Line("SUBTOTALE", total)); return 0; });
		}

		public enumEPS_OP_RETVALUE opSubTot(string Ope, string Text, string Amount, string Type, string Index, string Just)
		{
			return Send("FP", () => { LastSubTotFisc = (double)total; Print(Line("SUBTOTALE", total)); return 0; });
		}

		public enumEPS_OP_RETVALUE opPaymentLight(string Ope, string Text, string Amount, string Type, string Index, string Just)
		{
			return Send("FP", () =>
			{
				decimal amount = MivolixFPControlClass.Amount(Amount);
				if (amount == 0) amount = total - paid;
				paid += amount;
				Print(Line(string.IsNullOrEmpty(Text) ? "PAGAMENTO" : Text, amount));
				LastNumSF = receipts + 1;
				LastIsPaymentLightGlobal = paid >= total;
				if (!LastIsPaymentLightGlobal)
				{
					doc = 'P';
					return 0;
				}
				Print(Line("TOTALE EURO", total));
				if (paid > total) Print(Line("RESTO", paid - total));
				dayTotal += total;
				grandTotal += total;
				Close("SCONTRINO N. " + LastNumSF);
				receipts = LastNumSF;
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opVoidTot(string Ope)
		{
			return Send("FP", () => { LastNumSF = receipts + 1; Close("SCONTRINO N. " + LastNumSF + " ANNULLATO"); receipts = LastNumSF; return 0; });
		}

		public enumEPS_OP_RETVALUE opAddRowDesc(string Ope, string Type, string Index, string Font, string Text, string JumpLine)
		{
			return Send("NFPSD", () => { Print(Text ?? ""); return 0; });
		}

		public enumEPS_OP_RETVALUE opActivateESCPOSCommand(int Ope, int Length, bool Flag, string ExitID)
		{
			return Send("NFPSD", () => { escposLeft = Length; return 0; });
		}

		public enumEPS_OP_RETVALUE OutputStr(string Data)
		{
			return Send("NFPSD", () =>
			{
				if (string.IsNullOrEmpty(Data)) return 0;
				if (escposLeft <= 0) return ErrWrongState;
				escposLeft -= Data.Length;
				if (escposLeft <= 0) Print("[GRAFICA]");
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opPrintBarcodeExtended(string Ope, string Position, string Width, string Height, string Hri, string Font, string Reserved1, string Reserved2, string Type, string Text)
		{
			return Send("NFPSD", () => { Print("[BARCODE " + Type + " " + Text + "]"); return 0; });
		}

		// ---- Non-fiscal document.
		public enumEPS_OP_RETVALUE opIniSNoFisc(string Ope)
		{
			return Send("N", () => { Open('S', "DOCUMENTO NON FISCALE"); return 0; });
		}

		public enumEPS_OP_RETVALUE opDatiSNoFisc(string Ope, string Font, string Text)
		{
			return Send("SD", () => { Print(Text ?? ""); return 0; });
		}

		public enumEPS_OP_RETVALUE opEndSNoFisc(string Ope)
		{
			return Send("S", () => { Close("NON FISCALE N. " + ++nonFiscal); LastNumSNF = nonFiscal; return 0; });
		}

		public enumEPS_OP_RETVALUE opRistampaScontr(string Ope)
		{
			return Send("N", () =>
			{
				Record last = journal.FindLast(r => r.Number > 0);
				if (last == null) return ErrWrongState;
				Open('S', "COPIA SCONTRINO N. " + last.Number);
				foreach (Record r in journal.FindAll(r => r.Number == last.Number && r.Date.Date == last.Date.Date)) Print(r.Text);
				Close("NON FISCALE N. " + ++nonFiscal);
				LastNumSNF = nonFiscal;
				return 0;
			});
		}

		// ---- Fiscal document (invoice or fiscal receipt) built line by line.
		public enumEPS_OP_RETVALUE opBeginFiscalDocument(string Ope, string Amount, string Kind, string Type)
		{
			return Send("N", () => { total = MivolixFPControlClass.Amount(Amount); Open('D', "DOCUMENTO FISCALE"); return 0; });
		}

		public enumEPS_OP_RETVALUE opPrintTotalAmountFiscalDocument(string Ope, string Type)
		{
			return Send("D", () => { Print(Line("TOTALE EURO", total)); return 0; });
		}

		public enumEPS_OP_RETVALUE opEndFiscalDocument(string Ope, string Conf, string Type)
		{
			return Send("D", () => { dayTotal += total; grandTotal += total; Close("FINE DOCUMENTO FISCALE"); return 0; });
		}

		private enumEPS_OP_RETVALUE FiscalDocument(string title, string Number)
		{
			return Send("N", () =>
			{
				if (lastFiscalDocument.Count == 0) return ErrWrongState;
				List<string> lines = new List<string>(lastFiscalDocument);
				Open('D', title + " N. " + Number);
				foreach (string line in lines.GetRange(1, lines.Count - 1)) Print(line);
				doc = 'N';
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opFattura(string Ope, string Number, string Type)
		{
			return FiscalDocument("FATTURA", Number);
		}

		public enumEPS_OP_RETVALUE opRicFiscale(string Ope, string Number, string Type)
		{
			return FiscalDocument("RICEVUTA FISCALE", Number);
		}

		// ---- Reports.
		public enumEPS_OP_RETVALUE opReadTotaleFinanziarioFiscaleGiornaliero(enumEPS_PERIODO Periodo)
		{
			return Send("NFPSD", () =>
			{
				if (!Enum.IsDefined(typeof(enumEPS_PERIODO), Periodo)) throw new FormatException();
				LastTotaleImportiLetti = (double)dayTotal;
				return 0;
			});
		}

		private void XReport()
		{
			Open('S', "LETTURA GIORNALIERA");
			Print(Line("SCONTRINI " + receipts, dayTotal));
			Print(Line("GRAN TOTALE", grandTotal));
			Close("NON FISCALE N. " + ++nonFiscal);
			LastNumSNF = nonFiscal;
		}

		private void ZReport()
		{
			doc = 'D';
			lastFiscalDocument.Clear();
			Print("CHIUSURA FISCALE N. " + ++zReports);
			Print(Line("SCONTRINI " + receipts, dayTotal));
			Print(Line("GRAN TOTALE", grandTotal));
			Close("NON FISCALI " + nonFiscal);
			LastNumSF = receipts;
			LastNumSNF = nonFiscal;
			LastNumAzzeramenti = zReports;
			LastGranTotale = (double)grandTotal;
			receipts = nonFiscal = 0;
			dayTotal = 0;
		}

		public enumEPS_OP_RETVALUE opXTotFinGior(string Ope)
		{
			return Send("N", () => { XReport(); LastOPCode = 2001; return 0; });
		}

		public enumEPS_OP_RETVALUE opZChiusuraFisc(string Ope)
		{
			return Send("N", () => { ZReport(); LastOPCode = 3001; return 0; });
		}

		public enumEPS_OP_RETVALUE opZTotFinGior(string Ope)
		{
			return Send("N", () => { XReport(); ZReport(); LastOPCode = 3002; return 0; });
		}

		// ---- Electronic journal: read back record by record, or printed.
		public enumEPS_OP_RETVALUE opReadDGFEState(string Ope)
		{
			return Send("NFPSD", () => { LastDGFEUtil = journal.Count * 100 / JournalCapacity; LastDGFENum = 1; return 0; });
		}

		private static DateTime Day(int day, int month, int year) { return new DateTime(year < 100 ? year + 2000 : year, month, day); }

		private enumEPS_OP_RETVALUE ReadDGFE(bool FirstRecord, Func<List<Record>> select)
		{
			return Send("N", () =>
			{
				if (FirstRecord || dgfeSelection == null)
				{
					try { dgfeSelection = select(); }
					catch (ArgumentOutOfRangeException) { throw new FormatException(); }
					dgfeNext = 0;
				}
				LastDGFE = dgfeNext < dgfeSelection.Count ? dgfeSelection[dgfeNext++].Text : "";
				LastOPCode = dgfeNext < dgfeSelection.Count ? 3101 : 3102;
				return 0;
			});
		}

		private List<Record> ByDate(int IniDay, int IniMonth, int IniYear, int EndDay, int EndMonth, int EndYear)
		{
			DateTime from = Day(IniDay, IniMonth, IniYear), to = Day(EndDay, EndMonth, EndYear);
			return journal.FindAll(r => r.Date.Date >= from && r.Date.Date <= to);
		}

		private List<Record> ByNumber(int Day, int Month, int Year, int IniNum, int EndNum)
		{
			DateTime day = MivolixFPControlClass.Day(Day, Month, Year);
			return journal.FindAll(r => r.Date.Date == day && r.Number >= IniNum && r.Number <= EndNum && r.Number > 0);
		}

		public enumEPS_OP_RETVALUE opReadDGFEDate(int Ope, int IniDay, int IniMonth, int IniYear, int EndDay, int EndMonth, int EndYear, bool FirstRecord)
		{
			return ReadDGFE(FirstRecord, () => ByDate(IniDay, IniMonth, IniYear, EndDay, EndMonth, EndYear));
		}

		public enumEPS_OP_RETVALUE opReadDGFENumPro(int Ope, int Day, int Month, int Year, int IniNum, int EndNum, bool FirstRecord)
		{
			return ReadDGFE(FirstRecord, () => ByNumber(Day, Month, Year, IniNum, EndNum));
		}

		private enumEPS_OP_RETVALUE PrintDGFE(Func<List<Record>> select)
		{
			return Send("N", () =>
			{
				List<Record> records;
				try { records = select(); }
				catch (ArgumentOutOfRangeException) { throw new FormatException(); }
				Open('S', "STAMPA GIORNALE ELETTRONICO");
				foreach (Record r in records) Print(r.Text);
				Close("NON FISCALE N. " + ++nonFiscal);
				LastNumSNF = nonFiscal;
				return 0;
			});
		}

		public enumEPS_OP_RETVALUE opZDGFEDate(string Ope, string IniDay, string IniMonth, string IniYear, string EndDay, string EndMonth, string EndYear)
		{
			return PrintDGFE(() => ByDate(Number(IniDay), Number(IniMonth), Number(IniYear), Number(EndDay), Number(EndMonth), Number(EndYear)));
		}

		public enumEPS_OP_RETVALUE opZDGFENumPro(string Ope, string Day, string Month, string Year, string IniNum, string EndNum)
		{
			return PrintDGFE(() => ByNumber(Number(Day), Number(Month), Number(Year), Number(IniNum), Number(EndNum)));
		}
	}
}
