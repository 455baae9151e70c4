/*
 * Hosts a COM control class inside Windows Forms through AxHost and exposes it as a typed .NET
 * control. A single private field holds the control's interface. AxHost's attach step fills it
 * from GetOcx, and handle creation fills it directly when the host throws NotSupportedException.
 * Every property and method first checks that field. If it is null, the member throws
 * InvalidActiveXStateException, tagged with the member name and the kind of access; otherwise it
 * forwards the call unchanged and returns the control's answer. Nothing is cached, validated or
 * converted here, so each read goes back to the control, and every result code or failure comes
 * straight from it.
 */
namespace AxMelreRa
{
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;


    /// <summary>
    /// AxHost class for MivolixFPControl: the control, its settings, its
    /// operations and the values they leave behind.
    /// </summary>
    public partial class AxMivolixFPControl : AxHost
    {
        /// <summary>
        /// The only state this wrapper keeps is the control's interface, or null until the
        /// CreateHandle fallback or AttachInterfaces assigns it. Every member below tests it before
        /// each call. A null here therefore turns any access into InvalidActiveXStateException
        /// rather than a NullReferenceException, and the settings below cannot be stored ahead of
        /// time.
        /// </summary>
        private MelreRa._MivolixFPControl ocx;

        /// <summary>
        /// Passes the control class's GUID to AxHost as its class id string; Guid.ToString() with
        /// no format gives the hyphenated 32-digit form without braces. No property is set here,
        /// and every setter throws while ocx is null, so values such as COMPort can only be
        /// assigned once the control exists.
        /// </summary>
        public AxMivolixFPControl() : 
                base(typeof(MelreRa.MivolixFPControlClass).GUID.ToString())
        {
        }

        /// <summary>
        /// Lets AxHost create the window and the control in the usual way. Only
        /// NotSupportedException is caught, so any other exception from base.CreateHandle still
        /// reaches the caller and leaves ocx as it was.
        /// </summary>
        protected override void CreateHandle()
        {
            try
            {
                // On success this method does not touch ocx; filling it is left to
                // AttachInterfaces.
                base.CreateHandle();
            }
            catch (NotSupportedException)
            {
                // No ActiveX container here (Mono off Windows): the control's class is created
                // directly, and the form shows without the control's window.
                ocx = new MelreRa.MivolixFPControlClass();
            }
        }

