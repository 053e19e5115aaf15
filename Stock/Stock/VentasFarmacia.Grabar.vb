Imports Funcion
Imports Stock.sentFuncion
Imports System.Drawing.Printing


Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    '---FUNCION DE GRABAR---
    Private Sub Grabar()

        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If


        If TextBox3.Tag = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If

        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Vendedor")
            TextBox7.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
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

            Exit Sub
        End If


        If TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
            Exit Sub
        End If

        If TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
            Exit Sub
        End If

        If TextBox27.Text = "" Then
            Mensaje("Ingrese un Programa")
            TextBox27.Focus()
            Exit Sub
        End If

        If (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1) Or (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2) Then
            MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine &
                               "grabe este comprobante.!!!", vbCritical, "Ventas")
            Exit Sub
        End If

        Dim fechaservidor As String = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)

        If CDate(TextBox5.Text) <> CDate(fechaservidor) And TextBox3.Text = "AUI" Then
            Mensaje("Fecha cargada no coincide con fecha del servidor")
            Exit Sub
        End If

        If CDbl(TextBox13.Text) = 0 Then
            If dtFormaCobro.Rows.Count = 0 Then
                Mensaje(" No puede grabar, aun no tiene forma de cobro ")
                Exit Sub
            End If

            '-------------------------------------------------------------------------
            Dim DeTFormadeCobro As Decimal = 0
            For i = 0 To dtFormaCobro.Rows.Count - 1

                DeTFormadeCobro += dtFormaCobro.Rows(i).Item("IMPORTE")
            Next

            If DeTFormadeCobro < CDec(TxtMoneda12.Text) Then
                Mensaje(" No puede grabar, el total de forma de cobro es menor al total de la Factura... ")
                Exit Sub
            End If
            If CDec(vuelto) = 0 And (DeTFormadeCobro <> CDec(TxtMoneda12.Text)) Then
                Mensaje("ATENCIÓN! debe actualizar los detalles de la forma de cobro!")
                Button2.Focus()
                Exit Sub
            End If

            If detCobranza.Rows.Count <> 0 Then
                MsgBox("Esta tratando de grabar una venta contado con cuotas generadas!", vbCritical, "ATENCIÓN!")
                RadioButton1.Focus()
                Exit Sub
            End If
        End If

        saldocliente()

        ''control limite de credito
        If CDbl(TextBox13.Text) = 1 Then

            Dim controlclierror As Integer = 0
            autorizavenci = 0
            If ControlLimite = 1 Then
                Dim tolSaldoMasActual As Decimal = 0
                Dim cotiz As Decimal = 0
                Dim monto As Decimal = 0
                cotiz = CDec(TxtMoneda1.Text)
                monto = CDec(TxtMoneda12.Text)
                tolSaldoMasActual = (totalsaldo + totalcheques + (monto * cotiz))
                If tolSaldoMasActual > LimiteCredito Then
                    controlclierror = 2
                End If
            End If
            Dim msjerrorcli As String
            Select Case controlclierror
                Case 1
                    msjerrorcli = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(msjerrorcli)
                    Exit Sub
                Case 2
                    msjerrorcli = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(msjerrorcli)
                    Exit Sub
                Case 3
                    msjerrorcli = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(msjerrorcli)
                    Exit Sub
            End Select


            If dtFormaCobro.Rows.Count <> 0 Then
                MsgBox("Esta tratando de grabar una venta a crédito con formas de cobro!", vbCritical, "ATENCIÓN!")
                RadioButton2.Focus()
                Exit Sub
            End If

        End If


        TextBox22.Text = ""

        If CDbl(TextBox13.Text) = 1 Then

            If detCobranza.Rows.Count = 0 Then
                cuotas()

                Exit Sub
            Else
                MakeTotalesCobranza2()
                Dim mi4 As Decimal = CDec(TxtMoneda14.Text)
                Dim mi5 As Decimal = CDec(TxtMoneda12.Text)
                If mi4 <> mi5 Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If

        Else

            'llamar la funcion MakeDataStyle y generar estilo sin Datos

            MakeDataStyleCobranza()

            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If

        UsuarioVenta = UsuCodigo

        If Me.Tag = 2 Then
            Dim s As New AccesoAutorizado
            s.ShowDialog()
            Dim autorizado As Boolean = (s.Tag = True)
            s.Dispose()
            If autorizado Then

                ModuloCodigo = "Ventas"

                If Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", vbCritical, "Control de Acceso")
                    Exit Sub
                Else
                    UsuarioVenta = UsuCodigo
                End If
            Else
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", vbCritical, "Control de Acceso")
                Exit Sub
            End If
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then
            If Descripcion_Tabla("NUMVENTA", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) AND  NROTIMBRADO = " & Timbrado & "   and CODCOMPROBANTE = " & Val(TextBox3.Tag) & " and NUMVENTA", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                Mensaje("Número Comprobante ya Existe")
                Exit Sub
            End If
        End If

        If Me.Tag = 1 Then

            Dim importeTraido As Decimal = 0
            Dim cotiz As Decimal = 0
            Dim Importe As Decimal = 0

            cotiz = CDec(TxtMoneda1.Text)
            Importe = CDec(TxtMoneda12.Text)
            importeTraido = Importe * cotiz
            If TextBox3.Text.Trim = "14" And importeTraido < 200000 And Not TextBox7.Text.Trim = "1" Or TextBox3.Text.Trim = "15" And importeTraido < 100000 And Not TextBox7.Text.Trim = "1" Then

                ConfirmarVendedor()
                If sino = "SI" Then
                    TextBox7.Text = "1"

                    Label29.Text = ""

                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox7.Focus()
                        Exit Sub
                    End If
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                End If

            End If

        End If


        If TxtMoneda27.Text.Length > 0 Then

            descuentaPrecioNeto() ' descuenta del detallecliente del mes del vendedor cuando ingresa el pedido de venta

        End If

        Dim DevuelvoIdPedido As String
        Dim DevuelvoIdVta As String
        If detallePedido.Rows.Count = 0 Then
            DevuelvoIdPedido = "NULL"
            DevuelvoIdVta = CStr(Me.lblPedido.Tag)
        Else
            DevuelvoIdPedido = CStr(Me.lblPedido.Tag)
            DevuelvoIdVta = "NULL"

        End If

        'ingresa el costo en promedio de comision 


        CalculaPromedioComision()

        ParametrosContables()

        If Me.cmdGrabar.Text = "&Grabar" Then

            TextBox1.Text = sentVentas.insertarConCobroFarmacia(CLng(TextBox6.Tag), UsuarioVenta, EmpCodigo, CInt(txtNumSucursal.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, CInt(TextBox7.Tag), CInt(TextBox28.Tag), Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, Me.tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, NumCaja, vuelto, TextBox27.Tag, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, dtDeposito, CodCobrador, StockNegativo, codapoyo, Timbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, CStr(Val(Me.lblPedido.Tag)), 0, 0, "0")

            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                'recupero nro de comprobante que se grabo
                numero = Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)

                If Not numero = TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If

                EliminarPedidoNoCubierto()
            End If
        End If

        If Me.cmdGrabar.Text = "&GrabarMod." Then

            If sentVentas.Modificar(CLng(TextBox1.Text), CLng(TextBox6.Tag), UsuarioVenta, EmpCodigo, CInt(txtNumSucursal.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, CInt(TextBox7.Tag), CInt(TextBox28.Tag), Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, Me.tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, TextBox27.Tag, 0, "") Then

                Mensaje("Registro grabado correctamente")
            Else

                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If

        End If


        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True


        'grabación exitosa
        HabilitarBotones()
        cmdNuevo.Focus()

        CargarDatos = True

        If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

        If TextBox3.Text.Trim = "FAC" Then
            'Si es factura imprime automaticamente
            ImprimirComprobante()
        ElseIf TextBox3.Text.Trim = "TICK" Or TextBox3.Text.Trim = "AUI" Then
            banimpreso = 0
            Imprimir_Ticket()

        End If

        Nuevo()


    End Sub

    Private Sub ConfirmarVendedor()

        Dim s As New frmMensajeSiNo

        sino = ""

        s.TextBox19.Focus()
        s.Text = "ADVERTENCIA "
        s.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        s.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"


        s.ShowDialog()
        sino = s.TextBox19.Text.Trim.ToUpper
        s.Dispose()
    End Sub

    Private Sub PrimerVencimiento()


        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = (diasVencimiento / 30)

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

        Dim s As New frmMensaje

        s.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        s.cmdNo.Select()

        s.ShowDialog()

        If s.DialogResult = Windows.Forms.DialogResult.Yes Then

            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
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

            cmdNuevo.Focus()

        End If

        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Focus()
        Else
            TextBox3.Focus()
        End If
        s.Dispose()
    End Sub

End Class
End Namespace
