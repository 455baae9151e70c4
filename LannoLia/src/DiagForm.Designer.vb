Namespace LannoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiagForm
    Inherits System.Windows.Forms.Form

    'Descrizione della form sostituisce il metodo Dispose per opere la pulitura dell-elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblVerFB As System.Windows.Forms.Label
    Friend WithEvents lblVerFM As System.Windows.Forms.Label
    Friend WithEvents lblMatr As System.Windows.Forms.Label
    Friend WithEvents lblCashNum As System.Windows.Forms.Label
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents lblStatusPrinter As System.Windows.Forms.Label
    Friend WithEvents lblStatusDGFE As System.Windows.Forms.Label
    Friend WithEvents lblPercDgfe As System.Windows.Forms.Label
    Friend WithEvents lblDrawer As System.Windows.Forms.Label
    Friend WithEvents lblReceipt As System.Windows.Forms.Label
    Friend WithEvents lblNumDgfe As System.Windows.Forms.Label
    Friend WithEvents lblDateTime As System.Windows.Forms.Label
    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DiagForm))
        Me.lblDescVerFB = New System.Windows.Forms.Label
        Me.lblDescVerFM = New System.Windows.Forms.Label
        Me.lblVerFB = New System.Windows.Forms.Label
        Me.lblVerFM = New System.Windows.Forms.Label
        Me.lblDescMatr = New System.Windows.Forms.Label
        Me.lblMatr = New System.Windows.Forms.Label
        Me.lblDescStatusPrinter = New System.Windows.Forms.Label
        Me.lblDescStatusDGFE = New System.Windows.Forms.Label
        Me.lblDescPercDgfe = New System.Windows.Forms.Label
        Me.lblDescDrawer = New System.Windows.Forms.Label
        Me.lblDescReceipt = New System.Windows.Forms.Label
        Me.lblDescCashNum = New System.Windows.Forms.Label
        Me.lblCashNum = New System.Windows.Forms.Label
        Me.lblDescModel = New System.Windows.Forms.Label
        Me.lblModel = New System.Windows.Forms.Label
        Me.ExitButton = New System.Windows.Forms.Button
        Me.lblStatusPrinter = New System.Windows.Forms.Label
        Me.lblStatusDGFE = New System.Windows.Forms.Label
        Me.lblPercDgfe = New System.Windows.Forms.Label
        Me.lblDrawer = New System.Windows.Forms.Label
        Me.lblReceipt = New System.Windows.Forms.Label
        Me.lblNumDgfe = New System.Windows.Forms.Label
        Me.lblDescNumDgfe = New System.Windows.Forms.Label
        Me.lblDescDateTime = New System.Windows.Forms.Label
        Me.lblDateTime = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblDescVerFB
        '
        Me.lblDescVerFB.Location = New System.Drawing.Point(16, 112)
        Me.lblDescVerFB.Name = "lblDescVerFB"
        Me.lblDescVerFB.Size = New System.Drawing.Size(160, 16)
        Me.lblDescVerFB.TabIndex = 0
        Me.lblDescVerFB.Text = "Versione Fw Scheda Fiscale:"
        '
        'lblDescVerFM
        '
        Me.lblDescVerFM.Location = New System.Drawing.Point(16, 136)
        Me.lblDescVerFM.Name = "lblDescVerFM"
        Me.lblDescVerFM.Size = New System.Drawing.Size(160, 16)
        Me.lblDescVerFM.TabIndex = 1
        Me.lblDescVerFM.Text = "Versione Fw Memoria Fiscale:"
        '
        'lblVerFB
        '
        Me.lblVerFB.Location = New System.Drawing.Point(200, 112)
        Me.lblVerFB.Name = "lblVerFB"
        Me.lblVerFB.Size = New System.Drawing.Size(288, 16)
        Me.lblVerFB.TabIndex = 2
        Me.lblVerFB.Text = "Label3"
        '
        'lblVerFM
        '
        Me.lblVerFM.Location = New System.Drawing.Point(200, 136)
        Me.lblVerFM.Name = "lblVerFM"
        Me.lblVerFM.Size = New System.Drawing.Size(288, 16)
        Me.lblVerFM.TabIndex = 3
        Me.lblVerFM.Text = "Label4"
        '
        'lblDescMatr
        '
        Me.lblDescMatr.Location = New System.Drawing.Point(16, 88)
        Me.lblDescMatr.Name = "lblDescMatr"
        Me.lblDescMatr.Size = New System.Drawing.Size(160, 16)
        Me.lblDescMatr.TabIndex = 4
        Me.lblDescMatr.Text = "Numero di matricola"
        '
        'lblMatr
        '
        Me.lblMatr.Location = New System.Drawing.Point(200, 88)
        Me.lblMatr.Name = "lblMatr"
        Me.lblMatr.Size = New System.Drawing.Size(264, 16)
        Me.lblMatr.TabIndex = 5
        Me.lblMatr.Text = "EN99002641"
        '
        'lblDescStatusPrinter
        '
        Me.lblDescStatusPrinter.Location = New System.Drawing.Point(16, 192)
        Me.lblDescStatusPrinter.Name = "lblDescStatusPrinter"
        Me.lblDescStatusPrinter.Size = New System.Drawing.Size(160, 16)
        Me.lblDescStatusPrinter.TabIndex = 6
        Me.lblDescStatusPrinter.Text = "Stampante"
        '
        'lblDescStatusDGFE
        '
        Me.lblDescStatusDGFE.Location = New System.Drawing.Point(16, 256)
        Me.lblDescStatusDGFE.Name = "lblDescStatusDGFE"
        Me.lblDescStatusDGFE.Size = New System.Drawing.Size(48, 16)
        Me.lblDescStatusDGFE.TabIndex = 7
        Me.lblDescStatusDGFE.Text = "Stato:"
        '
        'lblDescPercDgfe
        '
        Me.lblDescPercDgfe.Location = New System.Drawing.Point(16, 280)
        Me.lblDescPercDgfe.Name = "lblDescPercDgfe"
        Me.lblDescPercDgfe.Size = New System.Drawing.Size(160, 16)
        Me.lblDescPercDgfe.TabIndex = 8
        Me.lblDescPercDgfe.Text = "Percentuale di occupazione:"
        '
        'lblDescDrawer
        '
        Me.lblDescDrawer.Location = New System.Drawing.Point(16, 320)
        Me.lblDescDrawer.Name = "lblDescDrawer"
        Me.lblDescDrawer.Size = New System.Drawing.Size(160, 16)
        Me.lblDescDrawer.TabIndex = 9
        Me.lblDescDrawer.Text = "Cassetto"
        '
        'lblDescReceipt
        '
        Me.lblDescReceipt.Location = New System.Drawing.Point(16, 360)
        Me.lblDescReceipt.Name = "lblDescReceipt"
        Me.lblDescReceipt.Size = New System.Drawing.Size(160, 16)
        Me.lblDescReceipt.TabIndex = 10
        Me.lblDescReceipt.Text = "Scontrino"
        '
        'lblDescCashNum
        '
        Me.lblDescCashNum.Location = New System.Drawing.Point(16, 160)
        Me.lblDescCashNum.Name = "lblDescCashNum"
        Me.lblDescCashNum.Size = New System.Drawing.Size(160, 16)
        Me.lblDescCashNum.TabIndex = 11
        Me.lblDescCashNum.Text = "Numero cassa"
        '
        'lblCashNum
        '
        Me.lblCashNum.Location = New System.Drawing.Point(200, 160)
        Me.lblCashNum.Name = "lblCashNum"
        Me.lblCashNum.Size = New System.Drawing.Size(144, 16)
        Me.lblCashNum.TabIndex = 12
        Me.lblCashNum.Text = "10"
        '
        'lblDescModel
        '
        Me.lblDescModel.Location = New System.Drawing.Point(16, 64)
        Me.lblDescModel.Name = "lblDescModel"
        Me.lblDescModel.Size = New System.Drawing.Size(160, 16)
        Me.lblDescModel.TabIndex = 13
        Me.lblDescModel.Text = "Modello"
        '
        'lblModel
        '
        Me.lblModel.Location = New System.Drawing.Point(200, 64)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(272, 16)
        Me.lblModel.TabIndex = 14
        Me.lblModel.Text = "EPSON PF90"
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.ExitButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(376, 392)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(88, 32)
        Me.ExitButton.TabIndex = 15
        Me.ExitButton.Text = "Exit"
        '
        'lblStatusPrinter
        '
        Me.lblStatusPrinter.Location = New System.Drawing.Point(200, 192)
        Me.lblStatusPrinter.Name = "lblStatusPrinter"
        Me.lblStatusPrinter.Size = New System.Drawing.Size(288, 16)
        Me.lblStatusPrinter.TabIndex = 17
        Me.lblStatusPrinter.Text = "Label1"
        '
        'lblStatusDGFE
        '
        Me.lblStatusDGFE.Location = New System.Drawing.Point(200, 256)
        Me.lblStatusDGFE.Name = "lblStatusDGFE"
        Me.lblStatusDGFE.Size = New System.Drawing.Size(280, 16)
        Me.lblStatusDGFE.TabIndex = 18
        Me.lblStatusDGFE.Text = "Label2"
        '
        'lblPercDgfe
        '
        Me.lblPercDgfe.Location = New System.Drawing.Point(200, 280)
        Me.lblPercDgfe.Name = "lblPercDgfe"
        Me.lblPercDgfe.Size = New System.Drawing.Size(224, 16)
        Me.lblPercDgfe.TabIndex = 19
        Me.lblPercDgfe.Text = "Label5"
        '
        'lblDrawer
        '
        Me.lblDrawer.Location = New System.Drawing.Point(200, 320)
        Me.lblDrawer.Name = "lblDrawer"
        Me.lblDrawer.Size = New System.Drawing.Size(288, 16)
        Me.lblDrawer.TabIndex = 20
        Me.lblDrawer.Text = "Label6"
        '
        'lblReceipt
        '
        Me.lblReceipt.Location = New System.Drawing.Point(200, 360)
        Me.lblReceipt.Name = "lblReceipt"
        Me.lblReceipt.Size = New System.Drawing.Size(264, 16)
        Me.lblReceipt.TabIndex = 21
        Me.lblReceipt.Text = "Label7"
        '
        'lblNumDgfe
        '
        Me.lblNumDgfe.Location = New System.Drawing.Point(200, 232)
        Me.lblNumDgfe.Name = "lblNumDgfe"
        Me.lblNumDgfe.Size = New System.Drawing.Size(256, 16)
        Me.lblNumDgfe.TabIndex = 23
        Me.lblNumDgfe.Text = "lblNumDgfe"
        '
        'lblDescNumDgfe
        '
        Me.lblDescNumDgfe.Location = New System.Drawing.Point(16, 232)
        Me.lblDescNumDgfe.Name = "lblDescNumDgfe"
        Me.lblDescNumDgfe.Size = New System.Drawing.Size(184, 16)
        Me.lblDescNumDgfe.TabIndex = 22
        Me.lblDescNumDgfe.Text = "Giornale di Fondo Elettronico Num."
        '
        'lblDescDateTime
        '
        Me.lblDescDateTime.Location = New System.Drawing.Point(16, 32)
        Me.lblDescDateTime.Name = "lblDescDateTime"
        Me.lblDescDateTime.Size = New System.Drawing.Size(160, 16)
        Me.lblDescDateTime.TabIndex = 24
        Me.lblDescDateTime.Text = "Data e ora stampante"
        '
        'lblDateTime
        '
        Me.lblDateTime.Location = New System.Drawing.Point(200, 32)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.Size = New System.Drawing.Size(200, 16)
        Me.lblDateTime.TabIndex = 25
        Me.lblDateTime.Text = "10"
        '
        'DiagForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 438)
        Me.Controls.Add(Me.lblDateTime)
        Me.Controls.Add(Me.lblDescDateTime)
        Me.Controls.Add(Me.lblNumDgfe)
        Me.Controls.Add(Me.lblDescNumDgfe)
        Me.Controls.Add(Me.lblReceipt)
        Me.Controls.Add(Me.lblDrawer)
        Me.Controls.Add(Me.lblPercDgfe)
        Me.Controls.Add(Me.lblStatusDGFE)
        Me.Controls.Add(Me.lblStatusPrinter)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.lblDescModel)
        Me.Controls.Add(Me.lblCashNum)
        Me.Controls.Add(Me.lblDescCashNum)
        Me.Controls.Add(Me.lblDescReceipt)
        Me.Controls.Add(Me.lblDescDrawer)
        Me.Controls.Add(Me.lblDescPercDgfe)
        Me.Controls.Add(Me.lblDescStatusDGFE)
        Me.Controls.Add(Me.lblDescStatusPrinter)
        Me.Controls.Add(Me.lblMatr)
        Me.Controls.Add(Me.lblDescMatr)
        Me.Controls.Add(Me.lblVerFM)
        Me.Controls.Add(Me.lblVerFB)
        Me.Controls.Add(Me.lblDescVerFM)
        Me.Controls.Add(Me.lblDescVerFB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DiagForm"
        Me.Text = "Printer Status"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDescVerFB As System.Windows.Forms.Label
    Friend WithEvents lblDescVerFM As System.Windows.Forms.Label
    Friend WithEvents lblDescMatr As System.Windows.Forms.Label
    Friend WithEvents lblDescCashNum As System.Windows.Forms.Label
    Friend WithEvents lblDescDateTime As System.Windows.Forms.Label
    Friend WithEvents lblDescStatusPrinter As System.Windows.Forms.Label
    Friend WithEvents lblDescStatusDGFE As System.Windows.Forms.Label
    Friend WithEvents lblDescPercDgfe As System.Windows.Forms.Label
    Friend WithEvents lblDescDrawer As System.Windows.Forms.Label
    Friend WithEvents lblDescReceipt As System.Windows.Forms.Label
    Friend WithEvents lblDescModel As System.Windows.Forms.Label
    Friend WithEvents lblDescNumDgfe As System.Windows.Forms.Label
End Class
End Namespace