        /// <summary>
        /// Casts whatever GetOcx returns to the control's interface. Any exception from GetOcx or
        /// from the cast is swallowed, which leaves ocx unchanged: still null, or the instance the
        /// CreateHandle fallback created. A null from GetOcx is different: it casts without error
        /// and does overwrite ocx with null, after which every member throws.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // A plain cast rather than as, so an object that does not implement the interface
                // raises InvalidCastException, which the empty catch below absorbs instead of
                // storing null.
                ocx = (MelreRa._MivolixFPControl)GetOcx();
            }
            catch (Exception)
            {
            }
        }
        
        /// <summary>
        /// Read-write string, passed to and from the control with no trimming or null check. The
        /// Hidden serialization attribute, used on every property here, stops the Forms designer
        /// from writing the value into generated initialisation code, so it has to be assigned in
        /// code at run time.
        /// </summary>
        [DispId(1), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string callingProcessName 
        {
            get 
            {
                // The member name in this exception is a string literal, not nameof, so renaming
                // the property means editing this text and the one in the setter as well.
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("callingProcessName", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.callingProcessName;
            }
            set 
            {
                // The setter uses PropertySet as the access kind, so the exception tells a failed
                // write apart from a failed read of the same property.
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("callingProcessName", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.callingProcessName = value;
            }
        }
        
        /// <summary>
        /// Typed with the control's own enumeration. An integer cast to that enum that matches no
        /// member still compiles and is forwarded without any check here, leaving the control to
        /// accept or reject it.
        /// </summary>
        [DispId(2), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual MelreRa.enumEPS_COMM_MODALITY COMM_Modality 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("COMM_Modality", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.COMM_Modality;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("COMM_Modality", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.COMM_Modality = value;
            }
        }
        
        /// <summary>
        /// A short, so only -32768 to 32767 fit. The value reaches the control exactly as given,
        /// including zero or a negative number, since nothing here checks the range of a port.
        /// </summary>
        [DispId(3), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short COMPort 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("COMPort", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.COMPort;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("COMPort", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.COMPort = value;
            }
        }
        
        /// <summary>
        /// Another enumeration-typed setting, read and written straight through; the wrapper
        /// neither defaults nor remembers it between calls.
        /// </summary>
        [DispId(4), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual MelreRa.enumEPS_EUROSETTINGS EuroSettings 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("EuroSettings", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EuroSettings;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("EuroSettings", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.EuroSettings = value;
            }
        }
        
        /// <summary>
        /// Read-write string forwarded as is. An empty string and null are passed to the control
        /// exactly as the caller supplies them.
        /// </summary>
        [DispId(5), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string ExtendedLicenseTicketing 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("ExtendedLicenseTicketing", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ExtendedLicenseTicketing;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("ExtendedLicenseTicketing", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ExtendedLicenseTicketing = value;
            }
        }
        
        /// <summary>
        /// Get-only short with no setter, so assigning it is a compile-time error rather than a
        /// runtime one. Major, Minor and Revision are three separate properties, so reading all
        /// three makes three separate calls, each with its own ocx check.
        /// </summary>
        [DispId(6), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short Major 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("Major", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Major;
            }
        }
        
        /// <summary>
        /// Second of the three get-only version parts; it has no link to Major here beyond being
        /// read from the same ocx.
        /// </summary>
        [DispId(7), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short Minor 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("Minor", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Minor;
            }
        }
        
        /// <summary>
        /// Third get-only short; composing a version string from the three parts is left entirely
        /// to the caller.
        /// </summary>
        [DispId(8), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short Revision 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("Revision", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Revision;
            }
        }
        
        /// <summary>
        /// Get-only bool fetched on every read. A loop that polls it calls into the control on each
        /// pass, since nothing here waits, blocks or caches the value.
        /// </summary>
        [DispId(9), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool OCXBusy 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("OCXBusy", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.OCXBusy;
            }
        }
        
        /// <summary>
        /// String setting with no format check here; whatever text is assigned, valid address or
        /// not, is handed to the control.
        /// </summary>
        [DispId(10), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RemotePrinterIPAddress 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("RemotePrinterIPAddress", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RemotePrinterIPAddress;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("RemotePrinterIPAddress", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RemotePrinterIPAddress = value;
            }
        }
        
        /// <summary>
        /// Declared as short, so ports above 32767 cannot be stored as positive values. For
        /// example, an int 40000 cast with (short) in an unchecked context arrives as -25536,
        /// because 40000 - 65536 = -25536.
        /// </summary>
        [DispId(11), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short RemotePrinterTCPPortNumber 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("RemotePrinterTCPPortNumber", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RemotePrinterTCPPortNumber;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("RemotePrinterTCPPortNumber", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RemotePrinterTCPPortNumber = value;
            }
        }
        
        /// <summary>
        /// Read-write bool forwarded unchanged; the wrapper adds no retry logic of its own around
        /// any method.
        /// </summary>
        [DispId(12), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool Retry 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("Retry", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Retry;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("Retry", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Retry = value;
            }
        }
        
        /// <summary>
        /// Read-write string handed to the control whole; any inner format of the text is the
        /// control's concern, and none is parsed here.
        /// </summary>
        [DispId(13), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Settings 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("Settings", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Settings;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("Settings", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Settings = value;
            }
        }
        
        /// <summary>
        /// Short setting written straight through. It is a separate member from LastTimeoutACK (an
        /// int, DispId 118), and this wrapper never copies one into the other.
        /// </summary>
        [DispId(14), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short TimeoutACK 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("TimeoutACK", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.TimeoutACK;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("TimeoutACK", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.TimeoutACK = value;
            }
        }
        
        /// <summary>
        /// Short setting, like TimeoutACK, and distinct from the int LastTimeoutOP with its own
        /// DispId; both are limited to 32767 at most on this side.
        /// </summary>
        [DispId(15), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short TimeoutOP 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("TimeoutOP", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.TimeoutOP;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("TimeoutOP", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.TimeoutOP = value;
            }
        }
        
        /// <summary>
        /// Short, so the same -32768 to 32767 range applies; the value is assigned to the control
        /// with no check against the USB methods below.
        /// </summary>
        [DispId(16), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short UsbAddress 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("UsbAddress", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.UsbAddress;
            }
            set 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("UsbAddress", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.UsbAddress = value;
            }
        }
        
        /// <summary>
        /// First of the get-only properties, which run from DispId 17 to 139 and all start with
        /// Last. None has a setter, and each read calls into the control afresh with nothing cached
        /// here. Two reads can therefore differ if an operation ran in between.
        /// </summary>
        [DispId(17), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastAA 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastAA", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastAA;
            }
        }
        
        /// <summary>
        /// Returned as a string, not a number, so any numeric use needs parsing by the caller; this
        /// wrapper does none.
        /// </summary>
        [DispId(18), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastAliquota 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastAliquota", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastAliquota;
            }
        }
        
        /// <summary>
        /// String read straight from the control; a null or empty answer is passed back as is, with
        /// no default substituted.
        /// </summary>
        [DispId(19), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastBarcodePLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastBarcodePLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastBarcodePLU;
            }
        }
        
        /// <summary>
        /// A separate property from LastBarcodePLU, with its own DispId and its own call; reading
        /// one never reads or refreshes the other here.
        /// </summary>
        [DispId(20), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastBarcodePromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastBarcodePromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastBarcodePromo;
            }
        }
        
        /// <summary>
        /// Int fetched on every read; the guard throws with PropertyGet when ocx was never
        /// assigned.
        /// </summary>
        [DispId(21), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastCC 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCC", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastCC;
            }
        }
        
        /// <summary>
        /// String from the control, returned without trimming or conversion.
        /// </summary>
        [DispId(22), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastCodKeyPromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCodKeyPromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastCodKeyPromo;
            }
        }
        
        /// <summary>
        /// String passed straight back; nothing here checks its length or content.
        /// </summary>
        [DispId(23), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastCodOprSegr 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCodOprSegr", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastCodOprSegr;
            }
        }
        
        /// <summary>
        /// Comes back as a string, while the LastPrice1PLU to LastPrice3PLU values come back as
        /// doubles; each keeps exactly the type the control's interface declares.
        /// </summary>
        [DispId(24), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastCodPLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCodPLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastCodPLU;
            }
        }
        
        /// <summary>
        /// A separate string from LastCodPLU, read through its own DispId.
        /// </summary>
        [DispId(25), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastCodPLUPromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCodPLUPromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastCodPLUPromo;
            }
        }
        
        /// <summary>
        /// String read fresh on each access.
        /// </summary>
        [DispId(26), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastCodProd 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCodProd", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastCodProd;
            }
        }
        
        /// <summary>
        /// String, unlike LastNumConf, which is an int read through a different DispId (79).
        /// </summary>
        [DispId(27), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastConf 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastConf", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastConf;
            }
        }
        
        /// <summary>
        /// String returned unchanged; LastMFsw is a separate string property with its own call.
        /// </summary>
        [DispId(28), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastCPUsw 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastCPUsw", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastCPUsw;
            }
        }
        
        /// <summary>
        /// A string, while LastGG, LastMM, LastHH and LastMin are separate int properties. Nothing
        /// here builds a DateTime from any of them, so any parsing is the caller's.
        /// </summary>
        [DispId(29), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDate 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDate", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDate;
            }
        }
        
        /// <summary>
        /// String passed straight back from the control.
        /// </summary>
        [DispId(30), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDatoLetto 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDatoLetto", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDatoLetto;
            }
        }
        
        /// <summary>
        /// String, while LastNCartaCC is a separate int property (DispId 63); they are read
        /// independently.
        /// </summary>
        [DispId(31), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescCartaCC 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescCartaCC", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescCartaCC;
            }
        }
        
        /// <summary>
        /// String from the control; LastNContanteDesc is its int neighbour with a different DispId.
        /// </summary>
        [DispId(32), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescContante 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescContante", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescContante;
            }
        }
        
        /// <summary>
        /// String returned as is.
        /// </summary>
        [DispId(33), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescEsenzione 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescEsenzione", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescEsenzione;
            }
        }
        
        /// <summary>
        /// String read fresh on each access, with no caching between reads.
        /// </summary>
        [DispId(34), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescOpr 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescOpr", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescOpr;
            }
        }
        
        /// <summary>
        /// String, alongside LastCodPLU and the PLU price properties, each fetched by its own call.
        /// </summary>
        [DispId(35), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescPLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescPLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescPLU;
            }
        }
        
        /// <summary>
        /// String read independently of the other promo properties.
        /// </summary>
        [DispId(36), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescPromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescPromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescPromo;
            }
        }
        
        /// <summary>
        /// String; LastNReparto and LastPercReparto are separate int and double properties.
        /// </summary>
        [DispId(37), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescReparto 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescReparto", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescReparto;
            }
        }
        
        /// <summary>
        /// String returned with no trimming, so trailing spaces from the control are kept.
        /// </summary>
        [DispId(38), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescrRigaIntestazione 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescrRigaIntestazione", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescrRigaIntestazione;
            }
        }
        
        /// <summary>
        /// String; LastNTipoTicket and LastValoreTicket are its int and double neighbours.
        /// </summary>
        [DispId(39), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescTicket 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescTicket", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescTicket;
            }
        }
        
        /// <summary>
        /// String; the valuta amounts come from LastImportoValuta and LastValoreValuta as doubles.
        /// </summary>
        [DispId(40), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDescValuta 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDescValuta", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDescValuta;
            }
        }
        
        /// <summary>
        /// String, while LastDGFENum and LastDGFEUtil are ints and LastDGFEState is another string;
        /// the four are separate calls.
        /// </summary>
        [DispId(41), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDGFE 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDGFE", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDGFE;
            }
        }
        
        /// <summary>
        /// Int from the control; no range is enforced on this side.
        /// </summary>
        [DispId(42), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastDGFENum 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDGFENum", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDGFENum;
            }
        }
        
        /// <summary>
        /// String read fresh on each access, separate from LastState (DispId 112).
        /// </summary>
        [DispId(43), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastDGFEState 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDGFEState", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDGFEState;
            }
        }
        
        /// <summary>
        /// Int value passed back unchanged.
        /// </summary>
        [DispId(44), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastDGFEUtil 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastDGFEUtil", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastDGFEUtil;
            }
        }
        
        /// <summary>
        /// Int read straight from the control; the wrapper does not turn it into an exception.
        /// </summary>
        [DispId(45), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastEERR 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastEERR", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastEERR;
            }
        }
        
        /// <summary>
        /// Int, separate from LastNumFlag (DispId 82), with no link between them in this code.
        /// </summary>
        [DispId(46), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastFlag 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastFlag", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastFlag;
            }
        }
        
        /// <summary>
        /// Int; combined with LastMM and the others only by the caller, never here.
        /// </summary>
        [DispId(47), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastGG 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastGG", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastGG;
            }
        }
        
        /// <summary>
        /// A double, so amounts carry binary rounding. A value such as 0.1 has no exact double
        /// form, and exact == comparisons against a decimal literal can fail; converting to decimal
        /// is left to the caller.
        /// </summary>
        [DispId(48), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastGranTotale 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastGranTotale", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastGranTotale;
            }
        }
        
        /// <summary>
        /// String returned unchanged.
        /// </summary>
        [DispId(49), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastGruppoStampa 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastGruppoStampa", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastGruppoStampa;
            }
        }
        
        /// <summary>
        /// Int read independently of LastMin and LastDate.
        /// </summary>
        [DispId(50), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastHH 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastHH", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastHH;
            }
        }
        
        /// <summary>
        /// Double returned as the control gives it, with no rounding to a fixed number of places.
        /// </summary>
        [DispId(51), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastImp 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastImp", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastImp;
            }
        }
        
        /// <summary>
        /// Double passed back without conversion.
        /// </summary>
        [DispId(52), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastImponibileLetto 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastImponibileLetto", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastImponibileLetto;
            }
        }
        
        /// <summary>
        /// Double, separate from LastValoreValuta (DispId 139), which is also a double.
        /// </summary>
        [DispId(53), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastImportoValuta 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastImportoValuta", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastImportoValuta;
            }
        }
        
        /// <summary>
        /// The only bool among the Last properties; it is read fresh on each access like the rest.
        /// </summary>
        [DispId(54), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool LastIsPaymentLightGlobal 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastIsPaymentLightGlobal", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastIsPaymentLightGlobal;
            }
        }
        
        /// <summary>
        /// Int returned unchanged.
        /// </summary>
        [DispId(55), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastItem 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastItem", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastItem;
            }
        }
        
        /// <summary>
        /// Double, read straight through.
        /// </summary>
        [DispId(56), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastLimite 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastLimite", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastLimite;
            }
        }
        
        /// <summary>
        /// Int, while LastMatrFiscExtended returns a string, so the two cannot be compared without
        /// a conversion chosen by the caller.
        /// </summary>
        [DispId(57), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastMatrFisc 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastMatrFisc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastMatrFisc;
            }
        }
        
        /// <summary>
        /// String, read through its own DispId and independently of the int LastMatrFisc.
        /// </summary>
        [DispId(58), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastMatrFiscExtended 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastMatrFiscExtended", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastMatrFiscExtended;
            }
        }
        
        /// <summary>
        /// String, separate from LastCPUsw.
        /// </summary>
        [DispId(59), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastMFsw 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastMFsw", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastMFsw;
            }
        }
        
        /// <summary>
        /// Int. The name differs from LastMM only in letters, so the two are easy to swap by
        /// mistake; each has its own DispId (60 and 61).
        /// </summary>
        [DispId(60), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastMin 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastMin", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastMin;
            }
        }
        
        /// <summary>
        /// Int, read by its own call.
        /// </summary>
        [DispId(61), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastMM 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastMM", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastMM;
            }
        }
        
        /// <summary>
        /// String returned as is.
        /// </summary>
        [DispId(62), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastModel 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastModel", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastModel;
            }
        }
        
        /// <summary>
        /// Int; LastDescCartaCC is the string property next to it.
        /// </summary>
        [DispId(63), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNCartaCC 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNCartaCC", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNCartaCC;
            }
        }
        
        /// <summary>
        /// Int read independently of LastDescContante.
        /// </summary>
        [DispId(64), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNContanteDesc 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNContanteDesc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNContanteDesc;
            }
        }
        
        /// <summary>
        /// Double returned unrounded.
        /// </summary>
        [DispId(65), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastNettoPrecedente 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNettoPrecedente", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNettoPrecedente;
            }
        }
        
        /// <summary>
        /// Int from the control.
        /// </summary>
        [DispId(66), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNKey 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNKey", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNKey;
            }
        }
        
        /// <summary>
        /// Int, one of several Last...N... counters, each fetched by a separate call.
        /// </summary>
        [DispId(67), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNR 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNR", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNR;
            }
        }
        
        /// <summary>
        /// Int; LastRep (DispId 107) is a different property also returning an int.
        /// </summary>
        [DispId(68), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNReparto 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNReparto", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNReparto;
            }
        }
        
        /// <summary>
        /// Int read fresh on each access.
        /// </summary>
        [DispId(69), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNRepPLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNRepPLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNRepPLU;
            }
        }
        
        /// <summary>
        /// Int, separate from LastNumPromo and LastTypePromo.
        /// </summary>
        [DispId(70), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNRepPromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNRepPromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNRepPromo;
            }
        }
        
        /// <summary>
        /// Int returned unchanged.
        /// </summary>
        [DispId(71), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNRigheBiancheFatt 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNRigheBiancheFatt", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNRigheBiancheFatt;
            }
        }
        
        /// <summary>
        /// Int, independent of LastNRigheBiancheFatt and LastNumFatt.
        /// </summary>
        [DispId(72), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNRigheFatt 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNRigheFatt", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNRigheFatt;
            }
        }
        
        /// <summary>
        /// Int passed straight back.
        /// </summary>
        [DispId(73), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNS 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNS", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNS;
            }
        }
        
        /// <summary>
        /// Int, separate from LastNTassaRep (DispId 75).
        /// </summary>
        [DispId(74), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNTassa 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNTassa", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNTassa;
            }
        }
        
        /// <summary>
        /// Int read by its own call.
        /// </summary>
        [DispId(75), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNTassaRep 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNTassaRep", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNTassaRep;
            }
        }
        
        /// <summary>
        /// Int; LastDescTicket is the string next to it.
        /// </summary>
        [DispId(76), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNTipoTicket 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNTipoTicket", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNTipoTicket;
            }
        }
        
        /// <summary>
        /// Int returned unchanged; no range is checked here.
        /// </summary>
        [DispId(77), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNum 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNum", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNum;
            }
        }
        
        /// <summary>
        /// Int from the control.
        /// </summary>
        [DispId(78), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumAzzeramenti 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumAzzeramenti", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumAzzeramenti;
            }
        }
        
        /// <summary>
        /// Int, while LastConf is a string with a different DispId.
        /// </summary>
        [DispId(79), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumConf 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumConf", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumConf;
            }
        }
        
        /// <summary>
        /// Int read straight through.
        /// </summary>
        [DispId(80), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumeroOperatore 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumeroOperatore", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumeroOperatore;
            }
        }
        
        /// <summary>
        /// Int returned as is.
        /// </summary>
        [DispId(81), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumFatt 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumFatt", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumFatt;
            }
        }
        
        /// <summary>
        /// Int, distinct from LastFlag.
        /// </summary>
        [DispId(82), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumFlag 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumFlag", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumFlag;
            }
        }
        
        /// <summary>
        /// Int, one of several promo properties, each read independently.
        /// </summary>
        [DispId(83), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumPromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumPromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumPromo;
            }
        }
        
        /// <summary>
        /// Int fetched on every access.
        /// </summary>
        [DispId(84), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumRiga 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumRiga", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumRiga;
            }
        }
        
        /// <summary>
        /// Int returned unchanged.
        /// </summary>
        [DispId(85), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumSF 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumSF", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumSF;
            }
        }
        
        /// <summary>
        /// Int, read separately from LastNumSF.
        /// </summary>
        [DispId(86), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumSNF 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumSNF", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumSNF;
            }
        }
        
        /// <summary>
        /// Int passed straight back.
        /// </summary>
        [DispId(87), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNumTick 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNumTick", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNumTick;
            }
        }
        
        /// <summary>
        /// Int; the matching description and amounts come from separate properties.
        /// </summary>
        [DispId(88), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastNValuta 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastNValuta", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastNValuta;
            }
        }
        
        /// <summary>
        /// String returned as is.
        /// </summary>
        [DispId(89), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastOEM 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastOEM", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastOEM;
            }
        }
        
        /// <summary>
        /// String, while LastOPCode is an int with its own DispId (91).
        /// </summary>
        [DispId(90), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastOP 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastOP", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastOP;
            }
        }
        
        /// <summary>
        /// Int from the control; the method result codes are a separate enumeration type and are
        /// not read through this property.
        /// </summary>
        [DispId(91), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastOPCode 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastOPCode", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastOPCode;
            }
        }
        
        /// <summary>
        /// Int returned unchanged.
        /// </summary>
        [DispId(92), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastParametroDaLeggere 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastParametroDaLeggere", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastParametroDaLeggere;
            }
        }
        
        /// <summary>
        /// Double, returned as the control stores it; no scaling such as dividing by 100 happens
        /// here.
        /// </summary>
        [DispId(93), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPerc 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPerc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPerc;
            }
        }
        
        /// <summary>
        /// Double, read separately from LastPerc.
        /// </summary>
        [DispId(94), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPercReparto 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPercReparto", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPercReparto;
            }
        }
        
        /// <summary>
        /// Int, not a double like the Perc properties next to it.
        /// </summary>
        [DispId(95), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastPerOpr 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPerOpr", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPerOpr;
            }
        }
        
        /// <summary>
        /// Double; LastTipoPre is its int neighbour.
        /// </summary>
        [DispId(96), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPre 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPre", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPre;
            }
        }
        
        /// <summary>
        /// First of three double prices with consecutive DispIds 97 to 99; each needs its own call.
        /// </summary>
        [DispId(97), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPrezzo1 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPrezzo1", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPrezzo1;
            }
        }
        
        /// <summary>
        /// Second double price, read independently of the first and third.
        /// </summary>
        [DispId(98), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPrezzo2 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPrezzo2", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPrezzo2;
            }
        }
        
        /// <summary>
        /// Third double price in the numbered set.
        /// </summary>
        [DispId(99), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPrezzo3 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPrezzo3", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPrezzo3;
            }
        }
        
        /// <summary>
        /// First of three PLU prices, DispIds 100 to 102; these are separate properties from
        /// LastPrezzo1 to LastPrezzo3.
        /// </summary>
        [DispId(100), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPrice1PLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPrice1PLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPrice1PLU;
            }
        }
        
        /// <summary>
        /// Second PLU price, a double read by its own call.
        /// </summary>
        [DispId(101), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPrice2PLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPrice2PLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPrice2PLU;
            }
        }
        
        /// <summary>
        /// Third PLU price, returned unrounded.
        /// </summary>
        [DispId(102), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPrice3PLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPrice3PLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPrice3PLU;
            }
        }
        
        /// <summary>
        /// Double read independently of the other promo properties.
        /// </summary>
        [DispId(103), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastPricePromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPricePromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPricePromo;
            }
        }
        
        /// <summary>
        /// String returned as is; LastPS2Key is its separate neighbour.
        /// </summary>
        [DispId(104), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastPS2Fun 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPS2Fun", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPS2Fun;
            }
        }
        
        /// <summary>
        /// String read through its own DispId.
        /// </summary>
        [DispId(105), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastPS2Key 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastPS2Key", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastPS2Key;
            }
        }
        
        /// <summary>
        /// A double, so non-whole values come back unrounded; nothing here truncates to an int.
        /// </summary>
        [DispId(106), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastQta 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastQta", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastQta;
            }
        }
        
        /// <summary>
        /// Int, separate from LastNReparto.
        /// </summary>
        [DispId(107), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastRep 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRep", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastRep;
            }
        }
        
        /// <summary>
        /// Double returned unchanged.
        /// </summary>
        [DispId(108), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastRest 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRest", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastRest;
            }
        }
        
        /// <summary>
        /// Double, separate from LastSubRim (DispId 113).
        /// </summary>
        [DispId(109), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastRim 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRim", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastRim;
            }
        }
        
        /// <summary>
        /// String passed straight back.
        /// </summary>
        [DispId(110), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastRTDeviceType 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastRTDeviceType", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastRTDeviceType;
            }
        }
        
        /// <summary>
        /// String returned with no trimming.
        /// </summary>
        [DispId(111), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastStampaIntestazione 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastStampaIntestazione", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastStampaIntestazione;
            }
        }
        
        /// <summary>
        /// String read fresh on each access; the wrapper does not parse it into fields.
        /// </summary>
        [DispId(112), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastState 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastState", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastState;
            }
        }
        
        /// <summary>
        /// Double, read independently of LastRim.
        /// </summary>
        [DispId(113), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastSubRim 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastSubRim", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastSubRim;
            }
        }
        
        /// <summary>
        /// Double; the Fisc and NFisc subtotals below are separate calls.
        /// </summary>
        [DispId(114), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastSubT 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastSubT", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastSubT;
            }
        }
        
        /// <summary>
        /// Double, paired in name with LastSubTotNFisc but fetched separately.
        /// </summary>
        [DispId(115), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastSubTotFisc 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastSubTotFisc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastSubTotFisc;
            }
        }
        
        /// <summary>
        /// Double returned unrounded.
        /// </summary>
        [DispId(116), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastSubTotNFisc 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastSubTotNFisc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastSubTotNFisc;
            }
        }
        
        /// <summary>
        /// Int passed straight back.
        /// </summary>
        [DispId(117), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastSuperGruppoMerceologico 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastSuperGruppoMerceologico", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastSuperGruppoMerceologico;
            }
        }
        
        /// <summary>
        /// Int, while the TimeoutACK setting is a short; nothing here keeps the two in step.
        /// </summary>
        [DispId(118), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTimeoutACK 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTimeoutACK", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTimeoutACK;
            }
        }
        
        /// <summary>
        /// Int, distinct from the short TimeoutOP setting.
        /// </summary>
        [DispId(119), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTimeoutOP 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTimeoutOP", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTimeoutOP;
            }
        }
        
        /// <summary>
        /// Int returned unchanged.
        /// </summary>
        [DispId(120), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTipoPre 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTipoPre", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTipoPre;
            }
        }
        
        /// <summary>
        /// String read straight from the control.
        /// </summary>
        [DispId(121), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastTipoRichiestaSubTotal 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTipoRichiestaSubTotal", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTipoRichiestaSubTotal;
            }
        }
        
        /// <summary>
        /// String returned as is.
        /// </summary>
        [DispId(122), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastTipoStampa 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTipoStampa", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTipoStampa;
            }
        }
        
        /// <summary>
        /// Double fetched on every read.
        /// </summary>
        [DispId(123), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotAC 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotAC", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotAC;
            }
        }
        
        /// <summary>
        /// Int, the count beside the double LastTotaleImportiLetti.
        /// </summary>
        [DispId(124), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTotaleConteggiLetti 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotaleConteggiLetti", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotaleConteggiLetti;
            }
        }
        
        /// <summary>
        /// Double, read independently of the count properties around it.
        /// </summary>
        [DispId(125), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotaleImportiLetti 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotaleImportiLetti", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotaleImportiLetti;
            }
        }
        
        /// <summary>
        /// Int returned unchanged.
        /// </summary>
        [DispId(126), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTotalePezziLetti 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotalePezziLetti", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotalePezziLetti;
            }
        }
        
        /// <summary>
        /// Int, separate from LastTotalePezziLetti.
        /// </summary>
        [DispId(127), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTotalePezziRepartoLetti 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotalePezziRepartoLetti", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotalePezziRepartoLetti;
            }
        }
        
        /// <summary>
        /// Double, while LastTotItemPLU is an int; each is its own call.
        /// </summary>
        [DispId(128), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotAmountPLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotAmountPLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotAmountPLU;
            }
        }
        
        /// <summary>
        /// Double, paired in name with LastTotNFisc but read separately.
        /// </summary>
        [DispId(129), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotFisc 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotFisc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotFisc;
            }
        }
        
        /// <summary>
        /// First of two doubles, DispIds 130 and 131.
        /// </summary>
        [DispId(130), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotImp1 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotImp1", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotImp1;
            }
        }
        
        /// <summary>
        /// Second double, read independently of LastTotImp1.
        /// </summary>
        [DispId(131), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotImp2 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotImp2", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotImp2;
            }
        }
        
        /// <summary>
        /// Int returned unchanged.
        /// </summary>
        [DispId(132), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTotItemPLU 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotItemPLU", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotItemPLU;
            }
        }
        
        /// <summary>
        /// Double passed straight back.
        /// </summary>
        [DispId(133), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotNFisc 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotNFisc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotNFisc;
            }
        }
        
        /// <summary>
        /// First of two doubles, DispIds 134 and 135.
        /// </summary>
        [DispId(134), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotOp1 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotOp1", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotOp1;
            }
        }
        
        /// <summary>
        /// Second double, read by its own call.
        /// </summary>
        [DispId(135), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastTotOp2 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTotOp2", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTotOp2;
            }
        }
        
        /// <summary>
        /// Int, separate from LastNumPromo and LastNRepPromo.
        /// </summary>
        [DispId(136), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastTypePromo 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastTypePromo", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastTypePromo;
            }
        }
        
        /// <summary>
        /// String returned as is.
        /// </summary>
        [DispId(137), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LastUMFattura 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastUMFattura", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastUMFattura;
            }
        }
        
        /// <summary>
        /// Double returned unrounded.
        /// </summary>
        [DispId(138), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastValoreTicket 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastValoreTicket", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastValoreTicket;
            }
        }
        
        /// <summary>
        /// Last of the get-only properties; the methods start at DispId 140, so a new property
        /// would need an id that does not clash with them.
        /// </summary>
        [DispId(139), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double LastValoreValuta 
        {
            get 
            {
                if (ocx == null) throw new AxHost.InvalidActiveXStateException("LastValoreValuta", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastValoreValuta;
            }
        }
        
        /// <summary>
        /// Returns nothing, so a failed open can only show up as an exception from the control;
        /// PortIsOpen is the way to query the state afterwards.
        /// </summary>
        [DispId(140)]
        public virtual void PortOpen()
        {
            // Checked on every call rather than once, because ocx can still be null before the
            // handle exists or after an attach that failed.
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("PortOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.PortOpen();
        }
        
        /// <summary>
        /// Void like PortOpen; whatever the control throws propagates, since nothing here catches
        /// it.
        /// </summary>
        [DispId(141)]
        public virtual void PortClose()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("PortClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.PortClose();
        }
        
        /// <summary>
        /// Returns the control's bool directly; calling it makes a fresh query each time.
        /// </summary>
        [DispId(142)]
        public virtual bool PortIsOpen()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("PortIsOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.PortIsOpen();
        }
        
        /// <summary>
        /// Returns the control's int unchanged; this wrapper attaches no meaning to the number and
        /// stores none of it.
        /// </summary>
        [DispId(143)]
        public virtual int SocketOpen()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("SocketOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.SocketOpen();
        }
        
        /// <summary>
        /// Takes no argument and returns nothing; any failure surfaces only as an exception from
        /// the control.
        /// </summary>
        [DispId(144)]
        public virtual void SocketClose()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("SocketClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.SocketClose();
        }
        
        /// <summary>
        /// The int argument is passed through unchecked, so zero or a negative value reaches the
        /// control as given.
        /// </summary>
        [DispId(145)]
        public virtual bool SocketIsOpen(int Socket)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("SocketIsOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.SocketIsOpen(Socket);
        }
        
        /// <summary>
        /// Void, like the port and socket openers; the UsbAddress setting is not passed here, only
        /// whatever the control already holds.
        /// </summary>
        [DispId(146)]
        public virtual void UsbOpen()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("UsbOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.UsbOpen();
        }
        
        /// <summary>
        /// Returns nothing; errors propagate from the control.
        /// </summary>
        [DispId(147)]
        public virtual void UsbClose()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("UsbClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.UsbClose();
        }
        
        /// <summary>
        /// Bool straight from the control, queried afresh on each call.
        /// </summary>
        [DispId(148)]
        public virtual bool UsbIsOpen()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("UsbIsOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.UsbIsOpen();
        }
        
        /// <summary>
        /// First method returning the control's result enumeration. Like every op method, the
        /// wrapper returns that code without turning a failure value into an exception, so callers
        /// must inspect it. The first parameter here is an int, while the later op methods take it
        /// as a string.
        /// </summary>
        [DispId(149)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opActivateESCPOSCommand(int Ope, int Length, bool Flag, string ExitID)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opActivateESCPOSCommand", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opActivateESCPOSCommand(Ope, Length, Flag, ExitID);
        }
        
        /// <summary>
        /// The text is forwarded as is, with no encoding, escaping or length check on this side.
        /// </summary>
        [DispId(150)]
        public virtual MelreRa.enumEPS_OP_RETVALUE OutputStr(string Data)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("OutputStr", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.OutputStr(Data);
        }
        
        /// <summary>
        /// Five ints in the order day, month, year, hour, minute, forwarded in that order. Nothing
        /// is validated here, so a month of 13 or a minute of 75 reaches the control unchanged.
        /// </summary>
        [DispId(151)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opProgDataOra(int Day, int Month, int Year, int Hour, int Minute)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opProgDataOra", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opProgDataOra(Day, Month, Year, Hour, Minute);
        }
        
        /// <summary>
        /// Takes its day, month and year parts as ints, while opZDGFEDate takes the same kind of
        /// range as strings; the two signatures are not interchangeable.
        /// </summary>
        [DispId(152)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadDGFEDate(int Ope, int IniDay, int IniMonth, int IniYear, int EndDay, int EndMonth, int EndYear, bool FirstRecord)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadDGFEDate", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadDGFEDate(Ope, IniDay, IniMonth, IniYear, EndDay, EndMonth, EndYear, FirstRecord);
        }
        
        /// <summary>
        /// All numeric arguments are ints, passed in declared order; the bool is forwarded
        /// untouched.
        /// </summary>
        [DispId(153)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadDGFENumPro(int Ope, int Day, int Month, int Year, int IniNum, int EndNum, bool FirstRecord)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadDGFENumPro", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadDGFENumPro(Ope, Day, Month, Year, IniNum, EndNum, FirstRecord);
        }
        
        /// <summary>
        /// Takes an int first argument; the result, if any, is read afterwards through the Last
        /// properties by separate calls.
        /// </summary>
        [DispId(154)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadMatrFisc(int Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadMatrFisc", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadMatrFisc(Ope);
        }
        
        /// <summary>
        /// Int argument, result enumeration returned unchanged.
        /// </summary>
        [DispId(155)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadStato(int Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadStato", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadStato(Ope);
        }
        
        /// <summary>
        /// A separate method from opReadStato with its own DispId; the two share a signature but
        /// not a call.
        /// </summary>
        [DispId(156)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadStatoRT(int Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadStatoRT", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadStatoRT(Ope);
        }
        
        /// <summary>
        /// Every parameter is a string, including ones that look numeric. Any formatting of
        /// numbers, such as padding or decimal separators, is therefore the caller's choice,
        /// because nothing here converts or checks the strings.
        /// </summary>
        [DispId(157)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opAddRowDesc(string Ope, string Type, string Index, string Font, string Text, string JumpLine)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opAddRowDesc", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opAddRowDesc(Ope, Type, Index, Font, Text, JumpLine);
        }
        
        /// <summary>
        /// Single string argument forwarded unchanged; the result code comes straight back.
        /// </summary>
        [DispId(158)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opApriCassetto(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opApriCassetto", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opApriCassetto(Ope);
        }
        
        /// <summary>
        /// Single string argument; no state is kept here between this and the later calls of a
        /// document.
        /// </summary>
        [DispId(159)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opApriScontrinoFiscale(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opApriScontrinoFiscale", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opApriScontrinoFiscale(Ope);
        }
        
        /// <summary>
        /// The amount is passed as a string, so its decimal separator and digits are exactly what
        /// the caller formatted, with no culture conversion applied here.
        /// </summary>
        [DispId(160)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opBeginFiscalDocument(string Ope, string Amount, string Kind, string Type)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opBeginFiscalDocument", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opBeginFiscalDocument(Ope, Amount, Kind, Type);
        }
        
        /// <summary>
        /// Three strings forwarded in order.
        /// </summary>
        [DispId(161)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opDatiSNoFisc(string Ope, string Font, string Text)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opDatiSNoFisc", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opDatiSNoFisc(Ope, Font, Text);
        }
        
        /// <summary>
        /// Takes three strings; the wrapper does not track whether a matching begin call was made
        /// first, leaving any ordering check to the control.
        /// </summary>
        [DispId(162)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opEndFiscalDocument(string Ope, string Conf, string Type)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opEndFiscalDocument", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opEndFiscalDocument(Ope, Conf, Type);
        }
        
        /// <summary>
        /// Single string argument forwarded unchanged.
        /// </summary>
        [DispId(163)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opEndSNoFisc(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opEndSNoFisc", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opEndSNoFisc(Ope);
        }
        
        /// <summary>
        /// The number is passed as a string, so "5" and "05" reach the control as different text.
        /// </summary>
        [DispId(164)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opFattura(string Ope, string Number, string Type)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opFattura", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opFattura(Ope, Number, Type);
        }
        
        /// <summary>
        /// Single string argument; this wrapper enforces no pairing with opEndSNoFisc.
        /// </summary>
        [DispId(165)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opIniSNoFisc(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opIniSNoFisc", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opIniSNoFisc(Ope);
        }
        
        /// <summary>
        /// Two text strings plus a type, all forwarded without length checks.
        /// </summary>
        [DispId(166)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opMsgVisoreCortesia(string Ope, string Text, string Text2, string Type)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opMsgVisoreCortesia", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opMsgVisoreCortesia(Ope, Text, Text2, Type);
        }
        
        /// <summary>
        /// Has the same parameter list as opSubTot (Ope, Text, Amount, Type, Index, Just), but it
        /// is a different method with its own DispId.
        /// </summary>
        [DispId(167)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opPaymentLight(string Ope, string Text, string Amount, string Type, string Index, string Just)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opPaymentLight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opPaymentLight(Ope, Text, Amount, Type, Index, Just);
        }
        
        /// <summary>
        /// Ten strings passed positionally. The two reserved ones are forwarded like the rest, so
        /// whatever the caller passes, null included, reaches the control.
        /// </summary>
        [DispId(168)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opPrintBarcodeExtended(string Ope, string Position, string Width, string Height, string Hri, string Font, string Reserved1, string Reserved2, string Type, string Text)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opPrintBarcodeExtended", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opPrintBarcodeExtended(Ope, Position, Width, Height, Hri, Font, Reserved1, Reserved2, Type, Text);
        }
        
        /// <summary>
        /// Two strings, result enumeration returned unchanged.
        /// </summary>
        [DispId(169)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opPrintTotalAmountFiscalDocument(string Ope, string Type)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opPrintTotalAmountFiscalDocument", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opPrintTotalAmountFiscalDocument(Ope, Type);
        }
        
        /// <summary>
        /// Has no Ope parameter; both the configuration number and its value are strings passed as
        /// given.
        /// </summary>
        [DispId(170)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opProgConf(string NumConf, string Value)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opProgConf", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opProgConf(NumConf, Value);
        }
        
        /// <summary>
        /// Same shape as opProgConf: two strings, no Ope argument.
        /// </summary>
        [DispId(171)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opProgFlag(string NumFlag, string Value)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opProgFlag", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opProgFlag(NumFlag, Value);
        }
        
        /// <summary>
        /// Takes a string number; whatever the control makes of it is read later through properties
        /// such as LastConf and LastNumConf.
        /// </summary>
        [DispId(172)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadConf(string NumConf)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadConf", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadConf(NumConf);
        }
        
        /// <summary>
        /// Has no arguments; the date and time parts are then read through separate properties such
        /// as LastGG and LastHH.
        /// </summary>
        [DispId(173)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadDataOra()
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadDataOra", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadDataOra();
        }
        
        /// <summary>
        /// Single string argument; the outcome is read through LastDGFEState by a separate call.
        /// </summary>
        [DispId(174)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadDGFEState(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadDGFEState", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadDGFEState(Ope);
        }
        
        /// <summary>
        /// Single string argument forwarded unchanged.
        /// </summary>
        [DispId(175)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadNumeroScontrino(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadNumeroScontrino", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadNumeroScontrino(Ope);
        }
        
        /// <summary>
        /// The only method here that takes an enumeration argument, the control's period type; any
        /// value cast to it is forwarded unchecked.
        /// </summary>
        [DispId(176)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opReadTotaleFinanziarioFiscaleGiornaliero(MelreRa.enumEPS_PERIODO Periodo)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opReadTotaleFinanziarioFiscaleGiornaliero", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opReadTotaleFinanziarioFiscaleGiornaliero(Periodo);
        }
        
        /// <summary>
        /// Parameter order is Ope, Qty, Text, while opRepartoResoLight and opRepartoStornoLight put
        /// Text before Qty. A positional call copied from one to another would swap quantity and
        /// text.
        /// </summary>
        [DispId(177)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opRepartoLight(string Ope, string Qty, string Text, string UnitCost, string Dep, string Just)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opRepartoLight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opRepartoLight(Ope, Qty, Text, UnitCost, Dep, Just);
        }
        
        /// <summary>
        /// Order is Ope, Text, Qty, unlike opRepartoLight; quantity and unit cost are strings,
        /// formatted by the caller.
        /// </summary>
        [DispId(178)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opRepartoResoLight(string Ope, string Text, string Qty, string UnitCost, string Dep, string Just)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opRepartoResoLight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opRepartoResoLight(Ope, Text, Qty, UnitCost, Dep, Just);
        }
        
        /// <summary>
        /// Same parameter order as opRepartoResoLight, with its own DispId and call.
        /// </summary>
        [DispId(179)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opRepartoStornoLight(string Ope, string Text, string Qty, string UnitCost, string Dep, string Just)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opRepartoStornoLight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opRepartoStornoLight(Ope, Text, Qty, UnitCost, Dep, Just);
        }
        
        /// <summary>
        /// Number passed as a string, as in opFattura; no conversion happens here.
        /// </summary>
        [DispId(180)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opRicFiscale(string Ope, string Number, string Type)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opRicFiscale", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opRicFiscale(Ope, Number, Type);
        }
        
        /// <summary>
        /// Single string argument; the result code is returned without interpretation.
        /// </summary>
        [DispId(181)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opRistampaScontr(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opRistampaScontr", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opRistampaScontr(Ope);
        }
        
        /// <summary>
        /// Three strings forwarded in order.
        /// </summary>
        [DispId(182)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opStampaVisSubtotale(string Ope, string Type, string Display)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opStampaVisSubtotale", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opStampaVisSubtotale(Ope, Type, Display);
        }
        
        /// <summary>
        /// Same parameters as opPaymentLight; the amount string is passed without parsing.
        /// </summary>
        [DispId(183)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opSubTot(string Ope, string Text, string Amount, string Type, string Index, string Just)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opSubTot", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opSubTot(Ope, Text, Amount, Type, Index, Just);
        }
        
        /// <summary>
        /// Uses Dep where opPaymentLight and opSubTot use Index; the values are forwarded
        /// positionally either way.
        /// </summary>
        [DispId(184)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opValMinusLight(string Ope, string Text, string Amount, string Type, string Dep, string Just)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opValMinusLight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opValMinusLight(Ope, Text, Amount, Type, Dep, Just);
        }
        
        /// <summary>
        /// Single string argument; any failure value in the result must be checked by the caller.
        /// </summary>
        [DispId(185)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opVoidTot(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opVoidTot", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opVoidTot(Ope);
        }
        
        /// <summary>
        /// Single string argument forwarded unchanged.
        /// </summary>
        [DispId(186)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opXTotFinGior(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opXTotFinGior", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opXTotFinGior(Ope);
        }
        
        /// <summary>
        /// Single string argument; the wrapper asks for no confirmation and adds no guard beyond
        /// the ocx check.
        /// </summary>
        [DispId(187)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opZChiusuraFisc(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opZChiusuraFisc", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opZChiusuraFisc(Ope);
        }
        
        /// <summary>
        /// Every date part is a string here, unlike the int parts of opReadDGFEDate. A day sent as
        /// "5" or as "05" reaches the control as given, since nothing pads or validates it.
        /// </summary>
        [DispId(188)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opZDGFEDate(string Ope, string IniDay, string IniMonth, string IniYear, string EndDay, string EndMonth, string EndYear)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opZDGFEDate", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opZDGFEDate(Ope, IniDay, IniMonth, IniYear, EndDay, EndMonth, EndYear);
        }
        
        /// <summary>
        /// String counterpart of opReadDGFENumPro, without the bool argument; the parts are
        /// forwarded positionally.
        /// </summary>
        [DispId(189)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opZDGFENumPro(string Ope, string Day, string Month, string Year, string IniNum, string EndNum)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opZDGFENumPro", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opZDGFENumPro(Ope, Day, Month, Year, IniNum, EndNum);
        }
        
        /// <summary>
        /// Highest DispId in the class (190); as with every method, it forwards its single string
        /// argument and returns the control's result code unchanged.
        /// </summary>
        [DispId(190)]
        public virtual MelreRa.enumEPS_OP_RETVALUE opZTotFinGior(string Ope)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException("opZTotFinGior", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.opZTotFinGior(Ope);
        }
    }
}
