' Runs printer command files, written as plain text lines or XML elements, by turning each command
' into a call on the printer control through DirectOcxCommand, into property reads and writes, or
' into helper routines. PrinterCommandManagement checks the printer index, opens communication,
' picks the XML or text reader by file kind, and calls FinalCheck only when everything before it
' succeeded. Each reader runs commands in file order and stops at the first failing operation,
' copying the driver code and the printer's last error into the OPERATION_RESULT. Data is also
' passed through shared form fields such as LastPrnDate, OcxProperty and DgfeBox. Any runtime
' error shows a message box and makes the application exit.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports System.IO
Imports MelreRa

Namespace LannoLia
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shown in the error message box so a report can be traced back to this routine; the other
	''' routines use 1011 and 1012.
	''' </summary>
	Private Const ERROR_NonFiscalManagement_Txt As Integer = 1010
	Private Function NonFiscalManagement_Txt(ByVal InputFile As StreamReader, ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT   'CHANGED 16/02/2010
		'
		' Purpose:
		'       To search for a Non Fiscal Receipt execution command inside the command input file in TEXT format
		'
		' Input parameters:
		'       -> InputFileInfo    (variable containing the information about the input file)
		'
		' Returned value:
		'       <- Result          (variable containing the operation result returned by all the printer interfaces)
		'
		Dim riga As String
		Dim temp() As String
		Dim Result As OPERATION_RESULT
		Dim Ope As enumEPS_OP_RETVALUE = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS

		' Twenty-one argument slots are shared by every command in the file and are not cleared
		' between commands, so a slot that a command does not set keeps the value from an earlier
		' line.
		Dim ArgLine() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
		' Tracks whether a non-fiscal receipt is open, so that printNormal can open one on its own
		' when no beginNonFiscal line came first.
		Dim IsNonFiscalStarted As Boolean
		Dim PrinterId As Integer

		Dim i As Integer
		Dim NumberOfArguments As Integer

		Dim ControlString As String
		Dim OcxPropertyToSet As String
		Dim OcxPropertyValue As Object
		Dim OcxPropertyToRead As String

		IsNonFiscalStarted = False
		On Error GoTo ERR_NonFiscalManagement_Txt

		' The file numbers printers from 1, while the driver and the Printer array are indexed
		' from 0.
		PrinterId = InputFileInfo.Printer - 1
		Result.ReceiptResult = 0

		riga = InputFile.ReadLine
		' VB compares Nothing as equal to "", so the loop ends at the first blank line as well as
		' at the end of the stream.
		Do While riga <> ""
			' With a limit of 13, a line yields at most 13 fields, and any further separators stay
			' inside the last field.
			temp = riga.Split(InputFileSeparator, 13)
			Select Case temp(0).ToLower
				Case "beginNonFiscal".ToLower
					ArgLine(0) = temp(1)
					Ope = DirectOcxCommand(PrinterId, "opIniSNoFisc", ArgLine)
					IsNonFiscalStarted = True
				Case "printNormal".ToLower
					ArgLine(0) = temp(1)
					ArgLine(1) = temp(2)
					ArgLine(2) = temp(3)
					' The opening call receives the printNormal arguments already placed in
					' ArgLine(0) to ArgLine(2); the data line is sent only if that opening call
					' succeeded.
					If IsNonFiscalStarted = False Then
						Ope = DirectOcxCommand(PrinterId, "opIniSNoFisc", ArgLine)
						IsNonFiscalStarted = True
					End If
					If Ope = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
						Ope = DirectOcxCommand(PrinterId, "opDatiSNoFisc", ArgLine)
					End If
				Case "endNonFiscal".ToLower
					ArgLine(0) = temp(1)
					Ope = DirectOcxCommand(PrinterId, "opEndSNoFisc", ArgLine)
					' Clearing the flag means a later printNormal opens a new receipt by itself.
					IsNonFiscalStarted = False
				Case "printDuplicateReceipt".ToLower
					ArgLine(0) = temp(1)
					Ope = DirectOcxCommand(PrinterId, "opRistampaScontr", ArgLine)

					'PAY ATTENTION... opRistampaScontr WORKS ONLY ON OLD REVISION FIRMWARES (THE NEW ONES USE opReqRistamponeScontrino)

				Case "beginTraining".ToLower
					ArgLine(0) = 1 ' 1=Enable training mode
					ArgLine(1) = 1 ' 1=Print training header and footer
					Ope = DirectOcxCommand(PrinterId, "opProgFlag", ArgLine)
				Case "endTraining".ToLower
					ArgLine(0) = 1 ' 1=Enable training mode
					ArgLine(1) = 0 ' 0=Disable training mode
					Ope = DirectOcxCommand(PrinterId, "opProgFlag", ArgLine)
				Case "printerNonFiscal".ToLower, "Printer".ToLower
					' Nope... just go on...
				Case "displayText".ToLower
					ArgLine(0) = temp(1)
					ArgLine(1) = temp(2)
					ArgLine(2) = ""
					ArgLine(3) = ""
					Ope = DirectOcxCommand(PrinterId, "opMsgVisoreCortesia", ArgLine)
				Case "openDrawer".ToLower
					ArgLine(0) = temp(1)
					Ope = DirectOcxCommand(PrinterId, "opApriCassetto", ArgLine)
					' Refreshes the shared date and non-fiscal counter from the control after the
					' drawer command, even when that command failed.
					LastPrnDate = ReadProperty("LastDate")
					LastNumSNF = ReadProperty("LastNumSNF")
				Case "printBarCode".ToLower
					ArgLine(0) = temp(1)
					ArgLine(1) = temp(2)
					ArgLine(2) = temp(3)
					ArgLine(3) = temp(4)
					' Fields 1 to 8 must all be present, or the index error goes to the handler
					' and the application exits. Unknown words fall back to 0 for the HRI position
					' and font, and to 4 for the type. For example, the fields BELOW, FontB and
					' EAN13 give 2, 1 and 2.
					Select Case temp(5)     '--> HRI (Human Readable Interpretation) Char. Position
						Case "ABOVE"
							ArgLine(4) = 1
						Case "BELOW"
							ArgLine(4) = 2
						Case "TWICE"
							ArgLine(4) = 3
						Case Else
							ArgLine(4) = 0
					End Select
					Select Case temp(6)     '--> HRI (Human Readable Interpretation) Char. Font
						Case "FontB"
							ArgLine(5) = 1
						Case "FontC"
							ArgLine(5) = 2
						Case Else
							ArgLine(5) = 0
					End Select
					Select Case temp(7)     '--> Bar Code Type
						Case "UPC-A"
							ArgLine(8) = 0
						Case "UPC-E"
							ArgLine(8) = 1
						Case "EAN13"
							ArgLine(8) = 2
						Case "EAN-8"
							ArgLine(8) = 3
						Case "CODE39"
							ArgLine(8) = 4
						Case "ITF"
							ArgLine(8) = 5
						Case "CODABAR"
							ArgLine(8) = 6
						Case "CODE93"
							ArgLine(8) = 72
						Case "CODE128"
							ArgLine(8) = 73
						Case "CODE128"
							ArgLine(8) = 73
						Case Else
							ArgLine(8) = 4
					End Select
					ArgLine(9) = temp(8)        '--> Bar Code (Data)
					' Slots 6 and 7 always go out as "0"; the type goes in slot 8 and the data in
					' slot 9.
					ArgLine(6) = "0"
					ArgLine(7) = "0"
					Ope = DirectOcxCommand(PrinterId, "opPrintBarcodeExtended", ArgLine)
				Case "printGraphicCoupon".ToLower
					ArgLine(0) = temp(1)
					GraphicFile = temp(2)
					Ope = GraphicCouponActivation(PrinterId, ArgLine(0), GraphicFile)
					' Printing is tried only when activation returned 0, which is the success
					' value; otherwise the non-zero activation code stops the loop below.
					If Ope = 0 Then
						Ope = GraphicCouponPrinting(PrinterId, ArgLine(0), GraphicFile)
					End If
				Case "directIO".ToLower
					NumberOfArguments = temp.Length
					ControlString = temp(1)
					' Eleven slots are cleared because the 13-field split leaves at most 11
					' arguments after the command word and the method name.
					For i = 0 To 10
						ArgLine(i) = ""
					Next
					' Copies the fields after the method name into the slots from 0 upward. For
					' example, a line with 5 fields (directIO, method, a, b, c) gives an upper
					' bound of 5-3=2, so a, b and c land in slots 0 to 2.
					For i = 0 To temp.Length - 3
						ArgLine(i) = temp(i + 2)
					Next i
					Ope = DirectOcxCommand(PrinterId, ControlString, ArgLine)
				Case "printSetProperty".ToLower
					OcxPropertyToSet = temp(1)
					OcxPropertyValue = temp(2)
					SetProperty(OcxPropertyToSet, OcxPropertyValue)
				Case "printReadProperty".ToLower
					OcxPropertyToRead = temp(1)
					' read from control
					If OcxPropertyCounter < 150 Then
						OcxProperty(OcxPropertyCounter).Name = OcxPropertyToRead
						OcxProperty(OcxPropertyCounter).Value = ReadProperty(OcxPropertyToRead)
						OcxPropertyCounter = OcxPropertyCounter + 1
					End If
				Case Else
					' An unknown command word stops processing with code 113 and leaves the driver
					' and printer result fields untouched.
					Result.ReceiptResult = 113
					Exit Do
			End Select
			' Commands that never set Ope leave it at success, because any earlier failure has
			' already left the loop.
			If Ope <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
				Result.ReceiptResult = Ope
				Result.OcxDriverResult = Ope
				Result.PrinterResult = PrinterCmd.LastEERR
				Exit Do
			End If
			riga = InputFile.ReadLine
		Loop

		' Code 101 applies only when an operation failed but no other receipt code was stored.
		If Result.ReceiptResult = 0 Then
			If Ope <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
				Result.ReceiptResult = 101
			End If
		End If

		NonFiscalManagement_Txt = Result
		Exit Function
' The error handler shows the routine's code, the VB error number and its description, then goes
' to the exit label.
ERR_NonFiscalManagement_Txt:
		Dim excp As System.Exception
		excp = Err.GetException
		MsgBox("Error " & Str(ERROR_NonFiscalManagement_Txt) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
		Err.Clear()
		Resume EXIT_NonFiscalManagement_Txt
EXIT_NonFiscalManagement_Txt:
		'Added 01/03/2010
		'Abort execution
		ConfirmedApplicationExit = True
		' The flag is set before Application.Exit so that the exit can be told apart from a user
		' closing the form.
		Application.Exit()
		Exit Function
	End Function

	Private Const ERROR_PrinterCommandManagement As Integer = 1011
	Private Function PrinterCommandManagement(ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
		'
		' Purpose:
		'       To execute the commands contained in the input file associated with the INPUT_FILE_COMMAND structure
		'
		' Input parameters:
		'       -> InputFileInfo    (variable containing the information about the input file)
		'
		' Returned value:
		'       <- Result          (variable containing the operation result returned by all the printer interfaces)
		'
		Dim Result As OPERATION_RESULT
		Dim PrinterId As Integer
		' The index is only used after the Printer = 0 test below, so the ElseIf never reads
		' Printer(-1).
		PrinterId = InputFileInfo.Printer - 1
		On Error GoTo ERR_PrinterCommandManagement

		' Do input file check and actions
		If InputFileInfo.Printer = 0 Then
			Result.ReceiptResult = 100
		ElseIf Printer(PrinterId).Installed = False Then
			Result.ReceiptResult = 100
		End If
		' Open output files
		If Result.ReceiptResult = 0 Then
			' A non-zero result from opening communication skips both reading and FinalCheck.
			Result.ReceiptResult = OpenCommunication(PrinterId)
		End If
		' Print the commands contained into the input file
		' (previously the driver must be opened)
		If Result.ReceiptResult = 0 Then
			' Both readers get an already opened file and close it after they return; if one of
			' them raises an error, the handler runs and the file is not closed here.
			If InputFileInfo.FileKind = FileType.XML_FILE Then
				Dim ReceiptToPrint As XmlReader
				' With XmlResolver set to Nothing, external references such as DTDs are not
				' fetched while the command file is parsed.
				ReceiptToPrint = New XmlTextReader(InputFileInfo.FilePathAndName) With {.XmlResolver = Nothing}
				Result = PrinterCommandManagement_Xml(ReceiptToPrint, InputFileInfo)
				ReceiptToPrint.Close()
			Else
				Dim InputFile As StreamReader
				InputFile = File.OpenText(InputFileInfo.FilePathAndName)
				Result = PrinterCommandManagement_Txt(InputFile, InputFileInfo)
				InputFile.Close()
			End If
		End If
		If Result.ReceiptResult = 0 Then
			' FinalCheck replaces the whole result, so its codes take the place of the zero result
			' from the reader.
			Result = FinalCheck(InputFileInfo, True)
		End If
		PrinterCommandManagement = Result
		Exit Function
ERR_PrinterCommandManagement:
		Dim excp As System.Exception
		excp = Err.GetException
		MsgBox("Error " & Str(ERROR_PrinterCommandManagement) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
		Err.Clear()
		Resume EXIT_PrinterCommandManagement
EXIT_PrinterCommandManagement:
		'Added 01/03/2010
		'Abort execution
		ConfirmedApplicationExit = True
		Application.Exit()
		Exit Function
	End Function

	Private Function OutputFileFullPath(ByVal OutputFileName As String) As String
		' Builds the full path of an output file and keeps it inside the output folder
		Dim BaseFolder As String = Path.GetDirectoryName(Path.GetFullPath(OutputFilePath & "_"))
		If Not BaseFolder.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
			BaseFolder = BaseFolder & Path.DirectorySeparatorChar
		End If
		Dim FullName As String = Path.GetFullPath(OutputFilePath & OutputFileName)
		' A name such as ..\x.txt resolves to C:\x.txt, which fails this prefix test. The
		' IOException then reaches the caller's On Error handler.
		If Not FullName.StartsWith(BaseFolder, StringComparison.OrdinalIgnoreCase) Then
			Throw New IOException("Output file name is outside the output folder: " & OutputFileName)
		End If
		Return FullName
	End Function

	Private Const ERROR_PrinterCommandManagement_Xml As Integer = 1012
	Private Function PrinterCommandManagement_Xml(ByVal InputFile As XmlReader, ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
		'
		' Purpose:
		'       To search for a printer command inside the command input file in XML format
		'
		' Input parameters:
		'       -> InputFileInfo    (variable containing the information about the input file)
		'
		' Returned value:
		'       <- Result          (variable containing the operation result returned by all the printer interfaces)
		'
		Dim Result As OPERATION_RESULT
		Dim Ope As enumEPS_OP_RETVALUE = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
		Dim Com As Integer

		Dim OcxMethod As String
		Dim OcxPropertyToSet As String
		Dim OcxPropertyToRead As String
		Dim SetUpValue As Object


		Dim DataType As Integer


		Dim stDay As Integer
		Dim stMonth As Integer
		Dim stYear As Integer
		Dim endDay As Integer
		Dim endMonth As Integer
		Dim endYear As Integer


		Dim PrinterId, Arg0 As Integer
		Dim StatusArg0 As Integer
		Dim DgfeForm As SavingDgfeForm
		Dim FileXmlNumerato As Long

		Dim fout1 As IO.StreamWriter

		' Same shared argument slots as in the text reader; only directIO clears them before use.
		Dim ArgLine() As Object = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

		Dim FileName As String
		Dim StatusFileName As String
		Dim i As Integer


		On Error GoTo ERR_PrinterCommandManagement_Xml
		Com = 0
		PrinterId = InputFileInfo.Printer - 1

		Result.ReceiptResult = 0

		' Starting value, which drawer and date commands later replace with the printer's date.
		LastPrnDate = DateTime.Now

		' Print the current receipt
		Do While Not (InputFile.Read = False) And Ope = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS
			' Keeps the form responsive while a long file runs; the loop condition also stops
			' reading once Ope holds a failure.
			Application.DoEvents()
			' Only element start nodes carry commands. Text, end tags and other nodes are skipped,
			' and an unknown element name does nothing.
			If InputFile.NodeType = XmlNodeType.Element Then
				Select Case InputFile.Name

					Case "Printer"
					Case "displayText"
						' An element with no attributes is ignored here, so no command is sent for
						' it.
						If InputFile.AttributeCount > 0 Then
							While InputFile.MoveToNextAttribute
								Select Case InputFile.Name
									Case "Ope"
										ArgLine(0) = InputFile.Value
									Case "Text"
										ArgLine(1) = InputFile.Value
								End Select
							End While
							ArgLine(2) = ""
							ArgLine(3) = ""
							Ope = DirectOcxCommand(PrinterId, "opMsgVisoreCortesia", ArgLine)

						End If
					Case "openDrawer"
						If InputFile.AttributeCount > 0 Then
							While InputFile.MoveToNextAttribute
								Select Case InputFile.Name
									Case "Ope"
										ArgLine(0) = InputFile.Value
								End Select
							End While
							Ope = DirectOcxCommand(PrinterId, "opApriCassetto", ArgLine)
							LastPrnDate = ReadProperty("LastDate")
							LastNumSNF = ReadProperty("LastNumSNF")
						End If
					Case "getDate"
						' Unlike the other commands, getDate needs no attributes; it reuses
						' whatever ArgLine holds and refreshes LastPrnDate.
						Ope = DirectOcxCommand(PrinterId, "opReadDataOra", ArgLine)
						LastPrnDate = ReadProperty("LastDate")
					Case "directIO"
						If InputFile.AttributeCount > 0 Then
							' Clears slots 0 to 19 so that only the Arg attributes of this element
							' reach the driver.
							DataType = 0
							Do
								Name = "Arg" & DataType.ToString
								ArgLine(DataType) = ""
								DataType = DataType + 1
							Loop Until DataType > 19
							While InputFile.MoveToNextAttribute
								Select Case InputFile.Name
									Case "OcxMethod"
										OcxMethod = InputFile.Value
									Case Else
										' Attribute ArgN goes to slot N. For example, Arg0="1"
										' Arg2="5" gives slots {"1","","5",""...}; names outside
										' Arg0 to Arg19 are ignored.
										For DataType = 0 To 19
											Name = "Arg" & DataType.ToString
											If InputFile.Name = Name Then
												ArgLine(DataType) = InputFile.Value
												Exit For
											End If
										Next DataType
								End Select
							End While
							' OcxMethod is not reset between elements, so a directIO with no
							' OcxMethod attribute calls the method named by an earlier element.
							Ope = DirectOcxCommand(PrinterId, OcxMethod, ArgLine)
						End If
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
							' Attribute values reach SetProperty as strings; a missing attribute
							' reuses the value from an earlier element in the same file.
							SetProperty(OcxPropertyToSet, SetUpValue)
						End If
					Case "printReadProperty"
						If InputFile.AttributeCount > 0 Then
							While InputFile.MoveToNextAttribute
								Select Case InputFile.Name
									Case "OcxProperty"
										OcxPropertyToRead = InputFile.Value
								End Select
							End While
							' Read from control
							If OcxPropertyCounter < 150 Then
								' Same 150-entry limit on the shared property table as in the text
								' reader.
								OcxProperty(OcxPropertyCounter).Name = OcxPropertyToRead
								OcxProperty(OcxPropertyCounter).Value = ReadProperty(OcxPropertyToRead)
								OcxPropertyCounter = OcxPropertyCounter + 1
							End If
						End If
					Case "queryEjContent"
						If InputFile.AttributeCount > 0 Then
							DgfeForm = New SavingDgfeForm
							' FileName is reset for each element, so leaving out the fileName
							' attribute reads the journal without saving it. The numeric
							' attributes are converted implicitly, so a non-numeric value goes to
							' the error handler.
							FileName = ""
							While InputFile.MoveToNextAttribute
								Select Case InputFile.Name
									Case "Ope"
										Arg0 = InputFile.Value
									Case "DataType"
										DataType = InputFile.Value
									Case "stDay"
										stDay = InputFile.Value
									Case "stMonth"
										stMonth = InputFile.Value
									Case "stYear"
										stYear = InputFile.Value
									Case "endDay"
										endDay = InputFile.Value
									Case "endMonth"
										endMonth = InputFile.Value
									Case "endYear"
										endYear = InputFile.Value
									Case "fileName"
										FileName = InputFile.Value
								End Select
							End While
							' The list is emptied before the read, so the saved file holds only
							' what the list contains after this query.
							DgfeBox.Items.Clear()
							DgfeForm.Show()
							' The progress form is shown only while the read runs and is closed
							' whether or not the read succeeded.
							Ope = ReadDgfeByDates(PrinterId, Arg0, stDay, stMonth, stYear, endDay, endMonth, endYear)
							DgfeForm.Close()
							If Ope = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
								On Error GoTo ERR_PrinterCommandManagement_Xml
								If FileName <> "" Then
									fout1 = IO.File.CreateText(OutputFileFullPath(FileName))
									' Each list item becomes one output line, in list order.
									FileXmlNumerato = DgfeBox.Items.Count
									For i = 0 To FileXmlNumerato - 1
										fout1.WriteLine(DgfeBox.Items(i))
									Next
									fout1.Close()
								End If
							End If
						End If
					Case "queryPrinterStatus"
						If InputFile.AttributeCount > 0 Then
							While InputFile.MoveToNextAttribute
								Select Case InputFile.Name
									Case "Ope"
										StatusArg0 = InputFile.Value
									Case "fileName"
										StatusFileName = InputFile.Value
								End Select
							End While

							' Placeholders are set first, so a field that the status and serial
							' calls leave unset is written as Not Collected.
							PrinterModel = "Not Collected"
							PrinterSN = "Not Collected"
							FB_SwVer = "Not Collected"
							FM_SwVer = "Not Collected"
							LastState = "Not Collected"
							DgfeNum = "Not Collected"
							DgfePerc = "Not Collected"
							GetPrinterStatus(PrinterId)
							GetSerialNumber(PrinterId, 1)

							'Save the Diag of Last Operation
							ArgLine(0) = StatusArg0
							' The journal fill level and number are refreshed only when this read
							' succeeds; a failure also stops the loop below, after the status file
							' has been written.
							Ope = DirectOcxCommand(PrinterId, "opReadDGFEState", ArgLine)
							If Ope = enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
								DgfePerc = ReadProperty("LastDGFEUtil")
								DgfeNum = ReadProperty("LastDGFENum")
							End If

							' StatusFileName keeps its value from an earlier element. If no
							' fileName was ever given it is Nothing, which VB treats as "", so no
							' file is written.
							If StatusFileName <> "" Then
								fout1 = IO.File.CreateText(OutputFileFullPath(StatusFileName))
								fout1.WriteLine("Time=" & DateTime.Now)
								fout1.WriteLine("EnvironmentOpSystem=" & OpSystem)
								fout1.WriteLine("LannoLiaVersion=" & LannoLiaVersion)
								fout1.WriteLine("PrinterModel=" & PrinterModel)
								fout1.WriteLine("PrinterSN=" & PrinterSN)
								fout1.WriteLine("FB_SwVer=" & FB_SwVer)
								fout1.WriteLine("FM_SwVer=" & FM_SwVer)
								fout1.WriteLine("PrinterDiag=" & LastState)
								fout1.WriteLine("DgfeNum=" & DgfeNum)
								fout1.WriteLine("DgfePerc=" & DgfePerc)
								fout1.Close()
							End If
						End If
				End Select
				' The printer error is read right after the failing command, before any later call
				' can change it.
				If Ope <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
					Result.ReceiptResult = Ope
					Result.OcxDriverResult = Ope
					Result.PrinterResult = PrinterCmd.LastEERR
					Exit Do
				End If
			End If
		Loop

		If Result.ReceiptResult = 0 Then
			If Ope <> enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
				Result.ReceiptResult = 101
			End If
		End If
		PrinterCommandManagement_Xml = Result
		Exit Function
ERR_PrinterCommandManagement_Xml:
		Dim excp As System.Exception
		excp = Err.GetException
		MsgBox("Error " & Str(ERROR_PrinterCommandManagement_Xml) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, Nothing)
		Err.Clear()
		Resume EXIT_PrinterCommandManagement_Xml
EXIT_PrinterCommandManagement_Xml:
		'Added 01/03/2010
		'Abort execution
		ConfirmedApplicationExit = True
		Application.Exit()
		' On the error path a zero result is turned into 101, so the caller never sees success.
		If Result.ReceiptResult = 0 Then Result.ReceiptResult = 101
		PrinterCommandManagement_Xml = Result
		Exit Function
	End Function
End Class
End Namespace
