Option Strict Off
Option Explicit On


Imports System.Security.Cryptography


Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    'Esta variable constante es para apagar el ultimo error
    Const ERROR_DirectOcxCommand As Integer = 1039
    Private Function DirectOcxCommand(ByVal PrnIndex As Integer, ByVal OcxCommand As String, ByRef Parameters As Object) As Integer

        On Error GoTo errRtn


        Dim retValue As MelreRa.enumEPS_OP_RETVALUE
        Dim goBack As Boolean
        Dim cntComErr As Integer

        cntComErr = 0 'contar maximo errores en el bucle  "do"
        Do
            retValue = SendOcxCommand(OcxCommand, Parameters)
            If retValue <> MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Then
                ' A code not listed keeps goBack as it was, so while it is False the command is
                ' resent without counting.
                Select Case ErrorsRecovery(retValue, PrnIndex + 1)
                    Case 0 'error no recuperable
                        goBack = True
                    Case 1 'error recuperable por software
                        cntComErr = cntComErr + 1
                        ' The counter is shared with case 2, so three failures of either kind in
                        ' total end the loop.
                        If cntComErr >= 3 Then
                            goBack = True
                        Else
                            goBack = False
                        End If
                    Case 2 'error recuperable por el usuario
                        cntComErr = cntComErr + 1
                        If cntComErr >= 3 Then
                            goBack = True
                        Else
                            goBack = False
                        End If
                    ' The loop ends here, but the function still returns the failing code, not
                    ' success.
                    Case 3 'todo lo realizo exitosamente
                        goBack = True

                End Select
            End If

        Loop Until retValue = MelreRa.enumEPS_OP_RETVALUE.EPS_OP_SUCCESS Or goBack
        DirectOcxCommand = retValue
        Exit Function

errRtn:
        ' 16 shows the critical icon; 65536 brings the box to the foreground.
        MsgBox("Error " & Str(ERROR_DirectOcxCommand) & "," & Str(Err.Number) & " " & Err.Description, 16 + 65536)
        Err.Clear()
        Resume exitRtn
exitRtn:
        ConfirmedApplicationExit = True
        System.Windows.Forms.Application.Exit()

    End Function

    ''' <summary>
    ''' Calls the control's op named OcxCommand with as many leading elements of the Parameters
    ''' array as the op takes; the rest of the array is padding. An unknown op name or a failing
    ''' call is handled by the caller's error handler.
    ''' </summary>
    Private Function SendOcxCommand(ByVal OcxCommand As String, ByRef Parameters As Object) As MelreRa.enumEPS_OP_RETVALUE

        Dim OcxMethod As System.Reflection.MethodInfo = PrinterCmd.GetType.GetMethod(OcxCommand, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase)
        Dim Args(OcxMethod.GetParameters.Length - 1) As Object
        Array.Copy(Parameters, Args, Args.Length)
        SendOcxCommand = CallByName(PrinterCmd, OcxMethod.Name, CallType.Method, Args)

    End Function

End Class
End Namespace
