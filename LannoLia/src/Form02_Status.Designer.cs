namespace LannoLia
{
    partial class Form02_Status
    {
        /// <summary>
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Pulisci le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione Windows Form

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// con l'editor di codice.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LannoLia.Form02_Status));
            this.ExitButton = new System.Windows.Forms.Button();
            this.lblModel = new System.Windows.Forms.Label();
            this.lblDescModel = new System.Windows.Forms.Label();
            this.lblDateTime = new System.Windows.Forms.Label();
            this.lblDescDateTime = new System.Windows.Forms.Label();
            this.lblDocumentStatus = new System.Windows.Forms.Label();
            this.lblDrawerStatus = new System.Windows.Forms.Label();
            this.lblPrinterStatus = new System.Windows.Forms.Label();
            this.lblCashDeskNumber = new System.Windows.Forms.Label();
            this.lblDescCashDeskNumber = new System.Windows.Forms.Label();
            this.lblDescDocStatus = new System.Windows.Forms.Label();
            this.lblDescDrawerStatus = new System.Windows.Forms.Label();
            this.lblDescPrinterStatus = new System.Windows.Forms.Label();
            this.lblMatr = new System.Windows.Forms.Label();
            this.lblDescMatr = new System.Windows.Forms.Label();
            this.lblVerMPR_FM = new System.Windows.Forms.Label();
            this.lblVerFB = new System.Windows.Forms.Label();
            this.lblDescVerMPR_FM = new System.Windows.Forms.Label();
            this.lblDescVerFB = new System.Windows.Forms.Label();
            this.lblOperatingStatus = new System.Windows.Forms.Label();
            this.lblDescOperatingStatus = new System.Windows.Forms.Label();
            this.lblDescStateMPR_FM = new System.Windows.Forms.Label();
            this.lblStateMPR_FM = new System.Windows.Forms.Label();
            this.RTStatusButton = new System.Windows.Forms.Button();
            this.Button2 = new System.Windows.Forms.Button();
            this.lblDescNumClosures = new System.Windows.Forms.Label();
            this.lblNumClosures = new System.Windows.Forms.Label();
            this.MPD_DGFE_GroupBox = new System.Windows.Forms.GroupBox();
            this.lblMPD_DGFE_Size = new System.Windows.Forms.Label();
            this.lblMPD_DGFE_Number = new System.Windows.Forms.Label();
            this.lblMPD_DGFE_Percentage = new System.Windows.Forms.Label();
            this.lblMPD_DGFE_Status = new System.Windows.Forms.Label();
            this.lblDescMPD_DGFE_Size = new System.Windows.Forms.Label();
            this.lblDescMPD_DGFE_SequenceNumber = new System.Windows.Forms.Label();
            this.lblDescMPD_DGFE_Percentage = new System.Windows.Forms.Label();
            this.lblDescMPD_DGFE_Status = new System.Windows.Forms.Label();
            this.MPD_DGFE_GroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // ExitButton
            // 
            this.ExitButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.ExitButton.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ExitButton.Location = new System.Drawing.Point(358, 479);
            this.ExitButton.Name = "ExitButton";
            this.ExitButton.Size = new System.Drawing.Size(88, 32);
            this.ExitButton.TabIndex = 15;
            this.ExitButton.Text = "Exit";
            this.ExitButton.UseVisualStyleBackColor = false;
            // 
            // lblModel
            // 
            this.lblModel.BackColor = System.Drawing.Color.Transparent;
            this.lblModel.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblModel.Location = new System.Drawing.Point(245, 60);
            this.lblModel.Name = "lblModel";
            this.lblModel.Size = new System.Drawing.Size(215, 16);
            this.lblModel.TabIndex = 76;
            this.lblModel.Text = "lblModel";
            // 
            // lblDescModel
            // 
            this.lblDescModel.BackColor = System.Drawing.Color.Transparent;
            this.lblDescModel.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescModel.Location = new System.Drawing.Point(12, 60);
            this.lblDescModel.Name = "lblDescModel";
            this.lblDescModel.Size = new System.Drawing.Size(227, 16);
            this.lblDescModel.TabIndex = 75;
            this.lblDescModel.Text = "Modello";
            // 
            // lblDateTime
            // 
            this.lblDateTime.BackColor = System.Drawing.Color.Transparent;
            this.lblDateTime.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDateTime.Location = new System.Drawing.Point(245, 30);
            this.lblDateTime.Name = "lblDateTime";
            this.lblDateTime.Size = new System.Drawing.Size(215, 16);
            this.lblDateTime.TabIndex = 74;
            this.lblDateTime.Text = "lblDateTime";
            // 
            // lblDescDateTime
            // 
            this.lblDescDateTime.BackColor = System.Drawing.Color.Transparent;
            this.lblDescDateTime.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescDateTime.Location = new System.Drawing.Point(12, 30);
            this.lblDescDateTime.Name = "lblDescDateTime";
            this.lblDescDateTime.Size = new System.Drawing.Size(227, 16);
            this.lblDescDateTime.TabIndex = 73;
            this.lblDescDateTime.Text = "Data e ora stampante";
            // 
            // lblDocumentStatus
            // 
            this.lblDocumentStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblDocumentStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDocumentStatus.Location = new System.Drawing.Point(246, 276);
            this.lblDocumentStatus.Name = "lblDocumentStatus";
            this.lblDocumentStatus.Size = new System.Drawing.Size(214, 32);
            this.lblDocumentStatus.TabIndex = 70;
            this.lblDocumentStatus.Text = "lblDocumentStatus";
            // 
            // lblDrawerStatus
            // 
            this.lblDrawerStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblDrawerStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDrawerStatus.Location = new System.Drawing.Point(246, 256);
            this.lblDrawerStatus.Name = "lblDrawerStatus";
            this.lblDrawerStatus.Size = new System.Drawing.Size(214, 16);
            this.lblDrawerStatus.TabIndex = 69;
            this.lblDrawerStatus.Text = "lblDrawerStatus";
            // 
            // lblPrinterStatus
            // 
            this.lblPrinterStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblPrinterStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblPrinterStatus.Location = new System.Drawing.Point(246, 236);
            this.lblPrinterStatus.Name = "lblPrinterStatus";
            this.lblPrinterStatus.Size = new System.Drawing.Size(214, 16);
            this.lblPrinterStatus.TabIndex = 66;
            this.lblPrinterStatus.Text = "lblPrinterStatus";
            // 
            // lblCashDeskNumber
            // 
            this.lblCashDeskNumber.BackColor = System.Drawing.Color.Transparent;
            this.lblCashDeskNumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblCashDeskNumber.Location = new System.Drawing.Point(246, 194);
            this.lblCashDeskNumber.Name = "lblCashDeskNumber";
            this.lblCashDeskNumber.Size = new System.Drawing.Size(214, 16);
            this.lblCashDeskNumber.TabIndex = 65;
            this.lblCashDeskNumber.Text = "lblCashDeskNumber";
            // 
            // lblDescCashDeskNumber
            // 
            this.lblDescCashDeskNumber.BackColor = System.Drawing.Color.Transparent;
            this.lblDescCashDeskNumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescCashDeskNumber.Location = new System.Drawing.Point(12, 194);
            this.lblDescCashDeskNumber.Name = "lblDescCashDeskNumber";
            this.lblDescCashDeskNumber.Size = new System.Drawing.Size(197, 16);
            this.lblDescCashDeskNumber.TabIndex = 64;
            this.lblDescCashDeskNumber.Text = "Numero Cassa";
            // 
            // lblDescDocStatus
            // 
            this.lblDescDocStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblDescDocStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescDocStatus.Location = new System.Drawing.Point(12, 276);
            this.lblDescDocStatus.Name = "lblDescDocStatus";
            this.lblDescDocStatus.Size = new System.Drawing.Size(197, 16);
            this.lblDescDocStatus.TabIndex = 63;
            this.lblDescDocStatus.Text = "Stato Documento";
            // 
            // lblDescDrawerStatus
            // 
            this.lblDescDrawerStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblDescDrawerStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescDrawerStatus.Location = new System.Drawing.Point(12, 256);
            this.lblDescDrawerStatus.Name = "lblDescDrawerStatus";
            this.lblDescDrawerStatus.Size = new System.Drawing.Size(197, 16);
            this.lblDescDrawerStatus.TabIndex = 62;
            this.lblDescDrawerStatus.Text = "Cassetto";
            // 
            // lblDescPrinterStatus
            // 
            this.lblDescPrinterStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblDescPrinterStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescPrinterStatus.Location = new System.Drawing.Point(12, 236);
            this.lblDescPrinterStatus.Name = "lblDescPrinterStatus";
            this.lblDescPrinterStatus.Size = new System.Drawing.Size(197, 16);
            this.lblDescPrinterStatus.TabIndex = 59;
            this.lblDescPrinterStatus.Text = "Stato Stampante";
            // 
            // lblMatr
            // 
            this.lblMatr.BackColor = System.Drawing.Color.Transparent;
            this.lblMatr.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblMatr.Location = new System.Drawing.Point(245, 140);
            this.lblMatr.Name = "lblMatr";
            this.lblMatr.Size = new System.Drawing.Size(215, 16);
            this.lblMatr.TabIndex = 58;
            this.lblMatr.Text = "lblMatr";
            // 
            // lblDescMatr
            // 
            this.lblDescMatr.BackColor = System.Drawing.Color.Transparent;
            this.lblDescMatr.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescMatr.Location = new System.Drawing.Point(12, 140);
            this.lblDescMatr.Name = "lblDescMatr";
            this.lblDescMatr.Size = new System.Drawing.Size(227, 16);
            this.lblDescMatr.TabIndex = 57;
            this.lblDescMatr.Text = "Numero di matricola";
            // 
            // lblVerMPR_FM
            // 
            this.lblVerMPR_FM.BackColor = System.Drawing.Color.Transparent;
            this.lblVerMPR_FM.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblVerMPR_FM.Location = new System.Drawing.Point(245, 100);
            this.lblVerMPR_FM.Name = "lblVerMPR_FM";
            this.lblVerMPR_FM.Size = new System.Drawing.Size(215, 16);
            this.lblVerMPR_FM.TabIndex = 56;
            this.lblVerMPR_FM.Text = "lblVerMPR_FM";
            // 
            // lblVerFB
            // 
            this.lblVerFB.BackColor = System.Drawing.Color.Transparent;
            this.lblVerFB.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblVerFB.Location = new System.Drawing.Point(245, 80);
            this.lblVerFB.Name = "lblVerFB";
            this.lblVerFB.Size = new System.Drawing.Size(215, 16);
            this.lblVerFB.TabIndex = 55;
            this.lblVerFB.Text = "lblVerFB";
            // 
            // lblDescVerMPR_FM
            // 
            this.lblDescVerMPR_FM.BackColor = System.Drawing.Color.Transparent;
            this.lblDescVerMPR_FM.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescVerMPR_FM.Location = new System.Drawing.Point(12, 100);
            this.lblDescVerMPR_FM.Name = "lblDescVerMPR_FM";
            this.lblDescVerMPR_FM.Size = new System.Drawing.Size(227, 16);
            this.lblDescVerMPR_FM.TabIndex = 54;
            this.lblDescVerMPR_FM.Text = "Ver. Fw MPR (Memoria Fiscale)";
            // 
            // lblDescVerFB
            // 
            this.lblDescVerFB.BackColor = System.Drawing.Color.Transparent;
            this.lblDescVerFB.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescVerFB.Location = new System.Drawing.Point(12, 80);
            this.lblDescVerFB.Name = "lblDescVerFB";
            this.lblDescVerFB.Size = new System.Drawing.Size(227, 16);
            this.lblDescVerFB.TabIndex = 53;
            this.lblDescVerFB.Text = "Versione Fw Scheda Fiscale";
            // 
            // lblOperatingStatus
            // 
            this.lblOperatingStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblOperatingStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblOperatingStatus.Location = new System.Drawing.Point(246, 316);
            this.lblOperatingStatus.Name = "lblOperatingStatus";
            this.lblOperatingStatus.Size = new System.Drawing.Size(214, 16);
            this.lblOperatingStatus.TabIndex = 78;
            this.lblOperatingStatus.Text = "lblOperatingStatus";
            // 
            // lblDescOperatingStatus
            // 
            this.lblDescOperatingStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblDescOperatingStatus.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescOperatingStatus.Location = new System.Drawing.Point(12, 316);
            this.lblDescOperatingStatus.Name = "lblDescOperatingStatus";
            this.lblDescOperatingStatus.Size = new System.Drawing.Size(197, 16);
            this.lblDescOperatingStatus.TabIndex = 77;
            this.lblDescOperatingStatus.Text = "Stato operativo";
            // 
            // lblDescStateMPR_FM
            // 
            this.lblDescStateMPR_FM.BackColor = System.Drawing.Color.Transparent;
            this.lblDescStateMPR_FM.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescStateMPR_FM.Location = new System.Drawing.Point(12, 120);
            this.lblDescStateMPR_FM.Name = "lblDescStateMPR_FM";
            this.lblDescStateMPR_FM.Size = new System.Drawing.Size(227, 16);
            this.lblDescStateMPR_FM.TabIndex = 79;
            this.lblDescStateMPR_FM.Text = "Stato MPR (Memoria Fiscale)";
            // 
            // lblStateMPR_FM
            // 
            this.lblStateMPR_FM.BackColor = System.Drawing.Color.Transparent;
            this.lblStateMPR_FM.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblStateMPR_FM.Location = new System.Drawing.Point(245, 120);
            this.lblStateMPR_FM.Name = "lblStateMPR_FM";
            this.lblStateMPR_FM.Size = new System.Drawing.Size(215, 16);
            this.lblStateMPR_FM.TabIndex = 80;
            this.lblStateMPR_FM.Text = "lblStateMPR_FM";
            // 
            // RTStatusButton
            // 
            this.RTStatusButton.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.RTStatusButton.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.RTStatusButton.Location = new System.Drawing.Point(15, 479);
            this.RTStatusButton.Name = "RTStatusButton";
            this.RTStatusButton.Size = new System.Drawing.Size(88, 32);
            this.RTStatusButton.TabIndex = 81;
            this.RTStatusButton.Text = "Stato RT";
            this.RTStatusButton.UseVisualStyleBackColor = false;
            this.RTStatusButton.Visible = false;
            // 
            // Button2
            // 
            this.Button2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(209)))), ((int)(((byte)(207)))), ((int)(((byte)(183)))));
            this.Button2.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Button2.Location = new System.Drawing.Point(191, 479);
            this.Button2.Name = "Button2";
            this.Button2.Size = new System.Drawing.Size(88, 32);
            this.Button2.TabIndex = 82;
            this.Button2.Text = "Aggiorna";
            this.Button2.UseVisualStyleBackColor = false;
            this.Button2.Visible = false;
            // 
            // lblDescNumClosures
            // 
            this.lblDescNumClosures.BackColor = System.Drawing.Color.Transparent;
            this.lblDescNumClosures.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescNumClosures.Location = new System.Drawing.Point(12, 160);
            this.lblDescNumClosures.Name = "lblDescNumClosures";
            this.lblDescNumClosures.Size = new System.Drawing.Size(227, 16);
            this.lblDescNumClosures.TabIndex = 83;
            this.lblDescNumClosures.Text = "Numero Chiusure";
            // 
            // lblNumClosures
            // 
            this.lblNumClosures.BackColor = System.Drawing.Color.Transparent;
            this.lblNumClosures.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblNumClosures.Location = new System.Drawing.Point(245, 160);
            this.lblNumClosures.Name = "lblNumClosures";
            this.lblNumClosures.Size = new System.Drawing.Size(215, 16);
            this.lblNumClosures.TabIndex = 84;
            this.lblNumClosures.Text = "lblNumClosures";
            // 
            // MPD_DGFE_GroupBox
            // 
            this.MPD_DGFE_GroupBox.BackColor = System.Drawing.Color.Transparent;
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblMPD_DGFE_Size);
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblMPD_DGFE_Number);
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblMPD_DGFE_Percentage);
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblMPD_DGFE_Status);
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblDescMPD_DGFE_Size);
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblDescMPD_DGFE_SequenceNumber);
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblDescMPD_DGFE_Percentage);
            this.MPD_DGFE_GroupBox.Controls.Add(this.lblDescMPD_DGFE_Status);
            this.MPD_DGFE_GroupBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.MPD_DGFE_GroupBox.Location = new System.Drawing.Point(6, 351);
            this.MPD_DGFE_GroupBox.Name = "MPD_DGFE_GroupBox";
            this.MPD_DGFE_GroupBox.Size = new System.Drawing.Size(450, 101);
            this.MPD_DGFE_GroupBox.TabIndex = 87;
            this.MPD_DGFE_GroupBox.TabStop = false;
            this.MPD_DGFE_GroupBox.Text = "MPD (DGFE)";
            // 
            // lblMPD_DGFE_Size
            // 
            this.lblMPD_DGFE_Size.BackColor = System.Drawing.Color.Transparent;
            this.lblMPD_DGFE_Size.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblMPD_DGFE_Size.Location = new System.Drawing.Point(240, 80);
            this.lblMPD_DGFE_Size.Name = "lblMPD_DGFE_Size";
            this.lblMPD_DGFE_Size.Size = new System.Drawing.Size(200, 16);
            this.lblMPD_DGFE_Size.TabIndex = 90;
            this.lblMPD_DGFE_Size.Text = "lblMPD_DGFE_Size";
            // 
            // lblMPD_DGFE_Number
            // 
            this.lblMPD_DGFE_Number.BackColor = System.Drawing.Color.Transparent;
            this.lblMPD_DGFE_Number.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblMPD_DGFE_Number.Location = new System.Drawing.Point(240, 60);
            this.lblMPD_DGFE_Number.Name = "lblMPD_DGFE_Number";
            this.lblMPD_DGFE_Number.Size = new System.Drawing.Size(200, 16);
            this.lblMPD_DGFE_Number.TabIndex = 89;
            this.lblMPD_DGFE_Number.Text = "lblMPD_DGFE_Number";
            // 
            // lblMPD_DGFE_Percentage
            // 
            this.lblMPD_DGFE_Percentage.BackColor = System.Drawing.Color.Transparent;
            this.lblMPD_DGFE_Percentage.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblMPD_DGFE_Percentage.Location = new System.Drawing.Point(240, 40);
            this.lblMPD_DGFE_Percentage.Name = "lblMPD_DGFE_Percentage";
            this.lblMPD_DGFE_Percentage.Size = new System.Drawing.Size(200, 16);
            this.lblMPD_DGFE_Percentage.TabIndex = 88;
            this.lblMPD_DGFE_Percentage.Text = "lblMPD_DGFE_Percentage";
            // 
            // lblMPD_DGFE_Status
            // 
            this.lblMPD_DGFE_Status.BackColor = System.Drawing.Color.Transparent;
            this.lblMPD_DGFE_Status.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblMPD_DGFE_Status.Location = new System.Drawing.Point(240, 20);
            this.lblMPD_DGFE_Status.Name = "lblMPD_DGFE_Status";
            this.lblMPD_DGFE_Status.Size = new System.Drawing.Size(200, 16);
            this.lblMPD_DGFE_Status.TabIndex = 87;
            this.lblMPD_DGFE_Status.Text = "lblMPD_DGFE_Status";
            // 
            // lblDescMPD_DGFE_Size
            // 
            this.lblDescMPD_DGFE_Size.BackColor = System.Drawing.Color.Transparent;
            this.lblDescMPD_DGFE_Size.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescMPD_DGFE_Size.Location = new System.Drawing.Point(6, 80);
            this.lblDescMPD_DGFE_Size.Name = "lblDescMPD_DGFE_Size";
            this.lblDescMPD_DGFE_Size.Size = new System.Drawing.Size(197, 16);
            this.lblDescMPD_DGFE_Size.TabIndex = 86;
            this.lblDescMPD_DGFE_Size.Text = "Dimensione";
            // 
            // lblDescMPD_DGFE_SequenceNumber
            // 
            this.lblDescMPD_DGFE_SequenceNumber.BackColor = System.Drawing.Color.Transparent;
            this.lblDescMPD_DGFE_SequenceNumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescMPD_DGFE_SequenceNumber.Location = new System.Drawing.Point(6, 60);
            this.lblDescMPD_DGFE_SequenceNumber.Name = "lblDescMPD_DGFE_SequenceNumber";
            this.lblDescMPD_DGFE_SequenceNumber.Size = new System.Drawing.Size(213, 16);
            this.lblDescMPD_DGFE_SequenceNumber.TabIndex = 72;
            this.lblDescMPD_DGFE_SequenceNumber.Text = "Numero Progressivo:";
            // 
            // lblDescMPD_DGFE_Percentage
            // 
            this.lblDescMPD_DGFE_Percentage.BackColor = System.Drawing.Color.Transparent;
            this.lblDescMPD_DGFE_Percentage.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescMPD_DGFE_Percentage.Location = new System.Drawing.Point(6, 40);
            this.lblDescMPD_DGFE_Percentage.Name = "lblDescMPD_DGFE_Percentage";
            this.lblDescMPD_DGFE_Percentage.Size = new System.Drawing.Size(212, 20);
            this.lblDescMPD_DGFE_Percentage.TabIndex = 62;
            this.lblDescMPD_DGFE_Percentage.Text = "Percentuale di occupazione:";
            // 
            // lblDescMPD_DGFE_Status
            // 
            this.lblDescMPD_DGFE_Status.BackColor = System.Drawing.Color.Transparent;
            this.lblDescMPD_DGFE_Status.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(161)));
            this.lblDescMPD_DGFE_Status.Location = new System.Drawing.Point(6, 20);
            this.lblDescMPD_DGFE_Status.Name = "lblDescMPD_DGFE_Status";
            this.lblDescMPD_DGFE_Status.Size = new System.Drawing.Size(197, 16);
            this.lblDescMPD_DGFE_Status.TabIndex = 61;
            this.lblDescMPD_DGFE_Status.Text = "Stato";
            // 
            // Form02_Status
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.BackgroundImage = global::LannoLia.My.Resources.Resources.Immagine_per_FPmate;
            this.ClientSize = new System.Drawing.Size(462, 523);
            this.ControlBox = false;
            this.Controls.Add(this.MPD_DGFE_GroupBox);
            this.Controls.Add(this.lblNumClosures);
            this.Controls.Add(this.lblDescNumClosures);
            this.Controls.Add(this.Button2);
            this.Controls.Add(this.RTStatusButton);
            this.Controls.Add(this.lblStateMPR_FM);
            this.Controls.Add(this.lblDescStateMPR_FM);
            this.Controls.Add(this.lblOperatingStatus);
            this.Controls.Add(this.lblDescOperatingStatus);
            this.Controls.Add(this.lblModel);
            this.Controls.Add(this.lblDescModel);
            this.Controls.Add(this.lblDateTime);
            this.Controls.Add(this.lblDescDateTime);
            this.Controls.Add(this.lblDocumentStatus);
            this.Controls.Add(this.lblDrawerStatus);
            this.Controls.Add(this.lblPrinterStatus);
            this.Controls.Add(this.lblCashDeskNumber);
            this.Controls.Add(this.lblDescCashDeskNumber);
            this.Controls.Add(this.lblDescDocStatus);
            this.Controls.Add(this.lblDescDrawerStatus);
            this.Controls.Add(this.lblDescPrinterStatus);
            this.Controls.Add(this.lblMatr);
            this.Controls.Add(this.lblDescMatr);
            this.Controls.Add(this.lblVerMPR_FM);
            this.Controls.Add(this.lblVerFB);
            this.Controls.Add(this.lblDescVerMPR_FM);
            this.Controls.Add(this.lblDescVerFB);
            this.Controls.Add(this.ExitButton);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Form02_Status";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Printer Status";
            this.MPD_DGFE_GroupBox.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
