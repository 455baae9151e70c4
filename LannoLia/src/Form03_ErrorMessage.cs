/*
 * Builds a fixed-size "Printer Error" dialog with a text label, Retry and Cancel buttons and an OK
 * button that starts hidden. The dialog can't be closed by the user, because the FormClosing
 * handler cancels user-initiated closes, so the form leaves the screen through Hide. Alt+F4 and
 * the OK button both hide it, setting manExitProgram to true and false respectively. The public
 * fields stay on the instance after it hides.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace LannoLia
{
	public partial class Form03_ErrorMessage : Form
	{



		private const int ERROR_retryButton_Click = 4000;
		private const int ERROR_cancButton_Click = 4001;

		public Form03_ErrorMessage()
		{
			// Subscribed before InitializeComponent so the close guard exists from creation;
			// manExitProgram starts false so a new dialog reports no exit request.
			FormClosing += Form03_ErrorMessage_FormClosing;
			manExitProgram = false;

			//This call is required by the Windows Form Designer.
			InitializeComponent();

		}

		//Form overrides dispose to clean up the component list.
		protected override void Dispose(bool disposing)
		{
			if ((disposing))
			{
				if ((components != null))
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		/// <summary>
		/// The setter moves the Click subscription from the old button to the new one, so
		/// reassigning never leaves retryButton_Click attached twice or to a discarded button;
		/// InitializeComponent's assignment does the first wiring.
		/// </summary>
		internal virtual Button retryButton
		{
			get
			{
				return _retryButton;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_retryButton != null)
				{
					_retryButton.Click -= retryButton_Click;
				}
				_retryButton = value;
				if (_retryButton != null)
				{
					_retryButton.Click += retryButton_Click;
				}
			}
		}
		private Button _retryButton;
		internal virtual Label errorText
		{
			get
			{
				return _errorText;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_errorText = value;
			}
		}
		private Label _errorText;
		internal virtual Button cancButton
		{
			get
			{
				return _cancButton;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_cancButton != null)
				{
					_cancButton.Click -= cancButton_Click;
				}
				_cancButton = value;
				if (_cancButton != null)
				{
					_cancButton.Click += cancButton_Click;
				}
			}
		}
		private Button _cancButton;
		internal virtual Button okButton
		{
			get
			{
				return _okButton;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_okButton != null)
				{
					_okButton.Click -= okButton_Click;
				}
				_okButton = value;
				if (_okButton != null)
				{
					_okButton.Click += okButton_Click;
				}
			}
		}
		private Button _okButton;

		internal virtual DataView DataView1
		{
			get
			{
				return _DataView1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_DataView1 = value;
			}
		}
		private DataView _DataView1;

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.retryButton = new Button();
			this.cancButton = new Button();
			this.errorText = new Label();
			this.DataView1 = new DataView();
			this.okButton = new Button();
			((ISupportInitialize)this.DataView1).BeginInit();
			this.SuspendLayout();
			//
			//retryButton
			//
			this.retryButton.Font = new Font("Arial", 9.75f, FontStyle.Bold, GraphicsUnit.Point, System.Convert.ToByte(204));
			this.retryButton.Location = new Point(24, 168);
			this.retryButton.Name = "retryButton";
			this.retryButton.Size = new Size(88, 32);
			this.retryButton.TabIndex = 0;
			this.retryButton.Text = "Retry";
			//
			//cancButton
			//
			this.cancButton.Font = new Font("Arial", 9.75f, FontStyle.Bold, GraphicsUnit.Point, System.Convert.ToByte(204));
			this.cancButton.Location = new Point(184, 168);
			this.cancButton.Name = "cancButton";
			this.cancButton.Size = new Size(88, 32);
			this.cancButton.TabIndex = 1;
			this.cancButton.Text = "Cancel";
			//
			//errorText
			//
			this.errorText.Font = new Font("Arial", 9.75f, FontStyle.Bold, GraphicsUnit.Point, System.Convert.ToByte(204));
			this.errorText.Location = new Point(24, 16);
			this.errorText.Name = "errorText";
			this.errorText.Size = new Size(248, 128);
			this.errorText.TabIndex = 2;
			//
			//okButton
			//
			this.okButton.Font = new Font("Arial", 9.75f, FontStyle.Bold, GraphicsUnit.Point, System.Convert.ToByte(204));
			this.okButton.Location = new Point(103, 168);
			this.okButton.Name = "okButton";
			this.okButton.Size = new Size(88, 32);
			this.okButton.TabIndex = 3;
			this.okButton.Text = "OK";
			this.okButton.Visible = false;
			//
			//Form03_ErrorMessage
			//
			this.AutoScaleBaseSize = new Size(5, 13);
			this.ClientSize = new Size(296, 222);
			this.ControlBox = false;
			this.Controls.Add(this.okButton);
			this.Controls.Add(this.errorText);
			this.Controls.Add(this.cancButton);
			this.Controls.Add(this.retryButton);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "Form03_ErrorMessage";
			this.StartPosition = FormStartPosition.CenterScreen;
			this.Text = "Printer Error";
			((ISupportInitialize)this.DataView1).EndInit();
			this.ResumeLayout(false);

		}
		public bool manRetry;
		public bool manCancel;
		public bool manExitProgram;
		private const int WM_KEYDOWN = 0x100;

		private const int WM_SYSKEYDOWN = 0x104;

		/// <summary>
		/// Catches Alt+F4 at key-down, records it in manExitProgram and hides the form; the key
		/// still reaches the base, and any close request that follows arrives as UserClosing and is
		/// canceled.
		/// </summary>
		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			if (msg.Msg == WM_KEYDOWN | msg.Msg == WM_SYSKEYDOWN)
			{
				// keyData carries key code plus modifier flags, so only exactly Alt+F4 matches;
				// Ctrl+Alt+F4 does not.
				if (keyData == (Keys.F4 | Keys.Alt))
				{
					manExitProgram = true;
					Hide();
				}
			}
			return base.ProcessCmdKey(ref msg, keyData);
		}

		/// <summary>
		/// Uses Italian labels when Global.currentLanguage is 1 and English otherwise.
		/// Conversion.Str prefixes non-negative numbers with a space, so FunctionCode 4000,
		/// ErrorCode 12 and ErrorDescription 5 end the text as "Error  4000,  12 5".
		/// </summary>
		private void ShowRunTimeErrorMsgBox(int FunctionCode, int ErrorCode, int ErrorDescription)
		{

			String strMsg = "";

			// Italian
			if (LannoLia.Global.currentLanguage == 1) {
				strMsg = "Data e Ora: " + System.DateTime.Now + "\r\n\r\nVersione LannoLia: " + LannoLia.Global.LannoLiaVersion + "\r\nVersione MelreRa OCX Control: " + LannoLia.Global.MelreRaControlVersion + "\r\n\r\nErrore " + 
				Conversion.Str(FunctionCode) + ", " + 
				Conversion.Str(ErrorCode) + " " + 
				Microsoft.VisualBasic.CompilerServices.Conversions.ToString(ErrorDescription);
			}
			else {
				strMsg = "Date and Time: " + System.DateTime.Now + "\r\n\r\nLannoLia Version: " + LannoLia.Global.LannoLiaVersion + "\r\nMelreRa OCX Control Version: " + LannoLia.Global.MelreRaControlVersion + "\r\n\r\nError " + 
				Conversion.Str(FunctionCode) + ", " +  
				Conversion.Str(ErrorCode) + " " +  
				Microsoft.VisualBasic.CompilerServices.Conversions.ToString(ErrorDescription);
			}

				// Critical icon, system-modal and brought to the foreground; blocks until
				// dismissed.
				Interaction.MsgBox(strMsg, Constants.vbCritical | Constants.vbSystemModal | Constants.vbMsgBoxSetForeground, null);

		}
		private void okButton_Click(System.Object sender, System.EventArgs e)
		{

			if (LannoLia.Global.LannoLiaLogFileEnabled)
				LannoLia.My.MyProject.Forms.form01_Main.log_LannoLiaFileWrite("Pulsante " + okButton.Text + " premuto.", false);

			// Clears an exit request left by an earlier Alt+F4, so choosing OK never reports an
			// exit; Hide keeps the instance for reuse.
			manExitProgram = false;

			Hide();

		}
		private void Form03_ErrorMessage_FormClosing(System.Object sender, FormClosingEventArgs e)
		{

			// Only UserClosing is canceled, so closing from the window is refused while reasons
			// such as Windows shutdown still close the form.
			if ((e.CloseReason == CloseReason.UserClosing))
				e.Cancel = true;

		}
	}
}
