Imports System.Threading
Imports System.Windows.Forms

' The settings tool through its own Form0_Main: SAVE and reading Settings.xml back, the
' printer slots and the Communication Test. Each form runs on an STA thread; a timer on that thread
' records every message box the form shows and answers it.
<Collection("ProgramData")>
Public Class LannoLiaConfigTests
    Implements IDisposable

    ''' <summary>
    ''' This is the machine-wide Settings.xml the tool itself reads and writes. The "ProgramData"
    ''' collection keeps xUnit from running these tests in parallel with one another.
    ''' </summary>
    Private ReadOnly settingsFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "EPSON", "LannoLia", "Settings.xml")
    ''' <summary>
    ''' Holds the original file's bytes, or Nothing when there was none; Dispose uses it to restore
    ''' the machine's state.
    ''' </summary>
    Private ReadOnly kept As Byte()
    ''' <summary>
    ''' A fresh temporary folder for each test instance, deleted with everything in it by Dispose.
    ''' </summary>
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "cfgtest" & Guid.NewGuid().ToString("N"))
    Private ReadOnly shown As New List(Of String)
    ''' <summary>
    ''' The reply given to every message box. SaveRefusesBadInput changes it before clicking, so the
    ''' same reply answers the SAVE warning and Exit's question.
    ''' </summary>
    Private answer As DialogResult = DialogResult.Yes

    Public Sub New()
        If File.Exists(settingsFile) Then
            kept = File.ReadAllBytes(settingsFile)
            ' Each test starts without Settings.xml, so SaveRefusesBadInput can assert that none
            ' was written.
            File.Delete(settingsFile)
        End If
        Directory.CreateDirectory(work)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' File.Delete does not throw when the file is absent, so this also covers tests that saved
        ' nothing.
        If kept Is Nothing Then File.Delete(settingsFile) Else File.WriteAllBytes(settingsFile, kept)
        Directory.Delete(work, True)
    End Sub

    ' Opens a new Form0_Main as the user does, runs the steps on it and closes it.
    Private Sub WithForm(steps As Action(Of Form))
        Dim failure As Exception = Nothing
        ' Forms need an STA thread. The timer is created on that same thread so it ticks inside
        ' the modal loops of the message boxes the form shows.
        Dim ui As New Thread(New ThreadStart(Sub()
                                 Dim closer As New Windows.Forms.Timer With {.Interval = 100}
                                 AddHandler closer.Tick, AddressOf AnswerMessageBoxes
                                 closer.Start()
                                 Try
                                     Using f As New LannoLiaConfig.Form0_Main()
                                         f.Show()
                                         steps(f)
                                     End Using
                                 Catch ex As Exception
                                     ' An exception cannot cross threads, so it is kept and
                                     ' rethrown after Join, together with the messages seen before
                                     ' it.
                                     failure = ex
                                 End Try
                                 closer.Dispose()
                             End Sub))
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ' Join makes the test wait until the form has been closed and disposed.
        ui.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message & " after: " & String.Join(" | ", shown), failure)
    End Sub

    Private Sub AnswerMessageBoxes(sender As Object, e As EventArgs)
        ' The list is copied before answering, since each closed box leaves Application.OpenForms.
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) MessageBoxText(f) IsNot Nothing).ToList()
            shown.Add(MessageBoxText(box))
            box.DialogResult = answer
        Next
    End Sub

    Private Shared Function Find(f As Form, name As String) As Control
        ' Nested controls are searched too, and Single fails when the name matches no control or
        ' more than one.
        Return f.Controls.Find(name, True).Single()
    End Function

    ' Sets a control as the user would: a check or radio button, a number, a list value or text.
    Private Shared Sub Put(f As Form, name As String, value As Object)
        ' Declared as Object, so Checked, Value, SelectedValue and Text are resolved at run time
        ' for whichever control type was found.
        Dim c As Object = Find(f, name)
        If TypeOf c Is CheckBox OrElse TypeOf c Is RadioButton Then
            c.Checked = CBool(value)
        ElseIf TypeOf c Is NumericUpDown Then
            c.Value = CDec(value)
        ElseIf TypeOf c Is ComboBox Then
            ' The list value is set, not the shown text; the tests pass values such as "prefix" or
            ' "suffix".
            c.SelectedValue = value
        Else
            c.Text = CStr(value)
        End If
    End Sub

    Private Shared Function Shows(f As Form, name As String) As String
        Dim c As Object = Find(f, name)
        ' CStr of a Boolean gives "True" or "False", the same form CheckSlot gets from
        ' CStr(v.Value).
        If TypeOf c Is CheckBox OrElse TypeOf c Is RadioButton Then Return CStr(c.Checked)
        If TypeOf c Is NumericUpDown Then Return CStr(c.Value)
        Return c.Text
    End Function

    ' Existing folders for input, output and the four logs, so that SAVE passes its checks.
    Private Sub PutFolders(f As Form)
        ' Six folders are created and filled in, covering input, output and four logs.
        For Each name In {"InputFilePath", "OutputFilePath", "InputLogFilePath", "OutputLogFilePath", "ClosureLogFilePath", "LannoLiaLogFilePath"}
            Directory.CreateDirectory(Path.Combine(work, name))
            Put(f, name, Path.Combine(work, name))
        Next
    End Sub

    ' Slot i: the even ones installed, serial, LAN and USB in turn, each with its own values.
    Private Shared Function Slot(i As Integer) As Dictionary(Of String, Object)
        Dim values As New Dictionary(Of String, Object) From {
            {"PrinterInstalledCheckBox", i Mod 2 = 0}, {"PrinterCashRegisterIDTextBox", CStr(i * 7)},
            {"PrinterJavaPOSModeCheckBox", i Mod 4 = 0}, {"PrinterIPAddressTextBox", "127.0.0." & i},
            {{"Printer_9600", "Printer_19200", "Printer_38400", "Printer_115200"}(i Mod 4), True},
            {"PrinterSerialNumberTextBox", "99MEX" & i.ToString("000000")}}
        ' The connection type rotates by i Mod 3, and only the matching port field is set.
        Select Case i Mod 3
            Case 0
                values.Add("PrinterSerialCOMRadioButton", True)
                values.Add("PrinterSerialPortNumber", i)
            Case 1
                values.Add("PrinterLANRadioButton", True)
                values.Add("PrinterTCPPortTextBox", CStr(9100 + i))
            Case Else
                values.Add("PrinterUSBRadioButton", True)
        End Select
        Return values
    End Function

    Private Shared Sub PutSlot(f As Form, i As Integer)
        ' The slot number is chosen first, so the values that follow land in that slot.
        Put(f, "NumericUpDownPrinterNum", i)
        For Each v In Slot(i)
            Put(f, v.Key, v.Value)
        Next
    End Sub

    Private Shared Sub CheckSlot(f As Form, i As Integer)
        Put(f, "NumericUpDownPrinterNum", i)
        For Each v In Slot(i)
            ' Values are compared as text, so numbers and Booleans match what Shows returns.
            Assert.True(CStr(v.Value) = Shows(f, v.Key), "Printer" & i & " " & v.Key & ": " & Shows(f, v.Key))
        Next
    End Sub

    ' Brings the button's tab pages to the front, as the user does, and clicks it.
    Private Shared Sub Click(f As Form, name As String)
        Dim button = Find(f, name)
        Dim page = button.Parent
        ' Every enclosing tab page is selected, working outward to the form, so the button ends up
        ' on screen.
        While page IsNot f
            If TypeOf page Is TabPage Then CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
            page = page.Parent
        End While
        ' PerformClick raises Click only when the button can be selected, which needs its pages to
        ' be showing.
        CType(button, Button).PerformClick()
    End Sub

    <Fact>
    Public Sub SavedSettingsComeBackInEverySlot()
        WithForm(Sub(f)
                     PutFolders(f)
                     For i = 1 To 10
                         PutSlot(f, i)
                     Next
                     ' All ten slots are filled on one form before one SAVE.
                     Click(f, "saveButton")
                 End Sub)
        Assert.Contains(shown, Function(m) m.StartsWith("File Settings.xml saved"))
        ' The second form is new, so what it shows must come from the saved file.
        WithForm(Sub(f)
                     For i = 1 To 10
                         CheckSlot(f, i)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub SwitchingSlotsKeepsEachSlotsValues()
        WithForm(Sub(f)
                     ' Slots 3 and 4 are never saved here, so both must keep their values in the
                     ' form while it switches between them.
                     PutSlot(f, 3)
                     PutSlot(f, 4)
                     CheckSlot(f, 3)
                     CheckSlot(f, 4)
                 End Sub)
    End Sub

    ' The printer stand-in answers as the RT printer 99MEM123456 on COM1, USB and any LAN address
    ' with a port above 0.
    <Theory>
    <InlineData("PrinterSerialCOMRadioButton=True;PrinterSerialPortNumber=1", "Communication OK." & vbCrLf & vbCrLf & "Printer serial number = 99MEM123456")>
    <InlineData("PrinterLANRadioButton=True;PrinterIPAddressTextBox=127.0.0.1;PrinterTCPPortTextBox=0", "Communication KO.")>
    <InlineData("PrinterUSBRadioButton=True;PrinterSerialNumberTextBox=99MEM654321", "Communication OK but the serial number does not match")>
    Public Sub CommunicationTestReportsWhatThePrinterAnswers(settings As String, message As String)
        WithForm(Sub(f)
                     ' The slot is marked installed before the connection fields are set.
                     Put(f, "PrinterInstalledCheckBox", True)
                     For Each setting In settings.Split(";"c)
                         Put(f, setting.Split("="c)(0), setting.Split("="c)(1))
                     Next
                     Click(f, "PrinterCommunicationTestButton")
                 End Sub)
        Assert.Contains(shown, Function(m) m.StartsWith(message))
    End Sub

    ' Each SAVE check: the bad input ("IN" stands for the input folder), the message it gives, and
    ' no Settings.xml written; Exit then asks to save.
    <Theory>
    <InlineData("InputFilePath=", "Input folder non specified!", "Yes")>
    <InlineData("OutputFilePath=", "Output file enabled but no folder specified!", "Yes")>
    <InlineData("OutputFilePath=IN;InputFileName=*", "input file search criteria too loose", "Yes")>
    <InlineData("OutputFilePath=IN;outputFilenamePrefixSuffixComboBox=suffix", "with no output file prefix set", "Yes")>
    <InlineData("OutputFilePath=IN;outputFilenamePrefixSuffixComboBox=prefix", "Output file path same as input folder. Epson", "No")>
    <InlineData("InputLogFilePath=", "Input log file enabled but no folder specified!", "Yes")>
    <InlineData("InputLogFileName=", "Input log file enabled but no filename specified!", "Yes")>
    <InlineData("InputLogFilePath=IN", "Input log file path same as input folder", "No")>
    <InlineData("OutputLogFilePath=", "Output log file enabled but no folder specified!", "Yes")>
    <InlineData("OutputLogFileName=", "Output log file enabled but no filename specified!", "Yes")>
    <InlineData("OutputLogFilePath=IN", "Output log file path same as input folder", "No")>
    <InlineData("ClosureLogFilePath=", "Z Report log file enabled but no folder specified!", "Yes")>
    <InlineData("ClosureLogFileName=", "Z Report log file enabled but no filename specified!", "Yes")>
    <InlineData("ClosureLogFilePath=IN", "Closure log file path same as input folder", "No")>
    <InlineData("LannoLiaLogFilePath=", "LannoLia log file enabled but no folder specified!", "Yes")>
    <InlineData("LannoLiaLogFileName=", "LannoLia log file enabled but no filename specified!", "Yes")>
    <InlineData("LannoLiaLogFilePath=IN", "LannoLia log file path same as input folder", "No")>
    <InlineData("OutputFileAgeingCheckBox=True;OutputFileMaxDays=", "Output file ageing enabled but max days not indicated!", "Yes")>
    <InlineData("OutputFileAgeingCheckBox=True;OutputFileMaxDays=5;MaxOldOutputFiles=", "Output file ageing enabled but max files not indicated!", "Yes")>
    <InlineData("LogFileAgeingCheckBox=True;LogMaxDays=", "Log file ageing enabled but max days not indicated!", "Yes")>
    <InlineData("LogFileAgeingCheckBox=True;LogMaxDays=5;MaxOldLogFiles=", "Log file ageing enabled but max files not indicated!", "Yes")>
    <InlineData("PrinterInstalledCheckBox=True;PrinterLANRadioButton=True;PrinterIPAddressTextBox=127.0.1", "IP address format error. Printer 1", "Yes")>
    <InlineData("PrinterInstalledCheckBox=True;PrinterLANRadioButton=True;PrinterIPAddressTextBox=127..0.1", "Part of the IP address does not contain a value. Printer 1", "Yes")>
    <InlineData("PrinterInstalledCheckBox=True;PrinterLANRadioButton=True;PrinterIPAddressTextBox=127.0.0.x", "IP address must be numeric. Printer 1", "Yes")>
    Public Sub SaveRefusesBadInput(settings As String, message As String, reply As String)
        WithForm(Sub(f)
                     PutFolders(f)
                     For Each setting In settings.Split(";"c)
                         Dim nameValue = setting.Split("="c)
                         ' "IN" becomes the input folder, which PutFolders has just created.
                         Put(f, nameValue(0), If(nameValue(1) = "IN", Path.Combine(work, "InputFilePath"), nameValue(1)))
                     Next
                     ' The reply is chosen before SAVE: "No" declines the same-folder warnings,
                     ' and the same reply then answers Exit's question.
                     answer = CType([Enum].Parse(GetType(DialogResult), reply), DialogResult)
                     Click(f, "saveButton")
                     Click(f, "ExitButton")
                 End Sub)
        Assert.Contains(shown, Function(m) m.Contains(message))
        Assert.Contains("Save settings ???", shown)
        ' Every case must leave Settings.xml unwritten.
        Assert.False(File.Exists(settingsFile))
    End Sub
End Class
