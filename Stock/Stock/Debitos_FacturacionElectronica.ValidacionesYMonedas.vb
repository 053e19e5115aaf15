Imports Stock.sentfuncion ' con esto nos ahorramos escribir Modulo. y entra directamente al modulo 
Imports Stock.FacturacionElectronica.Ws
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

#Region " Codigo generado por el Diseñador de Windows Forms "
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda5.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Validated
        txtCliente.Text = txtCliente.Text.ToUpper
        Label19.Text = ""    'LIMPIAR DESCRIPCION DEL CODIGO
        If txtCliente.Text <> "" Then    'VERIFICAR QUE NO ESTE EN BLANCO
            txtCliente.Tag = Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
            If txtCliente.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                'LEE CUENTA BANCARIA
                Dim bco As String
                bco = funcion.ExecuteScalar("SELECT ISNULL(BCO,'') AS BCO FROM CLIENTES WHERE CODCLIENTE = " & txtCliente.Tag)
                txtbcocliente.Text = bco

                Label19.Text = Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
                tipocliente = Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                listaprecio = Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                LimiteCredito = TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                diasVencimiento = Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                TextBox18.Text = Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                TextBox23.Tag = Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                ClienteExento = Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                Label31.Text = "Ruc:"
                txtRuc.Text = Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
                TextBox17.Text = Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
                Label56.Text = Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
                Label57.Text = Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
                TextBox27.Tag = Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
                TextBox27.Text = Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                Label54.Text = Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                GroupBox14.Tag = (Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo))
                If Validar_Tabla("WHATSAPP", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo) = 1 Then
                    TxtWhatsapp.Text = "W"
                Else
                    TxtWhatsapp.Text = ""
                End If

                If GroupBox14.Tag = "1" Then
                    RadioButton10.Checked = True
                    RadioButton9.Checked = False
                Else
                    RadioButton10.Checked = False
                    RadioButton9.Checked = True
                End If

                VerificarCorreos()

                If cmdGrabar.Enabled Then
                    Dim c As New FacturacionElectronica.Ws()
                    c._consultaruc(txtCliente, cmdGrabar, WinPopup1, 0)
                End If

                TextBox20.Text = ""
                Label36.Text = ""
                TextBox20.Tag = Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                If TextBox20.Tag = 0 Then

                Else
                    TextBox20.Text = Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, EmpCodigo)
                    Label36.Text = Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                End If

                TextBox21.Tag = (listaprecio)
                TextBox21.Text = ""
                Label39.Text = ""
                If TextBox21.Tag = 0 Then

                Else
                    TextBox21.Text = Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    Label39.Text = Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                End If

                TextBox23.Text = ""
                Label41.Text = ""
                If TextBox23.Tag = 0 Then

                Else
                    TextBox23.Text = Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                    Label41.Text = Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                End If

                minimafecha = ""
                saldocliente()

                If TextBox13.Text = 1 Then
                    If minimafecha <> "" Then
                        Dim retval As Long
                        retval = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))

                        If retval > VencimientoFactura Then
                            Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                        End If
                    End If
                End If

            End If
        Else
            Mensaje("Debe cargar un Cliente")
            txtCliente.Focus()
        End If
    End Sub

    Sub VerificarCorreos()
        correoCliente.SetCodCliente(txtCliente.Tag)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated 'NRO DE TALONARIO
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    If TextBox4.Text.Length < 8 Then
                        Mensaje("El Número del Comprobante está incompleto")
                        TextBox4.Focus()
                        Exit Sub
                    End If
                    Dim numeroComprobante As String = TextBox4.Text.Substring(8, TextBox4.TextLength - 8)
                    If TextBox4.Text.Substring(3, 1) = "-" And TextBox4.Text.Substring(7, 1) = "-" Then
                        TextBox4.Text = TextBox4.Text.Substring(0, 8) + numeroComprobante.PadLeft(7, "0")
                    End If
                    If TextBox4.Text.Substring(8, 7) = "0000000" Then
                        Mensaje("El Número del Comprobante no puede ser 0 (Cero)")
                        TextBox4.Focus()
                        TextBox4.Select(8, 7)
                        Exit Sub
                    End If
                    Dim tipocomprobante As Long = txtTipoComprobante.Tag
                    Dim Existe As Long = Validar_Tabla("codventa", "Ventas", "NROTIMBRADO = '" & txtTimbrado.Text.Trim.Replace("'", "''") & "'AND ISNULL(SERIE,'') = '" & (Serie & "").Replace("'", "''") & "' AND NUMVENTA", TextBox4.Text.Replace("-", ""), EmpCodigo)
                    If Len(TextBox4.Text) > 6 Then
                        Dim i As Object
                        Dim x, z As Object
                        Dim serieTalonario As Object
                        Dim nti As Object
                        Dim c As Object
                        x = Len(TextBox4.Text)
                        For i = 0 To x - 1 'PARA TRAER EL NUMERO DE SERIE
                            z = TextBox4.Text.Substring(i, 1) 'TRAE EL CARACTER
                            If z = "-" Then
                                c = i
                                If c <= 3 Then
                                    serieTalonario = TextBox4.Text.Substring(0, 3)
                                ElseIf (c > 3 And c <= 7) Then
                                    serieTalonario = serieTalonario & TextBox4.Text.Substring(4, 3)

                                End If
                            End If
                        Next
                        nti = TextBox4.Text.Substring(c + 1, x - (c + 1))
                        numero = CStr(CDec(nti))
                        If ValidarNumComprobanteFechaRango() = False Then Exit Sub
                    End If

                    If Existe = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = CStr(Existe)
                            If cmdGrabar.Enabled Then
                                Mensaje("Comprobante ya Existe..!!!")
                                TextBox4.Focus()
                                TextBox4.SelectAll()
                            End If
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                End If
            End If

        Else
            If TextBox4.Text.Length > 0 Then

                If txtTipoComprobante.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    Exit Sub
                End If

                Dim tipocomprobante As Long = txtTipoComprobante.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                Dim Existe As Long = Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & tipocomprobante & " ")
                TextBox1.Text = CStr(Existe)
                If Existe = 0 Then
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
            TextBox6.Tag = Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Dim Summone As String
                Summone = Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = Summone
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If cmdGrabar.Enabled Then
            Label36.Text = ""
            TextBox20.Tag = Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim Sumruta As String
                Sumruta = Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                Label36.Text = Sumruta
            End If
        End If
    End Sub

    Sub traerDatosIpMaquina(ByVal Sucursal As Integer, ByVal Ip As String)
        'DETERMINAR QUE DATOS CORRESPONDEN A EL
        dr = sentDetPC.Ultimo(codcompro, Ip, EmpCodigo, Sucursal)
        Try
            While dr.Read
                FechitaHastaValidezTimbrado = dr("FechitaDeVencimiento")
                DesdeRango = dr("desdeRango")
                HastaRango = dr("hastaRango")
            End While
        Catch ex As Exception
        Finally
            dr.Close()
        End Try
    End Sub

#End Region

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim Predeterminado As New DataSet
            Predeterminado = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA",
                                            "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Predeterminado, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Predeterminado, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Predeterminado, "Table.CODMONEDA"))
            codmoneda = CLng(TextBox6.Tag)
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
            TextBox6.Tag = Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            codmoneda = CLng(TextBox6.Tag)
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
            Dim cotizacion As New DataSet
            cotizacion = Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", cotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", cotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", cotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", cotizacion, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", cotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", cotizacion, "Table.MONEDA2"))
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim cotizacion As New DataSet
        cotizacion = Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", cotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Sub CotizacionMonedaProducto()
        Dim cotizacion As New DataSet
        cotizacion = Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", cotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Sub DecimalMoneda()
        decimales = Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub

    Sub DecimalCotizacion()
        'colocar los decimales en la zona de cotizacion
        If DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub DecimalCotizacionProducto()
        'colocar los decimales en la zona de cotizacion
        If Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub

    Sub DecimalPrecio(ByVal moneda As Long)
        If Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub


End Class
End Namespace
