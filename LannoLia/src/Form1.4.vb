Imports System.IO
Imports System.Xml

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Costanti"

    ''' <summary>
    ''' These codes are shown before the runtime error number to identify the failing routine.
    ''' MngInputFile_Xml reuses 1002, and EftPosPaymentResult_Xml uses 1006.
    ''' </summary>
    Const ERROR_Form1_Activated As Integer = 1001
    Const ERROR_MngInputFile As Integer = 1002
    Const ERROR_MngInputFile_Txt As Integer = 1004
    Const ERROR_FiscalReceiptManagement As Integer = 1005
    Const ERROR_FiscalReceiptManagement_Xml As Integer = 1006

#End Region 'Costanti

#Region "Variabili"

#End Region 'Variabili

    ''' <summary>
    ''' Handles at most one command file per call. In free-running mode it scans InputFilePath;
    ''' otherwise it uses FileToProcess and CheckFile and then exits the application.
    ''' </summary>
    Private Sub Form1_Activated(ByVal FileToProcess As String, ByVal CheckFile As String)

        Dim allDone As Boolean = True
        Dim startTime As Double
        Dim FileFound As Boolean
        Dim ReceiptResult As Short

        Dim DocType As FileType
        Dim Command As INPUT_FILE_COMMAND
        Dim DocLogType As String
        Dim OperationResult As OPERATION_RESULT
        Dim OutputFileCreated As Boolean

        Dim FileName As String
        Dim Files() As String
        Dim CommandProcessed As Boolean

