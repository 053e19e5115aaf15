Option Compare Text

Imports System.data.sqlClient
Imports System.Math

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Private Function GeneraCuotas()

        Me.myDataSet2 = New DataSet

        Me.MakeTableFpago()

        Limpiardetallepago()

        Dim linea As Integer

        Dim cotizacion As Decimal

        Dim cantcuotas As Integer

        cantcuotas = NumericUpDown1.Value

        Dim Vencimiento As Date

        Vencimiento = TextBox22.Text

        Linea_2 = 0

        Me.EstadoDetalle2 = 0

        Dim importecuota As Decimal

        Dim suma As Decimal

        Dim saldo As Decimal

        Dim importe As Decimal
        'CALCULAMOS LA MENOR CUOTA
        If cantcuotas = 0 Then
            importecuota = TxtTotalFactura.Text
        Else
            saldo = TxtTotalFactura.Text
            importecuota = decimal.Round(saldo / cantcuotas, canDecimales)
        End If
        'SI CANTIDAD DE CUOTAS = 0 PLANTEAMOS UNA CUOTA UNICA

        If cantcuotas = 0 Then

            For linea = 0 To cantcuotas

                TxtMoneda16.Text = linea

                TxtMoneda13.Text = importecuota

                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                TextBox25.Text = Vencimiento

                Vencimiento = Vencimiento.AddDays(frecuencia)

                suma += importecuota

                Me.MakeDataSetCobranza()

                Me.Limpiardetallepago()

            Next
            cuentacuota = 1
        Else

            For linea = 1 To cantcuotas

                TxtMoneda16.Text = linea

                TxtMoneda13.Text = importecuota

                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                TextBox25.Text = Vencimiento

                Vencimiento = Vencimiento.AddDays(frecuencia)

                suma += importecuota

                Me.MakeDataSetCobranza()

                Me.Limpiardetallepago()

            Next
            cuentacuota = cantcuotas

        End If


        'reemplazo 11-07-2016

        Dim tMoneda As Decimal

        If suma > 0 Then

            tMoneda = TxtTotalFactura.Text

            If suma <> tMoneda Then

                If suma > tMoneda Then
                    saldo = detCobranza.Rows(cantcuotas - 1).Item("Importe")
                    TxtMoneda13.Text = saldo - (suma - tMoneda)

                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(cantcuotas - 1).Item("Importe") = TxtMoneda13.Text
                Else
                    'si la suma es inferior lo sumamos a la primer cuota
                    saldo = detCobranza.Rows(cantcuotas - 1).Item("Importe")
                    TxtMoneda13.Text = saldo + (tMoneda - suma)

                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If

                'recalculamos
                suma = 0

                For linea = 1 To cantcuotas
                    saldo = detCobranza.Rows(linea - 1).Item("Importe")

                    suma += saldo

                Next

            End If

        End If


        Me.MakeDataStyleCobranza()

        Me.DgCuotas.DataSource = Me.myDataSet2.Tables("detCobranza")

        TxtMoneda14.Text = suma

        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    Private Sub TextBox25_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress, TextBox2.KeyPress, TextBox11.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            Me.Textfocus2.Text = "linea"

            Me.Textfocus2.Focus()

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

    Private Sub TextBox22_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress, TextBox3.KeyPress, TextBox13.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            BtAceptar.Focus()

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress, NumericUpDown2.KeyPress, NumericUpDown3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Dim Patron As Object

        Patron = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)

        If InStr(Patron, Chr(KeyAscii)) = 0 Then

            KeyAscii = 0


        Else

            If KeyAscii = 13 Then

                Me.TextBox22.Focus()

            End If

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp, DataGrid2.MouseUp, DataGrid1.MouseUp

        If CmdGrabar.Enabled = False Then

            CmdNuevo.Focus()

            Exit Sub

        End If

        Try

            Dim grilla As DataGrid = CType(sender, DataGrid)

            Dim hti As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)

            Linea_2 = Me.DgCuotas.Item(hti.Row, 0)

            Me.DgCuotas.Select(hti.Row)

            CargarLinea2()

        Catch

        Finally

        End Try

    End Sub

    Private Sub CargarLinea2()

        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")

        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")

        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")

        TxtMoneda13.Focus()

        EstadoDetalle2 = 2

    End Sub

    Private Sub Txtmoneda16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress, TxtMoneda2.KeyPress, TxtMoneda25.KeyPress


        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            TxtMoneda13.Focus()

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

    Private Sub Txtmoneda13_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress, TxtMoneda4.KeyPress, TxtMoneda27.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            TextBox25.Focus()

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

    Private Sub BtAceptar_Click(sender As Object, e As System.EventArgs) Handles BtAceptar.Click, Button5.Click, Button7.Click
        CargarFormaPago = 3

        Dim canti As Integer = Me.detCobranza.Rows.Count

        Dim cotizacion As Decimal

        Dim sumaimporte As Decimal

        Dim importefactura As Decimal

        If Me.detCobranza.Rows.Count = 0 Then

            Mensaje("El comprobante número " & TxtNumVenta.Text & " no contiene cuotas a Pagar ")

            CargarFormaPago = 2

            Me.NumericUpDown1.Focus()

        End If

        'verificamos montos totales

        sumaimporte = TxtMoneda14.Text


        importefactura = TxtTotalFactura.Text

        If sumaimporte <> importefactura Then

            Mensaje("la suma de los importes no coinciden con el total de la factura")

            CargarFormaPago = 2

            Me.NumericUpDown1.Focus()

        End If

        If CargarFormaPago = 3 Then

            Me.Panel1.Visible = False

            Me.HabilitarPaneles()

        End If

    End Sub

    Private Sub BtCancelar_Click(sender As Object, e As System.EventArgs) Handles BtCancelar.Click, Button6.Click, Button4.Click

        CargarFormaPago = 3

        Me.Panel1.Visible = False

        Me.HabilitarPaneles()

        If CmdGrabar.Text = "&Grabar" Then

            Me.MakeDataStyleCobranza()

            Me.myDataSet2 = New DataSet("detCobranza")

            Me.DgCuotas.DataSource = Me.myDataSet2.Tables("detCobranza")

        End If

        Me.EstadoDetalle2 = 0


    End Sub

    Private Sub RadioButton2_Click(sender As Object, e As System.EventArgs) Handles RadioButton2.Click

        If RadioButton2.Checked = True Then

            If ControlLimite = 1 Then

                Dim montoInformes As decimal

                montoInformes = 0

                Dim cotizacion As Decimal

                Dim importefactura As decimal

                cotizacion = TxtCotizacion1.Text

                importefactura = TxtTotalFactura.Text

                'entre totalsaldo (informes pendientes de cobro) y factura obtenemos el total de saldo
                montoInformes = totalsaldo + (importefactura * cotizacion)

                If montoInformes > LimiteCredito Then

                    Mensaje("Este cliente supera su límite de crédito definido")

                    Estado = 9
                End If

            End If


            Me.DehabilitarPaneles()

            Me.PrimerVencimiento()

            If cuentacuota > 0 Then

                MakeTotalesCobranza()

                If cuentacuota = 1 Then

                    Me.NumericUpDown1.Value = 0

                Else

                    Me.NumericUpDown1.Value = cuentacuota

                End If

                Me.BtAceptar.Focus()

            Else
                Me.NumericUpDown1.Focus()

                Me.NumericUpDown1.Select(0, 3)

            End If

            Me.Panel1.Visible = True

        End If


    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCliente.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                TxtMonedaPrincipal.Focus()

            Case Keys.Down

                TxtVendedor.Focus()

        End Select

    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTipoComprobante.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                TxtSucursal.Focus()

            Case Keys.Down

                TxtNumVenta.Focus()
        End Select


    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtNumVenta.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                TxtTipoComprobante.Focus()


            Case Keys.Down

                TxtFechaVenta.Focus()

        End Select

    End Sub


    Private Sub TextBox5_Validated(sender As Object, e As System.EventArgs) Handles TxtFechaVenta.Validated

        Dim cuantos As Long

        If CmdGrabar.Enabled = True Then

            If TxtFechaVenta.Text = "" Then

                Mensaje("La fecha del comprobante no puede quedar en blanco")

                Me.TxtFechaVenta.Focus()

            End If

            If IsDate(Me.TxtFechaVenta.Text) Then

                TxtFechaVenta.Text = CDate(TxtFechaVenta.Text)

                cuantos = sentfuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TxtNumVenta.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & TxtFechaVenta.Text & "' AND codsucursal = " & TxtSucursal.Tag & " AND ESTADO <> 5 and codcomprobante= " & TxtTipoComprobante.Tag & " ", True)



                If cuantos > 0 Then

                    TxtCodventa.Text = cuantos

                    If CmdGrabar.Enabled = True Then

                        Mensaje("Comprobante ya Existe..!!!")

                    End If

                    Me.HabilitarBotones()

                    Me.AsignarDataBindsBuscar(TxtCodventa.Text)

                    CargarDatos = True

                    Saldocliente()

                End If

            Else

                Mensaje("La fecha introducida no es válida")

            End If

        End If

    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMonedaPrincipal.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TxtFechaVenta.Focus()

            Case Keys.Down

                Me.TxtCliente.Focus()

        End Select

    End Sub

    Private Sub TxtCotizacion1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCotizacion1.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TxtMonedaPrincipal.Focus()

            Case Keys.Down

                Me.TxtCotizacion2.Focus()

        End Select

    End Sub

    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCotizacion2.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TxtCotizacion1.Focus()

            Case Keys.Down

                Me.TxtVendedor.Focus()

        End Select

    End Sub

    Private Sub RbCotizacion1Compra_CheckedChanged(sender As Object, e As System.EventArgs) Handles RbCotizacion1Compra.CheckedChanged

        If CmdGrabar.Enabled = True Then

            TxtCotizacion1.Text = RbCotizacion1Compra.Tag

            TxtCotizacion1.TextoText(TxtCotizacion1.Text)

        End If

    End Sub

    Private Sub RbCotizacion1Venta_CheckedChanged(sender As Object, e As System.EventArgs) Handles RbCotizacion1Venta.CheckedChanged

        If CmdGrabar.Enabled = True Then

            TxtCotizacion1.Text = RbCotizacion1Venta.Tag

            TxtCotizacion1.TextoText(TxtCotizacion1.Text)

        End If

    End Sub

    Private Sub RbCotizacion2Compra_CheckedChanged(sender As Object, e As System.EventArgs) Handles RbCotizacion2Compra.CheckedChanged

        If CmdGrabar.Enabled = True Then

            TxtCotizacion2.Text = RbCotizacion2Compra.Tag

            TxtCotizacion2.TextoText(TxtCotizacion2.Text)

        End If

    End Sub

    Private Sub RbCotizacion2Venta_CheckedChanged(sender As Object, e As System.EventArgs) Handles RbCotizacion2Venta.CheckedChanged

        If CmdGrabar.Enabled = True Then

            TxtCotizacion2.Text = RbCotizacion2Venta.Tag

            TxtCotizacion2.TextoText(TxtCotizacion2.Text)

        End If

    End Sub

    Private Sub TextBox22_Validated(sender As Object, e As System.EventArgs) Handles TextBox22.Validated, TextBox3.Validated, TextBox13.Validated

        If TextBox22.Text = "" Then

            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")

            Me.TextBox22.Focus()

        End If

        If IsDate(Me.TextBox22.Text) Then

            If CDate(Me.TextBox22.Text) < CDate(Me.TxtFechaVenta.Text) Then

                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")

                Me.TextBox22.Focus()

                Exit Sub

            End If

            If Me.NumericUpDown1.Value < 0 Then

                Mensaje("No ha definido la cantidad de cuotas")

                Me.NumericUpDown1.Focus()

            End If

            GeneraCuotas()

        Else

            Mensaje("La fecha introducida no es válida")

            Me.TextBox22.Focus()

        End If

    End Sub

    Private Sub MakeTotalesCobranza()

        Dim total As decimal = 0

        Dim linea As Integer
        'calculo el total

        Dim suma As Integer = Me.detCobranza.Rows.Count

        For linea = 1 To suma

            Dim importe As decimal = detCobranza.Rows(linea - 1).Item("Importe")

            total += importe


        Next

        Me.TxtMoneda14.Text = total

        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        Dim importefactura As Decimal
        Dim sumafactura As Decimal

        'verificamos montos totales

        sumafactura = TxtMoneda14.Text

        importefactura = TxtTotalFactura.Text

        If sumafactura <> importefactura Then

            Mensaje("la suma de los importes no coinciden con el total de la factura")

            Me.NumericUpDown1.Focus()

        End If


    End Sub

    Private Sub MakeTotalesCobranza2()

        Dim total As Decimal

        Dim linea As Integer

        'calculo el total

        Dim suma As Integer = Me.detCobranza.Rows.Count

        For linea = 1 To suma

            total += detCobranza.Rows(linea - 1).Item("Importe")

        Next


        TxtMoneda14.Text = total

        Me.TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub


    Private Sub TxtMoneda13_TextChanged(sender As Object, e As System.EventArgs) Handles TxtMoneda13.TextChanged, TxtMoneda4.TextChanged, TxtMoneda27.TextChanged

    End Sub

    Private Sub DehabilitarPaneles()

        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False


    End Sub

    Private Sub HabilitarPaneles()

        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True

    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVendedor.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            If VentaAnticipo Then

                TxtCondicionVenta.Focus()

            Else

                Me.TxtDescuento.Focus()

            End If

        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then

                TxtVendedor.Tag = MdBuscador.Campo_clave_tablas

                TxtVendedor.Text = MdBuscador.Campo_numero_tablas

                LblVendedor.Text = MdBuscador.Campo_descripcion_tablas

            End If

            KeyAscii = 0

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If


    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtVendedor.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TxtCliente.Focus()

            Case Keys.Down

                If Me.TxtDescuento.ReadOnly = False Then

                    Me.TxtDescuento.Focus()

                Else

                    Me.TxtDirEnvio.Focus()

                End If

        End Select

    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As System.EventArgs) Handles TxtVendedor.Validated

        If TxtVendedor.Text = "70" And TxtTipoComprobante.Text = "CRE" Then

            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")

            Me.Nuevo()


            Exit Sub

        End If

        Dim estadovendedor As Integer = 0

        If CmdGrabar.Enabled = True Then

            If CmdGrabar.Text = "&Grabar" Then

                Me.TxtVendedor.Text = Me.TxtVendedor.Text.ToUpper

                Me.LblVendedor.Text = ""

                TxtVendedor.Tag = sentfuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TxtVendedor.Text, Principal.EmpCodigo, True)

                If TxtVendedor.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")

                    Me.TxtVendedor.Focus()

                    Exit Sub

                Else


                    estadovendedor = sentfuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, Principal.EmpCodigo, True)

                    If estadovendedor = 1 Then

                        Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")

                        MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")

                        Me.Nuevo()

                    Else

                        LblVendedor.Text = sentfuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TxtVendedor.Text, Principal.EmpCodigo, True)

                    End If

                End If

            End If


        End If

    End Sub

    Private Sub CheckBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then

            TextBox8.Text = 1

            Estado = 1

        Else

            TextBox8.Text = 0

            Estado = 0

        End If

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged


        Dim Puntero As Integer

        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If


    End Sub


    Private Sub TxtMoneda17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDescuento.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            Me.TxtDirEnvio.Focus()

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtDescuento.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TxtVendedor.Focus()

            Case Keys.Down

                Me.TxtDirEnvio.Focus()

        End Select

    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged


        If CmdGrabar.Enabled = True And Me.detVentas.Rows.Count = 0 Then

            If RadioButton3.Checked = False Then

                TxtTipoventa.Text = 0


            Else

                TxtTipoventa.Text = 1

            End If

        Else


            If CmdGrabar.Enabled = True And (CmdGrabar.Text = "&Grabar" Or CmdGrabar.Text = "&GrabarMod.") Then

                If Me.detVentas.Rows.Count > 0 Then

                    Mensaje("Solo puede definir antes de cargar el detalle...")

                End If

            End If


        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged


        If CmdGrabar.Enabled = True And Me.detVentas.Rows.Count = 0 Then

            If RadioButton4.Checked = False Then

                TxtTipoventa.Text = 1

            Else

                TxtTipoventa.Text = 0

            End If
        Else


            If CmdGrabar.Enabled = True And (CmdGrabar.Text = "&Grabar" Or CmdGrabar.Text = "&GrabarMod.") Then

                If Me.detVentas.Rows.Count > 0 Then

                    Mensaje("Solo puede definir antes de cargar el detalle...")

                End If

            End If


        End If

    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TxtTipoventa.TextChanged

        If Val(TxtTipoventa.Text.Trim) = 1 Then

            RadioButton3.Checked = True

            RadioButton4.Checked = False


        Else

            RadioButton3.Checked = False

            RadioButton4.Checked = True

        End If

    End Sub


    Private Sub GroupBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            TxtMoneda14.Focus()

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub


    Public Sub CargarVentasConfig()

        'ControlLimite 

        Try

            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)

            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                    Txt_Transaccion.Tag = dr("CODTIPOTRANSACCION")
                    'item presencia 
                    Codindicadorpresencia = dr("CODINDICADORPRESENCIA")
                End While

            Catch

                Mensaje("No se pudo leer la configuración de ventas")

            Finally

                dr.Close()

            End Try

        Catch

            Mensaje("No se pudo leer la configuración de ventas")

        End Try

        If VentaAnticipo Then

            Txt_Transaccion.Tag = 9

        End If

        If Txt_Transaccion.Tag <> 0 Then

            Txt_Transaccion.Text = sentfuncion.Descripcion_Tabla("NUMTIPOTRANSACCION", "TIPOTRANSACCION", "CODTIPOTRANSACCION", Txt_Transaccion.Tag, Principal.EmpCodigo, True)

            LblTipoTransaccion.Text = sentfuncion.Descripcion_Tabla("DESTIPOTRANSACCION", "TIPOTRANSACCION", "CODTIPOTRANSACCION", Txt_Transaccion.Tag, Principal.EmpCodigo, True)

        Else

            Mensaje("Verifique tipo de transacción en configuración de ventas")

        End If

    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda31.KeyDown, TxtDetalleExenta.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TxtProductoPrecio.Focus()

            Case Keys.Down

                Me.TxtDetalleGravada.Focus()

        End Select

    End Sub

End Class
End Namespace
