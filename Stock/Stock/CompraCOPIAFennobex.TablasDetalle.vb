Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    Private Sub MakeTable()
        'Creamos el DataTable para detalles
        detCompra = New System.Data.DataTable("detCompra")
        Dim col0 As New DataColumn("Lin", GetType(System.Int64))
        Dim col1 As New DataColumn("Codigo", GetType(System.String))
        Dim col7 As New DataColumn("CodProducto", GetType(System.Int64))
        Dim col8 As New DataColumn("CodLinea", GetType(System.Int64))
        Dim col2 As New DataColumn("Descripcion", GetType(System.String))
        Dim col3 As New DataColumn("Cantidad", GetType(System.String))
        Dim col4 As New DataColumn("Costo", GetType(System.String))
        Dim col11 As New DataColumn("CostoBruto", GetType(System.String))
        Dim col5 As New DataColumn("Exenta", GetType(System.String))
        Dim col6 As New DataColumn("Gravada", GetType(System.String))
        Dim col9 As New DataColumn("Iva", GetType(System.String))
        Dim col10 As New DataColumn("PorIva", GetType(System.String))
        Dim col12 As New DataColumn("Eliminado", GetType(System.Int16))
        Dim col17 As New DataColumn("UltimoCosto", GetType(System.String))
        Dim col13 As New DataColumn("OrdenFabricacion", GetType(System.String))
        Dim col14 As New DataColumn("Mayorista", GetType(System.String))
        Dim col15 As New DataColumn("Detalle", GetType(System.String))
        Dim col40 As New DataColumn("sugemayo", GetType(System.String))
        Dim col41 As New DataColumn("sugedeta", GetType(System.String))
        Dim col16 As New DataColumn("FactorPromedio", GetType(System.String))
        Dim col18 As New DataColumn("Costopp", GetType(System.String))
        Dim col19 As New DataColumn("CostoPPMaestro", GetType(System.String))
        Dim col21 As New DataColumn("Rangos", GetType(System.String))
        Dim col22 As New DataColumn("CodSucursal", GetType(System.Int64))
        Dim col25 As New DataColumn("NumSucursal", GetType(System.String))
        Dim col26 As New DataColumn("PorcenDes", GetType(System.String))
        Dim col27 As New DataColumn("Descuento", GetType(System.String))
        Dim col28 As New DataColumn("ImporteConDescuento", GetType(System.String))
        Dim col29 As New DataColumn("vencimiento", GetType(System.String))
        Dim col30 As New DataColumn("Lote", GetType(System.String))

        detCompra.Columns.Add(col0)
        detCompra.Columns.Add(col1)
        detCompra.Columns.Add(col2)
        detCompra.Columns.Add(col3)
        detCompra.Columns.Add(col4)
        detCompra.Columns.Add(col11)
        detCompra.Columns.Add(col5)
        detCompra.Columns.Add(col6)
        detCompra.Columns.Add(col12)
        detCompra.Columns.Add(col7)
        detCompra.Columns.Add(col8)
        detCompra.Columns.Add(col9)
        detCompra.Columns.Add(col10)
        detCompra.Columns.Add(col17)
        detCompra.Columns.Add(col13)
        detCompra.Columns.Add(col14)
        detCompra.Columns.Add(col15)
        ' Los siguientes valores serán utilizado para sugerir el precio minimo
        ' antes se utilizaban los costoppxxx que son nulos porque se elego cargar el costo de la moneda de compra
        detCompra.Columns.Add(col40)
        detCompra.Columns.Add(col41)
        detCompra.Columns.Add(col16)
        detCompra.Columns.Add(col18) ' en este campo se desea guardar el costo PP de la moneda de origen
        detCompra.Columns.Add(col19)
        detCompra.Columns.Add(col21)
        detCompra.Columns.Add(col22)
        detCompra.Columns.Add(col26)
        detCompra.Columns.Add(col25)
        detCompra.Columns.Add(col27)
        detCompra.Columns.Add(col28)
        detCompra.Columns.Add(col29)
        detCompra.Columns.Add(col30)

    End Sub
    Private Sub MakeTableTipoGasto()

        'Creamos el DataTable para detalles
        dtTipoGasto = New System.Data.DataTable("dtDetalle")
        dtTipoGasto.Clear()

        Dim col1 As New DataColumn("LIN", GetType(System.Int64))
        Dim col2 As New DataColumn("CODCOMPRA", GetType(System.Int64))
        Dim col3 As New DataColumn("CODPLANCUENTA", GetType(System.Int64))
        Dim col4 As New DataColumn("NUMPLANCUENTA", GetType(System.String))
        Dim col5 As New DataColumn("DESPLANCUENTA", GetType(System.String))
        Dim col6 As New DataColumn("IMPORTEEXENTA", GetType(System.String))
        Dim col7 As New DataColumn("IMPORTEGRAVADA", GetType(System.String))
        Dim col8 As New DataColumn("MOVIMIENTO", GetType(System.Byte))
        Dim col9 As New DataColumn("DESMOVIMIENTO", GetType(System.String))
        Dim col10 As New DataColumn("CODTIPOGASTO", GetType(System.Int64))
        Dim col11 As New DataColumn("NUMTIPOGASTO", GetType(System.String))
        Dim col12 As New DataColumn("DESTIPOGASTO", GetType(System.String))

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
        Dim costo As Decimal
        Dim cant As Decimal = CDec(TxtMoneda3.Text)
        Dim cos As Decimal
        Dim costoUnitario As Decimal = CDec(TxtMoneda4.Text)
        Dim porIva As Decimal = CDec(TxtMoneda17.Text)
        Dim IvaGrava As Decimal
        Dim totalCostoGrava As Decimal
        Dim ntotGrav As Decimal
        Dim ultimoCostoMoneda As Decimal
        Dim porcentajeDescuento As Decimal
        Dim ivaGrava2 As Decimal
        Dim costopp As Decimal
        Dim prccm As Decimal = CDec(TxtMoneda20.Text)
        Dim codlin As Long = CLng(CodigoLinea.Text)
        Dim factor As Decimal
        Dim cantOrigen As Decimal
        Dim dcantOrigen As Decimal
        Dim cotizacion As Decimal
        Dim ncosto As Decimal
        Dim cosop As Decimal
        Dim cospp As Decimal = CDec(TxtMoneda25.Text)
        Dim neto As Decimal
        Dim costoMaestro As Decimal = CDec(TxtMoneda28.Text)
        Dim porcendes As Decimal = CDec(TxtMoneda34.Text)

        If TxtMoneda27.Text = "" Then TxtMoneda27.Text = 0
        dcantOrigen = CDec(TxtMoneda27.Text) ' CANTIDAD DE LA BD
        TxtMoneda27.Text = funcion.Descripcion_Tabla("sum(CANTIDAD)", "PRODUCTOSUCURSAL PS " & _
         " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL ", " (S.CODSUCURSAL = " & _
         TextBox8.Tag & " OR S.CODSUCURSALPERTENECE = " & TextBox8.Tag & ") " & _
         " AND CODPRODUCTO = " & TextBox9.Tag & " --", TextBox9.Tag, EmpCodigo)
        TxtMoneda25.Text = funcion.Descripcion_Tabla("COSTOPPSUC", "PRODUCTOSUCURSAL", " CODPRODUCTO = " & _
        TextBox9.Tag & " AND CODSUCURSAL  ", TextBox8.Tag, EmpCodigo)


        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        dcantOrigen = CDec(TxtMoneda27.Text)
        cospp = CDec(TxtMoneda25.Text)
        'agregado para calculos m. Ejemplo Trolley
        IvaGrava2 = Decimal.Divide(Decimal.Multiply(costoUnitario, porcendes), 100)
        ntotGrav = costoUnitario
        IvaGrava2 = Math.Round(IvaGrava2, candecimales)
        totalCostoGrava = Decimal.Divide(Decimal.Multiply(Decimal.Multiply(cant, costoUnitario), porcendes), 100)
        totalCostoGrava = Math.Round(totalCostoGrava, candecimales)

        If TxtMoneda6.Text = 0 Then
            ' costo = Cantidad X Costo
            costo = Math.Round(Decimal.Multiply(cant, costoUnitario), candecimales)
            cos = 0
            IvaGrava = 0
            costoUnitario = Decimal.Subtract(costoUnitario, IvaGrava2)
        Else
            ' costo = Cantidad X Costo
            costo = 0
            cos = Math.Round(Decimal.Multiply(cant, costoUnitario), candecimales)
            costoUnitario = Decimal.Subtract(costoUnitario, IvaGrava2)
            Try
                If candecimales > 0 Then
                    costoUnitario = Decimal.Divide(costoUnitario, prccm)
                Else
                    costoUnitario = Decimal.Divide(costoUnitario, prccm)
                End If
            Catch ex As System.Exception
            End Try
            IvaGrava = Decimal.Multiply(cant, Decimal.Divide(Decimal.Multiply(Decimal.Divide(Decimal.Subtract(ntotGrav, Decimal.Divide(Decimal.Multiply(ntotGrav, porcendes), 100)), prccm), porIva), 100))
        End If
        ultimoCostoMoneda = costoUnitario

        If TextBox10.Tag <> TextBox6.Tag Then
            Dim cotVenta, cotCompra As Decimal
            cotVenta = CDec(TxtMoneda1.Text)
            cotCompra = CDec(TxtMoneda15.Text)
            If Not ultimoCostoMoneda = Math.Round(ultimoC, candecimales) Then
                ultimoCostoMoneda = (costoUnitario * (cotVenta)) / (cotCompra)
            Else
                ultimoCostoMoneda = (ultimoC * (cotVenta)) / (cotCompra)
            End If
        End If

        If Not myDataSet.Tables.Contains("detCompra") Then
            myDataSet.Tables.Add(detCompra)
        End If


        'toque para costopp
        If cospp = 0 Then
            cospp = costoUnitario
        End If

        factor = Decimal.Divide(Decimal.Add(Decimal.Multiply(dcantOrigen, cospp), Decimal.Multiply(cant, costoUnitario)), Decimal.Add(dcantOrigen, cant))
        costopp = factor
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim cotOri, cotDst As Decimal
            cotOri = CDec(TxtMoneda1.Text) 'cotizacion
            cotDst = CDec(TxtMoneda15.Text)
            If Not costopp = Math.Round(costoppUltimo, candecimales) Then
                costopp = (factor * cotOri) / (cotDst)
            Else
                costopp = (costoppUltimo * cotOri) / cotDst
            End If
        End If
        'TOQUECO PERRO FALDERO IVAl E proque no se como funciona esto y no tengo mas tiempo
        TxtMoneda5.TextoSQL(CStr(costo))
        TxtMoneda6.TextoSQL(CStr(cos))
        TxtMoneda17.TextoSQL(CStr(porIva))
        If EstadoDetalle = 2 Then
            Me.detCompra.Rows(Linea - 1)("Codigo") = TextBox9.Text
            Me.detCompra.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            Me.detCompra.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            Me.detCompra.Rows(Linea - 1)("Costo") = costoUnitario
            Me.detCompra.Rows(Linea - 1)("CostoBruto") = TxtMoneda4.Text
            Me.detCompra.Rows(Linea - 1)("UltimoCosto") = ultimoCostoMoneda
            Me.detCompra.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            Me.detCompra.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            Me.detCompra.Rows(Linea - 1)("ImporteConDescuento") = Decimal.Subtract(Decimal.Add(costo, cos), totalCostoGrava)
            Me.detCompra.Rows(Linea - 1)("Iva") = IvaGrava
            Me.detCompra.Rows(Linea - 1)("Eliminado") = 0
            Me.detCompra.Rows(Linea - 1)("PorIva") = TxtMoneda17.Text
            Me.detCompra.Rows(Linea - 1)("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", _
             "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Me.detCompra.Rows(Linea - 1)("CodLinea") = codlin
            Me.detCompra.Rows(Linea - 1)("FactorPromedio") = factor
            Me.detCompra.Rows(Linea - 1)("Costopp") = costopp
            Me.detCompra.Rows(Linea - 1)("CostoPPMaestro") = costoMaestro
            Me.detCompra.Rows(Linea - 1)("Rangos") = ""
            Me.detCompra.Rows(Linea - 1)("CodSucursal") = TextBox35.Tag
            Me.detCompra.Rows(Linea - 1)("NumSucursal") = TextBox35.Text
            Me.detCompra.Rows(Linea - 1)("porcendes") = TxtMoneda34.Text
            Me.detCompra.Rows(Linea - 1)("Descuento") = totalCostoGrava
            Me.detCompra.Rows(Linea - 1)("Lote") = TextBox45.Text
            Me.detCompra.Rows(Linea - 1)("vencimiento") = Fecha3.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim nfila As DataRow
            Dim c As Integer = detCompra.Rows.Count + 1
            nfila = Me.detCompra.NewRow
            nfila("Lin") = c
            Me.detCompra.Rows.Add(nfila)
            Me.detCompra.Rows(c - 1)("Codigo") = TextBox9.Text
            Me.detCompra.Rows(c - 1)("Descripcion") = TextBox10.Text
            Me.detCompra.Rows(c - 1)("Cantidad") = TxtMoneda3.Text
            Me.detCompra.Rows(c - 1)("Costo") = costoUnitario
            Me.detCompra.Rows(c - 1)("CostoBruto") = TxtMoneda4.Text
            Me.detCompra.Rows(c - 1)("UltimoCosto") = ultimoCostoMoneda
            Me.detCompra.Rows(c - 1)("Exenta") = TxtMoneda5.Text
            Me.detCompra.Rows(c - 1)("Gravada") = TxtMoneda6.Text
            Me.detCompra.Rows(c - 1)("ImporteConDescuento") = Decimal.Subtract(Decimal.Add(costo, cos), totalCostoGrava)
            Me.detCompra.Rows(c - 1)("Iva") = IvaGrava
            Me.detCompra.Rows(c - 1)("Eliminado") = 0
            Me.detCompra.Rows(c - 1)("PorIva") = TxtMoneda17.Text
            ' codigo producto
            Me.detCompra.Rows(c - 1)("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", _
             "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Me.detCompra.Rows(c - 1)("CodLinea") = codlin
            Me.detCompra.Rows(c - 1)("FactorPromedio") = factor
            Me.detCompra.Rows(c - 1)("Costopp") = costopp
            Me.detCompra.Rows(c - 1)("CostoPPMaestro") = costoMaestro
            Me.detCompra.Rows(c - 1)("Rangos") = ""
            Me.detCompra.Rows(c - 1)("CodSucursal") = TextBox35.Tag
            Me.detCompra.Rows(c - 1)("NumSucursal") = TextBox35.Text
            Me.detCompra.Rows(c - 1)("porcendes") = TxtMoneda34.Text
            Me.detCompra.Rows(c - 1)("Descuento") = totalCostoGrava
            Me.detCompra.Rows(c - 1)("Lote") = TextBox45.Text
            Me.detCompra.Rows(c - 1)("vencimiento") = Fecha3.Text
        End If

        Cargarprecio()
        MakeTotales()
    End Sub

    Private Sub Cargarprecio()
        Dim i As Integer
        Dim a As Integer

        Dim costo, porcentaje As Decimal
        Dim precio As Decimal = 0


        Dim superminimo As Decimal = 0
        Dim superdetalle As Decimal = 0

        Dim preciomayorista, preciodetalle As Decimal


        preciomayorista = 0
        preciodetalle = 0
        costo = 0

        Dim precioU As Decimal
        For i = 0 To detCompra.Rows.Count - 1
            preciomayorista = CDec(funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE " & _
            "CODTIPOCLIENTE = 1 AND CODSUCURSAL = " & SucCodigo & " AND CODPRODUCTO = " & detCompra.Rows(i).Item("CODPRODUCTO") & " " & _
            "AND CODMONEDA = " & TextBox10.Tag & " AND CODEMPRESA = " & EmpCodigo & " " & "--", "", "", EmpCodigo))

            precioU = preciomayorista
            detCompra.Rows(i).Item("mayorista") = precioU

            preciodetalle = CDec(funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE " & _
            "CODTIPOCLIENTE = 2 AND CODSUCURSAL = " & SucCodigo & " AND CODPRODUCTO = " & detCompra.Rows(i).Item("CODPRODUCTO") & " " & _
            "AND CODMONEDA = " & TextBox10.Tag & " AND CODEMPRESA = " & EmpCodigo & " " & "--", "", "", EmpCodigo))
            precioU = preciodetalle

            detCompra.Rows(i).Item("detalle") = precioU

            For a = 0 To detPorcentajePrecio.Rows.Count - 1
                costo = CDec(detCompra.Rows(i).Item("COSTO"))
                precio = 0
                porcentaje = CDec(detPorcentajePrecio.Rows(a).Item("PORCENTAJE"))
                If porcentaje > 0 Then
                    precio = costo + System.Math.Round(costo * porcentaje / 100, 5)
                End If
                If detPorcentajePrecio.Rows(a).Item("CODTIPOCLIENTE") = 1 Then
                    superminimo = precio
                Else
                    superdetalle = precio
                End If
            Next a

            If superminimo > preciomayorista Then
                detCompra.Rows(i).Item("sugemayo") = superminimo
            Else
                detCompra.Rows(i).Item("sugemayo") = preciomayorista
            End If

            If superdetalle > preciodetalle Then
                detCompra.Rows(i).Item("sugedeta") = superdetalle
            Else
                detCompra.Rows(i).Item("sugedeta") = preciodetalle
            End If

        Next i
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        'Moneda
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Private Sub MakeDataStyle()
        Dim TablaEstilo As New DataGridTableStyle
        Dim columna As DataGridTextBoxColumn


        ' Para Motstrar la grilla
        TablaEstilo.MappingName = "detCompra"
        TablaEstilo.AlternatingBackColor = Color.LightGray
        TablaEstilo.AllowSorting = False

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Lin"
        columna.HeaderText = ""
        columna.Width = 30
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Codigo"
        columna.HeaderText = "Codigo"
        columna.Width = 90
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Descripcion"
        columna.HeaderText = "Descripción"
        columna.Width = Me.Width - 658
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "NumSucursal"
        columna.HeaderText = "Depósito"
        columna.Width = 70
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "PorcenDes"
        columna.HeaderText = "Desc."
        columna.Width = 70
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Vencimiento"
        columna.HeaderText = "Vencimiento"
        columna.Width = 70
        TablaEstilo.GridColumnStyles.Add(columna)


        columna = New DataGridTextBoxColumn
        columna.MappingName = "Lote"
        columna.HeaderText = "Lote"
        columna.Width = 70
        TablaEstilo.GridColumnStyles.Add(columna)


        columna = New DataGridTextBoxColumn
        columna.MappingName = "Cantidad"
        columna.HeaderText = "Cantidad"
        columna.Width = 70
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "CostoBruto"
        columna.HeaderText = "Costo"
        columna.Width = 70
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Exenta"
        columna.HeaderText = "Exenta"
        columna.Width = 75
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Gravada"
        columna.HeaderText = "Gravada"
        columna.Width = 80
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "ImporteConDescuento"
        columna.HeaderText = "Neto"
        columna.Width = 80
        TablaEstilo.GridColumnStyles.Add(columna)

        'color elegido
        TablaEstilo.SelectionBackColor = System.Drawing.Color.PaleGreen


        columna = New DataGridTextBoxColumn
        columna.MappingName = "Mayorista"
        columna.HeaderText = "P. Mayorista"
        columna.Width = 0
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Detalle"
        columna.HeaderText = "P. Detalle"
        columna.Width = 0
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "sugemayo"
        columna.HeaderText = "P. sugerido Mayorista"
        columna.Width = 0
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "sugedeta"
        columna.HeaderText = "P. sugerido Detalle"
        columna.Width = 0
        TablaEstilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Rangos"
        columna.HeaderText = "Rangos"
        columna.Width = 500
        TablaEstilo.GridColumnStyles.Add(columna)

        'Establecemos la grilla como forma de SOLO LECTURA
        dgDetalle.ReadOnly = True

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TablaEstilo)
    End Sub

    Public Sub agregarNuevoDetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda34.Text = "0"
        TextBox35.Text = ""
        TextBox35.Tag = ""
        TextBox45.Text = ""
        Fecha3.ResetText()
    End Sub

End Class
End Namespace
