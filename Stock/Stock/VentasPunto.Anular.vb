' Annuls a point-of-sale voucher whose code is in TextBox1, through either of two near-identical
' routines. Each runs a fixed chain of database checks (already annulled, applied collections,
' accounting entry, cash entry, sales ledger), and the first match shows its message and ends the
' flow. Only after every check passes and the user confirms does it call sentVentasPunto.anular.
' For electronic voucher types it first asks for a reason and cancels the document at SET through
' Cancelacion.AnularComprobante; a failed SET call can be overridden only by users who hold the
' "Comprobante Elec Anulacion" menu permission. Anular adds a day limit for electronic vouchers,
' cancels a linked remission at SET, rechecks the sale state and writes an audit entry. Both
' notify sentAPIShopping and rebind the detail grid after success.
Option Strict Off
Option Explicit On
Imports BD.ABD
Imports System.Data.SqlClient
Imports EsquemasFacturacionElectronica
Imports FacturacionElectronica

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Variant without the day limit, remission cancellation, state recheck and audit record that
    ''' Anular performs; the guard order and SET flow are otherwise the same.
    ''' </summary>
    Private Async Function Anular2() As Task
        ' An empty code box makes the method return silently, with no message.
        If TextBox1.Text.Length > 0 Then
            Dim gnrCodigo As Long
            gnrCodigo = CLng(TextBox1.Text)
            ' Validar_Tabla returning 1 on ESTADO marks the sale as already annulled, so nothing
            ' is changed.
            If sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", gnrCodigo, EmpCodigo) = 1 Then
                Mensaje("Esta factura ya fue anulada")
            Else
                ' Maximo returns the highest matching CODVENTA, so a positive value means at least
                ' one FACTURAAFECTADA row references this sale.
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & gnrCodigo & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Else
                    ' Same existence test against the accounting movements, keyed by Val of the
                    ' code text rather than the parsed Long.
                    If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Else
                        ' A row in CAJAFACTURASCOBRADAS means the sale was already received in
                        ' cash, which blocks annulment.
                        If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                            Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                        Else
                            ' Only ledger rows whose CODCONVENTAS is filled count as booked; rows
                            ' with a null CODCONVENTAS do not block.
                            If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                            Else
                                ' The voucher type in TextBox3.Tag decides the electronic path;
                                ' ELECTRONICO equal to 1 enables both the rejection check and the
                                ' SET cancellation below.
                                Dim esComprobanteElectronico As Short = CShort(sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo))
                                If esComprobanteElectronico = 1 Then
                                    ' ToUpper makes the match on RECHAZADO case-insensitive; a
                                    ' rejected document is refused before any confirmation dialog
                                    ' is shown.
                                    If sentFuncion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & gnrCodigo & " -------", TextBox1.Text, EmpCodigo).ToUpper = "RECHAZADO" Then
                                        MessageBox.Show("Este comprobante electrónico no se encuentra aprobado por la SET, por lo tanto no se puede anular. Favor verifique con el departamento de ADMINISTRACIÓN.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit Function
                                    End If
                                End If
                                ' Any answer other than Yes skips straight to disposing this
                                ' dialog, leaving the sale untouched.
                                Dim confirmarEliminar As New frmMensaje
                                confirmarEliminar.lblMensaje.Text = "Desea anular el Comprobante"
                                confirmarEliminar.ShowDialog()
                                If confirmarEliminar.DialogResult = DialogResult.Yes Then
                                    'validacion DE
                                    If esComprobanteElectronico = 1 Then
                                        ' Reason dialog for the SET cancellation; only a Yes
                                        ' result continues, anything else ends the method.
                                        Dim frmMov As New FacturacionElectronica.frmMotivoCancelacion(0)
                                        frmMov.ShowDialog()
                                        If frmMov.DialogResult = DialogResult.Yes Then
                                            ' Both the selected reason code and its visible text
                                            ' are forwarded to SET.
                                            Dim numMotivoAnulacionSET As Short = frmMov.cbxMotivoSET.SelectedValue
                                            Dim mensajeSET As String = frmMov.cbxMotivoSET.Text
                                            ' The CDC is read from VENTASDE without a company
                                            ' filter, keyed only by the sale code.
                                            Dim cdc As String = sentFuncion.Descripcion_Tabla_SinEmpresa("CDC", "VENTASDE", "CODVENTA", TextBox1.Text)
                                            ' The first three characters of TextBox4 are taken as
                                            ' the establishment number, so a text such as
                                            ' "001-002-0000123" yields "001"; the box must hold at
                                            ' least three characters or Substring throws.
                                            Dim numEstablecimiento As String = TextBox4.Text.Substring(0, 3)
                                            ' A False result means SET did not confirm the
                                            ' cancellation; the local annulment then needs the
                                            ' permission and confirmation below.
                                            Dim resultadoAnularSET = Await Cancelacion.AnularComprobante(cdc, mensajeSET, numMotivoAnulacionSET, numEstablecimiento, VentaDE.getDatosTabla)
                                            If Not resultadoAnularSET Then
                                                ModuloCodigo = "Comprobante Elec Anulacion"
                                                ' Entrar_OpciondeMenu returning 0 means the user
                                                ' lacks the override permission, and the method
                                                ' stops without a message of its own; ModuloCodigo
                                                ' is a shared field overwritten here.
                                                If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                                                    Exit Function
                                                End If
                                                ' Even a permitted user must confirm annulling
                                                ' locally while the document stays active at SET.
                                                If MsgBox("No se pudo anular en la SET, desea anular este comprobante en el Sistema de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                                                    Exit Function
                                                End If
                                            End If
                                        Else
                                            ' Cancelling the reason dialog ends the whole
                                            ' annulment before any local change.
                                            frmMov.Close()
                                            frmMov.Dispose()
                                            Exit Function
                                        End If
                                    End If
                                    ' Local annulment built from the form's current header, detail
                                    ' and collection data; a False result leaves the voucher
                                    ' unannulled.
                                    If sentVentasPunto.anular(CLng(TextBox1.Text), CLng(TextBox17.Tag), detVentasPunto, detCobranza, Val(TextBox3.Tag), Label65.Text, Val(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(txtCliente.Tag), TextBox5.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                                        Mensaje("Comprobante anulado correctamente")
                                        ' The external shopping API is notified with "AFACT" only
                                        ' after the local annulment succeeded.
                                        Await sentAPIShopping.EnviarAPIShopping(TextBox1.Text, "AFACT")
                                        ' Marking the checkbox and restyling the grid shows the
                                        ' loaded voucher as annulled.
                                        CheckBox1.Checked = True
                                        MakeDataStyle()
                                        dgDetalle.DataSource = myDataSet.Tables("detVentasPunto")
                                    Else
                                        Mensaje("El registro no se ha anulado")
                                    End If
                                End If
                                ' Reached for both Yes and No answers; the Exit Function paths
                                ' above leave without reaching it.
                                confirmarEliminar.Dispose()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Main annulment routine; beyond Anular2 it limits electronic vouchers by age, cancels a
    ''' linked remission at SET, rechecks the state before writing and records an audit entry.
    ''' </summary>
    Private Async Function Anular() As Task
        If TextBox1.Text.Length > 0 Then
            ' Today's date is requested from the database as GETDATE in CONVERT style 103
            ' (dd/mm/yyyy), so the age check below compares two strings in the same format.
            Dim tmpFechaHoy As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
            ' Stays 0 for non-electronic vouchers, which skip the age limit.
            Dim tmpCantidadDias As Long = 0 'inicializa a cero
            Dim tmpFechaFormaGuardados As String = ""
            Dim gnrCodigo As Long
            gnrCodigo = CLng(TextBox1.Text)
            If sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", gnrCodigo, EmpCodigo) = 1 Then
                Mensaje("Esta factura ya fue anulada")
            Else
                ' Unlike Anular2, any non-zero maximum blocks annulment here.
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & gnrCodigo & " ") <> 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Else
                    If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") <> 0 Then
                        Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Else
                        If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") <> 0 Then
                            Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                        Else
                            If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") <> 0 Then
                                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                            Else
                                'Agregado 30-06-2021
                                Dim esComprobanteElectronico As Short = CShort(sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo))
                                'Agregado para comprobante electronico
                                If esComprobanteElectronico = 1 Then
                                    If sentFuncion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & gnrCodigo & " -------", TextBox1.Text, EmpCodigo).ToUpper = "RECHAZADO" Then
                                        MessageBox.Show("Este comprobante electrónico no se encuentra aprobado por la SET, por lo tanto no se puede anular. Favor verifique con el departamento de ADMINISTRACIÓN.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit Function
                                    End If
                                End If
                                If esComprobanteElectronico = 1 Then
                                    ' The sale date comes back in the same style 103 format as
                                    ' today's date.
                                    tmpFechaFormaGuardados = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                                    'Filtramos si la fecha de hoy es mayor a la fecha de la factura
                                    tmpCantidadDias = DateDiff("D", tmpFechaFormaGuardados, tmpFechaHoy)
                                    ' DateDiff with "D" counts calendar-day boundaries, not hours:
                                    ' a voucher dated three days before today gives 3 and is
                                    ' refused, while one dated two days before gives 2 and passes.
                                    ' The text dates are converted using the current culture, so
                                    ' this relies on a day-first culture.
                                    If tmpCantidadDias > 2 Then
                                        'Es mayor a 48 Hrs.
                                        MsgBox("Supero el Limite de dias validos para la anulacion 48 hrs.")
                                        Exit Function
                                    End If
                                End If
                                Dim confirmarEliminar As New frmMensaje
                                confirmarEliminar.lblMensaje.Text = "Desea anular el Comprobante"
                                confirmarEliminar.ShowDialog()
                                If confirmarEliminar.DialogResult = DialogResult.Yes Then
                                    'validacion DE
                                    If esComprobanteElectronico = 1 Then
                                        Dim frmMov As New FacturacionElectronica.frmMotivoCancelacion(0)
                                        frmMov.ShowDialog()
                                        If frmMov.DialogResult = DialogResult.Yes Then
                                            Dim numMotivoAnulacionSET As Short = frmMov.cbxMotivoSET.SelectedValue
                                            Dim mensajeSET As String = frmMov.cbxMotivoSET.Text
                                            ' The reason form is disposed as soon as its two
                                            ' values are read.
                                            frmMov.Dispose()
                                            Dim cdc As String = sentFuncion.Descripcion_Tabla_SinEmpresa("CDC", "VENTASDE", "CODVENTA", TextBox1.Text)
                                            Dim numEstablecimiento As String = TextBox4.Text.Substring(0, 3)
                                            Dim resultadoAnularSET = Await Cancelacion.AnularComprobante(cdc, mensajeSET, numMotivoAnulacionSET, numEstablecimiento, VentaDE.getDatosTabla)
                                            If Not resultadoAnularSET Then
                                                ModuloCodigo = "Comprobante Elec Anulacion"
                                                If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                                                    Exit Function
                                                End If
                                                If MsgBox("No se pudo anular en la SET, desea anular este comprobante en el Sistema de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                                                    Exit Function
                                                End If
                                            End If

                                            ' Loads the remission linked to this sale with its CDC
                                            ' and an establishment number taken from the first
                                            ' three characters of NUMREMISION.
                                            Dim remision As DataTable
                                            Dim str As String = "SELECT R.CODVENTA, R.CODREMISION, SUBSTRING(R.NUMREMISION, 1, 3) AS NUMESTABLECIMIENTO," + vbCrLf +
                                                                "RTRIM(RDE.CDC) AS CDC, RTRIM(RDE.MENSAJESET) AS MENSAJESET" + vbCrLf +
                                                                "FROM REMISION R" + vbCrLf +
                                                                "JOIN REMISIONDE RDE ON R.CODREMISION = RDE.CODREMISION" + vbCrLf +
                                                                "WHERE R.CODVENTA = " & gnrCodigo
                                            remision = sentFuncion.CargarDataTable(str)
                                            ' With no linked remission the step is skipped; when
                                            ' several exist only the first row is cancelled.
                                            If remision.Rows.Count <> 0 Then
                                                ' The remission is cancelled at SET with the same
                                                ' reason as the sale, even when the sale's own SET
                                                ' cancellation failed and was overridden.
                                                Dim resultadoAnularRemisionSET = Await Cancelacion.AnularComprobante(remision.Rows(0)("CDC"),
                                                                                                                    mensajeSET,
                                                                                                                    numMotivoAnulacionSET,
                                                                                                                    remision.Rows(0)("NUMESTABLECIMIENTO"),
                                                                                                                    NotaRemisionDE.getDatosTabla(True))
                                                ' Only a confirmed SET cancellation sets
                                                ' REMISION.ESTADO to 1; either failure only shows a
                                                ' message, and the sale annulment still continues.
                                                If resultadoAnularRemisionSET Then
                                                    str = ""
                                                    str = "UPDATE REMISION SET ESTADO = 1 WHERE CODREMISION = " & remision.Rows(0)("CODREMISION")
                                                    If sentFuncion.AnularRemision(str) Then
                                                        Mensaje("Comprobante de Remisión anulado correctamente")
                                                    Else
                                                        Mensaje("Hubo un error al actualizar el estado de la remisión")
                                                    End If
                                                Else
                                                    Mensaje("Comprobante de Remisión no se anuló")
                                                End If
                                            End If
                                        Else
                                            frmMov.Close()
                                            frmMov.Dispose()
                                            Exit Function
                                        End If
                                    End If

                                    ' The state is read again just before writing, with a null
                                    ' ESTADO treated as 0, keyed by the code in TextBox4.Tag; a
                                    ' value of 1 re-enables the annul button, focuses the voucher
                                    ' type and stops.
                                    If sentFuncion.Validar_Tabla("ISNULL(ESTADO,0)", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo) = 1 Then
                                        Mensaje("Esta factura ya está anulada")
                                        TextBox3.Focus()
                                        cmdAnular.Enabled = True
                                        Exit Function
                                    End If

                                    ' Same local annulment call as in Anular2.
                                    If sentVentasPunto.anular(CLng(TextBox1.Text), CLng(TextBox17.Tag), detVentasPunto, detCobranza, Val(TextBox3.Tag), Label65.Text, Val(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Val(txtCliente.Tag), TextBox5.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                                        Mensaje("Comprobante anulado correctamente")
                                        '---------Inserta en la auditoria-----------
                                        Dim cn As SqlConnection = New BD.ABD().Abrir
                                        Dim cm As SqlCommand = cn.CreateCommand()
                                        Dim exe As Exception
                                        Try
                                            ' Written after every successful annulment, electronic
                                            ' or not, with a fixed description, today's short date
                                            ' and the amount from TxtMoneda4.
                                            sentAuditoria.InsertarMovimiento("Anular DE no Aprobado", SucCodigo, TextBox3.Text, TextBox4.Text, Moneda, "", "", "", Now.ToShortDateString(), "ANULACION DE FORZADA SIN ESTADO", TxtMoneda4.TxtMonedaBase, "", 0, 0, 1, UsuCodigo, EmpCodigo, cm)
                                        Catch ex As Exception
                                            ' An audit failure is caught and kept only in this
                                            ' variable, so it neither surfaces nor undoes the
                                            ' annulment.
                                            exe = ex
                                        End Try
                                        ' No exception escapes the Try, so the command and
                                        ' connection are always released here.
                                        cm.Dispose()
                                        cn.Dispose()
                                        ' As in Anular2, the shopping API is notified only after a
                                        ' successful local annulment.
                                        Await sentAPIShopping.EnviarAPIShopping(TextBox1.Text, "AFACT")
                                        'FIN INSERT AUDITORIA
                                        CheckBox1.Checked = True
                                        MakeDataStyle()
                                        dgDetalle.DataSource = myDataSet.Tables("detVentasPunto")
                                    Else
                                        Mensaje("El registro no se ha anulado")
                                    End If
                                End If
                                ' Disposed on both the Yes and No paths; the early exits above
                                ' skip it.
                                confirmarEliminar.Dispose()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

End Class
End Namespace
