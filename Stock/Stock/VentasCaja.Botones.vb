' Loads a stored sale's detail lines and payment installments into the form, and wires the form's
' buttons and keyboard navigation. Each load method reads rows one at a time from the shared
' reader dr. It copies each row into the detail or payment entry controls, then appends those
' controls to a dataset table through MakeDataSet or MakeDataSetCobranza, and clears the controls
' before the next row. Once the reader is closed, the detail grid dgDetalle is rebound so its
' current cell sits on the last line. Click handlers delegate to form-level procedures, and some
' actions are handed on by writing a command word into txtFocus and focusing it. KeyPress and
' KeyDown handlers set a fixed focus order, and '*' opens lookups for client, voucher type,
' currency and product.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.sqlclient
Imports System.Windows.Forms
Imports Funcion
Imports BD.Datos_SQLServer
Imports SentVentasCaja
Imports stock.Principal

#End Region

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds myDataSet2 from the installment rows for the number in TextBox1. Each row passes
    ''' through TxtMoneda16, TxtMoneda13 and TextBox25 before MakeDataSetCobranza appends it, so
    ''' those controls act as a staging area rather than the final store.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet()
        ' Val stops at the first non-numeric character, so "125x" is read as 125, and empty text
        ' becomes 0 before CLng.
        dr = (sentVentas.drfaccob(CLng(Val(TextBox1.Text))))
        ' The payment fields are cleared before MakeTableFpago runs, so nothing left over from an
        ' earlier voucher is staged along with the first row.
        LimpiaFormaPago()

        Call MakeTableFpago()

        Try
            While dr.Read
                TxtMoneda16.Text = dr!cuota
                TxtMoneda13.Text = dr!importe
                TextBox25.Text = dr!vencimiento
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' fechaPV takes the due date of the row read when cuentacuota reaches 1, which is
                ' the first row if the counter was zero on entry; later rows leave it unchanged.
                If cuentacuota = 1 Then fechaPV = TextBox25.Text
                MakeDataSetCobranza()
                ' Clearing after each append keeps a field that is missing from the next row from
                ' carrying over this row's value.
                LimpiaFormaPago()
            End While
        Finally
            ' The Finally block closes the reader and applies the grid style even if reading or
            ' appending a row throws.
            dr.Close()
            MakeDataStyleCobranza()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds myDataSet's detail table from the sale lines for the number in TextBox1, staging
    ''' each line in the detail entry controls before MakeDataSet appends it. CargarDetallePRE
    ''' repeats this body with a different reader, so a change to one normally belongs in both.
    ''' </summary>
    Public Sub CargarDetalle()

        limpiarDetalle()
        myDataSet = New DataSet()

        dr = sentVentas.drDetalle(CLng(Val(TextBox1.Text)))

        Call MakeTable()

        Try
            Dim cantidad As Decimal
            Dim pu As Decimal

            While dr.Read
                TextBox9.Text = dr!CODIGOBARRA
                TextBox10.Text = dr!PRODUCTO
                TxtMoneda3.TextoSQL(dr!cantidadventa)
                cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr!precioventabruto)
                pu = TxtMoneda4.Text
                ' A line with iva above zero puts its amount in TxtMoneda6 and zero in TxtMoneda5;
                ' otherwise the reverse. For example, importelinea 110 with iva 10 gives
                ' TxtMoneda6 = 110 and TxtMoneda5 = 0, while iva 0 gives TxtMoneda5 = 110.
                If dr!iva > 0 Then
                    TxtMoneda5.Text = CDec(0)
                    TxtMoneda6.TextoSQL(dr!importelinea)
                Else
                    TxtMoneda5.TextoSQL(dr!importelinea)
                    TxtMoneda6.Text = CDec(0)
                End If
                ' The currency code is kept in TextBox10.Tag, not in a visible field, and it is
                ' set before the two quotation routines below run.
                TextBox10.Tag = dr!codmoneda
                TxtMoneda18.TextoSQL(dr!costoultimo)
                TxtMoneda28.TextoSQL(dr!costopromedio)
                TxtMoneda19.TextoSQL(dr!IVA)
                ' The DESC column is copied into both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr!DESC)
                TxtMoneda30.TextoSQL(dr!PorcenPrecio)
                TxtMoneda21.TextoSQL(dr!DESC)
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr!COHEFICIENTE)

                ' These two calls run after every field for the row, including the currency tag,
                ' has been filled, and before MakeDataSet, so whatever they set is in place when
                ' the row is appended.
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()
                Call MakeDataSet()
                ' Clearing the entry controls after each append means each row starts from empty
                ' fields. It also leaves the controls empty once loading ends.
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            Call MakeDataStyle()
            Try
                ' A non-empty table is bound and the current cell is moved to column 0 of the last
                ' row; with 3 rows m is 2. An empty table has its styles cleared and the grid
                ' unbound instead. Any error here is shown in a message box and does not
                ' propagate.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim m As Integer = detVentas.Rows.Count - 1
                    Dim cModi As New DataGridCell(m, 0)
                    dgDetalle.CurrentCell = cModi
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Same load as CargarDetalle, line for line, except that the rows come from
    ''' sentVentas.drDetallePRE for the number in TextBox1.
    ''' </summary>
    Public Sub CargarDetallePRE()

        limpiarDetalle()
        myDataSet = New DataSet()

        dr = sentVentas.drDetallePRE(CLng(Val(TextBox1.Text)))

        Call MakeTable()

        Try
            Dim cantidad As Decimal
            Dim pu As Decimal

            While dr.Read
                TextBox9.Text = dr!CODIGOBARRA
                TextBox10.Text = dr!PRODUCTO
                TxtMoneda3.TextoSQL(dr!cantidadventa)
                cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr!precioventabruto)
                pu = TxtMoneda4.Text
                ' Same tax split as in CargarDetalle: a positive iva routes importelinea to
                ' TxtMoneda6, otherwise to TxtMoneda5.
                If dr!iva > 0 Then
                    TxtMoneda5.Text = CDec(0)
                    TxtMoneda6.TextoSQL(dr!importelinea)
                Else
                    TxtMoneda5.TextoSQL(dr!importelinea)
                    TxtMoneda6.Text = CDec(0)
                End If
                TextBox10.Tag = dr!codmoneda
                TxtMoneda18.TextoSQL(dr!costoultimo)
                TxtMoneda28.TextoSQL(dr!costopromedio)
                TxtMoneda19.TextoSQL(dr!IVA)
                TxtMoneda29.TextoSQL(dr!DESC)
                TxtMoneda30.TextoSQL(dr!PorcenPrecio)
                TxtMoneda21.TextoSQL(dr!DESC)
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr!COHEFICIENTE)

                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()
                Call MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            Call MakeDataStyle()
            Try
                ' Binding and current-cell placement match CargarDetalle: last row selected when
                ' lines exist, grid unbound when none do.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim m As Integer = detVentas.Rows.Count - 1
                    Dim cModi As New DataGridCell(m, 0)
                    dgDetalle.CurrentCell = cModi
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub

#Region "Botones"
    ''' <summary>
    ''' The toolbar buttons only forward to form-level procedures, so their behaviour lives in
    ''' Nuevo, ANULAR, Grabar, CANCELAR, Eliminar and the navigation routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Call ANULAR()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call CANCELAR()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    ''' <summary>
    ''' Asks for the current line to be committed by writing "linea" into txtFocus and focusing it.
    ''' This is the same hand-off that Enter in TxtMoneda6 performs.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Runs the product search, then returns focus to the product code field so entry continues
    ''' from there.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        Call BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea holds the selected line as a 1-based number, and 0 means no selection. With nothing
    ''' selected, no dialog is shown and only the grid rebinding at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim line As Integer
                Dim ds As New DataSet

                ' The 1-based line is turned into a row index (Linea 3 becomes index 2), and Linea
                ' is reset so a second call does not act on the same line again.
                line = Linea - 1
                Linea = 0

                Try
                    detVentas.Rows(line).Delete()
                Catch ex As Exception
                    ' An index outside the table, or no usable row, ends up here as a prompt to
                    ' select a line; renumbering and totals still run.
                    Mensaje("Seleccione una linea!")
                End Try

                'Ordenar los numeros correspondientes a la linea
                For line = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(line)("Lin") = line + 1
                Next
                EstadoDetalle = 0
                ' Totals are recalculated after the renumbering so they reflect the remaining
                ' lines.
                Call MakeTotales()
                ' GroupBox2 and GroupBox7 are re-enabled only when the last detail line has been
                ' removed.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True 'cabecera
                    GroupBox7.Enabled = True 'Totales
                End If
            Else
                ' On any answer other than Yes, the grid row selection is dropped and focus
                ' returns to the product code field without changing the table.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            frm.Dispose()
        End If
        ' Runs on every call, including when nothing was deleted, so the grid always ends up
        ' either bound with its last row current or unbound and unstyled.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim m As Integer = detVentas.Rows.Count - 1
            Dim cModi As New DataGridCell(m, 0)
            dgDetalle.CurrentCell = cModi
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each button is a pair of images. Moving over the first hides it and shows the second, and
    ''' leaving the second swaps them back. Clicks are therefore handled on Nuevo2, Zoom2 and
    ''' Volcar2, the images visible under the pointer.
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
    ''' The detail entry fields all report entering focus to MoverLinea with True and leaving focus
    ''' with False, passing the control itself as sender.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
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
    Private Sub txtmoneda3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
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

    ''' <summary>
    ''' Requests a new detail line by writing "agregarNuevoDetalle()" into txtFocus and focusing it,
    ''' the same hand-off pattern as Volcar2_Click.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

