' Drives a non-fiscal print job on a selected printer from a command file. NonFiscalManagement
' checks that the printer number refers to an installed device, opens communication, runs
' InitialCheck, passes the opened file to the XML or text parser, and then runs FinalCheck; each
' stage runs only while ReceiptResult is still zero. NonFiscalManagement_Xml walks the XML nodes
' in document order. It maps each recognized element and its attributes into a shared 21-slot
' parameter array, passes that array to DirectOcxCommand, and stops at the first nonzero driver
' result. On a runtime error, both functions show a message box and ask the application to exit.
Imports System.xml
Imports System.Management
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.IO
Imports System.Runtime.InteropServices
Imports LannoLia.Global

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '=========================================================================================================================  

    '-----------------------------------------------------------------------------
    ''OcxFunction - used by xml files

    '=============================================================================
    '              G E S T I O N E   O P E R A Z I O N E   N O N   F I S C A L E
    '=============================================================================
    Private Function NonFiscalManagement(ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        'Choice the operating procedure by kind of file
        Dim InputXmlFile As XmlReader
        Dim InputTxtFile As StreamReader

        ' InputFileInfo.Printer is one-based and 0 means no printer, so Printer = 1 gives index 0;
        ' when Printer is 0 the index would be -1, but it is never used because ReceiptResult
        ' becomes 100 first and every later stage is skipped.
        Dim currentPrinter As Integer = InputFileInfo.Printer - 1

        ' Any runtime error in this function, including an out-of-range index into Printer, jumps
        ' to the handler that reports the error and ends the application.
        On Error GoTo PrinterNotInstalled

        ' The zero case is tested before Printer(currentPrinter) is indexed, so the array is never
        ' read at -1.
        If InputFileInfo.Printer = 0 Then
            NonFiscalManagement.ReceiptResult = 100 'printer not installed
        Else
            If Printer(currentPrinter).Installed = False Then
                NonFiscalManagement.ReceiptResult = 100 'printer not installed 
            End If
        End If

        'Stabilisce la comunicazione con il misuratore fiscale 
        If NonFiscalManagement.ReceiptResult = 0 Then
            ' OpenCommunication's return code becomes the receipt result; a nonzero value skips
            ' the initial check, the parsing and the final check.
            NonFiscalManagement.ReceiptResult = OpenCommunication(currentPrinter)
        End If

        'Initial Check
        If NonFiscalManagement.ReceiptResult = 0 Then
            ' InitialCheck replaces the whole result structure, not only ReceiptResult, so its
            ' other fields come through to the caller unchanged unless a later stage overwrites
            ' them.
            NonFiscalManagement = InitialCheck(InputFileInfo, False)
        End If

        'Stabilisce il tipo di file da elaborare
        If NonFiscalManagement.ReceiptResult = 0 Then
            ' Only XML_FILE selects the XML parser; any other FileKind value is opened and parsed
            ' as plain text.
            If (InputFileInfo.FileKind = FileType.XML_FILE) Then
                'XML_FILE 
                InputXmlFile = New XmlTextReader(InputFileInfo.FilePathAndName)
                ' The parser's returned structure fully replaces the current result, so its
                ' ReceiptResult decides whether FinalCheck runs.
                NonFiscalManagement = NonFiscalManagement_Xml(InputXmlFile, InputFileInfo)
                InputXmlFile.Close()
            Else
                'TXT_FILE - procedure by old versione compatibility
                InputTxtFile = File.OpenText(InputFileInfo.FilePathAndName)
                NonFiscalManagement = NonFiscalManagement_Txt(InputTxtFile, InputFileInfo)
                InputTxtFile.Close()
            End If
        End If

        'Final Check
        If NonFiscalManagement.ReceiptResult = 0 Then
            ' FinalCheck runs only after parsing returned a zero ReceiptResult, and its result
            ' becomes the function's return value.
            NonFiscalManagement = FinalCheck(InputFileInfo, True)
        End If
        ' Exit Function keeps the normal path from falling into the error labels below.
        Exit Function

PrinterNotInstalled:
        ' The message combines this routine's own error constant with the runtime error number and
        ' description, so the failing routine can be told apart from others that show the same
        ' dialog.
        MsgBox("Error " & Str(ERROR_NonFiscalManagement_Global) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' Resume clears the active error state and continues at Terminate, which is reached only
        ' from the handler.
        Resume Terminate

Terminate:
        ' The flag is set before Application.Exit is requested; the function then returns whatever
        ' result was in place when the error occurred.
        ConfirmedApplicationExit = True
        Application.Exit()
    End Function

    '-----------------------------------------------------------------------------
    ' FE: Legge il file Xml selezionando il tipo di componente (XML/SCRIPTING/TESTO)
    ' IN:  
    '      BYVAL Inputfile As XmlReader apertura del file Xml
    '           InputFileInfo As INPUT_FILE_COMMAND indica dove posizionarsi
    ' OUT: Codice di errore
    '-----------------------------------------------------------------------------
    Private Function NonFiscalManagement_Xml(ByVal InputFile As System.Xml.XmlReader, _
                                                     ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        ' ErrCode is reused below only as a slot index while parsing directIO arguments, not as an
        ' error code.
        Dim ErrCode As Integer
        Dim DirectIoMethod As String
        Dim OcxPropertyName As String
        Dim OcxPropertySetUpValue As Object
        Dim OcxPropertyReadName As String
        Dim position As Integer
        ' Records whether a non-fiscal document is open on the device, so printNormal can open one
        ' itself when no beginNonFiscal came first.
        Dim isBegined As Boolean
        Dim ocxResult As MelreRa.enumEPS_OP_RETVALUE

        ' One array of 21 slots is shared by every command in the file, and values persist between
        ' elements; for example, a Font given on one printNormal is sent again by a later
        ' printNormal that omits Font.
        Dim OcxParData() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        ErrCode = 0
        isBegined = False

        Dim actualTagLocation As String
        Dim actualAttributeLocation As String

        'Inizializzazione variabili
        On Error GoTo TerminateWithError
        ocxResult = 0
        NonFiscalManagement_Xml.ReceiptResult = 0
        ' Zero-based printer index passed to every driver call in this function.
        position = InputFileInfo.Printer - 1

        ' Reads nodes until the document ends; the Exit While after each element also leaves as
        ' soon as a command returns nonzero.
        While InputFile.Read() And ocxResult = 0
            ' DoEvents lets the form keep processing messages while a long file is sent to the
            ' printer.
            Application.DoEvents()
            '=======================================
            'La riga corrente contiene un tag iniziale
            '---------------------------------------
            If InputFile.NodeType = XmlNodeType.Element Then
                actualTagLocation = InputFile.Name
                Select Case actualTagLocation
                    Case "beginNonFiscal"
                        ' A beginNonFiscal with no attributes sends no command and leaves
                        ' isBegined unchanged.
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                End Select
                            End While
                            ocxResult = DirectOcxCommand(position, "opIniSNoFisc", OcxParData)
                            isBegined = True
                        End If

                    Case "printNormal"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                    Case "Font"
                                        OcxParData(1) = InputFile.Value
                                    Case "Text"
                                        OcxParData(2) = InputFile.Value
                                End Select
                            End While
                            ' When a file contains printNormal lines without a beginNonFiscal, the
                            ' first one sends opIniSNoFisc using the same slots, and every one
                            ' then sends opDatiSNoFisc.
                            If Not isBegined Then
                                ocxResult = DirectOcxCommand(position, "opIniSNoFisc", OcxParData)
                                isBegined = True
                            End If
                            ' The data line is sent only if the implicit open, when it ran,
                            ' returned zero.
                            If ocxResult = 0 Then
                                ocxResult = DirectOcxCommand(position, "opDatiSNoFisc", OcxParData)
                            End If
                        End If

                    Case "endNonFiscal"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                End Select
                            End While
                            ocxResult = DirectOcxCommand(position, "opEndSNoFisc", OcxParData)
                            ' Clearing the flag makes the next printNormal open a new document on
                            ' its own.
                            isBegined = False
                        End If

                    Case "printDuplicateReceipt"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                End Select
                            End While
                            ocxResult = DirectOcxCommand(position, "opRistampaScontr", OcxParData)
                        End If

                    Case "beginTraining"
                        ' Both training elements send opProgFlag with slot 0 set to 1; slot 1 is 1
                        ' here and 0 in endTraining. These integers stay in the shared slots for
                        ' later commands that do not overwrite them.
                        OcxParData(0) = (1)
                        OcxParData(1) = (1)

                        ocxResult = DirectOcxCommand(position, "opProgFlag", OcxParData)

                    Case "endTraining"
                        OcxParData(0) = (1)
                        OcxParData(1) = (0)
                        ocxResult = DirectOcxCommand(position, "opProgFlag", OcxParData)

                    Case "displayText"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                    Case "Text"
                                        OcxParData(1) = InputFile.Value
                                End Select
                            End While
                            ' Slots 2 and 3 are blanked so that values left by earlier commands,
                            ' such as a printNormal Text, are not passed with the display message.
                            OcxParData(2) = ""
                            OcxParData(3) = ""
                            ocxResult = DirectOcxCommand(position, "opMsgVisoreCortesia", OcxParData)
                        End If

                    Case "openDrawer"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                End Select
                            End While
                            ocxResult = DirectOcxCommand(position, "opApriCassetto", OcxParData)
                            ' The device's last date and last non-fiscal number are read into
                            ' shared fields right after the drawer call, even if that call
                            ' returned nonzero; a value CLng cannot convert raises an error that
                            ' goes to the handler.
                            LastPrnDate = CStr(ReadProperty("LastDate"))
                            LastNumSNF = CLng(ReadProperty("LastNumSNF"))
                        End If

                    Case "printBarCode"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                    Case "Pos"
                                        OcxParData(1) = InputFile.Value
                                    Case "Width"
                                        OcxParData(2) = InputFile.Value
                                    Case "Height"
                                        OcxParData(3) = InputFile.Value
                                    Case "Hri"
                                        ' The text position is turned into a numeric code, and any
                                        ' unrecognized value becomes 0; if Hri is absent, slot 4
                                        ' keeps whatever an earlier element left there.
                                        Select Case InputFile.Value
                                            Case "ABOVE"
                                                OcxParData(4) = (1)
                                            Case "BELOW"
                                                OcxParData(4) = (2)
                                            Case "TWICE"
                                                OcxParData(4) = (3)
                                            Case Else
                                                OcxParData(4) = (0)
                                        End Select
                                    Case "Font"
                                        ' FontB gives 1, FontC gives 2, and any other font name
                                        ' gives 0.
                                        Select Case InputFile.Value
                                            Case "FontB"
                                                OcxParData(5) = (1)
                                            Case "FontC"
                                                OcxParData(5) = (2)
                                            Case Else
                                                OcxParData(5) = (0)
                                        End Select
                                    Case "Tipo"
                                        ' An unrecognized barcode type falls back to the same code
                                        ' as CODE39 (4).
                                        Select Case InputFile.Value
                                            Case "UPC-A"
                                                OcxParData(8) = (0)
                                            Case "UPC-E"
                                                OcxParData(8) = (1)
                                            Case "EAN13"
                                                OcxParData(8) = (2)
                                            Case "EAN-8"
                                                OcxParData(8) = (3)
                                            Case "CODE39"
                                                OcxParData(8) = (4)
                                            Case "ITF"
                                                OcxParData(8) = (5)
                                            Case "CODABAR"
                                                OcxParData(8) = (6)
                                            Case "CODE93"
                                                OcxParData(8) = (72)
                                            Case "CODE128"
                                                OcxParData(8) = (73)
                                            Case Else
                                                OcxParData(8) = (4)
                                        End Select
                                    Case "Text"
                                        OcxParData(9) = InputFile.Value
                                End Select
                            End While
                            'VALUES NOT USED, IN THE COMPATIBILE PRINT BARCODE
                            OcxParData(6) = "0"
                            OcxParData(7) = "0"
                            ' The extended barcode call receives slots 0 to 9: operator, position,
                            ' width, height, text-position code, font code, the two fixed zero
                            ' strings, type code and text.
                            ocxResult = DirectOcxCommand(position, "opPrintBarcodeExtended", OcxParData)
                        End If

                    Case "printGraphicCoupon"
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "Ope"
                                        OcxParData(0) = InputFile.Value
                                    Case "GraphicFile"
                                        ' GraphicFile is not a local variable, so its value
                                        ' remains after this element and is reused by a later
                                        ' printGraphicCoupon that omits the attribute.
                                        GraphicFile = InputFile.Value
                                End Select
                            End While
                            ' The coupon image is activated first, and printing is attempted only
                            ' if activation returned zero.
                            ocxResult = GraphicCouponActivation(position, OcxParData(0), GraphicFile)
                            If ocxResult = 0 Then
                                ocxResult = GraphicCouponPrinting(position, OcxParData(0), GraphicFile)
                            End If
                        End If

                    Case "directIO"
                        'DirectIO for old Ocx version with limited number of functions (Optional)
                        If InputFile.AttributeCount > 0 Then
                            ' Slots 0 to 10 are reset to empty strings before this element's
                            ' arguments are read.
                            ErrCode = 0
                            Do
                                Name = "Arg" + ErrCode.ToString
                                OcxParData(ErrCode) = ("") 'Initialize param
                                ErrCode = ErrCode + 1
                            Loop While ErrCode <= 10
                            ' Every attribute other than OcxMethod is compared with Arg0 through
                            ' Arg19, and the first match selects the slot; for example, Arg3="X"
                            ' puts X in slot 3. Attributes that match no name are ignored.
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "OcxMethod"
                                        DirectIoMethod = InputFile.Value
                                    Case Else
                                        ErrCode = 0
                                        Do
                                            Name = "Arg" + ErrCode.ToString
                                            If InputFile.Name = Name Then
                                                OcxParData(ErrCode) = InputFile.Value
                                                Exit Do
                                            End If
                                            ErrCode = ErrCode + 1
                                        Loop While ErrCode <= 19
                                End Select
                            End While
                            ' The method name read from the file is passed as is, so any driver
                            ' method can be called from the file with the collected slots.
                            ocxResult = DirectOcxCommand(position, DirectIoMethod, OcxParData)
                        End If

                    Case "printSetProperty"
                        'Set Ocx Property
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "OcxProperty"
                                        OcxPropertyName = InputFile.Value
                                    Case "SetUpValue"
                                        OcxPropertySetUpValue = InputFile.Value
                                End Select
                            End While
                            ' Setting a property does not change ocxResult, so a failed set does
                            ' not stop the loop.
                            SetProperty(OcxPropertyName, OcxPropertySetUpValue)
                        End If

                    Case "printReadProperty"
                        'Read Ocx Property
                        If InputFile.AttributeCount > 0 Then
                            While InputFile.MoveToNextAttribute
                                actualAttributeLocation = InputFile.Name
                                Select Case actualAttributeLocation
                                    Case "OcxProperty"
                                        OcxPropertyReadName = InputFile.Value
                                End Select
                            End While

                            ' At most 150 property reads are stored in the shared OcxProperty
                            ' table; further printReadProperty elements are skipped without
                            ' notice.
                            If OcxPropertyCounter < 150 Then
                                OcxProperty(OcxPropertyCounter).Name = OcxPropertyReadName
                                OcxProperty(OcxPropertyCounter).Value = ReadProperty(OcxPropertyReadName)
                                OcxPropertyCounter = OcxPropertyCounter + 1
                            End If
                        End If
                End Select
                ' After each element, a nonzero driver result is copied into the receipt and
                ' driver fields, the printer's own last error is taken from PrinterCmd.LastEERR,
                ' and parsing stops.
                If ocxResult <> 0 Then
                    NonFiscalManagement_Xml.ReceiptResult = ocxResult
                    NonFiscalManagement_Xml.OcxDriverResult = ocxResult
                    NonFiscalManagement_Xml.PrinterResult = PrinterCmd.LastEERR
                    Exit While
                End If
            End If
        End While

        ' If the driver result is nonzero while ReceiptResult is still zero, 101 is stored so the
        ' caller never sees success.
        If NonFiscalManagement_Xml.ReceiptResult = 0 Then
            If ocxResult <> 0 Then
                NonFiscalManagement_Xml.ReceiptResult = 101
            End If
        End If

        Exit Function

TerminateWithError:
        ' Reports this routine's error constant together with the runtime error number and
        ' description.
        MsgBox("Error " & Str(ERROR_NonFiscalManagement_Xml) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume Terminate

Terminate:
        ConfirmedApplicationExit = True
        Application.Exit()
        ' Application.Exit returns to this code, so this line still runs and turns a zero result
        ' into 101, which tells the caller that the job failed.
        If NonFiscalManagement_Xml.ReceiptResult = 0 Then NonFiscalManagement_Xml.ReceiptResult = 101
    End Function

End Class
End Namespace
