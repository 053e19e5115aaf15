' Decides whether an existing purchase may be edited and, if so, switches the form into modify
' mode. Modificar runs a chain of guards in a fixed order: the date against the voucher validity
' period, the stamp expiry for AUC vouchers, and then database lookups for payments, retentions,
' cheques, accounting entries, the purchase book, credit notes and verification. A failed guard
' shows a message and leaves the method. It reads form fields and shared values such as PERIODO1,
' PERIODO2 and EmpCodigo, and it can set TieneCheque for later use.
Imports Funcion.Funciones
Imports BD.Datos
Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

#Region "Declaracion de Variables"

#End Region


#Region "Modificar"
    Private Sub Modificar()
        Dim nrocompra As Long
        ' A period value of "0" means it is not configured, so both bounds must be set before any
        ' date can be checked.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHAVAL = Fecha1.Text
            ' A date outside either bound is rejected. For example, with a period of 01/01 to
            ' 31/12, a date of 05/01 of the next year fails.
            If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            cmdCancelar.Enabled = True
            Exit Sub
        End If

        ' Only AUC vouchers check the stamp. The lookup finds the active range for the voucher
        ' code in TextBox3.Tag that contains the number in TextBox4, and "0" means no range was
        ' found.
        If TextBox3.Text = "AUC" Then
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", "1", EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = CDate(Fecha1.Text)
                ' The check is strict, so a stamp that expires on the purchase date itself still
                ' passes.
                If CDate(FechaValidez) < HOY Then
                    Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                    cmdCancelar.Enabled = True
                    Exit Sub
                End If
            Else
                Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                cmdCancelar.Enabled = True
                Exit Sub
            End If
        End If

        ' A blank purchase number ends the method without any message.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        Else
            nrocompra = TextBox1.Text
        End If

        ' Each guard uses Maximo as an existence test, where a result above zero means a matching
        ' row exists.
        If funcion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & nrocompra & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya tiene pagos aplicados", WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "COMPRASRRHH WHERE CODRETEN IS NOT NULL AND CODCOMPRA = " & nrocompra & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque la Retención ya fue generada en Recursos Humanos", WinPopup1)
            Exit Sub
        End If

        '+++++++++++++++++++++++++++++++++++++
        Dim nroorden As Long
        ' The purchase's payment order number is used to find the cheques issued against it.
        nroorden = funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA", nrocompra, EmpCodigo)

        Dim cheqretener As String
        Dim nrobol As String
        Dim chq As String

        ' If the order has cheque lines, the code reads the boleta number of the debit and checks
        ' whether that debit is listed as a cheque issued from purchases. If it is, the user may
        ' continue and TieneCheque is set to 1. A boleta without that listing blocks the edit.
        If funcion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & nroorden & " ") > 0 Then
            cheqretener = funcion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & nroorden & "")
            nrobol = funcion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(cheqretener) & "")
            chq = funcion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(cheqretener) & "")
            If Val(nrobol) <> 0 And chq <> 0 Then
                If MsgBox("La Factura ya posee el cheque Nº " & nrobol & ". " & vbCrLf & "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
                    TieneCheque = 1
                Else
                    Exit Sub
                End If
            ElseIf Val(nrobol) <> 0 And chq = 0 Then
                Mensaje("Esta compra no se puede modificar porque ya tiene cheques aplicados", WinPopup1)
                Exit Sub
            End If
        End If

        '+++++++++++++++++++++++++++++++++++++++++

        If funcion.Maximo("RF.CODCOMPRA", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ") > 0 Then
            Dim coateng As Long
            Dim nroret As String
            Dim chqret As String
            coateng = funcion.Validar_Tabla("CODRETEN", "PAGORETENFACTURA", "CODCOMPRA", Val(TextBox1.Text) & "' ---", EmpCodigo)
            nroret = funcion.Descripcion_Tabla("NUMRETEN", "PAGORETENCION", "CODRETEN", coateng, EmpCodigo)
            chqret = funcion.Maximo("CODRETEN", "COMPRASRETENCION WHERE CODRETEN = " & Val(coateng) & "")
            If Val(nroret) <> 0 And Val(chqret) <> 0 Then
                If MsgBox("La Factura ya tiene una Retención generada. " & vbCrLf & "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
                Else
                    TieneCheque = 1
                    Exit Sub
                End If
            ElseIf Val(nroret) <> 0 Then
                Mensaje("No se puede eliminar porque tiene aplicada la Retención Nº " & nroret & " ", WinPopup1)
                Exit Sub
            End If
        End If


        '+++++++++++++++++++++++++++++++++++++
        If funcion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & nrocompra & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya fue generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & nrocompra & " And CODCONCOMPRA Is NOT NULL ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya fue generado en el Libro de Compras", WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & nrocompra & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque tiene Nota de Crédito", WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & nrocompra & " AND isnull(VERIFICADO,0) = 1 ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya fue confirmado su verificación", WinPopup1)
            Exit Sub
        End If


        ' Only after the user confirms is the form prepared. The save button is relabelled so that
        ' saving follows the modify path.
        If MsgBox("¿Desea modificar el comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Modificar") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            PorcentajePredeterminado()
            cmdGrabar.Text = "&GrabarMod."
            ' If neither radio button is checked, the payment-form button keeps its current state.
            If RadioButton2.Checked Then
                cmdFormaPago.Enabled = False
            ElseIf RadioButton1.Checked Then
                cmdFormaPago.Enabled = True
            End If

        End If
    End Sub


#End Region

End Class
End Namespace
