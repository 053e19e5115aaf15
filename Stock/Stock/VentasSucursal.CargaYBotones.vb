' Loads one stored sale into the branch sales form and handles the form's buttons and keyboard
' navigation. AsignarDataBindsBuscar fetches the sale header into dsMoverVentas and pushes its
' columns into the header controls. It then calls CargarDetalle for the line items and
' CargaFacturaCobrar for the installments. Both of those read through the shared reader field dr,
' keyed by the number in TextBox1. The toolbar buttons hand off to form-level routines such as
' Grabar, Anular and Primero. The key handlers move focus along a fixed Enter chain and open
' search dialogs on '*', which return their pick through the MdBuscador fields.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework
Imports Funcion.Funcion
Imports Funcion.Configuracion

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the sale found by parametro_busqueda. The header comes from that key, but
    ''' CargarDetalle and CargaFacturaCobrar read TextBox1.Text, so header, lines and installments
    ''' match only when TextBox1 already holds the same key.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        ' The bindings left from a previous record are removed first, so the Add calls below do
        ' not add a second binding to the same property of a control.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        ' The previous dataset is released and emptied before the variable is pointed at the newly
        ' fetched one.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)

        ' "Table.NUMCLIENTE" binds to column NUMCLIENTE of the DataTable named "Table", the
        ' default name a data adapter gives the first table it fills. Paired controls take the
        ' visible number in Text and the internal code in Tag.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' These run between the currency bindings and the rest, so by then TextBox6 and its Tag
        ' already show the loaded sale's currency.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        lblremision.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        lblremision.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODREMISION"))

        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMFORCOBRO"))
        TextBox28.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODFORCOBRO"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESFORCOBRO"))

        ' The bindings are removed again once they have pushed the first row into the controls, so
        ' the values stay as plain text that the code below can reformat.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box gets its own text back through TextoSQL, so the box's formatting step
        ' runs on the value the binding left there.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

        'hago el calculo de las cuotas cargadas.
        cuentacuota = 0
        ' cuentacuota is zeroed just above and counts one per installment row read here. Three
        ' stored installments leave it at 3 and select RadioButton2, while none select
        ' RadioButton1.
        CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        ' The remission number read from the record gets a fixed prefix and bold red styling. With
        ' the binding already removed, the prefixed text is not overwritten by the data source.
        lblremision.Text = "REMISION  - Nº " + lblremision.Text
        lblremision.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        lblremision.ForeColor = Color.IndianRed
        lblremision.TextAlign = ContentAlignment.MiddleLeft
        ' These run last, after the header, lines and installments are on screen.
        Call IvaPredeterminado()
        Call saldocliente()
    End Sub

    ''' <summary>
    ''' Rebuilds the installment table for the sale in TextBox1. The input boxes are cleared and the
    ''' table created before the loop, so each row starts from empty fields.
    ''' </summary>
    Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet()
        ' dr is a form-level reader that CargarDetalle also uses, so each method closes it in its
        ' Finally block before the other opens a new one.
        dr = sentVentas.drfaccob(Val(TextBox1.Text))

        LimpiaFormaPago()
        MakeTableFpago()
        Try
            ' Each row passes through TxtMoneda16, TxtMoneda13 and TextBox25 before
            ' MakeDataSetCobranza is called, and LimpiaFormaPago empties them again for the next
            ' row.
            While dr.Read
                TxtMoneda16.Text = dr.Item("cuota")
                TxtMoneda13.Text = dr.Item("importe")
                TextBox25.Text = dr.Item("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' fechaPV keeps only the first installment's due date. Later rows still count but
                ' do not change it.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            ' The reader is closed and the grid style applied even if a row fails part way through
            ' the loop.
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the line-item table for the sale in TextBox1. Each reader row is copied into the
    ''' detail entry boxes, passed to MakeDataSet with its order line, and the boxes are cleared
    ''' again.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet()
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                ' Quantity and price are read back from the formatted boxes into Decimals, so the
                ' line amount is computed from the values as shown.
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))
                Dim pu As Decimal
                Dim cant As Decimal
                Dim gr As Decimal
                cant = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                pu = TxtMoneda4.Text
                ' A positive iva sends the line amount to TxtMoneda6 and zero to TxtMoneda5, and
                ' otherwise the reverse. For example, quantity 2 at price 15000 with iva 10 gives
                ' 30000 in TxtMoneda6 and 0 in TxtMoneda5.
                If dr.Item("iva") > 0 Then
                    gr = dr.Item("iva")
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(pu * cant)
                Else
                    TxtMoneda5.TextoSQL(pu * cant)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                ' The same DESC column is placed in three boxes.
                TxtMoneda29.TextoSQL(dr.Item("DESC"))
                TxtMoneda21.TextoSQL(dr.Item("DESC"))
                TxtMoneda17.TextoSQL(dr.Item("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr.Item("PORCENCOMI"))
                TextBox27.Text = dr.Item("SUCURSAL")
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()
                MakeDataSet(dr.Item("LINEAPEDIDO"))
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            ' When rows were loaded, the grid is bound and its current cell moved to the last row.
            ' With 5 rows that is cell (4, 0). With none, the styles and data source are removed
            ' so an empty grid shows no columns.
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim total As Integer
                    total = detVentas.Rows.Count - 1
                    Dim currentCell As New DataGridCell(total, 0)
                    dgDetalle.CurrentCell = currentCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                Dim s As String
                s = ex.ToString
                MsgBox(s)
            End Try
        End Try
        TextBox3.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
        TextBox2.Focus()
        TextBox2.Select()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    ''' <summary>
    ''' Asks for confirmation in a modal frmMensaje and saves only on Yes. The dialog is disposed on
    ''' both paths.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea Grabar esta Factura"
        msg.ShowDialog()
        msg.cmdNo.Focus()
        If msg.DialogResult = DialogResult.Yes Then
            Grabar()
            ' After a save, focus goes to NumericUpDown1 with its first character selected, but
            ' only if Panel1 is still enabled.
            If Panel1.Enabled = True Then
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If
        Else
            Me.cmdGrabar.Focus()
        End If
        msg.Dispose()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Volcar2 and Nuevo2_Click differ only in the text put into txtFocus before it takes focus:
    ''' "linea" here and "agregarNuevoDetalle()" there.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product search and then returns focus to the product code box.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Removes the detail line numbered by Linea, which is 1-based, with 0 meaning no line is
    ''' selected. The grid is rebound at the end whether or not a line was removed.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim newDataSet As DataSet
        If Not Linea = 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            msg.ShowDialog()
            If msg.DialogResult = DialogResult.Yes Then
                newDataSet = New DataSet
                Dim fila As Integer
                ' The row index is Linea minus 1, and Linea is reset before the delete, so a
                ' second call does nothing until a new line is chosen.
                fila = Linea - 1
                Linea = 0
                Try
                    ' An index outside the table lands in the Catch block, which asks the user to
                    ' select a line instead of failing.
                    detVentas.Rows(fila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                Dim i As Integer
                i = detVentas.Rows.Count - 1
                fila = 0
                While fila <= i
                    detVentas.Rows(fila)("Lin") = fila + 1
                    fila = fila + 1
                End While
                EstadoDetalle = 0
                MakeTotales()

                ' When the last line is gone, GroupBox2 and GroupBox7 are enabled again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On No, the highlighted grid row is unselected and entry returns to the product
                ' code box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            Call limpiarDetalle()
            msg.Dispose()
        End If
        ' Same grid rebinding as at the end of CargarDetalle: a nonempty table moves the cursor to
        ' its last row, and an empty one clears styles and source.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim total As Integer
            total = detVentas.Rows.Count - 1
            Dim currentCell As New DataGridCell(total, 0)
            dgDetalle.CurrentCell = currentCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each Nuevo, Zoom and Volcar pair is two overlapping controls. The "1" control shows normally
    ''' and the "2" control while the pointer is over it, which is why the click handlers are
    ''' attached to the "2" controls.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' While TextBox2 is still enabled, HabilitarCliente(False) is called as the product code box
    ''' takes focus.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        If TextBox2.Enabled Then HabilitarCliente(False)
        ' Every detail entry box calls moverLinea with True on GotFocus and False on LostFocus,
        ' passing itself as the sender.
        moverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        moverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        moverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        moverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        moverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        moverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' LostFocus counterpart of the GotFocus handlers above.
    ''' </summary>
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        moverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        moverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        moverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        moverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        moverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        moverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Filters keys in the customer box. A character absent from Principal.StringCadena is rejected
    ''' through KeyAscii = 0 and e.Handled at the end. Enter, '+' and '*' act only if they appear in
    ''' that string.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is not found, and setting KeyAscii to 0 leaves
        ' e.KeyChar as it is. The rejection takes effect only through the check at the end of the
        ' handler.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            ' '+' (43) loads a customer and '*' (42) opens a search. Both are marked handled so
            ' the symbol is not typed, and both are ignored while the box is read-only.
            If KeyAscii = 43 And TextBox2.ReadOnly = False Then
                CargarCliente()
                e.Handled = True
            End If
            ' The search lists active customers of the current company. The key picked is returned
            ' in MdBuscador.Campo_clave_tablas.
            If KeyAscii = 42 And TextBox2.ReadOnly = False Then

                Buscar_Tabla2("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", _
                "ISNULL(ESTADOCLIENTE,0)=0 AND CODEMPRESA =", "", "", "NOMBRE", "Nombre", _
                "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
                ' A returned key of 0 clears the customer fields. Otherwise the number and the
                ' trimmed surname-plus-name are looked up by that key.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        ' Only a rejected character, or a character with code 0, reaches here with KeyAscii = 0.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the currency box. '*' opens the voucher type search, and a cancelled search
    ''' (key 0) leaves the current values untouched.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
                                            "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", _
                                            "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter skips the date and goes straight to save when the sale has an order (CODPEDIDO in
    ''' lblPedido.Tag nonzero).
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not KeyAscii = 8 And TextBox5.Focused Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            If Val(lblPedido.Tag) = 0 Then
                TextBox5.Focus()
            Else
                Me.cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            ' The slash is added before the typed character goes in, when the text is 2 or 5 long,
            ' so typing 01122 gives 01/12/2. Only a digit triggers it, not Enter
            ' or Backspace.
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox24.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the currency search only while the box is editable, with the same key 0 rule as
    ''' the voucher search. Enter continues to the sale number box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 And TextBox6.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", _
                                            "Buscar Moneda", "", "", "", "", "", "", "", _
                                            "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves through the exchange-rate boxes, from TxtMoneda1 to TxtMoneda2 and then to the
    ''' customer box.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the product search only while cmdGrabar is enabled, but it is swallowed in either
    ''' case.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 And TextBox9.ReadOnly = False Then

            If Me.cmdGrabar.Enabled Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        ' Enter on an empty product code moves to save, ending line entry. Any code moves on to
        ' the quantity box.
        If KeyAscii = 13 And TextBox9.ReadOnly = False Then
            If TextBox9.Text.Trim = "" Then
                cmdGrabar.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up returns to TextBox18 and Down moves to the quantity box.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down leaves the description for the quantity box, and Up goes back to the product
    ''' code.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

End Class
End Namespace
