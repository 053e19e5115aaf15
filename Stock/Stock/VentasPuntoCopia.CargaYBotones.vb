Imports Funcion.sentFuncion
Imports BD.Persistencia
Imports stock.MetroFramework
Imports SentPC.sentProductoCodigo
Imports SentDetallePc.sentDetallePc
Imports SentVentas.sentVentas
Imports SentCuentaBancaria.sentCuentaBancaria
Imports SentPagoTarjetas.sentPagoTarjetas
Imports SentCuentasCaja.sentCuentasCaja
Imports WinPopup.frmMensaje
Imports SentAjustes.sentConfiguracion
Imports SentClientes.sentClientes
Imports sentMantenimientoPrecio.SentMantenimientoPrecio
Imports CrystalDecisions.CrystalReports.Engine
Imports FacturacionElectronica


Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

#Region "sub AsignarDataBindsBuscar"
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentasPunto.Dispose()
        dsMoverVentasPunto.Clear()


        dsMoverVentasPunto = sentVentasPunto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim()), Principal.EmpCodigo)
        txtCliente.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMCLIENTE"))
        txtCliente.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCLIENTE"))
        lblCliente.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCOMPROBANTE"))
        TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Label64.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        Label65.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.VUELTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DIRECCION"))
        TxtMoneda31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.GENTILEZA"))

        'Factura Electrónica

        With (New Label)
            .Enabled = True
            .Parent = Me
            .Visible = True
            .DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.electronico"))
            lblDatoComprobanteDE.Visible = (.Tag = 1)
            lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim()), VentaDE.getDatosTabla)
            .Dispose()
        End With


        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        '____________________________________________
        'Moneda
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)

        CargarDetalle()
        cuentacuota = 0
        CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()

        CalcularVuelto()
        GroupBox4.Enabled = False

    End Sub
