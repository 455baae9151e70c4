' Turns a text command file into calls on a fiscal printer driver. FiscalReceiptManagement_Txt
' reads one separator-delimited line at a time, maps each command name to a driver operation
' through DirectOcxCommand, and records the outcome codes in an OPERATION_RESULT. When
' posRecRow(0) is "PRINT", PrintEftRows adds the posRecRow lines to the fiscal receipt just before
' its subtotal, and PrintEftReceipt prints them again as a separate non-fiscal receipt after the
' file is done. SendGraphicFileActiv and GraphicFile carry a graphic coupon from its activation
' line to the total or void that prints it. Option Strict Off lets the code compare and measure
' the Object slots of arg without casts.
Option Strict Off
Option Explicit On

Imports System.IO
Imports MelreRa

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
 
    ''' <summary>
    ''' Processes lines until an empty line or the end of the stream, because ReadLine returns
    ''' Nothing there and VB string comparison treats Nothing as equal to "". It stops early on an
    ''' unknown command or on the first failed driver call. The checks after the loop only act while
    ''' ReceiptResult is still 0.
    ''' </summary>
    Private Sub FiscalReceiptManagement_Txt(ByVal InputFile As StreamReader, ByVal InputFileInfo As INPUT_FILE_COMMAND, ByRef result As OPERATION_RESULT)
        Dim nPrn As Integer
        Dim k, i As Integer
        Dim opRet As enumEPS_OP_RETVALUE = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
        ' These slots are shared by every command in the file and are reset only by directIO. A
        ' command that fills fewer slots passes on whatever an earlier command left in the others.
        Dim arg As Object() = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim inData As String
        ' Set by beginFiscalReceipt and by the item, refund and void-item lines. It is checked
        ' after the loop together with SubTotalDone.
        Dim RigheEft As Boolean
        ' Becomes True at the first subtotal in printRecTotal, so later printRecTotal lines only
        ' add payments.
        Dim SubTotalDone As Boolean
        ' Counts printRecMessage lines of type 2. PrintEftRows continues its row numbering after
        ' this count.
        Dim QtaTotali As Integer
        Dim IntValue As Integer
        Dim PropertyName As String
        Dim PropertyValue As Object
        Dim arr() As Object


        On Error GoTo ERROR_FiscalReceiptManagement_Txt
              
        ' Clears any graphic coupon armed by an earlier file, so a coupon prints only if this file
        ' activates one.
        SendGraphicFileActiv = False
        ' InputFileInfo.Printer is 1-based, while the driver index k is 0-based.
        k = InputFileInfo.Printer - 1
        inData = InputFile.ReadLine()
   
        Do While inData <> ""
            ' Splits into at most 13 fields, so any further separators stay inside the last field.
            ' This caps directIO at eleven arguments.
            arr = inData.Split(InputFileSeparator, 13)
            ' Both sides are lowercased, so command names match in any case. A line with too few
            ' fields for its command raises an index error, which ends in the error handler.
            Select Case arr(0).ToLower
                Case "beginFiscalReceipt".ToLower
                    nPrn = arr(1)
                    arg(0) = nPrn
                    opRet = DirectOcxCommand(k, "opApriScontrinoFiscale", arg)                  'apertura scontrino 
                    RigheEft = True
                ' The description goes to slot 2 and arr(3) to slot 1. The refund and void-item
                ' commands do the opposite and keep the description in slot 1.
                Case "printRecItem".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(2) = TextFilter(CType(arr(2), String))
                    arg(1) = arr(3)     'aggiornato 13/10/2017
                    arg(3) = arr(4)
                    arg(4) = arr(5)
                    arg(5) = arr(6)
                    opRet = DirectOcxCommand(k, "opRepartoLight", arg)                'inserimento articolo
                    RigheEft = True
                Case "printRecRefund".ToLower  'Reso
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = TextFilter(CType(arr(2), String))
                    arg(2) = arr(3)  'aggiornato 13/10/2017
                    arg(3) = arr(4)
                    arg(4) = arr(5)
                    arg(5) = arr(6)
                    RigheEft = True
                    opRet = DirectOcxCommand(k, "opRepartoResoLight", arg)                'inserimento articolo
                ' Handled exactly like printRecRefund, so both spellings are accepted.
                Case "printRecRefound".ToLower  'Reso  aggiornato 13/10/2017

                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = TextFilter(CType(arr(2), String))
                    arg(2) = arr(3)  'aggiornato 13/10/2017
                    arg(3) = arr(4)
                    arg(4) = arr(5)
                    arg(5) = arr(6)
                    RigheEft = True
                    opRet = DirectOcxCommand(k, "opRepartoResoLight", arg)                'inserimento articolo
                Case "printRecVoidItem".ToLower  'Storno
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = TextFilter(CType(arr(2), String))
                    arg(2) = arr(3)  'aggiornato 13/10/2017
                    arg(3) = arr(4)
                    arg(4) = arr(5)
                    arg(5) = arr(6)
                    RigheEft = True
                    opRet = DirectOcxCommand(k, "opRepartoStornoLight", arg)                'inserimento articolo
                ' arr(3) is ignored here and slot 3 is forced to zero. The subtotal adjustment
                ' below passes arr(3) through instead; both use opValMinusLight.
                Case "printRecItemAdjustment".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = TextFilter(CType(arr(2), String))
                    arg(3) = &H0
                    arg(2) = arr(4)
                    arg(4) = arr(5)
                    arg(5) = arr(6)
                    opRet = DirectOcxCommand(k, "opValMinusLight", arg)                'inserimento articolo
                Case "printRecSubtotalAdjustment".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = TextFilter(CType(arr(2), String))
                    arg(3) = arr(3)
                    arg(2) = arr(4)
                    arg(4) = arr(5)
                    arg(5) = arr(6)
                    opRet = DirectOcxCommand(k, "opValMinusLight", arg)
                ' Only prints the subtotal and does not set SubTotalDone, so printRecTotal still
                ' performs opSubTot. If arr(2) cannot convert to an integer, the error handler
                ' runs.
                Case "printRecSubtotal".ToLower                   'Subtotal
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    IntValue = CInt(arr(2))
                    arg(1) = IntValue
                    arg(2) = "00"
                    opRet = DirectOcxCommand(k, "opStampaVisSubtotale", arg)
                Case "printRecTotal".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = TextFilter(CType(arr(2), String))
                    arg(2) = arr(3)
                    arg(3) = arr(4)
                    arg(4) = arr(5)
                    arg(5) = arr(6)
                    ' The first printRecTotal adds the EFT rows and closes the items with
                    ' opSubTot. Every printRecTotal, the first included, then sends a payment with
                    ' its own arguments, so several lines split the payment.
                    If Not SubTotalDone Then
                        If posRecRow(0) = "PRINT" Then
                            opRet = PrintEftRows(nPrn, k, QtaTotali)
                        End If
                        If opRet = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                            opRet = DirectOcxCommand(k, "opSubTot", arg)
                            ' Read back even if opSubTot failed; that failure skips the payment
                            ' and is caught by the check after the Select.
                            FiscalTotal = CType(ReadProperty("LastSubTotFisc"), Double)
                            SubTotalDone = True
                        End If
                    End If
                    If opRet = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                        opRet = DirectOcxCommand(k, "opPaymentLight", arg)
                        LastPrnDate = CType(ReadProperty("LastDate"), String)
                        LastNumSF = CType(ReadProperty("LastNumSF"), Long)
                        LastIsPaymentLightGlobal = CType(ReadProperty("LastIsPaymentLightGlobal"), Boolean)
                    End If
                    If opRet = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                        ' The graphic coupon prints only once the payment is reported as global.
                        ' After a partial payment it stays armed for the next printRecTotal.
                        If SendGraphicFileActiv And LastIsPaymentLightGlobal Then
                            SendGraphicFileActiv = False
                            GraphicCouponPrinting(k, arg(0), GraphicFile)
                        End If
                    End If
                    
                Case "printRecMessage".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = arr(2)

                    ' arg(1) holds the field as a string; with Option Strict Off the comparison
                    ' with 2 converts it, so "2" is counted.
                    If arg(1) = 2 Then QtaTotali += 1

                    arg(2) = arr(3)
                    arg(3) = arr(4)
                    arg(4) = TextFilter(CType(arr(5), String))
                    arg(5) = ""
                    ' Type "1" lines, and type "4" lines starting with "PRATICA DI RESO", succeed
                    ' without any driver call; every other line becomes a description row. For
                    ' example, type "4" with "PRATICA DI RESO 12" is skipped, while "NOTE" (under
                    ' 15 characters) is printed.
                    Select Case arg(1)
                        Case "1"
                            opRet = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
                        Case "4"
                            If arg(4).Length >= 15 Then
                                'riga descrizione
                                If arg(4).Substring(0, 15) = "PRATICA DI RESO" Then
                                    opRet = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
                                Else
                                    opRet = DirectOcxCommand(k, "opAddRowDesc", arg)               'linea descrizione sotto articolo/condizionale
                                End If
                            Else
                                opRet = DirectOcxCommand(k, "opAddRowDesc", arg)               'linea descrizione sotto articolo/incondizionale
                            End If
                        Case Else
                            opRet = DirectOcxCommand(k, "opAddRowDesc", arg)               'linea descrizione sotto articolo/incondizionale
                    End Select
                    
                ' The date and number are read whether or not the void succeeded. After a
                ' successful void an armed coupon prints without the global-payment check used by
                ' printRecTotal.
                Case "printRecVoid".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    opRet = DirectOcxCommand(k, "opVoidTot", arg)
                    LastPrnDate = CType(ReadProperty("LastDate"), String)
                    LastNumSF = CType(ReadProperty("LastNumSF"), Long)
                    If opRet = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                        If SendGraphicFileActiv Then
                            SendGraphicFileActiv = False
                            GraphicCouponPrinting(k, arg(0), GraphicFile)
                        End If
                    End If
                ' Accepted and ignored, and opRet keeps its previous successful value.
                Case "printerFiscalReceipt".ToLower
                Case "Printer".ToLower
                Case "displayText".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = arr(2)
                    arg(2) = ""
                    arg(3) = ""
                    opRet = DirectOcxCommand(k, "opMsgVisoreCortesia", arg)
                Case "openDrawer".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    opRet = DirectOcxCommand(k, "opApriCassetto", arg)
                    LastPrnDate = CType(ReadProperty("LastDate"), String)
                    ' The drawer command reads back LastNumSNF, not LastNumSF.
                    LastNumSNF = CType(ReadProperty("LastNumSNF"), Long)
                Case "printBarCode".ToLower
                    nPrn = CInt(arr(1))
                    arg(0) = nPrn
                    arg(1) = arr(2)
                    arg(2) = arr(3)
                    arg(3) = arr(4)
                    ' Maps the text position, font and symbology names to the numeric codes sent
                    ' to opPrintBarcodeExtended. Unrecognised values fall back to 0, 0 and the
                    ' same code as CODE39. The barcode data from arr(8) goes in slot 9, and slots
                    ' 6 and 7 are fixed at "0".
                    Select Case arr(5)
                        Case "ABOVE"
                            arg(4) = 1
                        Case "BELOW"
                            arg(4) = 2
                        Case "TWICE"
                            arg(4) = 3
                        Case Else
                            arg(4) = &H0
                    End Select

                    Select Case arr(6)
                        Case "FontB"
                            arg(5) = 1
                        Case "FontC"
                            arg(5) = 2
                        Case Else
                            arg(5) = &H0
                    End Select

                    Select Case arr(7)
                        Case "UPC-A"
                            arg(8) = &H0
                        Case "UPC-E"
                            arg(8) = &H1
                        Case "EAN13"
                            arg(8) = &H2
                        Case "EAN-8"
                            arg(8) = &H3
                        Case "CODE39"
                            arg(8) = &H4
                        Case "ITF"
                            arg(8) = &H5
                        Case "CODABAR"
                            arg(8) = &H6
                        Case "CODE93"
                            arg(8) = &H48
                        Case "CODE128"
                            arg(8) = &H49
                        Case Else
                            arg(8) = &H4
                    End Select
                    arg(9) = arr(8)

                    arg(6) = "0"
                    arg(7) = "0"

                    opRet = DirectOcxCommand(k, "opPrintBarcodeExtended", arg)
                Case "printGraphicCoupon".ToLower   'dalla versione 2.9.x.15
                    ' A second activation while a coupon is already armed is ignored. The file
                    ' path stays in GraphicFile until printRecTotal or printRecVoid prints it.
                    If Not SendGraphicFileActiv Then
                        nPrn = CInt(arr(1))
                        arg(0) = nPrn
                        GraphicFile = arr(2)
                        opRet = GraphicCouponActivation(k, arg(0), GraphicFile)
                        If opRet = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                            SendGraphicFileActiv = True
                        End If
                    End If
                Case "directIO".ToLower
                    Dim CmdName As String
                    CmdName = arr(1)
                    ' Clears slots 0 to 10 so values from earlier commands do not leak in, then
                    ' copies arr(2) onward. For example, fields directIO, cmdX, a, b give
                    ' arr.Length 4, so i runs 0 to 1 and sets arg(0)="a", arg(1)="b".
                    For i = 0 To 10
                        arg(i) = ""
                    Next
                    For i = 0 To arr.Length - 3
                        arg(i) = arr(i + 2)
                    Next
                    ' The second field is used directly as the driver operation name.
                    opRet = DirectOcxCommand(k, CmdName, arg)
                Case "printSetProperty".ToLower
                    PropertyName = arr(1)
                    PropertyValue = arr(2)
                    ' Leaves opRet unchanged, so the check after the Select sees the previous
                    ' result.
                    Call SetProperty(PropertyName, PropertyValue)
                Case "printReadProperty".ToLower
                    PropertyName = arr(1)
                    ' OcxProperty takes up to 150 entries; reads beyond that are dropped without
                    ' an error.
                    If OcxPropertyCounter < 150 Then
                        OcxProperty(OcxPropertyCounter).Name = PropertyName
                        OcxProperty(OcxPropertyCounter).Value = ReadProperty(PropertyName)
                        OcxPropertyCounter += 1
                    End If
                Case Else
                    ' An unknown command stops processing with result 113.
                    result.ReceiptResult = 113
                    Exit Do
            End Select

            '@ controlla errore
            If opRet <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                ' A failed driver call stops the file. Its code goes into both the receipt and
                ' driver results, and the printer's last error goes into PrinterResult.
                result.ReceiptResult = CInt(opRet)
                result.OcxDriverResult = CInt(opRet)
                result.PrinterResult = PrinterCmd.LastEERR
                Exit Do
            End If
            inData = InputFile.ReadLine()
        Loop

        '@ controlla inserimento righe nello scontrino
        If result.ReceiptResult = 0 And ((Not RigheEft) Or Not SubTotalDone) Then
            ' A file is accepted only if it reached the subtotal and had a beginFiscalReceipt or
            ' item-type line; otherwise the result is 113.
            result.ReceiptResult = 113
        End If

        'stampa della parte EFT
        If result.ReceiptResult = 0 Then
            ' After a successful fiscal receipt, the EFT rows are printed again as a separate
            ' non-fiscal receipt. A failure there sets only EftReceiptResult to 204 and leaves
            ' ReceiptResult at 0.
            If opRet <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                result.ReceiptResult = 101
            Else
                If posRecRow(0) = "PRINT" Then
                    opRet = PrintEftReceipt(nPrn, k)
                    If opRet <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                        result.EftReceiptResult = 204
                    End If
                End If
            End If
        End If

        '@ normale uscita
        Exit Sub

