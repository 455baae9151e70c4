Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.DiagPrinter = New System.Windows.Forms.Button
        Me.SetTime = New System.Windows.Forms.Button
        Me.FiscClosure = New System.Windows.Forms.Button
        Me.DgfeReading = New System.Windows.Forms.Button
        Me.DgfePrinting = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.lblSelPrinter = New System.Windows.Forms.Label
        Me.DecPrinter = New System.Windows.Forms.Button
        Me.IncPrinter = New System.Windows.Forms.Button
        Me.lblPrinter = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.EnableManagement = New System.Windows.Forms.Button
        Me.DgfeBox = New System.Windows.Forms.ListBox
        Me.StopDgfeButton = New System.Windows.Forms.Button
        Me.SaveDgfeButton = New System.Windows.Forms.Button
        Me.ExitDgfeButton = New System.Windows.Forms.Button
        Me.SuspendDgfeButton = New System.Windows.Forms.Button
        Me.lblDgfeReadStatus = New System.Windows.Forms.Label
        Me.lblDgfeReadReq = New System.Windows.Forms.Label
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.lblWarning2 = New System.Windows.Forms.Label
        Me.ReadingDaily = New System.Windows.Forms.Button
        Me.voidFiscReceipt = New System.Windows.Forms.Button
        Me.closeFiscReceipt = New System.Windows.Forms.Button
        Me.closeNoFiscReceipt = New System.Windows.Forms.Button
        Me.openDrawer = New System.Windows.Forms.Button
        Me.lastDgfeData = New System.Windows.Forms.Button
        Me.hideWindow = New System.Windows.Forms.Button
        Me.AxWinsock1 = New AxMSWinsockLib.AxWinsock
        Me.PrinterCmd = New AxMelreRa.AxMivolixFPControl
        CType(Me.AxWinsock1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrinterCmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer
        '
        Me.Timer.Interval = 50
        '
        'DiagPrinter
        '
        Me.DiagPrinter.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.DiagPrinter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiagPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DiagPrinter.Location = New System.Drawing.Point(376, 320)
        Me.DiagPrinter.Name = "DiagPrinter"
        Me.DiagPrinter.Size = New System.Drawing.Size(128, 40)
        Me.DiagPrinter.TabIndex = 2
        Me.DiagPrinter.Text = "Stato Stampante"
        '
        'SetTime
        '
        Me.SetTime.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.SetTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SetTime.Location = New System.Drawing.Point(16, 280)
        Me.SetTime.Name = "SetTime"
        Me.SetTime.Size = New System.Drawing.Size(128, 40)
        Me.SetTime.TabIndex = 3
        Me.SetTime.Text = "Impostazione Data e Ora"
        '
        'FiscClosure
        '
        Me.FiscClosure.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.FiscClosure.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FiscClosure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FiscClosure.Location = New System.Drawing.Point(16, 328)
        Me.FiscClosure.Name = "FiscClosure"
        Me.FiscClosure.Size = New System.Drawing.Size(128, 40)
        Me.FiscClosure.TabIndex = 4
        Me.FiscClosure.Text = "Chiusura Fiscale"
        '
        'DgfeReading
        '
        Me.DgfeReading.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.DgfeReading.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DgfeReading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DgfeReading.Location = New System.Drawing.Point(376, 224)
        Me.DgfeReading.Name = "DgfeReading"
        Me.DgfeReading.Size = New System.Drawing.Size(128, 40)
        Me.DgfeReading.TabIndex = 5
        Me.DgfeReading.Text = "Lettura DGFE"
        '
        'DgfePrinting
        '
        Me.DgfePrinting.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.DgfePrinting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DgfePrinting.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DgfePrinting.Location = New System.Drawing.Point(376, 272)
        Me.DgfePrinting.Name = "DgfePrinting"
        Me.DgfePrinting.Size = New System.Drawing.Size(128, 40)
        Me.DgfePrinting.TabIndex = 6
        Me.DgfePrinting.Text = "Stampa DGFE"
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.ExitButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExitButton.Location = New System.Drawing.Point(232, 416)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(128, 40)
        Me.ExitButton.TabIndex = 8
        Me.ExitButton.Text = "Uscita dal Programma"
        '
        'lblSelPrinter
        '
        Me.lblSelPrinter.BackColor = System.Drawing.Color.Transparent
        Me.lblSelPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelPrinter.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSelPrinter.Location = New System.Drawing.Point(240, 32)
        Me.lblSelPrinter.Name = "lblSelPrinter"
        Me.lblSelPrinter.Size = New System.Drawing.Size(40, 40)
        Me.lblSelPrinter.TabIndex = 9
        Me.lblSelPrinter.Text = "1"
        Me.lblSelPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DecPrinter
        '
        Me.DecPrinter.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.DecPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DecPrinter.Location = New System.Drawing.Point(200, 32)
        Me.DecPrinter.Name = "DecPrinter"
        Me.DecPrinter.Size = New System.Drawing.Size(40, 40)
        Me.DecPrinter.TabIndex = 10
        Me.DecPrinter.Text = "<<"
        '
        'IncPrinter
        '
        Me.IncPrinter.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.IncPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IncPrinter.Location = New System.Drawing.Point(280, 32)
        Me.IncPrinter.Name = "IncPrinter"
        Me.IncPrinter.Size = New System.Drawing.Size(40, 40)
        Me.IncPrinter.TabIndex = 11
        Me.IncPrinter.Text = ">>"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.Transparent
        Me.lblPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblPrinter.Location = New System.Drawing.Point(168, 8)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(184, 24)
        Me.lblPrinter.TabIndex = 12
        Me.lblPrinter.Text = "Selezione Stampante"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTime.Location = New System.Drawing.Point(16, 424)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(200, 32)
        Me.lblTime.TabIndex = 13
        Me.lblTime.Text = "01/01/2005 17.05.46"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EnableManagement
        '
        Me.EnableManagement.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.EnableManagement.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnableManagement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EnableManagement.Location = New System.Drawing.Point(376, 416)
        Me.EnableManagement.Name = "EnableManagement"
        Me.EnableManagement.Size = New System.Drawing.Size(128, 40)
        Me.EnableManagement.TabIndex = 14
        Me.EnableManagement.Text = "Abilita Comandi"
        '
        'DgfeBox
        '
        Me.DgfeBox.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DgfeBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DgfeBox.ItemHeight = 16
        Me.DgfeBox.Location = New System.Drawing.Point(80, 112)
        Me.DgfeBox.Name = "DgfeBox"
        Me.DgfeBox.Size = New System.Drawing.Size(360, 228)
        Me.DgfeBox.TabIndex = 15
        '
        'StopDgfeButton
        '
        Me.StopDgfeButton.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.StopDgfeButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StopDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StopDgfeButton.Location = New System.Drawing.Point(160, 376)
        Me.StopDgfeButton.Name = "StopDgfeButton"
        Me.StopDgfeButton.Size = New System.Drawing.Size(96, 32)
        Me.StopDgfeButton.TabIndex = 16
        Me.StopDgfeButton.Text = "Interrompi"
        '
        'SaveDgfeButton
        '
        Me.SaveDgfeButton.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.SaveDgfeButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SaveDgfeButton.Location = New System.Drawing.Point(264, 376)
        Me.SaveDgfeButton.Name = "SaveDgfeButton"
        Me.SaveDgfeButton.Size = New System.Drawing.Size(96, 32)
        Me.SaveDgfeButton.TabIndex = 17
        Me.SaveDgfeButton.Text = "Salva"
        '
        'ExitDgfeButton
        '
        Me.ExitDgfeButton.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.ExitDgfeButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExitDgfeButton.Location = New System.Drawing.Point(368, 376)
        Me.ExitDgfeButton.Name = "ExitDgfeButton"
        Me.ExitDgfeButton.Size = New System.Drawing.Size(96, 32)
        Me.ExitDgfeButton.TabIndex = 18
        Me.ExitDgfeButton.Text = "Chiudi DGFE"
        '
        'SuspendDgfeButton
        '
        Me.SuspendDgfeButton.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.SuspendDgfeButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuspendDgfeButton.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SuspendDgfeButton.Location = New System.Drawing.Point(56, 376)
        Me.SuspendDgfeButton.Name = "SuspendDgfeButton"
        Me.SuspendDgfeButton.Size = New System.Drawing.Size(96, 32)
        Me.SuspendDgfeButton.TabIndex = 19
        Me.SuspendDgfeButton.Text = "Sospendi"
        '
        'lblDgfeReadStatus
        '
        Me.lblDgfeReadStatus.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.lblDgfeReadStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDgfeReadStatus.Location = New System.Drawing.Point(80, 344)
        Me.lblDgfeReadStatus.Name = "lblDgfeReadStatus"
        Me.lblDgfeReadStatus.Size = New System.Drawing.Size(360, 24)
        Me.lblDgfeReadStatus.TabIndex = 20
        Me.lblDgfeReadStatus.Text = "Lettura DGFE In Corso"
        Me.lblDgfeReadStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDgfeReadReq
        '
        Me.lblDgfeReadReq.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.lblDgfeReadReq.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDgfeReadReq.Location = New System.Drawing.Point(80, 56)
        Me.lblDgfeReadReq.Name = "lblDgfeReadReq"
        Me.lblDgfeReadReq.Size = New System.Drawing.Size(360, 48)
        Me.lblDgfeReadReq.TabIndex = 21
        Me.lblDgfeReadReq.Text = "Lettura DGFE In Corso"
        Me.lblDgfeReadReq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.DefaultExt = "gfe"
        '
        'NotifyIcon
        '
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "LannoLia"
        '
        'lblWarning2
        '
        Me.lblWarning2.BackColor = System.Drawing.Color.Transparent
        Me.lblWarning2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblWarning2.Location = New System.Drawing.Point(152, 152)
        Me.lblWarning2.Name = "lblWarning2"
        Me.lblWarning2.Size = New System.Drawing.Size(216, 136)
        Me.lblWarning2.TabIndex = 24
        Me.lblWarning2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReadingDaily
        '
        Me.ReadingDaily.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.ReadingDaily.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReadingDaily.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ReadingDaily.Location = New System.Drawing.Point(376, 128)
        Me.ReadingDaily.Name = "ReadingDaily"
        Me.ReadingDaily.Size = New System.Drawing.Size(128, 40)
        Me.ReadingDaily.TabIndex = 26
        Me.ReadingDaily.Text = "Lettura Totale Giornaliero"
        '
        'voidFiscReceipt
        '
        Me.voidFiscReceipt.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.voidFiscReceipt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.voidFiscReceipt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.voidFiscReceipt.Location = New System.Drawing.Point(16, 136)
        Me.voidFiscReceipt.Name = "voidFiscReceipt"
        Me.voidFiscReceipt.Size = New System.Drawing.Size(128, 40)
        Me.voidFiscReceipt.TabIndex = 27
        Me.voidFiscReceipt.Text = "Annulla Scontrino"
        '
        'closeFiscReceipt
        '
        Me.closeFiscReceipt.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.closeFiscReceipt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.closeFiscReceipt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.closeFiscReceipt.Location = New System.Drawing.Point(16, 184)
        Me.closeFiscReceipt.Name = "closeFiscReceipt"
        Me.closeFiscReceipt.Size = New System.Drawing.Size(128, 40)
        Me.closeFiscReceipt.TabIndex = 28
        Me.closeFiscReceipt.Text = "Chiudi Scontrino Fiscale"
        '
        'closeNoFiscReceipt
        '
        Me.closeNoFiscReceipt.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.closeNoFiscReceipt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.closeNoFiscReceipt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.closeNoFiscReceipt.Location = New System.Drawing.Point(16, 232)
        Me.closeNoFiscReceipt.Name = "closeNoFiscReceipt"
        Me.closeNoFiscReceipt.Size = New System.Drawing.Size(128, 40)
        Me.closeNoFiscReceipt.TabIndex = 30
        Me.closeNoFiscReceipt.Text = "Chiudi Scontrino Non Fiscale"
        '
        'openDrawer
        '
        Me.openDrawer.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.openDrawer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.openDrawer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.openDrawer.Location = New System.Drawing.Point(376, 80)
        Me.openDrawer.Name = "openDrawer"
        Me.openDrawer.Size = New System.Drawing.Size(128, 40)
        Me.openDrawer.TabIndex = 32
        Me.openDrawer.Text = "Apertura Cassetto"
        '
        'lastDgfeData
        '
        Me.lastDgfeData.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.lastDgfeData.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lastDgfeData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lastDgfeData.Location = New System.Drawing.Point(376, 176)
        Me.lastDgfeData.Name = "lastDgfeData"
        Me.lastDgfeData.Size = New System.Drawing.Size(128, 40)
        Me.lastDgfeData.TabIndex = 34
        Me.lastDgfeData.Text = "Stampa da Dgfe Ultimo scontrino"
        '
        'hideWindow
        '
        Me.hideWindow.BackColor = System.Drawing.Color.FromArgb(CType(209, Byte), CType(207, Byte), CType(183, Byte))
        Me.hideWindow.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hideWindow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.hideWindow.Location = New System.Drawing.Point(376, 368)
        Me.hideWindow.Name = "hideWindow"
        Me.hideWindow.Size = New System.Drawing.Size(128, 40)
        Me.hideWindow.TabIndex = 35
        Me.hideWindow.Text = "Nascondi"
        '
        'AxWinsock1
        '
        Me.AxWinsock1.Enabled = True
        Me.AxWinsock1.Location = New System.Drawing.Point(416, 32)
        Me.AxWinsock1.Name = "AxWinsock1"
        Me.AxWinsock1.OcxState = CType(resources.GetObject("AxWinsock1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWinsock1.Size = New System.Drawing.Size(28, 28)
        Me.AxWinsock1.TabIndex = 37
        '
        'PrinterCmd
        '
        Me.PrinterCmd.Enabled = True
        Me.PrinterCmd.Location = New System.Drawing.Point(24, 24)
        Me.PrinterCmd.Name = "PrinterCmd"
        Me.PrinterCmd.OcxState = CType(resources.GetObject("PrinterCmd.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PrinterCmd.Size = New System.Drawing.Size(66, 33)
        Me.PrinterCmd.TabIndex = 38
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(520, 462)
        Me.ControlBox = False
        Me.Controls.Add(Me.PrinterCmd)
        Me.Controls.Add(Me.AxWinsock1)
        Me.Controls.Add(Me.hideWindow)
        Me.Controls.Add(Me.lastDgfeData)
        Me.Controls.Add(Me.openDrawer)
        Me.Controls.Add(Me.closeNoFiscReceipt)
        Me.Controls.Add(Me.closeFiscReceipt)
        Me.Controls.Add(Me.voidFiscReceipt)
        Me.Controls.Add(Me.ReadingDaily)
        Me.Controls.Add(Me.lblWarning2)
        Me.Controls.Add(Me.lblDgfeReadReq)
        Me.Controls.Add(Me.lblDgfeReadStatus)
        Me.Controls.Add(Me.SuspendDgfeButton)
        Me.Controls.Add(Me.ExitDgfeButton)
        Me.Controls.Add(Me.SaveDgfeButton)
        Me.Controls.Add(Me.StopDgfeButton)
        Me.Controls.Add(Me.DgfeBox)
        Me.Controls.Add(Me.EnableManagement)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblPrinter)
        Me.Controls.Add(Me.IncPrinter)
        Me.Controls.Add(Me.DecPrinter)
        Me.Controls.Add(Me.lblSelPrinter)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.DgfePrinting)
        Me.Controls.Add(Me.DgfeReading)
        Me.Controls.Add(Me.FiscClosure)
        Me.Controls.Add(Me.SetTime)
        Me.Controls.Add(Me.DiagPrinter)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "LannoLia "
        CType(Me.AxWinsock1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrinterCmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

End Namespace
