Imports System.Data.SqlClient
Imports Stock.BD
Imports System.Security
Imports Stock.sentCtasCobrar
Imports Stock.sentNotaCreditoVenta
Imports Stock.sentDebitoProvedor
Imports Stock.sentCreditoProvedor
Imports Stock.sentPagos
Imports Stock.sentCotizacionMoneda
Imports Stock.sentCotizacionDolar
Imports Stock.sentsubcategoria
Imports Stock.sentproducto
Imports Stock.sentcontacto
Imports Stock.sentclientes
Imports Stock.sentcondicionventa
Imports Stock.sentClientesCtaBancaria
Imports Stock.sentguia

Namespace Stock
    Partial Public Class DebitosMod
        Inherits System.Windows.Forms.Form

#Region "********** MANEJO DE LOS TEXTBOX **********"
        Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox9.Focus()
                Case Keys.Down
                    TxtMoneda4.Focus()
            End Select
        End Sub

        Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
            Dim key As Short = Asc(e.KeyChar)
            If key = Keys.Enter Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
            If key = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda3.Focus()
                Case Keys.Down
                    TxtMoneda5.Focus()
            End Select
        End Sub

        Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
            Dim key As Short = Asc(e.KeyChar)
            If key = Keys.Enter Then

                TxtMoneda6.Focus()
            End If
            If key = 0 Then
                e.Handled = True
            End If
        End Sub


        Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
            Dim key As Short = Asc(e.KeyChar)
            If key = Keys.Enter Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
            If key = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda5.Focus()
                Case Keys.Down
                    TextBox9.Focus()
            End Select
        End Sub

        Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
            TextBox2.Text = TextBox2.Text.ToUpper
            Label19.Text = "" 'ApellidoCliente
            If TextBox2.Text <> "" Then

                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    Label31.Text = "RUC : " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    Label56.Text = sentFuncion.Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                    GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    If GroupBox14.Tag = "1" Then
                        RadioButton10.Checked = True
                        RadioButton9.Checked = False
                    Else
                        RadioButton10.Checked = False
                        RadioButton9.Checked = True
                    End If
                    TextBox20.Text = ""
                    Label36.Text = ""
                    TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox20.Tag = 0 Then
                    Else
                        TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, EmpCodigo)
                        Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    End If
                    TextBox21.Tag = listaprecio
                    TextBox21.Text = ""
                    Label39.Text = ""
                    If TextBox21.Tag = 0 Then
                    Else
                        TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    End If
                    TextBox23.Text = ""
                    Label41.Text = ""
                    If TextBox23.Tag = 0 Then
                    Else
                        TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                        Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                    End If
                    minimafecha = ""
                    saldocliente()
                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then

                            Dim cantidadfecha As Long = DateDiff(DateInterval.Day, CType(minimafecha, Date), CType(TextBox5.Text, Date))
                            If cantidadfecha > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                            End If
                        End If
                    End If
                End If
            Else
                Mensaje("Debe cargar un Cliente")
            End If
        End Sub

        Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If TextBox3.Text.Trim <> "" And cmdGrabar.Enabled = True Then
                If TextBox3.Text = "TIK" Or TextBox3.Text = "TIK2" Then
                    nombrereport = "impFacturaNuevoFormatoContinuo"
                Else
                    nombrereport = "infactura"
                    cantidadLineas = 19
                End If
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then
                    numcompro = "14"
                Else
                    numcompro = TextBox3.Text
                End If
                If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo) = 0 Then
                    TextBox13.Text = 0
                Else
                    TextBox13.Text = 1
                End If
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                nomImpresora = ""
                Try
                    TextBox4.Text = ""
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            numero = dr.Item("ultimo") + 1
                            nomImpresora = dr.Item("impresora")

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

                ''ticket
                If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then TextBox4.Text = numSucursalPertenece & PuntoExpedicion2 & CStr(TextBox4.Text).PadLeft(7, "0")
                Dim venc As String
                venc = funcion.Descripcion_Tabla("VALIDEZ", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo)
                If venc <> "" AndAlso CDate(TextBox5.Text.Trim) > CDate(venc) Then
                    MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                    TextBox4.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                If cmdGrabar.Text = "&Grabar" Then
                    Dim resp As Boolean
                    resp = sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0)
                    If resp = False Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                        Exit Sub
                    End If
                    Dim resp2 As Boolean
                    resp2 = sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, UsuCodigo, 1)
                    If resp2 = False Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                    End If
                End If
            End If

        End Sub

        Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
            If cmdGrabar.Enabled = True Then
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If TextBox4.Text.Length > 0 Then
                        '001-001-0000000
                        Dim ptoexp As String
                        If TextBox4.Text.Length < 8 Then
                            Mensaje("El Número del Comprobante está incompleto")
                            TextBox4.Focus()
                            Exit Sub
                        End If
                        ptoexp = TextBox4.Text.Substring(8, TextBox4.TextLength() - 8)
                        If TextBox4.Text.Substring(3, 1) = "-" And TextBox4.Text.Substring(7, 1) = "-" Then
                            TextBox4.Text = TextBox4.Text.Substring(0, 8) & ptoexp.PadLeft(7, "0")
                        End If
                        If TextBox4.Text.Substring(8, 7) = "0000000" Then
                            Mensaje("El Número del Comprobante no puede ser 0 (Cero)")
                            TextBox4.Focus()
                            TextBox4.Select(8, 7)
                        Else
                            Dim codcompro As Long = TextBox3.Tag
                            Dim NumeroTimbrado As Long
                            NumeroTimbrado = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODSUCURSAL = " & CDbl(Val(txtNumSucursal.Tag)) & "  AND CODCOMPROBANTE = " & codcompro & " ")
                            NumeroTimbrado = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODSUCURSAL = " & CDbl(Val(txtNumSucursal.Tag)) & " ")
                            NumeroTimbrado = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", txtNumSucursal.Text & IpMaquina & TextBox4.Text.PadLeft(7, "0"), EmpCodigo & " AND CODSUCURSAL = " & CDbl(Val(txtNumSucursal.Tag)) & " ")
                            NumeroTimbrado = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Substring(0, 3) & TextBox4.Text.Substring(4, 3) & TextBox4.Text.Substring(8, 7), EmpCodigo)
                            If NumeroTimbrado = 0 Then
                                Mensaje("Codigo nuevo")
                            Else
                                If Me.cmdGrabar.Text = "&Grabar" Then
                                    TextBox1.Text = NumeroTimbrado
                                    If Me.cmdGrabar.Enabled = True Then
                                        Mensaje("Comprobante ya Existe..!!!")
                                        TextBox4.Focus()
                                        TextBox4.SelectAll()
                                    End If
                                End If
                            End If
                        End If
                    Else
                        Mensaje("Debe ingresar un numero de comprobante")
                    End If
                End If
            Else
                If TextBox4.Text.Length > 0 Then
                    If TextBox3.Text.Length = 0 Then
                        Mensaje("Ingrese el Tipo de comprobante")
                        Exit Sub
                    End If

                    Dim codcompro As Long
                    codcompro = TextBox3.Tag
                    TextBox4.Text = TextBox4.Text.ToUpper
                    Dim codnumventa As Long

                    codnumventa = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & CDbl(Val(txtNumSucursal.Tag)) & "  AND CODCOMPROBANTE = " & codcompro & " ")
                    TextBox1.Text = codnumventa
                    If codnumventa = 0 Then
                        Mensaje("Comprobante no Existe!!!")
                        Exit Sub
                    End If
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()

                End If
            End If

        End Sub

        Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
            If cmdGrabar.Enabled = True Then
                Label21.Text = "" 'DesMoneda
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    Dim desmoneda As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = desmoneda
                    DecimalMoneda()
                    DecimalCotizacion()
                    MonedaCotizacion()
                End If
            End If

        End Sub

        Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
            If cmdGrabar.Enabled = True Then
                Label36.Text = "" 'DesRuta
                TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)

                If TextBox20.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Dim desruta As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    Label36.Text = desruta
                End If
            End If

        End Sub

        Private Sub MonedaPredeterminadaDetalle()
            Try
                Dim ds As New DataSet
                ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
                TextBox6.DataBindings.Clear()
                Label21.DataBindings.Clear()
                Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
                TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
                TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                codmoneda = TextBox6.Tag
                DecimalCotizacion()
                DecimalMoneda()
                MonedaCotizacion()

            Catch
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label21.Text = ""
            Finally
            End Try
        End Sub

        Private Sub MonedaPredeterminadaMayorista()
            Try
                TextBox6.Text = "DL"
                TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
                codmoneda = TextBox6.Tag
                DecimalCotizacion()
                DecimalMoneda()
                MonedaCotizacion()

            Catch
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label21.Text = ""
            Finally
            End Try
        End Sub

        Private Sub MonedaCotizacion()
            Try
                Dim ds As New DataSet
                ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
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

            Catch
            Finally

                If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then

                    Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox5.Text & " , por favor ingrese una")
                End If
            End Try
        End Sub

        Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)

            TxtMoneda24.DataBindings.Clear()
            TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda24.DataBindings.Clear()
            TxtMoneda24.TextoSQL(TxtMoneda24.Text)

        End Sub

        Public Sub CotizacionMonedaProducto()
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)

            TxtMoneda15.DataBindings.Clear()
            TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda15.DataBindings.Clear()
            TxtMoneda15.TextoSQL(TxtMoneda15.Text)

        End Sub

#End Region

    End Class
End Namespace