Loop_Point:

        On Error GoTo Error_Point

        Me.lblTime.Text = Date.Now()

        FileFound = False

        ' The comparison is case-sensitive. Any other spelling leaves DocType at its default
        ' value.
        If InputFileExtension = "Txt" Then
            DocType = FileType.TXT_FILE
        ElseIf InputFileExtension = "Xml" Then
            DocType = FileType.XML_FILE
        End If

        If FreeRunningMode Then
            If CheckFileRequired Then
                FileName = Dir(InputFilePath & InputFileName & "." & CheckFileExtension)
            Else
                FileName = Dir(InputFilePath & InputFileName & "." & InputFileExtension)
            End If

            Do While FileName <> ""

                ' Settings.xml and any name starting with "Out" are never taken as input, so the
                ' program's own files are not reprocessed.
                If Not FileName = "Settings.xml" And Not FileName.Substring(0, 3) = "Out" Then

                    If CheckFileRequired Then
                        Command.CheckName = FileName
                        ' The input name is the check name with only the extension letters
                        ' replaced and the dot kept, e.g. "Cmd01.chk" with CheckFileExtension
                        ' "chk" and InputFileExtension "Xml" gives "Cmd01.Xml".
                        Command.FileName = FileName.Substring(0, FileName.Length - CheckFileExtension.Length) & InputFileExtension
                        Command.CheckPath = InputFilePath
                        Command.CheckPathAndName = InputFilePath & FileName
                    Else
                        Command.FileName = FileName
                    End If

                    FileFound = True

                    ' Only the first eligible file is handled per call. The timer picks up the
                    ' next one 125 ms later.
                    Exit Do

                End If

                FileName = Dir()
            Loop
            Command.FileKind = DocType
            Command.FilePath = InputFilePath
            ' InputFilePath is joined directly to the name, so it must end with a backslash.
            Command.FilePathAndName = InputFilePath & Command.FileName

        Else

            ' The last backslash-separated part is the name and the rest, without the trailing
            ' backslash, is the path: "C:\In\a.xml" gives "a.xml" and "C:\In".
            Files = FileToProcess.Split("\"c)
            Command.FileKind = DocType
            Command.FileName = Files(Files.Length - 1)
            Command.FilePath = FileToProcess.Substring(0, FileToProcess.Length - Files(Files.Length - 1).Length - 1)
            Command.FilePathAndName = FileToProcess

            If CheckFileRequired Or CheckEnabled Then
                Files = CheckFile.Split("\"c)
                Command.CheckName = Files(Files.Length - 1)
                Command.CheckPath = CheckFile.Substring(0, CheckFile.Length - Files(Files.Length - 1).Length - 1)
                Command.CheckPathAndName = CheckFile
            End If

            FileFound = True

        End If

        ' ManagingCommand keeps a new file from starting while another command is still running.
        If FileFound And Not ManagingCommand Then

            ' Exit and management buttons stay disabled until the file is fully processed. Any
            ' error path closes the application instead.
            Me.ExitButton.Enabled = False
            Me.EnableManagement.Enabled = False
            DisableManagementButtons()

            ReceiptResult = 0

            'Se lo consideriamo
            If CheckFileRequired And CheckEnabled Then
                'Verifichiamo il CheckFile
                ReceiptResult = VerifyCheckFile(Command)

                ' Any nonzero result skips command parsing and is passed on as the receipt result.
                ' Only 117 and 114 show a message; other codes are reported only through the
                ' output file and logs.
                Select Case ReceiptResult
                    Case 117
                        MsgBox(Messages.INPUT_FILE_MISSING(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
                        GoTo End_Point
                    Case 114
                        MsgBox(Messages.MD5_ERROR(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground)
                        GoTo End_Point
                    Case Else
                        GoTo End_Point
                End Select

            End If

End_Point:

            If ReceiptResult = 0 Then

                'Recupera informazioni dal InputFileCommand
                Call MngInputFile(Command)
                CommandProcessed = True

                Select Case Command.CommandKind

                    Case "printerFiscalReceipt"

                        'Battitura documento fiscale
                        OperationResult = FiscalReceiptManagement(Command)
                        DocLogType = "FiscalReceipt"

                    Case "printerVoidReceipt"

                        'Storno documento fiscale
                        OperationResult = VoidFiscalReceipt(Command)
                        DocLogType = "FiscalReceipt"

                    Case "printerCloseReceipt"

                        'Chiusura documento non fiscale
                        OperationResult = CloseFiscalReceipt(Command)
                        DocLogType = "FiscalReceipt"

                    Case "printerFiscalReport"

                        'Emissione report fiscale
                        OperationResult = FiscalReportManagement(Command)
                        DocLogType = "FiscalReport"

                    Case "printerNonFiscal"

                        'Stampa documento non fiscale
                        OperationResult = NonFiscalManagement(Command)
                        DocLogType = "NotFiscalReceipt"

                    Case "printerCommand"

                        'Invio di comandi della stampante
                        OperationResult = PrinterCommandManagement(Command)
                        DocLogType = "Command"

                    Case "printerFiscalDocument"

                        'Stampa di un documento fiscale
                        OperationResult = PrinterFiscalDocument(Command)
                        DocLogType = "FiscalDocument"

                    ' Both files are deleted before closing so the exit command is not picked up
                    ' again at the next start. No output file or log is written for it.
                    Case "applicationExit"

                        If CheckEnabled And Command.CheckPathAndName <> "" Then
                            Kill(Command.CheckPathAndName)
                        End If
                        Kill(Command.FilePathAndName)

                        GoTo Close_Application

                    Case Else

                        ' Also reached by printerPresetting and printerDataRequest, which the
                        ' parsers recognise but which have no handler here.
                        OperationResult.ReceiptResult = 113

                End Select

                ' Copied back so the Z log records the handler's final code rather than the
                ' check-file result.
                ReceiptResult = OperationResult.ReceiptResult

            Else

                OperationResult.ReceiptResult = ReceiptResult

            End If

            If OutputFileEnabled Then 'output file management enabled

                OutputFileCreated = CreateOutputFile(Command, DocLogType, OperationResult)

            End If

            'Z log file record management
            If ClosureLogFileEnabled Then
                ' Closure log entries are written only for fiscal reports.
                If Command.CommandKind = "printerFiscalReport" Then

                    ZLogFileManagement_FileCmd(Command, ReceiptResult, OutputFileCreated)

                End If
            End If

            If InputLogFileEnabled Then 'input file log management enabled

                'Chiamata alla gestione del log dei file di input
                InputLogFileManagement(Command)

            End If

            If OutputLogFileEnabled Then 'output file log management enabled
                ' Only failed operations are logged. A result with every field at 0 writes
                ' nothing.
                If OperationResult.OcxDriverResult <> 0 _
                    Or OperationResult.PaymentResult <> 0 _
                    Or OperationResult.PrinterResult <> 0 _
                    Or OperationResult.ReceiptResult <> 0 _
                    Or OperationResult.StatusResult <> 0 _
                    Or OperationResult.EftReceiptResult <> 0 Then

                    'Chiamata alla gestione del log dei file di output
                    OutputLogFileManagement(Command, OperationResult)

                End If
            End If

            If DeleteInputFile Then

                ' Dir is checked first because Kill raises an error when the file is already gone.
                If Dir(Command.FilePathAndName) <> "" Then
                    Kill(Command.FilePathAndName)
                End If

                If CheckFileRequired Then
                    If Dir(Command.CheckPathAndName) <> "" Then
                        Kill(Command.CheckPathAndName)
                    End If
                End If

            End If

            Me.EnableManagement.Enabled = True
            Me.ExitButton.Enabled = True
            EnableManagementButtons()

        End If

        ' Resetting allDone lets a later failure start a fresh 2.5 second retry window instead of
        ' reusing the old start time.
        allDone = True

        'If no exiting, controls the conditions for program fermo
        If FreeRunningMode Then

            ' Free-running mode polls every 125 ms. In single-file mode the program exits after
            ' one file.
            Timer.Interval = 125
            Timer.Enabled = True
            Timer.Start()

            Exit Sub

        Else

            GoTo Close_Application
        End If

Error_Point:

        ' Errors 55 (file already open) and 57 (device I/O error) usually mean the producer is
        ' still writing the file, so they are retried rather than reported. A 57 after the command
        ' has run is not retried, so the file is not run twice.
        Dim objException As Exception = Err.GetException()
        Select Case Err.Number
            Case 55
                If allDone Then
                    allDone = False

                    'Salviamo il tempo corrente (in secondi)
                    startTime = Microsoft.VisualBasic.DateAndTime.Timer
                End If

                'Calcoliamo il tempo trascorso (in secondi)
                Dim elapsedTime As Double = Microsoft.VisualBasic.DateAndTime.Timer - startTime

                ' Retries restart at Loop_Point and redo the whole scan for up to FILE_TIMEOUT
                ' seconds from the first failure; after that the application closes.
                If elapsedTime < FILE_TIMEOUT Then
                    'Pulizia dell'errore
                    Err.Clear()
                    'Riparte con l'istruzione in errore
                    Resume Loop_Point
                End If

                MsgBox(Messages.FILE_OPENING_TIMEOUT(Language), MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
                Err.Clear()
                Resume Close_Application

            Case 57
                If allDone Then
                    allDone = False

                    'Salviamo il tempo corrente (in secondi)
                    startTime = Microsoft.VisualBasic.DateAndTime.Timer
                End If

                'Calcoliamo il tempo trascorso (in secondi)
                Dim elapsedTime As Double = Microsoft.VisualBasic.DateAndTime.Timer - startTime

                If elapsedTime < FILE_TIMEOUT And Not CommandProcessed Then
                    'Pulizia dell'errore
                    Err.Clear()
                    'Riparte con l'istruzione in errore
                    Resume Loop_Point
                End If

                MsgBox(Messages.FILE_OPENING_TIMEOUT(Language), MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
                Err.Clear()
                Resume Close_Application

            Case Else
                ' Str pads positive numbers with a space, so the text reads like "Error  1001, 53
                ' File not found".
                MsgBox("Error " & Str(ERROR_Form1_Activated) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
                Err.Clear()
                Resume Close_Application

        End Select

Close_Application:

        ' Every error that is not retried ends the whole application, not just the current file.
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    Private Sub MngInputFile(ByRef InputFileInfo As INPUT_FILE_COMMAND)

        '---------------------------------------------------------------------------------------------------------------------
        ' name:         MngInputFile()
        ' project:      LannoLia
        ' Descrizione:  Legge il tipo di azione richiesta per processare poi le relative funzioni;
        '               legge dapprima linea per linea il file cercando comandi (Xml) oppure in prima
        '               colonna (Txt), se lo trova processa tutte le due successive colonne (Txt)
        '               cercando i parametri; se trova il parametro Printer valido lo memorizza
        '               e poiin base al comando esegue la relativa funzione
        '---------------------------------------------------------------------------------------------------------------------

        On Error GoTo Error_Point

        Dim allDone As Boolean = True
        Dim startTime As Double

        ' The counter is reset for every input file.
        OcxPropertyCounter = 0

Loop_Point:

        Dim InputFileCommand As INPUT_FILE_COMMAND

        If InputFileInfo.FileKind = FileType.XML_FILE Then

            '###### is an Xml file
            Dim InputFile As XmlReader

            ' XmlResolver = Nothing stops the reader from fetching external resources the document
            ' refers to.
            InputFile = New XmlTextReader(InputFileInfo.FilePathAndName) With {.XmlResolver = Nothing}

            'File input processing functions
            InputFileCommand = MngInputFile_Xml(InputFile)

            'close the file
            InputFile.Close()

        Else

            '###### is a Txt file
            Dim InputFile As StreamReader = File.OpenText(InputFileInfo.FilePathAndName)

            'File input processing functions
            InputFileCommand = MngInputFile_Txt(InputFile)

            'close the file
            InputFile.Close()
        End If

        'riporto le informazioni passate dalla funzione al chiamante
        InputFileInfo.CommandKind = InputFileCommand.CommandKind
        ' Only the command kind and printer are copied back. The file and check paths from the
        ' caller are kept.
        InputFileInfo.Printer = InputFileCommand.Printer

        Exit Sub

Error_Point:

        Dim objException As Exception = Err.GetException()
        Select Case Err.Number
            Case 55
                If allDone Then
                    allDone = False

                    'Salviamo il tempo corrente (in secondi)
                    startTime = Microsoft.VisualBasic.DateAndTime.Timer
                End If

                'Calcoliamo il tempo trascorso (in secondi)
                Dim elapsedTime As Double = Microsoft.VisualBasic.DateAndTime.Timer - startTime

                ' Unlike Form1_Activated, a timeout here closes the application without a message.
                ' The retry reopens the file from the start.
                If elapsedTime < FILE_TIMEOUT Then

                    'Pulizia dell'errore
                    Err.Clear()

                    'Riparte con l'istruzione in errore
                    Resume Loop_Point
                End If

                'Pulizia dell'errore
                Err.Clear()
                Resume Close_Application

            Case 57
                If allDone Then
                    allDone = False

                    'Salviamo il tempo corrente (in secondi)
                    startTime = Microsoft.VisualBasic.DateAndTime.Timer
                End If

                'Calcoliamo il tempo trascorso (in secondi)
                Dim elapsedTime As Double = Microsoft.VisualBasic.DateAndTime.Timer - startTime

                If elapsedTime < FILE_TIMEOUT Then

                    'Pulizia dell'errore
                    Err.Clear()

                    'Riparte con l'istruzione in errore
                    Resume Loop_Point
                End If

                'Pulizia dell'errore
                Err.Clear()
                Resume Close_Application

            Case Else
                MsgBox("Error " & Str(ERROR_MngInputFile) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
                Err.Clear()
                Resume Close_Application

        End Select

Close_Application:

        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    Private Function MngInputFile_Xml(ByRef InputFile As XmlReader) As INPUT_FILE_COMMAND
        '---------------------------------------------------------------------------------------------------------------------
        ' name:         MngInputFile_Xml()
        ' project:      LannoLia
        ' Descrizione:  Gestisce la lettura del file di input nel caso sia di tipo Xml
        '               per restituire al chiamante il tipo di azione richiesta e la stampante da
        '               utilizzare
        '---------------------------------------------------------------------------------------------------------------------
        Dim allDone As Boolean = True
        Dim startTime As Double

        'Azzeramento del risultato della funzione
        MngInputFile_Xml.CommandKind = ""
        MngInputFile_Xml.Printer = 0

        On Error GoTo Error_Point

        ' Loop_Point_Test reads a node and jumps back to Loop_Point, so each node is read first
        ' and then matched.
        GoTo Loop_Point_Test

Loop_Point:

        Application.DoEvents()

        ' Name matches both start and end tags. A later command element overwrites an earlier one.
        Select Case InputFile.Name

            Case "printerPresetting"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerFiscalReceipt"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerVoidReceipt"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerCloseReceipt"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerFiscalReport"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerNonFiscal"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerDataRequest"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerCommand"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "printerFiscalDocument"

                MngInputFile_Xml.CommandKind = InputFile.Name

            Case "applicationExit"

                MngInputFile_Xml.CommandKind = InputFile.Name

            ' Scanning stops at the first Printer element whether it is valid or not, so command
            ' elements after it are ignored.
            Case "Printer"

                If InputFile.AttributeCount > 0 Then

                    ' Only the first attribute is examined, and it must be Num with a value from 1
                    ' to 4.
                    InputFile.MoveToNextAttribute()

                    If InputFile.Name = "Num" Then

                        Dim value As String = InputFile.Value

                        If value = "1" Or value = "2" Or value = "3" Or value = "4" Then

                            MngInputFile_Xml.Printer = value

                            GoTo End_Loop_Point_Xml

                        End If

                    End If

                    GoTo End_Loop_Point_Xml

                Else

                    GoTo End_Loop_Point_Xml

                End If


        End Select

Loop_Point_Test:

        If InputFile.Read Then

            GoTo Loop_Point

        End If

End_Loop_Point_Xml:

        ' With a command but no printer, the last used printer applies. Otherwise the parsed value
        ' becomes the new DefaultPrinter, which is 0 when nothing was found.
        If MngInputFile_Xml.CommandKind <> "" And MngInputFile_Xml.Printer = 0 Then

            MngInputFile_Xml.Printer = DefaultPrinter

        Else

            DefaultPrinter = MngInputFile_Xml.Printer

            EnableSelPrinterButton()

        End If


        Exit Function

Error_Point:

        Dim objException As Exception = Err.GetException()
        Select Case Err.Number
            Case 55
                If allDone Then
                    allDone = False

                    'Salviamo il tempo corrente (in secondi)
                    startTime = Microsoft.VisualBasic.DateAndTime.Timer
                End If

                'Calcoliamo il tempo trascorso (in secondi)
                Dim elapsedTime As Double = Microsoft.VisualBasic.DateAndTime.Timer - startTime

                ' Resuming at Loop_Point_Test continues from the current reader position rather
                ' than reopening the file.
                If elapsedTime < FILE_TIMEOUT Then

                    'Pulizia dell'errore
                    Err.Clear()

                    'Riparte con l'istruzione in errore
                    Resume Loop_Point_Test
                End If

                'Pulizia dell'errore
                Err.Clear()
                Resume Close_Application

            Case 57
                If allDone Then
                    allDone = False

                    'Salviamo il tempo corrente (in secondi)
                    startTime = Microsoft.VisualBasic.DateAndTime.Timer
                End If

                'Calcoliamo il tempo trascorso (in secondi)
                Dim elapsedTime As Double = Microsoft.VisualBasic.DateAndTime.Timer - startTime

                If elapsedTime < FILE_TIMEOUT Then

                    'Pulizia dell'errore
                    Err.Clear()

                    'Riparte con l'istruzione in errore
                    Resume Loop_Point_Test
                End If

                'Pulizia dell'errore
                Err.Clear()
                Resume Close_Application

            Case Else
                MsgBox("Error " & Str(ERROR_MngInputFile) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
                Err.Clear()
                Resume Close_Application

        End Select

Close_Application:

        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

    Private Function MngInputFile_Txt(ByRef InputFile As StreamReader) As INPUT_FILE_COMMAND
        '---------------------------------------------------------------------------------------------------------------------
        ' name:         MngInputFile_Txt()
        ' project:      LannoLia
        ' Descrizione:  Gestisce la lettura del file di input nel caso sia di tipo Txt
        '               per restituire al chiamante il tipo di azione richiesta e la stampante da
        '               utilizzare
        '---------------------------------------------------------------------------------------------------------------------

        On Error GoTo Error_Point

        'Azzeramento del risultato della funzione
        MngInputFile_Txt.CommandKind = ""
        MngInputFile_Txt.Printer = 0

        'Leggo la prima riga
        Dim line As String = InputFile.ReadLine()

        'Finché ci sono linee ancora da processare nel file
        Do While line <> ""

            'Separo le colonne
            Dim CurrentRow As String() = line.Split(InputFileSeparator, 8)
            ' Keywords in the first column are matched case-insensitively.
            Select Case CurrentRow(0).ToLower()

                'Eseguita solo se è attivo il ECR simulato
                Case "printerPresetting".ToLower()

                    'Comando di stampa con l'esecuzione della presettatura 
                    MngInputFile_Txt.CommandKind = "printerPresetting"

                Case "printerFiscalReceipt".ToLower()

                    'Comando di stampa documento fiscale di vendita
                    MngInputFile_Txt.CommandKind = "printerFiscalReceipt"

                Case "printerVoidReceipt".ToLower()

                    'Comando di storno documento fiscale
                    MngInputFile_Txt.CommandKind = "printerVoidReceipt"

                Case "printerCloseReceipt".ToLower()

                    'Comando di chiusura documento fiscale
                    MngInputFile_Txt.CommandKind = "printerCloseReceipt"

                Case "printerFiscalReport".ToLower()

                    'Comando di emissione report fiscale
                    MngInputFile_Txt.CommandKind = "printerFiscalReport"

                Case "printerNonFiscal".ToLower()

                    'Comando di stampa fiscale documento non fiscale di vendita
                    MngInputFile_Txt.CommandKind = "printerNonFiscal"

                Case "printerDataRequest".ToLower()

                    'Comando di richiesta di informazioni alla stampante
                    MngInputFile_Txt.CommandKind = "printerDataRequest"

                Case "printerCommand".ToLower()

                    'Comando di invio di comandi alla stampante fiscale
                    MngInputFile_Txt.CommandKind = "printerCommand"

                Case "printerFiscalDocument".ToLower()

                    'Comando di stampa di un documento fiscale non definito nella string table
                    MngInputFile_Txt.CommandKind = "printerFiscalDocument"

                Case "applicationExit".ToLower()

                    'Comando di chiusura dell'applicazione
                    MngInputFile_Txt.CommandKind = "applicationExit"

                Case "Printer".ToLower()

                    'Verifichiamo il parametro printer
                    Dim parameter As String = CurrentRow(1)

                    ' An invalid Printer value does not stop the scan, unlike the Xml parser. A
                    ' later valid Printer line can still apply.
                    If parameter = "1" Or parameter = "2" Or parameter = "3" Or parameter = "4" Then

                        MngInputFile_Txt.Printer = parameter

                        Exit Do

                    End If

            End Select

            'ReadLine prossima linea
            line = InputFile.ReadLine()

        Loop

        'Esauriti i dati nel file, verifica i parametri ritornati dall'analisi
        If MngInputFile_Txt.CommandKind <> "" And MngInputFile_Txt.Printer = 0 Then

            MngInputFile_Txt.Printer = DefaultPrinter

        Else

            ' The same default-printer rule as the Xml parser applies, but the printer selection
            ' button is not refreshed here.
            DefaultPrinter = MngInputFile_Txt.Printer

        End If

        Exit Function

Error_Point:

        Dim objException As Exception = Err.GetException()
        MsgBox("Error " & Str(ERROR_MngInputFile_Txt) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume Close_Application

Close_Application:

        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

    Private Function FiscalReceiptManagement(ByVal InputFileInfo As INPUT_FILE_COMMAND) As OPERATION_RESULT
        '---------------------------------------------------------------------------------------------------------------------
        ' name:         FiscalReceiptManagement()
        ' project:      LannoLia
        ' Descrizione:  Gestisce la battitura dello scontrino fiscale
        '---------------------------------------------------------------------------------------------------------------------
        Dim prtIndex As Integer = InputFileInfo.Printer - 1

        '-- inizializzazione dei campi nella struttura dei risultati dell'operazione
        Dim OperationResult As OPERATION_RESULT
        OperationResult.EftReceiptResult = 0
        OperationResult.OcxDriverResult = 0
        OperationResult.PaymentResult = 0
        OperationResult.PrinterResult = 0
        OperationResult.ReceiptResult = 0
        OperationResult.StatusResult = 0
        ' Cleared so that a "PRINT" marker left from an earlier receipt cannot trigger the EFT
        ' receipt print below.
        posRecRow(0) = ""

        On Error GoTo Error_Point

        '-- check della validità della definizione della stampante nella tabella dei parametri
        If InputFileInfo.Printer = 0 Then

            OperationResult.ReceiptResult = 100

        ElseIf Printer(prtIndex).Installed = False Then

            OperationResult.ReceiptResult = 100

        End If

        If OperationResult.ReceiptResult = 0 Then

            '---------- apertura della comunicazione con la Printer
            OperationResult.ReceiptResult = OpenCommunication(prtIndex)

        End If

        If OperationResult.ReceiptResult = 0 Then

            '-- verifica preliminare di correttezza per lo scontrino fiscale
            OperationResult = InitialCheck(InputFileInfo, True)

        End If

        If OperationResult.ReceiptResult = 0 Then

            If InputFileInfo.FileKind = FileType.XML_FILE Then

                '-- lettura input file xml e generazione scontrino fiscale
                If EftPos.Installed Then
                    'Inizio pagamento EftPos
                    Dim EftInputFile_Xml As XmlReader
                    ' The card payment is taken first. The receipt is printed only if the payment
                    ' returns 0.
                    EftInputFile_Xml = New XmlTextReader(InputFileInfo.FilePathAndName) With {.XmlResolver = Nothing}
                    EftPosPaymentResult_Xml(EftInputFile_Xml, InputFileInfo, OperationResult)
                    EftInputFile_Xml.Close()
                Else
                    OperationResult.PaymentResult = 0
                End If

                If OperationResult.PaymentResult = 0 And OperationResult.ReceiptResult = 0 Then

                    'lettura input file Xml per generazione di eventuale storno
                    Dim InputFile_Xml As XmlReader
                    InputFile_Xml = New XmlTextReader(InputFileInfo.FilePathAndName) With {.XmlResolver = Nothing}
                    CreditNoteManagement_Xml(InputFile_Xml, InputFileInfo, OperationResult)
                    InputFile_Xml.Close()

                    'lettura input file Xml per generazione dello scontrino fiscale
                    InputFile_Xml = New XmlTextReader(InputFileInfo.FilePathAndName) With {.XmlResolver = Nothing}
                    FiscalReceiptManagement_Xml(InputFile_Xml, InputFileInfo, OperationResult)
                    InputFile_Xml.Close()

                End If

            Else

                If EftPos.Installed Then

                    'Inizio pagamento EftPos
                    Dim EftInputFile_Txt As StreamReader = File.OpenText(InputFileInfo.FilePathAndName)
                    EftPosPaymentResult_Txt(EftInputFile_Txt, InputFileInfo, OperationResult)
                    EftInputFile_Txt.Close()

                Else

                    OperationResult.PaymentResult = 0

                End If

                If OperationResult.PaymentResult = 0 And OperationResult.ReceiptResult = 0 Then

                    'lettura input file Txt per generazione di eventuale storno
                    Dim InputFile_Txt As StreamReader = File.OpenText(InputFileInfo.FilePathAndName)
                    CreditNoteManagement_Txt(InputFile_Txt, InputFileInfo, OperationResult)
                    InputFile_Txt.Close()

                    'lettura input file Txt per generazione dello scontrino fiscale
                    InputFile_Txt = File.OpenText(InputFileInfo.FilePathAndName)
                    FiscalReceiptManagement_Txt(InputFile_Txt, InputFileInfo, OperationResult)
                    InputFile_Txt.Close()

                End If

            End If

        End If

        ' After a failed payment, the terminal receipt is printed on the fiscal printer when
        ' marked "PRINT". A print failure is recorded as 204.
        If OperationResult.PaymentResult <> 0 Then
            If posRecRow(0) = "PRINT" Then
                Dim statusPrint As MelreRa.enumEPS_OP_RETVALUE = PrintEftReceipt(1, prtIndex)
                If statusPrint <> MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                    OperationResult.EftReceiptResult = 204
                End If
            End If
        End If

        ' FinalCheck replaces the whole result. It runs only when every earlier stage returned 0,
        ' so no error code is lost.
        If OperationResult.PaymentResult = 0 And OperationResult.ReceiptResult = 0 And OperationResult.EftReceiptResult = 0 Then

            '-- Controlla e se necessario emette le linee di testata (Header) o coda (Trailer)
            OperationResult = FinalCheck(InputFileInfo, True)

        End If

        Return OperationResult

Error_Point:

        Dim objException As Exception = Err.GetException()
        OperationResult.ReceiptResult = 101
        MsgBox("Error " & Str(ERROR_FiscalReceiptManagement) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume Close_Application

Close_Application:

        ConfirmedApplicationExit = True
        Application.Exit()
        Return OperationResult

    End Function

    Private Sub EftPosPaymentResult_Xml(ByVal InputFile As XmlReader, _
                                  ByVal InputFileInfo As INPUT_FILE_COMMAND, _
                                  ByRef result As OPERATION_RESULT)
        '---------------------------------------------------------------------------------------------------------------------
        ' name:         EftPosPaymentResult_Xml()
        ' project:      LannoLia
        ' Descrizione:  Gestisce il pagamento con EftPos
        '---------------------------------------------------------------------------------------------------------------------

        Dim row As Integer = 0

        On Error GoTo Error_Point

        Dim prtIndex As Integer = InputFileInfo.Printer - 1

        'Default esito transazione
        result.PaymentResult = 0

        Dim amount As Double = 0

        Dim recTot As Short = 0
        Dim index As Short = 0

        ' amount holds the Amount of the last printRecTotal with Type 2; index holds the value of
        ' the last printRecTotal read, whatever its Type. row counts only totals with Type 2.
        While InputFile.Read()

            Application.DoEvents()

            If InputFile.NodeType = XmlNodeType.Element Then

                Select Case InputFile.Name
                    Case "printRecTotal"

                        If InputFile.AttributeCount > 0 Then

                            Dim recAmount As Double = 0
                            recTot = 0

                            While InputFile.MoveToNextAttribute()

                                Select Case InputFile.Name

                                    Case "Amount"

                                        ' CDbl parses using the current culture's decimal
                                        ' separator. A non-numeric value jumps to Error_Point and
                                        ' closes the application.
                                        recAmount = CDbl(InputFile.Value)

                                    Case "Type"

                                        recTot = CShort(InputFile.Value)
                                        If recTot = 2 Then
                                            row = row + 1
                                        End If

                                    Case "Index"

                                        index = CShort(InputFile.Value)

                                End Select

                            End While

                            If recTot = 2 Then
                                amount = recAmount
                            End If

                        End If


                End Select

            End If

        End While

        ' With no Type 2 total, no terminal call is made. Exactly one triggers a charge. More than
        ' one is rejected as 113 with no payment taken.
        If row = 0 Then
            result.PaymentResult = 0
        ElseIf row = 1 Then
            Dim EftImport As Long
            ' The amount is converted to cents and rounded to a whole number, e.g. 12.5 becomes
            ' 1250.
            EftImport = amount * 100
            result.PaymentResult = EFTPOSQpayMC(EftPos.IpPort, EftPos.IpAddress, EftImport, Printer(prtIndex).CashId)
        Else
            result.ReceiptResult = 113
        End If

        Exit Sub

Error_Point:

        Dim objException As Exception = Err.GetException()
        result.ReceiptResult = 113
        MsgBox("Error " & Str(ERROR_FiscalReceiptManagement_Xml) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume Close_Application

Close_Application:

        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

End Class
End Namespace
