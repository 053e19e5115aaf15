Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports FacturacionElectronica
Imports SentInventario
Imports SentSaldoCliente

Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()

        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(Principal.SucCodigo, String), Principal.EmpCodigo)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion

        Call CargarVentasConfig()

        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        Call IvaPredeterminado()
        Call MonedaPredeterminada()

        TxtMoneda17.Text = 0
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0

        Estado = 0
        TextBox11.Text = 1

        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"

        CheckBox1.Enabled = False

        TextBox3.Focus()

    End Sub

    Private Sub MonedaPredeterminada()
        Try

            Dim dsMon As New DataSet
            dsMon = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMon, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMon, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMon, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch ex As Exception

        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub Modificar()
        codigoventa = codventa

        Dim codigo As Long
        codigo = TextBox1.Text

        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else
            If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            Else
                If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
                Else
                    If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                        Mensaje("Esta venta ya está anulada")
                    Else
                        Dim f As New frmMensaje()
                        f.lblMensaje.Text = "Desea modificar el Comprobante"
                        f.ShowDialog()

                        If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                            DeshabilitarBotones()
                            cmdGrabar.Text = "&GrabarMod."

                            TextBox2_Validated(Me, Nothing)
                            Principal.nomImpresora = ""

                            nombrereport = "impFacturaNuevoFormato2"

                            Try
                                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                                Try
                                    While dr.Read()
                                        Principal.nomImpresora = dr.Item("impresora")
                                    End While
                                Catch

                                Finally
                                    dr.Close()
                                End Try
                            Catch

                            End Try

                        End If
                        f.Dispose()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Anular()

        If Principal.UsuNivel = 1 Then

            If TextBox1.Text.Length > 0 Then

                Dim codigoventa As Long
                codigoventa = TextBox1.Text

                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigoventa & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Else
                    If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Else
                        If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                            Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                        Else
                            If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                            Else
                                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                                    Mensaje("Esta venta ya está anulada")
                                Else

                                    Dim f As New frmMensaje()

                                    f.lblMensaje.Text = "Desea anular el Comprobante"

                                    f.ShowDialog()

                                    If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                                        If sentVentas.anular(TextBox1.Text, TextBox17.Tag, detVentas, detCobranza) Then
                                            Mensaje("Comprobante anulado correctamente")
                                            CargarDatos = True
                                            limpiar()
                                            limpiarDetalle()

                                            MakeDataStyle()
                                            dgDetalle.DataSource = myDataSet.tables("detVentas")


                                        Else
                                            Mensaje("El registro no se ha anulado")
                                        End If

                                    End If
                                    f.Dispose()
                                End If

                            End If
                        End If
                    End If
                End If

            End If

        Else


            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If

    End Sub

    Private Sub Grabar()

        codventa = TextBox1.Tag
        Dim totalCredito, totalComprobante As Decimal
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
        Else
            If TextBox6.Tag = 0 Then
                Mensaje("Ingrese una Moneda")
                TextBox6.Focus()
            Else
                If TextBox4.Text.Length = 0 Then
                    Mensaje("Debe tener número de comprobante")
                    TextBox3.Focus()
                Else
                    If TxtMoneda1.Text = "" Then
                        Mensaje("Ingrese una Cotizacion")
                        TxtMoneda1.Focus()
                        Exit Sub
                    ElseIf Val(TxtMoneda1.Text) = 0 Then
                        Mensaje("La cotizacion no puede ser 0")
                        TxtMoneda1.Focus()
                        Exit Sub
                    ElseIf TxtMoneda2.Text = "" Then
                        Mensaje("Ingrese una Cotizacion")
                        TxtMoneda2.Focus()
                        Exit Sub
                    ElseIf Val(TxtMoneda2.Text) = 0 Then
                        Mensaje("La cotizacion no puede ser 0")
                        TxtMoneda2.Focus()
                        Exit Sub
                    End If

                    If detVentas.Rows.Count = 0 Then
                        Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
                    Else

                        If detVentas.Rows.Count > 32 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 32 líneas de detalle" & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                            Exit Sub
                        Else

                            'Si tiene acceso a descuentos verifica que el descuento otorgado, no supere el configurado en los privilegios.

                            porcen = CDec(TxtMoneda17.Text)

                            If tipoprecio = 1 Then
                                If porcen > sentdetpc.MaximoDescuento(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo) Then
                                    Mensaje("UD. necesita autorización para realizar este Descuento")
                                    Exit Sub
                                End If
                            Else
                                If porcen > (PorcientoDescuento + sentdetpc.MaximoDescuento(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)) Then
                                    Mensaje("UD. necesita autorización para realizar este Descuento")
                                    Exit Sub
                                End If
                            End If

                            If TextBox13.Text = 1 Then

                            End If

                            TextBox22.Text = ""

                            If TextBox13.Text = 1 Then

                                If detCobranza.Rows.Count = 0 Then

                                    CargarVencimiento()

                                    If IsDate(TextBox22.Text) = True Then
                                        TextBox22.Text = CDate(TextBox22.Text)

                                        Call GeneraCuotas()
                                    Else
                                        Mensaje("Configurar en ventas el Vencimiento de facturas")
                                        Exit Sub
                                    End If

                                Else
                                    MakeTotalesCobranza2()
                                    totalCredito = CDec(TxtMoneda14.Text)
                                    totalComprobante = CDec(TxtMoneda12.Text)
                                    If totalCredito <> totalComprobante Then
                                        Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                                        CargarFormaPago = 3

                                        RadioButton2.Focus()
                                        Exit Sub
                                    End If
                                End If
                            Else
                                Call MakeDataStyleCobranza()

                                myDataSet2 = New DataSet("detCobranza")

                                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
                            End If

                            UsuarioVenta = Principal.UsuCodigo

                            If cmdGrabar.Text = "&Grabar" Then
                                If sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND NUMVENTA", TextBox4.Text, Principal.EmpCodigo) = TextBox4.Text Then
                                    Mensaje("Comprobante ya Existe")
                                End If
                            End If

                            'Descuenta precio base en monedas
                            If TxtMoneda27.Text.Length > 0 Then descuentaPrecioNeto()

                            If cmdGrabar.Text = "&Grabar" Then

                                '(Codigo moneda,Codigo vendedor, Codigo Empresa, Codigo Sucursal, Codigo Cliente)
                                TextBox1.Text = sentVentas.insertar(TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text,
                                                                TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase,
                                                                TxtMoneda17.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina,
                                                                tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox17.Text, 0)

                                If TextBox1.Text = 0 Then
                                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                    Exit Sub
                                Else
                                    numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                                    If numero <> TextBox4.Text Then
                                        Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                                    Else
                                        Mensaje("Registro grabado correctamente")
                                    End If
                                End If

                            End If

                            If cmdGrabar.Text = "&GrabarMod." Then

                                If Not sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text,
                                                     TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text,
                                                     detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro,
                                                     TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag) Then
                                    Mensaje("La venta no se ha podido modificar, vuelva a intentarlo !!")
                                    Exit Sub
                                End If
                                Mensaje("Venta Modificada correctamente")
                            End If

                            CheckBox1.Enabled = True
                            GroupBox2.Enabled = True
                            GroupBox7.Enabled = True
                            HabilitarBotones()
                            cmdNuevo.Focus()
                            CargarDatos = True

                            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                                Mensaje("Ha ocurrido un error al tratar de modificar")
                            End If

                            If autorizavenci = 1 Or autorizalimi = 1 Then
                                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag, Principal.UsuCodigo) Then
                                    Mensaje("Ha ocurrido un error al tratar de modificar")
                                End If
                            End If

                            If sentFuncion.Validar_Tabla("ffactura", "tipocomprobante", "codcomprobante", TextBox3.Tag, Principal.EmpCodigo) = 1 Then
                                Call ImprimirAutoComprobante()
                            Else
                                Me.cmdImprimirTicket_Click(Me, Nothing)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub PrimerVencimiento()
        Dim dias As Double

        frecuencia = 0
        cantidadcuotas = 0

        If diasVencimiento <= 30 Then

            dias = diasVencimiento
            frecuencia = dias
            cantidadcuotas = 0

        Else

            cantidadcuotas = (diasVencimiento / 30)
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                dias = diasVencimiento
                frecuencia = dias
                cantidadcuotas = 0
            End If

        End If

        NumericUpDown1.Value = cantidadcuotas

        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    Private Sub Cancelar()
        Dim f As New frmMensaje()
        f.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        f.cmdNo.Select()
        f.ShowDialog()
        If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then

            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag, Principal.UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If

            detVentas.Clear()

            limpiar()
            limpiarDetalle()

            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()

            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()

        End If
        f.Dispose()
    End Sub

    Private Sub Eliminar()

        If Principal.UsuNivel = 1 Then

            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Else
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
                Else
                    If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
                    Else
                        If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
                        Else
                            If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                                Mensaje("Esta venta ya está anulada")
                            Else
                                Dim f As New frmMensaje()
                                f.lblMensaje.Text = "Desea eliminar el Comprobante"
                                f.ShowDialog()
                                If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                                    If sentVentas.eliminar(CLng(Val(TextBox1.Text)), TextBox17.Tag, detVentas, detCobranza, Principal.UsuCodigo) Then
                                        Mensaje("Registro eliminado correctamente")
                                        limpiar()

                                        CargarDatos = True
                                        VerificarDatos()
                                        limpiarDetalle()
                                    Else
                                        Mensaje("El registro no se ha eliminado")
                                    End If
                                End If
                                f.Dispose()
                            End If
                        End If
                    End If
                End If
            End If

        Else


            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If

        Me.cmdNuevo.Focus()

    End Sub

    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()

        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then

            dsRecorrer.Clear()
            dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, tipoprecio, "N")
            Call AsignarDataBinds(dsRecorrer)
            CargarDatos = False
            dtcodigo = dsRecorrer.Tables("table")
        End If
    End Sub

End Class
End Namespace
