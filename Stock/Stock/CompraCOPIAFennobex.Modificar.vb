' Decides whether a purchase record shown on the form may be edited, and if so puts the form into
' edit mode. Modificar first checks the document date against the voucher validity period and, for
' AUC vouchers, checks the stamp's validity date. It then runs a chain of database lookups keyed
' on the purchase code in TextBox1: payments, retentions, cheques, accounting entries, the
' purchase book, credit notes and verification. Each check either exits early or, for cheques and
' retentions, lets the user choose to go on. Only after all checks pass and the user confirms are
' the buttons switched for editing.
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    'FACTURACION AGREGADA 02-04-2005

    'FIN

    '---------------------------------------------------------------------------------------------------
    Private Sub Modificar()
        ' A period bound equal to "0" counts as missing, so both bounds must be set before the
        ' date can be checked. Failing either date check re-enables cmdCancelar so the user can
        ' back out.
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHAVAL = Fecha1.Text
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

        '---------------------------------------------------------------------------------------------------
        If TextBox3.Text = "AUC" Then  'Caso de Autoconsumo
            ' Looks up the validity date of an active range that holds the voucher number in
            ' TextBox4 for the voucher code in TextBox3.Tag. "0" means no such range was found.
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = Fecha1.Text
                ' Only a validity date earlier than the document date is rejected, so a stamp that
                ' expires on the document date itself still passes.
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
        '------------------------------------------------------------------------------------------------------
        Dim posi, numero3 As Long
        ' An empty purchase code ends the routine with no message. From here on, no exit path
        ' re-enables cmdCancelar.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        Else
            posi = TextBox1.Text
        End If
        ' Each lookup below blocks the edit when it returns a positive value for this purchase.
        If funcion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & posi & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya tiene pagos aplicados", WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODCOMPRA", "COMPRASRRHH WHERE CODRETEN IS NOT NULL AND CODCOMPRA = " & posi & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque la Retención ya fue generada en Recursos Humanos", WinPopup1)
            Exit Sub
        End If

        ' The purchase's order number links it to any cheque payment order.
        numero3 = funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA", posi.ToString, EmpCodigo)
        If funcion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & numero3 & " ") > 0 Then
            Dim codigodebito, numero2, numerocopia As String
            codigodebito = funcion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & numero3 & "")
            numero2 = funcion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(codigodebito) & "")
            numerocopia = funcion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(codigodebito) & "")
            ' There are three outcomes. A cheque number with a matching row in
            ' COMPRASCHEQUESEMITIDOS asks the user and sets TieneCheque on Yes. A cheque number
            ' without that row blocks the edit. A zero cheque number continues without asking.
            If Val(numero2) <> 0 And numerocopia <> 0 Then
                If MsgBox("La Factura ya posee el cheque Nº " & numero2 & ". " & vbNewLine & "Desea continuar de todas formas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra") = MsgBoxResult.Yes Then
                    TieneCheque = 1
                Else
                    Exit Sub
                End If
            ElseIf Val(numero2) <> 0 And numerocopia = 0 Then
                Mensaje("Esta compra no se puede modificar porque ya tiene cheques aplicados", WinPopup1)
                Exit Sub
            End If

        End If

        'Validar Retención-----------------------------------------------------
        If funcion.Maximo("RF.CODCOMPRA", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ") > 0 Then
            Dim codigoRetencion As Long
            codigoRetencion = funcion.Validar_Tabla("CODRETEN", "PAGORETENFACTURA", "CODCOMPRA", Val(TextBox1.Text) & "' ---", EmpCodigo)
            Dim nroRetencion As String = funcion.Descripcion_Tabla("NUMRETEN", "PAGORETENCION", "CODRETEN", codigoRetencion, EmpCodigo)
            Dim CODIGO2 As String = funcion.Maximo("CODRETEN", "COMPRASRETENCION WHERE CODRETEN = " & Val(codigoRetencion) & "")
            Dim RESPUESTA As MsgBoxResult
            ' This follows the same pattern as the cheque check. A retention number plus a
            ' COMPRASRETENCION row asks the user, a number alone blocks, and a zero number
            ' continues.
            If Val(nroRetencion) <> 0 And Val(CODIGO2) <> 0 Then
                RESPUESTA = MsgBox("La Factura ya tiene una Retención generada. " & vbNewLine & "Desea continuar de todas formas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra")
                If RESPUESTA = MsgBoxResult.No Then
                    TieneCheque = 1
                    Exit Sub
                End If
            ElseIf Val(nroRetencion) <> 0 Then
                Mensaje("No se puede eliminar porque tiene aplicada la Retención Nº " & nroRetencion & " ", WinPopup1)
                Exit Sub
            End If
        End If
        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
        If funcion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & posi & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya fue generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If
        '-----------------------------------------------------------------
        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & posi & " And CODCONCOMPRA Is NOT NULL ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya fue generado en el Libro de Compras", WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & posi & " ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque tiene Nota de Crédito", WinPopup1)
            Exit Sub
        End If

        ' isnull makes a null VERIFICADO count as unverified, so only an explicit 1 blocks.
        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & posi & " AND isnull(VERIFICADO,0) = 1 ") > 0 Then
            Mensaje("Esta compra no se puede modificar porque ya fue confirmado su verificación", WinPopup1)
            Exit Sub
        End If

        ' The confirmation appears only after every check has passed. Answering No leaves the form
        ' as it was.
        If MsgBox("¿Desea modificar el comprobante?", MsgBoxStyle.Question + _
                 MsgBoxStyle.YesNo, "Modificar") = MsgBoxResult.Yes Then
            ' Switches the form into edit mode, applies the default percentage, and relabels the
            ' save button for saving a modification.
            DeshabilitarBotones()
            PorcentajePredeterminado()
            'habilitar el boton Grabar
            cmdGrabar.Text = ("&GrabarMod.")
            ' The payment form button follows the checked radio button. If neither radio button is
            ' checked, its enabled state is left unchanged.
            If RadioButton2.Checked = True Then
                cmdFormaPago.Enabled = False
            ElseIf RadioButton1.Checked = True Then
                cmdFormaPago.Enabled = True
            End If
        End If

    End Sub
    '--> Fin Boton Modificar <--
End Class
End Namespace
