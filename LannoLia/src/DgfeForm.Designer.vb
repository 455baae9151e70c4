Namespace LannoLia
Partial Public Class DgfeForm
    Inherits System.Windows.Forms.Form

    'Il metodo Dispose esegue l'override del metodo Dispose di Form per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Friend WithEvents IniDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents SelectDate As System.Windows.Forms.RadioButton
    Friend WithEvents SelectNumber As System.Windows.Forms.RadioButton
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents IniNum As System.Windows.Forms.TextBox
    Friend WithEvents EndNum As System.Windows.Forms.TextBox
    Friend WithEvents lblIniNum As System.Windows.Forms.Label
    Friend WithEvents lblEndNum As System.Windows.Forms.Label
    Friend WithEvents lblIniDate As System.Windows.Forms.Label
    Friend WithEvents AccessMode As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DgfeForm))
        Me.IniDate = New System.Windows.Forms.DateTimePicker
        Me.EndDate = New System.Windows.Forms.DateTimePicker
        Me.StartButton = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.lblIniDate = New System.Windows.Forms.Label
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.AccessMode = New System.Windows.Forms.GroupBox
        Me.SelectNumber = New System.Windows.Forms.RadioButton
        Me.SelectDate = New System.Windows.Forms.RadioButton
        Me.IniNum = New System.Windows.Forms.TextBox
        Me.EndNum = New System.Windows.Forms.TextBox
        Me.lblIniNum = New System.Windows.Forms.Label
        Me.lblEndNum = New System.Windows.Forms.Label
        Me.AccessMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'IniDate
        '
        Me.IniDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IniDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.IniDate.Location = New System.Drawing.Point(24, 128)
        Me.IniDate.Name = "IniDate"
        Me.IniDate.Size = New System.Drawing.Size(112, 22)
        Me.IniDate.TabIndex = 0
        '
        'EndDate
        '
        Me.EndDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDate.Location = New System.Drawing.Point(168, 128)
        Me.EndDate.Name = "EndDate"
        Me.EndDate.Size = New System.Drawing.Size(112, 22)
        Me.EndDate.TabIndex = 1
        '
        'StartButton
        '
        Me.StartButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.StartButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(24, 192)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(112, 40)
        Me.StartButton.TabIndex = 2
        Me.StartButton.Text = "Start"
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.ExitButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(168, 192)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(112, 40)
        Me.ExitButton.TabIndex = 3
        Me.ExitButton.Text = "Exit"
        '
        'lblIniDate
        '
        Me.lblIniDate.BackColor = System.Drawing.Color.Transparent
        Me.lblIniDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIniDate.Location = New System.Drawing.Point(24, 104)
        Me.lblIniDate.Name = "lblIniDate"
        Me.lblIniDate.Size = New System.Drawing.Size(104, 16)
        Me.lblIniDate.TabIndex = 4
        Me.lblIniDate.Text = "Data di Inizio"
        Me.lblIniDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndDate
        '
        Me.lblEndDate.BackColor = System.Drawing.Color.Transparent
        Me.lblEndDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndDate.Location = New System.Drawing.Point(168, 104)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(96, 16)
        Me.lblEndDate.TabIndex = 5
        Me.lblEndDate.Text = "Data di Fine"
        Me.lblEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AccessMode
        '
        Me.AccessMode.BackColor = System.Drawing.Color.Transparent
        Me.AccessMode.Controls.Add(Me.SelectNumber)
        Me.AccessMode.Controls.Add(Me.SelectDate)
        Me.AccessMode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccessMode.Location = New System.Drawing.Point(24, 24)
        Me.AccessMode.Name = "AccessMode"
        Me.AccessMode.Size = New System.Drawing.Size(256, 72)
        Me.AccessMode.TabIndex = 6
        Me.AccessMode.TabStop = False
        Me.AccessMode.Text = "Modalità di Accesso "
        '
        'SelectNumber
        '
        Me.SelectNumber.BackColor = System.Drawing.Color.Transparent
        Me.SelectNumber.Location = New System.Drawing.Point(8, 48)
        Me.SelectNumber.Name = "SelectNumber"
        Me.SelectNumber.Size = New System.Drawing.Size(224, 16)
        Me.SelectNumber.TabIndex = 1
        Me.SelectNumber.Text = "Numero di inizio e di fine"
        '
        'SelectDate
        '
        Me.SelectDate.BackColor = System.Drawing.Color.Transparent
        Me.SelectDate.Location = New System.Drawing.Point(8, 24)
        Me.SelectDate.Name = "SelectDate"
        Me.SelectDate.Size = New System.Drawing.Size(224, 16)
        Me.SelectDate.TabIndex = 0
        Me.SelectDate.Text = "Data di inizio e di fine"
        '
        'IniNum
        '
        Me.IniNum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IniNum.Location = New System.Drawing.Point(232, 128)
        Me.IniNum.MaxLength = 4
        Me.IniNum.Name = "IniNum"
        Me.IniNum.Size = New System.Drawing.Size(48, 22)
        Me.IniNum.TabIndex = 7
        Me.IniNum.Text = "1"
        '
        'EndNum
        '
        Me.EndNum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndNum.Location = New System.Drawing.Point(232, 152)
        Me.EndNum.MaxLength = 4
        Me.EndNum.Name = "EndNum"
        Me.EndNum.Size = New System.Drawing.Size(48, 22)
        Me.EndNum.TabIndex = 8
        Me.EndNum.Text = "1"
        '
        'lblIniNum
        '
        Me.lblIniNum.BackColor = System.Drawing.Color.Transparent
        Me.lblIniNum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIniNum.Location = New System.Drawing.Point(152, 128)
        Me.lblIniNum.Name = "lblIniNum"
        Me.lblIniNum.Size = New System.Drawing.Size(64, 16)
        Me.lblIniNum.TabIndex = 9
        Me.lblIniNum.Text = "N. Inizio"
        Me.lblIniNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEndNum
        '
        Me.lblEndNum.BackColor = System.Drawing.Color.Transparent
        Me.lblEndNum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndNum.Location = New System.Drawing.Point(152, 152)
        Me.lblEndNum.Name = "lblEndNum"
        Me.lblEndNum.Size = New System.Drawing.Size(64, 16)
        Me.lblEndNum.TabIndex = 10
        Me.lblEndNum.Text = "N. Fine"
        Me.lblEndNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DgfeForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(304, 254)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblEndNum)
        Me.Controls.Add(Me.lblIniNum)
        Me.Controls.Add(Me.EndNum)
        Me.Controls.Add(Me.IniNum)
        Me.Controls.Add(Me.AccessMode)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblIniDate)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.EndDate)
        Me.Controls.Add(Me.IniDate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DgfeForm"
        Me.Text = "Electronic Journal"
        Me.AccessMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