#End Region
#Region "Cabecera"
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'SoloNumeros
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena becomes 0 and is swallowed below. This means
        ' Enter and '*' only take effect here if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
            If KeyAscii = 42 Then
                ' '*' (code 42) opens the client lookup. A returned key of 0 clears the client's
                ' tag, text and name label. Any other key stores the key in Tag and fetches the
                ' client number and full name for it under EmpCodigo.
                MdBuscador.Buscar_Tabla_Nuevo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "RUC", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Enter moves on to TextBox6, and '*' opens the voucher type lookup. When the lookup
        ' returns key 0 the previous tag, text and label are kept, and the '*' itself is never
        ' typed.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Asc of a real key is 0 only for the NUL character, since this handler never sets
        ' KeyAscii to 0. The same check appears in the handlers below.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from TextBox4 to TextBox5. Together with the other header handlers, this gives
    ''' the chain TextBox3, TextBox6, TextBox4, TextBox5, TextBox2, TextBox20.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' KeyPress fires before the typed digit is inserted, so a slash is appended when the text
        ' is 2 or 5 characters long. Typing 0,1,0,2,2 gives "01/02/2": the third and fifth digits
        ' land after the inserted slashes.
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' '*' opens the currency lookup, whose result only replaces the field when the returned
        ' key is non-zero. Enter moves on to TextBox4.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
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
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter chains TxtMoneda1 to TxtMoneda2, and TxtMoneda2 then returns to TextBox2.
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region "Detalle"
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' '*' opens the product search only while cmdGrabar is enabled. It is swallowed in both
        ' cases, so it never reaches the code field.
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                Call BuscarProductos()
            End If
            e.Handled = True
        End If
        ' Enter moves to TextBox21 only when a code has been typed, while '+' (43) moves there
        ' regardless of the field's contents.
        If KeyAscii = 13 And TextBox9.Text <> "" Then
            TextBox21.Focus()
        End If
        If KeyAscii = 43 Then
            TextBox21.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' Up jumps to TextBox18 and Down to TxtMoneda3, skipping TextBox10.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter in the product name field goes to the quantity field TxtMoneda3, the same target
        ' as the Down arrow.
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = (True)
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

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter from the quantity goes to TxtMoneda30. The Down arrow goes to TxtMoneda4 instead,
        ' so Enter and the arrows follow different paths.
        If KeyAscii = 13 Then
            TxtMoneda30.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' On every keystroke, the user's right to the "HABILITAR MODIFICAR PRECIO" option is
        ' checked for the current company and system. A result of 0 makes the four price-related
        ' fields read-only; nothing in this handler makes them editable again.
        ModuloCodigo = "HABILITAR MODIFICAR PRECIO"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            TxtMoneda30.ReadOnly = True
            TxtMoneda29.ReadOnly = True
            TxtMoneda4.ReadOnly = True
            TxtMoneda6.ReadOnly = True
        End If
        If KeyAscii = 13 Then
            TxtMoneda5.Focus()
        End If

        If KeyAscii = 0 Then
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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter advances from TxtMoneda5 to TxtMoneda6, the last field of the detail chain.
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Same price-permission check as in TxtMoneda4, repeated here so this field is locked even
        ' if TxtMoneda4 was never typed in.
        ModuloCodigo = "HABILITAR MODIFICAR PRECIO"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            TxtMoneda30.ReadOnly = True
            TxtMoneda29.ReadOnly = True
            TxtMoneda4.ReadOnly = True
            TxtMoneda6.ReadOnly = True
        End If
        ' Enter on the last detail field hands the line to txtFocus with "linea", as Volcar2_Click
        ' does.
        If KeyAscii = 13 Then 'enter
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Down wraps from the last detail field back to the product code field, so the arrow keys
    ''' cycle through the detail fields.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
#End Region

End Class
End Namespace
