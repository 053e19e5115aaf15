Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports Reportes.ModuloReportes
Imports System.Windows.Forms
Imports BD.BaseDatos
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))

        If TextBox3.Text.Trim <> "" And cmdGrabar.Enabled = True Then
            If TextBox3.Text = "TIK" Or TextBox3.Text = "TIK2" Then
                nombrereport = "impFacturaNuevoFormatoContinuo"
            Else
                nombrereport = "infactura"
                cantidadLineas = 19
            End If
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
            If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox3.Text
            End If
            If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo) = 0 Then
                TextBox13.Text = 0
            Else
                TextBox13.Text = 1
            End If
            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, Principal.EmpCodigo)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            Principal.nomImpresora = ""
            Try
                TextBox4.Text = ""
                dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        numero = dr.Item("ultimo") + 1
                        Principal.nomImpresora = dr.Item("impresora")
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox4.Text = numero
                        End If
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch

            End Try
            If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then TextBox4.Text = numSucursalPertenece & Principal.PuntoExpedicion2 & TextBox4.Text.PadLeft(7, "0")
            Dim fechahasta As String = Principal.funcion.Descripcion_Tabla("VALIDEZ", "DETPC", " IP = " & Principal.IpMaquina & " AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, Principal.EmpCodigo)

            If fechahasta <> "" AndAlso CType(TextBox5.Text.Trim, Date) > CType(fechahasta, Date) Then
                MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                TextBox4.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            If TextBox4.Text = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & Principal.IpMaquina & " !!!")
                TextBox3.Tag = 0
                TextBox3.text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            If cmdGrabar.Text = "&Grabar" Then
                If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, TextBox3.Tag, Principal.UsuCodigo, 1) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim result1 As Long
                    Dim CodTipoCompro As Long
                    CodTipoCompro = TextBox3.Tag
                    result1 = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & CodTipoCompro & " ")
                    result1 = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & " ")
                    If result1 = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = result1
                            If cmdGrabar.Enabled Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            HabilitarBotones()
                            CargarDatos = True
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                Dim result1 As Long
                Dim CodTipoCompro As Long
                CodTipoCompro = TextBox3.Tag
                TextBox4.Text = UCase(TextBox4.Text)
                result1 = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTATIMBRADO", TextBox4.Text, Principal.EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & CodTipoCompro & " ")
                TextBox1.Text = result1
                If result1 = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled Then
            Label21.Text = ""

            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Dim descri As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
                Label21.Text = descri
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated

        If cmdGrabar.Enabled Then
            Label36.Text = ""

            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, Principal.EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim descri As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, Principal.EmpCodigo)
                Label36.Text = descri
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
        Catch ex As Exception

        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds1 As New DataSet
        ds1 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds1, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()

        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Sub CotizacionMonedaProducto()
        Dim ds1 As New DataSet
        ds1 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds1, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = decimales
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
        TxtMoneda5.TxtMonedaDecimales() = canDecimales
        TxtMoneda6.TxtMonedaDecimales() = canDecimales
        TxtMoneda7.TxtMonedaDecimales() = canDecimales
        TxtMoneda8.TxtMonedaDecimales() = canDecimales
        TxtMoneda9.TxtMonedaDecimales() = canDecimales
        TxtMoneda10.TxtMonedaDecimales() = canDecimales
        TxtMoneda11.TxtMonedaDecimales() = canDecimales
        TxtMoneda12.TxtMonedaDecimales() = canDecimales
        TxtMoneda13.TxtMonedaDecimales() = canDecimales
        TxtMoneda14.TxtMonedaDecimales() = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales() = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales() = 2
        TxtMonedaTemp3.TxtMonedaDecimales() = 2
        txtPrecio.TxtMonedaDecimales() = 2
        TxtMoneda30.TxtMonedaDecimales() = 2
    End Sub

    Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales() = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales() = 0
            TxtMoneda2.TxtMonedaDecimales() = 0
        End If
    End Sub

    Sub DecimalCotizacionProducto()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales() = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales() = 5
            TxtMoneda28.TxtMonedaDecimales() = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales() = 2
            TxtMoneda18.TxtMonedaDecimales() = 2
            TxtMoneda28.TxtMonedaDecimales() = 2
        End If
    End Sub

    Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales() = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales() = 0
        End If
    End Sub

    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim ds1 As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ds1 = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", ds1, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", ds1, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            MsgBox(ex.ToString)

        Finally
            If TxtMoneda22.Text = "" Then Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet

            TextBox14.DataBindings.Clear()
            TextBox14.Tag = 0

            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)

            TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim Borra As Integer
            Borra = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If Borra = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grilla As DataGrid = sender
            Dim puntero As System.Windows.Forms.DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(puntero.Row, 0)
            dgDetalle.Select(puntero.Row)
            CargarLinea()
            If TextBox9.Enabled = False Then
                TextBox9_Validated(Me, Nothing)
            End If

        Catch
        Finally
            If TextBox9.Enabled = False Then
                TxtMoneda29.Focus()
            Else
                TextBox9.Focus()
            End If
        End Try
    End Sub
End Class
End Namespace
