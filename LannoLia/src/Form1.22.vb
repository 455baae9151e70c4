' Holds part of the main form: handlers for the tray icon, the cash drawer, reprinting the last
' receipt's journal entry and hiding the window, plus a payment exchange with a terminal over TCP.
' Printer commands share one pattern: disable the management buttons, set ManagingCommand, pick
' the printer from DefaultPrinter, open communication, send the command through DirectOcxCommand,
' read result properties, then undo the flag and buttons. The payment routine sends
' length-prefixed XML and polls the socket for a length-prefixed XML reply. It stores the reply in
' a temp file that the two XML helpers reopen and scan once per field. Every routine handles
' unexpected errors by showing a numbered message, setting ConfirmedApplicationExit and exiting
' the application.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Constants and Structures"

    ''' <summary>
    ''' Each handler shows its own code as the first number in its error message, followed by the
    ''' runtime error number and description, so a report names the routine that failed.
    ''' </summary>
    Const ERROR_PrevInstance As Integer = 1075   ' Prev Instance Error
    Const ERROR_NotifyIcon_MouseDown As Integer = 1076   ' Notify Icon Mouse Down Error
    Const ERROR_openDrawer_Click As Integer = 1077   ' Open Drawer Button Click Error
    Const ERROR_lastDgfeData_Click As Integer = 1078   ' Receipt Last Dgfe Data Button Click Error
    Const ERROR_ByteArrayToString As Integer = 1079   ' Byte Array To String Convert Error
    Const ERROR_hideWindow_Click As Integer = 1080   ' Hide Window Button Click Error

    ''' <summary>
    ''' Codes for the two XML helpers, reported the same way; the payment exchange shows a literal
    ''' 1100 instead.
    ''' </summary>
    Const ERROR_getXmlFileElement As Integer = 1103   ' Get Xml File Element Error
    Const ERROR_getXmlFileAttribute As Integer = 1104   ' Get Xml File Attribute Error

    ' Property Item Type
    Private Structure OCX_PROPERTY
        Dim Name As String
        Dim Value As Object
    End Structure

    ' Operation Result Value Type
    Private Structure OPERATION_RESULT
        Dim ReceiptResult As Integer
        Dim StatusResult As Integer
        Dim OcxDriverResult As Integer
        Dim PrinterResult As Integer
        Dim PaymentResult As Integer
        Dim EftReceiptResult As Integer
    End Structure

    ' Input File Kind
    Private Enum FileType
        TXT_FILE
        XML_FILE
    End Enum

    ' Input File Command Type
    Private Structure INPUT_FILE_COMMAND
        Dim FileKind As FileType
        Dim FileName As String
        Dim FilePath As String
        Dim FilePathAndName As String
        Dim CheckName As String
        Dim CheckPath As String
        Dim CheckPathAndName As String
        Dim CommandKind As String
        Dim Printer As Integer
    End Structure
#End Region


#Region "Declarations"
    '-----------------------------------------------------------------------------------
    ' Function name:
    '   Form1.PrevInstance
    ' Description:
    '   This function check if a previous istance of application is running
    ' Parameters:
    '   nothing
    ' Returns:
    '   True if a previous instance is running
    ' Notes:
    '   nothing
    '------------------------------------------------------------------------------------
    Private Function PrevInstance() As Boolean
        ' Any runtime error jumps to the handler, which either resumes at the next statement
        ' (error 5) or ends the application.
        On Error GoTo PrevInstance_Error

        ' GetProcessesByName includes the current process, so UBound above 0 means two or more
        ' processes share this name; with only this one running the array has one element, UBound
        ' is 0 and the function returns its default False.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then
            PrevInstance = True
            Exit Function
        End If

        Exit Function

