Namespace LannoLia
''' <summary>
''' Small window shown while the electronic journal is read for a command file.
''' </summary>
Public Class SavingDgfeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSaving As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.lblSaving = New System.Windows.Forms.Label
        Me.lblSaving.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSaving.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblSaving.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' The text is picked from Language once, in the constructor. If Language changes later,
        ' this window keeps its old text.
        Me.lblSaving.Text = DGFE_READING_ON(Language)
        Me.ClientSize = New System.Drawing.Size(320, 80)
        Me.Controls.Add(Me.lblSaving)
        ' With no control box and a fixed dialog border, the user has no way to close or resize
        ' the window, so it stays open until code closes it.
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        ' TopMost keeps this notice above the main form while the journal is being read.
        Me.TopMost = True
        Me.Text = "LannoLia"
    End Sub

End Class
End Namespace
