' Writes the outcome of one printer operation to a result file, either as key=value text through a
' StreamWriter or as one XML element through an XmlTextWriter. Both routines pick a report name
' from the command type, identify the printer and its cash desk, add success details, then add a
' failure or warning section and the OCX property pairs. The details come from form-level fields
' such as LastPrnDate, LastNumSF, FiscalTotal and posRecRow, which earlier printer operations must
' have filled; these routines read those fields without assigning them. Neither routine closes its
' writer. Any runtime error shows a message box with a routine-specific code and then asks the
' application to exit.
Imports System.Xml
Imports System.IO

Namespace LannoLia
Partial Public Class Form1

    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region


#Region " Processing Section "

#Region " New Code "

#Region " Write, Read format file "

    ''' <summary>
    ''' Codes shown first in each routine's error message box, so the message tells which of these
    ''' routines failed before the Err number that follows.
    ''' </summary>
    Private Const ERROR_CreateOutputFile_Xml As Integer = 1024
    Private Const ERROR_CreateOutputFile_Txt As Integer = 1025
    Private Const ERROR_GlobalErrorInfoXml As Integer = 1083

    'CreateOutputFile, produce un file di testo di output dello stato corrente della stampante
    Private Sub CreateOutputFile_Txt(ByVal OutputFile As StreamWriter, ByVal CommandType As String, ByVal NumPrinter As Integer, ByVal ProcessResult As OPERATION_RESULT)

        Dim Buffer As String
        ' Separates the key=value pairs inside a report block; the EFT sections further down use
        ' vbCrLf instead, so their rows land on physical lines of their own.
        Dim SeparRiga As String = InputFileSeparator

        ' Any runtime error below, such as an index outside the Printer array, jumps to L0, which
        ' reports it and shuts the application down.
        On Error GoTo L0

        ' NumPrinter counts from 1 and the Printer array from 0, so printer 2 reads Printer(1). A
        ' NumPrinter of 0 or less gives a negative index and the "?" placeholders are written
        ' instead.
        Dim CashDeskIndex As Integer = NumPrinter - 1

        ' Each case first writes a header line naming the report, then builds the body in Buffer;
        ' the body is written later as a single WriteLine. A command type not listed gets the "Not
        ' Managed" header.
        Select Case CommandType
            Case "FiscalReceipt"
                OutputFile.WriteLine("ReceiptReport")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer= ?" + SeparRiga
                    Buffer = Buffer + "CashDesk= ?" + SeparRiga
                Else
                    ' Str puts a leading space before a non-negative number, so printer 3 is
                    ' written as "Printer= 3".
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                ' A receipt counts as Ok only when both the print and the payment succeeded. A
                ' failed EFT receipt print alone still yields Ok, flagged by the extra
                ' EFT_POS_Receipt key.
                If ProcessResult.ReceiptResult = OPOS_SUCCESS And ProcessResult.PaymentResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    If ProcessResult.EftReceiptResult <> OPOS_SUCCESS Then
                        Buffer = Buffer + "EFT_POS_Receipt=Not Printed" + SeparRiga
                    End If
                    Buffer = Buffer + "Time=" + LastPrnDate + SeparRiga
                    Buffer = Buffer + "ReceiptNum=" + Str(LastNumSF) + SeparRiga
                    Buffer = Buffer + "Total=" + Str(FiscalTotal)
                End If

            Case "FiscalDocument"
                OutputFile.WriteLine("FiscalDocumentReport")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer= ?" + SeparRiga
                    Buffer = Buffer + "CashDesk= ?" + SeparRiga
                Else
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS And ProcessResult.PaymentResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    Buffer = Buffer + "Time=" + LastPrnDate + SeparRiga
                    Buffer = Buffer + "Total=" + Str(InvoiceTotal)
                End If

            Case "VoidFiscalReceipt"
                OutputFile.WriteLine("VoidReceiptReport")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer= ?" + SeparRiga
                    Buffer = Buffer + "CashDesk= ?" + SeparRiga
                Else
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    Buffer = Buffer + "Time=" + LastPrnDate + SeparRiga

                    ' Reads the receipt number from PrinterCmd.LastNumSF, while the other cases
                    ' read the form-level LastNumSF.
                    Buffer = Buffer + "ReceiptNum=" + Str(PrinterCmd.LastNumSF) + SeparRiga
                    ' A void always reports a zero total, written by Str as " 0".
                    Buffer = Buffer + "Total=" + Str(0)
                End If

            Case "CloseFiscalReceipt"
                OutputFile.WriteLine("CloseReceiptReport")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer= ?" + SeparRiga
                    Buffer = Buffer + "CashDesk= ?" + SeparRiga
                Else
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    Buffer = Buffer + "Time=" + LastPrnDate + SeparRiga
                    Buffer = Buffer + "ReceiptNum=" + Str(LastNumSF) + SeparRiga
                    Buffer = Buffer + "Total=" + Str(FiscalTotal)
                End If

            Case "FiscalReport"
                OutputFile.WriteLine("ReportReport")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer=?" + SeparRiga
                    ' When the printer is unknown, this report writes "CashDesk=0" where the other
                    ' report types write "?".
                    Buffer = Buffer + "CashDesk=0" + SeparRiga
                Else
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    Buffer = Buffer + "Time=" + LastPrnDate + SeparRiga
                    ' Which counters follow depends on LastRepCode. Code 2001 gives only the
                    ' non-fiscal count, 3001 the fiscal count and amount, and 3002 all three. Any
                    ' other code adds nothing after Time.
                    Select Case LastRepCode
                        Case 2001
                            Buffer = Buffer + "NonFiscalReceiptNum=" + Str(LastNumSNF)
                        Case 3001
                            Buffer = Buffer + "FiscalReceiptNum=" + Str(LastNumSF) + SeparRiga
                            Buffer = Buffer + "FinancialAmount=" + Str(TotaleImportiLetti)
                        Case 3002
                            Buffer = Buffer + "FiscalReceiptNum=" + Str(LastNumSF) + SeparRiga
                            Buffer = Buffer + "FinancialAmount=" + Str(TotaleImportiLetti) + SeparRiga
                            Buffer = Buffer + "NonFiscalReceiptNum=" + Str(LastNumSNF)
                    End Select
                End If

            Case "NotFiscalReceipt"
                OutputFile.WriteLine("NotReceiptReport")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer=?" + SeparRiga
                    Buffer = Buffer + "CashDesk= ?" + SeparRiga
                Else
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    ' Unlike the other reports, this one stamps the current clock, formatted by
                    ' CStr with the current culture, instead of LastPrnDate.
                    Buffer = Buffer + "Time=" + CStr(DateTime.Now)
                End If

            Case "Command"
                OutputFile.WriteLine("Command")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer= ?" + SeparRiga
                    Buffer = Buffer + "CashDesk= ?" + SeparRiga
                Else
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    Buffer = Buffer + "Time=" + LastPrnDate
                End If

            Case Else
                OutputFile.WriteLine("Not Managed")
                If CashDeskIndex < 0 Then
                    Buffer = "Printer= ?" + SeparRiga
                    Buffer = Buffer + "CashDesk= ?" + SeparRiga
                Else
                    Buffer = "Printer=" + Str(NumPrinter) + SeparRiga
                    Buffer = Buffer + "CashDesk=" + Str(Printer(CashDeskIndex).CashId) + SeparRiga
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    Buffer = Buffer + "Result=Ok" + SeparRiga
                    Buffer = Buffer + "Time=" + LastPrnDate
                End If
        End Select

        ' Only one outcome block is added, checked in this order: payment failure, then receipt
        ' failure, then status warning, then EFT receipt failure. A status warning therefore
        ' appears only when both the payment and the receipt succeeded.
        If ProcessResult.PaymentResult <> OPOS_SUCCESS Then
            Buffer = Buffer + "Result=Ko" + SeparRiga
            ' Appends the text returned by GlobalErrorInfoTxt for this result, joined with the
            ' same separator.
            Buffer = Buffer + GlobalErrorInfoTxt(SeparRiga, ProcessResult)
            Buffer = Buffer + "*** EFT_POS_RESULT ***" + vbCrLf
            Buffer = Buffer + "Result=" + eftposResult + SeparRiga
            Buffer = Buffer + "Description=" + eftposResDescription + vbCrLf
            ' Only for a PaymentResult of 202 is the EFT terminal's receipt copied into the report
            ' as well.
            If ProcessResult.PaymentResult = 202 Then
                Buffer = Buffer + "*** EFT_POS_Receipt ***" + vbCrLf
                Dim LineIndex As Integer
                ' Rows 1 to 21 of posRecRow are scanned and empty rows are skipped, so a receipt
                ' with rows 1, 2 and 5 filled gives three lines.
                For LineIndex = 1 To 21
                    If posRecRow(LineIndex) <> "" Then
                        Buffer = Buffer + posRecRow(LineIndex) + vbCrLf
                    End If
                Next
            End If
        ElseIf ProcessResult.ReceiptResult <> OPOS_SUCCESS Then
            Buffer = Buffer + "Result=Ko" + SeparRiga
            Buffer = Buffer + GlobalErrorInfoTxt(SeparRiga, ProcessResult)
        ElseIf ProcessResult.StatusResult <> OPOS_SUCCESS Then
            Buffer = Buffer + "Result=Warning" + SeparRiga
            Buffer = Buffer + GlobalErrorInfoTxt(SeparRiga, ProcessResult)
        ElseIf ProcessResult.EftReceiptResult <> OPOS_SUCCESS Then
            ' Reached only when printing and payment both succeeded but the EFT receipt did not
            ' print; its rows are dumped under this marker by the same 1 to 21 scan as above.
            Buffer = Buffer + "*** EFT_POS_FILE ***" + vbCrLf
            Dim LineIndex As Integer
            For LineIndex = 1 To 21
                If posRecRow(LineIndex) <> "" Then
                    Buffer = Buffer + posRecRow(LineIndex) + vbCrLf
                End If
            Next
        End If
        OutputFile.WriteLine(Buffer)

        ' The OCX properties go on a second line of Name=Value pairs, each followed by the
        ' separator. With a counter of 0 nothing more is written.
        If OcxPropertyCounter > 0 Then
            Buffer = ""
            Dim I As Integer
            For I = 0 To OcxPropertyCounter - 1
                ' The & operator turns each Value into text, whatever type it holds.
                Buffer = Buffer + OcxProperty(I).Name + "=" & OcxProperty(I).Value & SeparRiga
            Next
            OutputFile.WriteLine(Buffer)
        End If

        Exit Sub

