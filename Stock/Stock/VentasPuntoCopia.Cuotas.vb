Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If Me.TextBox9.Text <> "" Then
            Me.TextBox9.Text = Funcion.Cadenas.Reemplazar(Me.TextBox9.Text.ToString, "-", "/")
            Dim Lin As Integer
            Dim codprod As Long
            Dim comber As String
            Dim stock As Long
            Dim cantsuc As Long
            Dim restaprod As Long
            Dim mascara As Long
            mascara = 0
            comber = Strings.Left(Me.TextBox9.Text, 3)

            Dim FECHAACTUAL As String = funFecha()

            If comber = "500" Then
                mascara = 1

            End If
            If comber = "600" Then

            End If
            If comber = "300" Then

            End If


            Me.TextBox9.Text = Funcion.Cadenas.AllTrim(Me.TextBox9.Text.ToString)


            codprod = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")

            Me.TextBox9.Tag = codprod
            Dim codunidaddemedida As Long
            Dim NUMCOLOR As Long

            codunidaddemedida = sentFuncion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")

            NUMCOLOR = sentFuncion.Validar_Tabla("NUMCOLOR", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If codunidaddemedida = 22 Or codunidaddemedida = 20 Or codunidaddemedida = 80 Or codunidaddemedida = 21 Then mascara = 1


            stock = sentFuncion.Validar_Tabla("STOCKMINIMO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")

            cantsuc = sentFuncion.Validar_Tabla_Sin_Empresa11("CANTIDAD", "PRODUCTOSUCURSAL", "CODPRODUCTO", Me.TextBox9.Tag & " AND CODSUCURSAL = " & Me.TextBox17.Tag & "")
            restaprod = stock - cantsuc

            If stock > cantsuc Then Mensaje("Stock,de este producto esta por debajo del Nivel Minimo,repostar en:" & restaprod & "")
            If codprod <> 0 Then

                If (detVentasPunto.Rows.Count = 13 And Me.TxtMoneda17.Text > 0 Or detVentasPunto.Rows.Count = 13 And Me.TxtMoneda17.Text = 0) And EstadoDetalle = 0 Then
                    Mensaje("Ha llegado al lìmite de lineas para emitir FACTURA," & vbCrLf & " si continua debe emitir TICKET !!!")
                End If

                If mascara = 1 Then
                    If CDate(Me.TextBox5.Text) >= CDate("28/08/2026") And CDate(Me.TextBox5.Text) <= CDate("30/08/2026") Then

                        '----Validacion Sucursales para Descuento automatico--
                        If Principal.SUCCODIGO = 8 Or Principal.SUCCODIGO = 7 Or Principal.SUCCODIGO = 12 Then

                            Dim coddescuento As Long

                            coddescuento = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")

                            Dim PORCENTAJEDESCUENTO As Decimal
                            PORCENTAJEDESCUENTO = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescuento, Principal.EmpCodigo)


                            Me.TxtMoneda32.Text = PORCENTAJEDESCUENTO
                        End If
                        '-------Fin Validacion------
                        If codunidaddemedida = 88 Or codunidaddemedida = 90 Or codunidaddemedida = 100 Or codunidaddemedida = 101 Then

                            mascara = 0 ' no pedimos precio
                        End If

                    End If
                End If
                If EstadoDetalle = 0 Then
                    Dim precol As Decimal
                    precol = 1
                    Me.TxtMoneda3.Text = precol
                    Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                End If
                For Lin = 1 To detVentasPunto.Rows.Count
                    If EstadoDetalle = 2 And Lin <> Me.Linea Then
                        If detVentasPunto.Rows(Lin - 1)("codigo") = Me.TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = Lin
                            Dim cantx As Decimal
                            Dim cantt As Decimal
                            cantx = detVentasPunto.Rows(Lin - 1)("Cantidad")
                            cantt = Me.TxtMoneda3.Text
                            Me.TxtMoneda3.Text = cantx + cantt

                            Exit For
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detVentasPunto.Rows(Lin - 1)("codigo") = Me.TextBox9.Text Then
                                EstadoDetalle = 2
                                Me.Linea = Lin
                                Dim cantx As Decimal
                                Dim cantt As Decimal
                                cantx = detVentasPunto.Rows(Lin - 1)("Cantidad")
                                cantt = Me.TxtMoneda3.Text
                                Me.TxtMoneda3.Text = cantx + cantt
                                Exit For
                            End If
                        End If


                    End If


                Next

                Dim Myds As New DataSet
                Dim MydsCli As New DataSet
                Me.TextBox9.Tag = codprod

                Myds.Dispose()
                Myds.Clear()

                Myds = sentVentasPunto.Productos_Datos(codprod, Principal.EmpCodigo, Me.TextBox17.Tag, tipocliente, Me.TextBox6.Tag)

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()

                Me.TextBox10.DataBindings.Add(New Binding("Text", Myds, "Table.DESPRODUCTO"))
                Me.TextBox10.DataBindings.Add(New Binding("Tag", Myds, "Table.CODMONEDA"))
                Me.TxtMoneda18.DataBindings.Add(New Binding("Text", Myds, "Table.ULTIMOCOSTO"))
                Me.TxtMoneda19.DataBindings.Add(New Binding("Text", Myds, "Table.PORCENTAJEIVA"))
                Me.TxtMoneda20.DataBindings.Add(New Binding("Text", Myds, "Table.COHEFICIENTEIVA"))
                Me.TxtMoneda21.DataBindings.Add(New Binding("Text", Myds, "Table.PORCENTAJEDESCUENTO"))

                Me.TxtMoneda33.DataBindings.Add(New Binding("Text", Myds, "Table.COSTOPROMEDIO"))


                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                Call DecimalCotizacionProducto()
                Me.TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
                Me.TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)
                Me.TxtMoneda20.TextoSQL(Me.TxtMoneda20.Text)
                Me.TxtMoneda21.TextoSQL(Me.TxtMoneda21.Text)
                Me.TxtMoneda33.TextoSQL(Me.TxtMoneda33.Text)
                Me.TxtMoneda4.Text = 0

                If Me.TextBox9.Text <> "999" Then
                    If sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Me.tipocliente, Principal.EmpCodigo) = "CPER" Then

                        Dim precpp As Decimal
                        precpp = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", codprod, Principal.EmpCodigo)
                        If precpp = 0 Then precpp = sentFuncion.TraeImporte("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", codprod, Principal.EmpCodigo)
                        precpp = Math.Round(precpp, canDecimales)
                        Me.TxtMoneda4.Text = precpp

                    Else

                        SugerirPrecio(codprod)

                        If mascara = 0 Then
                            Me.TxtMoneda4.Enabled = False
                            Me.TxtMoneda4.ReadOnly = True
                            Me.TxtMoneda4.Focus()
                        Else
                            Me.TxtMoneda4.Enabled = True
                            Me.TxtMoneda4.ReadOnly = False
                            Me.TxtMoneda4.Focus()
                        End If

                        If Me.Tag = 3 Then
                            Me.TxtMoneda4.Enabled = True
                            Me.TxtMoneda4.ReadOnly = False
                            Me.TxtMoneda4.Focus()
                        End If
                    End If

                Else

                    If mascara = 1 Then
                        Me.TxtMoneda4.Enabled = False
                        Me.TxtMoneda4.ReadOnly = True
                        Me.TxtMoneda4.Focus()
                    Else
                        Me.TxtMoneda4.Enabled = True
                        Me.TxtMoneda4.ReadOnly = False
                        Me.TxtMoneda4.Focus()

                    End If
                    If Me.Tag = 3 Then
                        Me.TxtMoneda4.Enabled = True
                        Me.TxtMoneda4.ReadOnly = False
                        Me.TxtMoneda4.Focus()
                    End If
                    Me.TxtMoneda4.Enabled = True
                    Me.TxtMoneda4.ReadOnly = False
                    Me.TxtMoneda4.Focus()

                End If

                precioventalista = Me.TxtMoneda4.Text
                codmoneda = Me.TextBox6.Tag


                Call CotizacionMonedaProducto()


                If Me.TextBox11.Text = 1 And sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Me.tipocliente, Principal.EmpCodigo) <> "CPER" Then
                    Dim impciv As Decimal
                    Dim precciva As Decimal
                    Dim preciva As Decimal

                    preciva = Me.TxtMoneda4.Text

                    If Principal.CALCIVA = 0 Then
                        precciva = Me.TxtMoneda19.Text
                    Else
                        precciva = Me.TxtMoneda22.Text
                    End If

                    impciv = Math.Round(preciva * Me.TxtMoneda20.Text, 0)

                    Me.TxtMoneda4.TextoSQL(impciv)
                End If

                If Me.TxtMoneda3.Text.Length = 0 Then Me.TxtMoneda3.Text = 0

                Dim nbuscodp As String
                nbuscodp = "999"
                dr = sentVentasPunto.Producto_Sucursal(Me.TextBox9.Tag, Principal.SUCCODIGO)

                Dim cantpedida As Decimal
                Dim cantexistencia As Decimal
                cantpedida = Me.TxtMoneda3.Text
                If dr.HasRows Then

                    While dr.Read
                        cantexistencia = dr("cantidad")
                        If cantexistencia = 0 And StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, vbCritical, "Ventas")
                        ElseIf (cantpedida > cantexistencia) And StockNegativo = 0 Then
                            men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, vbCritical, "Ventas")
                        End If

                    End While


                Else
                    If StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        agregarNuevoDetalle()
                        TextBox9.Focus()
                        MsgBox(men, vbCritical, "Ventas")
                    End If
                End If


                dr.Close()
                If Me.cmdGrabar.Enabled Then

                    If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

                        If Me.TxtMoneda3.Text.Length = 0 Then Me.TxtMoneda3.Text = 0
                        If Me.TxtMoneda4.Text.Length = 0 Then Me.TxtMoneda4.Text = 0

                        Dim cantidad As Decimal
                        Dim precio As Decimal

                        cantidad = Me.TxtMoneda3.Text
                        precio = Me.TxtMoneda4.Text

                        'agrego 15 07 04 para que no permita ingresar Precio menor al de lista
                        If ModificaPrecio = 2 Then

                            If precio < Me.precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                Me.TxtMoneda4.Text = Me.precioventalista
                                precio = Me.precioventalista
                                Me.TxtMoneda4.Focus()
                            End If

                        End If

                        'si tiene IVA incluido al imprimir en el renglon si pone el importe total saca el punit con el impvta tambien con iva


                        If Me.TxtMoneda19.Text = 0 Then
                            Me.TxtMoneda5.TextoText(cantidad * precio)
                            Me.TxtMoneda6.Text = 0
                        Else
                            Me.TxtMoneda5.Text = 0
                            Me.TxtMoneda6.TextoText(cantidad * precio)
                        End If
                    End If
                End If

            Else

                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                Me.TextBox9.Focus()
            End If

        Else
            limpiarDetalle()
            If detVentasPunto.Rows.Count <> 0 Then

                If Me.cmdCobro.Enabled = True And Val(Me.TextBox13.Text) = 0 And dtFormaCobro.Rows.Count = 0 Then
                    Me.cmdCobro.Focus()
                Else
                    Me.cmdGrabar.Focus()
                End If
            Else
                Me.TextBox9.Focus()
            End If

        End If


    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled Then

            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                If Me.TxtMoneda32.Text.Length = 0 Then Me.TxtMoneda32.Text = 0
                Dim cantidad As Decimal
                Dim precio As Decimal
                Dim descuento As Decimal

                cantidad = Me.TxtMoneda3.Text
                precio = Me.TxtMoneda4.Text
                descuento = Me.TxtMoneda32.Text

                'agrego 15 07 04 para que no permita ingresar Precio menor al de lista
                If ModificaPrecio = 2 Then

                    If precio < Me.precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        Me.TxtMoneda4.TextoSQL(Me.precioventalista)
                        precio = Me.precioventalista
                        Me.TxtMoneda4.Focus()
                    End If

                End If

                'si tiene IVA incluido al imprimir en el renglon si pone el importe total saca el punit con el impvta tambien con iva
                If Me.TxtMoneda19.Text = 0 Then
                    Me.TxtMoneda5.TextoSQL(cantidad * precio)
                    Me.TxtMoneda6.Text = 0
                Else
                    Me.TxtMoneda5.Text = 0
                    Me.TxtMoneda6.TextoSQL(cantidad * precio)
                End If

                cotizacionMP = Me.TxtMoneda1.Text
            End If
        End If

    End Sub
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated

        Call MakeTotales()

    End Sub

    Private Sub LimpiaFormaPago()
        Me.NumericUpDown1.Value = 0
        Me.TxtMoneda13.Text = ""
        Me.TxtMoneda14.Text = ""
        Me.TxtMoneda16.Text = ""
        Me.TextBox22.Text = ""
        Me.TextBox25.Text = ""
        Me.NumericUpDown1.Focus()

    End Sub
    Private Sub Limpiardetallepago()

        Me.TxtMoneda16.Text = ""
        Me.TxtMoneda13.Text = ""

        Me.TextBox25.Text = ""
    End Sub
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If Me.textfocus2.Text = "linea" Then
            Me.agregarNuevaCuota()
            Me.textfocus2.Text = "agregarcuotas()"
            Me.textfocus2.Focus()
        End If
        If Me.textfocus2.Text = "agregarcuotas()" Then
            Me.agregarcuotas()
            Me.TxtMoneda16.Focus()
        End If
    End Sub
    Private Function MakeTableFpago()


        detCobranza = New DataTable("detCobranza")

        Dim tpCol As DataColumn
        Dim tpCol1 As DataColumn
        Dim tpCol2 As DataColumn
        Dim tpCol3 As DataColumn

        tpCol = New DataColumn("Lin", System.Type.GetType("System.Int64"))
        tpCol1 = New DataColumn("Cuota", System.Type.GetType("System.Int64"))
        tpCol2 = New DataColumn("Importe", System.Type.GetType("System.String"))
        tpCol3 = New DataColumn("Vencimiento", System.Type.GetType("System.String"))

        detCobranza.Columns.Add(tpCol)
        detCobranza.Columns.Add(tpCol1)
        detCobranza.Columns.Add(tpCol2)
        detCobranza.Columns.Add(tpCol3)

    End Function

    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then

            myDataSet2.Tables.Add(detCobranza)

        End If
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = Me.TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = Me.TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = Me.TextBox25.Text

            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim i As Integer
            Dim Mydr As DataRow
            i = detCobranza.Rows.Count + 1

            Mydr = detCobranza.NewRow
            Mydr("Lin") = i
            detCobranza.Rows.Add(Mydr)
            detCobranza.Rows(i - 1)("Cuota") = IIf(Me.TxtMoneda16.Text = "", i, Me.TxtMoneda16.Text)
            detCobranza.Rows(i - 1)("Importe") = Me.TxtMoneda13.Text
            detCobranza.Rows(i - 1)("Vencimiento") = Me.TextBox25.Text

        End If
    End Function

    Private Function MakeDataStyleCobranza()

        Dim Ts As New DataGridTableStyle
        Dim tc As DataGridTextBoxColumn

        Ts.MappingName = "detCobranza"
        Ts.AlternatingBackColor = Color.LightGray

        'Crear Columnas
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Lin"
        tc.HeaderText = "Lin"
        tc.Width = 0
        Ts.GridColumnStyles.Add(tc)


        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cuota"
        tc.HeaderText = "Cuota"
        tc.Width = 50
        Ts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Importe"
        tc.HeaderText = "Importe"
        tc.Width = 100
        Ts.GridColumnStyles.Add(tc)


        tc = New DataGridTextBoxColumn

        tc.MappingName = "Vencimiento"
        tc.HeaderText = "Vencimiento"
        tc.Width = 100
        Ts.GridColumnStyles.Add(tc)

        Ts.SelectionBackColor = Color.PaleGreen


        Me.DgCuotas.ReadOnly = True
        Me.DgCuotas.TableStyles.Clear()
        Me.DgCuotas.TableStyles.Add(Ts)

    End Function

    Private Function agregarcuotas()
        Limpiardetallepago()
        Me.TxtMoneda16.Focus()
    End Function

    Private Function cargardetalle2()
        Me.TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        Me.TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        Me.TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")

        Me.TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    Private Function agregarNuevaCuota()

        If Me.TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            Me.TxtMoneda13.Focus()
            Exit Function
        End If
        If Me.TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            Me.TextBox25.Focus()
            Exit Function
        End If
        Call MakeDataSetCobranza()
        Call MakeDataStyleCobranza()
        Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        Call MakeTotalesCobranza()

    End Function
End Class
End Namespace
