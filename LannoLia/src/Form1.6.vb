' Reads one XML command file element by element and turns each known element into a printer driver
' call through DirectOcxCommand, sharing one 21-slot parameter array across all elements. Receipt
' flags are tracked along the way: item lines mark a receipt as started, and the first
' printRecTotal prints the subtotal once before every payment. A graphic coupon is only armed by
' printGraphicCoupon; it prints later, after a successful payment or void. Form-level state such
' as GraphicFile, FiscalTotal, LastPrnDate, LastNumSF and the OcxProperty list is written here for
' other code to read. The ByRef result gets its final receipt, driver, printer and
' electronic-receipt codes.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO.Ports

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " ------------------------------- Fiscal Receipt ----------------------------------- "
    ''' <summary>
    ''' Processes elements until the reader ends or a driver call returns non-zero, then derives
    ''' result codes. result is only written on failure or by the final checks, so a caller passing
    ''' a fresh result sees ReceiptResult 0 only for a receipt that was both started and totalled.
    ''' An element with no attributes is skipped entirely, and its driver method is not called.
    ''' Element and attribute names are matched exactly, and unknown ones are ignored.
    ''' </summary>
    Private Sub FiscalReceiptManagement_Xml(ByVal InputFile As XmlReader, ByVal InputFileInfo As INPUT_FILE_COMMAND, ByRef result As OPERATION_RESULT)
        ' Ope keeps the last operator value read from any element, so later calls such as opSubTot
        ' and PrintEftReceipt reuse it even when their own element has no Ope.
        Dim Ope As Integer, OcxPropertyToSet As String, SetUpValue As Object, OcxPropertyName As String, PrinterIndex As Integer
        Dim OcxMethod As String, OcxMethodParameters(20) As Object, IsBeginFiscalReceipt As Boolean
        Dim i As Integer, IsPrintSubtot As Boolean
        ' Starts at 0, the value the loop condition needs in order to run at all.
        Dim OcxResult As MelreRa.enumEPS_OP_RETVALUE
        Dim j As Integer
        ' Counts printRecMessage elements with Type 2 across the whole file; the count is passed
        ' to PrintEftRows at the first total.
        Dim CorFrmRowsNumber As Integer

        ' The parameter array is shared by every element in the file and is not cleared between
        ' elements. Only directIO blanks it, and only slots 0 to 11. Any attribute an element
        ' omits keeps whatever an earlier element left in that slot. For example, a
        ' printRecMessage with no Text can send an earlier item's Dep value as its text in slot 4.
        OcxMethodParameters(0) = "" : OcxMethodParameters(1) = "" : OcxMethodParameters(2) = ""
        OcxMethodParameters(3) = "" : OcxMethodParameters(4) = "" : OcxMethodParameters(5) = ""
        OcxMethodParameters(6) = "" : OcxMethodParameters(7) = "" : OcxMethodParameters(8) = ""
        OcxMethodParameters(9) = "" : OcxMethodParameters(10) = "" : OcxMethodParameters(11) = ""
        OcxMethodParameters(12) = "" : OcxMethodParameters(13) = "" : OcxMethodParameters(14) = ""
        OcxMethodParameters(15) = "" : OcxMethodParameters(16) = "" : OcxMethodParameters(17) = "" : OcxMethodParameters(18) = ""
        OcxMethodParameters(19) = "" : OcxMethodParameters(20) = ""

        ' IsBeginFiscalReceipt is set by beginFiscalReceipt and the item, refund and void-item
        ' cases. IsPrintSubtot is set only by printRecTotal. Both are checked after the loop to
        ' detect an incomplete receipt.
        IsPrintSubtot = False : IsBeginFiscalReceipt = False
        CorFrmRowsNumber = 0
        i = 0
        On Error GoTo ERROR_FiscalReceiptManagement_Xml
        ' The file numbers printers from 1 and the driver calls take a 0-based index. For example,
        ' Printer 1 gives index 0.
        PrinterIndex = InputFileInfo.Printer - 1
        ' Clears any coupon armed by an earlier file, so a graphic is only printed if this file
        ' activates it itself.
        SendGraphicFileActiv = False
        ' The loop stops at the end of input or as soon as OcxResult is non-zero. DoEvents lets
        ' the form process messages between nodes during a long file.
        While (InputFile.Read) And (OcxResult = 0)
            Application.DoEvents()
            ' Only element nodes are handled. End tags, text and whitespace nodes are read past
            ' without effect.
            If InputFile.NodeType = XmlNodeType.Element Then
                Select Case InputFile.Name
                    ' Opens the receipt with only slot 0 set explicitly. Any other slots still
                    ' hold whatever earlier elements left there.
                    Case "beginFiscalReceipt"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        ' CInt rejects non-numeric text with a runtime error,
                                        ' which goes to the error handler and ends the
                                        ' application. Fractional text is rounded.
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                End Select
                            End While
                            DirectOcxCommand(PrinterIndex, "opApriScontrinoFiscale", OcxMethodParameters)
                            IsBeginFiscalReceipt = True
                        End If

                    ' For a sale line, Qty goes to slot 1 and Text to slot 2. The refund,
                    ' void-item and adjustment cases use the opposite order, with Text in slot 1.
                    Case "printRecItem"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        ' Receipt text passes through TextFilter before it reaches
                                        ' the driver. displayText does not filter its Text this
                                        ' way.
                                        OcxMethodParameters(2) = TextFilter(InputFile.Value)
                                    Case "Qty"
                                        OcxMethodParameters(1) = InputFile.Value
                                    Case "UnitCost"
                                        OcxMethodParameters(3) = InputFile.Value
                                    Case "Dep"
                                        OcxMethodParameters(4) = InputFile.Value
                                    Case "Just"
                                        OcxMethodParameters(5) = InputFile.Value
                                End Select
                            End While
                            ' An item line also counts as the start of a receipt, so a file
                            ' without beginFiscalReceipt can still pass the final completeness
                            ' check.
                            OcxResult = DirectOcxCommand(PrinterIndex, "opRepartoLight", OcxMethodParameters)
                            IsBeginFiscalReceipt = True
                        End If

                    ' A refund line uses the same slot layout as a voided item but a different
                    ' driver method.
                    Case "printRecRefund"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        OcxMethodParameters(1) = TextFilter(InputFile.Value)
                                    Case "Qty"
                                        OcxMethodParameters(2) = InputFile.Value
                                    Case "UnitCost"
                                        OcxMethodParameters(3) = InputFile.Value
                                    Case "Dep"
                                        OcxMethodParameters(4) = InputFile.Value
                                    Case "Just"
                                        OcxMethodParameters(5) = InputFile.Value
                                End Select
                            End While
                            OcxResult = DirectOcxCommand(PrinterIndex, "opRepartoResoLight", OcxMethodParameters)
                            IsBeginFiscalReceipt = True
                        End If

                    ' This spelling is accepted as well and is handled exactly like
                    ' printRecRefund.
                    Case "printRecRefound"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        OcxMethodParameters(1) = TextFilter(InputFile.Value)
                                    Case "Qty"
                                        OcxMethodParameters(2) = InputFile.Value
                                    Case "UnitCost"
                                        OcxMethodParameters(3) = InputFile.Value
                                    Case "Dep"
                                        OcxMethodParameters(4) = InputFile.Value
                                    Case "Just"
                                        OcxMethodParameters(5) = InputFile.Value
                                End Select
                            End While
                            OcxResult = DirectOcxCommand(PrinterIndex, "opRepartoResoLight", OcxMethodParameters)
                            IsBeginFiscalReceipt = True
                        End If
                    ' Voids an earlier item. The slot layout is the same as a refund, and it also
                    ' marks the receipt as started.
                    Case "printRecVoidItem"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        OcxMethodParameters(1) = TextFilter(InputFile.Value)
                                    Case "Qty"
                                        OcxMethodParameters(2) = InputFile.Value
                                    Case "UnitCost"
                                        OcxMethodParameters(3) = InputFile.Value
                                    Case "Dep"
                                        OcxMethodParameters(4) = InputFile.Value
                                    Case "Just"
                                        OcxMethodParameters(5) = InputFile.Value
                                End Select
                            End While
                            OcxResult = DirectOcxCommand(PrinterIndex, "opRepartoStornoLight", OcxMethodParameters)
                            IsBeginFiscalReceipt = True
                        End If
                    ' Neither adjustment case marks the receipt as started, so a file with only
                    ' adjustments and a total still ends with 113.
                    Case "printRecItemAdjustment"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        OcxMethodParameters(1) = TextFilter(InputFile.Value)
                                    Case "Amount"
                                        OcxMethodParameters(2) = InputFile.Value
                                    Case "Type"
                                        OcxMethodParameters(3) = InputFile.Value
                                    Case "Dep"
                                        OcxMethodParameters(4) = InputFile.Value
                                    Case "Just"
                                        OcxMethodParameters(5) = InputFile.Value
                                End Select
                            End While
                            OcxResult = DirectOcxCommand(PrinterIndex, "opValMinusLight", OcxMethodParameters)
                        End If

                    ' Subtotal adjustments use the same driver method and slot layout as item
                    ' adjustments. Only the element name differs.
                    Case "printRecSubtotalAdjustment"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        OcxMethodParameters(1) = TextFilter(InputFile.Value)
                                    Case "Amount"
                                        OcxMethodParameters(2) = InputFile.Value
                                    Case "Type"
                                        OcxMethodParameters(3) = InputFile.Value
                                    Case "Dep"
                                        OcxMethodParameters(4) = InputFile.Value
                                    Case "Just"
                                        OcxMethodParameters(5) = InputFile.Value
                                End Select
                            End While
                            OcxResult = DirectOcxCommand(PrinterIndex, "opValMinusLight", OcxMethodParameters)
                        End If

                    ' Prints or displays a subtotal only. It does not set IsPrintSubtot, so
                    ' printRecTotal still issues its own opSubTot later.
                    Case "printRecSubtotal"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Type"
                                        ' Type is converted to an integer before it is stored,
                                        ' unlike most other slots, which keep the raw attribute
                                        ' text.
                                        j = CInt(InputFile.Value)
                                        OcxMethodParameters(1) = j
                                End Select
                            End While
                            ' Slot 2 is always forced to "00" and is never read from the element.
                            OcxMethodParameters(2) = "00"

                            OcxResult = DirectOcxCommand(PrinterIndex, "opStampaVisSubtotale", OcxMethodParameters)
                        End If
                    ' Each printRecTotal sends one payment. Several totals in one file can split a
                    ' payment, but only the first one runs the subtotal step.
                    Case "printRecTotal"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        OcxMethodParameters(1) = TextFilter(InputFile.Value)
                                    Case "Amount"
                                        OcxMethodParameters(2) = InputFile.Value
                                        '<Reset value> If "0" -> Total without formatting
                                    Case "Type"
                                        OcxMethodParameters(3) = InputFile.Value
                                        '<Reset value> If 00 -> Automatic payment
                                    Case "Index"
                                        OcxMethodParameters(4) = InputFile.Value
                                        '<Reset value> If 00 -> Automatic payment
                                    Case "Just"
                                        OcxMethodParameters(5) = InputFile.Value
                                End Select
                            End While

                            ' The subtotal step runs once per file. If opSubTot itself fails,
                            ' IsPrintSubtot is still set, and the payment below is then skipped
                            ' because OcxResult is non-zero.
                            If IsPrintSubtot = False Then
                                ' When the first entry of posRecRow is "PRINT", the extra rows are
                                ' printed before the subtotal. A failure there skips both the
                                ' subtotal and the payment and ends the loop.
                                If posRecRow(0) = "PRINT" Then
                                    OcxResult = PrintEftRows(Ope, PrinterIndex, CorFrmRowsNumber) 'Print electronic receipt
                                End If
                                If OcxResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                                    OcxMethodParameters(0) = Ope
                                    ' Slot 0 is reset to Ope because a directIO Arg0 could have
                                    ' left a different value there. The other slots still carry
                                    ' this element's Text, Amount, Type, Index and Just.
                                    OcxResult = DirectOcxCommand(PrinterIndex, "opSubTot", OcxMethodParameters)
                                    ' The value read back is converted with CDbl. A non-numeric
                                    ' property value raises an error and goes to the handler.
                                    FiscalTotal = CDbl(ReadProperty("LastSubTotFisc"))
                                    IsPrintSubtot = True
                                End If
                            End If

                            If OcxResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                                OcxResult = DirectOcxCommand(PrinterIndex, "opPaymentLight", OcxMethodParameters)
                                ' These values are read back after every payment attempt,
                                ' including one that failed.
                                LastPrnDate = CType(ReadProperty("LastDate"), String)
                                LastNumSF = CType(ReadProperty("LastNumSF"), Long)
                                LastIsPaymentLightGlobal = CType(ReadProperty("LastIsPaymentLightGlobal"), Boolean)
                            End If
                            If OcxResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                                ' The armed coupon prints only when the driver also reports
                                ' LastIsPaymentLightGlobal. The flag is cleared first, so one
                                ' activation prints at most once.
                                If SendGraphicFileActiv = True And LastIsPaymentLightGlobal = True Then
                                    SendGraphicFileActiv = False
                                    GraphicCouponPrinting(PrinterIndex, OcxMethodParameters(0), GraphicFile)
                                End If
                            End If
                        End If

                    ' Type goes to slot 1 and Text to slot 4. Slots 2 and 3 take Index and Font,
                    ' and any slot not given keeps an earlier value.
                    Case "printRecMessage"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        OcxMethodParameters(4) = TextFilter(InputFile.Value)
                                    Case "Type"
                                        OcxMethodParameters(1) = InputFile.Value
                                        ' This comparison converts the Type text to a number, so
                                        ' "02" also counts. Non-numeric text such as "A" raises an
                                        ' error and goes to the handler.
                                        If OcxMethodParameters(1) = 2 Then
                                            CorFrmRowsNumber = CorFrmRowsNumber + 1
                                        End If

                                    Case "Index"
                                        OcxMethodParameters(2) = InputFile.Value
                                    Case "Font"
                                        OcxMethodParameters(3) = InputFile.Value
                                End Select
                            End While

                            ' This Select compares the Type as text, so "1" and "4" match but "04"
                            ' falls to Case Else and is printed.
                            Select Case OcxMethodParameters(1)
                                ' Type 1 messages are accepted but never sent to the printer, and
                                ' the loop continues.
                                Case "1"
                                    OcxResult = 0
                                Case "4"
                                    ' A Type 4 message is dropped only if its text is at least 15
                                    ' characters and starts with the fixed prefix. A shorter text,
                                    ' say 10 characters, is always printed.
                                    If (OcxMethodParameters(4).Length >= 15) Then
                                        If (OcxMethodParameters(4).Substring(0, 15) = "PRATICA DI RESO") Then
                                            ' SALTO LA STAMPA PER FAR APPARIRE UN SINGOLO EDO PER LE PRATICHE DI RESO
                                            OcxResult = 0
                                        Else
                                            ' GESTISCO LA STAMPA NORMALE DI UN MESSAGGIO SUL TOTALE FATTURA
                                            OcxResult = DirectOcxCommand(PrinterIndex, "opAddRowDesc", OcxMethodParameters)
                                        End If
                                    Else
                                        OcxResult = DirectOcxCommand(PrinterIndex, "opAddRowDesc", OcxMethodParameters)
                                    End If

                                Case Else
                                    OcxResult = DirectOcxCommand(PrinterIndex, "opAddRowDesc", OcxMethodParameters)
                            End Select

                        End If

                    ' Cancels the current receipt. It sets neither receipt flag, so unless earlier
                    ' elements set them, a successful void still ends with ReceiptResult 113.
                    Case "printRecVoid"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                End Select
                            End While
                            ' LastDate and LastNumSF are read back whether or not the void
                            ' succeeded.
                            OcxResult = DirectOcxCommand(PrinterIndex, "opVoidTot", OcxMethodParameters)
                            LastPrnDate = CType(ReadProperty("LastDate"), String)
                            LastNumSF = CType(ReadProperty("LastNumSF"), Long)
                            If OcxResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                                ' Unlike the payment path, a successful void prints an armed
                                ' coupon without checking LastIsPaymentLightGlobal.
                                If SendGraphicFileActiv = True Then
                                    SendGraphicFileActiv = False
                                    GraphicCouponPrinting(PrinterIndex, OcxMethodParameters(0), GraphicFile)
                                End If
                            End If
                        End If

                    ' Sends text to the customer display. Slots 2 and 3 are blanked every time,
                    ' whatever earlier elements left there.
                    Case "displayText"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Text"
                                        ' The Text is passed unfiltered, unlike receipt text.
                                        OcxMethodParameters(1) = InputFile.Value
                                End Select
                            End While
                            'IMPEDITA ALCUNA EMISSIONE DI MESSAGGI CORTESIA
                            OcxMethodParameters(2) = ""
                            OcxMethodParameters(3) = ""
                            OcxResult = DirectOcxCommand(PrinterIndex, "opMsgVisoreCortesia", OcxMethodParameters)
                        End If

                    ' Opens the cash drawer and then reads back the date and a counter.
                    Case "openDrawer"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                End Select
                            End While
                            OcxResult = DirectOcxCommand(PrinterIndex, "opApriCassetto", OcxMethodParameters)
                            LastPrnDate = CType(ReadProperty("LastDate"), String)
                            ' This case reads LastNumSNF, while the payment and void cases read
                            ' LastNumSF.
                            LastNumSNF = CType(ReadProperty("LastNumSNF"), Long)
                        End If

                    ' Builds a barcode call from named options. Hri, Font and Tipo are translated
                    ' to driver codes, and slots 6 and 7 are fixed.
                    Case "printBarCode"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "Pos"
                                        OcxMethodParameters(1) = InputFile.Value
                                    Case "Width"
                                        OcxMethodParameters(2) = InputFile.Value
                                    Case "Height"
                                        OcxMethodParameters(3) = InputFile.Value
                                    Case "Hri"
                                        ' Any Hri value other than the three listed, including a
                                        ' misspelling, gives 0.
                                        Select Case InputFile.Value
                                            Case "ABOVE"
                                                OcxMethodParameters(4) = 1
                                            Case "BELOW"
                                                OcxMethodParameters(4) = 2
                                            Case "TWICE"
                                                OcxMethodParameters(4) = 3
                                            Case Else
                                                OcxMethodParameters(4) = 0
                                        End Select
                                    Case "Font"
                                        Select Case InputFile.Value
                                            Case "FontB"
                                                OcxMethodParameters(5) = 1
                                            Case "FontC"
                                                OcxMethodParameters(5) = 2
                                            Case Else
                                                OcxMethodParameters(5) = 0
                                        End Select
                                    Case "Tipo"
                                        ' Tipo selects the symbology code in slot 8. The values
                                        ' run 0 to 6 for the first seven names, then 72 and 73.
                                        Select Case InputFile.Value
                                            Case "UPC-A"
                                                OcxMethodParameters(8) = 0
                                            Case "UPC-E"
                                                OcxMethodParameters(8) = 1
                                            Case "EAN13"
                                                OcxMethodParameters(8) = 2
                                            Case "EAN-8"
                                                OcxMethodParameters(8) = 3
                                            Case "CODE39"
                                                OcxMethodParameters(8) = 4
                                            Case "ITF"
                                                OcxMethodParameters(8) = 5
                                            Case "CODABAR"
                                                OcxMethodParameters(8) = 6
                                            Case "CODE93"
                                                OcxMethodParameters(8) = 72
                                            Case "CODE128"
                                                OcxMethodParameters(8) = 73
                                            Case "CODE128"
                                                OcxMethodParameters(8) = 73
                                            ' An unrecognised Tipo falls back to 4, the same code
                                            ' as CODE39.
                                            Case Else
                                                OcxMethodParameters(8) = 4
                                        End Select
                                    Case "Text"
                                        OcxMethodParameters(9) = InputFile.Value
                                End Select
                            End While
                            ' Slots 6 and 7 are always "0", and slot 9 carries the barcode data.
                            OcxMethodParameters(6) = "0"
                            OcxMethodParameters(7) = "0"
                            OcxResult = DirectOcxCommand(PrinterIndex, "opPrintBarcodeExtended", OcxMethodParameters)
                        End If

                    ' Arms a graphic coupon without printing it. Printing happens later, after a
                    ' successful payment or void in the same file.
                    Case "printGraphicCoupon"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Ope = CInt(InputFile.Value)
                                        OcxMethodParameters(0) = Ope
                                    Case "GraphicFile"
                                        ' GraphicFile is a form-level field, so the last path read
                                        ' stays available to the later printing call.
                                        GraphicFile = InputFile.Value
                                End Select
                            End While
                            ' Slot 0 is used rather than Ope, so without an Ope attribute here the
                            ' operator comes from an earlier element.
                            OcxResult = GraphicCouponActivation(PrinterIndex, OcxMethodParameters(0), GraphicFile)
                            If OcxResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                                SendGraphicFileActiv = True
                            End If
                        End If

                    ' Lets the file call any driver method by name. Arg0 to Arg11 go to the
                    ' matching slots, and every other attribute name is ignored.
                    Case "directIO"
                        If InputFile.AttributeCount > 0 Then
                            ' Only slots 0 to 11 are blanked, so the higher slots keep
                            ' earlier values. The form's Name property is used as a scratch string
                            ' and stays set to the last Arg name tried.
                            For i = 0 To 11 'ex MAX_OCX_PARAMETER_INDEX + 1
                                Me.Name = "Arg" & CStr(i)
                                OcxMethodParameters(i) = ""
                            Next
                            ' An attribute named Arg12 or higher matches nothing in the inner loop
                            ' and is dropped.
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "OcxMethod"
                                        OcxMethod = InputFile.Value
                                    Case Else
                                        ' Each candidate name is built as Arg0, Arg1 and so on,
                                        ' and compared exactly with the attribute name. The first
                                        ' match fills that slot.
                                        For i = 0 To 11 'ex MAX_OCX_PARAMETER_INDEX + 1
                                            Me.Name = "Arg" & CStr(i)
                                            If InputFile.Name = Me.Name Then
                                                OcxMethodParameters(i) = InputFile.Value
                                                Exit For
                                            End If
                                        Next
                                End Select
                            End While
                            ' The method name is whatever the OcxMethod attribute held. Its return
                            ' value stops the loop like any other driver call.
                            OcxResult = DirectOcxCommand(PrinterIndex, OcxMethod, OcxMethodParameters)
                        End If

                    ' Writes a driver property. The value is passed as attribute text, and no
                    ' conversion is done here.
                    Case "printSetProperty"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "OcxProperty"
                                        OcxPropertyToSet = InputFile.Value
                                    Case "SetUpValue"
                                        SetUpValue = InputFile.Value
                                End Select
                            End While
                            ' SetProperty does not touch OcxResult, so this element can never stop
                            ' the loop.
                            SetProperty(OcxPropertyToSet, SetUpValue)
                        End If

                    ' Appends a name and value pair to the form-level OcxProperty list for later
                    ' use.
                    Case "printReadProperty"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "OcxProperty"
                                        OcxPropertyName = InputFile.Value
                                End Select
                            End While
                            ' The list holds at most 150 entries, and reads beyond that are
                            ' dropped without notice. This method never resets OcxPropertyCounter,
                            ' so entries build up across calls.
                            If OcxPropertyCounter < 150 Then
                                OcxProperty(OcxPropertyCounter).Name = OcxPropertyName
                                OcxProperty(OcxPropertyCounter).Value = ReadProperty(OcxPropertyName)
                                OcxPropertyCounter = OcxPropertyCounter + 1
                            End If
                        End If
                End Select
                ' Checked after every element. The first non-zero driver result is copied into
                ' both result codes, together with the printer's last error, and processing stops.
                If OcxResult <> 0 Then
                    result.ReceiptResult = CInt(OcxResult)
                    result.OcxDriverResult = CInt(OcxResult)
                    result.PrinterResult = PrinterCmd.LastEERR
                    Exit While
                End If
            End If
        End While
        ' A file that finishes without failing but lacks a start marker or a total gets 113. For
        ' example, beginFiscalReceipt and printRecItem without printRecTotal leave IsPrintSubtot
        ' False, which gives 113.
        If result.ReceiptResult = 0 And (IsBeginFiscalReceipt = False Or IsPrintSubtot = False) Then
            result.ReceiptResult = 113
        End If
        ' 101 covers a non-zero OcxResult that did not already set ReceiptResult.
        If result.ReceiptResult = 0 Then
            If OcxResult <> 0 Then
                result.ReceiptResult = 101
            ElseIf (posRecRow(0) = "PRINT") Then
                ' The electronic receipt prints only after a complete, successful fiscal receipt.
                ' Its failure sets only EftReceiptResult to 204, and ReceiptResult stays 0.
                OcxResult = PrintEftReceipt(Ope, PrinterIndex) 'Print electronic receipt
                If OcxResult <> MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                    result.EftReceiptResult = 204
                End If
            End If
        End If
        ' Leaves the method before the handler labels, so the normal path never shows the error
        ' box or exits the application.
        Exit Sub
' Any runtime error, such as CInt on a non-numeric Ope or a failed property conversion, shows a
' message box and then exits the application. result keeps the values set so far, and a
' ReceiptResult still 0 becomes 101.
ERROR_FiscalReceiptManagement_Xml:
        MsgBox("Error " & Str(ERROR_FiscalReceiptManagement_Xml) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume EXIT_FiscalReceiptManagement_Xml
EXIT_FiscalReceiptManagement_Xml:
        ' The flag is set before Application.Exit, so it is already true when the forms start
        ' closing.
        ConfirmedApplicationExit = True
        Application.Exit()
        ' Application.Exit returns to its caller, so this line still runs. It marks a failure that
        ' happened before any result code was set.
        If result.ReceiptResult = 0 Then result.ReceiptResult = 101
    End Sub
#End Region

End Class
End Namespace
