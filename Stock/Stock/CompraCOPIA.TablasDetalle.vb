Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Private Sub MakeTable()
        detCompra = New DataTable("detCompra")
        Dim col1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim col2 As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim col9 As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim col10 As DataColumn = New DataColumn("CodLinea", GetType(System.Int64))
        Dim col3 As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim col5 As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim col6 As DataColumn = New DataColumn("Costo", GetType(System.String))
        Dim col1Costo As DataColumn = New DataColumn("CostoBruto", GetType(System.String))
        Dim col7 As DataColumn = New DataColumn("Exenta", GetType(System.String))
        Dim col8 As DataColumn = New DataColumn("Gravada", GetType(System.String))
        Dim col12 As DataColumn = New DataColumn("Iva", GetType(System.String))
        Dim col13 As DataColumn = New DataColumn("PorIva", GetType(System.String))
        Dim col14 As DataColumn = New DataColumn("Eliminado", GetType(System.Int16)) '0 normal, 1 eliminado
        Dim col15 As DataColumn = New DataColumn("UltimoCosto", GetType(System.String))
        Dim col16 As DataColumn = New DataColumn("OrdenFabricacion", GetType(System.String))
        Dim col17 As DataColumn = New DataColumn("Mayorista", GetType(System.String))
        Dim col18 As DataColumn = New DataColumn("Detalle", GetType(System.String))
        Dim col19 As DataColumn = New DataColumn("sugemayo", GetType(System.String))
        Dim col20 As DataColumn = New DataColumn("sugedeta", GetType(System.String))
        Dim col21 As DataColumn = New DataColumn("FactorPromedio", GetType(System.String))
        Dim col22 As DataColumn = New DataColumn("Costopp", GetType(System.String))
        Dim col23 As DataColumn = New DataColumn("CostoPPMaestro", GetType(System.String))
        Dim col24 As DataColumn = New DataColumn("Rangos", GetType(System.String))
        Dim col25 As DataColumn = New DataColumn("CodSucursal", GetType(System.Int64))
        Dim col26 As DataColumn = New DataColumn("NumSucursal", GetType(System.String))
        'descuento 
        Dim col27 As DataColumn = New DataColumn("PorcenDes", GetType(System.String))
        Dim col28 As DataColumn = New DataColumn("Descuento", GetType(System.String))
        Dim col29 As DataColumn = New DataColumn("ImporteConDescuento", GetType(System.String))
        Dim col30 As DataColumn = New DataColumn("vencimiento", GetType(System.String))
        Dim col31 As DataColumn = New DataColumn("Lote", GetType(System.String))

        detCompra.Columns.Add(col1)
        detCompra.Columns.Add(col2)
        detCompra.Columns.Add(col3)
        detCompra.Columns.Add(col5)
        detCompra.Columns.Add(col6)
        detCompra.Columns.Add(col1Costo)
        detCompra.Columns.Add(col7)
        detCompra.Columns.Add(col8)
        detCompra.Columns.Add(col14)
        detCompra.Columns.Add(col9)
        detCompra.Columns.Add(col10)
        detCompra.Columns.Add(col12)
        detCompra.Columns.Add(col13)
        detCompra.Columns.Add(col15)
        detCompra.Columns.Add(col16)
        detCompra.Columns.Add(col17)
        detCompra.Columns.Add(col18)
        detCompra.Columns.Add(col19)
        detCompra.Columns.Add(col20)
        detCompra.Columns.Add(col21)
        detCompra.Columns.Add(col22)
        detCompra.Columns.Add(col23)
        detCompra.Columns.Add(col24)
        detCompra.Columns.Add(col25)
        detCompra.Columns.Add(col27)
        detCompra.Columns.Add(col26)
        detCompra.Columns.Add(col28)
        detCompra.Columns.Add(col29)
        detCompra.Columns.Add(col30)
        detCompra.Columns.Add(col31)
    End Sub
    Private Sub MakeTableTipoGasto()
        dtTipoGasto = New DataTable("dtDetalle")
        dtTipoGasto.Clear()
        Dim col1 As DataColumn = New DataColumn("LIN", GetType(System.Int64))
        Dim col2 As DataColumn = New DataColumn("CODCOMPRA", GetType(System.Int64))
        Dim col3 As DataColumn = New DataColumn("CODPLANCUENTA", GetType(System.Int64))
        Dim col4 As DataColumn = New DataColumn("NUMPLANCUENTA", GetType(System.String)) ' addiciono
        Dim col5 As DataColumn = New DataColumn("DESPLANCUENTA", GetType(System.String)) ' addiciono
        Dim col6 As DataColumn = New DataColumn("IMPORTEEXENTA", GetType(System.String))
        Dim col7 As DataColumn = New DataColumn("IMPORTEGRAVADA", GetType(System.String))
        Dim col8 As DataColumn = New DataColumn("MOVIMIENTO", GetType(System.Byte)) '--> 0 es gasto 1 es merc 2 es activo x otroox
        Dim col9 As DataColumn = New DataColumn("DESMOVIMIENTO", GetType(System.String))
        'si el movi es gasto
        Dim col10 As DataColumn = New DataColumn("CODTIPOGASTO", GetType(System.Int64))
        Dim col11 As DataColumn = New DataColumn("NUMTIPOGASTO", GetType(System.String))
        Dim col12 As DataColumn = New DataColumn("DESTIPOGASTO", GetType(System.String))
        dtTipoGasto.Columns.Add(col1)
        dtTipoGasto.Columns.Add(col2)
        dtTipoGasto.Columns.Add(col3)
        dtTipoGasto.Columns.Add(col4)
        dtTipoGasto.Columns.Add(col5)
        dtTipoGasto.Columns.Add(col6)
        dtTipoGasto.Columns.Add(col7)
        dtTipoGasto.Columns.Add(col8)
        dtTipoGasto.Columns.Add(col9)
        dtTipoGasto.Columns.Add(col10)
        dtTipoGasto.Columns.Add(col11)
        dtTipoGasto.Columns.Add(col12)
    End Sub
    Private Sub MakeDataSet()
        Dim cantidad As Decimal
        cantidad = CDec(TxtMoneda3.Text)
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim CostoBruto As Decimal
        CostoBruto = CDec(TxtMoneda4.Text)
        Dim costo As Decimal
        costo = CostoBruto
        Dim CostoIvaIncluido As Decimal
        Dim CostoOrigen As Decimal
        Dim CostoDescontado As Decimal
        Dim PorIva As Decimal
        Dim CostoFinal As Decimal
        Dim ImporteIva As Decimal
        Dim ImporteIvaN As Decimal
        Dim Descuento As Decimal
        Dim ImporteConDescuento, ImporteConDescuentoN As Decimal
        Dim PorIvaN As Decimal
        Dim tipoIva As Decimal
        PorIva = CDec(TxtMoneda17.Text)
        Dim CAMBIO As Decimal
        Dim CodLinea As Long
        Dim CostoPromedio As Decimal
        Dim CostoPPMaestro As Decimal

        CAMBIO = CDec(TxtMoneda20.Text)
        CodLinea = CodigoLinea.Text

        Dim COSTOT As Decimal
        COSTOT = CDec(TxtMoneda25.Text)

        Dim FactorPromedio As Decimal
        Dim costootroud As Decimal

        costootroud = CDec(TxtMoneda28.Text)
        Descuento = CDec(TxtMoneda34.Text)

        If (TxtMoneda27.Text = "") Then
            TxtMoneda27.Text = 0
        End If


        Dim CANT As Decimal
        CANT = CDec(TxtMoneda27.Text)

        'aqui traigo la cantidad toal

        TxtMoneda27.Text = Principal.funcion.Descripcion_Tabla("sum(CANTIDAD)",
                                                     "PRODUCTOSUCURSAL PS  INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL ",
                                                     " (S.CODSUCURSALPERTENECE = " & TextBox8.Tag & ") " &
                                                     " AND CODPRODUCTO = " & TextBox9.Tag & " --", TextBox9.Tag, CStr(Principal.EmpCodigo))

        TxtMoneda25.Text = Principal.funcion.Descripcion_Tabla("COSTOPPSUC", "PRODUCTOSUCURSAL", " CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox8.Tag & " --", TextBox8.Tag, CStr(Principal.EmpCodigo))

        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        TxtMoneda25.textoSQL(TxtMoneda25.Text)

        CANT = CDec(TxtMoneda27.Text)
        COSTOT = CDec(TxtMoneda25.Text)

        ImporteIva = costo * Descuento / 100
        CostoIvaIncluido = costo
        ImporteIva = System.Math.Round(ImporteIva, CANDECIMALES)

        ImporteConDescuento = ((cantidad * costo) * Descuento) / 100
        ImporteConDescuento = System.Math.Round(ImporteConDescuento, CANDECIMALES)

        If CDbl(TxtMoneda6.Text) = 0 Then 'Es exenta
            Exenta = System.Math.Round(cantidad * costo, CANDECIMALES)
            Gravada = 0
            ImporteIvaN = 0

            'si la moneda en distinta a la del sistema utilizar cotizacion
            'si no calcular el costo independiente del descuento

            costo = costo - ImporteIva

        Else 'Es Gravada
            Exenta = 0
            Gravada = System.Math.Round(cantidad * costo, CANDECIMALES)
            costo = costo - ImporteIva

            Try
                If CANDECIMALES > 0 Then
                    costo = costo / CAMBIO
                Else
                    costo = costo / CAMBIO
                End If
            Catch ex As Exception

            End Try
            ImporteIvaN = ((cantidad * ((((CostoIvaIncluido - CostoIvaIncluido * Descuento / 100) / CAMBIO) * PorIva) / 100)))

            'convertimos ultimo costo moneda en la de la ventana 
            'cotizacion de la moneda x venta
        End If


        CostoDescontado = costo


        If TextBox10.Tag <> TextBox6.Tag Then
            Dim Fact As Decimal
            Dim CambioMoneda As Decimal
            Fact = CDec(TxtMoneda1.Text)
            CambioMoneda = CDec(TxtMoneda15.Text)
            If Not CostoDescontado = System.Math.Round(ultimoC, CANDECIMALES) Then
                CostoDescontado = (costo * Fact) / CambioMoneda
            Else
                CostoDescontado = (ultimoC * Fact) / CambioMoneda
            End If
        End If

        'Si esta en el DataSet
        If Not myDataSet.Tables.Contains("detCompra") Then
            myDataSet.Tables.Add(detCompra)
        End If


        If COSTOT = 0 Then
            COSTOT = costo
        End If

        FactorPromedio = ((((CANT * COSTOT) + (cantidad * costo))) / (CANT + cantidad))


        Dim costopp As Decimal
        costopp = FactorPromedio
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim Fact As Decimal
            Dim CambioMoneda As Decimal
            Fact = CDec(TxtMoneda1.Text)
            CambioMoneda = CDec(TxtMoneda15.Text)
            If Not costopp = System.Math.Round(costoppUltimo, CANDECIMALES) Then
                costopp = (FactorPromedio * Fact) / CambioMoneda
            Else
                costopp = (costoppUltimo * Fact) / CambioMoneda
            End If
        End If
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        TxtMoneda17.TextoSQL(PorIva)

        If EstadoDetalle = 2 Then
            detCompra.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detCompra.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detCompra.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detCompra.Rows(Me.Linea - 1).Item("Costo") = costo
            detCompra.Rows(Me.Linea - 1).Item("CostoBruto") = TxtMoneda4.Text
            detCompra.Rows(Me.Linea - 1).Item("UltimoCosto") = CostoDescontado
            detCompra.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detCompra.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detCompra.Rows(Me.Linea - 1).Item("ImporteConDescuento") = (Exenta + Gravada) - ImporteConDescuento
            detCompra.Rows(Me.Linea - 1).Item("Iva") = ImporteIvaN
            detCompra.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detCompra.Rows(Me.Linea - 1).Item("PorIva") = TxtMoneda17.Text
            detCompra.Rows(Me.Linea - 1).Item("CodProducto") = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo))
            detCompra.Rows(Me.Linea - 1).Item("CodLinea") = CodLinea
            detCompra.Rows(Me.Linea - 1).Item("FactorPromedio") = FactorPromedio
            detCompra.Rows(Me.Linea - 1).Item("Costopp") = costopp
            detCompra.Rows(Me.Linea - 1).Item("CostoPPMaestro") = costootroud
            detCompra.Rows(Me.Linea - 1).Item("Rangos") = ""
            detCompra.Rows(Me.Linea - 1).Item("CodSucursal") = TextBox35.Tag
            detCompra.Rows(Me.Linea - 1).Item("NumSucursal") = TextBox35.Text
            detCompra.Rows(Me.Linea - 1).Item("porcendes") = TxtMoneda34.Text
            detCompra.Rows(Me.Linea - 1).Item("Descuento") = ImporteConDescuento
            detCompra.Rows(Me.Linea - 1).Item("Lote") = TextBox29.Text
            detCompra.Rows(Me.Linea - 1).Item("vencimiento") = Fecha3.Text
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Dim newRow As DataRow
            Dim numRow As Integer
            numRow = detCompra.Rows.Count + 1

            newRow = detCompra.NewRow()
            newRow.Item("Lin") = numRow
            detCompra.Rows.Add(newRow)
            detCompra.Rows(numRow - 1).Item("Codigo") = TextBox9.Text
            detCompra.Rows(numRow - 1).Item("Descripcion") = TextBox10.Text
            detCompra.Rows(numRow - 1).Item("Cantidad") = TxtMoneda3.Text
            detCompra.Rows(numRow - 1).Item("Costo") = costo
            detCompra.Rows(numRow - 1).Item("CostoBruto") = TxtMoneda4.Text
            detCompra.Rows(numRow - 1).Item("UltimoCosto") = CostoDescontado
            detCompra.Rows(numRow - 1).Item("Exenta") = TxtMoneda5.Text
            detCompra.Rows(numRow - 1).Item("Gravada") = TxtMoneda6.Text
            detCompra.Rows(numRow - 1).Item("ImporteConDescuento") = (Exenta + Gravada) - ImporteConDescuento
            detCompra.Rows(numRow - 1).Item("Iva") = ImporteIvaN
            detCompra.Rows(numRow - 1).Item("Eliminado") = 0
            detCompra.Rows(numRow - 1).Item("PorIva") = TxtMoneda17.Text
            detCompra.Rows(numRow - 1).Item("CodProducto") = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo))
            detCompra.Rows(numRow - 1).Item("CodLinea") = CodLinea
            detCompra.Rows(numRow - 1).Item("FactorPromedio") = FactorPromedio
            detCompra.Rows(numRow - 1).Item("Costopp") = costopp
            detCompra.Rows(numRow - 1).Item("CostoPPMaestro") = costootroud
            detCompra.Rows(numRow - 1).Item("Rangos") = ""
            detCompra.Rows(numRow - 1).Item("CodSucursal") = TextBox35.Tag
            detCompra.Rows(numRow - 1).Item("NumSucursal") = TextBox35.Text
            detCompra.Rows(numRow - 1).Item("porcendes") = TxtMoneda34.Text
            detCompra.Rows(numRow - 1).Item("Descuento") = ImporteConDescuento
            detCompra.Rows(numRow - 1).Item("Lote") = TextBox29.Text
            detCompra.Rows(numRow - 1).Item("vencimiento") = Fecha3.Text
        End If

        Cargarprecio()
        MakeTotales()
    End Sub
    Private Sub Cargarprecio()
        Dim l, c As Integer
        Dim costo, porcentaje, costototal, costoSugeridoMayorista, costoSugeridoDetalle As Decimal

        porcentaje = 0
        costototal = 0
        Dim costoMayorista, costoDetalle As Decimal
        costoMayorista = 0
        costo = 0
        Dim precioMayorista As Decimal
        Dim precioDetalle As Decimal
        For l = 0 To detCompra.Rows.Count - 1
            costoSugeridoMayorista = 0
            costoSugeridoDetalle = 0
            costoMayorista = Principal.funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE CODTIPOCLIENTE = 1 AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODPRODUCTO = " & detCompra.Rows(l).Item("CODPRODUCTO") & " " _
                                        & "AND CODMONEDA = " & TextBox10.Tag & " AND CODEMPRESA = " & Principal.EmpCodigo & " " _
                                        & "--", "", "", CStr(Principal.EmpCodigo))

            precioMayorista = costoMayorista
            detCompra.Rows(l).Item("mayorista") = precioMayorista

            costoDetalle = Principal.funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE CODTIPOCLIENTE = 2 AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODPRODUCTO = " & detCompra.Rows(l).Item("CODPRODUCTO") & " " _
                                        & "AND CODMONEDA = " & TextBox10.Tag & " AND CODEMPRESA = " & Principal.EmpCodigo & " " _
                                        & "--", "", "", CStr(Principal.EmpCodigo))
            precioDetalle = costoDetalle
            detCompra.Rows(l).Item("detalle") = precioDetalle

            For c = 0 To detPorcentajePrecio.Rows.Count - 1
                costo = detCompra.Rows(l).Item("COSTO")
                porcentaje = detPorcentajePrecio.Rows(c).Item("PORCENTAJE")
                costototal = 0
                If porcentaje > 0 Then
                    costototal = costo + System.Math.Round(((costo * porcentaje) / 100), 5)
                End If
                If detPorcentajePrecio.Rows(c).Item("CODTIPOCLIENTE") = 1 Then
                    costoSugeridoMayorista = costototal
                Else
                    costoSugeridoDetalle = costototal
                End If
            Next
            If costoSugeridoMayorista > precioMayorista Then
                detCompra.Rows(l).Item("sugemayo") = costoSugeridoMayorista
            Else
                detCompra.Rows(l).Item("sugemayo") = precioMayorista
            End If
            If costoSugeridoDetalle > precioDetalle Then
                detCompra.Rows(l).Item("sugedeta") = costoSugeridoDetalle
            Else
                detCompra.Rows(l).Item("sugedeta") = precioDetalle
            End If
        Next
    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim venta As New DataSet()
        venta = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", venta, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub
    Private Sub MakeDataStyle()
        Dim dataTableStyle As New DataGridTableStyle()
        dataTableStyle.MappingName = "detCompra"
        dataTableStyle.AlternatingBackColor = Color.LightGray
        dataTableStyle.AllowSorting = False
        Dim textColNum As New DataGridTextBoxColumn
        textColNum.MappingName = "Lin"
        textColNum.HeaderText = ""
        textColNum.Width = 30
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Codigo"
        textColNum.HeaderText = "Codigo"
        textColNum.Width = 90
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Descripcion"
        textColNum.HeaderText = "Descripción"
        textColNum.Width = Me.Width - 798
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "NumSucursal"
        textColNum.HeaderText = "Depósito"
        textColNum.Width = 70
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "PorcenDes"
        textColNum.HeaderText = "Desc."
        textColNum.Width = 70
        dataTableStyle.GridColumnStyles.Add(textColNum)

        '-------------------
        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Vencimiento"
        textColNum.HeaderText = "Vencimiento"
        textColNum.Width = 70
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Lote"
        textColNum.HeaderText = "Lote"
        textColNum.Width = 70
        dataTableStyle.GridColumnStyles.Add(textColNum)
        '--------------------------
        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Cantidad"
        textColNum.HeaderText = "Cantidad"
        textColNum.Width = 70
        dataTableStyle.GridColumnStyles.Add(textColNum)

        '----------------
        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "CostoBruto"
        textColNum.HeaderText = "Costo"
        textColNum.Width = 70
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Exenta"
        textColNum.HeaderText = "Exenta"
        textColNum.Width = 75
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Gravada"
        textColNum.HeaderText = "Gravada"
        textColNum.Width = 80
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "ImporteConDescuento"
        textColNum.HeaderText = "Neto"
        textColNum.Width = 80

        dataTableStyle.GridColumnStyles.Add(textColNum)

        dataTableStyle.SelectionBackColor = Color.PaleGreen
        '---------------------
        '------------------------------------------------
        '    CARGA POLEMICA 
        '------------------------
        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Mayorista"
        textColNum.HeaderText = "P. Mayorista"
        textColNum.Width = 0
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Detalle"
        textColNum.HeaderText = "P. Detalle"
        textColNum.Width = 0
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "sugemayo"
        textColNum.HeaderText = "P. sugerido Mayorista"
        textColNum.Width = 0
        dataTableStyle.GridColumnStyles.Add(textColNum)

        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "sugedeta"
        textColNum.HeaderText = "P. sugerido Detalle"
        textColNum.Width = 0
        dataTableStyle.GridColumnStyles.Add(textColNum)

        '------------------------------------------------
        textColNum = New DataGridTextBoxColumn
        textColNum.MappingName = "Rangos"
        textColNum.HeaderText = "Rangos"
        textColNum.Width = 500
        dataTableStyle.GridColumnStyles.Add(textColNum)
        '--------------------------------------------------

        dgDetalle.ReadOnly = True

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dataTableStyle)

    End Sub
    Public Sub agregarNuevoDetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        Fecha3.ResetText()
        TextBox29.Text = ""
        TxtMoneda34.Text = "0"
        TextBox35.Text = ""
        TextBox35.Tag = ""
    End Sub
#End Region

End Class
End Namespace