L0:
        Err.GetException()
        ' Str adds a leading space, so the box reads like "Error  1025, 5 " followed by the
        ' description.
        MsgBox("Error " + Str(ERROR_CreateOutputFile_Txt) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' Resume leaves error-handling mode and continues at L1, so L1 runs only after an error;
        ' the normal path leaves through Exit Sub above.
        Resume L1
L1:
        [Global].ConfirmedApplicationExit = True
        ' Application.Exit asks the message loops to close and returns, so the Sub still ends
        ' normally after it.
        Application.Exit()

    End Sub

    'CreateOutputFile, produce un file di XML output dello stato corrente della stampante
    Private Sub CreateOutputFile_Xml(ByVal OutputFile As XmlTextWriter, ByVal CommandType As String, ByVal NumPrinter As Integer, ByVal ProcessResult As OPERATION_RESULT)

        On Error GoTo L0


        ' variables used in for
        Dim I As Integer

        ' Child elements are placed on new lines and indented by three spaces each level.
        OutputFile.Formatting = Formatting.Indented
        OutputFile.Indentation = 3

        ' indica che la gestione e` in formato XML e inziza il documento
        OutputFile.WriteStartDocument()

        Select Case CommandType
            Case "FiscalReceipt"
                OutputFile.WriteStartElement("ReceiptReport")
                ' Same test as the negative index check in the text report: a NumPrinter below 1
                ' has no entry in the Printer array.
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    ' The value is converted implicitly without Str, so the XML attribute has no
                    ' leading space: printer 3 gives Printer="3". "?" is written for a NumPrinter
                    ' below 1.
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    ' Converts the 1-based printer number to the 0-based array index, as in the
                    ' text report.
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                ' Ok needs both print and payment success; a failed EFT receipt print is flagged
                ' by its own attribute next to it.
                If ProcessResult.ReceiptResult = OPOS_SUCCESS And ProcessResult.PaymentResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    If ProcessResult.EftReceiptResult <> OPOS_SUCCESS Then
                        OutputFile.WriteAttributeString("EFT_POS_Receipt", "Not Printed")
                    End If
                    OutputFile.WriteAttributeString("Time", LastPrnDate)
                    OutputFile.WriteAttributeString("ReceiptNum", LastNumSF)
                    OutputFile.WriteAttributeString("Total", FiscalTotal)
                End If

            Case "FiscalDocument"
                OutputFile.WriteStartElement("FiscalDocumentReport")
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                ' Unlike the text report for this command, the XML version also flags an unprinted
                ' EFT receipt.
                If ProcessResult.ReceiptResult = OPOS_SUCCESS And ProcessResult.PaymentResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    If ProcessResult.EftReceiptResult <> OPOS_SUCCESS Then
                        OutputFile.WriteAttributeString("EFT_POS_Receipt", "Not Printed")
                    End If
                    OutputFile.WriteAttributeString("Time", LastPrnDate)
                    OutputFile.WriteAttributeString("Total", InvoiceTotal)
                End If

            Case "VoidFiscalReceipt"
                OutputFile.WriteStartElement("VoidReceiptReport")
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    OutputFile.WriteAttributeString("Time", LastPrnDate)
                    OutputFile.WriteAttributeString("ReceiptNum", LastNumSF)
                    ' A void always writes a zero total.
                    OutputFile.WriteAttributeString("Total", 0)
                End If

            Case "CloseFiscalReceipt"
                OutputFile.WriteStartElement("CloseReceiptReport")
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    OutputFile.WriteAttributeString("Time", LastPrnDate)
                    OutputFile.WriteAttributeString("ReceiptNum", LastNumSF)
                    OutputFile.WriteAttributeString("Total", FiscalTotal)
                End If

            Case "FiscalReport"
                OutputFile.WriteStartElement("ReportReport")
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    OutputFile.WriteAttributeString("Time", LastPrnDate)

                    ' The counters written depend on LastRepCode, as in the text report. Codes
                    ' other than 2001, 3001 and 3002 add no counter attributes.
                    Select Case LastRepCode
                        Case 2001
                            OutputFile.WriteAttributeString("NonFiscalReceiptNum", LastNumSNF)
                        Case 3001
                            OutputFile.WriteAttributeString("FiscalReceiptNum", LastNumSF)
                            OutputFile.WriteAttributeString("FinancialAmount", TotaleImportiLetti)
                        Case 3002
                            OutputFile.WriteAttributeString("FiscalReceiptNum", LastNumSF)
                            OutputFile.WriteAttributeString("FinancialAmount", TotaleImportiLetti)
                            OutputFile.WriteAttributeString("NonFiscalReceiptNum", LastNumSNF)
                    End Select
                End If
            Case "NotFiscalReceipt"
                ' The root element here is "NotFiscalReceiptReport", while the text report uses
                ' the header "NotReceiptReport".
                OutputFile.WriteStartElement("NotFiscalReceiptReport")
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    ' Uses the current clock, formatted by CStr with the current culture, rather
                    ' than LastPrnDate.
                    OutputFile.WriteAttributeString("Time", CStr(DateTime.Now))
                End If

            Case "Command"
                OutputFile.WriteStartElement("Command")
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    OutputFile.WriteAttributeString("Time", LastPrnDate)
                End If

            Case Else
                OutputFile.WriteStartElement("NotManaged")
                If NumPrinter < 1 Then
                    OutputFile.WriteAttributeString("Printer", "?")
                    OutputFile.WriteAttributeString("CashDesk", "?")
                Else
                    OutputFile.WriteAttributeString("Printer", NumPrinter)
                    OutputFile.WriteAttributeString("CashDesk", Printer(NumPrinter - 1).CashId)
                End If
                If ProcessResult.ReceiptResult = OPOS_SUCCESS Then
                    OutputFile.WriteAttributeString("Result", "Ok")
                    OutputFile.WriteAttributeString("Time", LastPrnDate)
                End If
        End Select

        ' Each OCX property becomes an attribute on the root element, named after the property, so
        ' these attributes come after the success attributes and before the outcome attributes.
        If OcxPropertyCounter > 0 Then
            For I = 0 To OcxPropertyCounter - 1
                OutputFile.WriteAttributeString(OcxProperty(I).Name, CStr(OcxProperty(I).Value))
            Next
        End If

        ' Only one outcome is written, checked in this order: payment failure, then receipt
        ' failure, then status warning. GlobalErrorInfoXml and the OCX properties above add
        ' attributes, so they must run while the root start tag is still open, before the
        ' EFT_POS_RESULT child is started.
        If ProcessResult.PaymentResult <> OPOS_SUCCESS Then
            OutputFile.WriteAttributeString("Result", "Ko")
            GlobalErrorInfoXml(OutputFile, ProcessResult)
            ' The EFT outcome is a child element, so it must come after every attribute of the
            ' root element.
            OutputFile.WriteStartElement("EFT_POS_RESULT")
            OutputFile.WriteAttributeString("Result", eftposResult)
            OutputFile.WriteAttributeString("Description", eftposResDescription)
            OutputFile.WriteEndElement()
        ElseIf ProcessResult.ReceiptResult <> OPOS_SUCCESS Then
            OutputFile.WriteAttributeString("Result", "Ko")
            GlobalErrorInfoXml(OutputFile, ProcessResult)
        ElseIf ProcessResult.StatusResult <> OPOS_SUCCESS Then
            OutputFile.WriteAttributeString("Result", "Warning")
            GlobalErrorInfoXml(OutputFile, ProcessResult)
        End If

        ' Evaluated apart from the outcome chain above, so a payment failure with code 202 writes
        ' both EFT_POS_RESULT and this receipt block. A failed EFT receipt print also writes the
        ' block.
        If ProcessResult.PaymentResult = 202 Or ProcessResult.EftReceiptResult <> OPOS_SUCCESS Then
            Dim elementName As String = "EFT_POS_RECEIPT"
            OutputFile.WriteStartElement(elementName)
            Dim LineIndex As Integer
            ' Same 1 to 21 scan as the text report; empty rows produce no element.
            For LineIndex = 1 To 21
                If posRecRow(LineIndex) <> "" Then
                    ' The "00" format pads to two digits, so row 7 becomes RIGA_07 and row 12
                    ' becomes RIGA_12.
                    elementName = "RIGA_" + LineIndex.ToString("00")
                    Dim elementValue As String = posRecRow(LineIndex)
                    OutputFile.WriteStartElement(elementName)
                    ' A font code of 1 writes Bold="0"; any other code writes Bold="1".
                    If posRecFont(LineIndex) = 1 Then
                        OutputFile.WriteAttributeString("Bold", "0")
                    Else
                        OutputFile.WriteAttributeString("Bold", "1")
                    End If
                    ' WriteString escapes characters such as < and &, so a receipt row cannot
                    ' break the XML.
                    OutputFile.WriteString(elementValue)
                    OutputFile.WriteEndElement()
                End If
            Next
        End If
        ' Closes the innermost element still open at this point.
        OutputFile.WriteEndElement()

        Exit Sub

L0:
        Err.GetException()
        MsgBox("Error " + Str(ERROR_CreateOutputFile_Xml) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume L1
L1:
        [Global].ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    'Write the Global Error Info
    Private Sub GlobalErrorInfoXml(ByVal OutputFile As XmlTextWriter, ByVal ProcessResult As OPERATION_RESULT)

        ' Runs inside CreateOutputFile_Xml, but has its own handler, so a failure here is reported
        ' with code 1083 and also ends the application.
        On Error GoTo L0

        ' Only attributes are written, so the caller must still have its element's start tag open.
        ' The time comes from the current clock, not from LastPrnDate.
        OutputFile.WriteAttributeString("Time", CStr(DateTime.Now))
        ' The description is whatever text DescribeError produces for this result.
        OutputFile.WriteAttributeString("Description", DescribeError(ProcessResult))

        ' Writes the system, program and printer details (model, serial number, both software
        ' versions) together with LastState as PrinterDiag, read from form-level fields as they
        ' stand.
        OutputFile.WriteAttributeString("EnvironmentOpSystem", OpSystem)
        OutputFile.WriteAttributeString("LannoLiaVersion", LannoLiaVersion)
        OutputFile.WriteAttributeString("PrinterModel", PrinterModel)
        OutputFile.WriteAttributeString("PrinterSN", PrinterSN)
        OutputFile.WriteAttributeString("FB_SwVer", FB_SwVer)
        OutputFile.WriteAttributeString("FM_SwVer", FM_SwVer)
        OutputFile.WriteAttributeString("PrinterDiag", LastState)

        ' DgfeNum and DgfePerc are written as they stand, converted to text implicitly.
        OutputFile.WriteAttributeString("DgfeNum", DgfeNum)
        OutputFile.WriteAttributeString("DgfePerc", DgfePerc)

        Exit Sub

L0:
        Err.GetException()
        ' As in the other handlers, Str pads the codes with a leading space before the Err
        ' description.
        MsgBox("Error " + Str(ERROR_GlobalErrorInfoXml) + "," + Str(Err.Number) + " " + Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume L1
L1:
        [Global].ConfirmedApplicationExit = True
        ' Sets the confirmation flag first, then asks the application to exit, the same shutdown
        ' as the other two routines.
        Application.Exit()

    End Sub

#End Region

#End Region

#End Region

#Region " Arra5 property "

    ' OCX Properties setted before call of fiscal function

#End Region

End Class
End Namespace
