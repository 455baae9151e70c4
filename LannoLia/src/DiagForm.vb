' Status dialog that fills its caption labels with text chosen by the current Language, then
' copies printer, DGFE, drawer and receipt values from shared variables into the matching value
' labels. Both handlers use On Error, so any failure shows a message naming the handler's code and
' the error, then sets ConfirmedApplicationExit and ends the whole application instead of only
' closing the form.
Namespace LannoLia
Public Class DiagForm

    ''' <summary>
    ''' Handler-specific codes put first in the error message, so a reported message shows which
    ''' handler failed.
    ''' </summary>
    Private Const ERROR_DiagForm_Load As Integer = 3000
    Private Const ERROR_ExitButton_Click As Integer = 3001

    Private Sub DiagForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler

        Me.Text = STATUS_FORM(Language)
        lblDescDateTime.Text = DATE_TIME(Language)
        lblDescCashNum.Text = CASH_NUMBER(Language)
        lblDescModel.Text = PRINTER_MODEL(Language)
        lblDescMatr.Text = SERIAL_NUMBER(Language)
        lblDescVerFB.Text = REL_FW_SF(Language)
        lblDescVerFM.Text = REL_FW_MF(Language)
        lblDescStatusPrinter.Text = PRINTER_DIAG(Language)
        lblDescNumDgfe.Text = DGFE_NUMBER(Language)
        lblDescStatusDGFE.Text = DGFE_STATUS(Language)
        lblDescPercDgfe.Text = DGFE_OCCUPATION(Language)
        lblDescDrawer.Text = DRAWER_STATUS(Language)
        lblDescReceipt.Text = RECEIPT_STATUS(Language)
        ExitButton.Text = STATUS_EXIT(Language)

        ' Values are copied once at load, so the form does not refresh them while it stays open.
        lblCashNum.Text = CashId
        lblDateTime.Text = LastPrnDate
        lblModel.Text = PrinterModel
        lblMatr.Text = PrinterSN
        lblVerFB.Text = FB_SwVer
        lblVerFM.Text = FM_SwVer
        lblStatusPrinter.Text = PrinterDiag
        lblNumDgfe.Text = DgfeNum
        lblStatusDGFE.Text = DgfeDiag
        lblPercDgfe.Text = DgfePerc
        lblDrawer.Text = DrawerDiag
        lblReceipt.Text = ReceiptDiag

        Exit Sub

ErrorHandler:
        Dim Msg As String
        ' Str pads positive numbers with a leading space, so code 3000 and error 5 give "Error
        ' 3000, 5 " followed by the description.
        Msg = "Error" & Str(ERROR_DiagForm_Load) & "," & Str(Err.Number) & " " & Err.Description
        MsgBox(Msg, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' Resume clears the active error and jumps to the label, so the exit code runs outside the
        ' error handler.
        Resume ExitApplication
ExitApplication:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        On Error GoTo ErrorHandler

        ' Only this form closes here; the application keeps running unless Close raises an error.
        Me.Close()
        Exit Sub

ErrorHandler:
        Dim Msg As String
        Msg = "Error" & Str(ERROR_ExitButton_Click) & "," & Str(Err.Number) & " " & Err.Description
        MsgBox(Msg, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume ExitApplication
ExitApplication:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub
End Class
End Namespace
