/*
 * Backs the printer status window: a backing field and an internal virtual property for each
 * label, group box and button that the designer half creates, plus the click handlers behind them.
 * The constructor subscribes Load to DiagForm_Load and then calls InitializeComponent, whose
 * assignments such as this.ExitButton = new Button() run through these properties. The setters for
 * lblMatr, lblOperatingStatus, RTStatusButton and ExitButton move their Click handler from the
 * previously stored control to the new one. Every setter is synchronized on the form instance.
 * ShowRunTimeErrorMsgBox shows error codes with version details in a critical message box, and
 * RTStatusButton opens a separate RT status form.
 */
using Microsoft.VisualBasic;
using System;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace LannoLia
{
    public partial class Form02_Status : System.Windows.Forms.Form
    {

        /// <summary>
        /// Backing stores for the controls. Every read and write goes through the matching property
        /// below, so each field stays null until InitializeComponent assigns it through that
        /// property.
        /// </summary>
        private Label withEventsField_lblModel;
        private Label withEventsField_lblDescModel;
        private Label withEventsField_lblDateTime;
        private Label withEventsField_lblDescDateTime;
        private Label withEventsField_lblDocumentStatus;
        private Label withEventsField_lblDrawerStatus;
        private Label withEventsField_lblPrinterStatus;
        private Label withEventsField_lblCashDeskNumber;
        private Label withEventsField_lblDescCashDeskNumber;
        private Label withEventsField_lblDescDocStatus;
        private Label withEventsField_lblDescDrawerStatus;
        private Label withEventsField_lblDescPrinterStatus;
        private Label withEventsField_lblMatr;
        private Label withEventsField_lblDescMatr;
        private Label withEventsField_lblVerMPR_FM;
        private Label withEventsField_lblVerFB;
        private Label withEventsField_lblDescVerMPR_FM;
        private Label withEventsField_lblDescVerFB;
        private Label withEventsField_lblOperatingStatus;
        private Label withEventsField_lblDescOperatingStatus;
        private Label withEventsField_lblDescStateMPR_FM;
        private Label withEventsField_lblStateMPR_FM;
        /// <summary>
        /// RTStatusButton's store. Its property setter attaches RTStatusButton_Click, while
        /// Button2's store on the next line gets no handler from its property.
        /// </summary>
        private Button withEventsField_RTStatusButton;
        private Button withEventsField_Button2;
        private Label withEventsField_lblDescNumClosures;
        private Label withEventsField_lblNumClosures;
        private GroupBox withEventsField_MPD_DGFE_GroupBox;
        private Label withEventsField_lblMPD_DGFE_Size;
        private Label withEventsField_lblMPD_DGFE_Number;
        private Label withEventsField_lblMPD_DGFE_Percentage;
        private Label withEventsField_lblMPD_DGFE_Status;
        private Label withEventsField_lblDescMPD_DGFE_Size;
        private Label withEventsField_lblDescMPD_DGFE_SequenceNumber;
        private Label withEventsField_lblDescMPD_DGFE_Percentage;
        private Label withEventsField_lblDescMPD_DGFE_Status;
        /// <summary>
        /// ExitButton's store. The Exit button responds to clicks only after InitializeComponent
        /// has stored it through the ExitButton property, because that setter attaches
        /// ExitButton_Click.
        /// </summary>
        private Button withEventsField_ExitButton;

        /// <summary>
        /// Load is subscribed before the controls are built. Load is raised only when the form is
        /// first shown, after construction, so every control DiagForm_Load touches already exists
        /// by then.
        /// </summary>
        public Form02_Status()
            : base()
        {
            this.Load += new System.EventHandler(DiagForm_Load);

            //Chiamata richiesta da Progettazione Windows Form.
            InitializeComponent();
        }

        /// <summary>
        /// Plain pass-through pattern used by most controls here: the getter returns the field, and
        /// the setter stores it under MethodImplOptions.Synchronized. That attribute locks on the
        /// form instance, so concurrent assignments to any of these properties are serialized.
        /// Because the property is virtual, a subclass can substitute the control the form uses.
        /// </summary>
        internal virtual Label lblModel
        {
            get
            {
                return withEventsField_lblModel;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblModel = value;
            }
        }
        internal virtual Label lblDescModel
        {
            get
            {
                return withEventsField_lblDescModel;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescModel = value;
            }
        }
        internal virtual Label lblDateTime
        {
            get
            {
                return withEventsField_lblDateTime;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDateTime = value;
            }
        }
        internal virtual Label lblDescDateTime
        {
            get
            {
                return withEventsField_lblDescDateTime;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescDateTime = value;
            }
        }
        internal virtual Label lblDocumentStatus
        {
            get
            {
                return withEventsField_lblDocumentStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDocumentStatus = value;
            }
        }
        internal virtual Label lblDrawerStatus
        {
            get
            {
                return withEventsField_lblDrawerStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDrawerStatus = value;
            }
        }
        internal virtual Label lblPrinterStatus
        {
            get
            {
                return withEventsField_lblPrinterStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblPrinterStatus = value;
            }
        }
        internal virtual Label lblCashDeskNumber
        {
            get
            {
                return withEventsField_lblCashDeskNumber;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblCashDeskNumber = value;
            }
        }
        internal virtual Label lblDescCashDeskNumber
        {
            get
            {
                return withEventsField_lblDescCashDeskNumber;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescCashDeskNumber = value;
            }
        }
        internal virtual Label lblDescDocStatus
        {
            get
            {
                return withEventsField_lblDescDocStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescDocStatus = value;
            }
        }
        internal virtual Label lblDescDrawerStatus
        {
            get
            {
                return withEventsField_lblDescDrawerStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescDrawerStatus = value;
            }
        }
        internal virtual Label lblDescPrinterStatus
        {
            get
            {
                return withEventsField_lblDescPrinterStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescPrinterStatus = value;
            }
        }
        /// <summary>
        /// Event-wiring setter. It detaches lblMatr_Click from the label currently stored, stores
        /// the new label, and then attaches the handler to it.
        /// </summary>
        internal virtual Label lblMatr
        {
            get
            {
                return withEventsField_lblMatr;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // On the first assignment from InitializeComponent the field is still null, so
                // nothing is detached. Without this step a replaced label would keep calling
                // lblMatr_Click.
                if (withEventsField_lblMatr != null)
                {
                    withEventsField_lblMatr.Click -= lblMatr_Click;
                }
                withEventsField_lblMatr = value;
                // The null check lets the property be set to null, which leaves the handler
                // attached to no label.
                if (withEventsField_lblMatr != null)
                {
                    withEventsField_lblMatr.Click += lblMatr_Click;
                }
            }
        }
        internal virtual Label lblDescMatr
        {
            get
            {
                return withEventsField_lblDescMatr;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescMatr = value;
            }
        }
        internal virtual Label lblVerMPR_FM
        {
            get
            {
                return withEventsField_lblVerMPR_FM;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblVerMPR_FM = value;
            }
        }
        internal virtual Label lblVerFB
        {
            get
            {
                return withEventsField_lblVerFB;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblVerFB = value;
            }
        }
        internal virtual Label lblDescVerMPR_FM
        {
            get
            {
                return withEventsField_lblDescVerMPR_FM;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescVerMPR_FM = value;
            }
        }
        internal virtual Label lblDescVerFB
        {
            get
            {
                return withEventsField_lblDescVerFB;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescVerFB = value;
            }
        }
        /// <summary>
        /// Uses the same detach, store and attach sequence as lblMatr, bound to
        /// lblOperatingStatus_Click.
        /// </summary>
        internal virtual Label lblOperatingStatus
        {
            get
            {
                return withEventsField_lblOperatingStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (withEventsField_lblOperatingStatus != null)
                {
                    withEventsField_lblOperatingStatus.Click -= lblOperatingStatus_Click;
                }
                withEventsField_lblOperatingStatus = value;
                if (withEventsField_lblOperatingStatus != null)
                {
                    withEventsField_lblOperatingStatus.Click += lblOperatingStatus_Click;
                }
            }
        }
        internal virtual Label lblDescOperatingStatus
        {
            get
            {
                return withEventsField_lblDescOperatingStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescOperatingStatus = value;
            }
        }
        internal virtual Label lblDescStateMPR_FM
        {
            get
            {
                return withEventsField_lblDescStateMPR_FM;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescStateMPR_FM = value;
            }
        }
        internal virtual Label lblStateMPR_FM
        {
            get
            {
                return withEventsField_lblStateMPR_FM;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblStateMPR_FM = value;
            }
        }
        /// <summary>
        /// Wires RTStatusButton_Click the same way. Replacing the button moves the handler to the
        /// new instance, so clicks on the old button no longer open the RT status form.
        /// </summary>
        internal virtual Button RTStatusButton
        {
            get
            {
                return withEventsField_RTStatusButton;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (withEventsField_RTStatusButton != null)
                {
                    withEventsField_RTStatusButton.Click -= RTStatusButton_Click;
                }
                withEventsField_RTStatusButton = value;
                if (withEventsField_RTStatusButton != null)
                {
                    withEventsField_RTStatusButton.Click += RTStatusButton_Click;
                }
            }
        }
        /// <summary>
        /// Unlike the other three wired controls, this setter attaches no Click handler to Button2.
        /// </summary>
        internal virtual Button Button2
        {
            get
            {
                return withEventsField_Button2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_Button2 = value;
            }
        }
        internal virtual Label lblDescNumClosures
        {
            get
            {
                return withEventsField_lblDescNumClosures;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescNumClosures = value;
            }
        }
        internal virtual Label lblNumClosures
        {
            get
            {
                return withEventsField_lblNumClosures;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblNumClosures = value;
            }
        }
        /// <summary>
        /// Stores only the group box reference. The MPD (DGFE) labels are added to the box's own
        /// Controls collection in InitializeComponent, so swapping the box here does not carry
        /// those labels along.
        /// </summary>
        internal virtual GroupBox MPD_DGFE_GroupBox
        {
            get
            {
                return withEventsField_MPD_DGFE_GroupBox;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_MPD_DGFE_GroupBox = value;
            }
        }
        internal virtual Label lblMPD_DGFE_Size
        {
            get
            {
                return withEventsField_lblMPD_DGFE_Size;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblMPD_DGFE_Size = value;
            }
        }
        internal virtual Label lblMPD_DGFE_Number
        {
            get
            {
                return withEventsField_lblMPD_DGFE_Number;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblMPD_DGFE_Number = value;
            }
        }
        internal virtual Label lblMPD_DGFE_Percentage
        {
            get
            {
                return withEventsField_lblMPD_DGFE_Percentage;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblMPD_DGFE_Percentage = value;
            }
        }
        internal virtual Label lblMPD_DGFE_Status
        {
            get
            {
                return withEventsField_lblMPD_DGFE_Status;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblMPD_DGFE_Status = value;
            }
        }
        internal virtual Label lblDescMPD_DGFE_Size
        {
            get
            {
                return withEventsField_lblDescMPD_DGFE_Size;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescMPD_DGFE_Size = value;
            }
        }
        internal virtual Label lblDescMPD_DGFE_SequenceNumber
        {
            get
            {
                return withEventsField_lblDescMPD_DGFE_SequenceNumber;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescMPD_DGFE_SequenceNumber = value;
            }
        }
        internal virtual Label lblDescMPD_DGFE_Percentage
        {
            get
            {
                return withEventsField_lblDescMPD_DGFE_Percentage;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescMPD_DGFE_Percentage = value;
            }
        }
        internal virtual Label lblDescMPD_DGFE_Status
        {
            get
            {
                return withEventsField_lblDescMPD_DGFE_Status;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                withEventsField_lblDescMPD_DGFE_Status = value;
            }
        }
        /// <summary>
        /// Wires ExitButton_Click with the same detach, store and attach steps. In the code shown,
        /// this setter is the only place the Exit button receives its handler.
        /// </summary>
        internal virtual Button ExitButton
        {
            get
            {
                return withEventsField_ExitButton;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (withEventsField_ExitButton != null)
                {
                    withEventsField_ExitButton.Click -= ExitButton_Click;
                }
                withEventsField_ExitButton = value;
                if (withEventsField_ExitButton != null)
                {
                    withEventsField_ExitButton.Click += ExitButton_Click;
                }
            }
        }

        //Error handling
        private void ShowRunTimeErrorMsgBox(int FunctionCode, int ErrorCode, int ErrorDescription)
        {
            // Builds the text in two steps: the version header, then the error line. All three
            // codes are integers. FunctionCode and ErrorCode pass through Conversion.Str, which
            // adds a leading space to non-negative numbers, while ErrorDescription is appended
            // with ordinary int-to-string conversion.
            string message = "";
            // The header line carries the local time plus the LannoLia and MelreRaControl version
            // strings, so a reported error can be matched to the build that raised it; the two
            // blank lines keep it apart from the error line below.
            message = "Date and Time: " + (DateTime.Now.ToString() + "\r\n\r\n") + "LannoLia Version: " + Global.LannoLiaVersion + "\r\n" + "MelreRaControl Version: " + Global.MelreRaControlVersion + "\r\n\r\n";
            // For FunctionCode 3, ErrorCode 17 and ErrorDescription 2, this line reads "Error  3,
            // 17 2", because Str gives " 3" and " 17". A negative code such as -5 would appear as
            // "-5", with no space.
            message = message + "Error " + Conversion.Str(FunctionCode) + ", " + Conversion.Str(ErrorCode) + " " + (ErrorDescription);
            // The three MsgBoxStyle values are distinct bits, so adding them equals OR-ing them: a
            // critical icon, a system-modal box and a box brought to the foreground. The call
            // blocks until the user closes the box, and its result is ignored.
            Interaction.MsgBox(message, (MsgBoxStyle)((int)MsgBoxStyle.Critical + (int)MsgBoxStyle.SystemModal + (int)MsgBoxStyle.MsgBoxSetForeground), null);
            return;
        }

        /// <summary>
        /// Logs the press only when LannoLia logging is enabled. The log text is built from the
        /// button's current caption, so with the designer's text it reads "Pulsante Stato RT
        /// premuto.".
        /// </summary>
        private void RTStatusButton_Click(System.Object sender, System.EventArgs e)
        {
            if (LannoLia.Global.LannoLiaLogFileEnabled == true)
            {
                // The entry is written through the main form's log_LannoLiaFileWrite, reached via
                // My.MyProject.Forms, so that method is shared with the rest of the program's
                // logging.
                LannoLia.My.MyProject.Forms.form01_Main.log_LannoLiaFileWrite(("Pulsante " + RTStatusButton.Text + " premuto."), false);
            }

            // A new Form07_RT_Status is created on every press and shown modelessly with Show.
            // This method therefore returns at once, and repeated presses open separate windows;
            // this method neither keeps nor disposes them.
            LannoLia.Form07_RT_Status formRTStatus = new Form07_RT_Status();
            formRTStatus.Show();
            return;
        }

        /// <summary>
        /// Attached to lblOperatingStatus's Click by its property setter. It returns at once, so
        /// clicking the operating status label changes nothing.
        /// </summary>
        private void lblOperatingStatus_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            return;
        }

        /// <summary>
        /// Attached to lblMatr's Click by its property setter. It returns immediately, so a click
        /// on the serial number label has no visible effect.
        /// </summary>
        private void lblMatr_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            return;
        }

    }
}
