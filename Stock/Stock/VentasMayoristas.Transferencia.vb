' Loads a stock transfer between branches into the wholesale sales form so that it can be
' invoiced. CargarTransferencia runs a lookup, then fills dtEnvase with the transfer's containers
' through CargarDetalleEnvaseTransferencia. It then replays each product line through the form's
' own entry controls and validation handlers in CargarDetallePedido, so loaded lines are built the
' same way as typed ones. The shared flag cargaEnvaseFallida reports a failed container load back
' to the caller. MakeDataSet2 turns the current entry controls into exempt or taxed amounts and
' VAT, and either overwrites or appends a detVentas row before recomputing totals.
Imports System.Data.SqlClient
Imports stock
Imports Funcion
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to False at the start of each CargarDetalleEnvaseTransferencia call and set to True
    ''' only in its Catch. CargarTransferencia reads it right after that call.
    ''' </summary>
    Private cargaEnvaseFallida As Boolean

    Public Sub CargarTransferencia()
        ' Reset before the lookup so that a value still 0 afterwards is treated as no transfer
        ' selected.
        Campo_clave_tablas = 0
        ' The filter only offers transfers whose destination branch is the one in TextBox17.Tag
        ' and whose date equals Fecha1. Both values are concatenated into the SQL text.
        Buscar_Tabla("TRANFERENCIA T INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL INNER JOIN SUCURSAL SU ON SU.CODSUCURSAL = T.SUCURSALDESTINO INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE ", "RTRIM(TC.DESCOMPROBANTE) + ' - ' + RTRIM(T.NUMTRANSFERENCIA)", "RTRIM(T.CODTRANSFERENCIA)", "RTRIM(T.NUMTRANSFERENCIA)", "Buscar Transferencia", "T.SUCURSALDESTINO = " & TextBox17.Tag & " AND T.FECHATRANSFERENCIA= '" & Fecha1.FechaCadena & "'  AND T.CODEMPRESA =  /*ORDER BY SU.DESSUCURSAL DESC, T.FECHATRANSFERENCIA DESC --*/", "", "", "T.FECHATRANSFERENCIA", "Fecha", "SU.DESSUCURSAL", "Sucursal Destino")
        ' With nothing selected, the form is unlocked, cleared and restarted as a new entry.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
        Else
            ' f10 is 1 only while the selected transfer is being loaded. It goes back to 0 on both
            ' the failure exit and the normal path.
            f10 = 1
            lblTransferencia.Text = "TRANSFERENCIA Nº " & Principal.funcion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", Campo_clave_tablas, Principal.EmpCodigo)
            lblTransferencia.Tag = Campo_clave_tablas
            BloquearDatosDePedido()
            CargarDetalleEnvaseTransferencia(Campo_clave_tablas)
            ' A failed container load undoes the label, tag and field lock set just above. This
            ' leaves the form in the same state as when nothing was selected, and no product lines
            ' are loaded.
            If cargaEnvaseFallida Then
                f10 = 0
                lblTransferencia.Text = "F10 - FACTURAR TRANSFERENCIA"
                lblTransferencia.Tag = Nothing
                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                TextBox3.Focus()
                Exit Sub
            End If
            CargarDetallePedido(Campo_clave_tablas)
            codTransferencia = Campo_clave_tablas
            f10 = 0
            ' CargarDetallePedido loads product lines only when enFuncionamiento is True. On a
            ' first load with the flag False, it clears instead, and this branch removes the
            ' detail and sets the flag so the next load fills lines.
            If Not enFuncionamiento Then
                EliminarDetalle()
                TextBox9.Focus()
                enFuncionamiento = True
            Else
                cmdGrabar.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each container row passes through the container entry controls and is then copied from those
    ''' controls into a new dtEnvase row. Amounts therefore end up in the formatted form produced by
    ''' the TxtMoneda controls. Exceptions from the fetch above the Try are not caught here and
    ''' reach the caller.
    ''' </summary>
    Public Sub CargarDetalleEnvaseTransferencia(codTransferencia As Long)

        dtEnvase.Rows.Clear()
        Dim _dt As DataTable = sentVentas.DsRecorrerTransferenciaEnvase(codTransferencia)

        LimpiarEnvase()

        Dim _detalle As Integer
        cargaEnvaseFallida = False

        Try
            For _detalle = 0 To _dt.Rows.Count - 1
                'Carga en la grilla de Envase los envases que corresponden al producto que se quiere cargar de la transferencia
                TextBox13.Tag = _dt.Rows(_detalle)("CODPRODUCTO")
                TextBox19.Tag = _dt.Rows(_detalle)("CODENVASE")
                TextBox19.Text = _dt.Rows(_detalle)("NUMENVASE")
                Label39.Text = _dt.Rows(_detalle)("DESENVASE")

                TextBox20.Text = _dt.Rows(_detalle)("LOTE")
                TxtMoneda26.TextoSQL(CDec(_dt.Rows(_detalle)("PESO")))
                TxtMoneda28.TextoSQL(CDec(_dt.Rows(_detalle)("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(_dt.Rows(_detalle)("SUBTOTAL")))

                'Agrega la fila en el dt principal
                dtEnvase.Rows.Add(dtEnvase.NewRow())

                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = _dt.Rows(_detalle)("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text
                ' The weight and stock control flags are looked up in ENVASE once per row, keyed
                ' by the container code.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("LOTE") = TextBox20.Text

                ' Called after every row, with the controls still holding that row's values.
                AgregarNuevoEnvase()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' On any error, all rows are discarded rather than kept partially, and the caller is
            ' told through the flag.
            dtEnvase.Rows.Clear()
            cargaEnvaseFallida = True
        Finally
            ' Runs whether or not the loop failed, so the grid style and the summary are always
            ' rebuilt, even for an empty table.
            MakeDataStyleEnvase()
        End Try
        ResumenEnvase()

    End Sub

    ''' <summary>
    ''' Unlocking covers more fields than BloquearDatosDePedido locks. It also makes TextBox2 and
    ''' TextBox7 editable and enables TextBox9, TxtMoneda3 and TxtMoneda29.
    ''' </summary>
    Private Sub DesBloquearDatosDePedido()
        '  Sucursal Destino
        TextBox17.ReadOnly = False

        '  Fecha
        TextBox6.ReadOnly = False

        '  Numero de Pedido
        TextBox2.ReadOnly = False

        '  Estado
        TextBox7.ReadOnly = False
        TextBox18.ReadOnly = False

        '   Codigo
        TextBox9.ReadOnly = False
        TextBox9.Enabled = True

        '  Cantidad
        TxtMoneda3.Enabled = True

        '  Precio
        TxtMoneda29.Enabled = True

    End Sub
    ''' <summary>
    ''' Only the destination branch, date and status fields are made read-only while a transfer is
    ''' loaded.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        '  Sucursal Destino
        TextBox17.ReadOnly = True

        '  Fecha
        TextBox6.ReadOnly = True

        '  Estado
        TextBox18.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Each transfer line is checked against stock in the branch in TextBox17.Tag. A line is loaded
    ''' only if the stock covers the transferred quantity. Lines that pass are typed into the entry
    ''' controls and pushed through the same validation handlers a user triggers. There is no Catch,
    ''' so errors reach the caller after the Finally rebinds the grid.
    ''' </summary>
    Private Sub CargarDetallePedido(codTransferencia As Long)

        Dim _detalle As Integer
        Dim cantidadStock As Decimal
        Dim cantidadPedido As Decimal
        Dim nombreProducto As String
        Dim cantidad As Decimal
        Dim vCantidad As Decimal

        Try
            detalleTransferencia = sentVentas.RecorrerDetalleTransferencia(codTransferencia)

            limpiarDetalle()

            detVentas.Rows.Clear()

            For _detalle = 0 To detalleTransferencia.Rows.Count - 1

                If enFuncionamiento = True Then

                    ' A line is kept only when the returned stock is at least the requested
                    ' quantity. For example, stock 8 and a request of 10 returns 8, so the line is
                    ' skipped. Stock -3 returns 0 or -3, depending on STOCKNEGATIVO, so the line
                    ' is skipped either way.
                    cantidadStock = ValidarCantidad(detalleTransferencia.Rows(_detalle)("CODPRODUCTO"), Val(TextBox17.Tag), detalleTransferencia.Rows(_detalle)("CANTIDADTRANFERENCIA"))
                    cantidadPedido = detalleTransferencia.Rows(_detalle)("CANTIDADTRANFERENCIA")
                    If cantidadStock < cantidadPedido Then
                        nombreProducto = Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", detalleTransferencia.Rows(_detalle)("CODPRODUCTO"), Principal.EmpCodigo)
                        MsgBox("El producto " & nombreProducto & " no tiene stock suficiente.")
                    Else
                        TextBox9.Text = detalleTransferencia.Rows(_detalle)("CODIGOBARRA")
                        TextBox9.Tag = detalleTransferencia.Rows(_detalle)("codproducto")
                        TextBox10.Text = detalleTransferencia.Rows(_detalle)("DESPRODUCTO")
                        TxtMoneda19.Text = detalleTransferencia.Rows(_detalle)("PORCENTAJEIVA")

                        ' Simulates leaving the barcode field so the product lookup fills the
                        ' remaining entry fields before quantities are set.
                        TextBox9_Validated(Nothing, Nothing)

                        TxtMoneda33.TextoSQL(CDec(detalleTransferencia.Rows(_detalle)("CANTIDADBRUTA")))
                        vCantidad = TxtMoneda33.Text
                        TxtMoneda3.TextoSQL(CDec(detalleTransferencia.Rows(_detalle)("CANTIDADTRANFERENCIA")))
                        cantidad = TxtMoneda3.Text

                        ' Leaving the quantity field is simulated, then lineaTrans and the "linea"
                        ' focus trigger hand the line to the form's normal add-line handling.
                        TxtMoneda3_Validated(Nothing, Nothing)
                        lineaTrans = _detalle
                        txtFocus.Text = "linea"
                        txtFocus_GotFocus(Nothing, Nothing)
                    End If
                Else
                    ' Without enFuncionamiento, the containers, the fetched lines and the detail
                    ' are cleared and loading stops at the first line.
                    dtEnvase.Clear()
                    detalleTransferencia.Clear()
                    EliminarDetalleLimite()
                    f10 = 0
                    lblTransferencia.Text = "F10 - FACTURAR TRANSFERENCIA"
                    TextBox9.Clear()
                    TextBox9.Focus()
                    Exit For
                End If
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detVentas
            ' Selects the last row. When no line was loaded this is -1.
            dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stock found for the product in the branch, or 0 when there is no stock row. With
    ''' STOCKNEGATIVO = 0, zero or negative stock also returns 0. Otherwise the stored figure, which
    ''' may be negative, is returned. The shared reader dr is closed on every return path.
    ''' </summary>
    Private Function ValidarCantidad(codProducto As Long, codSucursal As Long, cantidad As Decimal) As Decimal
        '   Controlar si tiene stock disponible en la sucursal donde se solicita el pedido
        '   o no permitir stock negativo en el sistema

        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)

        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            dr.Read()
            Dim cantidadStock As Decimal = dr("cantidad")
            If Principal.STOCKNEGATIVO = 0 Then
                If cantidadStock <= 0 Then 'sin stock no se envia
                    dr.Close()
                    Return 0
                ElseIf cantidad > cantidadStock Then
                    dr.Close()
                    Return cantidadStock
                End If
            Else
                If cantidad > cantidadStock Then

                End If
            End If
            dr.Close()
            Return cantidadStock
        End If
    End Function

    ''' <summary>
    ''' Builds one sale line from the entry controls. lineaPedido defaults to 0 when omitted. With
    ''' EstadoDetalle = 2, the row at the 1-based Me.Linea is overwritten. Otherwise a row is
    ''' appended. TxtMoneda6 is read as input here before it is overwritten with the taxed amount.
    ''' </summary>
    Private Sub MakeDataSet2(Optional lineaPedido As Integer = Nothing)

        Dim cantidad As Decimal = TxtMoneda3.Text
        Dim precioventabruto As Decimal = TxtMoneda4.Text
        Dim precioventaneto As Decimal
        Dim descuentoNoGravado As Decimal
        Dim descuentoGravado As Decimal
        Dim iva As Decimal
        Dim gravada As Decimal
        Dim descuento As Decimal = TxtMoneda29.Text
        Dim porcentajedesc As Decimal
        Dim porceniva As Decimal
        Dim divisorIva As Decimal
        Dim exenta As Decimal = TxtMoneda6.Text
        Dim subtotal As Decimal
        ultimocosto = TxtMoneda18.Text
        Dim costopromedio As Decimal = TxtMoneda28.Text
        Dim vIva10 As Decimal = TxtMoneda19.Text
        Dim vIva5 As Decimal = TxtMoneda20.Text
        Dim vPreVentaIncIvaSedeco As Decimal = 0
        Dim vPreVentaNetaIva5 As Decimal = TxtMoneda21.Text
        Dim vPreVentaNetaIva10 As Decimal = TxtMoneda22.Text
        Dim vPreVentaNetaIva0 As Decimal = TxtMoneda23.Text

        ' With CALCIVA = 1 and a nonzero value in TxtMoneda6, the divisor and VAT rate come from
        ' TxtMoneda23 and TxtMoneda22. In every other case they come from TxtMoneda20 and
        ' TxtMoneda19.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                divisorIva = vIva5
                porceniva = vIva10
            Else
                divisorIva = vPreVentaNetaIva0
                porceniva = vPreVentaNetaIva10
            End If
        Else
            divisorIva = vIva5
            porceniva = vIva10
        End If

        porcentajedesc = descuento
        ' The percentage is capped at 100. The amounts below are computed from the capped
        ' value.
        If porcentajedesc > 100 Then porcentajedesc = 100

        ' descuentoNoGravado is the per-unit discount, and descuentoGravado is the discount for
        ' the whole quantity.
        descuentoNoGravado = ((precioventabruto * porcentajedesc) / 100)
        descuentoGravado = ((cantidad * precioventabruto * porcentajedesc) / 100)

        ' A zero divisor always takes the exempt branch, so the division by divisorIva below never
        ' sees 0.
        If (TxtMoneda6.Text = 0 And porcentajedesc <> 100) Or divisorIva = 0 Then ' Exenta
            ' Example with price 1000, quantity 2, 10% discount and canDecimales 0: the unit
            ' discount is 100, so the amount is 2 × 900 = 1800.
            exenta = Math.Round(cantidad * (precioventabruto - Math.Round(((precioventabruto * porcentajedesc) / 100), canDecimales)), canDecimales)
            gravada = 0
            iva = 0
            If precioventaneto = 0 Then
                precioventaneto = precioventabruto - descuentoNoGravado
            End If
        Else
            exenta = 0
            gravada = Math.Round(cantidad * (precioventabruto - Math.Round(((precioventabruto * porcentajedesc) / 100), canDecimales)), canDecimales)
            If precioventaneto = 0 Then
                precioventaneto = precioventabruto - descuentoNoGravado
            End If
            ' Continuing the example with divisor 1.1 and rate 10: the net price is 900 / 1.1 =
            ' 818.18, and the VAT is 2 × 818.18 × 10 / 100 = 163.64.
            precioventaneto = Math.Round(precioventaneto / divisorIva, 2)
            iva = Math.Round(((cantidad * precioventaneto * porceniva) / 100), 2)
        End If

        ' The table is added to the DataSet only once, because adding the same table again would
        ' throw.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = ultimocosto
        ' The computed amounts are written back into the controls, and the row values below are
        ' read from these controls.
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)

        If EstadoDetalle = 2 Then
            detVentas.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1)("precioventaneto") = precioventaneto
            detVentas.Rows(Me.Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1)("Iva") = iva
            detVentas.Rows(Me.Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Me.Linea - 1)("PorIva") = porceniva
            detVentas.Rows(Me.Linea - 1)("PorDesc") = porcentajedesc
            detVentas.Rows(Me.Linea - 1)("Descuento") = descuentoGravado
            detVentas.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Me.Linea - 1)("Eliminado") = 0
            detVentas.Rows(Me.Linea - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(Me.Linea - 1)("CodProducto") = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("CodMoneda") = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("LINEAPEDIDO") = lineaPedido
            ' The edited row's index is kept in ultimaLinea, and Linea and EstadoDetalle are reset
            ' so the next call appends.
            ultimaLinea = Me.Linea - 1
            Me.Linea = 0
            EstadoDetalle = 0
        Else

            '   Agregar fila
            Dim fila As DataRow
            Dim Lin As Integer
            ' Lin is 1-based, so Rows(Lin - 1) is the row just appended at the end.
            Lin = detVentas.Rows.Count + 1
            fila = detVentas.NewRow
            fila("Lin") = Lin
            detVentas.Rows.Add(fila)

            '   Grabar en el dt Principal    
            detVentas.Rows(Lin - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Lin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Lin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Lin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Lin - 1)("precioventaneto") = precioventaneto
            detVentas.Rows(Lin - 1)("precioventalista") = precioventalista
            detVentas.Rows(Lin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Lin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Lin - 1)("Iva") = iva
            detVentas.Rows(Lin - 1)("PorIva") = porceniva
            detVentas.Rows(Lin - 1)("PorDesc") = porcentajedesc
            detVentas.Rows(Lin - 1)("Descuento") = descuentoGravado
            detVentas.Rows(Lin - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Lin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Lin - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Lin - 1)("Eliminado") = 0
            detVentas.Rows(Lin - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(Lin - 1)("CodProducto") = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Lin - 1)("CodMoneda") = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Lin - 1)("LINEAPEDIDO") = lineaPedido
            ultimaLinea = 0
        End If

        ' Totals are recomputed after every add or edit.
        MakeTotales()

    End Sub

    ''' <summary>
    ''' For each row whose SEDECO value is nonzero, Linea is set to that row's first column minus 1,
    ''' which is a 0-based index unlike the 1-based Linea used by MakeDataSet2. The discount is
    ''' reverted through sentVentas and totals are recomputed. Linea is left at the last reverted
    ''' row.
    ''' </summary>
    Private Sub revertirDescuentoSedeco()
        If detVentas.Rows.Count > 0 Then
            For Each fila As DataRow In detVentas.Rows
                If CLng(fila("SEDECO")) <> 0 Then
                    Linea = CInt(fila(0)) - 1
                    sentVentas.revertirDescuentoSedeco(Linea, canDecimales, detVentas, Name, Principal.EmpCodigo)
                    MakeTotales()
                End If
            Next
        End If
    End Sub

    Private Sub TxtMoneda38_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda38.TextChanged
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
    End Sub
    ''' <summary>
    ''' Opens the quick-client dialog for the branch in TextBox17.Tag. An empty client number
    ''' proposes a new one. An existing number is shown with the dialog fields disabled. On OK, the
    ''' number is copied back and TextBox2_Validated loads the client.
    ''' </summary>
    Public Sub CargarCliente()
        Dim VentaRapida As New ClienteRapido
        Dim funcion As New Funcion.Funcion
        VentaRapida.Tag = 3
        Campo_clave_tablas = 0

        VentaRapida.codSucursal = TextBox17.Tag
        If TextBox2.Text = "" Then
            Dim UltimoNumeroCliente As String = sentCliente.UltimoNumero(Principal.EmpCodigo)
            ' For example, a last number of "120" proposes 121. When the last number evaluates to
            ' 0, TextBox2 stays empty.
            If (Val(UltimoNumeroCliente)) <> 0 Then
                TextBox2.Text = Val(UltimoNumeroCliente) + 1
            End If
            VentaRapida.TextBox1.Text = TextBox2.Text
            VentaRapida.TextBox5.Text = "44444401-7"
        Else
            VentaRapida.TextBox1.Text = TextBox2.Text
            VentaRapida.TextBox1.Tag = TextBox2.Tag
            VentaRapida.TextBox2.Focus()
            VentaRapida.TextBox1.Enabled = False
            VentaRapida.TextBox2.Enabled = False
            VentaRapida.TextBox3.Enabled = False
            VentaRapida.TextBox4.Enabled = False
            VentaRapida.TextBox5.Enabled = False
            VentaRapida.TextBox17.Enabled = False
        End If
        ' The dialog's result is read only after ShowDialog returns.
        VentaRapida.ShowDialog()

        If VentaRapida.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = VentaRapida.TextBox1.Text
            TextBox2_Validated(Me, Nothing)

            MsgBox("REGISTRO ACTUALIZADO/GUARDADO", MsgBoxStyle.Information)
        Else
            TextBox2.Focus()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here on
        ' both paths.
        VentaRapida.Dispose()
    End Sub

    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged

    End Sub

    Private Sub VolcarEnvase1_Click(sender As Object, e As EventArgs) Handles VolcarEnvase1.Click


    End Sub

    Private Sub TextBox2_Resize(sender As Object, e As EventArgs) Handles TextBox2.Resize

    End Sub
End Class
End Namespace