PrevInstance_Error:
        Err.GetException()
        ' Error 5 does not close the application; execution carries on with the statement after
        ' the one that failed.
        If Err.Number = 5 Then
            Resume Next
        End If

        MsgBox("Error " & Str(ERROR_PrevInstance) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume PrevInstance_Finally

' Reached only through the Resume in the error handler, because the normal paths leave earlier
' with Exit Function.
PrevInstance_Finally:
        ' Set before Application.Exit, as every handler in this class does after an unexpected
        ' error.
        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

    '-----------------------------------------------------------------------------------
    ' Procedure name:
    '   Form1.NotifyIcon_MouseDown
    ' Description:
    '   This procedure is used to restore the application window that has been
    '   minimized in the system tray
    ' Parameters:
    '   sender: event source
    '   e: mouse event data
    ' Returns:
    '   nothing
    ' Notes:
    '   nothing
    '-----------------------------------------------------------------------------------
    Private Sub NotifyIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseDown

        On Error GoTo NotifyIcon_MouseDown_Error

        RestoreWindow()

        Exit Sub

NotifyIcon_MouseDown_Error:

        Err.GetException()
        MsgBox("Error " & Str(ERROR_NotifyIcon_MouseDown) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Sends the drawer-open command to the default printer between DisableManagementButtons and
    ''' EnableManagementButtons, with ManagingCommand raised for the duration.
    ''' </summary>
    Private Sub openDrawer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openDrawer.Click

        On Error GoTo openDrawer_Click_Error

        ' Open Cash Drawer on the default printer

        DisableManagementButtons()

        Dim CurPrinter As Integer
        ' DefaultPrinter is one-based and 0 means none configured, so the array index is one less;
        ' e.g. DefaultPrinter 2 selects Printer(1).
        CurPrinter = DefaultPrinter - 1
        ManagingCommand = True

        Dim CommError As Short

        ' CommError 100 marks "no usable printer" and skips the command; otherwise the value
        ' returned by OpenCommunication decides whether to go on.
        CommError = 0
        If DefaultPrinter = 0 Then
            CommError = 100
        Else
            If Not Printer(CurPrinter).Installed Then
                CommError = 100
            End If
        End If
        If CommError = 0 Then
            CommError = OpenCommunication(CurPrinter)
        End If
        If CommError = 0 Then
            ' Open Drawer
            Dim OperationResult As MelreRa.enumEPS_OP_RETVALUE
            Dim ExecuteOcxParam As Object()
            ExecuteOcxParam = New Object() {"", "", "", "", "", "", "", "", "", "", _
                                            "", "", "", "", "", "", "", "", "", "", _
                                            ""}
            OperationResult = DirectOcxCommand(CurPrinter, "opApriCassetto", ExecuteOcxParam)
            ' ExecuteOcxParam contains the returned value
            ' Now Implemented:
            ' strDatOra
            ' lngNumSFC
            LastPrnDate = ReadProperty("LastDate")
            ' Both properties are read after the command whatever its outcome.
            LastNumSNF = ReadProperty("LastNumSNF")

            If OperationResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                'Successful
                lblWarning2.Text = ""
            Else
                'Error
            End If
        End If

        ' Only the normal path reaches these resets; after an error the handler exits the
        ' application instead.
        ManagingCommand = False
        EnableManagementButtons()

        Exit Sub

openDrawer_Click_Error:

        Err.GetException()
        MsgBox("Error " & Str(ERROR_openDrawer_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()

        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Reprints the journal entry of the last receipt in three steps: read the receipt counter,
    ''' read the printer's date and time, then request the journal range for that date with the same
    ''' number as first and last.
    ''' </summary>
    Private Sub lastDgfeData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lastDgfeData.Click

        On Error GoTo lastDgfeData_Click_Error

        ' Read Last Receipt Electronic Journal Data

        Dim OperationResult As MelreRa.enumEPS_OP_RETVALUE
        Dim CommError As Short

        CommError = 0

        Dim ExecuteOcxParam As Object()
        ExecuteOcxParam = New Object() {"", "", "", "", "", "", "", "", "", "", _
                                        "", "", "", "", "", "", "", "", "", "", _
                                        ""}

        DisableManagementButtons()

        Dim CurPrinter As Integer
        CurPrinter = DefaultPrinter - 1
        ManagingCommand = True

        If DefaultPrinter = 0 Then
            CommError = 100
        Else
            If Not Printer(CurPrinter).Installed Then
                CommError = 100
            End If
        End If
        If CommError = 0 Then
            CommError = OpenCommunication(CurPrinter)
        End If
        If CommError = 0 Then
            ' Read Last Receipt Number

            ExecuteOcxParam(0) = 1
            ' Slot 0 is set to 1 before reading the counter; the value is then taken from the
            ' LastNumSF property.
            OperationResult = DirectOcxCommand(CurPrinter, "opReadNumeroScontrino", ExecuteOcxParam)
            ' ExecuteOcxParam contains the returned value
            ' Now Implemented:
            ' lngNumSFC
            LastNumSF = ReadProperty("LastNumSF")

            If OperationResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                'Successful
                Dim CurrDgfeNum As Integer
                ' LastNumSF is treated as the next number, so the last issued receipt is one less;
                ' e.g. LastNumSF 15 gives 14, while 1 gives 0 and only shows the no-receipt
                ' message when MsgBoxEnabled.
                CurrDgfeNum = CInt(LastNumSF - 1)
                If CurrDgfeNum > 0 Then

                    ' Read Date and Time
                    OperationResult = DirectOcxCommand(CurPrinter, "opReadDataOra", ExecuteOcxParam)
                    ' ExecuteOcxParam contains the returned value
                    ' Now Implemented:
                    ' strDatOra
                    LastPrnDate = ReadProperty("LastDate")
                    If OperationResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                        Dim CurrDate As Date
                        ' CDate parses the printer's date text using the current culture settings.
                        CurrDate = CDate(LastPrnDate)
                        'ZDGFE 1 31/01/2000 31/01/2000 1 1 1 0
                        ExecuteOcxParam(0) = 1
                        ' Slots 0 to 5 become 1, day, month, year and the receipt number twice, so
                        ' the range covers that single receipt; slots from 6 on are not set here.
                        ExecuteOcxParam(1) = CurrDate.Day
                        ExecuteOcxParam(2) = CurrDate.Month
                        ExecuteOcxParam(3) = CurrDate.Year
                        ExecuteOcxParam(4) = CurrDgfeNum
                        ExecuteOcxParam(5) = CurrDgfeNum
                        OperationResult = DirectOcxCommand(CurPrinter, "opZDGFENumPro", ExecuteOcxParam)
                        ' ExecuteOcxParam contains the returned value
                        ' Now Implemented:
                        ' lngNumSFC
                        ' strDatOra
                        If OperationResult = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                            'Successful
                            lblWarning2.Text = ""
                        Else
                            'Error
                        End If
                    Else
                        'Error
                    End If
                ElseIf MsgBoxEnabled Then
                    MsgBox(NO_RECEIPT_RELEASED_MSG(Language), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.MsgBoxSetForeground)
                End If
            Else
                'Error
            End If
        End If

        ManagingCommand = False
        EnableManagementButtons()

        Exit Sub

lastDgfeData_Click_Error:

        Err.GetException()
        MsgBox("Error " & Str(ERROR_lastDgfeData_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Builds a string from the first size bytes with one Chr per byte; size 0 yields "", and a
    ''' size beyond the array raises an error that ends the application.
    ''' </summary>
    Private Function ByteArrayToString(ByVal ByteArray() As Byte, ByVal size As Integer) As String

        On Error GoTo ByteArrayToString_Error

        Dim Counter As Integer
        ByteArrayToString = ""
        For Counter = 0 To size - 1
            ByteArrayToString = ByteArrayToString & Chr(CInt(ByteArray(Counter)))
        Next

        Exit Function

ByteArrayToString_Error:

        Err.GetException()
        MsgBox("Error " & Str(ERROR_ByteArrayToString) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

    ''' <summary>
    ''' Only hides the form; the tray icon's mouse-down handler calls RestoreWindow to show it
    ''' again.
    ''' </summary>
    Private Sub hideWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hideWindow.Click

        On Error GoTo hideWindow_Click_Error

        ' hide the window applicaton
        Me.Visible = False

        Exit Sub

hideWindow_Click_Error:

        Err.GetException()
        MsgBox("Error " & Str(ERROR_hideWindow_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Runs a payment on a terminal over TCP: sends an XML payment request, waits for the XML
    ''' reply, checks it, fills the receipt rows and may send a print confirmation. It returns 0 on
    ''' success, 201 on timeout, 202 when the terminal refuses or the amount differs, 203 when the
    ''' length prefix does not match, and 200 after an unexpected error.
    ''' </summary>
    Private Function EFTPOSQpayMC(ByVal TcpIpPort As Integer, ByVal TcpIpAddress As String, ByVal Amount As Long, ByVal CashId As Integer) As Integer

        Dim i As Integer
        ' Static keeps the operation number between calls; it starts at 1, is sent as two digits,
        ' advances after each reply and each confirmation, and wraps from 99 to 0.
        Static NumOper As Integer = 1
        Dim RcvBytes() As Byte
        Dim SndBytes() As Byte
        ReDim SndBytes(1024)
        ReDim RcvBytes(1024)

        On Error GoTo EFTPOSQpayMC_Error

        Dim Destination As IPAddress
        ' Only the first address returned for the host is used, and the socket is IPv4 only.
        Destination = System.Net.Dns.Resolve(TcpIpAddress).AddressList(0)
        Dim RemoteEP As New IPEndPoint(Destination, TcpIpPort)
        Dim s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

        ' Connect to the host using port TcpIpPort on the IP address TcpIpAddress
        s.Connect(RemoteEP)

        Dim Xml As XmlWriter

        ' Comanda Pagamento
        Xml = New XmlTextWriter("_QPayMC_PO.tmp", System.Text.Encoding.ASCII)
        Xml.WriteStartElement("XML_01")
        Xml.WriteElementString("ID_VERSIONE", "01.00.00")
        ' The cash id is padded to four digits; e.g. 7 becomes "0007".
        Xml.WriteElementString("CASHID", CashId.ToString("0000"))
        Xml.WriteElementString("ID_OPERAZIONE", "PAGAMENTO")
        Xml.WriteStartElement("DATI")
        Xml.WriteElementString("NUMERO_OPERAZIONE", NumOper.ToString("00"))
        ' The amount goes out as a plain integer string with no formatting; e.g. 1250 is sent as
        ' "1250".
        Xml.WriteElementString("IMPORTO", CStr(Amount))
        Xml.WriteEndElement()
        Xml.WriteEndElement()
        Xml.Close()

        Dim fPI As StreamReader
        Dim textStr As String
        Dim textStrLen As String
        ' OpenTextFile opens a file and returns a TextStream that can be read from or written to.
        fPI = File.OpenText("_QPayMC_PO.tmp")
        ' Read from the TextStream until the end of the file.
        textStr = fPI.ReadToEnd
        ' Close the file.
        fPI.Close()
        ' The four-digit prefix counts itself plus the XML but not the trailing CR/LF; e.g. 150
        ' XML characters give "0154".
        textStrLen = (textStr.Length + 4).ToString("0000")
        textStr = textStrLen & textStr
        SndBytes = System.Text.Encoding.ASCII.GetBytes(textStr & ControlChars.Cr & ControlChars.Lf)

        ' The byte array SndBytes is sent to the destination host.
        s.Send(SndBytes, 0, SndBytes.Length, SocketFlags.None)

        Dim nBytes As Integer
        Dim ReceivedBytesStr As String
        ReceivedBytesStr = ""
        Dim StartString As String
        ' The start time is kept as text and parsed back with CDate on every pass.
        StartString = Date.Now

        Dim TimeDiff As TimeSpan
        ' Polls instead of blocking: DoEvents keeps the form responsive, Available avoids a
        ' blocking Receive, and the loop ends once the opening tag has arrived or EftPos.TimeOut
        ' seconds have passed.
        While True
            System.Windows.Forms.Application.DoEvents()
            Dim dateValue As Date = Date.Now
            TimeDiff = dateValue.Subtract(CDate(StartString))
            If TimeDiff.TotalSeconds > EftPos.TimeOut Then
                s.Shutdown(SocketShutdown.Both)
                s.Close()
                Return 201                                          ' Errore in risposta nessun pagamento effettuato
            End If
            If s.Available > 0 Then
                nBytes = s.Receive(RcvBytes)
                ReceivedBytesStr = ReceivedBytesStr & Encoding.ASCII.GetString(RcvBytes, 0, nBytes)
            End If
            ' Searching the whole accumulated text still finds a tag that was split across two
            ' reads.
            If ReceivedBytesStr.IndexOf("<XML_01>") <> -1 Then
                ' End of start of XML message CR/LF <XML>
                Exit While
            End If
        End While
        i = ReceivedBytesStr.IndexOf("<XML_01>")
        ' Keeps the four characters just before the opening tag, which are the reply's length
        ' prefix, and drops anything earlier; e.g. a tag at index 10 keeps text from index 6.
        If i > 4 Then
            ' remove preciding things
            ReceivedBytesStr = ReceivedBytesStr.Substring(i - 4)
        End If
        ' The second wait reuses the same start time, so TimeOut limits both waits together rather
        ' than each one.
        While True
            System.Windows.Forms.Application.DoEvents()
            Dim dateValue As Date = Date.Now
            TimeDiff = dateValue.Subtract(CDate(StartString))
            If TimeDiff.TotalSeconds > EftPos.TimeOut Then
                s.Shutdown(SocketShutdown.Both)
                s.Close()
                Return 201                                          ' Errore in risposta nessun pagamento effettuato
            End If
            If s.Available > 0 Then
                nBytes = s.Receive(RcvBytes)
                ReceivedBytesStr = ReceivedBytesStr & Encoding.ASCII.GetString(RcvBytes, 0, nBytes)
            End If
            If ReceivedBytesStr.IndexOf("</XML_01>") <> -1 Then
                ' End of XML message CR/LF </XML>
                Exit While
            End If
        End While

        i = ReceivedBytesStr.IndexOf("</XML_01>")
        ' 9 is the length of "</XML_01>", so the text is cut right after the closing tag, dropping
        ' the trailing CR/LF and anything that follows.
        ReceivedBytesStr = ReceivedBytesStr.Substring(0, i + 9)
        Dim msgByteCount As Integer
        ' The prefix must equal the total length including itself; e.g. "0212" requires 212
        ' characters from the prefix through the closing tag. A non-numeric prefix raises an error
        ' that the handler deals with.
        msgByteCount = CInt(ReceivedBytesStr.Substring(0, 4))
        If msgByteCount <> ReceivedBytesStr.Length Then
            ' Il numero di caratteri trasferiti e' diverso
            s.Shutdown(SocketShutdown.Both)
            s.Close()
            Return 203                                              ' Errore strutturale del messagggio
        End If
        Dim fPIWriter As StreamWriter
        fPIWriter = File.CreateText("_QPayMC_PI.tmp")
        ' Only the XML without the prefix is saved, because the helpers parse this file as an XML
        ' document.
        fPIWriter.WriteLine(ReceivedBytesStr.Substring(4))
        fPIWriter.Close()

        ' X XML2
        Dim RecXmlStr_ID_OPERAZIONE As String = ""
        Dim RecXmlStr_ESITO As String = ""
        Dim RecXmlStr_CONFERMA_STAMPA As String = ""
        Dim RecXmlStr_NUMERO_OPERAZIONE As String = ""
        Dim RecXmlStr_Data As String = ""
        Dim RecXmlStr_Ora As String = ""
        Dim RecXmlStr_BANCA_ACQ As String = ""

        Dim RecXmlStr_DESCRIZIONE_ESITO As String = ""
        Dim RecXmlStr_Temp As String
        RecXmlStr_DESCRIZIONE_ESITO = ""
        RecXmlStr_CONFERMA_STAMPA = ""

        Dim RecXmlInt_Amount As Long
        RecXmlInt_Amount = 0

        ' Each field is read by reopening and scanning the file from the start; a missing element
        ' yields "".
        RecXmlStr_ID_OPERAZIONE = getXmlFileElement("_QPayMC_PI.tmp", "ID_OPERAZIONE")
        RecXmlStr_ESITO = getXmlFileElement("_QPayMC_PI.tmp", "ESITO")
        RecXmlStr_DESCRIZIONE_ESITO = getXmlFileElement("_QPayMC_PI.tmp", "DESCRIZIONE_ESITO")
        RecXmlStr_CONFERMA_STAMPA = getXmlFileElement("_QPayMC_PI.tmp", "CONFERMA_STAMPA")
        RecXmlStr_NUMERO_OPERAZIONE = getXmlFileElement("_QPayMC_PI.tmp", "NUMERO_OPERAZIONE")
        RecXmlStr_Temp = getXmlFileElement("_QPayMC_PI.tmp", "IMPORTO")
        ' A missing amount counts as 0, which fails the amount check below unless Amount is also
        ' 0.
        If RecXmlStr_Temp = "" Then
            RecXmlInt_Amount = 0
        Else
            RecXmlInt_Amount = CLng(RecXmlStr_Temp)
        End If
        RecXmlStr_Data = getXmlFileElement("_QPayMC_PI.tmp", "DATA")
        RecXmlStr_Ora = getXmlFileElement("_QPayMC_PI.tmp", "ORA")
        RecXmlStr_BANCA_ACQ = getXmlFileElement("_QPayMC_PI.tmp", "BANCA_ACQ")
        ' Rows RIGA_01 to RIGA_21 fill posRecRow(1) to posRecRow(21); a Bold attribute of "0"
        ' selects font 1, and any other value or a missing attribute selects font 2.
        For i = 1 To 21
            posRecRow(i) = getXmlFileElement("_QPayMC_PI.tmp", "RIGA_" & i.ToString("00"))
            If "0" = getXmlFileAttribute("_QPayMC_PI.tmp", "RIGA_" & i.ToString("00"), "Bold") Then
                posRecFont(i) = 1
            Else
                posRecFont(i) = 2
            End If
        Next
        posRecRow(0) = "PRINT"

        ' Advanced before the outcome checks, so a refused payment also uses up an operation
        ' number.
        NumOper = (NumOper + 1) Mod 100
        ' All three checks must pass: ESITO "TRUE", description "TRANSAZIONE ESEGUITA", and a
        ' returned amount equal to the requested one. Each failure stores the outcome and
        ' description in eftposResult and eftposResDescription and returns 202.
        If RecXmlStr_ESITO <> "TRUE" Then
            ' Transazione non avvenuta
            s.Shutdown(SocketShutdown.Both)
            s.Close()
            eftposResult = RecXmlStr_ESITO
            eftposResDescription = RecXmlStr_DESCRIZIONE_ESITO
            Return 202                          ' Errore in risposta nessun pagamento effettuato
        End If
        If RecXmlStr_DESCRIZIONE_ESITO <> "TRANSAZIONE ESEGUITA" Then
            ' Transazione non avvenuta
            s.Shutdown(SocketShutdown.Both)
            s.Close()
            eftposResult = RecXmlStr_ESITO
            eftposResDescription = RecXmlStr_DESCRIZIONE_ESITO
            Return 202                          ' Errore in risposta nessun pagamento effettuato
        End If
        If RecXmlInt_Amount <> (Amount.ToString) Then
            ' Incoerenza sull'importo
            s.Shutdown(SocketShutdown.Both)
            s.Close()
            eftposResult = RecXmlStr_ESITO
            eftposResDescription = RecXmlStr_DESCRIZIONE_ESITO
            Return 202                          ' Errore in risposta nessun pagamento effettuato
        End If
        ' The confirmation uses the same prefix format and the already advanced number, then
        ' advances it again; e.g. a request sent as 05 is confirmed as 06, and the next call
        ' starts at 07.
        If RecXmlStr_CONFERMA_STAMPA = "SI" Then
            ' Invio conferma
            Xml = New XmlTextWriter("_QPayMC_PCO.tmp", System.Text.Encoding.ASCII)
            Xml.WriteStartElement("XML_01")
            Xml.WriteElementString("ID_VERSIONE", "01.00.00")
            Xml.WriteElementString("CASHID", CashId.ToString("0000"))
            Xml.WriteElementString("ID_OPERAZIONE", "CONFERMA STAMPA")
            Xml.WriteElementString("ESITO", "TRUE")
            Xml.WriteElementString("DESCRIZIONE_ESITO", "TRANSAZIONE ESEGUITA")
            Xml.WriteElementString("CONFERMA_STAMPA", "NO")
            Xml.WriteStartElement("DATI")
            Xml.WriteElementString("NUMERO_OPERAZIONE", NumOper.ToString("00"))
            Xml.WriteEndElement()
            Xml.WriteEndElement()
            Xml.Close()

            ' OpenTextFile opens a file and returns a TextStream that can be read from or written to.
            fPI = File.OpenText("_QPayMC_PCO.tmp")
            ' Read from the TextStream until the end of the file.
            textStr = fPI.ReadToEnd
            ' Close the file.
            fPI.Close()
            textStrLen = (textStr.Length + 4).ToString("0000")
            textStr = textStrLen & textStr
            SndBytes = System.Text.Encoding.ASCII.GetBytes(textStr & ControlChars.Cr & ControlChars.Lf)

            ' The byte array SndBytes is sent to the destination host.
            s.Send(SndBytes, 0, SndBytes.Length, SocketFlags.None)
            NumOper = (NumOper + 1) Mod 100

            ReceivedBytesStr = ""
            StartString = System.DateTime.Now
            ' Waits for the terminal's answer to the confirmation for at most 5 seconds, until the
            ' closing tag arrives, or until more than 4096 characters arrive; the answer is not
            ' examined and the result stays 0.
            While True
                System.Windows.Forms.Application.DoEvents()
                Dim dateValue As DateTime = Date.Now
                TimeDiff = dateValue.Subtract(CDate(StartString))
                If TimeDiff.TotalSeconds > 5.0 Then
                    Exit While
                End If
                If s.Available > 0 Then
                    nBytes = s.Receive(RcvBytes)
                    ReceivedBytesStr = ReceivedBytesStr & Encoding.ASCII.GetString(RcvBytes, 0, nBytes)
                    If ReceivedBytesStr.Length > 4096 Then
                        Exit While
                    End If
                    If ReceivedBytesStr.IndexOf("</XML_01>") > -1 Then
                        Exit While
                    End If
                End If
            End While
        End If
        s.Shutdown(SocketShutdown.Both)
        s.Close()

        Return 0

EFTPOSQpayMC_Error:

        Err.GetException()
        ' Error 5 is cleared and execution resumes at the next statement; any other error closes
        ' the socket, shows code 1100 and exits the application.
        If Err.Number = 5 Then
            Err.Clear()
            Resume Next
        End If
        s.Close()
        MsgBox("Error " & 1100 & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ConfirmedApplicationExit = True
        Application.Exit()

        Return 200                                                              ' Errore inaspettato


    End Function

    ''' <summary>
    ''' Returns the text of the first element with the given name in document order, or "" if there
    ''' is none; e.g. NUMERO_OPERAZIONE matches its first occurrence at any nesting depth.
    ''' </summary>
    Private Function getXmlFileElement(ByVal fileName As String, ByVal elementName As String) As String

        getXmlFileElement = ""

        On Error GoTo getXmlFileElement_Error

        ' X XML5
        Dim xmlStr As String
        ' With XmlResolver set to Nothing the reader does not resolve external resources such as a
        ' DTD.
        Dim Element As XmlReader = New XmlTextReader(fileName) With {.XmlResolver = Nothing}
        Do While (Element.Read())
            System.Windows.Forms.Application.DoEvents()
            If Element.NodeType = XmlNodeType.Element Then
                xmlStr = Element.Name
                If xmlStr = elementName Then
                    ' ReadElementString needs an element that holds only text; an element with
                    ' children raises an error, which exits the application.
                    getXmlFileElement = Element.ReadElementString()
                    Exit Do
                End If
            End If
        Loop
        Element.Close()

        Exit Function

getXmlFileElement_Error:

        Err.GetException()
        MsgBox("Error " & Str(ERROR_getXmlFileElement) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ConfirmedApplicationExit = True
        Application.Exit()

    End Function

    ''' <summary>
    ''' Looks only at the first element with the given name and returns the named attribute's value,
    ''' or "" when that element has no attributes, lacks the attribute, or does not occur at all.
    ''' </summary>
    Private Function getXmlFileAttribute(ByVal fileName As String, ByVal elementName As String, ByVal attributeName As String) As String

        getXmlFileAttribute = ""

        On Error GoTo getXmlFileAttribute_Error

        Dim xmlStr As String
        Dim Element As XmlReader = New XmlTextReader(fileName) With {.XmlResolver = Nothing}
        Do While (Element.Read())
            System.Windows.Forms.Application.DoEvents()
            If Element.NodeType = XmlNodeType.Element Then
                If Element.Name = elementName Then
                    If Element.AttributeCount > 0 Then
                        Do While (Element.MoveToNextAttribute())
                            xmlStr = Element.Name
                            If xmlStr = attributeName Then
                                getXmlFileAttribute = Element.Value
                                Exit Do
                            End If
                        Loop
                        ' The inner Exit Do only leaves the attribute loop; this one also stops
                        ' the element scan, whether or not the attribute was found.
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
            End If
        Loop
        Element.Close()

        Exit Function

getXmlFileAttribute_Error:

        Err.GetException()
        MsgBox("Error " & Str(ERROR_getXmlFileAttribute) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ConfirmedApplicationExit = True
        Application.Exit()

    End Function
#End Region

End Class
End Namespace
