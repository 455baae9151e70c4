' Runs the fiscal-printer checks around a processed command and writes its reply file.
' InitialCheck checks the printer slot, opens communication and reads the printer status string,
' then maps the receipt state in LastState(3) to a numeric result, and may clear a leftover
' receipt through DirectOcxCommand. FinalCheck does not open communication; it rereads the status,
' reports a receipt left open, may resolve it, and warns about paper from LastState(0). TextFilter
' stars letters of a few Italian keywords in a text, and CreateOutputFile writes the XML or text
' reply and waits for it to appear on disk. Every function reports a runtime error in a message
' box showing its own error constant, then asks the application to exit.
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.Xml

Imports LannoLia.[Global]

Namespace LannoLia
Partial Public Class Form1
    Inherits Form

#Region "Const declaration"
    ''' <summary>
    ''' Error codes shown as the first number in each error message box, before Err.Number; 1020 to
    ''' 1023 belong to InitialCheck, FinalCheck, TextFilter and CreateOutputFile in that order.
    ''' </summary>
    Private Const ERROR_InitialCheck As Integer = 1020
    Private Const ERROR_FinalCheck As Integer = 1021
    Private Const ERROR_TextFilter As Integer = 1022
    Private Const ERROR_CreateOutputFile As Integer = 1023

    ''' <summary>
    ''' Seconds CreateOutputFile keeps polling for the new file, measured as a difference of Timer
    ''' readings, which count seconds since midnight.
    ''' </summary>
    Private Const FILE_TIMEOUT As Double = 2.5
#End Region

