Imports System.Data.SqlClient
Imports Funcion
Imports TxtMoneda
Imports SentVentas
Imports SentRangoComprobanteDetalle
Imports cmdBorrar
Imports cmdCargar
Imports cmdGrabar
Imports cmdNuevo

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form


    '------------------------------------------
    '-------------------------------------------

    Private Sub Grabar()

        Dim com As String
        Dim Mensaje1 As String

        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")

            TextBox2.Focus()
            Exit Sub
        End If
        '-----------------validar fecha
        com = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)

        If CDate(TextBox5.Text) > CDate(com) Then
            Mensaje("La Fecha de Validez del timbrado no coincide con la fecha del proceso")
            Exit Sub
        End If
        '------------validacion autorizacion
        If TextBox13.Text = 1 Then
            Dim diferencia As Long
            Dim venciany As Integer

            venciany = 0
            autorizavenci = 0
            If minimafecha <> "" Then

                diferencia = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                If diferencia > VencimientoFactura Then
                    autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", Principal.IpMaquina, Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                    If autorizavenci = 0 Then
                        sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, Principal.UsuCodigo, TxtMoneda12.TxtMonedaBase, True, False, False)
                        venciany = 1
                    End If

                End If

            End If
            If ControlLimite = 1 Then

                Dim saldoclieactual As Decimal

                saldoclieactual = 0
                Dim nevaventa As Decimal = TxtMoneda1.Text
                Dim valnota As Decimal = TxtMoneda12.Text
                saldoclieactual = totalsaldo + totalcheques + (valnota * nevaventa)
                If saldoclieactual > LimiteCredito Then
                    autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", Principal.IpMaquina, Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                    If autorizalimi = 0 Then
                        sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, Principal.UsuCodigo, TxtMoneda12.TxtMonedaBase, False, True, False)
                        If venciany = 1 Then
                            venciany = 3
                        Else
                            venciany = 2
                        End If

                    End If

                End If

            End If
            Select Case venciany
                Case 1
                    Mensaje1 = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"


                    MessageBox.Show(Mensaje1)
                    Exit Sub
                Case 2
                    Mensaje1 = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"

                    MessageBox.Show(Mensaje1)
                    Exit Sub
                Case 3
                    Mensaje1 = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"

                    MessageBox.Show(Mensaje1)
                    Exit Sub
            End Select
        End If

        TextBox22.Text = ""

        If TextBox13.Text = 1 Then
            If detCobranza.Rows.Count = 0 Then
                cuotas()
                Exit Sub
            ElseIf detCobranza.Rows.Count > 0 Then
                MakeTotalesCobranza2()
                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else

            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        End If

        If TextBox13.Text = 0 Then
            If totalcobrado <> TxtMoneda51.Text Then
            End If
        End If

        UsuarioVenta = Principal.UsuCodigo

        If Me.Tag = 2 Then
        End If

        If cmdGrabar.Text = "&Grabar" Then
            If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, Principal.EmpCodigo) = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If
        If TxtMoneda27.Text.Length > 0 Then
            descuentaPrecioNeto()
        End If
        CalculaPromedioComision()


        If cmdGrabar.Text = "&Grabar" Then
            Dim estadoboleta As String
            Dim numtim As String
            numtim = Principal.NroTimbrado & Principal.IpMaquina & TextBox4.Text.Trim.PadLeft(7, "0"c)
            If CheckBox2.Checked = True Then
                estadoboleta = "1"
            Else
                estadoboleta = "0"
            End If
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If

            numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
            If numero <> TextBox4.Text Then
                Mensaje("Registro grabado con Numero de Comprobante: " & numero)
            Else
                Mensaje("Registro grabado correctamente")
            End If

            MsgBox("Registro grabado correctamente", MsgBoxStyle.Information, "Debitos")


        End If


        If cmdGrabar.Text = "&GrabarMod." Then
            If Not sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, CInt(txtNumSucursal.Tag), TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, CInt(codcompro), TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, Principal.NroTimbrado, 0) Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensaje("Registro grabado correctamente")
            End If
        End If
        GroupBox2.Enabled = True

        GroupBox7.Enabled = True

        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
            Mensaje("Ha ocurrido un error al tratar de modificar")

        End If

        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

        Nuevo()

    End Sub

    Private Sub ConfirmarVendedor()
        Dim fs As New Stock.frmMensajeSiNo

        sino = ""
        fs.TextBox19.Focus()
        fs.Text = "ADVERTENCIA "
        fs.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        fs.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        fs.ShowDialog()

        sino = fs.TextBox19.Text.Trim.ToUpper
        fs.Dispose()
    End Sub
    Private Sub PrimerVencimiento()

        frecuencia = 0
        cantidadcuotas = 0

        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If

        NumericUpDown1.Value = cantidadcuotas

        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
    Private Sub Cancelar()

        Dim fr As New Stock.frmMensaje

        fr.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"

        fr.cmdNo.Select()
        fr.ShowDialog()

        If fr.DialogResult = Windows.Forms.DialogResult.Yes Then

            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")

            End If

            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If

            detVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True

            GroupBox7.Enabled = True

            HabilitarBotones()

            CargarDatos = True

            cmdNuevo.Focus()

        End If
        TextBox3.Focus()
        fr.Dispose()

    End Sub
    Private Sub Eliminar()
        Dim Estado As Long
        If Principal.UsuNivel = 1 Then
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
            ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
            Else
                Estado = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)

                Dim fr As New Stock.frmMensaje
                fr.lblMensaje.Text = "Desea eliminar el Comprobante"

                fr.ShowDialog()

                If fr.DialogResult = Windows.Forms.DialogResult.Yes Then
                    If sentVentas.eliminar(CLng(Val(TextBox1.Text)), txtNumSucursal.Tag, detVentas, detCobranza, Principal.UsuCodigo, Principal.EmpCodigo, TextBox4.Text, TextBox3.Tag, TextBox6.Tag, TextBox2.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Estado, TextBox5.Text) Then
                        Mensaje("Registro eliminado correctamente")
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()

                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
                fr.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")

            Exit Sub
        End If


        cmdNuevo.Focus()
    End Sub
    Public Sub Primero()
        EstadoDetalle = 0

        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0


        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0

        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1

        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1

        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1


        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub VerificarDatos()

        If CargarDatos Then

            dsRecorrer.Clear()


            If Principal.SucCodigoPertenece = "NULL" Then

                dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, tipoprecio, "N")
            Else

                txtNumSucursal.ReadOnly = True

            End If

            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If

    End Sub


End Class
End Namespace
