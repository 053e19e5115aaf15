' Handles the buttons, keys, focus and validation for entering a purchase document header and its
' detail lines. Header boxes (supplier, document type, number, date, currency, rates) are checked
' against lookup tables through sentFuncion when each box is validated, and '*' in several boxes
' opens a search dialog instead of being typed. CargarDetalle rebuilds myDataSet from the stored
' detail rows; EliminarDetalle and the grid's MouseUp work on the same "detCompra" table through
' the shared Linea field. Edit mode is read from cmdGrabar: header validation runs only while it
' is enabled and its caption is "&Grabar". Searches return their result through the form field
' Campo_clave_tablas, where 0 means nothing was chosen.
Imports System.Data.SqlClient


Namespace stock
Partial Public Class IngresoPTerminado
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Starts from a fresh myDataSet and an empty detail area. Each row read for the document
    ''' number in TextBox1 is copied into the detail entry boxes, then CotizacionMonedaProducto and
    ''' MakeDataSet run and the boxes are cleared again, so the rows are loaded one at a time
    ''' through the same boxes used for manual entry.
    ''' </summary>
    Public Sub CargarDetalle()
        myDataSet = New DataSet
        MakeTable()
        limpiarDetalle()
        dr = sentCompras.drDetalle(TextBox1.Text)
        ' The temporary formatter gets the decimal count before any amount is computed, so every
        ' line total below is rounded the same way.
        TxtMonedaTemp.TxtMonedaDecimales = candecimales

        Try
            While dr.Read
                TextBox9.Text = dr.Item("codigobarra")
                TextBox10.Text = dr.Item("desproducto")
                TxtMoneda3.Text = dr.Item("cantidadcompra")
                TxtMoneda4.Text = dr.Item("costounitario")
                ' A positive IVA sends the line total to TxtMoneda6 and zero to TxtMoneda5;
                ' otherwise the total goes to TxtMoneda5. For example, cost 2.5 and quantity 4
                ' give 10, which lands in TxtMoneda6 when iva is 21 and in TxtMoneda5 when iva is
                ' 0.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMonedaTemp.TextoSQL(dr.Item("costounitario") * dr.Item("cantidadcompra"))
                    TxtMoneda6.Text = TxtMonedaTemp.Text
                Else
                    TxtMonedaTemp.TextoSQL(dr.Item("costounitario") * dr.Item("cantidadcompra"))
                    TxtMoneda5.Text = TxtMonedaTemp.Text
                    TxtMoneda6.Text = 0
                End If
                ' Both boxes are reformatted after the branch, so the zero and the computed total
                ' get the same display format.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TextBox11.Text = dr.Item("ORDENFABRICACION")
                TxtMoneda30.Text = dr.Item("costopromedio")
                TxtMoneda17.Text = dr.Item("IVA")


                ' The product's currency code rides in the description box's Tag while
                ' CotizacionMonedaProducto and MakeDataSet handle this row.
                TextBox10.Tag = dr.Item("CODMONEDA")

                CotizacionMonedaProducto()
                MakeDataSet()
                ' Clearing after each row keeps one row's values from carrying into the next.
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed and the grid rebound in Finally, so rows appended before an
            ' error are still shown and the connection is released.
            dr.Close()
            MakeDataStyle()

            dgDetalle.DataSource = myDataSet.Tables("detCompra")
        End Try

        ' The three totals are displayed as they stand; this method does not recalculate them.
        TxtMoneda10.TextoText(totaldescuento)
        TxtMoneda11.TextoText(totaliva)
        TxtMoneda12.TextoText(totalfactura)
        sentCompras.drDetalle(TextBox1.Text).Close()

    End Sub


    ''' <summary>
    ''' Each toolbar button only forwards to a form routine of the same purpose; the work happens in
    ''' those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        ' After switching to edit mode, focus goes to the barcode box, the first detail field.
        Modificar()
        TextBox9.Focus()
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

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        ' Writing a command word into txtFocus and focusing it hands the action to that box's own
        ' handlers; "linea" is the same word Enter sends from the barcode box.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub
    Private Sub EliminarDetalle()
        If Linea = 0 Then Exit Sub
        Dim frmMens As New frmMensaje
        frmMens.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        frmMens.ShowDialog()
        If frmMens.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim f As Integer
            Dim ds As New System.Data.DataSet

            f = Linea - 1
            detCompra.Rows(f).Delete()
            Linea = 0
            For f = 0 To detCompra.Rows.Count() - 1
                detCompra.Rows(f).Item("Lin") = f + 1
            Next
            ' The row count serves as the condition, so any nonzero count is True; an empty table
            ' unbinds the grid and drops its styles before MakeDataStyle rebuilds them.
            If detCompra.Rows.Count() Then
                dgDetalle.DataSource = myDataSet.Tables("detCompra")
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            MakeDataStyle()
            limpiarDetalle()
            ' The entry state goes back to 0 and MakeTotales recomputes the document totals
            ' without the removed line.
            EstadoDetalle = 0
            MakeTotales()
        End If
        ' The message form is disposed whichever answer was given.
        frmMens.Dispose()
    End Sub
    ''' <summary>
    ''' Each image button is a pair of controls: moving over the "1" version swaps in the "2"
    ''' version, and leaving "2" swaps back. The click handlers shown here are attached to the "2"
    ''' controls.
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
    ''' Each of the six detail entry boxes reports entering focus (True) and leaving it (False) to
    ''' MoverLinea, passing itself as the sender.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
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
    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Nuevo2.Click
        ' This hands the add-line action to txtFocus in the same way the "linea" word does.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' The table and field names are stored in form-level fields (CodigoBus, NumCodigoBus,
    ''' DescripcionBus, NombretablaBus) before the dialog opens, not passed to it.
    ''' Campo_clave_tablas is reset to 0 first, so a cancelled dialog leaves 0, which the callers
    ''' read as "nothing chosen".
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim BuscarCodigo As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla


        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim PS As parametros
            PS = BuscarCodigo.ResultadoBusqueda
            ' The chosen key is kept only when the dialog closes with OK.
            Campo_clave_tablas = PS.CodBuscar
        End If
        BuscarCodigo.Dispose()


    End Sub
    ''' <summary>
    ''' Enter moves to the document type box. '*' opens the supplier search; on a pick, Tag holds
    ''' the key, Text holds the number and Label19 shows "APELLIDO, NOMBRE". Setting keyAscii to 0
    ''' marks the key as consumed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then TextBox3.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Dim obj_val_descripcion As String = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Label19.Text = obj_val_descripcion
            End If
            keyAscii = 0
        End If
        ' Zero in keyAscii is the shared signal, across these handlers, for swallowing the
        ' keystroke so '*' never appears in the box.
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same search pattern as the supplier box, over document types; Enter moves on to the number
    ''' box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox4.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Dim obj_val_descripcion As String = sentFuncion.Descripcion_Tabla("RTRIM(DESCOMPROBANTE)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label20.Text = obj_val_descripcion
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox5.Focus()
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only digits, '/', '*', Enter and Backspace get through; anything else is zeroed and
    ''' swallowed. For example, typing "a" gives InStr 0, so keyAscii becomes 0 and Handled is set.
    ''' '*' replaces the text with funFecha's result.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim ponpunto
        ponpunto = "0123456789/*" & vbCr & vbBack
        If InStr(ponpunto, e.KeyChar) = 0 Then
            keyAscii = 0
        End If
        If keyAscii = 42 Then
            TextBox5.Text = funFecha()
            e.Handled = True
        End If
        If keyAscii = 13 Then TextBox6.Focus()
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' '*' runs the currency search, then binds Text to the first row of a dataset fetched for the
    ''' chosen key. Old bindings are cleared first because a property can carry only one binding. If
    ''' the search was cancelled, the key looked up is 0.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 42 Then
            Dim ds As New System.Data.DataSet
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 0)
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If
        If keyAscii = 13 Then TxtMoneda1.Focus()
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Enter walks the header rates in order: TxtMoneda1, then TxtMoneda2, then TextBox7.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TxtMoneda2.Focus()
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox7.Focus()
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' runs the product search only in edit mode (cmdGrabar enabled), but it is swallowed
    ''' either way. Enter passes "linea" to txtFocus.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 42 Then
            If cmdGrabar.Enabled Then
                BuscarProductos()
                e.Handled = True
            End If
            e.Handled = True
        End If
        If keyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Up wraps from the barcode box to the last amount box, TxtMoneda6. Down skips the description
    ''' and goes to quantity.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TxtMoneda3.Focus()
        If keyAscii = 0 Then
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

    ''' <summary>
    ''' Enter in quantity jumps to TextBox11 and skips the cost and amount boxes; arrows and Enter
    ''' elsewhere step through them one by one.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox11.Focus()

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TxtMoneda5.Focus()
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TxtMoneda6.Focus()

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox11.Focus()
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only in "&amp;Grabar" mode. The number is uppercased and looked up, and the key
    ''' returned goes into Tag. A Tag of 0 means the number was not found, so the user is warned and
    ''' focus is pulled back.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo)

                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox2.Focus()
                Else
                    Dim obj_val_descripcion As String = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo)
                    Label19.Text = obj_val_descripcion
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the supplier check for document types. On success it also fetches the next document
    ''' number and the printer.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled And cmdGrabar.Text = "&Grabar" Then
            TextBox3.Text = TextBox3.Text.ToUpper
            Label20.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
            Else
                Dim obj_val_descripcion As String = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                Label20.Text = obj_val_descripcion
                TraerUltimoNumeroEImpresora()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The printer name is cleared first, so a failed lookup leaves it empty. The next number is
    ''' the stored last number plus one (ultimo 1500 gives 1501); if several rows come back, the
    ''' last one read wins. Errors are swallowed, leaving TextBox4 as it was.
    ''' </summary>
    Private Sub TraerUltimoNumeroEImpresora()
        Principal.nomImpresora = ""
        Try
            dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    numero = dr.Item("ultimo") + 1
                    Principal.nomImpresora = dr.Item("impresora")
                    TextBox4.Text = numero
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Rejects an empty number. Otherwise it looks for the same NUMCOMPRA for this supplier by
    ''' appending a condition to the company argument; with supplier key 37 the argument becomes
    ''' EmpCodigo followed by " AND CODPROVEEDOR = 37 ". TextBox2.Tag must already hold the
    ''' validated supplier key.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim proveedor As Long
                    Dim encontrado As Long
                    encontrado = 0
                    proveedor = TextBox2.Tag
                    encontrado = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODPROVEEDOR = " & proveedor & " ")

                    If encontrado > 0 Then
                        Mensaje("Comprobante de Compra ya Existe")
                        TextBox4.Focus()
                    End If

                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If


            End If

        End If

    End Sub


    ''' <summary>
    ''' A valid currency sets its description, then decimalmoneda and MonedaCotizacion reload the
    ''' decimals and the rates for the date in TextBox5.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox6.Text = TextBox6.Text.ToUpper
                Label21.Text = ""
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    Dim scr As String
                    scr = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = scr
                    decimalmoneda()
                    MonedaCotizacion()

                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Binds the currency number, description and key to the row returned by
    ''' sentFuncion.Predeterminado, clearing old bindings first. The bound Tag becomes codmoneda
    ''' before the rates are loaded. Errors are swallowed, and the Finally warns whenever no
    ''' currency number ended up in the box.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dslocal As New DataSet
            dslocal = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")


            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()


            Label21.DataBindings.Add(New Binding("Text", dslocal, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dslocal, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dslocal, "Table.CODMONEDA"))
            codmoneda = CType(TextBox6.Tag, Long)
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The four rates for the currency in TextBox6.Tag and the date in TextBox5 are bound to the
    ''' Tags of the radio buttons. The two buying rates are then copied into TxtMoneda1 and
    ''' TxtMoneda2 and formatted. Errors are swallowed; the Finally warns, naming the date, when
    ''' either rate box is empty.
    ''' </summary>
    Private Sub MonedaCotizacion()


        Try
            Dim dslocal As New DataSet


            dslocal = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()


            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dslocal, "Table.Cotizacion1Compra"))
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dslocal, "Table.Cotizacion1Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dslocal, "Table.Cotizacion2Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dslocal, "Table.Cotizacion2Venta"))
            rbCotizacion1Compra.Checked = True
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Compra.Checked = True
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            rbCotizacion2Compra.Checked = True

            decimalmoneda()
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " + TextBox5.Text + " , por favor ingrese una")
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The hit test finds the row under the pointer, and the value in that row's first column
    ''' becomes Linea before the row is selected and loaded by CargarLinea. A click that hits no row
    ''' makes the lookup fail, and the empty Catch leaves Linea as it was.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim grid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = grid.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(myHitTest.Row, 0)

            dgDetalle.Select(myHitTest.Row)
            CargarLinea()

        Catch

        Finally
        End Try
    End Sub

End Class
End Namespace
