Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Security.Cryptography
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.IO.Ports

Imports System.Xml
Imports System.Xml.Schema


Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Function PrinterFiscalDocument_Txt(ByVal InputFile As StreamReader, ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT

        Dim Row As String
        Dim c() As String
        Dim PrinterFiscalDocument_ResultCode As OPERATION_RESULT
        Dim PrinterFiscalDocumentOpResult As MelreRa.enumEPS_OP_RETVALUE = 0

        Dim NumeroOperazioni As Integer
        Dim AppCmd As String
        Dim AppProperty As String
        Dim AppData As Object
        Dim doc_type As String
        Dim CurrentCommand As String
        Dim j As Integer

        Dim OpParameters() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim PrinterIndex As Integer

        On Error GoTo PrinterFiscalDocument_Txt_Error

        PrinterIndex = InputFileInfo.Printer - 1

        LastPrnDate = CStr(System.DateTime.Now)

        With PrinterFiscalDocument_ResultCode
            .ReceiptResult = 0
        End With

        '---------------------------------------------------------------------------------------------------------------
        'LOOP STAMPE: legge il file di testo riga per riga ed esegue i comandi in sequenza
        '---------------------------------------------------------------------------------------------------------------
        Row = InputFile.ReadLine

        Do Until (Row = "")

            '-----------------------------------------------------------------------------------------------------------
            'Elabora il comando precedentemente letto dal file
            '-----------------------------------------------------------------------------------------------------------
            c = Row.Split(CType(InputFileSeparator, Char()), 13)

            Select Case c(0).ToLower

                Case "PrinterFiscalDocument".ToLower, "Printer".ToLower
                    'Non effettua alcuna operazione

                Case "displayText".ToLower
                    OpParameters(0) = c(1)
                    OpParameters(1) = c(2)
                    OpParameters(2) = ""
                    OpParameters(3) = ""
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opMsgVisoreCortesia", OpParameters)

                Case "openDrawer".ToLower
                    OpParameters(0) = c(1)
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opApriCassetto", OpParameters)
                    LastPrnDate = CStr(ReadProperty("LastDate"))
                    LastNumSNF = CLng(ReadProperty("LastNumSNF"))

                Case "getDate".ToLower
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opReadDataOra", OpParameters)
                    LastPrnDate = CStr(ReadProperty("LastDate"))

                Case "directIO".ToLower
                    'Lancia un comando qualsiasi con la lista degli argomenti specificata
                    NumeroOperazioni = c.Length
                    AppCmd = c(1)
                    For j = 0 To 10
                        Me.Name = "Arg" & j.ToString
                        OpParameters(j) = ""
                    Next j
                    For j = 0 To c.Length - 3
                        OpParameters(j) = c(j + 2)
                    Next j
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, AppCmd, OpParameters)

                Case "printSetProperty".ToLower
                    AppProperty = c(1)
                    AppData = c(2)
                    SetProperty(AppProperty, AppData)

                Case "printReadProperty".ToLower
                    AppProperty = c(1)
                    If OcxPropertyCounter < 150 Then
                        OcxProperty(OcxPropertyCounter).Name = AppProperty
                        OcxProperty(OcxPropertyCounter).Value = ReadProperty(AppProperty)
                        OcxPropertyCounter += 1
                    End If


                Case "beginFiscalDocument".ToLower
                    OpParameters(0) = c(1)
                    InvoiceTotal = CDbl(c(2))
                    OpParameters(1) = InvoiceTotal
                    OpParameters(2) = "0"
                    OpParameters(3) = "0"
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opBeginFiscalDocument", OpParameters)

                Case "printFiscalDocumentLine".ToLower
                    OpParameters(0) = c(1)
                    OpParameters(1) = c(2)
                    OpParameters(2) = c(3)
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opDatiSNoFisc", OpParameters)

                Case "printNormal".ToLower
                    OpParameters(0) = c(1)
                    OpParameters(1) = c(2)
                    OpParameters(2) = c(3)
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opDatiSNoFisc", OpParameters)

                Case "printFiscalDocAmount".ToLower
                    OpParameters(0) = c(1)
                    OpParameters(1) = "0"
                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opPrintTotalAmountFiscalDocument", OpParameters)

                Case "endFiscalDocument".ToLower
                    OpParameters(0) = c(1)
                    OpParameters(1) = 1

                    If c.Length > 2 Then
                        If c(2) <> "" Then
                            CurrentCommand = c(2)
                            If CurrentCommand.ToLower = "true" Then
                                OpParameters(1) = 0
                            End If
                        End If
                    End If

                    OpParameters(2) = "0"

                    PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opEndFiscalDocument", OpParameters)

                Case "printFiscalDocument".ToLower
                    OpParameters(0) = c(1)
                    doc_type = c(2).ToLower()
                    OpParameters(1) = c(3)

                    Select Case doc_type

                        Case "invoice"
                            PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opFattura", OpParameters)

                        Case "receipt"
                            PrinterFiscalDocumentOpResult = DirectOcxCommand(PrinterIndex, "opRicFiscale", OpParameters)

                        Case Else
                            PrinterFiscalDocument_ResultCode.ReceiptResult = 113

                    End Select

                Case Else

                    PrinterFiscalDocument_ResultCode.ReceiptResult = 113
                    Exit Do

            End Select

            '-----------------------------------------------------------------------------------------------------------
            'Gestione eventuali errori 
            '-----------------------------------------------------------------------------------------------------------
            If PrinterFiscalDocumentOpResult <> 0 Then
                PrinterFiscalDocument_ResultCode.ReceiptResult = PrinterFiscalDocumentOpResult
                PrinterFiscalDocument_ResultCode.OcxDriverResult = PrinterFiscalDocumentOpResult
                PrinterFiscalDocument_ResultCode.PrinterResult = PrinterCmd.LastEERR
                Exit Do
            End If

            '-----------------------------------------------------------------------------------------------------------
            'Legge la riga successiva
            '-----------------------------------------------------------------------------------------------------------
            Row = InputFile.ReadLine

        Loop

        '------------------------------------------------------------------------------------------------------------------------------------------
        'TERMINAZIONE COMANDO DI  PRINT
        '------------------------------------------------------------------------------------------------------------------------------------------
        If (PrinterFiscalDocument_ResultCode.ReceiptResult = 0) Then
            If (PrinterFiscalDocumentOpResult <> 0) Then
                PrinterFiscalDocument_ResultCode.ReceiptResult = 101
            End If
        End If

        Return PrinterFiscalDocument_ResultCode

