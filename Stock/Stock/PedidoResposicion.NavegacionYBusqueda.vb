' Drives the replenishment-order screen: looking up an order, binding its header fields, loading
' its detail lines into the grid, stepping through records, and filtering keys typed into its
' entry boxes. Buscar opens a lookup over orders (ESTADISTICO) joined to either suppliers or
' laboratories, depending on CheckBox1, and leaves the chosen key in TextBox1.Tag.
' AsignarDataBindsBuscarCodigo then rebinds the header controls to a freshly fetched DsMover, and
' AsignarDataBindsDetalle rebuilds detConci from that order's rows and binds it to dgDetalle.
' Siguiente, Anterior and Ultimo move the "Table" position of ds and rebind through
' AsignarDataBinds. Several methods share detConci, dtDetalle, EstadoDetalle,
' EstadoDetalleModificado, LineaModificada, acumulado and cant.
Imports System.Data.SqlClient
Imports Stock.Configuracion
Imports Stock.BD
Imports Stock.Reportes
Imports Stock.SentPedidos
Imports Stock.SentProducto


Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the detail lines of the order whose key is in TextBox1.Tag. Each fetched row is copied
    ''' into the entry controls, and makedataset is called while those controls hold that row's
    ''' values. The loop runs once per row of dtDetalle. detConci is emptied first, so the grid only
    ''' ever shows lines built during this pass.
    ''' </summary>
    Private Sub AsignarDataBindsDetalle()
        Dim i As Integer
        Dim tipoProv As String
        Dim cli As Decimal
        Dim j As Integer

        dtDetalle.Rows.Clear() 'limpiamos el datatable dtdetalle
        CheckBox5.Checked = False

        ' Resets EstadoDetalle to 0 so a freshly loaded order is not treated as being in the
        ' line-matching state that agregarDetalle checks for (EstadoDetalle = 2).
        EstadoDetalle = 0
        Try

            ' The quantity columns are read by the names "1" to "10", "31", "32" and "13". If any
            ' of them holds DBNull, CDec throws and the loop stops at that row. The Catch shows
            ' the error, and the Finally still binds whatever detConci holds by then.
            dtDetalle = SentEstadistico.DsRecorrerDetalleEstadistico(TextBox1.Tag)
            detConci.Rows.Clear()
            For i = 0 To dtDetalle.Rows.Count - 1

                ' acumulado is zeroed before every row, so no running value carries over from the
                ' previous line.
                acumulado = 0

                ' After the loop, Boleta holds the CODESTADISTICO of the last row processed.
                Boleta = dtDetalle.Rows(i).Item("CODESTADISTICO")
                TextBox3.Text = dtDetalle.Rows(i).Item("CODIGOBARRA")
                TextBox3.Tag = dtDetalle.Rows(i).Item("CODPRODUCTO")
                TextBox4.Text = dtDetalle.Rows(i).Item("DESPRODUCTO")
                TxtMoneda4.Text = CDec(dtDetalle.Rows(i).Item("1"))
                TxtMoneda5.Text = CDec(dtDetalle.Rows(i).Item("2"))
                TxtMoneda6.Text = CDec(dtDetalle.Rows(i).Item("3"))
                TxtMoneda7.Text = CDec(dtDetalle.Rows(i).Item("4"))
                TxtMoneda8.Text = CDec(dtDetalle.Rows(i).Item("5"))
                TxtMoneda9.Text = CDec(dtDetalle.Rows(i).Item("6"))
                TxtMoneda10.Text = CDec(dtDetalle.Rows(i).Item("7"))
                TxtMoneda11.Text = CDec(dtDetalle.Rows(i).Item("8"))
                TxtMoneda12.Text = CDec(dtDetalle.Rows(i).Item("9"))
                TxtMoneda13.Text = CDec(dtDetalle.Rows(i).Item("10"))
                TxtMoneda14.Text = CDec(dtDetalle.Rows(i).Item("31"))
                TxtMoneda15.Text = CDec(dtDetalle.Rows(i).Item("32"))
                TxtMoneda16.Text = CDec(dtDetalle.Rows(i).Item("TOTALPEDIDO"))
                TxtMoneda3.Text = CDec(dtDetalle.Rows(i).Item("13"))
                tipoProv = dtDetalle.Rows(i).Item("CONFIRMADO")
                conciliar = dtDetalle.Rows(i).Item("CONFIRMADO")
                ' CheckBox5 mirrors the CONFIRMADO flag of the current row. Once the loop ends it
                ' shows the last row's flag, or stays unchecked when the order has no rows.
                If conciliar = False Then
                    CheckBox5.Checked = False
                Else
                    CheckBox5.Checked = True
                End If

                ' Passes each amount box its own text through TextoSQL after all the values are
                ' set and before makedataset runs for this row.
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                TxtMoneda15.TextoSQL(TxtMoneda15.Text)
                TxtMoneda16.TextoSQL(TxtMoneda16.Text)


                makedataset()

            Next


        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs whether or not the loop failed. The table style is applied before the data
            ' source is set. With no pending edit (EstadoDetalleModificado = 0), the cursor goes
            ' to the first cell and focus moves to the save button. Otherwise it returns to the
            ' edited line: for LineaModificada = 3, grid row 2 is selected and the current cell
            ' then moves to row 3.
            Dim celda2 As DataGridCell
            Dim LineaSeleccionada1 As Integer
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = detConci
                If EstadoDetalleModificado = 0 Then
                    LineaSeleccionada1 = detConci.Rows.Count - 1
                    celda2 = New DataGridCell(0, 0)
                    Me.dgDetalle.CurrentCell = celda2

                    Me.cmdGrabar.Focus()
                Else

                    Dim c As DataGridCell
                    Dim LineaSeleccionada As Integer
                    LineaSeleccionada = LineaModificada

                    c = New DataGridCell(LineaSeleccionada - 1, 0)
                    dgDetalle.CurrentCell = c
                    dgDetalle.Select(LineaSeleccionada - 1)
                    c = New DataGridCell(LineaModificada, 0)
                    dgDetalle.CurrentCell = c
                End If
            Else
                ' When the order has no detail rows, both the styles and the data source are
                ' cleared, so no lines from a previously shown order stay visible.
                dgDetalle.TableStyles.Clear()

                dgDetalle.DataSource = Nothing
            End If


        End Try


    End Sub

    ''' <summary>
    ''' Removes the header bindings before AsignarDataBindsBuscarCodigo adds new ones. WinForms
    ''' throws if a second binding is added to the same property of a control.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox6.DataBindings.Clear()
        Label22.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox7.DataBindings.Clear()


    End Sub


    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Ultimo()

    End Sub

    ''' <summary>
    ''' Moves to the last row of ds "Table" and rebinds. EstadoDetalle is reset and VerificarDatos
    ''' runs before the position changes.
    ''' </summary>
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)

    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Siguiente()

    End Sub

    ''' <summary>
    ''' Steps forward one record. The binding manager keeps Position inside the row range, so at the
    ''' last row the position stays where it is, but AsignarDataBinds still runs.
    ''' </summary>
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()



        Dim c As BindingManagerBase = Me.BindingContext(ds, "Table")

        c.Position += 1

        AsignarDataBinds(ds)


    End Sub

    ''' <summary>
    ''' Steps back one record, following the same order of steps as Siguiente. At the first row the
    ''' position stays at 0.
    ''' </summary>
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()

        Dim c As BindingManagerBase = Me.BindingContext(ds, "Table")
        c.Position -= 1
        AsignarDataBinds(ds)


    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()

    End Sub

    Private Sub cmdBuscarCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarCodigo.Click
        Buscar()


    End Sub

    ''' <summary>
    ''' Both branches build the lookup the same way and differ only in the joined table, the
    ''' description shown and the TIPOPROVEEDOR value (0 for supplier, 1 for laboratory). The
    ''' description appends the order date (FP) and the statistics date (FE), formatted with SQL
    ''' Server style 103 (dd/mm/yyyy). tipoproveedor is set to match, so the later fetch asks for
    ''' the same kind of order.
    ''' </summary>
    Public Sub Buscar()
        If CheckBox1.Checked = False Then
            Buscar_Tabla("ESTADISTICO E INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = E.CODPROVEEDOR", " RTRIM(P.NUMPROVEEDOR)+ ' ' + RTRIM(P.NOMBRE)+ ' ' + RTRIM(APELLIDO) + ' FP- ' + CONVERT(VARCHAR(10),FECHAPEDIDO,103) + ' FE- ' + CONVERT(VARCHAR(10),FECHAESTADISTICO,103) ", "CAST(CODESTADISTICO AS VARCHAR(5))", "NUMESTADISTICO", "Buscar Pedido por Proveedor", "TIPOPROVEEDOR = 0 AND P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            tipoproveedor = 0
        Else
            Buscar_Tabla("ESTADISTICO E INNER JOIN LABORATORIO L ON L.CODLABORATORIO = E.CODPROVEEDOR", " RTRIM(L.NUMLABORATORIO)+ ' ' + RTRIM(L.DESLABORATORIO) + ' FP- ' + CONVERT(VARCHAR(10),FECHAPEDIDO,103) + ' FE- ' +  CONVERT(VARCHAR(10),FECHAESTADISTICO,103) ", "CAST(CODESTADISTICO AS VARCHAR(5))", "NUMESTADISTICO", "Buscar Pedido por Laboratorio", "TIPOPROVEEDOR = 1 AND L.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            tipoproveedor = 1
        End If
        ' A key of 0 means nothing was picked in the lookup. The order key and number are then
        ' cleared, but the rebinding below still runs with key 0.
        If MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Tag = 0
            TextBox1.Text = ""
        Else
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
        End If
        AsignarDataBindsBuscarCodigo(TextBox1.Tag, tipoproveedor)


    End Sub


    ''' <summary>
    ''' Replaces DsMover with the order header fetched for this key, company and provider kind, then
    ''' rebinds the header controls to its "Table" columns. The old bindings must be cleared first.
    ''' </summary>
    Private Sub AsignarDataBindsBuscarCodigo(ByVal parametro_busqueda As Long, ByVal tipoproveedor As String)

        LimpiarDatabinds()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = SentEstadistico.DsRecorrerDescripcionConfirmacion(Val(parametro_busqueda), Principal.EmpCodigo, tipoproveedor)

        TextBox6.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPROVEEDOR"))
        TextBox6.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPROVEEDOR"))
        Label22.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPROVEEDOR"))
        ' Binding TextBox1.Tag to CODESTADISTICO is what later feeds AsignarDataBindsDetalle its
        ' order key, so the detail load must come after this binding.
        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODESTADISTICO"))
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMESTADISTICO"))
        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAPEDIDO"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAESTADISTICO"))
        ' Removes surrounding spaces from the values the bindings just placed in the number and
        ' date boxes.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox7.Text = TextBox7.Text.Trim

        ' Keeps CheckBox1 in step with the kind of order loaded, so TextBox6 validation and the
        ' next search use the matching table (laboratory when checked, supplier when not).
        If tipoproveedor = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If
        AsignarDataBindsDetalle()

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

    End Sub

    ''' <summary>
    ''' Date entry filter. Only '/', digits, Backspace and Enter are accepted, and Enter moves on to
    ''' TextBox3. Any other key is rejected and the box is refilled with funFecha(). Before a digit
    ''' is inserted, a '/' is appended when the trimmed text is 2 or 5 characters long. For example,
    ''' typing 1, 5, 0, 3, 2 gives "15/03/2".
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Busqueda As Object
        Busqueda = "/0123456789" & Chr(8) & Chr(13)
        If InStr(Busqueda, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            KeyAscii = 0
            TextBox7.Text = funFecha()
        End If

        If KeyAscii >= 48 And KeyAscii <= 57 Then

            If TextBox7.Text.Trim.Length = 2 Or TextBox7.Text.Trim.Length = 5 Then
                TextBox7.AppendText("/")
            End If
        End If



        ' Marking the event handled keeps the rejected character out of the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Prints through Imprimir.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Imprimir()

    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged
        If FlatCheckBox1.Checked Then
            habilitar_checkbox()
        End If


    End Sub

    ''' <summary>
    ''' Marks every detail line as confirmed and highlights every grid row, so the selection matches
    ''' CONFIRMAR. Setting FlatCheckBox2 to False raises its CheckedChanged event, but that handler
    ''' only acts when the box is checked, so the two boxes do not call each other in a loop.
    ''' acumulado and cant are zeroed.
    ''' </summary>
    Private Sub habilitar_checkbox()
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = False
        Dim i As Integer
        For i = 0 To detConci.Rows.Count - 1
            detConci.Rows(i).Item("CONFIRMAR") = True
        Next
        acumulado = 0
        cant = 0
        For i = 0 To detConci.Rows.Count - 1
            If detConci.Rows(i).Item("CONFIRMAR") = True Then
                dgDetalle.Select(i)
            Else
                dgDetalle.UnSelect(i)
            End If
        Next
    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub
    ''' <summary>
    ''' The mirror of habilitar_checkbox: it clears CONFIRMAR on every line, unselects every grid
    ''' row and zeroes acumulado and cant.
    ''' </summary>
    Private Sub desabilitar_checkbox()
        FlatCheckBox1.Checked = False
        FlatCheckBox2.Checked = True
        Dim i As Integer
        For i = 0 To detConci.Rows.Count - 1
            detConci.Rows(i).Item("CONFIRMAR") = False
        Next
        acumulado = 0
        cant = 0
        For i = 0 To detConci.Rows.Count - 1
            If detConci.Rows(i).Item("CONFIRMAR") = True Then
                dgDetalle.Select(i)
            Else
                dgDetalle.UnSelect(i)
            End If
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.CheckedChanged
        If FlatCheckBox2.Checked Then
            desabilitar_checkbox()
        End If

    End Sub

    Private Sub TextBox9_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtFocus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub


    ''' <summary>
    ''' Gives txtFocus a different action depending on its text. With "linea", the text is switched
    ''' to "agregarNuevoDetalle()" before agregarDetalle runs. That makes the second test also true,
    ''' so the entry boxes are cleared straight after the line is added. The text keeps that value,
    ''' so later focus events only clear the boxes. "nolimpiar" just moves focus to the barcode box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then

            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox3.Focus()

        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox3.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then

            TextBox3.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Clears the line-entry controls and puts the cursor in the first amount box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()

        LimpiarDetalle()
        TxtMoneda4.Focus()

    End Sub

    ''' <summary>
    ''' Brings Volcar1 and Borrar1 in front of Volcar2 and Borrar2, then empties every amount box
    ''' (TxtMoneda61 included) and the product fields. TextBox3.Tag is set to 0 so no product key is
    ''' left over from the previous line.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()

        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda61.Text = ""
        TxtMoneda16.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0
        TextBox4.Text = ""
        limpiartxt()
    End Sub

    ''' <summary>
    ''' Adds the line typed in the entry controls. A product barcode must be present first. The
    ''' search loop only does anything when EstadoDetalle is already 2: it then finds the detConci
    ''' row with the same barcode and product key and stores the value of that grid row's first
    ''' column in Linea. Afterwards the grid is rebuilt, the entry boxes are cleared, and the cursor
    ''' is placed using the same rules as the Finally block of AsignarDataBindsDetalle.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim imp As Decimal
        Dim cantidad As Decimal

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Producto")
            TextBox3.Focus()
        Else

            Dim i As Long
            Dim cantidadreposicion As Decimal

            For i = 1 To detConci.Rows.Count
                If EstadoDetalle = 2 Then
                    If detConci.Rows(i - 1).Item("CODIGOBARRA") = TextBox3.Text And detConci.Rows(i - 1).Item("CODPRODUCTO") = TextBox3.Tag Then

                        EstadoDetalle = 2
                        Linea = dgDetalle(i - 1, 0)

                    End If
                End If

            Next


            makedataset()

            MakeStyleDetalle()

            LimpiarDetalle()

            limpiartxt()


            ' This test counts dtDetalle, the rows loaded for the order, rather than detConci.
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = detConci
                If EstadoDetalleModificado = 0 Then

                    Dim LineaSeleccionada1 As Integer
                    Dim celda2 As DataGridCell
                    LineaSeleccionada1 = detConci.Rows.Count - 1
                    celda2 = New DataGridCell(0, 0)
                    Me.dgDetalle.CurrentCell = celda2

                    Me.cmdGrabar.Focus()
                Else

                    Dim c As DataGridCell
                    Dim LineaSeleccionada As Integer
                    LineaSeleccionada = LineaModificada

                    c = New DataGridCell(LineaSeleccionada - 1, 0)
                    dgDetalle.CurrentCell = c
                    dgDetalle.Select(LineaSeleccionada - 1)
                    c = New DataGridCell(LineaModificada, 0)
                    dgDetalle.CurrentCell = c

                End If

            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing


            End If
        End If

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox6_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub


    ''' <summary>
    ''' Looks up the typed number in LABORATORIO when CheckBox1 is checked, or in PROVEEDOR
    ''' otherwise. descripcion_rango fills Label22 and returns the text handed to Mensaje. The
    ''' internal key is then stored in Tag. An empty box leaves the Tag as it was.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        If CheckBox1.Checked = True Then
            Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label22, "NUMLABORATORIO", "LABORATORIO", "RTRIM(DESLABORATORIO)", Principal.EmpCodigo))


            If TextBox6.Text <> "" Then
                TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", TextBox6.Text, Principal.EmpCodigo)
            End If


        Else


            Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label22, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", Principal.EmpCodigo))

            If TextBox6.Text <> "" Then
                TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox6.Text, Principal.EmpCodigo)
            End If


        End If

    End Sub

    ''' <summary>
    ''' Accepts only characters found in Principal.StringCadena, and Enter moves to TextBox1. '*'
    ''' opens a supplier or laboratory lookup when the box is editable, but only if '*' is in
    ''' StringCadena, since otherwise KeyAscii is already 0. The key, number and description are
    ''' copied only when something was picked, and the '*' itself is never inserted.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 And TextBox6.ReadOnly = False Then
            If CheckBox1.Checked = True Then
                Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
            Else
                Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")

            End If

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label22.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click

    End Sub

    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub

    Private Sub TextBox2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub dgDetalle_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.MouseHover

    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    ''' <summary>
    ''' Accepts letters (including Spanish accented letters and ñ), digits, space, Backspace, Enter
    ''' and "/&amp;#@*". Enter moves on to TxtMoneda5.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Busqueda As Object
        Busqueda = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(Busqueda, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda5.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same character set as TxtMoneda4. Enter moves on to TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Busqueda As Object
        Busqueda = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(Busqueda, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda6.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same character set as TxtMoneda4. Enter moves on to TxtMoneda7, continuing the
    ''' chain through the amount boxes.
    ''' </summary>
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Busqueda As Object
        Busqueda = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(Busqueda, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda7.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
