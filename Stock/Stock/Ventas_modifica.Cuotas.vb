Imports System.Data.OleDb
Imports Stock.Funcion

Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim IdProducto As Long
        Dim chequearidcircuito As Boolean
        Dim Descuento As Decimal
        Dim TablaDatos As DataTable
        If TextBox9.Text <> "" Then
            'paso el codigo de barra al codigo de Producto
            IdProducto = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo &
                                                         " AND PRODUCTOACTIVO = 1")
            chequearidcircuito = Not TextBox39.Text.Equals("")
            If Not IdProducto = 0 Then 'si = 0 es porque no lo encontro el codigo de barras
                If Me.EstadoDetalle = 0 Then
                    If CantidadAux1 = 0 Or CantidadAux1 = 1 Then
                        'modifique para que si el que lo pida me ponga 1 en la cantidad
                        TxtMoneda3.Text = 1
                    Else
                        TxtMoneda3.Text = CantidadAux1
                    End If
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                Dim dt As DataTable = New DataTable
                TextBox9.Tag = IdProducto
                dt.Rows.Clear()
                TablaDatos = sentVentas.Productos_Datos(TextBox9.Tag, Principal.EmpCodigo, TextBox17.Tag, Me.TextBox11.Text, Me.TextBox6.Tag).Tables(0)
                dt = TablaDatos.Copy
                TablaDatos.Rows.Clear()

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()

                TextBox10.DataBindings.Add("Text", dt, "DESPRODUCTO")
                TextBox10.DataBindings.Add("Tag", dt, "CODMONEDA")

                'busco el coheficiente de la moneda del producto
                DecimalCotizacionProducto()
                'busco la cotizacion de la moneda del producto
                CotizacionMonedaProducto()

                TxtMoneda18.DataBindings.Add("Text", dt, "ULTIMOCOSTO")
                TxtMoneda19.DataBindings.Add("Text", dt, "PORCENTAJEIVA")
                TxtMoneda20.DataBindings.Add("Text", dt, "COHEFICIENTEIVA")
                TxtMoneda21.DataBindings.Add("Text", dt, "PORCENTAJEDESCUENTO")
                CodigoLinea.DataBindings.Add("Text", dt, "CODLINEA")

                TxtMoneda31.DataBindings.Add("Text", dt, "COSTOPP")

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()

                'busco el descuento del cliente
                'si hay descuento muestra en el TxtMoneda17.text
                Descuento = Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(D.PORCENTAJEDESCUENTO,0",
                   "DESCUENTOPRODUCTO D, DESCUENTOCLIENTEPRODUCTO DC WHERE DC.CODDESCUENTO = D.CODDESCUENTO AND DC.CODCLIENTE = " & TextBox2.Tag &
                   " AND DC.CODPRODUCTO = " & TextBox9.Tag & " AND DC.CODEMPRESA = " & Principal.EmpCodigo & "--- ",
                   "", "", Principal.EmpCodigo)
                If Principal.CALCDESC = 1 Then
                    TxtMoneda33.Text = TxtMoneda17.Text
                Else
                    TxtMoneda33.Text = Descuento
                End If
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                TextBox7_Validated(Nothing, Nothing)

                'busco el precio del producto
                Dim Circuito As Long
                Circuito = 0
                If TextBox35.Text.Trim.Length > 0 Then
                    Circuito = TextBox35.Tag 'deposito circuito
                Else
                    Circuito = TextBox17.Tag
                End If
                If Not chequearidcircuito Then
                    TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, Circuito, TextBox14.Tag)
                    If Principal.MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                        TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag)
                        If TxtMoneda4.Text = 0 Then
                            Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                        End If
                    End If
                Else
                    If Principal.MANOOBRA <> TextBox9.Tag Then
                        TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, Circuito, TextBox14.Tag)
                        If Principal.MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag)
                            If TxtMoneda4.Text = 0 Then
                                Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                            End If
                        End If
                    Else
                        TxtMoneda4.Text = ImporteManoOBra
                    End If
                End If


                PrecioSinIva = TxtMoneda4.Text

                'precio sin iva
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                'pasa el precio de venta al de lista
                precioventalista = TxtMoneda4.Text


                Dim coeficienteIva As Decimal
                If Principal.CALCIVA = 0 Then
                    coeficienteIva = TxtMoneda19.Text
                Else
                    coeficienteIva = TxtMoneda22.Text
                End If
                If coeficienteIva = 0 Then
                    coeficienteIva = 1
                End If
                If ClienteExento <> 1 Then
                    TxtMoneda4.Text = precioventalista
                Else
                    If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                    TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
                End If
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                'pasa el precio de venta al de lista
                precioventalista = TxtMoneda4.Text

                If Not chequearidcircuito Then
                    If Me.cmdGrabar.Enabled Then
                        If TxtMoneda3.Text <> "" Then
                            Dim Cantidad As Decimal = TxtMoneda3.Text
                            Dim PrecioUnitario As Decimal = TxtMoneda4.Text
                            If Principal.MODIFICAPRECIO = 2 Then
                                If PrecioUnitario < precioventalista Then
                                    Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    TxtMoneda4.Focus()
                                End If
                            End If
                            If ClienteExento <> 1 Then 'si el cliente no es exento saca el iva  igual que ticket
                                If TxtMoneda19.Text = 0 Then
                                    TxtMoneda5.TextoSQL(Cantidad * PrecioUnitario)
                                    TxtMoneda6.Text = 0
                                Else
                                    TxtMoneda5.Text = 0
                                    TxtMoneda6.TextoSQL(Cantidad * PrecioUnitario)
                                End If
                            Else
                                TxtMoneda5.TextoSQL(Cantidad * PrecioUnitario)
                                TxtMoneda6.Text = 0
                            End If
                        End If
                    End If
                End If
                'seccion de servicio aca hay que ver como cualivico un cliente en particular
                If TextBox9.Tag = Principal.CARGAEXPRES Then
                    Me.Panel2.Enabled = True
                    Panel11.Visible = True
                    If TextBox38.Text.Trim.Length = 0 Then
                        TextBox38.Text = "098"
                    End If
                    TextBox38.Focus()
                    TextBox38.SelectionStart = TextBox38.Text.Trim.Length
                End If

            Else
                limpiarDetalle()
                Mensajes("El codigo de producto no existe...")
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            If cmdCobro.Enabled And Val(TextBox13.Text) = 0 And dtFormaCobro.Rows.Count = 0 Then
                If MostrarPanel = False Then
                    cmdCobro.Focus()
                Else
                    TextBox34.Focus()
                End If
            Else
                If MostrarPanel = False Then
                    cmdGrabar.Focus()
                Else
                    TextBox34.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                'calculo de cantidad * precio unitario = importe 

                Dim Cantidad As Decimal = TxtMoneda3.Text
                Dim PrecioUnitario As Decimal = TxtMoneda4.Text
                If Principal.MODIFICAPRECIO = 2 Then
                    If PrecioUnitario < precioventalista Then
                        Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        PrecioUnitario = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                If ClienteExento <> 1 Then 'si el cliente no es exento saca el iva  igual que ticket
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(Cantidad * PrecioUnitario, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(Cantidad * PrecioUnitario, canDecimales))
                    End If

                Else
                    TxtMoneda5.TextoSQL(Math.Round(Cantidad * PrecioUnitario, canDecimales))
                    TxtMoneda6.Text = 0
                End If

            End If
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)
        If codigo = 13 Then
            TxtMoneda11.Focus()
        End If
        If codigo = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub LimpiaFormaPago()
        Me.NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        Me.TextBox22.Text = ""
        Me.TextBox25.Text = ""
        Me.NumericUpDown1.Focus()
    End Sub

    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        Me.TextBox25.Text = ""
    End Sub

    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus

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

        Dim c1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim c2 As DataColumn = New DataColumn("Cuota", GetType(Long))

        Dim c3 As DataColumn = New DataColumn("Importe", GetType(String))
        Dim c4 As DataColumn = New DataColumn("Vencimiento", GetType(String))

        detCobranza.Columns.Add(c1)
        detCobranza.Columns.Add(c2)

        detCobranza.Columns.Add(c3)
        detCobranza.Columns.Add(c4)

    End Function

    Private Function MakeDataSetCobranza()

        ' Add the table to the DataSet if it is missing.
        If (myDataSet2.Tables.Contains("detCobranza") = False) Then myDataSet2.Tables.Add(detCobranza)

        If (Me.EstadoDetalle2 = 2) Then
            Me.detCobranza.Rows(Me.Linea_2 - 1)("Cuota") = Me.TxtMoneda16.Text
            Me.detCobranza.Rows(Me.Linea_2 - 1)("Importe") = Me.TxtMoneda13.Text
            Me.detCobranza.Rows(Me.Linea_2 - 1)("Vencimiento") = Me.TextBox25.Text
            Me.Linea_2 = 0
            Me.EstadoDetalle2 = 0
        Else

            Dim LineaCobranza As Integer

            LineaCobranza = detCobranza.Rows.Count + 1
            Dim myRow As DataRow
            myRow = detCobranza.NewRow()
            myRow("Lin") = LineaCobranza
            detCobranza.Rows.Add(myRow)
            Me.detCobranza.Rows(LineaCobranza - 1)("Cuota") = IIf(Me.TxtMoneda16.Text = "", LineaCobranza, Me.TxtMoneda16.Text)
            Me.detCobranza.Rows(LineaCobranza - 1)("Importe") = Me.TxtMoneda13.Text
            Me.detCobranza.Rows(LineaCobranza - 1)("Vencimiento") = Me.TextBox25.Text
        End If

    End Function

    Private Function MakeDataStyleCobranza()
        Dim ts1 As DataGridTableStyle = New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn

        ts1.MappingName = "detCobranza"      ' Set the MappingName to the one set in the DataSet.
        ts1.AlternatingBackColor = Color.LightGray

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Lin"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)       ' Add this DataGridColumnStyle to the table styles.

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cuota"      ' Set the MappingName to the one set in the DataSet.
        TextCol.HeaderText = "Cuota"
        TextCol.Width = 50
        ts1.GridColumnStyles.Add(TextCol)       ' Add this DataGridColumnStyle to the table styles.

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Importe"      ' Set the MappingName to the one set in the DataSet.
        TextCol.HeaderText = "Importe"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)       ' Add this DataGridColumnStyle to the table styles.

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"      ' Set the MappingName to the one set in the DataSet.
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)       ' Add this DataGridColumnStyle to the table styles.

        ts1.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(ts1)       ' Add this DataGridTableStyle to the table styles.

    End Function

    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    Private Function cargardetalle2()
        TxtMoneda16.Text = Me.detCobranza.Rows(Me.Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = Me.detCobranza.Rows(Me.Linea_2 - 1).Item("Importe")
        Me.TextBox25.Text = Me.detCobranza.Rows(Me.Linea_2 - 1).Item("Vencimiento")

        TxtMoneda16.Focus()

        EstadoDetalle2 = 2

    End Function

    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensajes("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        Else
            If Me.TextBox25.Text.Length = 0 Then
                Mensajes("Ingrese Fecha de Vencimiento")
                Me.TextBox25.Focus()
            Else

                MakeDataSetCobranza()
                MakeDataStyleCobranza()
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")

                MakeTotalesCobranza()
            End If
        End If
    End Function

    Private Function GeneraCuotas()
        Dim i As Integer

        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        Dim cantcuotas As Integer = Convert.ToInt32((Me.NumericUpDown1.Value))
        Dim vencim As Date = Me.TextBox22.Text

        Linea_2 = 0
        EstadoDetalle2 = 0

        Dim Importe As Decimal
        Dim suma As Decimal
        Dim TotalTabla As Decimal
        Dim monedacabecera As Decimal 'para calcular diferencia con decimales
        If cantcuotas = 0 Then
            Importe = TxtMoneda12.Text
        Else
            monedacabecera = Me.TxtMoneda12.Text
            Importe = Math.Round(monedacabecera / cantcuotas, canDecimales)
        End If
        Dim i2 As Integer

        If cantcuotas = 0 Then
            For i = 0 To cantcuotas
                TxtMoneda16.Text = i
                TxtMoneda13.Text = Importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                TextBox25.Text = vencim
                vencim = vencim.AddDays(frecuencia)
                suma = suma + Importe

                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For i = 1 To cantcuotas
                TxtMoneda16.Text = i
                TxtMoneda13.Text = Importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                TextBox25.Text = vencim
                vencim = vencim.AddDays(frecuencia)

                suma = suma + Importe

                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = cantcuotas
        End If


        'ACA COMPARO LOS VALORES DE LAS COUTAS. SI ES MENOR O MAYOR AGREGO O SACO LO QUE FALTE O SOBRE
        'DE LA ULTIMA COUTOA 
        If suma > 0 Then
            monedacabecera = Me.TxtMoneda12.Text
            If suma <> monedacabecera Then
                If suma > monedacabecera Then
                    TotalTabla = Me.detCobranza.Rows(cantcuotas - 1).Item("Importe")
                    TxtMoneda13.Text = TotalTabla - (suma - monedacabecera)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(cantcuotas - 1).Item("Importe") = TxtMoneda13.Text
                Else
                    TotalTabla = Me.detCobranza.Rows(0).Item("Importe")
                    TxtMoneda13.Text = TotalTabla + (monedacabecera - suma)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If
                suma = 0
                For i2 = 1 To cantcuotas
                    TotalTabla = Me.detCobranza.Rows(i2 - 1).Item("Importe")
                    suma = suma + TotalTabla
                Next

            End If
        End If


        MakeDataStyleCobranza()
        Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        Me.TxtMoneda14.Text = suma
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)
        If codigo = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If codigo = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)
        If codigo = 13 Then
            btAceptar.Focus()
        End If
        If codigo = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)
        Dim aux As Object
        aux = ("0123456789") & Chr(13) & Chr(8)

        If InStr(aux, Chr(codigo)) = 0 Then
            codigo = 0
        Else
            If codigo = 13 Then
                TextBox22.Focus()
            End If
        End If

        If codigo = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
