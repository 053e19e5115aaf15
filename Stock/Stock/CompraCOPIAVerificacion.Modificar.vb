' Modificar decides whether the purchase voucher loaded in the form may be edited, and if so it
' puts the form into edit mode. It runs its checks in a fixed order: the voucher date against the
' validity period, the stamp validity for "AUC" vouchers, cash versus credit, applied payments,
' retentions generated in Human Resources, cheques, pending retentions, accounting entries, the
' purchase book, and credit notes. The first check that fails shows a message through Mensaje, or
' asks through MsgBox, and leaves with Exit Sub. Only when every check passes and the user
' confirms are the edit-mode routines called.
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    Private Sub Modificar()
        ' These two fields are set before any check runs, so they stay set even when a later check
        ' exits.
        CheckBox1.Checked = True
        TextBox28.Text = "1" : Dim num As Long

        'SENTENCIAS PARA LA DETERMINACION DE FECHA DE VALIDEZ
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHAVAL = Fecha1.Text
            ' Only dates strictly outside the bounds are rejected, so a date equal to either bound
            ' passes.
            If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                ' cmdCancelar is re-enabled only on these early date and stamp exits; the later
                ' exits leave it as it was.
                Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1) : cmdCancelar.Enabled = True : Exit Sub
            End If
        Else
            Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1) : cmdCancelar.Enabled = True : Exit Sub
        End If

        If TextBox3.Text = "AUC" Then
            ' This reads FECHAVALIDEZ from the active range whose RANGO1..RANGO2 contains the
            ' voucher number, for the voucher code held in TextBox3.Tag. For example, number 150
            ' matches a range from 100 to 200, and a result of "0" is treated as no date found.
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", "1", EmpCodigo)

            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = Fecha1.Text

                ' A validity date equal to the form date still passes; only a strictly earlier
                ' date counts as expired.
                If CDate(FechaValidez) < HOY Then
                    Mensaje("El timbrado del comprobante ya vencio", WinPopup1) : cmdCancelar.Enabled = True : Exit Sub
                End If
            Else
                Mensaje("El comprobante no tiene fecha de validez", WinPopup1) : cmdCancelar.Enabled = True : Exit Sub
            End If
        End If

        ' An empty purchase code exits silently, with no message.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        num = TextBox1.Text

        If RadioButton1.Checked = False Then
            Mensaje("Esta compra no se puede modificar porque es a Crédito", WinPopup1)
            Exit Sub
        Else
            ' Maximo returning a value above 0 is used here, and in the later checks, as the test
            ' that at least one matching row exists.
            If funcion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & num & " ") > 0 Then
                Mensaje("Esta compra no se puede modificar porque ya tiene pagos aplicados", WinPopup1)
                Exit Sub
            Else
                If funcion.Maximo("CODCOMPRA", "COMPRASRRHH WHERE CODRETEN IS NOT NULL AND CODCOMPRA = " & num & " ") > 0 Then
                    Mensaje("Esta compra no se puede modificar porque la Retención ya fue generada en Recursos Humanos", WinPopup1)
                    Exit Sub
                Else
                    Dim NumOrden As Long
                    'movimiento de los cheques
                    NumOrden = funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA", num, EmpCodigo)
                    If funcion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & NumOrden & " ") > 0 Then
                        Dim coddeb As String = funcion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & NumOrden & "")
                        Dim boleta As String = funcion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(coddeb) & "")
                        Dim CodDEBITO As String = funcion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(coddeb) & "")

                        ' With a cheque number and a debit recorded in COMPRASCHEQUESEMITIDOS, the
                        ' user may continue, which sets TieneCheque to 1. With a cheque number but
                        ' no such debit, the edit is blocked. With a cheque number of 0, neither
                        ' branch runs and the checks go on.
                        If Val(boleta) <> 0 And CodDEBITO <> 0 Then
                            If MsgBox("La Factura ya posee el cheque Nº " & boleta & ". " & vbCrLf & "Desea continuar de todas formas?", vbQuestion + vbYesNo, "Compra") = MsgBoxResult.Yes Then
                                TieneCheque = 1
                            Else
                                Exit Sub
                            End If
                        ElseIf Val(boleta) <> 0 And CodDEBITO = 0 Then
                            Mensaje("Esta compra no se puede modificar porque ya tiene cheques aplicados", WinPopup1)
                            Exit Sub
                        End If
                    End If
                    ' Only retentions whose PAGORETENCION state is 0 are considered here.
                    If funcion.Maximo("RF.CODCOMPRA", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ") > 0 Then
                        Dim codreten As Long = funcion.Validar_Tabla("CODRETEN", "PAGORETENFACTURA", "CODCOMPRA", Val(TextBox1.Text) & "' ---", EmpCodigo)
                        Dim numreten As String = funcion.Descripcion_Tabla("NUMRETEN", "PAGORETENCION", "CODRETEN", codreten, EmpCodigo)

                        Dim numrentcompra As String = funcion.Maximo("CODRETEN", "COMPRASRETENCION WHERE CODRETEN = " & Val(codreten) & "")

                        ' When both numbers are nonzero, answering No sets TieneCheque and exits,
                        ' while answering Yes continues without changing it. A retention number
                        ' with no COMPRASRETENCION row blocks the edit.
                        If Val(numreten) <> 0 And Val(numrentcompra) <> 0 Then
                            If MsgBox("La Factura ya tiene una Retención generada. " & vbCrLf & "Desea continuar de todas formas?", vbQuestion + vbYesNo, "Compra") = MsgBoxResult.No Then
                                TieneCheque = 1
                                Exit Sub
                            End If
                        ElseIf Val(numreten) <> 0 Then
                            Mensaje("No se puede eliminar porque tiene aplicada la Retención Nº " & numreten & " ", WinPopup1)
                            Exit Sub
                        End If
                    End If


                    If funcion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & num & " ") > 0 Then
                        Mensaje("Esta compra no se puede modificar porque ya fue generado el asiento correspondiente", WinPopup1)
                        Exit Sub
                    Else
                        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & num & " And CODCONCOMPRA Is NOT NULL ") > 0 Then
                            Mensaje("Esta compra no se puede modificar porque ya fue generado en el Libro de Compras", WinPopup1)
                            Exit Sub
                        Else
                            If funcion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & num & " ") > 0 Then
                                Mensaje("Esta compra no se puede modificar porque tiene Nota de Crédito", WinPopup1)
                                Exit Sub
                            Else
                                ' Only after every check has passed does the user's confirmation
                                ' switch the form into edit mode. The save button is relabelled so
                                ' that G stays its access key, and the payment form handler is
                                ' then invoked with no sender or event arguments.
                                If MsgBox("¿Desea modificar el comprobante?", vbQuestion + vbYesNo, "Modificar") = vbYes Then
                                    DeshabilitarBotones()
                                    PorcentajePredeterminado()
                                    cmdGrabar.Text = "&GrabarMod."
                                    cmdFormaPago_Click(Nothing, Nothing)
                                End If
                            End If
                        End If
                    End If
                End If

            End If
        End If

    End Sub

End Class
End Namespace
