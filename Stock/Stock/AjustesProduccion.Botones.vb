' Loads one stock adjustment and shows it on this form, and handles its toolbar buttons, lookup
' keys and ticket printing. AsignarDataBinds and AsignarDataBindsBuscar read the header row for
' the code in TextBox1 into dtDescripcion and bind it to the controls. They then run the
' binding-cleanup pair, load the detail lines and mark any chicken or hen production that refers
' to the adjustment. DecimalMoneda and MonedaCotizacion work on the currency in TextBox6.Tag and
' set the Candecimales value that printing reuses. The KeyPress handlers share one pattern: Enter
' moves focus along a fixed chain, and an asterisk opens a search that fills the box's Tag, its
' Text and a label.
Namespace Stock
Partial Public Class AjustesProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters. TextBox1 is bound first so that its text holds the current code
    ''' before dtDescripcion is reloaded from it. DecimalMoneda runs after TextBox6's bindings are
    ''' added and before the rate bindings. TextoSQL and CargarDetalle run only after the second
    ''' LimpiarDatabinds/LimpiarDatabindsMoneda pair.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        ' TextBox1 takes CODAJUSTE from the current dtCodigo row. Its text then drives the
        ' description query, the production checks and printing.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODAJUSTE"))
        ' dtDescripcion must already hold a table here, because Rows.Clear is called on it before
        ' the variable is replaced on the next line.
        dtDescripcion.Rows.Clear()
        ' Val turns non-numeric or empty text into 0. For example, text "" queries code 0 and text
        ' "57" queries code 57.
        dtDescripcion = sentAjustesProduccion.DsRecorrerDescripcion(Val(TextBox1.Text))
        ' Tag carries the internal code and Text carries the number the user sees. Other methods,
        ' such as ImprimirComprobante, read Tag.
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCLOTE"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTE"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCLOTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' Label89 gets FECHAGRABACION below. Label91 is made visible with it.
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        ' DecimalMoneda looks up DECIMALES for TextBox6.Tag, so it relies on the currency bindings
        ' just added. It also sets the decimal places of TxtMoneda1 and TxtMoneda2 before they
        ' receive the rates.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        ' TIPOAJUSTE drives only RadioButton1. When that leaves RadioButton1 unchecked,
        ' RadioButton2 is checked explicitly so that one of the pair shows the adjustment type.
        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOAJUSTE"))
        If RadioButton1.Checked Then
        Else
            RadioButton2.Checked = True
        End If
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        ' Each rate box is passed its own current text. TxtMoneda12 is not bound in this method,
        ' so whatever it already shows is passed.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
        ' The adjustment type is locked once a saved record is on screen.
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        ' A count above zero means at least one PRODUCCIONPOLLODETALLE row refers to this
        ' adjustment. For example, code 57 builds the condition text "CODAJUSTE = 57---".
        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLODETALLE", "CODAJUSTE = " & Val(TextBox1.Text) & "---", TextBox1.Text, EmpCodigo) > 0 Then
            ' The join returns NUMPRODUCCION of the chicken production whose detail row has this
            ' CODAJUSTE. The checkbox then reads "Producción Nº " followed by that number and is
            ' checked.
            FlatCheckBox1.Text = "Producción Nº " + funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODAJUSTE", TextBox1.Text, EmpCodigo)
            FlatCheckBox1.Checked = True
        Else
            FlatCheckBox1.Text = "Sin Producción"
            FlatCheckBox1.Checked = False
        End If
        ' The same test as above, run against the hen production tables. It sets FlatCheckBox2 on
        ' its own, so both checkboxes can be checked for one adjustment.
        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINADETALLE", "CODAJUSTE = " & Val(TextBox1.Text) & "---", TextBox1.Text, EmpCodigo) > 0 Then
            FlatCheckBox2.Text = "Producción Gallina Nº " + funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODAJUSTE", TextBox1.Text, EmpCodigo)
            FlatCheckBox2.Checked = True
        Else
            FlatCheckBox2.Text = "Sin Producción Gallina"
            FlatCheckBox2.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Does the same loading as AsignarDataBinds, except that TextBox1 is not bound to dtCodigo.
    ''' The code already in TextBox1's text, for example one placed there by a search, decides which
    ''' adjustment is loaded.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustesProduccion.DsRecorrerDescripcion(Val(TextBox1.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCLOTE"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCLOTE"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCLOTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOAJUSTE"))
        If RadioButton1.Checked Then
        Else
            RadioButton2.Checked = True
        End If
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLODETALLE", "CODAJUSTE = " & Val(TextBox1.Text) & "---", TextBox1.Text, EmpCodigo) > 0 Then
            FlatCheckBox1.Text = "Producción Nº " + funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODAJUSTE", TextBox1.Text, EmpCodigo)
            FlatCheckBox1.Checked = True
        Else
            FlatCheckBox1.Text = "Sin Producción"
            FlatCheckBox1.Checked = False
        End If
        If funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINADETALLE", "CODAJUSTE = " & Val(TextBox1.Text) & "---", TextBox1.Text, EmpCodigo) > 0 Then
            FlatCheckBox2.Text = "Producción Gallina Nº " + funcion.Descripcion_Tabla("P.NUMPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "PD.CODAJUSTE", TextBox1.Text, EmpCodigo)
            FlatCheckBox2.Checked = True
        Else
            FlatCheckBox2.Text = "Sin Producción Gallina"
            FlatCheckBox2.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Finds a printer for this receipt type and machine, first under the parent branch of the
    ''' warehouse in TextBox2.Tag and then under the login branch SucCodigo. It prints only when
    ''' that printer is valid and ULTIMO is above zero for one of the two branches.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim sucPertenece As String
        ' "0" from this lookup means the warehouse has no parent branch. In that case the
        ' branch-specific printer lookup is skipped.
        sucPertenece = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        If sucPertenece <> "0" Then
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & sucPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        Else
            nomImpresora = "0"
        End If
        ' Falls back to the login branch when the parent branch gave no printer or the warehouse
        ' has none.
        If nomImpresora = "0" Then
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        End If
        ' An empty name ends the method here without any message, so nothing is printed.
        If nomImpresora <> "" Then
            Dim pd As New Printing.PrintDocument
            pd.PrinterSettings.PrinterName = nomImpresora

            ' IsValid is false when no installed printer has the configured name. Clearing
            ' nomImpresora then routes the code to the "not printed" message below.
            If pd.PrinterSettings.IsValid = False Then
                Call Mensaje("La impresora especificada no es válida", WinPopup1)
                nomImpresora = ""
            End If

            pd.Dispose()

            If nomImpresora <> "" Then
                ' Both branches are checked. When sucPertenece is "0", the first lookup searches
                ' CODSUCURSAL = 0 and only the login-branch ULTIMO can allow printing.
                If funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & sucPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) > 0 Or funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) > 0 Then
                    Call Mensaje("Imprimiendo comprobante", WinPopup1)
                    ' Candecimales comes from the last DecimalMoneda run, so the ticket uses the
                    ' decimal places of the currency last loaded.
                    informe.ImprimirTiketTmuAjustes(nomImpresora, Val(TextBox1.Text), SucCodigo, Candecimales, EmpCodigo, UsuCodigo)
                Else
                    Call Mensaje("Comprobante no impreso", WinPopup1)
                End If
            Else
                Call Mensaje("Comprobante no impreso", WinPopup1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the currency box from the first row that Predeterminado returns and then fetches its
    ''' rates. If no row exists, Rows(0) throws, and the Catch shows a message and cancels the edit.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables.Item("Table")
            TextBox6.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0)("DESMONEDA")
            Call MonedaCotizacion()
        Catch
            Call Mensaje("No existe moneda predeterminada", WinPopup1)
            Call Cancelar()
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Rate boxes 1 and 2 take their decimal places from the company setting DecimalPrincipal.
    ''' Amount boxes 4, 6 and 12 take theirs from the DECIMALES column of the selected currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only the exact text "0" gives zero decimals. Any other DECIMALES value gives
        ' CANDECIMALESIMPORTE, and that value is also stored in Candecimales for printing.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub
    ''' <summary>
    ''' Copies both sale rates of the currency in TextBox6.Tag for Fecha1's date. Each rate is bound
    ''' from the first row of ds2 and the binding is cleared straight away. Errors are swallowed,
    ''' but the Finally block still checks the boxes.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds2 As New DataSet
            DecimalMoneda()
            ds2 = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' The binding path "Table.Cotizacion1venta" reads the named column of the table called
            ' Table in ds2.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds2, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds2, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' The warning appears when either rate shows "0". That covers a stored zero rate, and
            ' also a failed fetch if the box already showed 0.
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Call Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same bind-and-clear copy for the product's currency in TextBox10.Tag, but loads
    ''' only the first sale rate into TxtMoneda15. It has no Try, so a failed query reaches the
    ''' caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim ds2 As New DataSet
        ds2 = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds2, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES text is converted to Boolean here. "0" converts to False and gives zero
        ' decimals, and any other number converts to True and gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' The toolbar handlers only forward each click to the matching record action of the form.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub
#Region "Graba detalle"
    ''' <summary>
    ''' Sets the marker text "linea" and then moves focus to txtFocus. TextBox7's Enter also focuses
    ''' txtFocus but sets no text, so the two paths differ only by this marker.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        Call EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Borrar1 and Borrar2, like Volcar1 and Volcar2, form hover pairs. Moving over the normal
    ''' control shows its hover twin, and leaving the twin restores the normal one.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Only Borrar2 and Volcar2 have Click handlers, so deleting or adding a line works only
    ''' through the hover control that is showing.
    ''' </summary>
    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Enter (character 13) moves focus to txtFocus. An asterisk (character 42) opens the concept
    ''' search. A null character is swallowed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            Call txtFocus.Focus()
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' "0" in the key means the search was closed without a choice, and the current concept
            ' is kept.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            Else
            End If
            ' Marks the asterisk as handled so that it is not typed into the box.
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox5. An asterisk opens the warehouse search, which is limited to
    ''' branches with TIPO = 1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            Call TextBox5.Focus()
        End If

        If KeyAscii = 42 Then
            ' Users at level 1 can pick any warehouse. Other users see only warehouses whose
            ' parent branch is their login branch SucCodigo.
            If UsuNivel = 1 Then
                Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", "TIPO = 1 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            Else
                Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", "TIPO = 1 AND CODSUCURSALPERTENECE = " & SucCodigo & " AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            End If
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label1.Text = MdBuscador.Campo_descripcion_tablas
            Else

            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to Textbox4. An asterisk opens the search over TIPOCOMPROBANTE, and the
    ''' chosen code goes into Tag, which printing later reads.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = Keys.Enter Then
            Call Textbox4.Focus()
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            Else
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' 13 is the same carriage-return value that the other handlers compare against Keys.Enter.
        ' It continues the focus chain TextBox3, Textbox4, Fecha1, TextBox7.
        If KeyAscii = 13 Then
            Call Fecha1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus from the date to TextBox7. A null character is swallowed, and all other
    ''' keys reach the date control unchanged.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            Call TextBox7.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An asterisk opens the product search only while cmdGrabar is enabled. The asterisk is
    ''' swallowed in every case, so it never reaches the box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                ' The shown description is the trimmed product name. When CUENTAMERCADERIA is set,
                ' the account number and name are added after it. Only active products are listed,
                ' with their original code and entry date shown as extra columns.
                Call MdBuscador.Buscar_Tabla("PRODUCTOS", "CASE WHEN CUENTAMERCADERIA IS NULL THEN RTRIM(DESPRODUCTO) ELSE RTRIM(DESPRODUCTO) + '                       Cta: ' + isnull(RTRIM((SELECT ISNULL(NUMPLANCUENTA + ' - ' + DESPLANCUENTA,'') FROM PLANCUENTAS WHERE CODPLANCUENTA = CUENTAMERCADERIA)),'') END", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                ' Here the key is compared with the number 0, while the other searches compare it
                ' with the text "0". In both forms a key of zero leaves the product boxes
                ' unchanged.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    TextBox9.Text = MdBuscador.Campo_numero_tablas
                    TextBox10.Text = MdBuscador.Campo_descripcion_tablas
                Else
                End If
            End If
            e.Handled = True
        End If

        ' Enter moves focus from the product code to TxtMoneda3.
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            Call TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region
End Class
End Namespace
