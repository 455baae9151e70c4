Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.DateAndTime
Imports System.IO


Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' These codes appear in the error message box to tell which handler failed.
    ''' </summary>
    Const ERROR_CreditNoteManagement_Xml As Integer = 1084 ' resi/rimborsi - tracciato input XML 
    Const ERROR_CreditNoteManagement_Txt As Integer = 1085 ' resi/rimborsi - tracciato input TEXT 

#Region "Electronic Payment Manager support"
    Const ERROR_EftPosPaymentResult_Txt As Integer = 1101 ' gestione pagamenti elettronici EFTPOS
#End Region


    Private Sub EftPosPaymentResult_Txt(ByVal InputFile As System.IO.StreamReader, ByVal InputFileInfo As INPUT_FILE_COMMAND, ByRef result As OPERATION_RESULT)
        ' gestione pagamento elettronico (integrazione EFTPOS)
        ' assunzione: pagamento con singola carta
        ' - non gestisce eventuale gettone bancario con importo negativo 
        '   (ad es. EFTPOS + contanti)

        Dim num_of_grant_payment As Integer = 0
        On Error GoTo ERROR_EftPosPaymentResult_Txt

        Dim Printer_idx As Integer

        ' reset response
        Dim pay_amount As Double
        Dim pay_type As Short
        Dim cash_id As Short

        Dim fileRow As String
        Dim fileLine() As Object

        ' The printer number in the command starts at 1, and the array index starts at 0.
        Printer_idx = InputFileInfo.Printer - 1
        result.PaymentResult = 0
        pay_amount = 0.0
        pay_type = 0
        cash_id = 0

        ' lettura righe descrizione documento
        fileRow = InputFile.ReadLine
        ' ReadLine returns Nothing at end of file, and VB compares Nothing as equal to "", so the
        ' loop ends at a blank line or at the end of the stream.
        Do While fileRow <> ""
            ' split riga input su separatore
            fileLine = fileRow.Split(InputFileSeparator, 13)

            ' analisi tipo riga
            Select Case fileLine(0).ToLower
                Case "printRecTotal".ToLower
                    ' Totale (pagamenti)

                    ' A non-numeric field, or a line with too few fields, raises an error and
                    ' closes the application.
                    pay_type = CShort(fileLine(4))  ' 1: contanti, 2: elettronico
                    If pay_type = 2 Then
                        pay_amount = CDbl(fileLine(3))
                        num_of_grant_payment = num_of_grant_payment + 1
                    End If

                    cash_id = CShort(fileLine(5))

            End Select
            ' prossima riga
            fileRow = InputFile.ReadLine
        Loop

        Select Case num_of_grant_payment
            Case 0 ' solo contanti 
                result.PaymentResult = 0
            Case 1 ' solo pagamento con carta
                ' Only a single card row reaches the terminal. The amount is sent in cents, so
                ' 12.50 becomes 1250, and CLng rounds to the nearest whole value, so 12.499999
                ' also gives 1250. The amount comes from the card printRecTotal row.
                result.PaymentResult = EFTPOSQpayMC(EftPos.IpPort, EftPos.IpAddress, _
                                        CLng(pay_amount * 100), _
                                        Printer(Printer_idx).CashId)
            Case Else ' troppi pagamenti elettronici
                ' With two or more card rows no terminal call is made, PaymentResult stays 0 and
                ' the outcome goes to ReceiptResult.
                result.ReceiptResult = 113
        End Select

        Exit Sub
        '
ERROR_EftPosPaymentResult_Txt:
        ' Any runtime error in this routine shows its code and closes the whole application, not
        ' just this command.
        Err.GetException()
        result.ReceiptResult = 113
        MsgBox("Error " & Str(ERROR_EftPosPaymentResult_Txt) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' Resume leaves error-handling mode before the exit steps run.
        Resume ERROR_EXIT
ERROR_EXIT:
        ' chiusura forzata applicazione
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub


#Region "CreditNoteManagement function - gestione documenti di reso"

    Private Sub CreditNoteManagement_Xml(ByVal InputFile As System.Xml.XmlReader, ByVal InputFileInfo As INPUT_FILE_COMMAND, ByRef result As OPERATION_RESULT)
        ' gestione stampa testo libero formato xml
        ' -> esempio di stringa output: <printRecMessage type="1" index="8" font="0" Ope="" Text="********** Pratica inserita **********" />
        '
        Dim Printer_idx As Integer
        ' This starts at 0, so the loop runs. The And in the loop test does not short-circuit, so
        ' after a failed print one more node is read before the loop ends.
        Dim FPr_RetValue As MelreRa.enumEPS_OP_RETVALUE
        ' The slots persist from one element to the next, and only slots 0 to 5 are written here.
        Dim resProperties() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        '
        Dim tipoRec, Text As String

        On Error GoTo ERROR_CreditNoteManagement_Xml
        '
        ' inizializzazioni parametri
        Printer_idx = InputFileInfo.Printer - 1
        '
        ' -------------------- lettura dati intestazione
        Do While InputFile.Read And FPr_RetValue = 0
            Application.DoEvents()
            If InputFile.NodeType = System.Xml.XmlNodeType.Element Then
                Select Case InputFile.Name
                    ' Text and tipoRec keep the previous element's values when an attribute is
                    ' missing. If Text was never set, the length test below treats it as empty.
                    Case "printRecMessage"
                        If InputFile.AttributeCount > 0 Then
                            ' attributi elemento
                            Do While InputFile.MoveToNextAttribute
                                ' Attribute names are matched case-sensitively, so only these
                                ' exact spellings fill a slot.
                                Select Case InputFile.Name
                                    Case "Ope" : resProperties(0) = InputFile.Value
                                    Case "Text"
                                        ' filtro caratteri non stampabili
                                        resProperties(4) = TextFilter(InputFile.Value)
                                        Text = resProperties(4)
                                    Case "Type", "type" : resProperties(1) = InputFile.Value : tipoRec = resProperties(1)
                                    Case "Index", "index" : resProperties(2) = InputFile.Value
                                    Case "Font", "font" : resProperties(3) = InputFile.Value
                                End Select
                            Loop

                            ' stampa
                            If tipoRec = "1" Then
                                ' stampa intestazione
                                resProperties(5) = "" ' nessun jumpline
                                FPr_RetValue = DirectOcxCommand(Printer_idx, "opAddRowDesc", resProperties)
                                If FPr_RetValue <> 0 Then
                                    result.ReceiptResult = FPr_RetValue
                                    result.OcxDriverResult = FPr_RetValue
                                    result.PrinterResult = PrinterCmd.LastEERR
                                End If
                            End If

                            ' stampa intestazione solo per titolo riferimento fisso
                            If Len(Text) >= 15 And tipoRec = "4" Then ' 15: size titolo fisso
                                ' The length test keeps Substring in range, and the match is a
                                ' case-sensitive prefix of exactly 15 characters.
                                If Text.Substring(0, 15) = "PRATICA DI RESO" Then
                                    ' stampa intestazione
                                    resProperties(5) = "" ' nessun jumpline
                                    FPr_RetValue = DirectOcxCommand(Printer_idx, "opAddRowDesc", resProperties)
                                    If FPr_RetValue <> 0 Then
                                        result.ReceiptResult = FPr_RetValue
                                        result.OcxDriverResult = FPr_RetValue
                                        result.PrinterResult = PrinterCmd.LastEERR
                                    End If
                                End If

                            End If


                        End If
                    Case Else
                End Select
            End If
        Loop
        Exit Sub
        '
ERROR_CreditNoteManagement_Xml:
        Err.GetException()
        MsgBox("Error " & Str(ERROR_CreditNoteManagement_Xml) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume ERROR_EXIT
ERROR_EXIT:
        ' chiusura forzata applicazione
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub

    Private Sub CreditNoteManagement_Txt(ByVal InputFile As System.IO.StreamReader, ByVal InputFileInfo As INPUT_FILE_COMMAND, ByRef result As OPERATION_RESULT)
        ' gestione stampa testo libero formato txt
        ' -> esempio di riga di testo: 
        ' -> campi di : <opCommand.properties.ope />"" " /><opCommand.properties.text />"********** Pratica inserita ********" " /><opCommand.properties.type />"1" " /><opCommand.properties.index />"8" " /><opCommand.properties.font />"0"/>
        ' documento non fiscale - formato campi: 
        ' 1) opcommand 
        ' 2) ope(3)
        ' 3) text(text)
        ' 4) type(0|1|2)
        ' 5) index(1..18)
        ' 6) font(0|1|2)
        ' 
        Dim resProperties() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        Dim fileline() As Object
        Dim fileRow, Text, tipoRec As String
        Dim Printer_idx As Integer
        Dim FPr_RetValue As MelreRa.enumEPS_OP_RETVALUE

        ' inizializzazioni parametri
        On Error GoTo ERROR_CreditNoteManagement_Txt


        SendGraphicFileActiv = False
        Printer_idx = InputFileInfo.Printer - 1

        '
        ' -------------------- lettura dati intestazione
        fileRow = InputFile.ReadLine
        ' Ends at a blank line or at end of file, as in the payment reader.
        Do While fileRow <> ""
            ' split riga input su separatore
            fileline = fileRow.Split(InputFileSeparator, 13)

            ' analisi riga input
            Select Case fileline(0).ToLower
                Case "printRecMessage".ToLower
                    ' The field order used is ope, type, index, font, text, which differs from the
                    ' list above. A line with fewer than six fields raises an error and closes the
                    ' application.
                    resProperties(0) = fileline(1)
                    resProperties(1) = fileline(2) : tipoRec = resProperties(1)
                    resProperties(2) = fileline(3)
                    resProperties(3) = fileline(4)
                    ' filtro caratteri non stampabili
                    resProperties(4) = TextFilter(fileline(5))
                    Text = resProperties(4)
                    ' stampa primi 2 record (intestazione)
                    If tipoRec = "1" Then
                        resProperties(5) = "" ' nessun jumpline
                        FPr_RetValue = DirectOcxCommand(Printer_idx, "opAddRowDesc", resProperties)
                        ' Unlike the XML path, a printer error does not end the loop, so a later
                        ' failing row overwrites the result fields.
                        If FPr_RetValue <> 0 Then

                            result.ReceiptResult = FPr_RetValue
                            result.OcxDriverResult = FPr_RetValue
                            result.PrinterResult = PrinterCmd.LastEERR
                            If FPr_RetValue <> 0 Then
                                result.ReceiptResult = FPr_RetValue
                                result.OcxDriverResult = FPr_RetValue
                                result.PrinterResult = PrinterCmd.LastEERR
                            End If

                        End If
                    End If

                    ' stampa intestazione solo per titolo riferimento fisso
                    If Text.Length >= 15 And tipoRec = "4" Then ' 15: size titolo fisso
                        ' Same guarded 15-character prefix match as the XML path.
                        If Text.Substring(0, 15) = "PRATICA DI RESO" Then

                            ' stampa primi 2 record (intestazione)

                            resProperties(5) = "" ' nessun jumpline
                            FPr_RetValue = DirectOcxCommand(Printer_idx, "opAddRowDesc", resProperties)
                            If FPr_RetValue <> 0 Then

                                result.ReceiptResult = FPr_RetValue
                                result.OcxDriverResult = FPr_RetValue
                                result.PrinterResult = PrinterCmd.LastEERR
                                If FPr_RetValue <> 0 Then
                                    result.ReceiptResult = FPr_RetValue
                                    result.OcxDriverResult = FPr_RetValue
                                    result.PrinterResult = PrinterCmd.LastEERR
                                End If
                            End If
                            ' Reading stops after the first reference title row, even if printing
                            ' it failed, and any later lines stay unread in the stream.
                            Exit Do
                        End If
                    End If
            End Select

            ' prossima riga
            fileRow = InputFile.ReadLine
        Loop
        Exit Sub
        '
ERROR_CreditNoteManagement_Txt:
        Err.GetException()
        MsgBox("Error " & Str(ERROR_CreditNoteManagement_Txt) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume ERROR_EXIT
ERROR_EXIT:
        ' chiusura forzata applicazione
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub
#End Region

End Class
End Namespace
