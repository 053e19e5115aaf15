Namespace stock
''' <summary>
''' Ingreso de Producto Terminado (a reduced copy of the purchase screens): the members that its
''' files call and lack. The finished goods of a supplier come in as a purchase (SentCompra.Compra):
''' its header (branch, supplier, voucher, number, date, currency and rates, who is responsible), its
''' lines with the manufacturing order of each, cash or in instalments (detPaganza); the purchases
''' are browsed, searched, printed (ImpPTerminado) and deleted as the purchase screens do.
''' </summary>
Partial Public Class IngresoPTerminado

    Private Sub IngresoPTerminado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sentFuncion = New Funcion.Funcion
        sentfuncion2 = New Funcion.Cadenas
        sentCompras = New SentCompra.Compra
        sentdetpc = New SentDetallePc.DetPc
        myDataSet = New DataSet
        myDataSet2 = New DataSet
        dsRecorrer = New DataSet
        dsMoverCompras = New DataSet
        CargarDatos = True
        MakeTable()
        MakeTableFpago()
        MoverLinea(TextBox8, False)
        Cancelar()
    End Sub

    ''' <summary>
    ''' Frames the control with the six line labels (Linea1-6), as the purchase screens mark the box in
    ''' use; Mostrar False hides the frame.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        For Each linea As Label In {Linea1, Linea2, Linea3, Linea4, Linea5, Linea6}
            linea.BringToFront()
            linea.Visible = Mostrar
        Next
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

    ''' <summary>The decimals of the purchase's currency (TextBox6) on its amounts; the quantities keep the program's.</summary>
    Private Sub decimalmoneda()
        decimales = CInt(Val(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)))
        candecimales = decimales
        For Each importe As TxtMoneda.TxtMoneda In {TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12}
            importe.TxtMonedaDecimales = decimales
        Next
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
    End Sub

#Region "Detalle"
    ''' <summary>The purchase's lines, with the columns that SentCompra.Compra.insertar reads.</summary>
    Private Sub MakeTable()
        detCompra = New DataTable("detCompra")
        detCompra.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Costo", "CostoBruto", "Exenta", "Gravada", "Iva", "PorIva", "UltimoCosto",
                                       "OrdenFabricacion", "sugemayo", "sugedeta", "CostoPromedio", "CostoPPMaestro", "COTIZACION", "COHEFICIENTE"}
            detCompra.Columns.Add(columna, GetType(String))
        Next
        detCompra.Columns.Add("Eliminado", GetType(Short))
        detCompra.Columns.Add("CodProducto", GetType(Long))
    End Sub

    ''' <summary>
    ''' The line of the boxes (product, quantity, unit cost, exempt or taxed amount, its VAT rate and the
    ''' manufacturing order) into detCompra: line Linea when one is being edited (EstadoDetalle 2), else
    ''' a new one; the totals are summed again.
    ''' </summary>
    Private Sub MakeDataSet()
        If Not myDataSet.Tables.Contains("detCompra") Then myDataSet.Tables.Add(detCompra)
        Dim fila As DataRow
        If EstadoDetalle = 2 Then
            fila = detCompra.Rows(Linea - 1)
            Linea = 0
            EstadoDetalle = 0
        Else
            fila = detCompra.NewRow()
            fila("Lin") = detCompra.Rows.Count + 1
            detCompra.Rows.Add(fila)
        End If
        Dim porIva As Decimal = CDec(Val(TxtMoneda17.TxtMonedaBase))
        Dim gravada As Decimal = CDec(Val(TxtMoneda6.TxtMonedaBase))
        fila("Codigo") = TextBox9.Text
        fila("Descripcion") = TextBox10.Text
        fila("CodProducto") = CLng(Val(TextBox9.Tag))
        fila("Cantidad") = TxtMoneda3.Text
        fila("Costo") = TxtMoneda4.Text
        fila("CostoBruto") = TxtMoneda4.Text
        fila("UltimoCosto") = TxtMoneda4.Text
        fila("Exenta") = TxtMoneda5.Text
        fila("Gravada") = TxtMoneda6.Text
        fila("PorIva") = TxtMoneda17.Text
        fila("Iva") = If(porIva > 0, Math.Round(gravada * porIva / (100 + porIva), candecimales), 0).ToString()
        fila("CostoPromedio") = TxtMoneda30.Text
        fila("CostoPPMaestro") = TxtMoneda30.Text
        fila("OrdenFabricacion") = TextBox11.Text
        fila("sugemayo") = "0"
        fila("sugedeta") = "0"
        fila("COTIZACION") = TxtMoneda1.Text
        fila("COHEFICIENTE") = "0"
        fila("Eliminado") = 0
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        EntregaMercaderia.Estilo(dgDetalle, "detCompra", "Lin", "", 20, "Codigo", "Código", 90, "Descripcion", "Descripción", 220, "Cantidad", "Cantidad", -70,
                                 "Costo", "Costo", -80, "Exenta", "Exenta", -90, "Gravada", "Gravada", -90, "OrdenFabricacion", "Orden F.", 80)
    End Sub

    ''' <summary>The boxes of the line being edited; its VAT rate and average cost 0.</summary>
    Private Sub limpiarDetalle()
        For Each caja As Control In {TextBox9, TextBox10, TextBox11, TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6}
            caja.Text = ""
        Next
        TxtMoneda17.Text = "0"
        TxtMoneda30.Text = "0"
        TextBox9.Tag = 0
        TextBox10.Tag = 0
        EstadoDetalle = 0
    End Sub

    ''' <summary>Line Linea into the boxes, to be rewritten by the next MakeDataSet.</summary>
    Private Sub CargarLinea()
        If Linea = 0 OrElse Linea > detCompra.Rows.Count Then Exit Sub
        Dim fila As DataRow = detCompra.Rows(Linea - 1)
        TextBox9.Text = fila("Codigo")
        TextBox9.Tag = fila("CodProducto")
        TextBox10.Text = fila("Descripcion")
        TxtMoneda3.Text = fila("Cantidad")
        TxtMoneda4.Text = fila("Costo")
        TxtMoneda5.Text = fila("Exenta")
        TxtMoneda6.Text = fila("Gravada")
        TxtMoneda17.Text = fila("PorIva")
        TxtMoneda30.Text = fila("CostoPromedio")
        TextBox11.Text = fila("OrdenFabricacion")
        EstadoDetalle = 2
        TxtMoneda3.Focus()
    End Sub
#End Region

#Region "Comprobante"
    ''' <summary>A new purchase: the header and lines emptied, today's date, the default currency.</summary>
    Private Sub Nuevo()
        LimpiarCabecera()
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox5.Text = funFecha()
        MonedaPredeterminada()
        RadioButton1.Checked = True
        TextBox8.Focus()
    End Sub

    ''' <summary>The loaded purchase is edited as a new one that replaces it: its lines stay, saving deletes the old one first.</summary>
    Private Sub Modificar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
    End Sub

    ''' <summary>
    ''' Saves the purchase through SentCompra.Compra.insertar (a change deletes the loaded one first,
    ''' eliminar): cash, or in the instalments of detPaganza, which must add up to the total.
    ''' </summary>
    Private Sub Grabar()
        Dim falta As String = ""
        If Val(TextBox8.Tag) = 0 Then
            falta = "Ingrese una Sucursal"
        ElseIf Val(TextBox2.Tag) = 0 Then
            falta = "Ingrese un Proveedor"
        ElseIf Val(TextBox3.Tag) = 0 Then
            falta = "Ingrese un Tipo de Comprobante"
        ElseIf TextBox4.Text.Trim = "" Then
            falta = "Ingrese un Número de Comprobante"
        ElseIf Not IsDate(TextBox5.Text) Then
            falta = "Ingrese una fecha"
        ElseIf Val(TextBox6.Tag) = 0 Then
            falta = "Ingrese una Moneda"
        ElseIf detCompra.Rows.Count = 0 Then
            falta = "El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle "
        ElseIf RadioButton2.Checked AndAlso detPaganza.Rows.Count = 0 Then
            falta = "Genere las cuotas del Crédito"
        End If
        If falta <> "" Then
            Mensaje(falta)
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar Mod." Then
            If Not sentCompras.eliminar(CLng(Val(TextBox1.Text)), CLng(Val(TextBox8.Tag)), detCompra, detPaganza, UsuCodigo) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
        End If
        Dim codigo As Long = sentCompras.insertar(CLng(Val(TextBox6.Tag)), UsuCodigo, EmpCodigo, CInt(Val(TextBox8.Tag)), CLng(Val(TextBox2.Tag)), CLng(Val(TextBox3.Tag)),
                                                  TextBox4.Text.Trim, TextBox5.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                                  TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase,
                                                  TxtMoneda9.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TextBox7.Text.Trim, detCompra, detPaganza, IpMaquina,
                                                  CLng(Val(TextBox13.Tag)), CLng(Val(TextBox12.Tag)), If(RadioButton2.Checked, 1, 0), New DataTable, False, "", "",
                                                  New DataTable, 0, "0")
        If codigo = 0 Then
            Mensaje("El registro no se ha grabado, vuelva a intentarlo")
            Exit Sub
        End If
        Mensaje("Registro grabado correctamente")
        TextBox1.Text = codigo
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        CargarDatos = True
        ImprimirComprobante()
    End Sub

    Private Sub Cancelar()
        MoverLinea(TextBox8, False)
        cmdGrabar.Text = "&Grabar"
        LimpiarCabecera()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>Deletes the loaded purchase (its stock and instalments go back: SentCompra.Compra.eliminar), after asking.</summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        Dim pregunta As New frmMensaje
        pregunta.lblMensaje.Text = "Desea eliminar el Comprobante"
        pregunta.ShowDialog()
        If pregunta.DialogResult = DialogResult.Yes Then
            If sentCompras.eliminar(CLng(Val(TextBox1.Text)), CLng(Val(TextBox8.Tag)), detCompra, detPaganza, UsuCodigo) Then
                Mensaje("Registro eliminado correctamente")
                Cancelar()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        pregunta.Dispose()
    End Sub

    Private Sub LimpiarCabecera()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox12, TextBox13, TextBox14, TxtMoneda1, TxtMoneda2,
                                     Label19, Label20, Label21, Label29, Label30}
            caja.DataBindings.Clear()
            caja.Text = ""
        Next
        For Each caja As Control In {TextBox2, TextBox3, TextBox6, TextBox7, TextBox8, TextBox12, TextBox13}
            caja.Tag = 0
        Next
        For Each total As TxtMoneda.TxtMoneda In {TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda26}
            total.Text = "0"
        Next
        MakeTable()
        myDataSet = New DataSet
        detPaganza.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        limpiarDetalle()
        MakeTotales()
    End Sub

    Private Sub HabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = True
        Next
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        DehabilitarPaneles()
    End Sub

    Private Sub DeshabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = False
        Next
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        HabilitarPaneles()
    End Sub
#End Region

#Region "Recorrer"
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>The codes of the company's purchases, read again after a save, deletion or cancel.</summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer = sentCompras.DsRecorrerCodigo(EmpCodigo)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>The purchase at the browse's position, with its lines.</summary>
    Private Sub AsignarDataBinds()
        If dsRecorrer.Tables.Count = 0 OrElse BindingContext(dsRecorrer, "Table").Count = 0 Then Exit Sub
        Dim actual As DataRowView = CType(BindingContext(dsRecorrer, "Table").Current, DataRowView)
        TextBox1.Text = actual("CODCOMPRA")
        AsignarDataBindsBuscar(CLng(actual("CODCOMPRA")))
        CargarDetalle()
    End Sub

    ''' <summary>The header of the purchase of that code (SentCompra.Compra.DsRecorrerDescripcion) into its boxes.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        dsMoverCompras = sentCompras.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        If dsMoverCompras.Tables.Count = 0 OrElse dsMoverCompras.Tables(0).Rows.Count = 0 Then Exit Sub
        Dim compra As DataRow = dsMoverCompras.Tables(0).Rows(0)
        For Each campo As KeyValuePair(Of Control, String) In {New KeyValuePair(Of Control, String)(TextBox8, "NUMSUCURSAL"), New KeyValuePair(Of Control, String)(Label30, "DESSUCURSAL"),
                                                               New KeyValuePair(Of Control, String)(TextBox2, "NUMPROVEEDOR"), New KeyValuePair(Of Control, String)(Label19, "NOMBREPROVEEDOR"),
                                                               New KeyValuePair(Of Control, String)(TextBox3, "NUMTIPOCOMPRO"), New KeyValuePair(Of Control, String)(Label20, "DESCOMPROBANTE"),
                                                               New KeyValuePair(Of Control, String)(TextBox4, "NUMCOMPRA"), New KeyValuePair(Of Control, String)(TextBox5, "FECHACOMPRA"),
                                                               New KeyValuePair(Of Control, String)(TextBox6, "NUMMONEDA"), New KeyValuePair(Of Control, String)(Label21, "DESMONEDA"),
                                                               New KeyValuePair(Of Control, String)(TextBox7, "NUMRESPONSABLE"), New KeyValuePair(Of Control, String)(Label29, "DESRESPONSABLE")}
            campo.Key.Text = If(IsDBNull(compra(campo.Value)), "", CStr(compra(campo.Value)).Trim)
        Next
        TextBox8.Tag = compra("CODSUCURSAL")
        TextBox2.Tag = compra("CODPROVEEDOR")
        TextBox3.Tag = compra("CODCOMPROBANTE")
        TextBox6.Tag = compra("CODMONEDA")
        decimalmoneda()
        TxtMoneda1.TextoSQL(compra("COTIZACION1"))
        TxtMoneda2.TextoSQL(compra("COTIZACION2"))
    End Sub
#End Region

End Class
End Namespace
