Namespace stock
''' <summary>
''' What Compras Recepción lacked around its own parts: its start (the data classes and the tables),
''' the lines of the reception (the table the save reads, its grid, add, change and clear), the
''' searches of its boxes, the suggested prices from the percentages, and the reception's printout.
''' A line's amounts are kept as the boxes show them, which SentComprasRecepcion reads.
''' </summary>
Partial Public Class ComprasRecepcion
    Private ReadOnly columnasRecepcion() As String = {"Lin", "CODPRODUCTO", "CODIGO", "DESCRIPCION", "CANTIDAD", "COSTOPRORRATEADO", "COSTOBRUTO", "EXENTA", "GRAVADA",
                                                       "IVA", "COHEFICIENTE", "SUGEMAYO", "SUGEDETA", "COMPRA", "NUMCOMPRA", "OBSERVACION", "COSTOPPMAESTRO"}

    Private Sub ComprasRecepcion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sentFuncion = New Funcion.Funcion
        sentfuncion2 = New Funcion.Cadenas
        sentdetpc = New SentDetallePc.DetPc
        sentComprasRecepcion = New SentComprasRecepcion.ComprasRecepcion
        dsRecorrer = New DataSet
        dsMoverComprasRecepcion = New DataSet
        myDataSet = New DataSet
        myDataSet2 = New DataSet
        detRecepcion = New DataTable("detRecepcion")
        For Each columna As String In columnasRecepcion
            detRecepcion.Columns.Add(columna)
        Next
        myDataSet.Tables.Add(detRecepcion)
        MakeTablePorcentajePrecio()
        AsignarEventos(Me)
        Configuraciones()
        Limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>Empties the reception's header, its lines and the line being typed.</summary>
    Private Sub Limpiar()
        LimpiarDatabinds()
        For Each caja As TextBox In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12}
            caja.Text = ""
            caja.Tag = 0
        Next
        For Each etiqueta As Label In {Label19, Label20, Label21, Label30}
            etiqueta.Text = ""
        Next
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        AgregarNuevaRecepcion()
        detRecepcion.Rows.Clear()
        dgRecepcion.TableStyles.Clear()
        dgRecepcion.DataSource = Nothing
    End Sub

    ''' <summary>The line typed becomes a row of the reception (a new one, or the one chosen in the grid).</summary>
    Private Sub MakeDataSetRecepcion()
        Dim fila As DataRow = If(EstadoDetalle = 1 AndAlso Linea >= 1 AndAlso Linea <= detRecepcion.Rows.Count, detRecepcion.Rows(Linea - 1), detRecepcion.NewRow)
        Dim costo As Decimal = Valor(TxtMoneda4.Text)
        fila("CODPRODUCTO") = TextBox9.Tag
        fila("CODIGO") = TextBox9.Text.Trim
        fila("DESCRIPCION") = TextBox10.Text.Trim
        fila("CANTIDAD") = TxtMoneda3.Text
        fila("COSTOPRORRATEADO") = TxtMoneda4.Text
        fila("COSTOBRUTO") = If(TxtMoneda7.Text = "", TxtMoneda4.Text, TxtMoneda7.Text)
        fila("EXENTA") = TxtMoneda5.Text
        fila("GRAVADA") = TxtMoneda6.Text
        fila("IVA") = TxtMoneda17.Text
        fila("COHEFICIENTE") = TxtMoneda20.Text
        fila("SUGEMAYO") = If(TxtMoneda19.Text = "", "0", TxtMoneda19.Text)
        fila("SUGEDETA") = If(TxtMoneda21.Text = "", "0", TxtMoneda21.Text)
        fila("COMPRA") = CStr(Val(TextBox11.Tag))
        fila("NUMCOMPRA") = TextBox11.Text.Trim
        fila("OBSERVACION") = TextBox12.Text.Trim
        fila("COSTOPPMAESTRO") = CostoPromedio(CLng(Val(TextBox9.Tag)), Valor(TxtMoneda3.Text), costo).ToString
        If fila.RowState = DataRowState.Detached Then detRecepcion.Rows.Add(fila)
        For i As Integer = 0 To detRecepcion.Rows.Count - 1
            detRecepcion.Rows(i)("Lin") = i + 1
        Next
    End Sub

    ''' <summary>
    ''' The product's average cost once the quantity comes in at that cost, over the stock of all
    ''' the branches.
    ''' </summary>
    Private Function CostoPromedio(ByVal codProducto As Long, ByVal cantidad As Decimal, ByVal costo As Decimal) As Decimal
        Dim stock As Decimal = sentFuncion.Validar_Tabla_Sin_Max("ISNULL(SUM(CANTIDAD), 0)", "PRODUCTOSUCURSAL", "CODPRODUCTO", CStr(codProducto))
        Dim promedio As Decimal = sentFuncion.Validar_Tabla_Sin_Max("ISNULL(MAX(COSTOPP), 0)", "PRODUCTOS", "CODPRODUCTO", CStr(codProducto))
        If stock <= 0 OrElse stock + cantidad <= 0 Then Return costo
        Return Math.Round((stock * promedio + cantidad * costo) / (stock + cantidad), 5)
    End Function

    Private Shared Function Valor(ByVal texto As String) As Decimal
        Dim numero As Decimal
        Decimal.TryParse(If(texto, ""), numero)
        Return numero
    End Function

    ''' <summary>The boxes of the line are emptied for the next one, which is a new line.</summary>
    Private Sub AgregarNuevaRecepcion()
        EstadoDetalle = 0
        Linea = 0
        For Each caja As TextBox In {TextBox7, TextBox9, TextBox10, TextBox12}
            caja.Text = ""
            caja.Tag = 0
        Next
        For Each importe As TxtMoneda.TxtMoneda In {TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda17, TxtMoneda19, TxtMoneda20, TxtMoneda21}
            importe.Text = ""
        Next
    End Sub

    ''' <summary>
    ''' The line typed, once it has a product and a quantity, is added to the reception (or changes
    ''' the one chosen); the grid shows the lines and the next line is started.
    ''' </summary>
    Private Sub AgregarRecepcion()
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("Ingrese un Producto")
            TextBox9.Focus()
            Exit Sub
        End If
        If Valor(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese una Cantidad")
            TxtMoneda3.Focus()
            Exit Sub
        End If
        MakeDataSetRecepcion()
        AgregarNuevaRecepcion()
        MakeDataStyleRecepcion()
        dgRecepcion.DataSource = myDataSet.Tables("detRecepcion")
        TextBox9.Focus()
    End Sub

    ''' <summary>The line chosen in the grid (Linea) back in the boxes, to change it.</summary>
    Private Sub CargarLineaRecepcion()
        If Linea < 1 OrElse Linea > detRecepcion.Rows.Count Then Exit Sub
        Dim fila As DataRow = detRecepcion.Rows(Linea - 1)
        TextBox9.Tag = fila("CODPRODUCTO")
        TextBox9.Text = CStr(fila("CODIGO"))
        TextBox10.Text = CStr(fila("DESCRIPCION"))
        TextBox11.Tag = Val(fila("COMPRA"))
        TextBox11.Text = CStr(fila("NUMCOMPRA"))
        TextBox12.Text = CStr(fila("OBSERVACION"))
        TxtMoneda3.Text = CStr(fila("CANTIDAD"))
        TxtMoneda4.Text = CStr(fila("COSTOPRORRATEADO"))
        TxtMoneda7.Text = CStr(fila("COSTOBRUTO"))
        TxtMoneda5.Text = CStr(fila("EXENTA"))
        TxtMoneda6.Text = CStr(fila("GRAVADA"))
        TxtMoneda17.Text = CStr(fila("IVA"))
        TxtMoneda20.Text = CStr(fila("COHEFICIENTE"))
        TxtMoneda19.Text = CStr(fila("SUGEMAYO"))
        TxtMoneda21.Text = CStr(fila("SUGEDETA"))
        EstadoDetalle = 1
        TxtMoneda3.Focus()
    End Sub

    ''' <summary>The grid of the lines: product, description, quantity, cost, amounts and suggested prices.</summary>
    Private Sub MakeDataStyleRecepcion()
        Dim estilo As New DataGridTableStyle With {.MappingName = "detRecepcion"}
        Dim columnas() As String = {"Lin", "CODIGO", "DESCRIPCION", "CANTIDAD", "COSTOPRORRATEADO", "EXENTA", "GRAVADA", "SUGEMAYO", "SUGEDETA", "NUMCOMPRA"}
        Dim titulos() As String = {"N°", "Producto", "Descripción", "Cantidad", "Costo", "Exenta", "Gravada", "Mayorista", "Minorista", "Compra"}
        Dim anchos() As Integer = {25, 100, 220, 70, 80, 80, 80, 80, 80, 80}
        For i As Integer = 0 To columnas.Length - 1
            estilo.GridColumnStyles.Add(New DataGridTextBoxColumn With {.MappingName = columnas(i), .HeaderText = titulos(i), .Width = anchos(i), .ReadOnly = True})
        Next
        dgRecepcion.TableStyles.Clear()
        dgRecepcion.TableStyles.Add(estilo)
    End Sub

    Private Sub buscar_proveedor()
        Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedores", "", "", "", "RUC", "RUC")
        If Campo_clave_tablas <> 0 Then TextBox2.Tag = Campo_clave_tablas
    End Sub

    Private Sub buscar_comprobante()
        Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes")
        If Campo_clave_tablas <> 0 Then TextBox3.Tag = Campo_clave_tablas
    End Sub

    ''' <summary>The products bought from the supplier (opcion 0), or those of the purchase linked to the line (1).</summary>
    Private Sub buscar_producto(ByVal opcion As Integer)
        Dim compras As String = "CODPRODUCTO IN (SELECT CD.CODPRODUCTO FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODPROVEEDOR = " &
            CLng(Val(TextBox2.Tag)) & If(opcion = 1, " AND C.CODCOMPRA = " & CLng(Val(TextBox11.Tag)), "") & ") AND CODEMPRESA = "
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", compras)
        If Campo_clave_tablas <> 0 Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>The suggested prices of the line typed from its cost and the percentages of the customer types (1 wholesale, 2 retail).</summary>
    Private Sub Cargarprecio()
        Dim costo As Decimal = Valor(TxtMoneda4.Text)
        If costo = 0 Then Exit Sub
        TxtMoneda19.TextoSQL(Math.Round(costo * (1 + Porcentaje(1) / 100), candecimales))
        TxtMoneda21.TextoSQL(Math.Round(costo * (1 + Porcentaje(2) / 100), candecimales))
    End Sub

    ''' <summary>The suggested prices of every line of the reception, from the same percentages.</summary>
    Private Sub CargarprecioSugerido()
        For Each fila As DataRow In detRecepcion.Rows
            Dim costo As Decimal = Valor(CStr(fila("COSTOPRORRATEADO")))
            fila("SUGEMAYO") = Math.Round(costo * (1 + Porcentaje(1) / 100), candecimales).ToString
            fila("SUGEDETA") = Math.Round(costo * (1 + Porcentaje(2) / 100), candecimales).ToString
        Next
    End Sub

    ''' <summary>The percentage of the customer type in the table of percentages, 0 when it has none.</summary>
    Private Function Porcentaje(ByVal tipoCliente As Integer) As Decimal
        If detPorcentajePrecio Is Nothing Then Return 0
        For Each fila As DataRow In detPorcentajePrecio.Rows
            If Val(fila("CODTIPOCLIENTE")) = tipoCliente Then Return Valor(CStr(fila("PORCENTAJE")))
        Next
        Return 0
    End Function

    ''' <summary>The reception shown, printed as its report.</summary>
    Private Sub ImprimirRecepcion()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        MostrarInforme(New impRecepcion, informe.ImpRecepcion(CLng(Val(TextBox1.Text))))
    End Sub

End Class
End Namespace
