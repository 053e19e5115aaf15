Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.DateTime
Imports MetroFramework
Imports MetroFramework.Controls
Imports System.Drawing.Printing
Imports Stock.BD
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Stock.PresupuestoVentas.PresupuestoVenta
Imports Stock.cmdCargar
Imports Stock.cmdNuevo
Imports Stock.cmdBorrar
Imports Stock.cmdGrabar


Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm


    'TECLA FLECHA- DECREMENTA FILA - ENTRADA DE TEXBOX6
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        '    ' RETORNO DE CARRO
        If nKeyAscii = 13 Then
            ' MANDAMOS AL DETALLE DE LA GRILLA
            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If nKeyAscii = 0 Then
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
        If cmdGrabar.Enabled = True Then

            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                If TextBox2.Text <> "" Then
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox2.Tag = 0 Then
                        CargarCliente()
                    Else
                        Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        'Vendedor
                        TextBox7.Text = ""
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        End If
                    End If
                Else
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If
            End If
        End If
    End Sub


    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled = True Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If TextBox3.Text <> "" Then
                ' Buscar el numero de comprobante 
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                MonedaPredeterminadaDetalle()

                nomImpresora = ""
                If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""
                Dim errUltimo As String = ""
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina3, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            If cmdGrabar.Text = "&Grabar" Then
                                numero = dr("ultimo") + 1
                                TextBox4.Text = numero
                            End If
                            nomImpresora = dr("impresora")
                        End While
                    Catch exLeer As Exception
                        errUltimo = exLeer.Message
                    Finally
                        dr.Close()
                    End Try

                Catch exUltimo As Exception
                    errUltimo = exUltimo.Message
                End Try
                If errUltimo <> "" Then
                    MsgBox("Error" & vbCrLf & errUltimo)
                End If
                If TextBox4.Text = "" Then
                    If errUltimo = "" Then Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            Else
                Mensaje("No existe tipo de comprobante")
                TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim codcomprobante As Long
        Dim codpresupuesto As Long

        If cmdGrabar.Enabled = True Then
            'validando si digito algun caracter
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    codcomprobante = TextBox3.Tag
                    'Validando codigo nuevo o existente
                    codpresupuesto = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcomprobante & " ")
                    If codpresupuesto = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        'codigo existente
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = codpresupuesto
                            'MODIFICACION EL 05-06-2023
                            If cmdGrabar.Enabled = True Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            CargarDetalle()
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

                codcomprobante = TextBox3.Tag

                TextBox4.Text = TextBox4.Text.ToUpper


                codpresupuesto = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcomprobante & " ")
                TextBox1.Text = codpresupuesto

                If codpresupuesto = 0 Then
                    Mensaje("Comprobante no Existe!!!")

                Else
                    'codigo existente
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()

                End If
            End If

        End If
    End Sub

    '============================================================================================================================
    '============================================================================================================================
    '============================================================================================================================
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            Dim desmoneda As String
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""

            Else
                desmoneda = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = desmoneda
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        Dim Moneda = New DataSet
        Try
            Moneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' PANTALLA DETALLE
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", Moneda, "Table.DESMONEDA"))

            TextBox6.DataBindings.Add(New Binding("Text", Moneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", Moneda, "Table.CODMONEDA"))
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

    '---------------------------------------------------
    '--aqui exijo que la moneda predeterminada sea DL
    '---------------------------------------------------

    Private Sub MonedaPredeterminadaMayorista()
        Try
            ' PANTALLA DETALLE
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo)

            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo)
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
        Dim cotizacion = New DataSet
        Try
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            cotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

            ' PANTALLA DETALLE
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", cotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", cotizacion, "Table.MONEDA2"))
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim cotizacion = New DataSet
        cotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", cotizacion, "Table.Cotizacion1Venta"))

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Sub CotizacionMonedaProducto()
        Dim cotizacion = New DataSet
        cotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", cotizacion, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    '----------FUNCION PARA VER LA CANTIDAD DE DECIMALES DE UNA MONEDA----------------------------
    Sub DecimalMoneda()

        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            'llamamos a la funcion de decimales principal para ver cuantos decimales sumar
            canDecimales = CANDECIMALESIMPORTE

        End If
        'Actualizamos los txt con los importes en gs.
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales
        txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub

    '----------FUNCION PARA VER LA CANTIDAD DE DECIMALES DE LAS COTIZACIONES-----------------------
    Sub DecimalCotizacion()
        'verificamos si la moneda principal posee decimales
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            'en caso de no poseer decimales no mostramos ninguno
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub DecimalCotizacionProducto()
        'verificamos si la moneda principal posee decimales
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            'en caso de no poseer decimales no mostramos ninguno
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub

    Sub DecimalPrecio(ByVal moneda As Long)
        'verificamos si la moneda principal posee decimales
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            'en caso de no poseer decimales no mostramos ninguno
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub IvaPredeterminado()
        Dim Iva As DataSet
        Dim dsiva As DataTable

        Try
            Iva = New DataSet
            dsiva = New DataTable


            ' PANTALLA DETALLE
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            Iva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", Iva, "Table.CODIVA"))

            dsiva = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text), EmpCodigo)

            TxtMoneda22.DataBindings.Add(New Binding("Text", dsiva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsiva, "Table.COHEFICIENTE"))

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TxtMoneda22.Text = "" Then
                Call Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Dim Orden As DataSet
        Try
            Orden = New DataSet
            TextBox14.DataBindings.Clear()

            Orden = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", Orden, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then
                Call Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then

            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim Dgrid As DataGrid
        Dim Hti As DataGrid.HitTestInfo
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dgrid = DirectCast(sender, DataGrid)
            Hti = Dgrid.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(Hti.Row, 0)

            dgDetalle.Select(Hti.Row)
            CargarLinea()

            TextBox9_Validated(Me, Nothing)
        Catch
        End Try

    End Sub


End Class
End Namespace
