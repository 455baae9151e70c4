Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' LannoLia's control panel (Form1's buttons) on the printer stand-in: each button's own handler
''' is called as a click calls it; message boxes are recorded and answered, DgfeForm is filled in
''' as the user fills it.
''' </summary>
Public Class LannoLiaPanelTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder holding In, Out and Log; once the constructor makes
    ''' it the current directory, settings.xml is read from it, and the paper roll and
    ''' Log/RepZLog.txt are read back from it.
    ''' </summary>
    Private ReadOnly runDir As String = NewRunDir("LannoLiaPanel")
    ''' <summary>
    ''' Every message-box text the timer answered, in the order it saw them; tests check membership,
    ''' or count repeats as at the end of the clock test.
    ''' </summary>
    Private ReadOnly shown As New List(Of String)
    Private form As LannoLia.Form1
    ''' <summary>
    ''' This is a Windows Forms Timer, so Tick runs on the UI thread while a handler waits in a
    ''' modal box or dialog; that is how a handler invoked synchronously by Click gets its boxes
    ''' answered.
    ''' </summary>
    Private closer As Timer
    ' What the user does in DgfeForm when it opens
    Private onDgfeForm As Action(Of LannoLia.DgfeForm)

    ''' <summary>
    ''' The order matters: the settings are copied and the directory is set before Form1 exists, and
    ''' the timer starts before Show, so any box raised while Load runs is already answered.
    ''' </summary>
    Public Sub New()
        File.Copy(ShippedSettingsFile(), Path.Combine(runDir, "settings.xml"))
        ' The current directory is process-wide, so Form1's relative paths resolve inside runDir.
        Environment.CurrentDirectory = runDir
        ' Questions are answered Yes, other boxes OK; DiagForm is closed once shown
        closer = New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    ' ToList snapshots OpenForms because answering or closing a
                                    ' form inside the loop changes that collection.
                                    For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        Dim text As String = MessageBoxText(open)
                                        If text IsNot Nothing Then
                                            shown.Add(text)
                                            ' Setting DialogResult ends the modal box with that
                                            ' value; a text ending in "?" gets Yes, any other text
                                            ' gets OK.
                                            open.DialogResult = If(text.EndsWith("?"), DialogResult.Yes, DialogResult.OK)
                                        ElseIf TypeOf open Is LannoLia.DiagForm Then
                                            open.Close()
                                        ElseIf TypeOf open Is LannoLia.DgfeForm AndAlso open.Visible AndAlso onDgfeForm IsNot Nothing Then
                                            onDgfeForm(open)
                                        End If
                                    Next
                                End Sub
        closer.Start()
        form = New LannoLia.Form1
        form.Show()
        ' DoEvents lets Load and the first ticks run before the test's first step.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This is set before the form is disposed, and the timer is disposed last, so any box
        ' raised while the form closes is still answered.
        LannoLia.Global.ConfirmedApplicationExit = True
        form.Dispose()
        closer.Dispose()
    End Sub

    ' A button's click handler, as the click calls it
    Private Sub Click(ByVal target As Object, ByVal handler As String)
        ' The handler is found by name among private instance methods and called with a Nothing
        ' sender; an exception inside it arrives wrapped in TargetInvocationException.
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {Nothing, EventArgs.Empty})
    End Sub

    Private Function Member(ByVal name As String) As Object
        ' Form1's controls and PrinterCmd are read as non-public instance properties; a name not
        ' found gives Nothing, and GetValue then throws.
        Return GetType(LannoLia.Form1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form, Nothing)
    End Function

    Private Function Printer() As Object
        ' The result is typed Object, so every printer call below is late-bound and its name and
        ' arguments are checked only at run time.
        Return Member("PrinterCmd")
    End Function

    Private Function PaperRoll() As String
        ' The whole roll is read each time, so an assertion sees everything printed since the run
        ' began, not only the last document.
        Return File.ReadAllText(Path.Combine(runDir, "MelreRaPaperRoll.txt"))
    End Function

    Private Sub Sale(ByVal text As String, ByVal amount As String)
        ' A receipt is opened, one department line is added, and it is paid in full; amounts use a
        ' comma decimal, so "2,50" later shows in the daily total as " 2.5".
        Printer.opApriScontrinoFiscale("1")
        Printer.opRepartoLight("1", "1", text, amount, "1", "1")
        Printer.opPaymentLight("1", "CONTANTI", amount, "0", "1", "1")
    End Sub

    ' DgfeForm by dates (today) or by the numbers of today's receipts, then Start
    Private Shared Sub Choose(ByVal dgfe As LannoLia.DgfeForm, ByVal first As String, ByVal last As String)
        If first IsNot Nothing Then
            ' Controls.Find with True searches nested containers; index 0 throws if the control is
            ' not found.
            CType(dgfe.Controls.Find("SelectNumber", True)(0), RadioButton).Checked = True
            dgfe.Controls.Find("IniNum", True)(0).Text = first
            dgfe.Controls.Find("EndNum", True)(0).Text = last
        End If
        dgfe.GetType().GetMethod("StartButton_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dgfe, {Nothing, EventArgs.Empty})
    End Sub

    Private Function JournalRead(ByVal first As String, ByVal last As String) As List(Of String)
        ' The action is stored before the click, because the form opens inside the click handler
        ' and the timer acts on it then; it stays set for later DgfeForms in the same test until
        ' it is replaced.
        onDgfeForm = Sub(d) Choose(d, first, last)
        Click(form, "DgfeReading_Click")
        ' The list box is read only after the handler returns, and Cast throws if any item is not
        ' a String.
        Return CType(Member("DgfeBox"), ListBox).Items.Cast(Of String)().ToList()
    End Function

    <Fact>
    Public Sub DiagnosticsShowStatusSerialAndDrawer()
        ' The drawer is opened before diagnostics, so DrawerDiag reports it open.
        Click(form, "openDrawer_Click")
        Click(form, "DiagPrinter_Click")
        Assert.Equal("99EM123456", LannoLia.Global.PrinterSN)
        Assert.Equal(LannoLia.Messages.STATUS_OK(1), LannoLia.Global.PrinterDiag)
        Assert.Equal(LannoLia.Messages.STATUS_OK(1), LannoLia.Global.DgfeDiag)
        Assert.Equal(LannoLia.Messages.DRAWER_OPEN(1), LannoLia.Global.DrawerDiag)
    End Sub

    <Fact>
    Public Sub VoidAndCloseButtonsEndTheOpenDocument()
        Printer.opApriScontrinoFiscale("1")
        Printer.opRepartoLight("1", "1", "PANE", "2,50", "1", "1")
        Click(form, "voidFiscReceipt_Click")
        Assert.Contains("ANNULLATO", PaperRoll())
        Printer.opApriScontrinoFiscale("1")
        Printer.opRepartoLight("1", "1", "LATTE", "1,20", "1", "1")
        Click(form, "closeFiscReceipt_Click")
        Assert.Contains("Comando chiusura scontrino", PaperRoll())
        Printer.opIniSNoFisc("1")
        Click(form, "closeNoFiscReceipt_Click")
        Printer.opReadStato(1)
        ' Chars is zero-based, so this checks the fourth character of the state read after the
        ' non-fiscal close.
        Assert.Equal("1"c, CStr(Printer.LastState).Chars(3))
    End Sub

    <Fact>
    Public Sub DailyTotalThenFiscalClosureWithItsLog()
        Sale("PANE", "2,50")
        Click(form, "ReadingDaily_Click")
        Assert.Contains(LannoLia.Messages.TOT_AMOUNT_MSG(1) & " 2.5", shown)
        Click(form, "FiscClosure_Click")
        Assert.Contains("CHIUSURA FISCALE N. 1", PaperRoll())
        Assert.Contains("Result=Ok", File.ReadAllText(Path.Combine(runDir, "Log", "RepZLog.txt")))
    End Sub

    ' The printer clock is a day behind with a receipt printed: setting it asks for the closure
    ' (printer error 17), which runs, and the clock is then set; right after a receipt it is set
    ' again in that receipt's minute
    <Fact>
    Public Sub ClockSetFromTheComputerOffersTheClosureFirst()
        Dim yesterday As Date = Date.Now.AddDays(-1)
        ' The arguments are day, month, year, hour and minute, so the next receipt is dated
        ' yesterday at noon.
        Printer.opProgDataOra(yesterday.Day, yesterday.Month, yesterday.Year, 12, 0)
        Sale("PANE", "1,00")
        Click(form, "SetTime_Click")
        Assert.Contains(LannoLia.Messages.FISC_CLOS_INFO(1), shown)
        Assert.Contains("CHIUSURA FISCALE N. 1", PaperRoll())
        Printer.opReadDataOra()
        Assert.Equal(Date.Now.Day, Printer.LastGG)
        Sale("LATTE", "1,00")
        Click(form, "SetTime_Click")
        Assert.DoesNotContain(LannoLia.Messages.DATE_BEFORE_MSG(1), shown)
        Assert.Equal(2, shown.FindAll(Function(m) m = LannoLia.Messages.PROG_DATE_TIME_OK_MSG(1)).Count)
    End Sub

    <Fact>
    Public Sub JournalReadByDatesAndByNumbers()
        Sale("PANE", "2,50")
        Sale("LATTE", "1,20")
        Dim lines As List(Of String) = JournalRead(Nothing, Nothing)
        Assert.Contains(lines, Function(l) l.StartsWith("PANE"))
        Assert.Contains(lines, Function(l) l.StartsWith("LATTE"))
        Assert.Equal(LannoLia.Messages.DGFE_READING_END(1), CType(Member("lblDgfeReadStatus"), Label).Text)
        Click(form, "ExitDgfeButton_Click")
        ' The range 2 to 2 selects only the second receipt of the day, the LATTE sale.
        lines = JournalRead("2", "2")
        Assert.Contains(lines, Function(l) l.StartsWith("LATTE"))
        Assert.DoesNotContain(lines, Function(l) l.StartsWith("PANE"))
        Click(form, "ExitDgfeButton_Click")
        ' An empty range ends at once, with no record
        Assert.Equal({""}, JournalRead("5", "6"))
    End Sub

    <Fact>
    Public Sub JournalPrintedByNumbers()
        Sale("PANE", "2,50")
        Sale("LATTE", "1,20")
        onDgfeForm = Sub(d) Choose(d, "2", "2")
        Click(form, "DgfePrinting_Click")
        ' The text is cut at the journal print header so that PANE, printed earlier on the roll,
        ' is not counted.
        Dim printed As String = PaperRoll().Substring(PaperRoll().IndexOf("STAMPA GIORNALE ELETTRONICO"))
        Assert.Contains("LATTE", printed)
        Assert.DoesNotContain("PANE", printed)
    End Sub

    <Fact>
    Public Sub DgfeFormCancelReadsNothing()
        ' Cancelling leaves the mode at 1 with no records and the read button enabled again.
        onDgfeForm = Sub(d) d.GetType().GetMethod("ExitButton_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(d, {Nothing, EventArgs.Empty})
        Click(form, "DgfeReading_Click")
        Assert.Equal(1, LannoLia.Global.SelectDgfeMode)
        Assert.Empty(CType(Member("DgfeBox"), ListBox).Items)
        Assert.True(CType(Member("DgfeReading"), Button).Enabled)
    End Sub

    ' The port drops after the second record: the read reopens it and goes on to the end. Stop
    ' after the second record ends a read as interrupted.
    <Fact>
    Public Sub PrinterErrorDuringTheReadIsRecoveredAndStopInterrupts()
        For i As Integer = 1 To 5
            Sale("ART " & i, "1,00")
        Next
        Dim box As ListBox = Member("DgfeBox")
        Dim dropped As Boolean = False
        AddHandler box.SelectedIndexChanged, Sub()
                                                 ' The guard closes the port only once; the second
                                                 ' handler added below sees dropped already True, so
                                                 ' this one then does nothing.
                                                 If box.Items.Count = 2 AndAlso Not dropped Then
                                                     dropped = True
                                                     Printer.PortClose()
                                                 End If
                                             End Sub
        Assert.Contains(JournalRead(Nothing, Nothing), Function(l) l.StartsWith("ART 5"))
        Assert.True(dropped)
        Assert.Equal(LannoLia.Messages.DGFE_READING_END(1), CType(Member("lblDgfeReadStatus"), Label).Text)
        Click(form, "ExitDgfeButton_Click")

        AddHandler box.SelectedIndexChanged, Sub()
                                                 If box.Items.Count = 2 Then Click(form, "StopDgfeButton_Click")
                                             End Sub
        ' The read stops after exactly the two records already listed.
        Assert.Equal(2, JournalRead(Nothing, Nothing).Count)
        Assert.Equal(LannoLia.Messages.DGFE_READING_INTERRUPTED(1), CType(Member("lblDgfeReadStatus"), Label).Text)
    End Sub

End Class
