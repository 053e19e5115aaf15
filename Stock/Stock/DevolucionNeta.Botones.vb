' Loads a stored return into this form and routes its buttons. A record is shown by binding the
' header controls to a dataset from sentDevolucion, letting the values flow in, and then removing
' every binding so the controls keep plain, editable text. CargarDetalle then rebuilds the line
' table detDevolucion from a data reader for the same code and rebinds dgDetalle. Product lookups
' go through the BuscarCodigo dialog, which is set up through shared variables before it opens and
' hands its pick back in Campo_clave_tablas. Deleting a line renumbers the remaining lines and
' recalculates totals, and some clicks pass a command word through txtFocus.
Option Compare Text
Imports Funcion.Funcion
Imports BD.Datos
Imports System.Data.SqlClient

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the return whose code is in the current row of dslocal. TextBox1 is bound to that
    ''' code, the full record is fetched again by that code, each header control is bound to it, and
    ''' then all bindings are dropped so the controls keep the values as plain text. The detail
    ''' lines for the same code are reloaded at the end.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        'PARA VACIAR LOS CONTOLES
        LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        'PARA MOSTRAR LA BASE DE DATOS
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODDEVOLUCION"))

        ' The old contents are dropped and the variable is pointed at a fresh dataset fetched by
        ' the code just read from TextBox1, so TextBox1 must already be bound when this runs.
        dsMoverDevolucion.Dispose()
        dsMoverDevolucion.Clear()
        ' Val turns an empty or non-numeric code into 0.
        dsMoverDevolucion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NOMBRECLIENTE"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTE"))

        Label20.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTE"))

        ' The electronic flag has no control of its own, so a throwaway label is parented to the
        ' form and bound to read it into Tag. The label is disposed as soon as the flag has been
        ' used.
        Dim lblElectronico As New Label With {.Enabled = True, .Parent = Me, .Visible = True}
        lblElectronico.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.electronico"))
        ' The status line is shown only when the flag equals 1, but its text is filled in either
        ' way.
        lblDatoComprobanteDE.Visible = (lblElectronico.Tag = 1)
        lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), FacturacionElectronica.DevolucionDE.getDatosTabla())
        lblElectronico.Dispose()

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMDEVOLUCION"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODDEVOLUCION"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.FECHADEVOLUCION"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESMONEDA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.PORCENTAJEDESCUENTO"))
        ' These run before the amount fields are bound, so whatever they set on the currency
        ' controls is in place when the values arrive.
        Call DecimalMoneda()
        Call DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTEVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMVENDEDOR"))
        TextBox13.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESVENDEDOR"))
        TxtMoneda16.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.AJUSTE"))

        ' GroupBox4 stays visible when either TextBox7 (sale number) or TextBox8 (sale voucher)
        ' received a value from the record.
        If TextBox7.Text = "" And TextBox8.Text = "" Then
            GroupBox4.Visible = False
        Else
            GroupBox4.Visible = True
        End If

        ' This second cleanup runs after the values are already in the controls. Dropping the
        ' bindings detaches them from dsMoverDevolucion while keeping what they show.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        ' Each amount is passed back through TextoSQL to reformat the text the binding left there.
        ' TxtMoneda9 is not bound above, so it is reformatted from whatever it already holds.
        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda16.TextoSQL(TxtMoneda16.Text)
        ' CargarDetalle also reads TextBox1, so it must run after the header has been loaded for
        ' the same code.
        CargarDetalle() 'cargar detalle con el codigo del anterior
        ' IvaPredeterminado runs only when CALCIVA is exactly 1.
        If CALCIVA = 1 Then Call IvaPredeterminado()
    End Sub

    ''' <summary>
    ''' Follows the same loading sequence as AsignarDataBinds, but the return code comes from
    ''' whatever TextBox1 already holds instead of being bound from a caller's dataset. TextBox4
    ''' gets only its Text, and GroupBox4's visibility is left unchanged.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long) 'funcion para asignar datos de la tabla en controles

        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()

        dsMoverDevolucion.Dispose()
        dsMoverDevolucion.Clear()
        dsMoverDevolucion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NOMBRECLIENTE"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMDEVOLUCION"))

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.FECHADEVOLUCION"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESMONEDA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.PORCENTAJEDESCUENTO"))

        Call DecimalMoneda()
        Call DecimalCotizacion()

        ' Uses the same throwaway-label technique to read the electronic flag, here after
        ' DecimalMoneda and DecimalCotizacion have run.
        Dim lblElectronico As New Label With {.Enabled = True, .Parent = Me, .Visible = True}
        lblElectronico.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.electronico"))
        lblDatoComprobanteDE.Visible = (lblElectronico.Tag = 1)
        lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), FacturacionElectronica.DevolucionDE.getDatosTabla())
        lblElectronico.Dispose()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESCOMPROBANTEVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.NUMVENDEDOR"))
        TextBox13.DataBindings.Add(New Binding("Tag", dsMoverDevolucion, "Table.CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.DESVENDEDOR"))
        TxtMoneda16.DataBindings.Add(New Binding("Text", dsMoverDevolucion, "Table.AJUSTE"))

        ' As above, the controls keep their values once unbound, and TextoSQL reformats them in
        ' place.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda16.TextoSQL(TxtMoneda16.Text)
        CargarDetalle() 'cargar detalle con el codigo del anterior
        If CALCIVA = 1 Then Call IvaPredeterminado()
    End Sub

    ''' <summary>
    ''' Rebuilds the line table for the return code in TextBox1. Each reader row is copied into the
    ''' line-entry controls and its amount is computed. MakeDataSet_Anticipo is called while the
    ''' controls hold that row, and the controls are then cleared for the next row. Finally the grid
    ''' is rebound.
    ''' </summary>
    Public Sub CargarDetalle()
        LimpiarDetalle()
        ' A new DataSet replaces the previous one, dropping the lines of the return shown before.
        myDataSet = New DataSet
        dr = sentDevolucion.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADDEVUELTA"))
                Dim precio As Decimal
                ' Quantity and price are read back from the formatted controls, not from the
                ' reader, so they carry whatever formatting TextoSQL applied. Text that is not
                ' numeric fails the implicit Decimal conversion.
                Dim cantidad As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOBRUTO"))
                precio = TxtMoneda4.Text
                ' The line amount goes to one of two columns depending on the product's tax. For
                ' example, 3 units at 1500 with iva 10 give TxtMoneda6 = 4500 and TxtMoneda5 = 0;
                ' with iva 0, the 4500 goes to TxtMoneda5 and TxtMoneda6 is 0.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio * cantidad)
                Else
                    TxtMoneda5.TextoSQL(precio * cantidad)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda20.Text = 0
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda14.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet_Anticipo()
                ' Clearing after each row keeps one line's values from leaking into the next.
                LimpiarDetalle()
            End While
        Finally
            ' The reader is closed even if a row fails. Such an error is not caught here, so it
            ' still propagates after the grid has been refreshed.
            dr.Close()
            MakeDataStyle()
            Try
                ' When lines exist, the grid is bound and the cursor is put on the last row (a
                ' count of 5 selects row index 4). When there are none, the styles and data source
                ' are cleared.
                If detDevolucion.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detDevolucion")
                    MakeDataSetEntrega()
                    Dim FilaSeleccionada As Integer = detDevolucion.Rows.Count - 1
                    Dim MiCelda As New DataGridCell(FilaSeleccionada, 0)
                    dgDetalle.CurrentCell = MiCelda
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Errors while binding the grid are shown to the user rather than raised.
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar handlers below only forward to routines of this form; the actual work lives in
    ''' those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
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
    ''' Writes a command word into txtFocus and gives it focus. Volcar2_Click1 also handles
    ''' Volcar2.Click and writes the same word.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' The search runs first, so TextBox9 already holds the chosen product code when focus
        ' lands on it.
        Me.Buscar()
        TextBox9.Focus()
    End Sub

    Public Sub Buscar()
        Dim dsBuscar As New DataSet
        ' Opens the product search with codes in CODPRODUCTO, descriptions in DESPRODUCTO and
        ' barcodes in CODIGOBARRA. The chosen key comes back in Campo_clave_tablas.
        Buscar_Producto("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", 2)
        ' The old binding is removed first, since TextBox9 cannot take a second Text binding.
        TextBox9.DataBindings.Clear()
        dsBuscar.Dispose()
        dsBuscar.Clear()
        ' If the search was cancelled, Campo_clave_tablas is 0 and the lookup is made with that
        ' key.
        dsBuscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        ' TextBox9 stays bound to dsBuscar until the next search clears it.
        TextBox9.DataBindings.Add(New Binding("Text", dsBuscar, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Fills the shared search variables, shows BuscarCodigo modally, and returns the picked key
    ''' only through Campo_clave_tablas.
    ''' </summary>
    Public Sub Buscar_Producto(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        '------------------------------------------------------------------------------
        Dim formulario As New BuscarCodigo
        Dim combo As New Funcion.Funcion

        ' Reset first so that a cancelled dialog leaves 0 instead of the previous pick.
        Campo_clave_tablas = 0
        ' These shared variables must be set before ShowDialog, since the dialog is opened without
        ' arguments.
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        formulario.Text = nombre_tabla
        formulario.ShowDialog()

        If formulario.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = formulario.ResultadoBusqueda

            Campo_clave_tablas = resultado.CodBuscar

        End If
        ' The form is disposed explicitly, because a form shown with ShowDialog is not disposed
        ' when it closes.
        formulario.Dispose()
    End Sub

    Private Sub Copiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copiar2.Click

    End Sub

    'PARA ELIMINAR EL DETALLE
    Private Sub EliminarDetalle()
        ' Linea holds the selected grid line as a 1-based number, and 0 means nothing is selected.
        ' In that case only the grid refresh at the end runs.
        If Linea <> 0 Then
            Dim resultado As DialogResult
            Dim formMens As New frmMensaje

            formMens.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            formMens.ShowDialog()
            resultado = formMens.DialogResult
            ' vbYes and DialogResult.Yes share the same value, so this comparison matches the Yes
            ' button.
            If resultado = vbYes Then

                Dim indice As Integer
                Dim dsB As New DataSet

                indice = Linea - 1
                Linea = 0
                Try
                    detDevolucion.Rows(indice).Delete()

                Catch ex As Exception
                    ' An index with no row ends here with a message, but the renumbering and
                    ' totals below still run.
                    Mensaje("Seleccione una linea!")


                End Try

                For i As Integer = 0 To detDevolucion.Rows.Count - 1
                    detDevolucion.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle = 0
                ' Totals are recalculated after renumbering, from the lines that remain.
                MakeTotales()

                If detDevolucion.Rows.Count = 0 Then
                    If detVentas.Rows.Count > 0 Then
                    End If
                    ' With no lines left, GroupBox2 is enabled again.
                    GroupBox2.Enabled = True
                End If
            Else
                ' Declining the deletion drops the grid selection and returns focus to the product
                ' field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            Call LimpiarDetalle()
            formMens.Dispose()
        End If

        ' Runs whether or not a line was deleted. It rebinds the grid and selects the last row,
        ' or, when no lines remain, clears the grid and re-enables CheckBox1 and CheckBox2.
        If detDevolucion.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detDevolucion")
            MakeDataSetEntrega()
            Dim FilaSeleccionada As Integer = detDevolucion.Rows.Count - 1
            Dim MiCelda As New DataGridCell(FilaSeleccionada, 0)
            dgDetalle.CurrentCell = MiCelda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
        End If
    End Sub
    'PARA CAMBIAR DE COLOR CUANDO PASE EL MOUSE SOBRE LOS BOTONES
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        ' The buttons come in pairs of images: hovering the first hides it and shows the second,
        ' and leaving the second restores the first. Clicks are handled on the second control,
        ' which is the one visible under the pointer.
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

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
        ' TextBox7 holds the sale number bound from NUMVENTA. While it is empty, product entry is
        ' refused and focus goes back to it, after MoverLinea has already run.
        If TextBox7.Text.Trim = "" Then
            TextBox7.Focus()
            Call Mensaje("Ingrese Factura")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each line-entry field reports focus through MoverLinea, passing True on entry and False on
    ''' exit.
    ''' </summary>
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub TxtMoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    'PARA CUANDO UN CONTROL PIERDE EL FOCO
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' Passes a request through txtFocus's text and focus, just as Volcar2 does with "linea".
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        ' Deletion goes through EliminarDetalle, which asks for confirmation first.
        EliminarDetalle()
    End Sub
    'FUNCION PARA PONER BUSCADOR SIN OPCION DE NUEVO
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        '------------------------------------------------------------------------------
        Dim formulario As New BuscarCodigo
        ' Uses the same dialog protocol as Buscar_Producto, with the search column taken from
        ' campo_para_busqueda. A cancelled dialog leaves Campo_clave_tablas at 0.
        Dim combo As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        formulario.Text = nombre_tabla
        formulario.ShowDialog()

        If formulario.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = formulario.ResultadoBusqueda

            Campo_clave_tablas = resultado.CodBuscar

        End If
        formulario.Dispose()
    End Sub
End Class
End Namespace