#End Region

    Public Sub CargaFacturaCobrar()


        myDataSet2 = New DataSet

        dr = sentVentasPunto.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()
        Try

            While dr.Read

                TxtMoneda16.Text = dr.Item("cuota") 'Cuotas
                TxtMoneda13.Text = dr.Item("importe")

                TextBox25.Text = dr.Item("vencimiento") 'vencimiento

                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If

                MakeDataSetCobranza()
                LimpiaFormaPago()



            End While

        Finally
            dr.Close()
            MakeDataStyleCobranza()
        End Try


    End Sub

    Public Sub CargarDetalle()

        limpiarDetalle()
        myDataSet = New DataSet ' Un dataset en vacio donde se almacenan los datos de nuestro datagrid

        dr = sentVentasPunto.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try

            While dr.Read

                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO") 'articulo
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))
                Dim m3 As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                Dim m4 As Decimal = TxtMoneda4.Text
                If dr.Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(m4 * m3)
                Else
                    TxtMoneda5.TextoSQL(m4 * m3)
                    TxtMoneda6.Text = 0
                End If

                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)

                TextBox10.Tag = dr.Item("CODMONEDA") 'codmoneda
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr.Item("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))

                TxtMoneda32.TextoSQL(dr.Item("DESC"))
                TxtMoneda21.TextoSQL(dr.Item("DESC")) ' descuentos
                TxtMoneda33.TextoSQL(dr.Item("COSTOPROMEDIO"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()

            End While

        Finally

            dr.Close()
            MakeDataStyle()
            Try
                If detVentasPunto.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detVentasPunto")
                    Dim FilActual As Integer = detVentasPunto.Rows.Count - 1
                    Dim objfila As New Windows.Forms.DataGridCell(FilActual, 0)
                    dgDetalle.CurrentCell = objfila
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        Nuevo()

    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click

        If opcion = 0 Then
            llamarcomprobante()
        End If

        If txtCliente.Text = "" Then
            Mensaje("Ingrese un Cliente")
            txtCliente.Focus()
            Exit Sub

        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            llamarcomprobante()
            Exit Sub

        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Numero")
            TextBox4.Focus()
            Exit Sub

        ElseIf sentFuncion.Validar_Tabla("codventa", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND CODSUCURSAL = " & TextBox17.Tag & " AND NROTIMBRADO = '" & NroTimbrado & "'") > 0 Then
            Mensaje("Número de Comprobante ya Existe.!!!")
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub

        ElseIf (Not (IsDate(TextBox5.Text))) Then
            Mensaje("Ingrese una fecha")
            Exit Sub

        ElseIf TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub

        ElseIf TxtMoneda1.Text = "" Then
            '_______moneda_________________
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            '_______moneda_________________
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf detVentasPunto.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            TextBox9.Focus()
            Exit Sub

        ElseIf TextBox13.Text = 1 Then
            If (ControlLimite = 1) Then
                Dim auxLimite As Decimal = TxtMoneda1.Text
                Dim auxVentaIngresada As Decimal = (TxtMoneda12.Text * auxLimite)
                Dim auxCreditoUtilizar As Decimal = 0
                If auxCreditoUtilizar > auxVentaIngresada Then
                    MessageBox.Show("Este cliente supera su límite de crédito definido!!" & vbCrLf & "Consulte con el Administrador.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If
            Panel1.Visible = False
            Grabar()
        Else
            Grabar()

        End If

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()

    End Sub

    Private Sub EliminarDetalle()

        If Linea <> 0 Then
            Dim objMensaje As New frmMensaje
            objMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            objMensaje.ShowDialog()

            If objMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim cont As Integer
                Dim Lineas As New Data.DataSet
                cont = Linea - 1
                Linea = 0
                Try
                    detVentasPunto.Rows(cont).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For cont = 0 To detVentasPunto.Rows.Count - 1
                    detVentasPunto.Rows(cont).Item("Lin") = cont + 1
                Next
                EstadoDetalle = 0
                MakeTotales()

                If detVentasPunto.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If
                If detVentasPunto.Rows.Count <> 0 Then
                    cmdAceptaFormaCobro.Enabled = True
                Else
                    cmdAceptaFormaCobro.Enabled = False
                End If

                CalcularVuelto()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            limpiarDetalle()
            objMensaje.Dispose()
        End If
        If detVentasPunto.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.Tables("detVentasPunto")
            Dim FilActual As Integer = detVentasPunto.Rows.Count - 1
            Dim objfila As New Windows.Forms.DataGridCell(FilActual, 0)
            dgDetalle.CurrentCell = objfila

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()

    End Sub
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False

    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True


    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub


    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.Click

        EliminarDetalle()

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        Dim i As String
        i = sentFuncion.Descripcion_Tabla("LTRIM(RUC)", "CLIENTES", "NUMCLIENTE", txtCliente.Text, Principal.EmpCodigo)

        If InStr(Principal.StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                If txtCliente.Text = "" Then
                    Mensaje("Ingrese datos del Nuevo Cliente")
                    CargarCliente()
                    tecla = 0


                ElseIf i = "80000001-1" Then
                    txtOrdenCompra.Visible = True
                    txtOrdenCompra.Focus()
                Else
                    TextBox7.Focus()
                End If

            End If

            If tecla = 43 Then 'agrega nuevo cliente
                If txtCliente.Text.Trim = "" Or txtCliente.Tag Then
                    CargarCliente()
                    tecla = 0
                End If
            End If

            If tecla = 42 Then

                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    txtCliente.Tag = 0
                    txtCliente.Text = ""
                    lblCliente.Text = ""
                Else
                    txtCliente.Tag = MdBuscador.Campo_clave_tablas
                    txtCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    lblCliente.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                tecla = 0
            End If

        End If

        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            cmdAceptar.Focus()

        End If
        If tecla = 42 Then
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True

        End If
        If tecla = 0 Then e.Handled = True


    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox5.Focus()

        End If
        If tecla = 0 Then e.Handled = True


    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox6.Focus()

        End If
        If tecla = 0 Then e.Handled = True


    End Sub

End Class
End Namespace
