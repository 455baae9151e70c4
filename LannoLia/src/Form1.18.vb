' Maps a property name given as text onto the matching member of the PrinterCmd object, so other
' code can read or write printer settings by name. ReadProperty covers the setup values, the
' version numbers, the busy flag and the many Last* values. SetProperty accepts only the writable
' setup values. Both methods call WaitForOcx before touching PrinterCmd and share one error
' pattern. Any runtime error is reported in a message box tagged with the method's own code, and
' then the application is shut down.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Namespace LannoLia
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Code shown first in the error message when ReadProperty fails, so the message tells which of
    ''' the two methods raised it.
    ''' </summary>
    Private Const ERROR_ReadProperty As Integer = 1041
    ''' <summary>
    ''' Code shown first in the error message when SetProperty fails.
    ''' </summary>
    Private Const ERROR_SetProperty As Integer = 1042


    ''' <summary>
    ''' Returns the current value of the PrinterCmd member named by Properties as an Object, so the
    ''' caller must convert it to the expected type. For an unknown name it returns a text marker
    ''' rather than raising an error, so callers must compare the result against that text to detect
    ''' a bad name.
    ''' </summary>
    Private Function ReadProperty(ByVal Properties As String) As Object
        On Error GoTo CaptureError

        ' Runs first on every call, so no PrinterCmd member is read before WaitForOcx returns. An
        ' error raised inside it also goes to CaptureError.
        WaitForOcx()

        ' Each Case label is the public name a caller passes in. Most labels match the PrinterCmd
        ' member name exactly, but not all do.
        Select Case Properties
            Case "COMM_Modality"
                ReadProperty = PrinterCmd.COMM_Modality
            Case "COMPort"
                ReadProperty = PrinterCmd.COMPort
            Case "EuroSettings"
                ReadProperty = PrinterCmd.EuroSettings
            ' The key differs from the member it reads: callers pass "ExtendedLicenseGraphic" and
            ' get PrinterCmd.ExtendedGraphicLicense. Renaming either side breaks callers.
            Case "ExtendedLicenseGraphic"
                ReadProperty = PrinterCmd.ExtendedGraphicLicense
            Case "ExtendedLicenseTicketing"
                ReadProperty = PrinterCmd.ExtendedLicenseTicketing
            Case "Major"
                ReadProperty = PrinterCmd.Major
            Case "Minor"
                ReadProperty = PrinterCmd.Minor
            Case "Revision"
                ReadProperty = PrinterCmd.Revision
            Case "LastAA"
                ReadProperty = PrinterCmd.LastAA
            Case "LastAliquota"
                ReadProperty = PrinterCmd.LastAliquota
            Case "LastBarcodePLU"
                ReadProperty = PrinterCmd.LastBarcodePLU
            Case "LastBarcodePromo"
                ReadProperty = PrinterCmd.LastBarcodePromo
            Case "LastCC"
                ReadProperty = PrinterCmd.LastCC
            Case "LastCodKeyPromo"
                ReadProperty = PrinterCmd.LastCodKeyPromo
            Case "LastCodOprSegr"
                ReadProperty = PrinterCmd.LastCodOprSegr
            Case "LastCodPLU"
                ReadProperty = PrinterCmd.LastCodPLU
            Case "LastCodPLUPromo"
                ReadProperty = PrinterCmd.LastCodPLUPromo
            Case "LastCodProd"
                ReadProperty = PrinterCmd.LastCodProd
            Case "LastConf"
                ReadProperty = PrinterCmd.LastConf
            Case "LastCPUsw"
                ReadProperty = PrinterCmd.LastCPUsw
            Case "LastDatoLetto"
                ReadProperty = PrinterCmd.LastDatoLetto
            Case "LastDate"
                ReadProperty = PrinterCmd.LastDate
            Case "LastDescCartaCC"
                ReadProperty = PrinterCmd.LastDescCartaCC
            Case "LastDescEsenzione"
                ReadProperty = PrinterCmd.LastDescEsenzione
            Case "LastDescOpr"
                ReadProperty = PrinterCmd.LastDescOpr
            Case "LastDescPLU"
                ReadProperty = PrinterCmd.LastDescPLU
            Case "LastDescPromo"
                ReadProperty = PrinterCmd.LastDescPromo
            Case "LastDescReparto"
                ReadProperty = PrinterCmd.LastDescReparto
            Case "LastDescTicket"
                ReadProperty = PrinterCmd.LastDescTicket
            Case "LastDescValuta"
                ReadProperty = PrinterCmd.LastDescValuta
            Case "LastDescContante"
                ReadProperty = PrinterCmd.LastDescContante
            Case "LastDescrRigaIntestazione"
                ReadProperty = PrinterCmd.LastDescrRigaIntestazione
            Case "LastDGFE"
                ReadProperty = PrinterCmd.LastDGFE
            Case "LastDGFEState"
                ReadProperty = PrinterCmd.LastDGFEState
            Case "LastDGFEUtil"
                ReadProperty = PrinterCmd.LastDGFEUtil
            Case "LastDGFENum"
                ReadProperty = PrinterCmd.LastDGFENum
            Case "LastEERR"
                ReadProperty = PrinterCmd.LastEERR
            Case "LastFlag"
                ReadProperty = PrinterCmd.LastFlag
            Case "LastGG"
                ReadProperty = PrinterCmd.LastGG
            Case "LastGranTotale"
                ReadProperty = PrinterCmd.LastGranTotale
            Case "LastGruppoStampa"
                ReadProperty = PrinterCmd.LastGruppoStampa
            Case "LastHH"
                ReadProperty = PrinterCmd.LastHH
            Case "LastImp"
                ReadProperty = PrinterCmd.LastImp
            Case "LastImponibileLetto"
                ReadProperty = PrinterCmd.LastImponibileLetto
            Case "LastImportoValuta"
                ReadProperty = PrinterCmd.LastImportoValuta
            Case "LastIsPaymentLightGlobal"
                ReadProperty = PrinterCmd.LastIsPaymentLightGlobal
            Case "LastItem"
                ReadProperty = PrinterCmd.LastItem
            Case "LastLimite"
                ReadProperty = PrinterCmd.LastLimite
            Case "LastMatrFisc"
                ReadProperty = PrinterCmd.LastMatrFisc
            Case "LastMatrFiscExtended"
                ReadProperty = PrinterCmd.LastMatrFiscExtended
            Case "LastMFsw"
                ReadProperty = PrinterCmd.LastMFsw
            Case "LastMin"
                ReadProperty = PrinterCmd.LastMin
            Case "LastMM"
                ReadProperty = PrinterCmd.LastMM
            Case "LastModel"
                ReadProperty = PrinterCmd.LastModel
            Case "LastNCartaCC"
                ReadProperty = PrinterCmd.LastNCartaCC
            Case "LastNContanteDesc"
                ReadProperty = PrinterCmd.LastNContanteDesc
            Case "LastNettoPrecedente"
                ReadProperty = PrinterCmd.LastNettoPrecedente
            Case "LastNRigheFatt"
                ReadProperty = PrinterCmd.LastNRigheFatt
            Case "LastNKey"
                ReadProperty = PrinterCmd.LastNKey
            Case "LastNR"
                ReadProperty = PrinterCmd.LastNR
            Case "LastNReparto"
                ReadProperty = PrinterCmd.LastNReparto
            Case "LastNRepPLU"
                ReadProperty = PrinterCmd.LastNRepPLU
            Case "LastNRepPromo"
                ReadProperty = PrinterCmd.LastNRepPromo
            Case "LastNRigheFatt"
                ReadProperty = PrinterCmd.LastNRigheFatt
            Case "LastNRigheBiancheFatt"
                ReadProperty = PrinterCmd.LastNRigheBiancheFatt
            Case "LastNS"
                ReadProperty = PrinterCmd.LastNS
            Case "LastNTassa"
                ReadProperty = PrinterCmd.LastNTassa
            Case "LastNTassaRep"
                ReadProperty = PrinterCmd.LastNTassaRep
            Case "LastNTipoTicket"
                ReadProperty = PrinterCmd.LastNTipoTicket
            Case "LastNum"
                ReadProperty = PrinterCmd.LastNum
            Case "LastNumAzzeramenti"
                ReadProperty = PrinterCmd.LastNumAzzeramenti
            Case "LastNumConf"
                ReadProperty = PrinterCmd.LastNumConf
            Case "LastNumeroOperatore"
                ReadProperty = PrinterCmd.LastNumeroOperatore
            Case "LastNumFlag"
                ReadProperty = PrinterCmd.LastNumFlag
            Case "LastNumPromo"
                ReadProperty = PrinterCmd.LastNumPromo
            Case "LastNumRiga"
                ReadProperty = PrinterCmd.LastNumRiga
            Case "LastNumFatt"
                ReadProperty = PrinterCmd.LastNumFatt
            Case "LastNumSF"
                ReadProperty = PrinterCmd.LastNumSF
            Case "LastNumSNF"
                ReadProperty = PrinterCmd.LastNumSNF
            Case "LastNumTick"
                ReadProperty = PrinterCmd.LastNumTick
            Case "LastNValuta"
                ReadProperty = PrinterCmd.LastNValuta
            Case "LastOEM"
                ReadProperty = PrinterCmd.LastOEM
            Case "LastOP"
                ReadProperty = PrinterCmd.LastOP
            Case "LastOPCode"
                ReadProperty = PrinterCmd.LastOPCode
            Case "LastParametroDaLeggere"
                ReadProperty = PrinterCmd.LastParametroDaLeggere
            Case "LastPerc"
                ReadProperty = PrinterCmd.LastPerc
            Case "LastPercReparto"
                ReadProperty = PrinterCmd.LastPercReparto
            Case "LastPerOpr"
                ReadProperty = PrinterCmd.LastPerOpr
            Case "LastPre"
                ReadProperty = PrinterCmd.LastPre
            Case "LastPrezzo1"
                ReadProperty = PrinterCmd.LastPrezzo1
            Case "LastPrezzo2"
                ReadProperty = PrinterCmd.LastPrezzo2
            Case "LastPrezzo3"
                ReadProperty = PrinterCmd.LastPrezzo3
            Case "LastPricePromo"
                ReadProperty = PrinterCmd.LastPricePromo
            Case "LastPrice1PLU"
                ReadProperty = PrinterCmd.LastPrice1PLU
            Case "LastPrice2PLU"
                ReadProperty = PrinterCmd.LastPrice2PLU
            Case "LastPrice3PLU"
                ReadProperty = PrinterCmd.LastPrice3PLU
            Case "LastPS2Fun"
                ReadProperty = PrinterCmd.LastPS2Fun
            Case "LastPS2Key"
                ReadProperty = PrinterCmd.LastPS2Key
            Case "LastQta"
                ReadProperty = PrinterCmd.LastQta
            Case "LastRep"
                ReadProperty = PrinterCmd.LastRep
            Case "LastRest"
                ReadProperty = PrinterCmd.LastRest
            Case "LastRim"
                ReadProperty = PrinterCmd.LastRim
            Case "LastStampaIntestazione"
                ReadProperty = PrinterCmd.LastStampaIntestazione
            Case "LastState"
                ReadProperty = PrinterCmd.LastState
            Case "LastSubRim"
                ReadProperty = PrinterCmd.LastSubRim
            Case "LastSubT"
                ReadProperty = PrinterCmd.LastSubT
            Case "LastSubTotFisc"
                ReadProperty = PrinterCmd.LastSubTotFisc
            Case "LastSubTotNFisc"
                ReadProperty = PrinterCmd.LastSubTotNFisc
            Case "LastSuperGruppoMerceologico"
                ReadProperty = PrinterCmd.LastSuperGruppoMerceologico
            Case "LastTimeoutACK"
                ReadProperty = PrinterCmd.LastTimeoutACK
            Case "LastTimeoutOP"
                ReadProperty = PrinterCmd.LastTimeoutOP
            Case "LastTipoPre"
                ReadProperty = PrinterCmd.LastTipoPre
            Case "LastTipoRichiestaSubTotal"
                ReadProperty = PrinterCmd.LastTipoRichiestaSubTotal
            Case "LastTipoStampa"
                ReadProperty = PrinterCmd.LastTipoStampa
            Case "LastTotAC"
                ReadProperty = PrinterCmd.LastTotAC
            Case "LastTotaleConteggiLetti"
                ReadProperty = PrinterCmd.LastTotaleConteggiLetti
            Case "LastTotalePezziRepartoLetti"
                ReadProperty = PrinterCmd.LastTotalePezziRepartoLetti
            Case "LastTotalePezziLetti"
                ReadProperty = PrinterCmd.LastTotalePezziLetti
            Case "LastTotaleImportiLetti"
                ReadProperty = PrinterCmd.LastTotaleImportiLetti
            Case "LastTotAmountPLU"
                ReadProperty = PrinterCmd.LastTotAmountPLU
            Case "LastTotFisc"
                ReadProperty = PrinterCmd.LastTotFisc
            Case "LastTotImp1"
                ReadProperty = PrinterCmd.LastTotImp1
            Case "LastTotImp2"
                ReadProperty = PrinterCmd.LastTotImp2
            Case "LastTotItemPLU"
                ReadProperty = PrinterCmd.LastTotItemPLU
            Case "LastTotNFisc"
                ReadProperty = PrinterCmd.LastTotNFisc
            Case "LastTotOp1"
                ReadProperty = PrinterCmd.LastTotOp1
            Case "LastTotOp2"
                ReadProperty = PrinterCmd.LastTotOp2
            Case "LastTypePromo"
                ReadProperty = PrinterCmd.LastTypePromo
            Case "LastUMFattura"
                ReadProperty = PrinterCmd.LastUMFattura
            Case "LastValoreTicket"
                ReadProperty = PrinterCmd.LastValoreTicket
            Case "LastValoreValuta"
                ReadProperty = PrinterCmd.LastValoreValuta
            ' Reads PrinterCmd's busy flag directly. This value is fetched only after WaitForOcx
            ' has already returned.
            Case "OCXBusy"
                ReadProperty = PrinterCmd.OCXBusy
            Case "RemotePrinterIPAddress"
                ReadProperty = PrinterCmd.RemotePrinterIPAddress
            Case "RemotePrinterTCPPortNumber"
                ReadProperty = PrinterCmd.RemotePrinterTCPPortNumber
            Case "Retry"
                ReadProperty = PrinterCmd.Retry
            Case "Settings"
                ReadProperty = PrinterCmd.Settings
            Case "TimeoutACK"
                ReadProperty = PrinterCmd.TimeoutACK
            Case "TimeoutOP"
                ReadProperty = PrinterCmd.TimeoutOP
            ' Unmatched names fall here. For example, "LastFoo" returns the string "Property not
            ' existing", and PrinterCmd is not touched.
            Case Else
                ReadProperty = "Property not existing"
            End Select

    ' Leaves on the normal path, so the handler below runs only when an error jumps to
    ' CaptureError.
    Exit Function

CaptureError:
    ' Str puts a leading space before positive numbers. If reading fails with error 5, the text is
    ' "Error  1041, 5 " followed by the description. vbMsgBoxSetForeground brings the box to the
    ' front.
    Call MsgBox("Error " & Str(ERROR_ReadProperty) & "," & Str(Err.Number) & " " & Err.Description, vbOKOnly + vbCritical + vbMsgBoxSetForeground)
    ' Clears the error state before leaving the handler, so Err no longer holds the failure once
    ' shutdown begins.
    Err.Clear()
    ' Resume ends the error handler and moves to ExitProcedure. That label is reached only this
    ' way, because the normal path exits earlier.
    Resume ExitProcedure

ExitProcedure:
    ' The flag is set before Application.Exit, so any code that checks it during shutdown already
    ' sees True. After this the function returns to its caller with no value assigned.
    ConfirmedApplicationExit = True
    System.Windows.Forms.Application.Exit()

    End Function

    ''' <summary>
    ''' Writes SetValue into the PrinterCmd member named by Properties. Only eleven names are
    ''' writable: the communication, port, euro, licence, remote printer, retry, settings and
    ''' timeout values. Any other name, including every Last* value, matches no Case and is ignored
    ''' without an error. Each branch converts SetValue with CType, so a value that cannot convert
    ''' raises an error that ends the application.
    ''' </summary>
    Private Sub SetProperty(ByVal Properties As String, ByVal SetValue As Object)
        On Error GoTo CaptureError

        ' Waits through WaitForOcx before any assignment, the same order ReadProperty uses.
        WaitForOcx()

        Select Case Properties
            Case "COMM_Modality"
                ' CType converts a number to the enum without checking that it is a defined
                ' member, so an undefined numeric value is passed to PrinterCmd as is.
                PrinterCmd.COMM_Modality = CType(SetValue, MelreRa.enumEPS_COMM_MODALITY)
            Case "COMPort"
                ' A string such as "2" converts to the Short 2. Text that is not a number raises a
                ' conversion error, which goes to CaptureError.
                PrinterCmd.COMPort = CType(SetValue, Short)
            Case "EuroSettings"
                PrinterCmd.EuroSettings = CType(SetValue, MelreRa.enumEPS_EUROSETTINGS)
            ' Same key mismatch as in ReadProperty: "ExtendedLicenseGraphic" writes
            ' PrinterCmd.ExtendedGraphicLicense.
            Case "ExtendedLicenseGraphic"
                PrinterCmd.ExtendedGraphicLicense = CType(SetValue, String)
            Case "ExtendedLicenseTicketing"
                PrinterCmd.ExtendedLicenseTicketing = CType(SetValue, String)
            Case "RemotePrinterIPAddress"
                PrinterCmd.RemotePrinterIPAddress = CType(SetValue, String)
            Case "RemotePrinterTCPPortNumber"
                ' Short holds only -32768 to 32767. A port value of 40000 overflows during CType,
                ' raises an error, and so shuts the application down.
                PrinterCmd.RemotePrinterTCPPortNumber = CType(SetValue, Short)
            Case "Retry"
                ' Conversion to Boolean turns the strings "True" and "False", or any number, into
                ' a flag. A nonzero number becomes True and 0 becomes False.
                PrinterCmd.Retry = CType(SetValue, Boolean)
            Case "Settings"
                PrinterCmd.Settings = CType(SetValue, String)
            Case "TimeoutACK"
                ' Like the port, both timeouts must fit in a Short. A larger value raises an
                ' overflow through CaptureError.
                PrinterCmd.TimeoutACK = CType(SetValue, Short)
            Case "TimeoutOP"
                PrinterCmd.TimeoutOP = CType(SetValue, Short)
        End Select

    ' Normal exit, which keeps the handler below from running after a successful assignment.
    Exit Sub

CaptureError:
    ' The message pattern is the same as ReadProperty's, but it starts with 1042 so a failed write
    ' can be told apart from a failed read.
    Call MsgBox("Error " & Str(ERROR_SetProperty) & "," & Str(Err.Number) & " " & Err.Description, vbOKOnly + vbCritical + vbMsgBoxSetForeground)
    Err.Clear()
    ' Ends the handler and continues at ExitProcedure. Any failed write, including a failed
    ' conversion, therefore closes the application rather than returning to the caller.
    Resume ExitProcedure

ExitProcedure:
    ' Marks the shutdown as intended before requesting it, as in ReadProperty.
    ConfirmedApplicationExit = True
    System.Windows.Forms.Application.Exit()

    End Sub

End Class
End Namespace
