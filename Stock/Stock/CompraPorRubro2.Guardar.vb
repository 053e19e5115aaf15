Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

   Private Function GuardarCompraPorRubro() As Boolean
      Try
         Call ParametrosContables()
         _codcompra = Convert.ToInt32(Funcion.ConsultarDatoRapido("select ISNULL(MAX(CODCOMPRA), 0) +1 from compras "))
         Dim impuesto As String

         If rdbExentas.Checked Then
            impuesto = "0"
         ElseIf rdbDesglozado.Checked Then
            impuesto = "1"
         ElseIf rdbIncluido.Checked Then
            impuesto = "2"
         End If
         Dim TotalExenta As Long = Val(txtEfeExenta.Text.Replace(".", "")) + Val(txtCheExenta.Text.Replace(".", ""))
         Dim TotalGravada As Long = Val(txtEfeGravada5.Text.Replace(".", "")) + Val(txtEfeGravada10.Text.Replace(".", "")) + Val(txtCheGravada5.Text.Replace(".", "")) + Val(txtCheGravada10.Text.Replace(".", ""))
         Dim TotalIVa As Integer = Val(txtEfeIVA5.Text.Replace(".", "")) + Val(txtEfeIVA10.Text.Replace(".", "")) + Val(txtCheIVA5.Text.Replace(".", "")) + Val(txtCheIVA10.Text.Replace(".", ""))

         If impuesto = "2" Then
            TotalGravada = TotalGravada - TotalIVa
         End If
         Dim TotalCompra As Long = TotalExenta + TotalGravada + TotalIVa

         Dim CotizacionVenta As Integer = Convert.ToInt32(Funcion.ConsultarDatoRapido("select top(1) cast(FACTORVENTA as numeric) from cotizacion where CODMONEDA = 2 order by FECGRA desc "))

         Dim sql As String = ""
         sql = " insert into compras(CODCOMPRA, CODPROVEEDOR, NROTIMBRADO, CODCOMPROBANTE, NUMCOMPRA," & vbNewLine & _
               " FECHACOMPRA, CODTIPOGASTODET, CODCIUDAD, TIPOIMPUESTO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA," & vbNewLine & _
               " TOTALDESCUENTO, FECGRA, codmoneda, codsucursal, codusuario, codempresa, numresponsable, res_codempresa," & vbNewLine & _
               " cotizacion1, cotizacion2, modalidadpago, codcentro, baseimponible, importacion,IMPUTAIVA," & vbTab & "IMPUTAIRE," & vbNewLine & _
               vbTab & "IMPUTAIRP_RSP," & vbTab & "NOIMPUTA" & ")  values(@a, @b, '@c', @d, '@e', '@f', @g, @i, @j, @k, @l, @m, @n," & vbNewLine & _
               " 0, GETDATE(), 1, " & SucCodigo & ", " & UsuCodigo & ", " & EmpCodigo & ", 1, 1," & vbNewLine & _
               " 1, @o, 0, 1, 0, 0 ," & IVA_COMPRAS & ", " & IRE_COMPRAS & ", " & IRP_RSP_COMPRAS & ", " & NOIMPUTA_COMPRAS & ") "

         sql = sql.Replace("@a", (_codcompra)).Replace("@b", txtNumProveedor.Tag).Replace("@c", txtTimbradoProveedor.Text.Replace("'", "''")).Replace("@d", txtNumComprobante.Tag).Replace("@e", txtNroComprobante.Text.Replace("-", "").Replace("'", "''")).Replace("@f", CType(Fecha1, TextBox).Text.Replace("'", "''")).Replace("@g", txtNumRubro.Tag).Replace("@i", txtNumZona.Tag).Replace("@j", impuesto).Replace("@k", TotalExenta).Replace("@l", TotalGravada).Replace("@m", TotalIVa).Replace("@n", TotalCompra).Replace("@o", CotizacionVenta)
         If Funcion.EjecutarConsultaRapida(sql) > 0 Then
            Dim sql_ As String
            Dim ChequeInsertado As Boolean = False
            Dim CodPago As Integer = Convert.ToInt32(Funcion.ConsultarDatoRapido("SELECT ISNULL(MAX(CODPAGO), 0) + 1 FROM COMPRASFORMAPAGO"))

            sql_ = "insert into COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, CODEGRESO) values (@p, " & _codcompra & ", @a, 1, 1, @b, @c, NULL) "

            Dim montoEfectivo As Long = Val(txtEfeExenta.Text.Replace(".", "")) + Val(txtEfeGravada5.Text.Replace(".", "")) + Val(txtEfeGravada10.Text.Replace(".", ""))
            Dim montoCheque As Long = Val(txtCheExenta.Text.Replace(".", "")) + Val(txtCheGravada5.Text.Replace(".", "")) + Val(txtCheGravada10.Text.Replace(".", ""))
            If impuesto = "1" Then
               montoEfectivo = montoEfectivo + Val(txtEfeIVA5.Text.Replace(".", "")) + Val(txtEfeIVA10.Text.Replace(".", ""))
               montoCheque = montoCheque + Val(txtCheIVA5.Text.Replace(".", "")) + Val(txtCheIVA10.Text.Replace(".", ""))
            End If

            If rdbAmbos.Checked Then

               Dim sql1 As String = sql_.Replace("@a", "1").Replace("@b", CotizacionVenta).Replace("@c", montoEfectivo).Replace("@p", CodPago)
               If Funcion.EjecutarConsultaRapida(sql1) = 0 Then
                  Call Mensaje("No se pudo insertar la forma de pago EFECTIVO!")
                  Return False
               End If

               CodPago = Convert.ToInt32(Funcion.ConsultarDatoRapido("SELECT ISNULL(MAX(CODPAGO), 0) + 1 FROM COMPRASFORMAPAGO"))
               ChequeInsertado = True
               Dim sql2 As String = sql_.Replace("@a", "2").Replace("@b", CotizacionVenta).Replace("@c", montoCheque).Replace("@p", CodPago)
               If Funcion.EjecutarConsultaRapida(sql2) = 0 Then
                  Call Mensaje("No se pudo insertar la forma de pago CHEQUE!")
                  Return False
               End If

            ElseIf rdbEfectivo.Checked Then
               Dim sql1 As String = sql_.Replace("@a", "1").Replace("@b", CotizacionVenta).Replace("@c", montoEfectivo).Replace("@p", CodPago)
               If Funcion.EjecutarConsultaRapida(sql1) = 0 Then
                  Call Mensaje("No se pudo insertar la forma de pago EFECTIVO!")
                  Return False
               End If
            ElseIf rdbCheques.Checked Or rdbTransf.Checked Or rbDebitado.Checked Then
               ChequeInsertado = True
               Dim cadena As String
               If rdbCheques.Checked Then
                  cadena = "2"
               ElseIf rdbTransf.Checked Then
                  cadena = "4"
               Else
                  cadena = "5"
               End If
               Dim sql2 As String = sql_.Replace("@a", cadena).Replace("@b", CotizacionVenta).Replace("@c", montoCheque).Replace("@p", CodPago)
               If Funcion.EjecutarConsultaRapida(sql2) = 0 Then
                  Call Mensaje("No se pudo insertar la forma de pago CHEQUE!")
                  Return False
               End If
            End If

            If ChequeInsertado Then

               'insertar cheque
               Dim NumCuenta As String = Funcion.ConsultarDatoRapido("SELECT TOP(1) ISNULL(RTRIM(NUMCUENTA), '') FROM CUENTABANCARIA WHERE CODBANCO = " & txtNumBanco.Tag)

               Dim coddebito As Integer = Convert.ToInt32(Funcion.ConsultarDatoRapido("select isnull(MAX(coddebito), 0)+1 from debitos"))
               If txtNroCheque.Text = "" Then
                  txtNroCheque.Text = coddebito
               End If

               Dim sqlCheque As String = "insert into DEBITOS(CODDEBITO, CODBANCO, NOMBREBENE, NUMBOLETA, FECHA, IMPORTE, FECGRA, codusuario, codempresa, numcuenta, codtipodebito, cotizacion1, cotizacion2, codtipocheque, anulado, debitado, FECHAVENCIMIENTO, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO) values(@a, @b, '@c', '@d', '@e', @f, getdate(), " & UsuCodigo & ", " & EmpCodigo & ", '@g', 1, 1, 1, 1, 1, 1, '@h', '', '', '', '', '' ) "
               sqlCheque = sqlCheque.Replace("@a", coddebito).Replace("@b", txtNumBanco.Tag).Replace("@c", txtDesproveedor.Text.Replace("'", "''")).Replace("@d", txtNroCheque.Text.Replace("'", "''")).Replace("@e", CType(Fecha1, TextBox).Text.Replace("'", "''")).Replace("@f", montoCheque).Replace("@g", NumCuenta.Replace("'", "''")).Replace("@h", CType(Fecha1, TextBox).Text.Replace("'", "''"))
               If Funcion.EjecutarConsultaRapida(sqlCheque) = 0 Then
                  Call Mensaje("No se pudo insertar el registro del CHEQUE!")
                  Return False
               End If

               Dim sqlChequeEmitido As String = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) VALUES(" & CodPago & ", @c, @d, 1, 1, 1, @i) "
               sqlChequeEmitido = sqlChequeEmitido.Replace("@c", _codcompra).Replace("@d", coddebito).Replace("@i", montoCheque)
               If Funcion.EjecutarConsultaRapida(sqlChequeEmitido) = 0 Then
                  Call Mensaje("No se pudo insertar el registro del CHEQUE!")
                  Return False
               End If
               'fin cheques
            End If

            Dim sqlDetalles As String = "insert into comprasdetalle(CODCOMPRA, CODPRODUCTO, CANTIDADCOMPRA, IVA, FECGRA, ACTUALIZARSTOCK, lineanumero, fechavcto, COSTOUNITARIO, COSTOPROMEDIO, COSTOBRUTO, COSTOPROMEDIOMAESTRO, PRECIOMAY, PRECIOMIN) values(" & _codcompra & ", @p, 1, @i, getdate(), 0, 0, '01/01/1999', @c, @c, @cb, @c, 0, 0) "
            'DETALLE EXENTA
            If Val(txtEfeExenta.Text.Replace(".", "")) > 0 Then
               Dim sqlExe As String = sqlDetalles
               sqlExe = sqlExe.Replace("@p", 39).Replace("@i", "0").Replace("@cb", Val(txtEfeExenta.Text.Replace(".", ""))).Replace("@c", Val(txtEfeExenta.Text.Replace(".", "")))
               If Funcion.EjecutarConsultaRapida(sqlExe) = 0 Then
                  Call Mensaje("No se pudo insertar el importe exento!")
                  Return False
               End If
            End If

            'DETALLE GRAVADA5
            If Val(txtEfeGravada5.Text.Replace(".", "")) > 0 Then
               Dim sqlGrav5 As String = sqlDetalles

               If impuesto = "2" Then
                  'incluye iva
                  sqlGrav5 = sqlGrav5.Replace("@p", 40).Replace("@i", "5").Replace("@cb", Val(txtEfeGravada5.Text.Replace(".", ""))).Replace("@c", Val(txtEfeGravada5.Text.Replace(".", "")) - Val(txtEfeIVA5.Text.Replace(".", "")))
               ElseIf impuesto = "1" Then
                  'discriminado
                  sqlGrav5 = sqlGrav5.Replace("@p", 40).Replace("@i", "5").Replace("@cb", txtEfeGravada5.Text.Replace(".", "") + Val(txtEfeIVA5.Text.Replace(".", ""))).Replace("@c", Val(txtEfeGravada5.Text.Replace(".", "")))
               Else
                  'otros
                  sqlGrav5 = sqlGrav5.Replace("@p", 40).Replace("@i", "5").Replace("@cb", Val(txtEfeGravada5.Text.Replace(".", ""))).Replace("@c", Val(txtEfeGravada5.Text.Replace(".", "")))
               End If

               If Funcion.EjecutarConsultaRapida(sqlGrav5) = 0 Then
                  Call Mensaje("No se pudo insertar el importe GRAVADO 5!")
                  Return False
               End If
            End If

            'DETALLE GRAVADA10
            If Val(txtEfeGravada10.Text.Replace(".", "")) > 0 Then
               Dim sqlGrav10 As String = sqlDetalles
               If impuesto = "2" Then
                  'incluye iva
                  sqlGrav10 = sqlGrav10.Replace("@p", 41).Replace("@i", "10").Replace("@cb", Val(txtEfeGravada10.Text.Replace(".", ""))).Replace("@c", txtEfeGravada10.Text.Replace(".", "") - Val(txtEfeIVA10.Text.Replace(".", "")))
               ElseIf impuesto = "1" Then
                  'discriminado
                  sqlGrav10 = sqlGrav10.Replace("@p", 41).Replace("@i", "10").Replace("@cb", txtEfeGravada10.Text.Replace(".", "") + Val(txtEfeIVA10.Text.Replace(".", ""))).Replace("@c", Val(txtEfeGravada10.Text.Replace(".", "")))
               Else
                  'otros
                  sqlGrav10 = sqlGrav10.Replace("@p", 41).Replace("@i", "10").Replace("@cb", Val(txtEfeGravada10.Text.Replace(".", ""))).Replace("@c", Val(txtEfeGravada10.Text.Replace(".", "")))
               End If
               If Funcion.EjecutarConsultaRapida(sqlGrav10) = 0 Then
                  Call Mensaje("No se pudo insertar el importe GRAVADO 10!")
                  Return False
               End If
            End If

            'DETALLE EXENTA
            If Val(txtCheExenta.Text.Replace(".", "")) > 0 Then
               Dim sqlExe As String = sqlDetalles
               sqlExe = sqlExe.Replace("@p", 42).Replace("@i", "0").Replace("@cb", Val(txtCheExenta.Text.Replace(".", ""))).Replace("@c", Val(txtCheExenta.Text.Replace(".", "")))
               If Funcion.EjecutarConsultaRapida(sqlExe) = 0 Then
                  Call Mensaje("No se pudo insertar el importe exento!")
                  Return False
               End If
            End If

            'DETALLE GRAVADA5
            If Val(txtCheGravada5.Text.Replace(".", "")) > 0 Then
               Dim sqlGrav5 As String = sqlDetalles
               If impuesto = "2" Then
                  'incluye iva
                  sqlGrav5 = sqlGrav5.Replace("@p", 43).Replace("@i", "5").Replace("@cb", Val(txtCheGravada5.Text.Replace(".", ""))).Replace("@c", txtCheGravada5.Text.Replace(".", "") - Val(txtCheIVA5.Text.Replace(".", "")))
               ElseIf impuesto = "1" Then
                  'discriminado
                  sqlGrav5 = sqlGrav5.Replace("@p", 43).Replace("@i", "5").Replace("@cb", txtCheGravada5.Text.Replace(".", "") + Val(txtCheIVA5.Text.Replace(".", ""))).Replace("@c", Val(txtCheGravada5.Text.Replace(".", "")))
               Else
                  'otros
                  sqlGrav5 = sqlGrav5.Replace("@p", 43).Replace("@i", "5").Replace("@cb", Val(txtCheGravada5.Text.Replace(".", ""))).Replace("@c", Val(txtCheGravada5.Text.Replace(".", "")))
               End If
               If Funcion.EjecutarConsultaRapida(sqlGrav5) = 0 Then
                  Call Mensaje("No se pudo insertar el importe GRAVADO 5!")
                  Return False
               End If
            End If

            'DETALLE GRAVADA10
            If Val(txtCheGravada10.Text.Replace(".", "")) > 0 Then
               Dim sqlGrav10 As String = sqlDetalles
               If impuesto = "2" Then
                  'incluye iva
                  sqlGrav10 = sqlGrav10.Replace("@p", 44).Replace("@i", "10").Replace("@cb", Val(txtCheGravada10.Text.Replace(".", ""))).Replace("@c", txtCheGravada10.Text.Replace(".", "") - Val(txtCheIVA10.Text.Replace(".", "")))
               ElseIf impuesto = "1" Then
                  'discriminado
                  sqlGrav10 = sqlGrav10.Replace("@p", 44).Replace("@i", "10").Replace("@cb", txtCheGravada10.Text.Replace(".", "") + Val(txtCheIVA10.Text.Replace(".", ""))).Replace("@c", Val(txtCheGravada10.Text.Replace(".", "")))
               Else
                  'otros
                  sqlGrav10 = sqlGrav10.Replace("@p", 44).Replace("@i", "10").Replace("@cb", Val(txtCheGravada10.Text.Replace(".", ""))).Replace("@c", Val(txtCheGravada10.Text.Replace(".", "")))
               End If
               If Funcion.EjecutarConsultaRapida(sqlGrav10) = 0 Then
                  Call Mensaje("No se pudo insertar el importe GRAVADO 10!")
                  Return False
               End If
            End If

         Else
            Call Mensaje("No se pudo guardar la compra!")
            Return False
         End If
      Catch ex As Exception
         Call Mensaje("No se pudo guardar la compra!")
         Return False
      End Try
      Return True
   End Function

End Class
End Namespace
