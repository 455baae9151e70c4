' Dialog form that lets the user pick a range either as two dates or as a start date plus a start
' and end number, with its labels localized through Messages by [Global].Language. The two radio
' handlers switch which inputs are shown. StartButton and ExitButton write the choice into shared
' variables (StartDate, FinishDate, StartNum, FinishNum, SelectDgfeMode) and close the form. Every
' handler routes unexpected errors to a message box followed by setting ConfirmedApplicationExit
' and exiting the application.
Namespace LannoLia
Partial Public Class DgfeForm
    Inherits System.Windows.Forms.Form
    Dim FiscalPrinter As New AxMelreRa.AxMivolixFPControl

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    'Costanti Messagi di ERRORE
    Const ERROR_ExitButton_Click As Integer = 2000
    ''' <summary>
    ''' Each code is joined with Err.Number in the error box; Str pads positive numbers with a
    ''' space, so code 2002 with error 5 reads "Error N 2002, 5 " followed by the description.
    ''' </summary>
    Const ERROR_StartButton_Click As Integer = 2001
    Const ERROR_DgfeForm_Load As Integer = 2002
    Const ERROR_SelectDate_CheckedChanged As Integer = 2003
    Const ERROR_SelectNumber_CheckedChanged As Integer = 2004


    Private Sub DgfeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error GoTo ManageErr

        ' Date mode is the default; this may raise SelectDate_CheckedChanged, but the lines below
        ' set the same layout either way.
        SelectDate.Checked = True

        Me.Text = Messages.DGFE_FORM_TEXT([Global].Language)
        AccessMode.Text = Messages.ACCESS_MODE_TEXT([Global].Language)
        SelectDate.Text = Messages.SELECT_DATE_TEXT([Global].Language)
        SelectNumber.Text = Messages.SELECT_NUMBER_TEXT([Global].Language)

        lblIniDate.Visible = True
        lblIniDate.Text = Messages.STARTING_DATE_TXT([Global].Language)

        lblEndDate.Visible = True
        lblEndDate.Text = Messages.END_DATE_TXT([Global].Language)

        IniDate.Visible = True
        EndDate.Visible = True

        lblIniNum.Visible = False
        ' Number labels get their text now while hidden, so the mode handlers only toggle Visible
        ' on them.
        lblIniNum.Text = Messages.STARTING_NUM_TXT([Global].Language)

        lblEndNum.Visible = False
        lblEndNum.Text = Messages.END_NUM_TXT([Global].Language)

        IniNum.Visible = False
        EndNum.Visible = False

        Exit Sub

ManageErr:
        Err.GetException()
        MsgBox("Error N" & Str(ERROR_DgfeForm_Load) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        ' Resume clears the error state and jumps to shutdown, so any failure while loading ends
        ' the whole application, not just this form.
        Resume ExitApp
ExitApp:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Date mode shows both date pickers and hides the number inputs.
    ''' </summary>
    Private Sub SelectDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectDate.CheckedChanged

        On Error GoTo ManageErr

        lblIniDate.Visible = True
        lblIniDate.Text = Messages.STARTING_DATE_TXT([Global].Language)
        lblEndDate.Visible = True
        IniDate.Visible = True
        EndDate.Visible = True
        lblIniNum.Visible = False
        lblEndNum.Visible = False
        IniNum.Visible = False
        EndNum.Visible = False

        Exit Sub

ManageErr:
        Err.GetException()
        MsgBox("Error N" & Str(ERROR_SelectDate_CheckedChanged) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume ExitApp
ExitApp:
        ConfirmedApplicationExit = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Number mode keeps IniDate as the starting date but hides EndDate, showing the two number
    ''' boxes instead.
    ''' </summary>
    Private Sub SelectNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectNumber.CheckedChanged

        On Error GoTo ManageErr

        lblIniDate.Visible = True
        lblIniDate.Text = Messages.STARTING_DATE_TXT([Global].Language)
        lblEndDate.Visible = False
        IniDate.Visible = True
        EndDate.Visible = False
        lblIniNum.Visible = True
        lblEndNum.Visible = True
        IniNum.Visible = True
        EndNum.Visible = True

        Exit Sub

ManageErr:
        Err.GetException()
        MsgBox("Error N" & Str(ERROR_SelectNumber_CheckedChanged) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume ExitApp
ExitApp:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub

    ''' <summary>
    ''' SelectDgfeMode 2 means a date range, 3 a start date plus number range; FinishDate is left
    ''' untouched in mode 3.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click

        On Error GoTo ManageErr

        If SelectDate.Checked Then
            StartDate = CDate(IniDate.Value)
            FinishDate = CDate(EndDate.Value)
            SelectDgfeMode = 2
        Else
            StartDate = CDate(IniDate.Value)
            ' CInt turns "12" into 12; empty or non-numeric text raises error 13, while a value
            ' too large for Integer raises a different error and falls to Case Else.
            StartNum = CInt(IniNum.Text)
            FinishNum = CInt(EndNum.Text)
            SelectDgfeMode = 3
        End If
        Me.Close()
CloseDone:
        Exit Sub

ManageErr:
        Err.GetException()
        Select Case Err.Number
            ' On bad numbers the mode is reset to 0 and both boxes cleared; Resume CloseDone skips
            ' Me.Close, so the form stays open for another try. StartDate and possibly StartNum
            ' are already overwritten by then.
            Case 13
                SelectDgfeMode = 0
                MsgBox("Vanno immessi valori numerici", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                IniNum.Text = ""
                EndNum.Text = ""
                Err.Clear()
                Resume CloseDone
            Case Else
                MsgBox("Error N" & Str(ERROR_StartButton_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
                Err.Clear()
                Resume ExitApp
        End Select
ExitApp:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        On Error GoTo ManageErr

        ' Mode 1 marks a cancel; FinishDate copies StartDate so the stored range collapses to a
        ' single date.
        SelectDgfeMode = 1
        FinishDate = StartDate
        Me.Close()
        Exit Sub

ManageErr:
        Err.GetException()
        MsgBox("Error N" & Str(ERROR_ExitButton_Click) & "," & Str(Err.Number) & " " & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
        Err.Clear()
        Resume ExitApp
ExitApp:
        ConfirmedApplicationExit = True
        Application.Exit()
    End Sub

End Class
End Namespace