#Region "Function"

    ''' <summary>
    ''' ReceiptResult 0 means the printer is ready; 100 means no printer or not installed, 101 a
    ''' communication, status or configuration failure, and 102 to 106 a receipt state. Only when
    ''' OpRequest and MsgBoxEnabled are both true does it prompt and try to clear states 102, 104
    ''' and 106, and drop 105 to 0.
    ''' </summary>
    Private Function InitialCheck(ByVal InputFileInfo As INPUT_FILE_COMMAND,
                                  ByVal OpRequest As Boolean) As OPERATION_RESULT
        ' Any runtime error jumps to the handler at the end, which reports it and requests exit;
        ' the function still returns the fields set up to that point.
        On Error GoTo ERR_InitialCheck

        Dim PrinterIndex As Integer
        Dim OcxResponseCode As MelreRa.enumEPS_OP_RETVALUE

        ' Printer numbers are 1-based and 0 means none; 0 is tested first, so the ElseIf never
        ' indexes Printer(-1).
        PrinterIndex = InputFileInfo.Printer - 1
        InitialCheck.ReceiptResult = 0

        If InputFileInfo.Printer = 0 Then
            InitialCheck.ReceiptResult = 100
        ElseIf Not Printer(PrinterIndex).Installed Then
            InitialCheck.ReceiptResult = 100
        End If

        If InitialCheck.ReceiptResult = 0 Then

            ' The return of OpenCommunication becomes ReceiptResult as it is, so any nonzero code
            ' passes through unchanged and the status is never read.
            InitialCheck.ReceiptResult = OpenCommunication(PrinterIndex)

            If InitialCheck.ReceiptResult = 0 Then

                'GETTING PRINTER STATUS
                '----------------------
                OcxResponseCode = GetPrinterStatus(PrinterIndex)

                ' GetPrinterStatus fills LastState, which the Select below reads; on failure the
                ' driver code and PrinterCmd.LastEERR are kept for the caller.
                If OcxResponseCode <> 0 Then

                    InitialCheck.ReceiptResult = 101
                    InitialCheck.OcxDriverResult = OcxResponseCode
                    InitialCheck.PrinterResult = PrinterCmd.LastEERR

                Else

                    ' "1" is the only state accepted without a code; "4" and "6" both give 105,
                    ' and any character not listed leaves 0.
                    Select Case LastState(3)
                        '---------------
                        '1^ car di stato
                        '---------------

                        Case "0"
                            InitialCheck.ReceiptResult = 102

                        Case "1"
                            ' Configuration runs once per printer; a failed attempt leaves
                            ' Configured false, so the next call tries again.
                            If Not Printer(PrinterIndex).Configured Then
                                ' The whole result is replaced, so OcxDriverResult and
                                ' PrinterResult come from ConfigPrinter.
                                InitialCheck = ConfigPrinter(PrinterIndex)
                                Printer(PrinterIndex).Configured = InitialCheck.ReceiptResult = 0
                                ' Any configuration failure is reported as 101, whatever code
                                ' ConfigPrinter gave.
                                If Not Printer(PrinterIndex).Configured Then InitialCheck.ReceiptResult = 101
                            End If

                        Case "2"
                            InitialCheck.ReceiptResult = 103
                        Case "3"
                            InitialCheck.ReceiptResult = 104
                        Case "4"
                            InitialCheck.ReceiptResult = 105
                        Case "5"
                            InitialCheck.ReceiptResult = 106
                        Case "6"
                            InitialCheck.ReceiptResult = 105

                    End Select

                    ' Without a prompt-enabled operation request, the state code is returned as it
                    ' is, 105 included.
                    If InitialCheck.ReceiptResult <> 0 And MsgBoxEnabled And OpRequest = True Then
                        Select Case InitialCheck.ReceiptResult

                            'RECEIPT ALREADY OPEN
                            '---------------------
                            Case 102
                                ' Argument array for DirectOcxCommand, 21 elements; element 0 is
                                ' set to 1 before each command, and elements 1 to 5 are filled
                                ' only for opPaymentLight.
                                Dim LightMessage As Object() = {"",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                ""}
                                LightMessage(0) = 1
                                ' OK forces closure through opPaymentLight with the
                                ' IMPOSED_CLOSURE text; Cancel voids the receipt and then re-reads
                                ' LastPrnDate and LastNumSF through ReadProperty.
                                If MsgBox(Messages.PREVIOUS_REC_OPEN(Language),
                                          vbExclamation + vbOKCancel + vbMsgBoxSetForeground) = vbOK Then
                                    LightMessage(1) = Messages.IMPOSED_CLOSURE(Language)
                                    LightMessage(2) = 0
                                    LightMessage(3) = 0
                                    LightMessage(4) = 0
                                    LightMessage(5) = 1
                                    OcxResponseCode = DirectOcxCommand(PrinterIndex, "opPaymentLight", LightMessage)
                                Else
                                    OcxResponseCode = DirectOcxCommand(PrinterIndex, "opVoidTot", LightMessage)
                                    LastPrnDate = ReadProperty("LastDate")
                                    LastNumSF = ReadProperty("LastNumSF")
                                End If

                                ' If the command fails, 102 stays, so the caller still sees the
                                ' receipt as open.
                                If OcxResponseCode = 0 Then
                                    InitialCheck.ReceiptResult = 0
                                End If

                            ' State 103 has no recovery here and is returned unchanged.
                            Case 103

                                '---------------------------------------
                                '   PAYMENT IN PROGRESS 
                                '---------------------------------------
                            Case 104
                                ' Same choice as for 102, with the unfinished-payment message.
                                Dim LightMessage As Object() = {"",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                ""}
                                LightMessage(0) = 1
                                If MsgBox(Messages.PREVIOUS_PAYMENT_NOT_COMPLETED(Language),
                                          vbExclamation + vbOKCancel + vbMsgBoxSetForeground) = vbOK Then
                                    LightMessage(1) = Messages.IMPOSED_CLOSURE(Language)
                                    LightMessage(2) = 0
                                    LightMessage(3) = 0
                                    LightMessage(4) = 0
                                    LightMessage(5) = 1
                                    OcxResponseCode = DirectOcxCommand(PrinterIndex, "opPaymentLight", LightMessage)
                                Else
                                    OcxResponseCode = DirectOcxCommand(PrinterIndex, "opVoidTot", LightMessage)
                                    LastPrnDate = ReadProperty("LastDate")
                                    LastNumSF = ReadProperty("LastNumSF")
                                End If


                                If OcxResponseCode = 0 Then
                                    InitialCheck.ReceiptResult = 0
                                End If

                            ' With prompts allowed, 105 counts as ready.
                            Case 105
                                InitialCheck.ReceiptResult = 0


                            ' No choice is offered: after the warning the receipt is always
                            ' voided.
                            Case 106
                                MsgBox(Messages.PREV_NEG_AMOUNT(Language), vbExclamation + vbMsgBoxSetForeground)
                                Dim LightMessage As Object() = {"",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                "",
                                                                ""}
                                LightMessage(0) = 1
                                OcxResponseCode = DirectOcxCommand(PrinterIndex, "opVoidTot", LightMessage)
                                LastPrnDate = ReadProperty("LastDate")
                                LastNumSF = ReadProperty("LastNumSF")

                                If OcxResponseCode = 0 Then
                                    InitialCheck.ReceiptResult = 0
                                End If

                        End Select

                    End If

                End If
            End If

        End If

        Exit Function

        ' Resume clears the error state and jumps to the exit label, which sets
        ' ConfirmedApplicationExit before calling Application.Exit.
        ERR_InitialCheck:

        MsgBox("Error " & Str(ERROR_InitialCheck) & "," & Str(Err.Number) & " " & Err.Description,
               vbCritical + vbMsgBoxSetForeground)
        Err.Clear()
        Resume EXIT_InitialCheck

        EXIT_InitialCheck:

        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Rereads the status through the PrinterIndex derived from Printer, without the installed
    ''' check or OpenCommunication. With ReceiptStatusRequest, an open state gives 108 to 111 or
    ''' 105, and with MsgBoxEnabled it is closed or voided; paper warnings are shown in either case.
    ''' StatusResult is set to ReceiptResult before returning.
    ''' </summary>
    Private Function FinalCheck(ByVal InputFileInfo As INPUT_FILE_COMMAND,
                                ByVal ReceiptStatusRequest As Boolean) As OPERATION_RESULT
        Dim PrinterIndex As Integer
        Dim OcxResponseCode As MelreRa.enumEPS_OP_RETVALUE
        ' One argument array serves every branch; only one branch runs per call.
        Dim LightMessage As Object() = {"",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        "",
                                        ""}

        On Error GoTo ERR_FinalCheck

        PrinterIndex = InputFileInfo.Printer - 1

        FinalCheck.ReceiptResult = 0

        OcxResponseCode = GetPrinterStatus(PrinterIndex)

        If OcxResponseCode <> 0 Then

            FinalCheck.ReceiptResult = 101
            FinalCheck.OcxDriverResult = OcxResponseCode
            FinalCheck.PrinterResult = PrinterCmd.LastEERR

        Else

            ' Same state characters as in InitialCheck but with codes for the current receipt: "0"
            ' gives 108 where InitialCheck gives 102, "3" gives 110 and "5" gives 111; "1" is not
            ' listed and leaves 0.
            Select Case LastState(3)
                '---------------
                '1^ car di stato
                '---------------

                Case "0"
                    If ReceiptStatusRequest Then
                        FinalCheck.ReceiptResult = 108

                        If MsgBoxEnabled Then
                            LightMessage(0) = 1
                            If MsgBox(Messages.CURR_RECEIPT_OPEN(Language),
                                      vbExclamation + vbOKCancel + vbMsgBoxSetForeground) = vbOK Then
                                LightMessage(1) = Messages.IMPOSED_CLOSURE(Language)
                                LightMessage(2) = 0
                                LightMessage(3) = 0
                                LightMessage(4) = 0
                                LightMessage(5) = 1
                                OcxResponseCode = DirectOcxCommand(PrinterIndex, "opPaymentLight", LightMessage)
                            Else
                                OcxResponseCode = DirectOcxCommand(PrinterIndex, "opVoidTot", LightMessage)
                                LastPrnDate = ReadProperty("LastDate")
                                LastNumSF = ReadProperty("LastNumSF")
                                ' Only the void path clears FiscalTotal; the forced closure leaves
                                ' the accumulator as it is.
                                FiscalTotal = 0    'CLEAR ACCUMULATOR
                            End If

                            If OcxResponseCode = 0 Then FinalCheck.ReceiptResult = 0
                        End If
                    End If

                ' An open non-fiscal document is closed with opEndSNoFisc after the message, with
                ' no choice offered.
                Case "2"
                    If ReceiptStatusRequest Then
                        FinalCheck.ReceiptResult = 109

                        If MsgBoxEnabled Then
                            MsgBox(Messages.CURR_NOT_FISCAL_OPEN(Language),
                                   vbExclamation + vbMsgBoxSetForeground)
                            LightMessage(0) = 1
                            OcxResponseCode = DirectOcxCommand(PrinterIndex, "opEndSNoFisc", _
                                                               LightMessage)
                            If OcxResponseCode = 0 Then FinalCheck.ReceiptResult = 0
                        End If
                    End If

                Case "3"

                    If ReceiptStatusRequest Then
                        FinalCheck.ReceiptResult = 110

                        If MsgBoxEnabled Then
                            LightMessage(0) = 1
                            If MsgBox(Messages.CURR_PAYMENT_NOT_CLOSED(Language),
                                      vbExclamation + vbOKCancel + vbMsgBoxSetForeground) = vbOK Then
                                LightMessage(1) = Messages.IMPOSED_CLOSURE(Language)
                                LightMessage(2) = 0
                                LightMessage(3) = 0
                                LightMessage(4) = 0
                                LightMessage(5) = 1
                                OcxResponseCode = DirectOcxCommand(PrinterIndex, "opPaymentLight", LightMessage)
                            Else
                                OcxResponseCode = DirectOcxCommand(PrinterIndex, "opVoidTot", LightMessage)
                                LastPrnDate = ReadProperty("LastDate")
                                LastNumSF = ReadProperty("LastNumSF")
                                FiscalTotal = 0    'CLEAR ACCUMULATOR
                            End If

                            If OcxResponseCode = 0 Then FinalCheck.ReceiptResult = 0

                        End If
                    End If

                Case "4"
                    ' 105 is kept here, unlike the prompt path of InitialCheck, which clears it.
                    If ReceiptStatusRequest Then FinalCheck.ReceiptResult = 105
                Case "5"
                    ' State 5 is always voided when prompts are enabled, but unlike states 0 and 3
                    ' FiscalTotal is not cleared.
                    If ReceiptStatusRequest Then
                        FinalCheck.ReceiptResult = 111

                        If MsgBoxEnabled Then
                            MsgBox(Messages.CURR_REC_NEG_AMOUNT(Language),
                                   vbExclamation + vbMsgBoxSetForeground)
                            LightMessage(0) = 1
                            OcxResponseCode = DirectOcxCommand(PrinterIndex, "opVoidTot", LightMessage)
                            LastPrnDate = ReadProperty("LastDate")
                            LastNumSF = ReadProperty("LastNumSF")
                            If OcxResponseCode = 0 Then FinalCheck.ReceiptResult = 0
                        End If

                    End If

                Case "6"
                    If ReceiptStatusRequest Then FinalCheck.ReceiptResult = 105

            End Select

            ' Paper state gives only warnings and never changes the result; "2" warns only if
            ' MsgNearToEndPaperEnabled is also set, and both run whatever ReceiptStatusRequest is.
            Select Case LastState(0)
                '2^ car di stato
                '---------------

                Case "2"
                    If MsgBoxEnabled And MsgNearToEndPaperEnabled Then MsgBox(Messages.PAPER_NEAR_TO_END_MSG(Language), _
                                                                              vbExclamation + vbMsgBoxSetForeground)
                    '-----------------------------------------------------------------
                Case "3"
                    If MsgBoxEnabled Then MsgBox(Messages.PAPER_END_MSG(Language), _
                                                 vbExclamation + vbMsgBoxSetForeground)
            End Select

        End If

        ' StatusResult copies the final code, 101 included.
        FinalCheck.StatusResult = FinalCheck.ReceiptResult

        Exit Function

        ERR_FinalCheck:

        MsgBox("Error " & Str(ERROR_FinalCheck) & "," & Str(Err.Number) & " " & Err.Description,
               vbCritical + vbMsgBoxSetForeground)
        Err.Clear()
        Resume EXIT_FinalCheck

        EXIT_FinalCheck:

        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

    ''' <summary>
    ''' Replaces the last letter of each keyword found with "*", keeping case and non-letters. For
    ''' example, "Totale: 5" becomes "Total*: 5".
    ''' </summary>
    Private Function TextFilter(ByVal inputText As String) As String
        Dim aParam(4) As String

        On Error GoTo ERR_TextFilter

        aParam(0) = "totale"
        aParam(1) = "sconto"
        aParam(2) = "importo"
        aParam(3) = "contante"

        Dim convertedText As String
        Dim myChar As String
        Dim myTextParam As String
        Dim maskedText As String

        Dim i As Integer
        Dim ii As Integer
        Dim ix As Integer
        Dim j As Integer
        Dim k As Integer

        Dim scan_text As String
        Dim scan_mask As String

        ' The lowercase copy is used only for matching; output characters come from inputText, so
        ' their case is kept.
        convertedText = inputText.ToLower

        'CREAZIONE DELLA MASCHERA PER LE PAROLE CHIAVE
        'rimuove solo lettere senza spazi etc.
        scan_text = ""
        scan_mask = ""
        maskedText = ""

        ' Only a to z count as letters; digits, spaces, punctuation and accented letters get "0".
        ' "Totale: 5" gives scan_text "totale" and scan_mask "111111000", so keywords also match
        ' across spaces, as in "TOT ALE".
        For j = 0 To inputText.Length - 1
            myChar = convertedText(j)
            If Asc(myChar) >= Asc("a") And Asc(myChar) <= Asc("z") Then
                scan_text = scan_text & myChar
                scan_mask = scan_mask & "1"
            Else
                scan_mask = scan_mask & "0"
            End If
        Next

        'SCANSIONE DELLA STRINGA CON LA MASCHERA
        'Elimina la parola chiave
        For k = 0 To 3
            ' A keyword longer than all the letters together is skipped.
            If scan_text.Length >= aParam(k).Length Then
                ' Each replacement swaps one character for one, so scan_text keeps its length and
                ' the bound, computed once, stays valid.
                For ii = 0 To scan_text.Length - aParam(k).Length
                    myTextParam = scan_text.Substring(ii, aParam(k).Length)
                    If myTextParam = aParam(k) Then
                        ' Only the last letter of the match becomes "*": "totale" turns into
                        ' "total*". Later keywords cannot match across a star, so order matters;
                        ' "importotale" becomes "import*tale" and "totale" is then not found.
                        scan_text = scan_text.Substring(0, ii + aParam(k).Length - 1) & "*" & scan_text.Substring(ii + aParam(k).Length)
                        ' Letters right after the match that repeat the keyword's last letter are
                        ' starred too, with existing stars skipped: "importooo" becomes
                        ' "import***". The scan stops at the first other letter.
                        For i = ii + aParam(k).Length To scan_text.Length - 1
                            If scan_text(i) = aParam(k)(aParam(k).Length - 1) Then
                                scan_text = scan_text.Substring(0, i) & "*" & scan_text.Substring(i + 1)
                            ElseIf scan_text(i) = "*" Then
                                Continue For
                            Else
                                Exit For
                            End If
                        Next i
                    End If
                Next ii
            End If
        Next

        ' ix walks scan_text in step with each "1" in the mask; because lengths were kept, each
        ' letter position maps back to its place in inputText.
        ix = 0
        For i = 0 To scan_mask.Length - 1
            If scan_mask(i) = "1" Then
                If scan_text(ix) = "*" Then
                    maskedText = maskedText & "*"
                Else
                    maskedText = maskedText & inputText(i)
                End If

                ix = ix + 1
            Else
                maskedText = maskedText & inputText(i)
            End If
        Next
        ' Empty input skips every loop and returns an empty string.
        Return maskedText

        ' Same handler as the other functions: report, set ConfirmedApplicationExit, request exit.
        ERR_TextFilter:

        MsgBox("Error " & Str(ERROR_TextFilter) & "," & Str(Err.Number) & " " & Err.Description,
               vbCritical + vbMsgBoxSetForeground)
        Err.Clear()
        Resume EXIT_TextFilter

        EXIT_TextFilter:

        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    ''' <summary>
    ''' Writes the reply for the command as XML or text through the format helpers. It returns True
    ''' only if Dir$ finds the file within FILE_TIMEOUT seconds.
    ''' </summary>
    Private Function CreateOutputFile(ByVal InputFileInfo As INPUT_FILE_COMMAND,
                                      ByVal OutputFileKeyword As String,
                                      ByVal ProcessResult As OPERATION_RESULT) As Boolean
        ' UnicodeEncoding with default settings writes UTF-16 little-endian with a byte order
        ' mark; it is used only for XML, since File.CreateText writes UTF-8.
        Dim NewEncoding As New UnicodeEncoding

        On Error GoTo ERR_CreateOutputFile

        Dim fOutput As StreamWriter
        Dim nameOutputFile As String
        Dim responseByOs As String
        Dim exeTime As Double
        Dim deltaTime As Double
        Dim OutputXmlFile As XmlWriter

        If InputFileInfo.FileKind = FileType.XML_FILE Then  'XML

            ' The XML reply name adds "Out" in front: "Cmd1.xml" becomes "OutCmd1.xml".
            nameOutputFile = "Out" & InputFileInfo.FileName

            OutputXmlFile = New XmlTextWriter(OutputFilePath & nameOutputFile, NewEncoding)
            CreateOutputFile_Xml(OutputXmlFile, OutputFileKeyword, InputFileInfo.Printer, ProcessResult)
            ' Closing the writer right after the helper flushes the content before the existence
            ' check below.
            OutputXmlFile.Close()
        Else    'TXT

            ' The text reply name drops the last three characters and adds "Out", so "Cmd1.txt"
            ' becomes "Cmd1.Out"; a name shorter than three characters throws and goes to the
            ' handler.
            nameOutputFile = InputFileInfo.FileName.Substring(0, InputFileInfo.FileName.Length - 3) & "Out"
            fOutput = File.CreateText(OutputFilePath & nameOutputFile)
            CreateOutputFile_Txt(fOutput, OutputFileKeyword, InputFileInfo.Printer, ProcessResult)
            fOutput.Close()
        End If

        ' Timer gives fractional seconds since midnight; it is the start of the wait.
        exeTime = Microsoft.VisualBasic.DateAndTime.Timer()

        ' Dir$ returns the bare file name on a match and an empty string otherwise; the loop polls
        ' without pausing until the names are equal or more than FILE_TIMEOUT seconds have passed.
        responseByOs = Dir$(OutputFilePath & nameOutputFile, FileAttribute.Normal)
        Do While responseByOs <> nameOutputFile
            responseByOs = Dir$(OutputFilePath & nameOutputFile, FileAttribute.Normal)
            deltaTime = DateAndTime.Timer - exeTime
            If deltaTime > FILE_TIMEOUT Then Exit Do
        Loop

        ' False means the file was not seen within the timeout; the function does not retry.
        If responseByOs = nameOutputFile Then
            Return True
        Else
            Return False
        End If

        ' Reports the error like the others, but unlike them it does not set
        ' ConfirmedApplicationExit before Application.Exit.
        ERR_CreateOutputFile:

        MsgBox("Error " & Str(ERROR_CreateOutputFile) & "," & Str(Err.Number) & " " & Err.Description,
               vbCritical + vbMsgBoxSetForeground)
        Err.Clear()
        Resume EXIT_CreateOutputFile

        EXIT_CreateOutputFile:

        Application.Exit()
    End Function
#End Region

End Class
End Namespace