' A runtime error, such as a non-numeric field in CInt or a short line, shows a message box. It
' then closes the whole application instead of returning a result.
ERROR_FiscalReceiptManagement_Txt:
        Err.GetException()
        MsgBox("Error " & Str(ERROR_FiscalReceiptManagement_Txt) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume ExitOnError

ExitOnError:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Adds the posRecRow lines as description rows of the open fiscal receipt, numbering them
    ''' after the cntRigheTipo2 type-2 lines already there. When that count is positive, a blank row
    ''' is first added for each non-empty posRecRow(1) and posRecRow(2). For example, count 3 with
    ''' rows 1, 2 and 5 filled gives blank rows 4 and 5, then text rows 6, 7 and 8. It returns the
    ''' first failure, or the enum's zero default if nothing is printed.
    ''' </summary>
    Private Function PrintEftRows(ByVal [Operator] As Integer, ByVal PrnIndex As Integer, ByVal cntRigheTipo2 As Integer) As enumEPS_OP_RETVALUE
        Dim i As Integer
        Dim arg As Object() = {"", "", "", "", "", "", "", "", "", "", "", ""}

        If cntRigheTipo2 > 0 Then
            For i = 1 To 2
                If posRecRow(i) <> "" Then
                    arg(0) = [Operator]               'numero operatore
                    arg(1) = 2                          '1=logo di legge; 2=logo utente; 3=testo libero
                    cntRigheTipo2 = cntRigheTipo2 + 1
                    arg(2) = cntRigheTipo2              'riga
                    arg(3) = 1                          'tipo carattere
                    arg(4) = " "
                    arg(5) = ""
                    PrintEftRows = DirectOcxCommand(PrnIndex, "opAddRowDesc", arg)
                    If PrintEftRows <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then Exit Function
                End If
            Next
        End If

        ' Index 0 is the flag the caller tests against "PRINT", so text rows start at 1.
        For i = 1 To 21
            If posRecRow(i) <> "" Then
                arg(0) = [Operator]               'numero operatore
                arg(1) = 2                          '1=logo di legge; 2=logo utente; 3=testo libero
                cntRigheTipo2 = cntRigheTipo2 + 1
                arg(2) = cntRigheTipo2              'riga
                arg(3) = posRecFont(i)                 'tipo carattere
                arg(4) = posRecRow(i)
                arg(5) = ""
                PrintEftRows = DirectOcxCommand(PrnIndex, "opAddRowDesc", arg)
                If PrintEftRows <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Prints posRecRow(1..21) as a standalone non-fiscal receipt: it opens the receipt, sends one
    ''' opDatiSNoFisc with its posRecFont for each non-empty row, then closes. A failure while
    ''' opening or printing returns at once without opEndSNoFisc; otherwise the closing command's
    ''' result is returned.
    ''' </summary>
    Private Function PrintEftReceipt(ByVal [Operator] As Integer, ByVal PrnIndex As Integer) As enumEPS_OP_RETVALUE
        Dim i As Integer
        Dim arg As Object() = {"", "", "", "", "", "", "", "", "", "", "", ""}

        arg(0) = [Operator]                                                               'numero operatore
        PrintEftReceipt = DirectOcxCommand(PrnIndex, "opIniSNoFisc", arg)             'apertura scontrino non fiscale
        If PrintEftReceipt <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then Exit Function

        ' printer EFT
        For i = 1 To 21
            If posRecRow(i) <> "" Then
                arg(0) = [Operator]   'numero operatore
                arg(1) = posRecFont(i)      'tipo carattere
                arg(2) = posRecRow(i)       'riga
                PrintEftReceipt = DirectOcxCommand(PrnIndex, "opDatiSNoFisc", arg)
                If PrintEftReceipt <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then Exit Function
            End If
        Next

        arg(0) = [Operator]   'numero operatore

        PrintEftReceipt = DirectOcxCommand(PrnIndex, "opEndSNoFisc", arg)
    End Function

End Class
End Namespace
