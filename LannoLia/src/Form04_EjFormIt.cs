/*
 * Lets the user choose a range either by start and end date, using two short-format date pickers,
 * or by start and end number, using two four-character text boxes that default to 1. Two radio
 * buttons in one group box select the mode, and Start and Exit buttons have Click handlers. The
 * handlers are wired by the property setters as InitializeComponent assigns each control. The
 * constructor attaches the Load handler and creates the FiscalPrinter control. Errors are shown in
 * an English-only message box carrying the time and version details.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace LannoLia
{
	public partial class Form04_EjFormIt : Form
	{



		private const int ERROR_ExitButton_Click = 2000;
		private const int ERROR_StartButton_Click = 2001;
		private const int ERROR_DgfeForm_Load = 2002;
		private const int ERROR_ByDate_CheckedChanged = 2003;
		private const int ERROR_ByNumber_CheckedChanged = 2004;

		public Form04_EjFormIt()
		{
			// Load is attached before InitializeComponent, so DgfeForm_Load is in place before the
			// form is first shown; FiscalPrinter is created here rather than in
			// InitializeComponent.
			Load += DgfeForm_Load;
			FiscalPrinter = new AxMelreRa.AxEpsonFPControl();

			//This call is required by the Windows Form Designer.
			InitializeComponent();

		}

		//Form overrides dispose to clean up the component list.
		protected override void Dispose(bool disposing)
		{
			if ((disposing))
			{
				// InitializeComponent here never assigns components, so it stays null and the
				// check skips it; the base call disposes the controls in Controls.
				if ((components != null))
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		internal virtual DateTimePicker dateStart
		{
			get
			{
				return _dateStart;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_dateStart = value;
			}
		}
		private DateTimePicker _dateStart;
		internal virtual DateTimePicker dateEnd
		{
			get
			{
				return _dateEnd;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_dateEnd = value;
			}
		}
		private DateTimePicker _dateEnd;
		/// <summary>
		/// Like the other event-bearing properties, the setter detaches the handler from the old
		/// control before attaching it to the new one, so each control has at most one
		/// subscription.
		/// </summary>
		internal virtual Button buttonStart
		{
			get
			{
				return _buttonStart;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_buttonStart != null)
				{
					_buttonStart.Click -= buttonStart_Click;
				}
				_buttonStart = value;
				if (_buttonStart != null)
				{
					_buttonStart.Click += buttonStart_Click;
				}
			}
		}
		private Button _buttonStart;
		internal virtual Button buttonExit
		{
			get
			{
				return _buttonExit;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_buttonExit != null)
				{
					_buttonExit.Click -= buttonExit_Click;
				}
				_buttonExit = value;
				if (_buttonExit != null)
				{
					_buttonExit.Click += buttonExit_Click;
				}
			}
		}
		private Button _buttonExit;
		/// <summary>
		/// CheckedChanged fires for the button being checked and for the one being unchecked,
		/// because both sit in AccessMode and checking one clears the other; the handler therefore
		/// runs on both transitions.
		/// </summary>
		internal virtual RadioButton radioButtonByDate
		{
			get
			{
				return _radioButtonByDate;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_radioButtonByDate != null)
				{
					_radioButtonByDate.CheckedChanged -= radioButtonByDate_CheckedChanged;
				}
				_radioButtonByDate = value;
				if (_radioButtonByDate != null)
				{
					_radioButtonByDate.CheckedChanged += radioButtonByDate_CheckedChanged;
				}
			}
		}
		private RadioButton _radioButtonByDate;
		internal virtual RadioButton radioButtonByNumber
		{
			get
			{
				return _radioButtonByNumber;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_radioButtonByNumber != null)
				{
					_radioButtonByNumber.CheckedChanged -= radioButtonByNumber_CheckedChanged;
				}
				_radioButtonByNumber = value;
				if (_radioButtonByNumber != null)
				{
					_radioButtonByNumber.CheckedChanged += radioButtonByNumber_CheckedChanged;
				}
			}
		}
		private RadioButton _radioButtonByNumber;
		internal virtual Label lblEndDate
		{
			get
			{
				return _lblEndDate;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblEndDate = value;
			}
		}
		private Label _lblEndDate;
		/// <summary>
		/// MaxLength 4 caps typed entries at four characters, so an all-digit value tops out at
		/// 9999.
		/// </summary>
		internal virtual TextBox txtStartNum
		{
			get
			{
				return _txtStartNum;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_txtStartNum = value;
			}
		}
		private TextBox _txtStartNum;
		internal virtual TextBox txtEndNum
		{
			get
			{
				return _txtEndNum;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_txtEndNum = value;
			}
		}
		private TextBox _txtEndNum;
		internal virtual Label lblStartNum
		{
			get
			{
				return _lblStartNum;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblStartNum = value;
			}
		}
		private Label _lblStartNum;
		internal virtual Label lblEndNum
		{
			get
			{
				return _lblEndNum;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblEndNum = value;
			}
		}
		private Label _lblEndNum;
		internal virtual Label lblStartDate
		{
			get
			{
				return _lblStartDate;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblStartDate = value;
			}
		}
		private Label _lblStartDate;
		/// <summary>
		/// Holding both radio buttons makes them mutually exclusive; TabStop is false on the box
		/// itself, so tabbing goes to the buttons inside.
		/// </summary>
		internal virtual GroupBox AccessMode
		{
			get
			{
				return _AccessMode;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_AccessMode = value;
			}
		}
		private GroupBox _AccessMode;

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		private AxMelreRa.AxEpsonFPControl FiscalPrinter;
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form04_EjFormIt));
			this.dateStart = new System.Windows.Forms.DateTimePicker();
			this.dateEnd = new System.Windows.Forms.DateTimePicker();
			this.buttonStart = new System.Windows.Forms.Button();
			this.buttonExit = new System.Windows.Forms.Button();
			this.lblStartDate = new System.Windows.Forms.Label();
			this.lblEndDate = new System.Windows.Forms.Label();
			this.AccessMode = new System.Windows.Forms.GroupBox();
			this.radioButtonByNumber = new System.Windows.Forms.RadioButton();
			this.radioButtonByDate = new System.Windows.Forms.RadioButton();
			this.txtStartNum = new System.Windows.Forms.TextBox();
			this.txtEndNum = new System.Windows.Forms.TextBox();
			this.lblStartNum = new System.Windows.Forms.Label();
			this.lblEndNum = new System.Windows.Forms.Label();
			this.AccessMode.SuspendLayout();
			this.SuspendLayout();
			//
			//dateStart
			//
			this.dateStart.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.dateStart.Format = DateTimePickerFormat.Short;
			this.dateStart.Location = new System.Drawing.Point(24, 128);
			this.dateStart.Name = "dateStart";
			this.dateStart.Size = new System.Drawing.Size(112, 22);
			this.dateStart.TabIndex = 0;
			//
			//dateEnd
			//
			this.dateEnd.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.dateEnd.Format = DateTimePickerFormat.Short;
			this.dateEnd.Location = new System.Drawing.Point(168, 128);
			this.dateEnd.Name = "dateEnd";
			this.dateEnd.Size = new System.Drawing.Size(112, 22);
			this.dateEnd.TabIndex = 1;
			//
			//buttonStart
			//
			this.buttonStart.BackColor = System.Drawing.Color.FromArgb(209, 207, 183);
			this.buttonStart.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.buttonStart.Location = new System.Drawing.Point(24, 192);
			this.buttonStart.Name = "buttonStart";
			this.buttonStart.Size = new System.Drawing.Size(112, 40);
			this.buttonStart.TabIndex = 2;
			this.buttonStart.Text = "Start";
			this.buttonStart.UseVisualStyleBackColor = false;
			//
			//buttonExit
			//
			this.buttonExit.BackColor = System.Drawing.Color.FromArgb(209, 207, 183);
			this.buttonExit.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.buttonExit.Location = new System.Drawing.Point(168, 192);
			this.buttonExit.Name = "buttonExit";
			this.buttonExit.Size = new System.Drawing.Size(112, 40);
			this.buttonExit.TabIndex = 3;
			this.buttonExit.Text = "Exit";
			this.buttonExit.UseVisualStyleBackColor = false;
			//
			//lblStartDate
			//
			this.lblStartDate.BackColor = System.Drawing.Color.Transparent;
			this.lblStartDate.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.lblStartDate.Location = new System.Drawing.Point(24, 104);
			this.lblStartDate.Name = "lblStartDate";
			this.lblStartDate.Size = new System.Drawing.Size(104, 16);
			this.lblStartDate.TabIndex = 4;
			this.lblStartDate.Text = "Data di Inizio";
			this.lblStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblEndDate
			//
			this.lblEndDate.BackColor = System.Drawing.Color.Transparent;
			this.lblEndDate.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.lblEndDate.Location = new System.Drawing.Point(168, 104);
			this.lblEndDate.Name = "lblEndDate";
			this.lblEndDate.Size = new System.Drawing.Size(96, 16);
			this.lblEndDate.TabIndex = 5;
			this.lblEndDate.Text = "Data di Fine";
			this.lblEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//AccessMode
			//
			this.AccessMode.BackColor = System.Drawing.Color.Transparent;
			this.AccessMode.Controls.Add(this.radioButtonByNumber);
			this.AccessMode.Controls.Add(this.radioButtonByDate);
			this.AccessMode.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.AccessMode.Location = new System.Drawing.Point(24, 24);
			this.AccessMode.Name = "AccessMode";
			this.AccessMode.Size = new System.Drawing.Size(256, 72);
			this.AccessMode.TabIndex = 6;
			this.AccessMode.TabStop = false;
			this.AccessMode.Text = "Modalità di Accesso ";
			//
			//radioButtonByNumber
			//
			this.radioButtonByNumber.BackColor = System.Drawing.Color.Transparent;
			this.radioButtonByNumber.Location = new System.Drawing.Point(8, 48);
			this.radioButtonByNumber.Name = "radioButtonByNumber";
			this.radioButtonByNumber.Size = new System.Drawing.Size(224, 16);
			this.radioButtonByNumber.TabIndex = 1;
			this.radioButtonByNumber.Text = "Numero di inizio e di fine";
			this.radioButtonByNumber.UseVisualStyleBackColor = false;
			//
			//radioButtonByDate
			//
			this.radioButtonByDate.BackColor = System.Drawing.Color.Transparent;
			this.radioButtonByDate.Location = new System.Drawing.Point(8, 24);
			this.radioButtonByDate.Name = "radioButtonByDate";
			this.radioButtonByDate.Size = new System.Drawing.Size(224, 16);
			this.radioButtonByDate.TabIndex = 0;
			this.radioButtonByDate.Text = "Data di inizio e di fine";
			this.radioButtonByDate.UseVisualStyleBackColor = false;
			//
			//txtStartNum
			//
			this.txtStartNum.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.txtStartNum.Location = new System.Drawing.Point(232, 128);
			this.txtStartNum.MaxLength = 4;
			this.txtStartNum.Name = "txtStartNum";
			this.txtStartNum.Size = new System.Drawing.Size(48, 22);
			this.txtStartNum.TabIndex = 7;
			this.txtStartNum.Text = "1";
			//
			//txtEndNum
			//
			this.txtEndNum.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.txtEndNum.Location = new System.Drawing.Point(232, 152);
			this.txtEndNum.MaxLength = 4;
			this.txtEndNum.Name = "txtEndNum";
			this.txtEndNum.Size = new System.Drawing.Size(48, 22);
			this.txtEndNum.TabIndex = 8;
			this.txtEndNum.Text = "1";
			//
			//lblStartNum
			//
			this.lblStartNum.BackColor = System.Drawing.Color.Transparent;
			this.lblStartNum.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.lblStartNum.Location = new System.Drawing.Point(152, 128);
			this.lblStartNum.Name = "lblStartNum";
			this.lblStartNum.Size = new System.Drawing.Size(64, 16);
			this.lblStartNum.TabIndex = 9;
			this.lblStartNum.Text = "N. Inizio";
			this.lblStartNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			//
			//lblEndNum
			//
			this.lblEndNum.BackColor = System.Drawing.Color.Transparent;
			this.lblEndNum.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, System.Convert.ToByte(0));
			this.lblEndNum.Location = new System.Drawing.Point(152, 152);
			this.lblEndNum.Name = "lblEndNum";
			this.lblEndNum.Size = new System.Drawing.Size(64, 16);
			this.lblEndNum.TabIndex = 10;
			this.lblEndNum.Text = "N. Fine";
			this.lblEndNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			//
			//Form04_EjFormIt
			//
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackgroundImage = (System.Drawing.Image)LannoLia.My.Resources.Resources.Immagine_per_FPmate;
			this.ClientSize = new System.Drawing.Size(304, 254);
			this.ControlBox = false;
			this.Controls.Add(this.lblEndNum);
			this.Controls.Add(this.lblStartNum);
			this.Controls.Add(this.txtEndNum);
			this.Controls.Add(this.txtStartNum);
			this.Controls.Add(this.AccessMode);
			this.Controls.Add(this.lblEndDate);
			this.Controls.Add(this.lblStartDate);
			this.Controls.Add(this.buttonExit);
			this.Controls.Add(this.buttonStart);
			this.Controls.Add(this.dateEnd);
			this.Controls.Add(this.dateStart);
			this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "Form04_EjFormIt";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "MPD (DGFE - Giornale di Fondo Elettronico)";
			this.AccessMode.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		/// <summary>
		/// Has no language branch, unlike Form03_ErrorMessage's helper. With Conversion.Str,
		/// FunctionCode 2001, ErrorCode 12 and ErrorDescription 5 give the last line "Error  2001,
		/// 12 5".
		/// </summary>
		private void ShowRunTimeErrorMsgBox(int FunctionCode, int ErrorCode, int ErrorDescription)
		{

			String strMsg = "";

			strMsg = "Date and Time: " + System.DateTime.Now + "\r\n\r\nLannoLia Version: " + LannoLia.Global.LannoLiaVersion + "\r\nMelreRaControl Version: " + LannoLia.Global.MelreRaControlVersion + "\r\n\r\nError " + Conversion.Str(FunctionCode) + ", " + Conversion.Str(ErrorCode) + " " + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(ErrorDescription);

			// Critical, system-modal and brought to the foreground; blocks until the user
			// dismisses it.
			Interaction.MsgBox(strMsg, Constants.vbCritical | Constants.vbSystemModal | Constants.vbMsgBoxSetForeground, null);

		}
	}
}
