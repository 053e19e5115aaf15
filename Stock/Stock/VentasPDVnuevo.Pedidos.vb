' Adds order handling to the point-of-sale sales form: function-key shortcuts, printing an order
' or a draft invoice for a saved voucher, and loading an open budget/order back into the form.
' CargarPedido shows a search dialog that reports the chosen key in Campo_clave_tablas. A nonzero
' key locks the header, fills it through CargarDatosPedido, and then rebuilds the detail grid in
' CargarDetallePedido. That method reuses the line-entry controls and MakeDataSet to append each
' row to detVentas. Form-level state such as listaprecio, precioventalistaActual, canDecimales and
' nomImpresora carries values between these steps, so their call order matters.
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Maps function keys to buttons by calling their click handlers directly with Nothing as the
    ''' event data. F1 saves only while the save button shows a caption.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And Me.cmdGrabar.Text <> "" Then cmdGrabar_Click(Me, Nothing)
        If e.KeyCode = Keys.F2 Then cmdImprimir_Click(Me, Nothing)
        If e.KeyCode = Keys.F3 Then ConsultaCli_Click(Me, Nothing)
        If e.KeyCode = Keys.F4 Then cmdPedido_Click(Me, Nothing)
        If e.KeyCode = Keys.F5 Then cmdImpBorrador_Click(Me, Nothing)
        If e.KeyCode = Keys.F6 Then Button1_Click(Me, Nothing)

    End Sub

#Region "Propiedades"

    ''' <summary>
    ''' Lets only digits, Enter and Backspace into TextBox26. Any other key is zeroed and swallowed
    ''' through e.Handled, and Enter moves focus on to TextBox22.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim valores As Object
        valores = "0123456789" & vbCr & vbBack
        If InStr(valores, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox22.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox22.Focus()
            Case Keys.Up
                Me.NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reads TextBox26 as a number of days added to the date in TextBox5 and writes the result to
    ''' TextBox22. With 30, TextBox22 gets the date 30 days after TextBox5. Empty or zero leaves
    ''' TextBox22 unchanged.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If Me.TextBox26.Text.Length > 0 Then
            If Val(Me.TextBox26.Text) > 0 Then Me.TextBox22.Text = CDate(Me.TextBox5.Text).AddDays(Val(Me.TextBox26.Text))
        End If
    End Sub

    ''' <summary>
    ''' An empty TextBox1 means the voucher has no number yet, so printing is refused.
    ''' </summary>
    Private Sub cmdPedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPedido.Click
        If Me.TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ImprimirPedido()

    End Sub

    ''' <summary>
    ''' After a Yes answer, finds the voucher type whose NUMTIPOCOMPRO is PED for this company, then
    ''' the printer set for that type on this machine's IP, company and branch. The dialog is
    ''' disposed whatever the answer.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir el Pedido"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

            Dim codTipoComprobante As Long

            nomImpresora = ""
            codTipoComprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", CStr(EmpCodigo))
            ' Zero from Validar_Tabla is treated as the PED type not being configured, and no
            ' printer lookup is done.
            If codTipoComprobante = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    dr = sentdetpc.Ultimo(codTipoComprobante, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, the printer of the last one read is kept.
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                        ' Rethrows so the outer handler clears the printer name and shows the
                        ' error, while Finally still closes the reader first.
                        Throw
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    nomImpresora = ""
                    Mensaje("Error al buscar la impresora: " & ex.Message)
                End Try
            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If


        End If

        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the order report from informe.ImpPedido for the voucher number in TextBox1 and sends
    ''' it to the named printer without a preview. PrintToPrinter(1, False, 0, 0) prints one
    ''' uncollated copy of all pages. The report is then closed and disposed.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
        Else
            Mensaje("Imprimiendo comprobante")
            reporte = New Reportes.impPedido
            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, Me.TextBox1.Text, canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Close()
            reporte.Dispose()

        End If


    End Sub

    Private Sub Ventas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    ''' <summary>
    ''' Turns an empty commission field into 0 and warns when the value is negative or above
    ''' comision. Focus is sent back, but the value is left as typed. For example, with comision 5,
    ''' entering 7 shows the maximum-exceeded message.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then TxtMoneda30.Text = 0
        If Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un valor correcto")
            TxtMoneda30.Focus()
        End If

        If Val(TxtMoneda30.Text) > comision Then
            Mensaje("Este porcentaje no puede superar el máximo permitido")
            TxtMoneda30.Focus()
        End If
    End Sub

    Private Sub cmdImpBorrador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        If Me.TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        imprimirBorrador()
    End Sub

    ''' <summary>
    ''' Shows the draft invoice for the saved voucher in a maximized viewer without the group tree.
    ''' Show is non-modal, so this method returns while the viewer stays open.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        reporte = New Reportes.infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Averages the Porcencomi column over every detVentas row and rounds it to two decimals. For
    ''' example, 3, 4 and 4 give 11 / 3 = 3.666..., which is stored as 3.67.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        Dim ii As Integer

        promediocomision = 0D
        Dim total As Decimal
        total = 0
        For ii = 1 To detVentas.Rows.Count
            total += detVentas.Rows(ii - 1)("Porcencomi")
        Next

        promediocomision = (total) / detVentas.Rows.Count

        promediocomision = Math.Round(promediocomision, 2)
    End Sub

    ''' <summary>
    ''' Opens the client statement range form with both bounds set to the current client number. It
    ''' runs that form's Validated handlers first so the fields that depend on them are filled
    ''' before it is shown modally.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim frm As New RangoExtractoCuentaParaClientes
        frm.TextBox1.Text = Me.TextBox2.Text
        frm.TextBox2.Text = Me.TextBox2.Text

        Dim eee As EventArgs

        frm.TextBox1_Validated(frm, eee)
        frm.TextBoX2_Validated(frm, eee)

        frm.ShowDialog()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Sends F9 to the product lookup handler and passes the key event data through.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If

    End Sub

    Private Sub CargarPedido()

        ' Resetting to 0 lets a cancelled search be told apart from a chosen record. espedido
        ' marks that the form is now working on an order.
        Campo_clave_tablas = 0
        espedido = True
        ' Searches PRESUPUESTOVENTAS joined to voucher type, seller and client, filtered on ESTADO
        ' = 1, a null DIRENVIO and the company. It lists seller, client and date beside the
        ' type-number code.
        MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS PV " & _
        "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = PV.CODCOMPROBANTE " & _
        "INNER JOIN VENDEDOR V ON V.CODVENDEDOR = PV.CODVENDEDOR " & _
        "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = PV.CODCLIENTE", _
         "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(PV.NUMPRESUPUESTO)", "PV.CODPRESUPUESTO", _
         "PV.NUMPRESUPUESTO", _
         "Buscar Presupuesto", _
         "PV.ESTADO = 1 AND PV.DIRENVIO IS NULL AND PV.CODEMPRESA = ", _
         "", "", _
        "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", _
         "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", _
         "PV.FECHAPRESUPUESTO", "Fecha", _
         "", "", "", "500")

        ' No selection resets the form to a new sale. A selection locks the order's header data
        ' before loading header and detail, then moves focus to Save.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            Me.TextBox3.Focus()
        Else
            BloquearDatosDePedido()
            CargarDatosPedido(Campo_clave_tablas)
            CargarDetallePedido(Campo_clave_tablas)
            Me.cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fills the header from RecorrerDescripcionPedido. Internal codes go into each textbox's Tag,
    ''' visible numbers into Text and descriptions into the neighbouring labels. With no rows the
    ''' form is left unchanged.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim dtDatosPedido As New DataTable("PEDIDOS")
        dtDatosPedido = sentVentas.RecorrerDescripcionPedido(codPedido)

        If dtDatosPedido.Rows.Count = 0 Then Exit Sub
        Me.lblPedido.Text = "PEDIDO " & dtDatosPedido.Rows(0)("NUMTIPOCOMPRO").ToString & " - Nº " & dtDatosPedido.Rows(0)("NUMPRESUPUESTO").ToString
        Me.lblPedido.Tag = dtDatosPedido.Rows(0)("CODPRESUPUESTO")

        Me.TextBox7.Tag = dtDatosPedido.Rows(0)("CODVENDEDOR")
        Me.TextBox7.Text = dtDatosPedido.Rows(0)("NUMVENDEDOR")
        Me.Label29.Text = dtDatosPedido.Rows(0)("DESVENDEDOR")


        Me.TextBox2.Tag = dtDatosPedido.Rows(0)("CODCLIENTE")
        Me.TextBox2.Text = dtDatosPedido.Rows(0)("NUMCLIENTE")
        Me.Label19.Text = dtDatosPedido.Rows(0)("NOMBRECLIENTE")

        ' listaprecio is taken from the client's codlista here, before the detail load, because
        ' SugerirPrecioActual reads it for every line. TextBox2_Validated is then replayed as if
        ' the client had just been entered.
        Me.listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", Me.TextBox2.Tag, EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)

        Me.TextBox24.Tag = dtDatosPedido.Rows(0)("CODCONDICION")
        Me.TextBox24.Text = dtDatosPedido.Rows(0)("NUMCONDICION")
        If Me.TextBox24.Tag = 2 Then
        End If
        Me.Label43.Text = dtDatosPedido.Rows(0)("DESCONDICION")

        Me.TextBox18.Text = dtDatosPedido.Rows(0)("DIRENVIO")

        Me.TextBox6.Tag = dtDatosPedido.Rows(0)("CODMONEDA")
        Me.TextBox6.Text = dtDatosPedido.Rows(0)("NUMMONEDA")
        Me.Label21.Text = dtDatosPedido.Rows(0)("DESMONEDA")

        DecimalMoneda()
        DecimalCotizacion()
        Me.TxtMoneda1.Text = dtDatosPedido.Rows(0)("COTIZACION1")
        Me.TxtMoneda2.Text = dtDatosPedido.Rows(0)("COTIZACION2")

        Me.TextBox21.Tag = dtDatosPedido.Rows(0)("CODLISTA")
        Me.TextBox21.Text = dtDatosPedido.Rows(0)("NUMLISTA")
        Me.Label39.Text = dtDatosPedido.Rows(0)("DESLISTA")

        Me.TxtMoneda7.Text = dtDatosPedido.Rows(0)("TOTALEXENTA")
        Me.TxtMoneda8.Text = dtDatosPedido.Rows(0)("TOTALGRAVADA")
        Me.TxtMoneda10.Text = dtDatosPedido.Rows(0)("TOTALDESCUENTO")
        Me.TxtMoneda11.Text = dtDatosPedido.Rows(0)("TOTALIVA")

        Me.TextBox11.Text = dtDatosPedido.Rows(0)("TIPOVENTA")    '1 de contado y 2 de credito

        ' Once the data bindings are cleared, each amount is set again through TextoSQL from its
        ' own text converted with CDec.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        Me.TxtMoneda1.TextoSQL(CDec(Me.TxtMoneda1.Text))
        Me.TxtMoneda2.TextoSQL(CDec(Me.TxtMoneda2.Text))
        Me.TxtMoneda7.TextoSQL(CDec(Me.TxtMoneda7.Text))
        Me.TxtMoneda8.TextoSQL(CDec(Me.TxtMoneda8.Text))
        Me.TxtMoneda10.TextoSQL(CDec(Me.TxtMoneda10.Text))
        Me.TxtMoneda11.TextoSQL(CDec(Me.TxtMoneda11.Text))

    End Sub

    ''' <summary>
    ''' Rebuilds detVentas from the stored lines. Each row is written into the line-entry controls
    ''' as if typed, appended by MakeDataSet with its original LINEANUMERO, and then the controls
    ''' are cleared for the next row.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)
        Dim dtDetallePedido As DataTable

        Dim ii As Integer
        Dim cantidad, precioventa, tasacambio As Decimal

        Try
            dtDetallePedido = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()
            For ii = 0 To dtDetallePedido.Rows.Count - 1


                Me.TxtMoneda3.TextoSQL(CDec(dtDetallePedido.Rows(ii)("CANTIDAD")))
                cantidad = Me.TxtMoneda3.Text

                Me.TextBox9.Text = dtDetallePedido.Rows(ii)("CODIGOBARRA")
                Me.TextBox9.Tag = dtDetallePedido.Rows(ii)("codproducto")
                Me.TextBox10.Text = dtDetallePedido.Rows(ii)("DESPRODUCTO")
                Me.TxtMoneda19.Text = dtDetallePedido.Rows(ii)("PORCENTAJEIVA")

                Me.TxtMoneda4.TextoSQL(CDec(dtDetallePedido.Rows(ii)("PRECIOVENTABRUTO")))
                precioventa = CDec(Me.TxtMoneda4.Text)
                SugerirPrecioActual(Me.TextBox9.Tag, Me.listaprecio)
                ' For cash sales (TIPOVENTA 1), VAT is added to the current list price. The rate
                ' comes from the line's PORCENTAJEIVA when CALCIVA is 0, otherwise from
                ' TxtMoneda22. For example, 100 at 21 becomes 121, which is then passed through
                ' Ajuste and rounded to canDecimales.
                If Me.TextBox11.Text = 1 Then
                    Dim precioventaActual As Decimal
                    precioventaActual = Me.precioventalistaActual
                    Dim iva As Decimal
                    If CALCIVA = 0 Then
                        iva = Me.TxtMoneda19.Text
                    Else
                        iva = Me.TxtMoneda22.Text
                    End If
                    precioventaActual += precioventaActual * iva / 100
                    precioventaActual = sentFuncion.Ajuste(precioventaActual, 2)
                    precioventaActual = Math.Round(precioventaActual, Me.canDecimales)
                    Me.precioventalistaActual = precioventaActual
                End If
                Dim txt As New TxtMoneda.TxtMoneda
                txt.Text = Me.precioventalistaActual
                txt.TextoSQL(txt.Text)

                ' A line with IVA above zero puts cantidad × precioventa in TxtMoneda6 and 0 in
                ' TxtMoneda5, and the reverse otherwise. For example, 3 × 10 gives 30. precioventa
                ' is the stored gross price, not the recalculated list price.
                If dtDetallePedido.Rows(ii)("IVA") > 0 Then
                    Me.TxtMoneda5.Text = 0
                    Me.TxtMoneda6.TextoSQL(cantidad * precioventa)
                Else
                    Me.TxtMoneda5.TextoSQL(cantidad * precioventa)
                    Me.TxtMoneda6.Text = 0
                End If
                Me.TextBox10.Tag = dtDetallePedido.Rows(ii)("CODMONEDA")
                Me.TxtMoneda18.TextoSQL(CDec(dtDetallePedido.Rows(ii)("COSTOULTIMO")))
                ' The average cost is read live from PRODUCTOS, while the last cost comes from the
                ' stored order line.
                Me.TxtMoneda28.TextoSQL(sentFuncion.ExecuteScalar("SELECT COSTOPP AS COSTROPROMEDIO FROM PRODUCTOS where CODPRODUCTO = " & CLng(Val(dtDetallePedido.Rows(ii)("CODPRODUCTO").ToString)) & ""))
                ' TxtMoneda19 is overwritten with the line's IVA after its earlier PORCENTAJEIVA
                ' value was used as the VAT rate above.
                Me.TxtMoneda19.TextoSQL(CDec(dtDetallePedido.Rows(ii)("IVA")))
                Me.TxtMoneda29.TextoSQL(CDec(dtDetallePedido.Rows(ii)("DESCUENTO")))
                Me.TxtMoneda21.TextoSQL(CDec(dtDetallePedido.Rows(ii)("DESCUENTO")))
                Me.TxtMoneda20.TextoSQL(CDec(dtDetallePedido.Rows(ii)("COHEFICIENTE")))
                Me.TxtMoneda30.TextoSQL(CDec(dtDetallePedido.Rows(ii)("PORCENCOMI")))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()


                ' precioventalista is set from the stored line just before MakeDataSet, so the
                ' appended row carries the order's list price.
                Me.precioventalista = CDec(dtDetallePedido.Rows(ii)("PRECIOVENTALISTA"))

                MakeDataSet(dtDetallePedido.Rows(ii)("LINEANUMERO"))
                limpiarDetalle()

            Next

        Finally


            ' Runs even when loading fails. If no line was appended, the grid is unbound and the
            ' form goes back to a new sale. Otherwise the grid is restyled, bound, and set on the
            ' last line.
            If detVentas.Rows.Count = 0 Then
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()

                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                Me.TextBox3.Focus()
            Else
                MakeDataStyle()
                dgDetalle.DataSource = detVentas
                dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1

            End If

        End Try

    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

#End Region

End Class
End Namespace
