Namespace stock
''' <summary>
''' What the credit note screen calls and its files do not hold, as its siblings (DevolucionFE,
''' DevolucionNeta) do it: its start, its boxes and lines cleared, the lines' table and grid, its
''' buttons' two states, the save, change and delete of the note through SentNotaCredito.NotaCredito,
''' and the moves through the branch's notes.
''' </summary>
Partial Public Class NotaCredito

    Private Sub NotaCredito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MakeTable()
        Limpiar()
        LimpiarDetalle()
        HabilitarBotones()
        CargarDatos = True
        cmdNuevo.Select()
    End Sub

    ''' <summary>Enter on the last box of a line ("linea") adds it; then the next line starts empty.</summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            If Not AgregarDetalle() Then Exit Sub
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then LimpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>The note on screen: its header, the sale it returns, its totals and descriptions (no general discount).</summary>
    Private Sub Limpiar()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox11, TextBox13,
               Label19, Label20, Label21, Label23, Label29, Label30)
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda17, TxtMoneda26}
            caja.Text = ""
        Next
        TxtMoneda17.Text = "0"
        existeVenta = 0
        detVentas = New DataTable("detVentas")
        chkAnulado.Checked = False
        lblDatoComprobanteDE.Visible = False
        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        TxtMoneda4.ReadOnly = False
        GroupBox2.Enabled = True
        GroupBox4.Enabled = True
    End Sub

    ''' <summary>The line being entered: product, quantity, price and amounts.</summary>
    Private Sub LimpiarDetalle()
        Vaciar(TextBox9, TextBox10)
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6}
            caja.Text = ""
        Next
        EstadoDetalle = 0
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    Private Sub IvaPredeterminado()
        Pantallas.IvaPredeterminado(TextBox12, TxtMoneda22, TxtMoneda23)
    End Sub

    ''' <summary>The note's lines, as MakeDataSet writes them and SentNotaCredito.NotaCredito.insertar reads them.</summary>
    Private Sub MakeTable()
        detNotaCredito = New DataTable("detNotaCredito")
        detNotaCredito.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "precioventabruto", "precioventaneto", "precioventalista", "Exenta", "Gravada",
                                       "Iva", "PorIva", "PorDesc", "Descuento", "UltimoCosto", "Costopromedio", "Porcencomi"}
            detNotaCredito.Columns.Add(columna, GetType(String))
        Next
        detNotaCredito.Columns.Add("CodProducto", GetType(Long))
        detNotaCredito.Columns.Add("CodMoneda", GetType(Long))
        If myDataSet.Tables.Contains("detNotaCredito") Then myDataSet.Tables.Remove("detNotaCredito")
        myDataSet.Tables.Add(detNotaCredito)
    End Sub

    ''' <summary>
    ''' The line in the boxes goes to the table: a new line, or line Linea when one was taken back
    ''' (EstadoDetalle 2). Its discount and VAT are worked out from the product's rates (the price
    ''' holds its VAT: 1100 at 10 % holds 100).
    ''' </summary>
    Private Sub MakeDataSet()
        Dim fila As DataRow
        If EstadoDetalle = 2 AndAlso Linea > 0 AndAlso Linea <= detNotaCredito.Rows.Count Then
            fila = detNotaCredito.Rows(Linea - 1)
        Else
            fila = detNotaCredito.NewRow
            fila("Lin") = detNotaCredito.Rows.Count + 1
            detNotaCredito.Rows.Add(fila)
        End If
        Dim cantidad As Decimal = Val0(TxtMoneda3.Text)
        Dim precio As Decimal = Val0(TxtMoneda4.Text)
        Dim gravada As Decimal = Val0(TxtMoneda6.Text)
        Dim descuento As Decimal = Math.Round(cantidad * precio * Val0(TxtMoneda21.Text) / 100, CInt(CANDECIMALESIMPORTE))
        fila("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
        fila("CodMoneda") = Val(TextBox10.Tag)
        fila("Codigo") = TextBox9.Text.Trim
        fila("Descripcion") = TextBox10.Text
        fila("Cantidad") = TxtMoneda3.Text
        fila("precioventabruto") = TxtMoneda4.Text
        fila("precioventaneto") = CStr(precio - precio * Val0(TxtMoneda21.Text) / 100)
        fila("precioventalista") = CStr(If(precioventalista = 0, precio, precioventalista))
        fila("Exenta") = CStr(Val0(TxtMoneda5.Text))
        fila("Gravada") = CStr(gravada)
        fila("Iva") = CStr(gravada * Val0(TxtMoneda19.Text) / (100 + Val0(TxtMoneda19.Text)))
        fila("PorIva") = CStr(Val0(TxtMoneda19.Text))
        fila("PorDesc") = CStr(Val0(TxtMoneda21.Text))
        fila("Descuento") = CStr(descuento)
        fila("UltimoCosto") = CStr(Val0(TxtMoneda18.Text))
        fila("Costopromedio") = CStr(Val0(TxtMoneda27.Text))
        fila("Porcencomi") = CStr(porcomiventa)
        EstadoDetalle = 0
    End Sub

    ''' <summary>A box's amount; 0 when it is empty.</summary>
    Private Shared Function Val0(ByVal texto As String) As Decimal
        Dim valor As Decimal
        Decimal.TryParse(texto, valor)
        Return valor
    End Function

    ''' <summary>The line in the boxes into the grid, when it has a product and a quantity; the totals again.</summary>
    Private Function AgregarDetalle() As Boolean
        If Falta(TextBox9.Text.Trim = "", "Ingrese el Producto", TextBox9, Val0(TxtMoneda3.Text) <= 0, "Ingrese la cantidad", TxtMoneda3) Then
            txtFocus.Text = "nolimpiar"
            Return False
        End If
        MakeDataSet()
        MakeDataStyle()
        MakeTotales()
        dgDetalle.DataSource = detNotaCredito
        dgDetalle.CurrentCell = New DataGridCell(detNotaCredito.Rows.Count - 1, 0)
        TextBox6.ReadOnly = True
        TxtMoneda1.ReadOnly = True
        GroupBox2.Enabled = False
        Return True
    End Function

    ''' <summary>Line Linea of the grid back into the boxes; the next MakeDataSet writes over it.</summary>
    Private Sub CargarLinea()
        Dim fila As DataRow = detNotaCredito.Rows(Linea - 1)
        TextBox9.Tag = fila("CodProducto")
        TextBox9.Text = fila("Codigo")
        TextBox10.Text = fila("Descripcion")
        TextBox10.Tag = fila("CodMoneda")
        TxtMoneda3.TextoText(fila("Cantidad"))
        TxtMoneda4.TextoText(fila("precioventabruto"))
        TxtMoneda5.TextoText(fila("Exenta"))
        TxtMoneda6.TextoText(fila("Gravada"))
        TxtMoneda18.TextoText(fila("UltimoCosto"))
        TxtMoneda19.TextoText(fila("PorIva"))
        TxtMoneda21.TextoText(fila("PorDesc"))
        TxtMoneda27.TextoText(fila("Costopromedio"))
        EstadoDetalle = 2
        TextBox9.Focus()
    End Sub

    ''' <summary>The grid's columns: line, product, description, quantity, price, exempt and taxed amounts.</summary>
    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detNotaCredito"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False
        For Each columna As String() In {({"Lin", "N°", "25"}), ({"Codigo", "Producto", "150"}), ({"Descripcion", "", CStr(Math.Max(100, Width - 745))}),
                                         ({"Cantidad", "Cantidad", "100"}), ({"precioventabruto", "Precio", "100"}), ({"Exenta", "Exenta", "100"}), ({"Gravada", "Gravada", "100"})}
            Dim estiloColumna As New DataGridTextBoxColumn
            estiloColumna.MappingName = columna(0)
            estiloColumna.HeaderText = columna(1)
            estiloColumna.Width = CInt(columna(2))
            If columna(1) <> "" AndAlso columna(0) <> "Lin" AndAlso columna(0) <> "Codigo" Then estiloColumna.Alignment = HorizontalAlignment.Right
            estilo.GridColumnStyles.Add(estiloColumna)
        Next
        estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    ''' <summary>The frame around the line's box that has the focus (Pantallas.Marco).</summary>
    Private Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Marco(Me, CType(a, Control), Mostrar)
    End Sub

    ''' <summary>A new note: today's date, this branch, the default currency and VAT; its lines empty.</summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        MakeTable()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TextBox11.Tag = SucCodigo
        TextBox11.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label30.Text = SucDescripcion
        TextBox5.Text = Now.ToString("dd/MM/yyyy")
        MonedaPredeterminadaDetalle()
        If CALCIVA = 1 Then IvaPredeterminado()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    ''' <summary>The note on screen opens to change, unless it is void.</summary>
    Private Sub Modificar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If chkAnulado.Checked Then
            Mensaje("La Nota de Crédito está anulada")
            Exit Sub
        End If
        DeshabilitarBotones()
        cmdGrabar.Text = "&GrabarMod."
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Saves the note on screen (a new one, applied then to the customer's account, or the change
    ''' that Modificar allowed) and offers its printing. The first missing field stops it.
    ''' </summary>
    Private Sub Grabar()
        If Falta(Val(TextBox2.Tag) = 0, "Ingrese un Cliente", TextBox2, Val(TextBox3.Tag) = 0, "Ingrese un Comprobante", TextBox3,
                 TextBox4.Text.Trim = "", "Ingrese un Número", TextBox4, Not IsDate(TextBox5.Text), "Ingrese una fecha", TextBox5,
                 Val(TextBox6.Tag) = 0, "Ingrese una Moneda", TextBox6, Val0(TxtMoneda1.Text) = 0, "Ingrese una Cotizacion", TxtMoneda1,
                 detNotaCredito.Rows.Count = 0, "El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle", TextBox9) Then Exit Sub
        MakeTotales()
        Dim gravada As String = CStr(TxtMoneda8.Tag), iva As String = CStr(TxtMoneda11.Tag)
        If cmdGrabar.Text = "&GrabarMod." Then
            If Not sentNotaCredito.Modificar(CLng(TextBox1.Text), CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox11.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text.Trim,
                                             CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, gravada, iva,
                                             TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, CStr(existeVenta), TxtMoneda17.TxtMonedaBase, detNotaCredito,
                                             CLng(Val(TextBox13.Tag)), NroTimbrado) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
        Else
            TextBox1.Text = CStr(sentNotaCredito.insertar(CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox11.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text.Trim,
                                                          CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, gravada, iva,
                                                          TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, CStr(existeVenta), TxtMoneda17.TxtMonedaBase, detNotaCredito,
                                                          IpMaquina, CLng(Val(TextBox13.Tag)), NroTimbrado, PuntoExpedicion, serie, inicioValidezTimbrado, IpMaquinaSuc))
            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            Aplicacion()
        End If
        Mensaje("Registro grabado correctamente")
        ImprimirComprobante()
        CargarDatos = True
        HabilitarBotones()
        cmdGrabar.Text = "&Grabar"
    End Sub

    Private Sub Cancelar()
        Limpiar()
        LimpiarDetalle()
        MakeTable()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        HabilitarBotones()
    End Sub

    ''' <summary>Deletes the note on screen; its lines leave the branch's stock again.</summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If MsgBox("Desea eliminar el Comprobante", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        If sentNotaCredito.eliminar(CLng(TextBox1.Text), CLng(Val(TextBox11.Tag)), detNotaCredito, EmpCodigo, CLng(Val(TextBox3.Tag)), TextBox4.Text.Trim, CStr(TextBox6.Tag),
                                    TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, CStr(TextBox2.Tag), CStr(UsuCodigo), TxtMoneda12.TxtMonedaBase) Then
            Mensaje("Registro eliminado correctamente")
            CargarDatos = True
            Cancelar()
        Else
            Mensaje("El registro no se ha eliminado")
        End If
    End Sub

    Private Sub Primero()
        Mover(0, False)
    End Sub

    Private Sub Anterior()
        Mover(-1, True)
    End Sub

    Private Sub Siguiente()
        Mover(1, True)
    End Sub

    Private Sub Ultimo()
        Mover(-1, False)
    End Sub

    ''' <summary>
    ''' Moves through the branch's notes (read again after a save or a delete): by paso when
    ''' relativo, else to the first (0) or the last (-1); the note reached is shown with its lines.
    ''' </summary>
    Private Sub Mover(ByVal paso As Integer, ByVal relativo As Boolean)
        If CargarDatos Then
            dsRecorrer = sentNotaCredito.DsRecorrerCodigo(EmpCodigo, SucCodigo)
            CargarDatos = False
        End If
        Dim lista As BindingManagerBase = BindingContext(dsRecorrer, "Table")
        lista.Position = If(relativo, lista.Position + paso, If(paso < 0, lista.Count - 1, 0))
        If lista.Count = 0 Then Exit Sub
        TextBox1.Text = CStr(CType(lista.Current, DataRowView)("CODDEVOLUCION"))
        AsignarDataBindsBuscar(CLng(TextBox1.Text))
    End Sub

End Class
End Namespace
