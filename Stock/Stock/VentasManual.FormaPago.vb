Imports MetroFramework
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox9.Validated
        TxtMoneda4.TxtMonedaDecimales = 4
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4
        If TextBox9.Text <> "" Then
            Dim codprod1 As Int64 = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If codprod1 <> 0 Then
                TextBox6.ReadOnly = True
                If detVentas.Rows.Count = CantidadLineas And EstadoDetalle = 0 And Me.Tag = 1 Or detVentas.Rows.Count = CantidadLineas And EstadoDetalle = 0 And Me.Tag = 2 Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                Else
                    If EstadoDetalle = 0 Then ' solo cantidad 1
                        Dim cantidad1 As Decimal = 1
                        TxtMoneda3.Text = cantidad1
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    'buscando el producto 
                    For i = 1 To detVentas.Rows.Count
                        If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                            bonificacion()
                            If sino = "NO" Or sino = "" Then
                                TextBox9.Text = ""
                                TextBox10.Text = ""
                                TxtMoneda3.Text = ""
                                TxtMoneda4.Text = ""
                                TxtMoneda5.Text = ""
                                TxtMoneda6.Text = ""
                                TextBox9.Focus()
                                Exit Sub
                            Else
                                TxtMoneda29.Text = 100
                            End If
                            Exit For
                        End If
                    Next
                    Dim Ds As New DataSet
                    Dim Ds1 As New DataSet
                    TextBox9.Tag = codprod1
                    Ds.Dispose()
                    Ds.Clear()
                    Ds = sentVentas.Productos_Datos(codprod1, Principal.EmpCodigo, Principal.SucCodigo, 1, TextBox6.Tag)
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()

                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Ds, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.PORCENTAJEDESCUENTO"))

                    TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Ds, "Table.PRODUCTOACTIVO"))
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"
                    End If
                    If TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    DecimalCotizacionProducto()
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                    Dim preciototal As Decimal
                    Dim precioventa As Decimal
                    Dim descuentomarcado As Decimal
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        precioventa = TxtMoneda4.Text
                    End If
                    Me.SugerirPrecio(codprod1, listaprecio)
                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()
                    If TextBox11.Text = 1 Then
                        Dim preciototal1 As Decimal
                        Dim precioiva01 As Decimal = precioventalista
                        Dim precioiva1 As Decimal
                        If Principal.CALCIVA = 0 Then
                            precioiva1 = TxtMoneda19.Text
                        Else
                            precioiva1 = TxtMoneda22.Text
                        End If
                        preciototal1 = precioiva01 + ((precioiva01 * precioiva1) / 100)
                        preciototal1 = sentFuncion.Ajuste(preciototal1, 2)
                        preciototal1 = Math.Round(preciototal1, canDecimales)
                        TxtMoneda4.Text = preciototal1
                        TxtMoneda4.TextoSQL(preciototal1)
                    End If
                    precioventalista = TxtMoneda4.Text
                    'BUSCAR SI EL PRODUCTO ES EXENTO DE IVA
                    If Principal.funcion.ProductoFamiliaExenta(TextBox9.Tag) = 1 Then
                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"
                    End If
                    If TxtMoneda18.Text = "" Then
                        TxtMoneda18.Text = 0
                    End If
                    ultimocosto = TxtMoneda18.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = sentFuncion.Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                    End If

                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    costopro = TxtMoneda28.Text
                    costoproorigen = TxtMoneda28.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = sentFuncion.Ajuste(costopro * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                    End If
                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    Dim cant0 As Decimal
                    Dim CantProd As Decimal = sentVentas.ProductoServicio(TextBox9.Tag)
                    If CantProd <> 0 Then
                        dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                        Dim cant1 As Decimal = TxtMoneda3.Text
                        'verificando si el producto tiene existencia'
                        While dr.Read
                            cant0 = dr.GetValue(dr.GetOrdinal("cantidad"))
                            If cant0 = 0 And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            Else
                                If TxtMoneda3.Text > cant0 And StockNegativo = 0 Then
                                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                    limpiarDetalle()
                                    TextBox9.Focus()
                                End If
                            End If
                        End While

                        If dr.HasRows Then
                            'verificando si el producto tiene existencia'
                            While dr.Read
                                cant0 = dr.GetValue(dr.GetOrdinal("cantidad"))
                                If cant0 = 0 And StockNegativo = 0 Then
                                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                Else
                                    If cant1 > cant0 And StockNegativo = 0 Then
                                        men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                        agregarNuevoDetalle()
                                        TextBox9.Focus()
                                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                    End If
                                End If
                            End While
                        Else
                            If StockNegativo = 0 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            End If
                        End If
                        dr.Close()
                    End If
                    If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                        Dim Anttt As Decimal = TxtMoneda3.Text
                        Dim Canttt As Decimal = TxtMoneda4.Text
                        'verificando si el precio es menor al precio establecido 
                        If ModificaPrecio = 2 Then
                            If Canttt < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(Anttt * Canttt)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Anttt * Canttt)
                        End If
                    End If
                    TxtMoneda30.Text = comision
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                    TxtMoneda31.Text = cant0
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                End If
            Else
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        End If
    End Sub

    '.............................Detalle de Ventas.....................................

    Private Sub txtmoneda4_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If CDec(TxtMoneda4.Text) < 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TxtMoneda4.Focus()
                End If
                Dim CantApoyo As Int64 = Principal.funcion.Validar_Tabla("CODAPOYO", "APOYOSOCIAL", " CODVENTA IS NULL AND CODCLIENTE = " & TextBox2.Tag & " " & vbCrLf & " AND CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODPRODUCTO ", TextBox9.Tag, Principal.EmpCodigo)
                If CantApoyo > 0 And CDec(TxtMoneda4.Text) <> precioventalista Then
                    Mensaje("No se puede ingresar precio menor al precio de lista sugerido. Producto tiene descuento asignado")
                    TxtMoneda4.TextoSQL(precioventalista)
                    TxtMoneda4.Focus()
                End If
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda29.Text.Length = 0 Then
                    TxtMoneda29.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If

                Dim cant1 As Decimal = TxtMoneda3.Text
                Dim precioventa As Decimal = TxtMoneda4.Text
                Dim descuentomarcado As Decimal = TxtMoneda29.Text
                'verificando si el precio es menor al precio establecido 
                If ModificaPrecio = 2 Then
                    If precioventa < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precioventa = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                Dim preciototal As Decimal
                If TxtMoneda19.Text = 0 Then
                    preciototal = Math.Round((cant1 * (precioventa - (precioventa * descuentomarcado / 100))), canDecimales)
                    TxtMoneda5.TextoSQL(preciototal)
                    TxtMoneda6.Text = 0
                Else
                    Dim preciototal0 As Decimal
                    preciototal0 = Math.Round((cant1 * (precioventa - (Math.Round((precioventa * descuentomarcado / 100), canDecimales)))), canDecimales)
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(preciototal0)
                End If
                cotizacionMP = TxtMoneda1.Text
                Dim costotmp As Decimal = (precioventa)
                Dim Total As Decimal = costotmp * cotizacionMP
                If Total <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim aa As Short = Asc(e.KeyChar)
        If aa = Keys.Enter Then
            TxtMoneda11.Focus()
        End If
        If aa = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda10_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda10.Validated
        Me.MakeTotales()
    End Sub
    'USO DETALLE PAGO
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()
    End Sub
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    Private Sub textfocus2_GotFocus(sender As System.Object, e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim clmn1 As New DataColumn("Lin", GetType(Int64))
        Dim clmn2 As New DataColumn("Cuota", GetType(Int64))
        Dim clmn3 As New DataColumn("Importe", GetType(String))
        Dim clmn4 As New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(clmn1)
        detCobranza.Columns.Add(clmn2)
        detCobranza.Columns.Add(clmn3)
        detCobranza.Columns.Add(clmn4)
    End Function

    Private Function MakeDataSetCobranza()
        If (myDataSet2.Tables.Contains("detCobranza") = False) Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim nwdetalle As DataRow
            Dim linea_sec As Int64 = detCobranza.Rows.Count + 1
            nwdetalle = detCobranza.NewRow
            nwdetalle("Lin") = linea_sec
            detCobranza.Rows.Add(nwdetalle)
            detCobranza.Rows(linea_sec - 1)("Cuota") = IIf(TxtMoneda16.Text = "", linea_sec, TxtMoneda16.Text)
            detCobranza.Rows(linea_sec - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(linea_sec - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function


    Private Function MakeDataStyleCobranza()
        Dim Ts4 As New System.Windows.Forms.DataGridTableStyle()
        Ts4.MappingName = "detCobranza"
        Ts4.AlternatingBackColor = Color.LightGray
        Dim TCS41 As New System.Windows.Forms.DataGridTextBoxColumn()
        TCS41.MappingName = "Lin"
        TCS41.HeaderText = "Lin"
        TCS41.Width = 0
        Ts4.GridColumnStyles.Add(TCS41)

        TCS41 = New System.Windows.Forms.DataGridTextBoxColumn()
        TCS41.MappingName = "Cuota"
        TCS41.HeaderText = "Cuota"
        TCS41.Width = 50
        Ts4.GridColumnStyles.Add(TCS41)

        TCS41 = New System.Windows.Forms.DataGridTextBoxColumn()
        TCS41.MappingName = "Importe"
        TCS41.HeaderText = "Importe"
        TCS41.Width = 100
        Ts4.GridColumnStyles.Add(TCS41)

        TCS41 = New System.Windows.Forms.DataGridTextBoxColumn()
        TCS41.MappingName = "Vencimiento"
        TCS41.HeaderText = "Vencimiento"
        TCS41.Width = 100
        Ts4.GridColumnStyles.Add(TCS41)

        Ts4.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(Ts4)
    End Function

    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

End Class
End Namespace
