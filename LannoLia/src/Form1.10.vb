' Runs command files against fiscal printers driven through an ActiveX control.
' PrinterFiscalDocument checks that the requested printer exists and is installed, then opens its
' port. It then passes an XML file to PrinterFiscalDocument_Xml or a text file to
' PrinterFiscalDocument_Txt, and finishes with FinalCheck. PrinterCommandManagement_Txt runs
' service commands from a text reader it is given. Each command becomes a method name and an Arg
' array for DirectOcxCommand, and the first failure stops processing and is copied into an
' OPERATION_RESULT. Any runtime error shows a message box with the function's code and closes the
' application.
Option Strict Off
Option Explicit On
Imports AxMelreRa.AxMivolixFPControl
Imports System.IO
Imports System.Xml

Namespace LannoLia
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Codes shown first in the error message box, one per function, so a report tells which
    ''' function failed; Str adds a leading space, e.g. " 1013".
    ''' </summary>
    Private Const ERROR_PrinterCommandManagement_Txt As Integer = 1013
	Private Const ERROR_PrinterFiscalDocument As Integer = 1086
	Private Const ERROR_PrinterFiscalDocument_Xml As Integer = 1087
    ''' <summary>
    ''' Reads one command per line, picks the command from the lower-cased first field and runs it
    ''' on the printer. Returns ReceiptResult 0 when every line succeeded, 113 for an unknown
    ''' command word, or the driver code plus the printer's LastEERR when a driver call fails.
    ''' </summary>
    Private Function PrinterCommandManagement_Txt(ByVal InputFile As StreamReader, ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        '
        '***** Declare Local Variables ********************************************************
        '
        Dim TxtCmdLine() As String
        Dim TxtLine As String
        ' Argument slots shared by every line of the file; a slot that a command does not set
        ' keeps the value left by earlier lines.
        Dim Arg(20) As Object
        Dim Result As OPERATION_RESULT
        Dim Printer As Integer
        ' Starts at success, so commands that make no driver call, such as the header or property
        ' set and read, pass the error check after the Select.
        Dim LocOpRes As MelreRa.enumEPS_OP_RETVALUE = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
        Dim FromPage, ToPage, counter As Integer
        Dim PropertyName, PropertyValue As String
        Dim PrinterCase As String
        Dim btime As Integer
        Dim ftime As Integer
        Dim prompt_ As Integer
        Dim outflag As Integer
        Dim FileExport As String
        Dim DgfeForm As SavingDgfeForm
        Dim ByDgfeDates_ As Integer
        Dim DgfeOutput As StreamWriter
        Dim TotalDgfeOutLine As Long, DgfeOutLine As Integer
        Dim DetailLevel As Integer
        Dim FileStatusOutput As StreamWriter
        Dim StatusFileToSend As String
        '
        '***** Gestione Errori ******************************************************************
        '
        On Error GoTo ErrorManagementbutRead
        '
        '**** Initialize local variables *********************************************************
        '
        For counter = 0 To 20
            Arg(counter) = ""
        Next
        ' Printer numbers in the input are 1-based and the driver index is 0-based, so printer 1
        ' becomes index 0.
        Printer = InputFileInfo.Printer - 1
        ' Starts from the PC clock; openDrawer and getDate overwrite it with the printer's
        ' LastDate property.
        LastPrnDate = DateTime.Now
        Result.ReceiptResult = 0
        '
        '****** Read commands from Command file ***************************************************
        '
        TxtLine = InputFile.ReadLine
        ' ReadLine returns Nothing at end of file, and VB compares Nothing as equal to an empty
        ' string. The loop therefore ends at end of file and also at the first empty line, so
        ' lines after a blank one are never run.
        Do While (TxtLine <> "")
            ' Splits on the separator characters into at most 13 fields, and anything past the
            ' twelfth separator stays inside the last field. A command with fewer fields than it
            ' reads raises an index error, which reaches the error handler and ends the
            ' application.
            TxtCmdLine = TxtLine.Split(CType(InputFileSeparator, Char()), 13)
            '
            '***** Execute command ************************************************************
            '
            Select Case TxtCmdLine(0).ToLower
                '
                Case "PrinterCommand".ToLower, "Printer".ToLower
                    '
                Case "displayText".ToLower
                    '
                    '********* Text To Rear Of Printing Unit **********************************************************************
                    '
                    Arg(0) = TxtCmdLine(1)
                    Arg(1) = TxtCmdLine(2)
                    Arg(2) = ""
                    Arg(3) = ""
                    LocOpRes = DirectOcxCommand(Printer, "opMsgVisoreCortesia", Arg)
                Case "openDrawer".ToLower
                    '
                    '********* Open Cash Register *********************************************************************************
                    '
                    Arg(0) = TxtCmdLine(1)
                    LocOpRes = DirectOcxCommand(Printer, "opApriCassetto", Arg)
                    ' The last date and last non-fiscal number are refreshed from control
                    ' properties even when the drawer command failed; the error check only runs
                    ' after the Select.
                    LastPrnDate = ReadProperty("LastDate")
                    LastNumSNF = ReadProperty("LastNumSNF")
                Case "getDate".ToLower
                    '
                    '********** 3.1.0.8 Read Date Time ****************************************************************************
                    '
                    LocOpRes = DirectOcxCommand(Printer, "opReadDataOra", Arg)
                    LastPrnDate = ReadProperty("LastDate")
                Case "directIO".ToLower
                    '
                    '********* Executing OCX Direct I/O ***************************************************************************
                    '
                    FromPage = TxtCmdLine.Length
                    ' Field 1 names the control method and fields 2 onward fill Arg(0) upward.
                    ' With the 13-field split limit at most 11 arguments arrive, matching the
                    ' slots cleared just below; fields directIO, opX, a, b give Arg(0)=a and
                    ' Arg(1)=b.
                    PrinterCase = TxtCmdLine(1)
                    For counter = 0 To 10
                        Name = "Arg" + counter.ToString
                        Arg(counter) = ""
                    Next
                    ' Runs once per field after the method name; with only two fields the upper
                    ' bound is -1 and nothing is copied.
                    For counter = 0 To TxtCmdLine.Length - 3
                        Arg(counter) = TxtCmdLine(counter + 2)
                    Next
                    LocOpRes = DirectOcxCommand(Printer, PrinterCase, Arg)
                Case "printSetProperty".ToLower
                    '
                    '********* Sets property value ********************************************************************************
                    '
                    PropertyName = TxtCmdLine(1)
                    PropertyValue = TxtCmdLine(2)
                    ' The value is passed as the raw text of field 2.
                    SetProperty(PropertyName, PropertyValue)
                Case "printReadProperty".ToLower
                    '
                    '********* Read property value ********************************************************************************
                    '
                    PropertyName = TxtCmdLine(1)
                    ' The property buffer holds 150 entries; once OcxPropertyCounter reaches 150,
                    ' further reads are dropped without an error. The XML reader uses the same
                    ' counter and buffer, so both kinds of file fill one list.
                    If OcxPropertyCounter < 150 Then
                        OcxProperty(OcxPropertyCounter).Name = PropertyName
                        OcxProperty(OcxPropertyCounter).Value = ReadProperty(PropertyName)
                        OcxPropertyCounter = OcxPropertyCounter + 1
                    End If
                Case "queryEjContent".ToLower
                    '
                    '********* Read DgfeBox Content *******************************************************************************
                    '
                    DgfeForm = New SavingDgfeForm
                    ' Fields 1 to 8 must be integers, in the order ByDgfeDates_, prompt_, btime,
                    ' ftime, DetailLevel, outflag, FromPage, ToPage, and field 9 is the export
                    ' file name. A non-numeric field makes CInt fail and goes to the error
                    ' handler.
                    ByDgfeDates_ = CInt(TxtCmdLine(1))
                    prompt_ = CInt(TxtCmdLine(2))
                    btime = CInt(TxtCmdLine(3))
                    ftime = CInt(TxtCmdLine(4))
                    DetailLevel = CInt(TxtCmdLine(5))
                    outflag = CInt(TxtCmdLine(6))
                    FromPage = CInt(TxtCmdLine(7))
                    ToPage = CInt(TxtCmdLine(8))
                    FileExport = TxtCmdLine(9)
                    ' DgfeBox is emptied first so the export holds only lines from this query; the
                    ' progress form is open only while ReadDgfeByDates runs.
                    DgfeBox.Items.Clear()
                    DgfeForm.Show()
                    LocOpRes = ReadDgfeByDates(Printer,
                                                ByDgfeDates_,
                                                btime,
                                                ftime,
                                                DetailLevel,
                                                outflag,
                                                FromPage,
                                                ToPage)
                    DgfeForm.Close()
                    If LocOpRes = 0 Then
                        On Error GoTo ErrorManagementbutRead
                        If Not (FileExport = "") Then
                            ' The export is written only when the read succeeded and a name was
                            ' given, and it overwrites any existing file with one line per DgfeBox
                            ' item. OutputFileInFolder throws for a name that resolves outside the
                            ' output folder, which leads to the error handler.
                            DgfeOutput = File.CreateText(OutputFileInFolder(FileExport))
                            TotalDgfeOutLine = DgfeBox.Items.Count
                            For DgfeOutLine = 0 To TotalDgfeOutLine - 1
                                DgfeOutput.WriteLine(DgfeBox.Items(DgfeOutLine))
                            Next
                            DgfeOutput.Close()
                        End If
                    End If
                Case "queryPrinterStatus".ToLower
                    '
                    '*********** Read Information about last active DGFE and FM ***********************************
                    '
                    DetailLevel = CInt(TxtCmdLine(1))
                    StatusFileToSend = TxtCmdLine(2)
                    'Remove last data
                    PrinterModel = "Not Collected"
                    PrinterSN = "Not Collected"
                    FB_SwVer = "Not Collected"
                    FM_SwVer = "Not Collected"
                    LastState = "Not Collected"
                    DgfeNum = "Not Collected"
                    DgfePerc = "Not Collected"
                    GetPrinterStatus(Printer)
                    GetSerialNumber(Printer, 1)
                    Arg(0) = DetailLevel
                    ' Arg(0) now holds the detail level as an Integer. DGFE usage and number are
                    ' read back only when this command succeeded; otherwise they stay "Not
                    ' Collected", and the status file is still written before the failure stops
                    ' the loop.
                    LocOpRes = DirectOcxCommand(Printer, "opReadDGFEState", Arg)
                    If LocOpRes = 0 Then
                        DgfePerc = ReadProperty("LastDGFEUtil")
                        DgfeNum = ReadProperty("LastDGFENum")
                    End If
                    If StatusFileToSend <> "" Then
                        ' One key=value line per item; Time is the PC clock at the moment of
                        ' writing.
                        FileStatusOutput = File.CreateText(OutputFileInFolder(StatusFileToSend))
                        FileStatusOutput.WriteLine("Time=" & CStr(DateTime.Now))
                        FileStatusOutput.WriteLine("EnvironmentOpSystem=" & OpSystem)
                        FileStatusOutput.WriteLine("LannoLiaVersion=" & LannoLiaVersion)
                        FileStatusOutput.WriteLine("PrinterModel=" & PrinterModel)
                        FileStatusOutput.WriteLine("PrinterSN=" & PrinterSN)
                        FileStatusOutput.WriteLine("FB_SwVer=" & FB_SwVer)
                        FileStatusOutput.WriteLine("FM_SwVer=" & FM_SwVer)
                        FileStatusOutput.WriteLine("PrinterDiag=" & LastState)
                        FileStatusOutput.WriteLine("DgfeNum=" & DgfeNum)
                        FileStatusOutput.WriteLine("DgfePerc=" & DgfePerc)
                        FileStatusOutput.Close()
                    End If
                Case Else
                    ' An unknown command word stops the file with 113; LocOpRes is still success
                    ' here, so that code is not replaced afterwards.
                    Result.ReceiptResult = 113
                    Exit Do
            End Select
            '
            '***** Handling of eventual occured error ************************************************
            '
            If LocOpRes <> MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                Result.ReceiptResult = LocOpRes
                Result.OcxDriverResult = LocOpRes
                Result.PrinterResult = PrinterCmd.LastEERR
                Exit Do
            End If
            TxtLine = InputFile.ReadLine
        Loop
        '
        '***** Set a general OCX Driver Error *********************************************************
        '
        If Result.ReceiptResult = 0 Then
            ' Fallback that reports the generic 101 when LocOpRes failed but no receipt code was
            ' recorded.
            If LocOpRes <> MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then Result.ReceiptResult = 101
        End If
        PrinterCommandManagement_Txt = Result
        Exit Function
        '
        '******************************************************************************************
        '   Generic error management area for Form1.PrinterCommandManagement_Txt Function
        '******************************************************************************************
ErrorManagementbutRead:
        ' Any runtime error ends here, including bad fields, file errors and the exception from
        ' OutputFileInFolder. The error is shown with code 1013 and cleared, and the application
        ' is asked to exit.
        Err.GetException()
        MsgBox("Error " & Str(ERROR_PrinterCommandManagement_Txt) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume LeaveProgram
LeaveProgram:
        ' Marks the exit as confirmed before asking the application to close.
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Function
    End Function

    ''' <summary>
    ''' Joins OutputFilePath and FileName by plain concatenation and throws if the full path falls
    ''' outside the folder that concatenation points into. With OutputFilePath "C:\out\", "rep.txt"
    ''' returns "C:\out\rep.txt", while "..\rep.txt" resolves to "C:\rep.txt" and throws. The
    ''' combined string is returned as built, not the resolved form.
    ''' </summary>
    Private Function OutputFileInFolder(ByVal FileName As String) As String
        Dim Combined As String = OutputFilePath + FileName
        ' Appending "_" makes the last part a file name, so GetDirectoryName yields the folder
        ' where a concatenated name lands. "C:\out\" gives "C:\out", while "C:\out" gives "C:\",
        ' because names then become "C:\out" followed directly by the file name.
        Dim BaseFolder As String = Path.GetDirectoryName(Path.GetFullPath(OutputFilePath + "_"))
        Dim Target As String = Path.GetFullPath(Combined)
        ' The trailing separator stops a sibling such as "C:\output\x" from passing the prefix
        ' test for "C:\out"; the compare ignores case.
        If Not BaseFolder.EndsWith(Path.DirectorySeparatorChar.ToString) Then BaseFolder = BaseFolder + Path.DirectorySeparatorChar
        If Not Target.StartsWith(BaseFolder, StringComparison.OrdinalIgnoreCase) Then
            Throw New UnauthorizedAccessException("Output file is outside the output folder: " & FileName)
        End If
        Return Combined
    End Function

    ''' <summary>
    ''' Checks the printer, opens its port and runs the file through the XML or text reader
    ''' according to FileKind. Returns 100 when no printer or an uninstalled printer is named, or
    ''' the OpenCommunication code when that is non-zero. Otherwise it returns the reader's result,
    ''' which FinalCheck replaces only when the reader returned 0.
    ''' </summary>
    Private Function PrinterFiscalDocument(ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        '
        '********* Declare Local Variables ****************************************************************************************
        '
        Dim Result As OPERATION_RESULT
        Dim Printer As Integer
        Dim InputFile As StreamReader
        Dim Xml As XmlReader
        '
        '********* Gestione Errori ************************************************************************************************
        '
        On Error GoTo ErrorManagementbutRead
        '
        '********* Initialize local variables *************************************************************************************
        '
        Printer = InputFileInfo.Printer - 1
        '
        '********* Check Printer Presence *****************************************************************************************
        '
        If InputFileInfo.Printer = 0 Then
            Result.ReceiptResult = 100
            GoTo LeaveFunction
        End If
        If [Global].Printer(Printer).Installed = False Then
            Result.ReceiptResult = 100
            GoTo LeaveFunction
        End If
        '
        '********* Initialize Communication Port ***********************************************************************************
        '
        Result.ReceiptResult = OpenCommunication(Printer)
        '
        '********* Reading and printing commands from input File If Communication is OK ********************************************
        '
        If Result.ReceiptResult <> _
        0 Then GoTo LeaveFunction
        ' Any FileKind other than XML_FILE is opened as a text file.
        If InputFileInfo.FileKind = FileType.XML_FILE Then
            Xml = New XmlTextReader(InputFileInfo.FilePathAndName)
            ' External resolution is switched off, so DTDs or entities referenced from the file
            ' are not fetched.
            DirectCast(Xml, XmlTextReader).XmlResolver = Nothing
            Result = PrinterFiscalDocument_Xml(Xml, InputFileInfo)
            Xml.Close()
        Else
            InputFile = File.OpenText(InputFileInfo.FilePathAndName)
            Result = PrinterFiscalDocument_Txt(InputFile, InputFileInfo)
            InputFile.Close()
        End If
        '
        '********* Checking Document Result *************************************************************************************
        '
        If Result.ReceiptResult = 0 Then Result = FinalCheck(InputFileInfo, True)
' Early exits for code 100 and port failures land here and return Result as set so far.
LeaveFunction:
        PrinterFiscalDocument = Result
        Exit Function
        '
        '******************************************************************************************
        '   Generic error management area for Form1.PrinterFiscalDocument Function
        '******************************************************************************************
ErrorManagementbutRead:
        ' Same handling as in the text command function, with code 1086. Errors raised inside
        ' PrinterFiscalDocument_Xml are caught by that function's own handler first.
        Err.GetException()
        MsgBox("Error " & Str(ERROR_PrinterFiscalDocument) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume LeaveProgram
LeaveProgram:
        ConfirmedApplicationExit = True
        Application.Exit()
        Exit Function
    End Function
    ''' <summary>
    ''' Walks the XML forward-only, treating each element name as a command and its attributes as
    ''' parameters, and stops at the first driver failure. Elements with names not listed are
    ''' ignored. Returns 0, the failing driver code with LastEERR, 113 for an unrecognised Document
    ''' value, or 101.
    ''' </summary>
    Private Function PrinterFiscalDocument_Xml(ByVal InputFile As XmlReader, _
        ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        '
        '********* Declare Local Variables ****************************************************************************************
        '
        Dim OcxMethod As String
        Dim PropertyName As String, PropertyValue As Object, Document As String
        Dim counter As Integer
        ' Slots are shared by all elements in the file and only some commands reset them, so a
        ' left-out attribute takes the last value written to that slot. For example, a displayText
        ' without Ope sends the previous Arg(0).
        Dim Arg(20) As Object
        Dim Result As OPERATION_RESULT
        Dim Printer As Integer
        Dim LocOpRes As MelreRa.enumEPS_OP_RETVALUE = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
        Dim Flags As String
        '
        '********* Gestione Errori ************************************************************************************************
        '
        On Error GoTo ErrorManagementbutRead
        '
        '********* Initialize local variables *************************************************************************************
        '
        For counter = 0 To 20
            Arg(counter) = ""
        Next
        Printer = InputFileInfo.Printer - 1
        Result.ReceiptResult = 0
        '
        '********* Reading and printing commands from input File If Communication is OK ********************************************
        '
        LastPrnDate = DateTime.Now
        ' Read returns False at end of document. DoEvents lets the form handle messages between
        ' nodes, and a failed LocOpRes leaves through the error check below before this condition
        ' is tested again.
        Do While InputFile.Read And LocOpRes = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
            Application.DoEvents()
            ' Only start tags are acted on; text, comments and end tags are passed over.
            If InputFile.NodeType = XmlNodeType.Element Then
                Select Case InputFile.Name
                    Case "printerFiscalDocument", "Printer"
                    Case "displayText"
                        '
                        '********* Text To Rear Of Printing Unit **********************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                    Case "Text"
                                        Arg(1) = InputFile.Value
                                End Select
                            Loop
                            Arg(2) = ""
                            Arg(3) = ""
                            LocOpRes = DirectOcxCommand(Printer, "opMsgVisoreCortesia", Arg)
                        End If
                    Case "openDrawer"
                        '
                        '********* Open Cash Register *********************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                End Select
                            Loop
                            LocOpRes = DirectOcxCommand(Printer, "opApriCassetto", Arg)
                            LastPrnDate = ReadProperty("LastDate")
                            LastNumSNF = ReadProperty("LastNumSNF")
                        End If
                    ' Needs no attributes; Arg is passed as left by earlier elements.
                    Case "getDate"
                        '
                        '********** 3.1.0.8 Read Date Time ****************************************************************************
                        '
                        LocOpRes = DirectOcxCommand(Printer, "opReadDataOra", Arg)
                        LastPrnDate = ReadProperty("LastDate")
                    ' Clears Arg(0) to Arg(19), then sets the method from OcxMethod and puts each
                    ' ArgN attribute into slot N. OcxMethod="opX" with Arg2="5" calls opX with
                    ' only slot 2 set. Arg(20) is neither cleared nor filled here, and without an
                    ' OcxMethod attribute the method from an earlier directIO element is reused.
                    Case "directIO"
                        '
                        '********* Executing OCX Direct I/O ***************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            '
                            '********* Clearing Old Fiscal Printer Command Parameters *************************************************
                            '
                            For counter = 0 To 19
                                Name = "Arg" + counter.ToString
                                Arg(counter) = ""
                            Next
                            Do While InputFile.MoveToNextAttribute()
                                Select Case InputFile.Name
                                    Case "OcxMethod"
                                        OcxMethod = InputFile.Value
                                    Case Else
                                        ' Attributes named Arg0 to Arg19 fill the matching slot,
                                        ' and other names are ignored.
                                        For counter = 0 To 19
                                            Name = "Arg" + counter.ToString
                                            If InputFile.Name = Name Then
                                                Arg(counter) = InputFile.Value
                                                Exit For
                                            End If
                                        Next
                                End Select
                            Loop
                            LocOpRes = DirectOcxCommand(Printer, OcxMethod, Arg)
                        End If
                    ' Without an OcxProperty or SetUpValue attribute, the name or value from an
                    ' earlier element is reused, because both locals live for the whole document.
                    Case "printSetProperty"
                        '
                        '********* Sets property value ********************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "OcxProperty"
                                        PropertyName = InputFile.Value
                                    Case "SetUpValue"
                                        PropertyValue = InputFile.Value
                                End Select
                            Loop
                            SetProperty(PropertyName, PropertyValue)
                        End If
                    Case "printReadProperty"
                        '
                        '********* Read property value ********************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "OcxProperty"
                                        PropertyName = InputFile.Value
                                End Select
                            Loop
                            ' Same 150-entry cap and shared counter as in the text command reader.
                            If OcxPropertyCounter < 150 Then
                                OcxProperty(OcxPropertyCounter).Name = PropertyName
                                OcxProperty(OcxPropertyCounter).Value = ReadProperty(PropertyName)
                                OcxPropertyCounter = OcxPropertyCounter + 1
                            End If
                        End If
                    Case "beginFiscalDocument"
                        '
                        '********* Beginning Fiscal Printing **************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            ' Amount and Kind default to "0" when absent, and Arg(3) is always
                            ' sent as "0". Amount is parsed by CDbl under the current culture and
                            ' is also kept in InvoiceTotal, so "12.50" may not read as 12.5 where
                            ' the decimal separator is a comma. A non-numeric value goes to the
                            ' error handler.
                            Arg(1) = "0"
                            Arg(2) = "0"
                            Arg(3) = "0"
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                    Case "Amount"
                                        InvoiceTotal = CDbl(InputFile.Value)
                                        Arg(1) = InvoiceTotal
                                    Case "Kind"
                                        Arg(2) = InputFile.Value
                                End Select
                            Loop
                            '
                            '//////// Print Fiscal Receipt //////////
                            '
                            LocOpRes = DirectOcxCommand(Printer, "opBeginFiscalDocument", Arg)
                        End If
                    ' This command and printNormal map Ope, Font and Text to the same three slots
                    ' and call the same driver method.
                    Case "printFiscalDocumentLine"
                        '
                        '********* Print a line inside a document *********************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                    Case "Font"
                                        Arg(1) = InputFile.Value
                                    Case "Text"
                                        Arg(2) = InputFile.Value
                                End Select
                            Loop
                            LocOpRes = DirectOcxCommand(Printer, "opDatiSNoFisc", Arg)
                        End If
                    Case "printNormal"
                        '
                        '********* Print a text inside a document *********************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                    Case "Font"
                                        Arg(1) = InputFile.Value
                                    Case "Text"
                                        Arg(2) = InputFile.Value
                                End Select
                            Loop
                            LocOpRes = DirectOcxCommand(Printer, "opDatiSNoFisc", Arg)
                        End If
                    Case "printFiscalDocAmount"
                        '
                        '********* Print Document Amount ******************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            ' Only Ope is read; Arg(1) is reset to "0" before each call.
                            Arg(1) = "0"
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                End Select
                            Loop
                            LocOpRes = DirectOcxCommand(Printer, "opPrintTotalAmountFiscalDocument", Arg)
                        End If
                    Case "endFiscalDocument"
                        '
                        '********* Ending Fiscal Printing *****************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            ' Conf "true" in any letter case sends 0, and any other value sends 1;
                            ' without Conf the slot keeps the string "0". For example, Conf="True"
                            ' sends 0 and Conf="false" sends 1.
                            Arg(1) = "0"
                            Arg(2) = "0"
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                    Case "Conf"
                                        Flags = InputFile.Value.ToString
                                        If Flags.ToLower = "true" Then
                                            Arg(1) = 0
                                        Else
                                            Arg(1) = 1
                                        End If
                                End Select
                            Loop
                            LocOpRes = DirectOcxCommand(Printer, "opEndFiscalDocument", Arg)
                        End If
                    Case "printFiscalDocument"
                        '
                        '********* Print Fiscal Document ******************************************************************************
                        '
                        If InputFile.AttributeCount > 0 Then
                            ' Number defaults to "0".
                            Arg(1) = "0"
                            Arg(2) = "0"
                            Do While InputFile.MoveToNextAttribute
                                Select Case InputFile.Name
                                    Case "Ope"
                                        Arg(0) = InputFile.Value
                                    Case "Document"
                                        Document = InputFile.Value.ToLower
                                    Case "Number"
                                        Arg(1) = InputFile.Value
                                End Select
                            Loop
                            '
                            '********* Print invoice or return Receipt ********************************************************************
                            '
                            Select Case Document
                                Case "invoice"
                                    LocOpRes = DirectOcxCommand(Printer, "opFattura", Arg)
                                Case "receipt"
                                    LocOpRes = DirectOcxCommand(Printer, "opRicFiscale", Arg)
                                Case Else
                                    LocOpRes = CType(113, MelreRa.enumEPS_OP_RETVALUE)
                            End Select
                        End If
                End Select
                '
                '************* Handling of eventual occured error ***************************************************************
                '
                If LocOpRes <> MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                    ' A failure jumps past the 101 fallback straight to the return, with the
                    ' driver code in both result fields and LastEERR as the printer code.
                    Result.ReceiptResult = LocOpRes
                    Result.OcxDriverResult = LocOpRes
                    Result.PrinterResult = PrinterCmd.LastEERR
                    GoTo LeaveFunction
                End If
            End If
        Loop
        '
        '********* Set a generic Ocx Driver Error *********************************************************************************
        '
        If Result.ReceiptResult = 0 Then
            ' Fallback that reports the generic 101 when LocOpRes failed but no receipt code was
            ' recorded.
            If LocOpRes <> MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then Result.ReceiptResult = 101
        End If
LeaveFunction:
        PrinterFiscalDocument_Xml = Result
        Exit Function
        '
        '******************************************************************************************
        '   Generic error management area for Form1.PrinterFiscalDocument_Xml Function
        '******************************************************************************************
ErrorManagementbutRead:
        ' Unlike the other two handlers, this one also returns a result: 101 unless a code was
        ' already recorded, so the caller sees a failure while the application is closing. Code
        ' 1087 in the message identifies this function.
        Err.GetException()
        MsgBox("Error " & Str(ERROR_PrinterFiscalDocument_Xml) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume LeaveProgram
LeaveProgram:
        ConfirmedApplicationExit = True
        Application.Exit()
        If Result.ReceiptResult = 0 Then Result.ReceiptResult = 101
        PrinterFiscalDocument_Xml = Result
        Exit Function
    End Function

End Class
End Namespace
