Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' LannoLia's command files (Form1_Activated and the handlers it calls) on the printer stand-in:
''' a file dropped into In is read by the timer loop, printed and answered in Out and Log.
''' </summary>
Public Class LannoLiaCommandTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own run folder. Start writes settings.xml here and makes it the
    ''' current directory, and the In, Out and Log folders and the paper roll file are all read
    ''' under it.
    ''' </summary>
    Private ReadOnly runDir As String = NewRunDir("LannoLiaCmd")
    ''' <summary>
    ''' Holds the text of each message box the closer timer answered, in the order they appeared.
    ''' Drop adds it to its failure message, and CheckFileAndMd5AreEnforced compares it exactly.
    ''' </summary>
    Private ReadOnly shown As New List(Of String)
    ''' <summary>
    ''' Captured when the instance is built, so Dispose can restore the thread culture after Start
    ''' switches it to it-IT.
    ''' </summary>
    Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    ''' <summary>
    ''' Both of these stay Nothing in a test that never calls Start, such as the SingleShot one, so
    ''' Dispose checks each before use.
    ''' </summary>
    Private form As LannoLia.Form1
    Private closer As Timer

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then
            ' The shared flag is set before the form is stopped and disposed, and it stays set for
            ' the rest of the test process.
            LannoLia.Global.ConfirmedApplicationExit = True
            ' After an error path's Application.Exit, Form1_Activated starts the timer again: in
            ' this process it would go on taking the next test's files
            CType(GetType(LannoLia.Form1).GetProperty("Timer", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form), Timer).Stop()
            ' The timer is stopped first, so no tick can reach the form while it is being
            ' disposed.
            form.Dispose()
        End If
        If closer IsNot Nothing Then closer.Dispose()
        ' The culture is restored last, whether or not Start ran.
        Threading.Thread.CurrentThread.CurrentCulture = culture
    End Sub

    ' The shipped settings.xml with the given replacements and message boxes off
    Private Shared Function Settings(ParamArray changes As String()) As String
        ' Message boxes are switched off in the shipped text before any caller change is applied.
        Dim text As String = File.ReadAllText(ShippedSettingsFile()).Replace("MsgBox=""Enabled""", "MsgBox=""Disabled""")
        ' Changes come in pairs (old text, new text), applied in order with plain String.Replace.
        ' An old text that is not found changes nothing and raises no error, and an odd count
        ' makes changes(i + 1) throw. For example, Settings("Extension=""Xml""",
        ' "Extension=""Txt""") runs once, with i = 0.
        For i As Integer = 0 To changes.Length - 1 Step 2
            text = text.Replace(changes(i), changes(i + 1))
        Next
        Return text
    End Function

    ' Starts Form1 in the run folder as Sub Main does, in the Italian culture the command files
    ' are written for; message boxes are recorded and answered
    Private Sub Start(ByVal settingsXml As String)
        ' Amounts in the command files, such as "1,50", use the comma decimal separator, and XML
        ' reports are expected as "2,3". So the culture must be set before the form reads
        ' anything.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        ' Settings.xml is written and the current directory is switched before Form1 is
        ' constructed, so relative folders resolve inside runDir.
        File.WriteAllText(Path.Combine(runDir, "settings.xml"), settingsXml)
        Environment.CurrentDirectory = runDir
        ' Every 100 ms the timer looks for open message boxes. Windows Forms timers also tick
        ' inside a modal box's own message loop, so a box shown by the program is still found and
        ' closed by setting its DialogResult.
        closer = New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    ' ToList copies the list first, because closing a box changes
                                    ' Application.OpenForms while it is being walked.
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) MessageBoxText(f) IsNot Nothing).ToList()
                                        shown.Add(MessageBoxText(box))
                                        box.DialogResult = DialogResult.OK
                                    Next
                                End Sub
        closer.Start()
        form = New LannoLia.Form1
        form.Show()
        ' Because the condition is always False, this pumps messages for the full second, giving
        ' the form time to load and start its timer.
        Pump(Function() False, 1)
    End Sub

    ''' <summary>
    ''' Pump runs the message loop in 20 ms steps until done returns True or the time is up. It
    ''' returns quietly either way, so callers assert afterwards; for example, Pump(…, 30) makes at
    ''' most about 1500 passes.
    ''' </summary>
    Private Shared Sub Pump(ByVal done As Func(Of Boolean), ByVal seconds As Double)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        ' done is checked before the deadline, so a condition that is already true returns without
        ' pumping at all.
        Do Until done() OrElse Date.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' Drops a file into In and lets the loop take it
    Private Sub Drop(ByVal name As String, ByVal text As String)
        Dim input As String = Path.Combine(runDir, "In", name)
        File.WriteAllText(input, text)
        ' The program removes an input file once it has taken it, so the file vanishing is the
        ' signal that it was handled.
        Pump(Function() Not File.Exists(input), 30)
        ' If the file is still there after 30 s, the failure lists the message boxes seen so far,
        ' which usually explains why.
        Assert.False(File.Exists(input), name & " was not taken: " & String.Join(" | ", shown))
    End Sub

    ' Sends a command file and returns its output file: "Out" + name (XML), name less 3 + "Out" (TXT)
    Private Function Send(ByVal name As String, ByVal ParamArray lines As String()) As String
        ' Lines are joined with CRLF and end with a trailing CRLF, so the last command line is
        ' also terminated.
        Drop(name, String.Join(vbCrLf, lines) & vbCrLf)
        ' EndsWith is case-sensitive, so only ".Xml" takes the XML branch. "Sale.Xml" gives
        ' "OutSale.Xml", and "Sale.Txt" keeps "Sale." and adds "Out", giving "Sale.Out".
        Return OutFile(If(name.EndsWith(".Xml"), "Out" & name, name.Substring(0, name.Length - 3) & "Out"))
    End Function

    Private Function OutFile(ByVal name As String) As String
        ' Carriage returns are removed so expected texts can be written with vbLf alone.
        Return File.ReadAllText(Path.Combine(runDir, "Out", name)).Replace(vbCr, "")
    End Function

    Private Function PaperRoll() As String
        Dim roll As String = Path.Combine(runDir, "MelreRaPaperRoll.txt")
        ' A missing roll reads as "", so Contains assertions fail with a message instead of
        ' throwing.
        Return If(File.Exists(roll), File.ReadAllText(roll).Replace(vbCr, ""), "")
    End Function

    <Fact>
    Public Sub FiscalReceiptXmlIsPrintedAndReported()
        Start(Settings())
        Dim report As String = Send("Sale.Xml", "<printerFiscalReceipt><Printer Num=""1"" />",
            "<beginFiscalReceipt Ope=""1"" />",
            "<printRecItem Ope=""1"" Text=""PANE"" Qty=""2"" UnitCost=""1,50"" Dep=""1"" Just=""1"" />",
            "<printRecItem Ope=""1"" Text=""LATTE"" Qty=""1"" UnitCost=""2,00"" Dep=""2"" Just=""1"" />",
            "<printRecVoidItem Ope=""1"" Text=""LATTE"" Qty=""1"" UnitCost=""2,00"" Dep=""2"" Just=""1"" />",
            "<printRecItemAdjustment Ope=""1"" Text=""PROMO"" Amount=""0,50"" Type=""0"" Dep=""1"" Just=""1"" />",
            "<printRecSubtotal Ope=""1"" Type=""1"" />",
            "<printRecSubtotalAdjustment Ope=""1"" Text=""PROMO"" Amount=""0,20"" Type=""1"" Dep=""1"" Just=""1"" />",
            "<printBarCode Ope=""1"" Pos=""10"" Width=""2"" Height=""66"" Hri=""BELOW"" Font=""FontB"" Tipo=""CODE39"" Text=""12345"" />",
            "<directIO OcxMethod=""opMsgVisoreCortesia"" Arg0=""1"" Arg1=""GRAZIE"" />",
            "<printReadProperty OcxProperty=""LastNumSF"" />",
            "<printRecTotal Ope=""1"" Text=""CONTANTI"" Amount=""2,30"" Type=""0"" Index=""1"" Just=""1"" />",
            "<openDrawer Ope=""1"" /></printerFiscalReceipt>")
        ' The attribute order asserted here is the order the XML report writes them in.
        Assert.Contains("<ReceiptReport Printer=""1"" CashDesk=""1"" Result=""Ok""", report)
        ' Worked total: PANE 2 × 1,50 = 3,00; LATTE 2,00 is added and then voided; the item
        ' adjustment takes off 0,50, leaving 2,50; the subtotal adjustment takes off 0,20, leaving
        ' 2,30, which appears as "2,3". LastNumSF is read before the total and shows "0".
        Assert.Contains("ReceiptNum=""1"" Total=""2,3"" LastNumSF=""0""", report)
        Assert.Contains("[BARCODE 4 12345]", PaperRoll())

        ' The refund title is printed ahead of the receipt that refunds
        report = Send("Refund.Xml", "<printerFiscalReceipt>",
            "<printRecMessage Ope=""1"" Type=""4"" Index=""1"" Font=""1"" Text=""PRATICA DI RESO 0001 0001"" />",
            "<beginFiscalReceipt Ope=""1"" />",
            "<printRecRefund Ope=""1"" Text=""PANE"" Qty=""1"" UnitCost=""1,50"" Dep=""1"" Just=""1"" />",
            "<printRecTotal Ope=""1"" Text=""CONTANTI"" Amount=""1,50"" Type=""0"" Index=""1"" Just=""1"" /></printerFiscalReceipt>")
        Assert.Contains("Result=""Ok"" Time=", report)
        ' Receipt numbers carry on within one run, so the refund is number 2. Its total is the
        ' refunded 1,50 reported as negative.
        Assert.Contains("ReceiptNum=""2"" Total=""-1,5""", report)
        ' The roll must show the message line directly before the receipt heading.
        Assert.Contains("PRATICA DI RESO 0001 0001" & vbLf & "SCONTRINO FISCALE N. 2", PaperRoll())

        ' A file the reader cannot parse is refused, and the program ends
        Assert.Contains("Result=""Ko""", Send("Amp.Xml", "<printerFiscalReceipt><Printer Num=""1"" />",
            "<printRecMessage Ope=""1"" Type=""4"" Index=""1"" Font=""1"" Text=""SALE & PEPE"" /><beginFiscalReceipt Ope=""1"" /></printerFiscalReceipt>"))
    End Sub

    ' Printer;2 among two installed printers, with "|" as the separator in and out
    <Fact>
    Public Sub FiscalReceiptTxtGoesToThePrinterItNames()
        ' Three pairs: TXT files, "|" as the separator, and printer 2 installed on LAN with CashId
        ' 7.
        Start(Settings("Extension=""Xml""", "Extension=""Txt""", "Separator="";""", "Separator=""|""",
                       "<Printer2 Installed=""False"" />", "<Printer2 Installed=""True"" Model=""FP90"" CashId=""7"" Communication=""LAN"" Port=""9100"" Address=""127.0.0.1"" />"))
        ' The file names printer 9 and then printer 2, and the report must name printer 2.
        Dim report As String = Send("Sale.Txt", "printerFiscalReceipt", "Printer|9", "Printer|2", "beginFiscalReceipt|1",
                                    "printRecItem|1|CAFFE|1|1,10|1|1", "printRecMessage|1|4|1|1|MACINATO",
                                    "printRecTotal|1|CONTANTI|1,10|0|1|1")
        ' TXT reports put each value after "= " and use the configured separator between fields.
        Assert.StartsWith("ReceiptReport" & vbLf & "Printer= 2|CashDesk= 7|Result=Ok|Time=", report)
        ' The TXT total is written with a dot, "1.1", even under it-IT, unlike the XML reports.
        Assert.Contains("ReceiptNum= 1|Total= 1.1", report)
        Assert.Contains("MACINATO", PaperRoll())
        ' A file without a Printer line goes to the last printer used
        Assert.Contains("Printer= 2|", Send("Void.Txt", "printerFiscalReceipt", "beginFiscalReceipt|1", "printRecItem|1|CAFFE|1|1,10|1|1", "printRecVoid|1"))
    End Sub

    ' A printNormal after endNonFiscal opens the next document itself
    <Fact>
    Public Sub NonFiscalDocumentIsPrinted()
        Start(Settings())
        Dim report As String = Send("Courtesy.Xml", "<printerNonFiscal><beginNonFiscal Ope=""1"" />",
            "<printNormal Ope=""1"" Font=""1"" Text=""RIGA DI CORTESIA"" /><endNonFiscal Ope=""1"" />",
            "<printNormal Ope=""1"" Font=""1"" Text=""SECONDA RIGA"" /><endNonFiscal Ope=""1"" /></printerNonFiscal>")
        Assert.Contains("<NotFiscalReceiptReport Printer=""1"" CashDesk=""1"" Result=""Ok""", report)
        ' The first number after "NON FISCALE N." is left open here; the next assertion pins the
        ' second document at 2.
        Assert.Contains("DOCUMENTO NON FISCALE" & vbLf & "RIGA DI CORTESIA" & vbLf & "NON FISCALE N.", PaperRoll())
        Assert.Contains("DOCUMENTO NON FISCALE" & vbLf & "SECONDA RIGA" & vbLf & "NON FISCALE N. 2", PaperRoll())
        ' A bare "&" inside an attribute is not well-formed XML, so the whole file fails to parse.
        Assert.Contains("Result=""Ko""", Send("Amp.Xml", "<printerNonFiscal><Printer Num=""1"" />",
            "<printNormal Ope=""1"" Font=""1"" Text=""SALE & PEPE"" /><endNonFiscal Ope=""1"" /></printerNonFiscal>"))
    End Sub

    ' Each report writes the counters of its own kind, also in the closure log
    <Fact>
    Public Sub FiscalReportsWriteTheirCounters()
        Start(Settings())
        Send("Sale.Xml", "<printerFiscalReceipt><beginFiscalReceipt Ope=""1"" />",
             "<printRecItem Ope=""1"" Text=""PANE"" Qty=""1"" UnitCost=""1,50"" Dep=""1"" Just=""1"" />",
             "<printRecTotal Ope=""1"" Text=""CONTANTI"" Amount=""1,50"" Type=""0"" Index=""1"" Just=""1"" /></printerFiscalReceipt>")
        Assert.Contains("Result=""Ok"" Time=", Send("X.Xml", "<printerFiscalReport><printXReport Ope=""1"" /></printerFiscalReport>"))
        Dim z As String = Send("Z.Xml", "<printerFiscalReport><printZReport Ope=""1"" /></printerFiscalReport>")
        ' After the single 1,50 sale, the Z report counts one fiscal receipt and 1,5 as the
        ' amount.
        Assert.Contains("FiscalReceiptNum=""1"" FinancialAmount=""1,5""", z)
        Assert.Contains("NonFiscalReceiptNum=""1""", Send("ZTot.Xml", "<printerFiscalReport><printZTotReport Ope=""1"" /></printerFiscalReport>"))
        Assert.Contains("CHIUSURA FISCALE N. 1", PaperRoll())
        ' The closure log lives in the Log folder under runDir, with one "Name=value;" record per
        ' file.
        Dim closures As String = File.ReadAllText(Path.Combine(runDir, "Log", "RepZLog.txt"))
        Assert.Contains("FileName=Z.Xml;Result=Ok;", closures)
        Assert.Contains("Result=""Ko""", Send("Amp.Xml", "<printerFiscalReport><Printer Num=""1"" /><printXReport Ope=""1"" Note=""A & B"" /></printerFiscalReport>"))
    End Sub

    <Fact>
    Public Sub PrinterCommandsAnswerInTheOutputFolder()
        ' Only the extension changes, so ";" stays the separator for these TXT files.
        Start(Settings("Extension=""Xml""", "Extension=""Txt"""))
        ' queryPrinterStatus names its own output file, status.txt, which is written to Out next
        ' to the command's report.
        Dim report As String = Send("Query.Txt", "printerCommand", "getDate", "queryPrinterStatus;1;status.txt")
        Assert.StartsWith("Command" & vbLf & "Printer= 1;CashDesk= 1;Result=Ok", report)
        Assert.Contains("PrinterSN=99EM123456", OutFile("status.txt"))
        Send("Sale.Txt", "printerFiscalReceipt", "beginFiscalReceipt;1", "printRecItem;1;PANE;1;1,50;1;1", "printRecTotal;1;CONTANTI;1,50;0;1;1")
        Dim today As Date = Date.Today
        ' The date fields are formatted with ";" between day, month and year, so each part becomes
        ' a separate field. The range from today to today must cover the sale just made.
        Send("Journal.Txt", "printerCommand", "queryEjContent;1;0;" & today.ToString("dd;MM;yyyy") & ";" & today.ToString("dd;MM;yyyy") & ";ej.txt")
        Assert.Contains("PANE", OutFile("ej.txt"))
    End Sub

    <Fact>
    Public Sub FiscalDocumentIsPrinted()
        Start(Settings())
        Dim report As String = Send("Invoice.Xml", "<printerFiscalDocument><beginFiscalDocument Ope=""1"" Amount=""0"" Kind=""0"" />",
            "<printFiscalDocumentLine Ope=""1"" Font=""1"" Text=""FATTURA DI PROVA"" />",
            "<printFiscalDocAmount Ope=""1"" /><endFiscalDocument Ope=""1"" Conf=""true"" /></printerFiscalDocument>")
        Assert.Contains("<FiscalDocumentReport Printer=""1"" CashDesk=""1"" Result=""Ok""", report)
        Assert.Contains("FATTURA DI PROVA", PaperRoll())
    End Sub

    ' A receipt left open is voided; one left in payment is closed
    <Fact>
    Public Sub OpenReceiptsAreVoidedOrClosed()
        Start(Settings("Extension=""Xml""", "Extension=""Txt"""))
        Send("Open.Txt", "printerFiscalReceipt", "beginFiscalReceipt;1", "printRecItem;1;PANE;1;1,50;1;1")
        ' The receipt from Open.Txt was left with an item and no total, so the void applies to it.
        Assert.Contains("Result=Ok", Send("Void.Txt", "printerVoidReceipt"))
        Assert.Contains("SCONTRINO N. 1 ANNULLATO", PaperRoll())
        ' Only 1,00 of the 1,50 is paid, which leaves the receipt in payment.
        Send("Part.Txt", "printerFiscalReceipt", "beginFiscalReceipt;1", "printRecItem;1;PANE;1;1,50;1;1", "printRecTotal;1;CONTANTI;1,00;0;1;1")
        Assert.Contains("Result=Ok;Time=", Send("Close.Txt", "printerCloseReceipt"))
        ' Nothing is open after the close, so a second close is refused.
        Assert.Contains("Result=Ko", Send("Again.Txt", "printerCloseReceipt"))
    End Sub

    ' printerPresetting and printerDataRequest are read but not handled; a printer that is not
    ' installed is refused; Printer="?" where no printer was named; a printerCommand file the
    ' reader cannot parse is refused
    <Fact>
    Public Sub UnhandledCommandsAndMissingPrintersAreRefused()
        Start(Settings())
        Dim preset As String = Send("Preset.Xml", "<printerPresetting><Printer Num=""1"" /></printerPresetting>")
        ' The report is parsed with XDocument, so it must itself be well-formed; the code is then
        ' read from its Description attribute.
        Assert.Contains("Error Code: 113;", Xml.Linq.XDocument.Parse(preset).Root.Attribute("Description").Value)
        Assert.Contains("Error Code: 113;", Send("Data.Xml", "<printerDataRequest />"))
        Dim report As String = Send("Third.Xml", "<printerFiscalReceipt><Printer Num=""3"" /><beginFiscalReceipt Ope=""1"" /></printerFiscalReceipt>")
        ' Printer 3 is not installed in the shipped settings, so its cash desk is reported as 0.
        Assert.Contains("Printer=""3"" CashDesk=""0"" Result=""Ko""", report)
        Assert.Contains("Error Code: 100;", report)
        ' With no Printer element in the file, both printer and cash desk are reported as "?".
        Assert.Contains("Printer=""?"" CashDesk=""?"" Result=""Ko""", Send("None.Xml", "<unknown />"))
        Assert.Contains("Result=""Ko""", Send("Amp.Xml", "<printerCommand><Printer Num=""1"" />",
            "<directIO OcxMethod=""opMsgVisoreCortesia"" Arg0=""1"" Arg1=""SALE & PEPE"" /></printerCommand>"))
    End Sub

    ' The loop takes only files of the set extension and never a name starting with "Out"
    <Fact>
    Public Sub LoopSkipsOwnAndForeignFiles()
        Start(Settings())
        ' The name has the set extension but starts with "Out", so the loop must leave it alone.
        Dim own As String = Path.Combine(runDir, "In", "OutOld.Xml")
        ' This file has a foreign extension, ".txt" against the set "Xml".
        Dim other As String = Path.Combine(runDir, "In", "Note.txt")
        File.WriteAllText(own, "<printerFiscalReport><printXReport Ope=""1"" /></printerFiscalReport>")
        File.WriteAllText(other, "printerFiscalReport")
        Send("X.Xml", "<printerFiscalReport><printXReport Ope=""1"" /></printerFiscalReport>")
        ' An extra second after X.Xml gives the loop further passes in which it could wrongly take
        ' either file.
        Pump(Function() False, 1)
        Assert.True(File.Exists(own))
        Assert.True(File.Exists(other))
        ' Had OutOld.Xml been handled, its report would have been named OutOutOld.Xml.
        Assert.False(File.Exists(Path.Combine(runDir, "Out", "OutOutOld.Xml")))
    End Sub

    ' Check file first: a matching MD5 lets the input through, a wrong one gives 114, a check file
    ' alone gives 117; both files go and each case is told and answered
    <Fact>
    Public Sub CheckFileAndMd5AreEnforced()
        ' Both check flags are switched on together by replacing their shared text in one pair.
        Start(Settings("FileCheckRequired=""False"" EnableFileCheck=""False""", "FileCheckRequired=""True"" EnableFileCheck=""True"""))
        Dim command As String = "<printerFiscalReport><printXReport Ope=""1"" /></printerFiscalReport>"
        ' The check file holds the MD5 of the command's ASCII bytes as lowercase hex with no
        ' dashes.
        Dim md5 As String = BitConverter.ToString(System.Security.Cryptography.MD5.Create().ComputeHash(Encoding.ASCII.GetBytes(command))).Replace("-", "").ToLower
        ' The input is written first, without waiting; Drop then waits on the check file.
        File.WriteAllText(Path.Combine(runDir, "In", "Good.Xml"), command)
        Drop("Good.chk", md5)
        Assert.Contains("Result=""Ok""", OutFile("OutGood.Xml"))
        ' The trailing space changes the hash, so the stored MD5 no longer matches.
        File.WriteAllText(Path.Combine(runDir, "In", "Bad.Xml"), command & " ")
        Drop("Bad.chk", md5)
        Assert.Contains("Error Code: 114;", OutFile("OutBad.Xml"))
        ' On a mismatch the input file is removed as well.
        Assert.False(File.Exists(Path.Combine(runDir, "In", "Bad.Xml")))
        ' Lost.chk has no matching Lost.Xml in In.
        Drop("Lost.chk", md5)
        Assert.Contains("Error Code: 117;", OutFile("OutLost.Xml"))
        Assert.Contains("File di input mancante." & vbLf & "****", File.ReadAllText(Path.Combine(runDir, "Log", "InputLog.txt")).Replace(vbCr, ""))
        ' The matching pair shows no box, so exactly these two messages appear, in this order.
        Assert.Equal({"Il file di controllo non corrisponde al file di input (MD5).", "File di input mancante."}, shown)
    End Sub

    ' Each log moves to name.old once it reaches LogFileSize KB, and a new one starts
    <Fact>
    Public Sub LogsRotateAtTheirSize()
        ' LogFileSize drops from 100 to 1, so a few large files are enough to pass the limit.
        Start(Settings("LogFileSize=""100""", "LogFileSize=""1"""))
        ' The padding is an XML comment, so each input still parses but its logged size grows by
        ' over 700 characters.
        Dim padding As String = "<!--" & New String("x"c, 700) & "-->"
        For i As Integer = 1 To 3
            ' Printer 3 is not installed, so each file is refused with 100, yet all three logs
            ' still record it.
            Assert.Contains("Error Code: 100;", Send("Rep" & i & ".Xml", "<printerFiscalReport><Printer Num=""3"" />" & padding, "<printXReport Ope=""1"" /></printerFiscalReport>"))
        Next
        For Each log As String In {"InputLog", "OutputLog", "RepZLog"}
            Assert.True(File.Exists(Path.Combine(runDir, "Log", log & ".old")), log & ".old")
            Dim current As String = File.ReadAllText(Path.Combine(runDir, "Log", log & ".txt"))
            ' The current log must hold the last file and not the first, which only went to .old.
            Assert.Contains("Rep3.Xml", current)
            Assert.DoesNotContain("Rep1.Xml", current)
        Next
    End Sub

    ' A terminal on this machine: each request is answered by reply, or not at all when it gives Nothing
    Private Shared Function Terminal(ByVal reply As Func(Of String, String)) As TcpListener
        ' Port 0 lets the system pick a free port; the test reads it back from LocalEndpoint.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim serve As New Threading.Thread(Sub()
                                              Try
                                                  ' Only one client is accepted, so the program is
                                                  ' expected to use one connection for the whole test.
                                                  Using client As TcpClient = listener.AcceptTcpClient()
                                                      Dim stream As NetworkStream = client.GetStream()
                                                      Dim buffer(4095) As Byte
                                                      Dim text As String = ""
                                                      Do
                                                          Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                                                          If n <= 0 Then Exit Do
                                                          text &= Encoding.ASCII.GetString(buffer, 0, n)
                                                          ' Data is collected across reads until the closing
                                                          ' tag arrives, since one request may come in several
                                                          ' chunks.
                                                          If text.Contains("</XML_01>") Then
                                                              Dim answer As String = reply(text)
                                                              text = ""
                                                              If answer IsNot Nothing Then
                                                                  ' The frame is a 4-digit length that counts its own
                                                                  ' 4 digits but not the trailing CRLF. For example, a
                                                                  ' 100-character answer is sent as "0104" followed by
                                                                  ' the answer.
                                                                  Dim bytes As Byte() = Encoding.ASCII.GetBytes((answer.Length + 4).ToString("0000") & answer & vbCrLf)
                                                                  stream.Write(bytes, 0, bytes.Length)
                                                              End If
                                                          End If
                                                      Loop
                                                  End Using
                                              Catch ex As Exception
                                              End Try
                                          End Sub)
        ' As a background thread, it cannot keep the test process alive.
        serve.IsBackground = True
        serve.Start()
        Return listener
    End Function

    ' The card total, and not the cash one after it, goes to the terminal: paid, refused or
    ' unanswered within EFTPOS TimeOut
    <Theory>
    <InlineData("TRUE", "Result=Ok;Time=")>
    <InlineData("FALSE", "Error Code: 0; 202;")>
    <InlineData("", "Error Code: 0; 201;")>
    Public Sub CardPaymentGoesThroughTheTerminal(ByVal outcome As String, ByVal expected As String)
        Dim listener As TcpListener = Terminal(Function(request)
                                                   ' An empty outcome sends no reply, so the program
                                                   ' waits out its EFTPOS TimeOut and reports 201.
                                                   If outcome = "" Then Return Nothing
                                                   ' The terminal gets the amount in cents: the card
                                                   ' line for 3,00 arrives as 300, which the reply
                                                   ' echoes back as "CARTA 300".
                                                   Dim amount As String = Text.RegularExpressions.Regex.Match(request, "<IMPORTO>(\d+)</IMPORTO>").Groups(1).Value
                                                   Return "<XML_01><ID_OPERAZIONE>PAGAMENTO</ID_OPERAZIONE><ESITO>" & outcome & "</ESITO><DESCRIZIONE_ESITO>TRANSAZIONE ESEGUITA</DESCRIZIONE_ESITO>" &
                                                          "<CONFERMA_STAMPA>NO</CONFERMA_STAMPA><DATI><IMPORTO>" & amount & "</IMPORTO><RIGA_01 Bold=""0"">CARTA " & amount & "</RIGA_01></DATI></XML_01>"
                                               End Function)
        Try
            Start(Settings("Extension=""Xml""", "Extension=""Txt""",
                           "<EFTPOS Installed=""False"" Model="""" Port="""" Address="""" TimeOut=""30""",
                           "<EFTPOS Installed=""True"" Model=""QPayMC"" Port=""" & CType(listener.LocalEndpoint, IPEndPoint).Port & """ Address=""127.0.0.1"" TimeOut=""2"""))
            ' The receipt totals 4,00 (2 × 1,50 + 1,00), paid as 3,00 by card and then 1,00 in
            ' cash.
            Dim report As String = Send("Card.Txt", "printerFiscalReceipt", "beginFiscalReceipt;1", "printRecItem;1;PANE;2;1,50;1;1",
                                        "printRecItem;1;LATTE;1;1,00;2;1", "printRecTotal;1;CARTA;3,00;2;1;1", "printRecTotal;1;CONTANTI;1,00;0;1;1")
            Assert.Contains(expected, report)
            ' The card line is printed whenever the terminal answered, even with FALSE.
            Assert.Equal(outcome <> "", PaperRoll().Contains("CARTA 300"))
            ' "TOTALE EURO" appears only when the payment succeeded.
            Assert.Equal(outcome = "TRUE", PaperRoll().Contains("TOTALE EURO"))
        Finally
            ' Stopping in Finally frees the port even when an assertion fails.
            listener.Stop()
        End Try
    End Sub

    ' SingleShot: the file named on the command line is handled, then the program ends
    <Fact>
    Public Sub SingleShotHandlesTheNamedFileAndExits()
        ' This test does not call Start: settings are written directly, the thread culture is left
        ' unchanged and form stays Nothing.
        File.WriteAllText(Path.Combine(runDir, "settings.xml"), Settings("Mode=""FreeRunning""", "Mode=""SingleShot"""))
        File.WriteAllText(Path.Combine(runDir, "In", "Once.Xml"), "<printerFiscalReport><printXReport Ope=""1"" /></printerFiscalReport>")
        ' The quoted path is relative to runDir, which is passed as the working folder. The
        ' assertion message shows that a False result means the program did not exit.
        Assert.True(RunLannoLia("""In\Once.Xml""", runDir), "LannoLia stayed up after its one file")
        Assert.Contains("Result=""Ok""", OutFile("OutOnce.Xml"))
        ' The handled file is gone from In, as in FreeRunning mode.
        Assert.False(File.Exists(Path.Combine(runDir, "In", "Once.Xml")))
    End Sub

End Class
