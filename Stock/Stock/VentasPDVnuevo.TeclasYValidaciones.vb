Imports BD.Datos
Imports Funcion
Imports System.Math
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter : txtFocus.Text = "linea" : txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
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
        Select Case Asc(e.KeyChar)
            Case Keys.Enter : TxtMoneda6.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter : txtFocus.Text = "linea" : txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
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

        If cmdGrabar.Enabled = False Then Return

        TextBox2.Text = TextBox2.Text.ToUpper
        Label19.Text = ""
        If TextBox2.Text <> "" Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

            If TextBox2.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox2.Focus()
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)


                TextBox7.Text = ""
                Label29.Text = ""
                If Not espedido Then
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                End If

                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo de vendedor no existe...Verifique!!!")
                    TextBox7.Focus()
                Else
                    TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                End If

                TextBox23.Text = "" : Label41.Text = ""
                If TextBox23.Tag = 0 Then
                    TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", 1, EmpCodigo)
                    Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", 1, EmpCodigo)
                Else
                    TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                    Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                End If

                minimafecha = ""
                saldoclienteCopia()
                If ControlLimite = 1 Then
                    If TextBox24.Text = credito And CDec(TxtMoneda25.Text) > 0 Then
                        MsgBox("La linea de crédito del Clientes es: " & TxtMoneda25.Text)
                    ElseIf TextBox24.Text = credito And CDec(TxtMoneda25.Text) <= 0 Then
                        MsgBox("El cliente no posee linea de credito para realizar la Venta")
                    End If
                End If
                If TextBox13.Text = 1 Then
                    If Not minimafecha = "" Then
                        Dim dias As Long
                        dias = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))

                        If dias > VencimientoFactura Then
                            Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                        End If
                    End If
                End If
            End If
        Else
            Mensaje("Debe cargar un Cliente")
            TextBox2.Focus()
        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        Dim var As String

        If TextBox3.Text.Trim <> "" And cmdGrabar.Enabled Then

            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

            If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then 'Remision o Pre-Factura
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
                TextBox3.Tag = 0 : TextBox3.Text = "" : TextBox3.Focus() : Exit Sub
            End If

            nomImpresora = ""
            Try
                TextBox4.Text = ""
                dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Principal.IpMaquinaSuc, EmpCodigo))
                Try
                    While dr.Read
                        numero = dr("ultimo") + 1
                        nomImpresora = dr("impresora")
                        _NroTimbrado = dr("NroTimbrado")
                        var = dr("validez")
                        If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = numero
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try


            If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then TextBox4.Text = Principal.NroTimbrado & IpMaquina & TextBox4.Text.PadLeft(7, "0"c)

            If var = "0" Then
                Mensaje("Este timbrado no tiene fecha de validez en Rango de Comprobantes, favor verificar...")
            ElseIf var <> "" AndAlso CDate(TextBox5.Text.Trim) > CDate(var) Then
                MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "ATENCIÓN")
                TextBox4.Text = ""
                TextBox3.Focus()
            Else

                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                    TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = "" : TextBox3.Focus() : Exit Sub
                End If

                If cmdGrabar.Text = "&Grabar" Then
                    If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, Principal.UsuCodigo, 0) Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = "" : TextBox3.Focus()
                    End If
                    If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, Principal.UsuCodigo, 1) Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = "" : TextBox3.Focus()
                    End If
                End If
            End If
        Else
            If (TextBox3.Text.Trim = "BOL") Then
                nombrereport = "impFacturaNuevoFormatoContinuoInterno"
                cantidadLineas = 18
            ElseIf (TextBox3.Text.Trim = "FAC") Then
                nombrereport = "impFacturaNuevoFormatoContinuo"
                cantidadLineas = 18
            End If
            Try

                dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read
                        numero = dr("ultimo") + 1
                        nomImpresora = dr("impresora")
                    Loop
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                Dim codnumero, codcomprobante As Long
                If TextBox4.Text.Length > 0 Then
                    codcomprobante = TextBox3.Tag

                    codnumero = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & codcomprobante & " AND NROTIMBRADO = " & _NroTimbrado & " ")

                    If codnumero = 0 Then

                        Mensaje("Codigo nuevo")

                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = codnumero

                            If Me.cmdGrabar.Enabled = True Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If

                            HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            CargarDetalle()
                            saldocliente()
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

                Dim codnumero, codcomprobante As Long

                codcomprobante = TextBox3.Tag

                TextBox4.Text = TextBox4.Text.ToUpper

                codnumero = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & codcomprobante & " ")
                TextBox1.Text = codnumero

                If codnumero = 0 Then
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

        If cmdGrabar.Enabled = False Then Return

        Dim codmoneda As Long
        Label21.Text = ""

        TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

        If TextBox6.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox6.Focus()
        Else

            Dim des As String
            des = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

            Label21.Text = des
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()

        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If cmdGrabar.Enabled = False Then Return
        Dim codruta As Long
        Label36.Text = ""

        TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)

        If TextBox20.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox20.Focus()
        Else

            Dim des As String
            des = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)

            Label36.Text = des
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        'MONEDA POR DEFECTO
        Try
            Dim dsp As New DataSet
            dsp = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsp, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsp, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsp, "Table.CODMONEDA"))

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
        'MONEDA POR DEFECTO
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
            Dim dsCoti As New DataSet
            dsCoti = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsCoti, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsCoti, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsCoti, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsCoti, "Table.Cotizacion2Compra"))


            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", dsCoti, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCoti, "Table.MONEDA2"))
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCoti24 As New DataSet
        dsCoti24 = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCoti24, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Sub CotizacionMonedaProducto()
        Dim dsCoti15 As New DataSet
        dsCoti15 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCoti15, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub


End Class
End Namespace