PrinterFiscalDocument_Txt_Error:
        Err.GetException()
        MsgBox("Error " & Str(ERROR_PrinterFiscalDocument_Txt) & "," & Str(Err.Number) & " " & Err.Description, vbCritical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume PrinterFiscalDocument_Txt_Exit
PrinterFiscalDocument_Txt_Exit:
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Function

    End Function


    Private Function FiscalReportManagement(ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT

        Dim FiscalReportManagementResult As OPERATION_RESULT
        Dim PrimterIndex As Integer

        PrimterIndex = InputFileInfo.Printer - 1

        On Error GoTo FiscalReportManagement_Error

        If (InputFileInfo.Printer = 0) Then
            FiscalReportManagementResult.ReceiptResult = 100
        Else
            If (Printer(PrimterIndex).Installed = False) Then
                FiscalReportManagementResult.ReceiptResult = 100
            End If
        End If

        '------------------------------------------------------------------------------------------------------------------------------------------
        'APRE COMUNICAZIONE
        '------------------------------------------------------------------------------------------------------------------------------------------
        If (FiscalReportManagementResult.ReceiptResult = 0) Then
            FiscalReportManagementResult.ReceiptResult = OpenCommunication(PrimterIndex)
        End If

        '------------------------------------------------------------------------------------------------------------------------------------------
        'CONTROLLI INIZIALI 
        '------------------------------------------------------------------------------------------------------------------------------------------
        If (FiscalReportManagementResult.ReceiptResult = 0) Then
            FiscalReportManagementResult = InitialCheck(InputFileInfo, True)
        End If
        '------------------------------------------------------------------------------------------------------------------------------------------
        'COMANDO DI REPORTS 
        '------------------------------------------------------------------------------------------------------------------------------------------
        If (FiscalReportManagementResult.ReceiptResult = 0) Then

            If (InputFileInfo.FileKind = FileType.XML_FILE) Then
                Dim XmlFile As XmlTextReader = New XmlTextReader(InputFileInfo.FilePathAndName)
                XmlFile.XmlResolver = Nothing
                FiscalReportManagementResult = FiscalReportManagement_Xml(XmlFile, InputFileInfo)
                XmlFile.Close()
            Else
                Dim TxtFile As StreamReader = File.OpenText(InputFileInfo.FilePathAndName)
                FiscalReportManagementResult = FiscalReportManagement_Txt(TxtFile, InputFileInfo)
                TxtFile.Close()
            End If

        End If

        '------------------------------------------------------------------------------------------------------------------------------------------
        'CONTROLLI FINALI 
        '------------------------------------------------------------------------------------------------------------------------------------------
        If (FiscalReportManagementResult.ReceiptResult = 0) Then
            FiscalReportManagementResult = FinalCheck(InputFileInfo, True)
        End If


        Return FiscalReportManagementResult

FiscalReportManagement_Error:
        Err.GetException()
        MsgBox("Error " & Str(ERROR_FiscalReportManagement) & "," & Str(Err.Number) & " " & Err.Description, vbCritical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume FiscalReportManagement_Exit
FiscalReportManagement_Exit:
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Function

    End Function

    Private Function FiscalReportManagement_Xml(ByVal InputFile As XmlReader, ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT

        Dim FiscalReportManagementResult As OPERATION_RESULT
        Dim appMethod As String
        Dim appProperty As String
        Dim AppData As Object
        Dim xmlValue As String
        Dim Finito As Boolean
        Dim ScanParametriCommand As Integer
        Dim FiscalReportManagement_Result As MelreRa.enumEPS_OP_RETVALUE = 0

        Dim OpParameters() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim PrinterIndex As Integer

        Finito = False
        ScanParametriCommand = 0

        On Error GoTo FiscalReportManagement_Xml_Error

        PrinterIndex = InputFileInfo.Printer - 1

        With FiscalReportManagementResult
            .ReceiptResult = 0
        End With
        While InputFile.Read() And FiscalReportManagement_Result = 0
            Application.DoEvents()

            If (InputFile.NodeType = XmlNodeType.Element) Then

                Select Case InputFile.Name

                    Case "printZReport"
                        OpParameters(0) = CType(1, MelreRa.enumEPS_PERIODO)
                        FiscalReportManagement_Result = DirectOcxCommand(PrinterIndex, "opReadTotaleFinanziarioFiscaleGiornaliero", OpParameters)
                        TotaleImportiLetti = CDbl(ReadProperty("LastTotaleImportiLetti"))


                        If InputFile.AttributeCount > 0 Then

                            While InputFile.MoveToNextAttribute

                                If InputFile.Name = "Ope" Then
                                    OpParameters(0) = InputFile.Value
                                End If
                            End While

                            If (FiscalReportManagement_Result = 0) Then
                                FiscalReportManagement_Result = DirectOcxCommand(PrinterIndex, "opZChiusuraFisc", OpParameters)
                                LastRepCode = CLng(ReadProperty("LastOPCode"))
                                LastNumSF = CLng(ReadProperty("LastNumSF"))
                                LastPrnDate = CStr(ReadProperty("LastDate"))
                            End If
                        End If
                        Finito = True


                    Case "printZTotReport"
                        If InputFile.AttributeCount > 0 Then
                            OpParameters(0) = CType(1, MelreRa.enumEPS_PERIODO)
                            FiscalReportManagement_Result = DirectOcxCommand(PrinterIndex, "opReadTotaleFinanziarioFiscaleGiornaliero", OpParameters)
                            TotaleImportiLetti = CDbl(ReadProperty("LastTotaleImportiLetti"))

                            While InputFile.MoveToNextAttribute

                                If InputFile.Name = "Ope" Then
                                    OpParameters(0) = InputFile.Value
                                End If

                            End While

                            If (FiscalReportManagement_Result = 0) Then
                                FiscalReportManagement_Result = DirectOcxCommand(PrinterIndex, "opZTotFinGior", OpParameters)
                                LastRepCode = CLng(ReadProperty("LastOPCode"))
                                LastNumSF = CLng(ReadProperty("LastNumSF"))
                                LastNumSNF = CLng(ReadProperty("LastNumSNF"))
                            End If
                        End If
                        Finito = True

                    Case "printXReport"
                        If InputFile.AttributeCount > 0 Then

                            While InputFile.MoveToNextAttribute

                                If InputFile.Name = "Ope" Then

                                    OpParameters(0) = InputFile.Value
                                End If

                            End While
                            FiscalReportManagement_Result = DirectOcxCommand(PrinterIndex, "opXTotFinGior", OpParameters)
                            LastRepCode = CLng(ReadProperty("LastOPCode"))
                            LastNumSNF = CLng(ReadProperty("LastNumSNF"))
                        End If
                        Finito = True

                    Case "displayText"
                        If InputFile.AttributeCount > 0 Then

                            While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name

                                    Case "Ope"
                                        OpParameters(0) = InputFile.Value

                                    Case "Text"
                                        OpParameters(1) = InputFile.Value

                                End Select
                            End While

                            OpParameters(2) = ""
                            OpParameters(3) = ""
                            FiscalReportManagement_Result = DirectOcxCommand(PrinterIndex, "opMsgVisoreCortesia", OpParameters)
                        End If

                    Case "directIO"
                        'Lancia un comando qualsiasi con la lista degli argomenti specificata
                        If InputFile.AttributeCount > 0 Then
                            For ScanParametriCommand = 0 To 10
                                Me.Name = "Arg" & ScanParametriCommand.ToString
                                OpParameters(ScanParametriCommand) = ""
                            Next ScanParametriCommand

                            While InputFile.MoveToNextAttribute

                                Select Case InputFile.Name

                                    Case "OcxMethod"
                                        appMethod = InputFile.Value

                                    Case Else
                                        For ScanParametriCommand = 0 To 19
                                            Me.Name = "Arg" & ScanParametriCommand.ToString
                                            If InputFile.Name = Me.Name Then
                                                OpParameters(ScanParametriCommand) = InputFile.Value
                                                Exit For
                                            End If
                                        Next ScanParametriCommand
                                End Select
                            End While
                            FiscalReportManagement_Result = DirectOcxCommand(PrinterIndex, appMethod, OpParameters)
                        End If

                    Case "printSetProperty"
                        If InputFile.AttributeCount > 0 Then

                            While InputFile.MoveToNextAttribute

                                Select Case InputFile.Name

                                    Case "OcxProperty"
                                        appProperty = InputFile.Value

                                    Case "SetUpValue"
                                        AppData = InputFile.Value

                                End Select
                            End While
                            SetProperty(appProperty, AppData)
                        End If

                    Case "printReadProperty"
                        If InputFile.AttributeCount > 0 Then

                            While InputFile.MoveToNextAttribute

                                Select Case InputFile.Name

                                    Case "OcxProperty"
                                        xmlValue = InputFile.Value
                                End Select
                            End While
                            If OcxPropertyCounter < 150 Then
                                OcxProperty(OcxPropertyCounter).Name = xmlValue
                                OcxProperty(OcxPropertyCounter).Value = ReadProperty(xmlValue)
                                OcxPropertyCounter += 1
                            End If
                        End If
                End Select

                If (FiscalReportManagement_Result <> 0) Then
                    FiscalReportManagementResult.ReceiptResult = FiscalReportManagement_Result
                    FiscalReportManagementResult.OcxDriverResult = FiscalReportManagement_Result
                    FiscalReportManagementResult.PrinterResult = PrinterCmd.LastEERR
                    Exit While

                End If
            End If

        End While

        If (FiscalReportManagementResult.ReceiptResult = 0 And Finito = False) Then FiscalReportManagementResult.ReceiptResult = 113

        If (FiscalReportManagementResult.ReceiptResult = 0) Then
            If (FiscalReportManagement_Result <> 0) Then
                FiscalReportManagementResult.ReceiptResult = 101
            End If
        End If

        Return FiscalReportManagementResult

FiscalReportManagement_Xml_Error:
        Err.GetException()

        MsgBox("Error " & Str(ERROR_FiscalReportManagement_Xml) & "," & Str(Err.Number) & " " & Err.Description, vbCritical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume FiscalReportManagement_Xml_Exit
FiscalReportManagement_Xml_Exit:
        ConfirmedApplicationExit = True
        Application.Exit()
        If FiscalReportManagementResult.ReceiptResult = 0 Then FiscalReportManagementResult.ReceiptResult = 101
        FiscalReportManagement_Xml = FiscalReportManagementResult
        Exit Function

    End Function


End Class
End Namespace
