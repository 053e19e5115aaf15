Imports System.Data.SqlClient
Imports System.Math
Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form


    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TextBox7.Focus()
            Case Keys.Down : Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TextBox18.Focus()
            Case Keys.Down : Me.TxtMoneda1.Focus()

        End Select
    End Sub


    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TextBox6.Focus()
            Case Keys.Down : Me.TxtMoneda17.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TxtMoneda1.Focus()
            Case Keys.Down : Me.TextBox9.Focus()
        End Select
    End Sub


    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TxtMoneda17.Focus()
            Case Keys.Down : Me.txtmoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmoneda3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TextBox9.Focus()
            Case Keys.Down : Me.txtmoneda4.Focus()
        End Select
    End Sub


    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmoneda4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.txtmoneda3.Focus()
            Case Keys.Down : Me.TxtMoneda5.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.txtmoneda4.Focus()
            Case Keys.Down : Me.TextBox17.Focus()

        End Select
    End Sub


    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TxtMoneda1.Focus()
            Case Keys.Down : Me.TextBox2.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TextBox3.Focus()
            Case Keys.Down : Me.Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub


    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up : Me.TxtMoneda5.Focus()
            Case Keys.Down : Me.TextBox9.Focus()

        End Select
    End Sub


    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If TextBox3.Tag <> 0 Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If TextBox4.Text <> "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then TextBox4.Text = ""
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        Dim pd As New Printing.PrintDocument 'Creamos un nuevo objeto sobre el que trabajamos

                        pd.PrinterSettings.PrinterName = nomImpresora ' Ponemos el nombre de la impresora

                        If Not pd.PrinterSettings.IsValid Then 'Comprobamos si el nombre es válido
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = "" 'Si no lo es ponemos valor vacio
                        End If

                        pd.Dispose()
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If


    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.mensaje, WinPopup1)
        If IsDate(Fecha1.FechaCadena) = False Then Fecha1.Focus()
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox2.Text <> "" Then
                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                If diasVencimiento = 0 Then diasVencimiento = 30
                PrimerVencimiento()
                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))

                TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)
            End If

        End If


    End Sub


    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Lbl As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Lbl, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If TextBox6.Tag = 0 Then MonedaPredeterminada() Else DecimalMoneda() : MonedaCotizacion()
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If MODIFICAPRECIO = 0 Then Me.TxtMoneda4.ReadOnly = True Else Me.TxtMoneda4.ReadOnly = False
        If TextBox9.Text <> "" Then
            If detExpedicion.Rows.Count = 15 And EstadoDetalle = 0 Then
                MsgBox("Ha llegado al Límite de Productos en el Detalle", 64, "Venta")
                limpiarDetalle()
                TextBox9.Focus()
            Else
                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                If Val(TextBox9.Tag) <> 0 Then
                    If funcion.validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                        productoDescuento = True : TxtMoneda4.ReadOnly = False
                    Else
                        productoDescuento = False
                    End If
                    dtDatos.Rows.Clear()
                    dtDatos = sentExpedicion.ProductoDatos(TextBox9.Tag)
                    TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
                    TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")
                    DecimalProducto()
                    CotizacionMonedaProducto()
                    TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO")) 'Costo Actual
                    TxtMoneda31.Text = CDec(dtDatos.Rows(0)("COSTOPP")) 'Costo PP
                    TxtMoneda21.Text = CDec(dtDatos.Rows(0)("PORCENTAJEDESCUENTO"))
                    TxtMoneda19.Text = CDec(dtDatos.Rows(0)("PORCENTAJEIVA"))
                    TxtMoneda20.Text = CDec(dtDatos.Rows(0)("COHEFICIENTE"))
                    TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
                    TxtMoneda31.TextoSQL(Me.TxtMoneda31.Text)
                    TxtMoneda21.TextoSQL(Me.TxtMoneda21.Text)
                    TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(Me.TxtMoneda20.Text)

                    If productoDescuento = False Then

                        TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox14.Tag))
                        If MODIFICAPRECIO = 0 And Me.TxtMoneda4.Text = "0" And RetornarPrioridad = 0 Then
                            TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag))
                            If Me.TxtMoneda4.Text = "0" Then
                                Mensaje("Producto no tiene precio", WinPopup1)
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        PrecioSinIva = TxtMoneda4.Text
                        precioventalista = TxtMoneda4.Text
                        If ClienteExento = 1 Then
                            TxtMoneda4.TextoSQL(precioventalista)
                        Else
                            If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                            TxtMoneda4.TextoSQL(Round(precioventalista * CDec(TxtMoneda20.Text), canDecimales))
                        End If
                        precioventalista = Me.TxtMoneda4.Text

                    Else
                        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
                        TxtMoneda4.TextoSQL(0)
                    End If

                    Dim ImporteDescuento, Precio1, Cantidad, Total As Decimal
                    ImporteDescuento = funcion.TraeImporte("IMPORTEDESCUENTO", "DESCUENTOCLIENTEPRODUCTO", "CODCLIENTE", TextBox2.Tag, EmpCodigo & " AND CODPRODUCTO = " & TextBox9.Tag & " ")
                    Precio1 = CDec(TxtMoneda4.Text) - ImporteDescuento
                    TxtMoneda4.TextoSQL(Precio1)

                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                        Cantidad = TxtMoneda3.Text
                        Total = TxtMoneda4.Text

                        If MODIFICAPRECIO = 2 Then
                            If Total < precioventalista Then
                                Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If ClienteExento <> 1 Then
                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(Round(Cantidad * Total, canDecimales))
                                TxtMoneda6.Text = 0
                                TxtMoneda5.ReadOnly = False
                                TxtMoneda6.ReadOnly = True
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(Round(Cantidad * Total, canDecimales))
                                TxtMoneda5.ReadOnly = True
                                TxtMoneda6.ReadOnly = False
                            End If
                        Else
                            TxtMoneda5.TextoSQL(Round(Cantidad * Total, canDecimales))
                            TxtMoneda6.Text = 0
                            TxtMoneda5.ReadOnly = False
                            TxtMoneda6.ReadOnly = True
                        End If


                    End If


                Else
                    Mensaje("El codigo de producto no existe", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                End If

            End If

        End If

    End Sub


End Class
End Namespace
