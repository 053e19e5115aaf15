' Loads a saved sale back into the form and drives the keyboard and mouse handling of its header
' and line-detail fields. CargarDetalle and CargaFacturaCobrar read database rows through the
' shared reader dr. Each row is copied into the entry controls, added to a table by a MakeDataSet
' helper, and the controls are then cleared for the next row. EliminarDetalle removes a grid line
' together with the rows tied to it, renumbers the rest and recomputes totals. The KeyPress and
' KeyDown handlers chain focus through the fields: Enter and the arrow keys move on, '*' opens a
' lookup and '+' creates a client.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared As Object, so members such as .tables are bound at run time. myDataSet backs the
    ''' detail grid and myDataSet2 the installment rows, and each is replaced by a new DataSet on
    ''' every load.
    ''' </summary>
    Private myDataSet, myDataSet2 As Object

    'Variables para Grabar Comprobante

    Public Sub CargaFacturaCobrar()
        ' Loads the installments of the sale whose number is in TextBox1, one reader row at a
        ' time.
        myDataSet2 = New DataSet
        ' Val reads the leading number of the text, so "12abc" gives 12 and an empty or
        ' non-numeric box gives 0.
        dr = sentVentas.drfaccob(CLng(Val(TextBox1.Text)))
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            ' Each row is staged in the payment controls, appended by MakeDataSetCobranza, and the
            ' controls are cleared before the next row is read.
            While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                ' cuentacuota is not reset here, so fechaPV only receives the first due date when
                ' the counter is zero on entry.
                cuentacuota = cuentacuota + 1
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While

        Finally
            ' Closing in Finally releases the shared reader even when a row fails. The grid style
            ' is built whether or not any rows were read.
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid of the sale in TextBox1. Each line is staged in the line-entry
    ''' controls, committed with MakeDataSet and then cleared, so the controls end up empty.
    ''' </summary>
    Public Sub CargarDetalle()

        limpiarDetalle()
        myDataSet = New DataSet()

        dr = sentVentas.drDetalle(CLng(Val(TextBox1.Text)))
        MakeTable()

        Try
            While dr.Read()
                Dim preciokardex As Decimal
                Dim cantidadkardex As Decimal
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                ' Quantity and price are formatted through TextoSQL first and then read back as
                ' Decimal, so the product below uses the formatted values.
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                cantidadkardex = CType(TxtMoneda3.Text, Decimal)
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                preciokardex = CType(TxtMoneda4.Text, Decimal)
                ' The line total goes to TxtMoneda6 when the line carries IVA and to TxtMoneda5
                ' otherwise, and the other box is zeroed. For example, price 2.50 and quantity 4
                ' with IVA 10 puts 10 in TxtMoneda6 and 0 in TxtMoneda5.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(preciokardex * cantidadkardex)
                Else
                    TxtMoneda5.TextoSQL(preciokardex * cantidadkardex)

                    TxtMoneda6.Text = 0
                End If
                ' The product's currency code rides on the description box's Tag so the quote
                ' helpers below can use it.
                TextBox10.Tag = dr("codmoneda")

                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))

                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The same DESC value fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENCOMI"))

                ' Currency and quote values must be set before MakeDataSet copies the staged line,
                ' which is keyed by its LINEAPEDIDO.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet(dr("LINEAPEDIDO"))
                limpiarDetalle()
            End While

        Catch ex As Exception
            ' Any row error stops the loading loop, but the Finally block still closes the reader
            ' and refreshes the grid.
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                'Mostrando el DataGrid...
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim con As Integer = detVentas.Rows.Count - 1
                    Dim myCell As New DataGridCell(con, 0)
                    dgDetalle.CurrentCell = myCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Once the lines are loaded, focus returns to the comprobante type field.
        TextBox3.Focus()
    End Sub
    Private Sub CargarDetalleAjustes()
        ' The adjustment table layout is built first, then detAjustes is replaced by what
        ' DsRecorrerDetalleAjustes returns for the same sale number.
        MakeTableAjuste()
        detAjustes = sentVentas.DsRecorrerDetalleAjustes(CLng(Val(TextBox1.Text)))
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    ''' <summary>
    ''' After saving, if Panel1 is still enabled, focus goes to the installment counter with its
    ''' first character selected so it can be overtyped.
    ''' </summary>
    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click

        Grabar()
        If Panel1.Enabled = True Then
            NumericUpDown1.Focus()
            NumericUpDown1.Select(0, 1)
        End If
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub


    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        ' The marker text is written before focusing, so it is already in txtFocus when that box
        ' gains focus.
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click

        ' After the product search, focus goes back to the product code box.
        BuscarProductos()
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Linea holds the 1-based number of the selected grid line, and 0 means no line is selected,
    ''' in which case only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then
        Else
            Dim f As New frmMensaje

            f.lblMensaje.Text = "Desea eliminar el detalle del comprobante"

            f.ShowDialog()


            If f.DialogResult = DialogResult.Yes Then
                Dim myDataSet As New DataSet
                ' The 1-based Linea becomes a row index, and Linea is reset so a second click
                ' needs a new selection.
                Dim Lineaborrar As Integer = Linea - 1
                Linea = 0

                Try
                    detVentas.Rows(Lineaborrar).Delete()
                    ' The filter narrows the view to the rows tied to the product's Tag code, and
                    ' all of them are deleted in the loop below.
                    detVentas.DefaultView.RowFilter = "CodProductoApoyo = " & TextBox9.Tag & " "
                    ' The For end value is evaluated only once, so the loop keeps index 0 by
                    ' stepping i back after each delete and stops through the check on cantaux2.
                    ' With 3 matches, cantaux2 goes 2, 1, 0, -1, and the check exits once 0 > -1.
                    Dim cantaux2 As Long = detVentas.DefaultView.Count - 1
                    Dim i As Long
                    For i = 0 To cantaux2
                        If i > cantaux2 Then
                            Exit For
                        End If
                        detVentas.DefaultView.Delete(i)
                        cantaux2 -= 1
                        i -= 1
                    Next
                    ' The filter is cleared so the table is seen whole again for renumbering and
                    ' totals.
                    detVentas.DefaultView.RowFilter = ""

                    Dim CodApoyoAux As String
                    CodApoyoAux = sentVentas.RecuperaApoyoSocial(TextBox9.Tag, TextBox5.Text.Trim(), TextBox2.Tag, txtNumSucursal.Tag)

                    ' A positive code means an apoyo entry exists for this product and client, and
                    ' its rows in apoyos are removed with the same step-back loop.
                    If CodApoyoAux > 0 Then
                        apoyos.DefaultView.RowFilter = "CodApoyo = " & CodApoyoAux & " "
                        cantaux2 = apoyos.DefaultView.Count - 1
                        For i = 0 To cantaux2
                            If i > cantaux2 Then
                                Exit For
                            End If
                            apoyos.DefaultView.Delete(i)
                            cantaux2 -= 1
                            i -= 1
                        Next
                        apoyos.DefaultView.RowFilter = ""
                    End If
                Catch Exc As IndexOutOfRangeException
                    ' An out-of-range index means the stored line no longer exists in the table.
                    Mensaje("Seleccione una linea!")
                Catch Exc As Exception
                    MsgBox(Exc.ToString)
                End Try
                ' Lin is rewritten as position + 1 so the remaining lines stay numbered 1..n
                ' without gaps.
                For Lineaborrar = 0 To (detVentas.Rows.Count - 1)

                    detVentas.Rows(Lineaborrar)("Lin") = Lineaborrar + 1

                Next
                EstadoDetalle = 0
                MakeTotales()
                ' Once the last line is gone, the header group boxes are enabled again so the
                ' sale's header data can be changed.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' If deletion is declined, the grid selection is dropped and focus goes back to
                ' product entry.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            f.Dispose()
        End If
        'Mostrando el DataGrid...
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim con As Integer = detVentas.Rows.Count - 1
            Dim myCell As New DataGridCell(con, 0)
            dgDetalle.CurrentCell = myCell

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If
    End Sub

#Region "ZOOM Y VOLCAR"

    ''' <summary>
    ''' Each button is a pair of images. Hovering the normal image swaps in the "2" image, and
    ''' leaving the "2" image swaps back. The "2" images carry the click handlers, so both halves of
    ''' each pair must stay in step.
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

#End Region

#Region "Foco Antiguo detalle Ventas"

    ''' <summary>
    ''' Entering and leaving each line-entry field calls MoverLinea with True and False
    ''' respectively.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub
    '--------------------------------------------------------------------------------------------

    Private Sub TextBox9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub
#End Region

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The marker is set before focusing txtFocus, the same way as in Volcar2_Click.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()

    End Sub



    ''' <summary>
    ''' Characters not found in Principal.StringCadena get KeyAscii set to 0, and the check at the
    ''' end then swallows them.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If (KeyAscii = Keys.Enter) Then
                TextBox7.Focus()
            End If

            ' '+' opens the new-client form. When a client name is shown, the form is prefilled
            ' with the current number and with the surname looked up by matching the full name in
            ' Label19.
            If (KeyAscii = 43) And TextBox2.ReadOnly = False Then
                Mensaje("Ingrese datos del Nuevo Cliente")
                Dim frm As New ClienteMostrador2
                frm.TextBox7.Tag = Principal.CodCobrador
                frm.TextBox2.Text = ""
                If Label19.Text = "" Then
                    frm.TextBox2.Text = ""

                Else
                    frm.TextBox2.Text = TextBox2.Text
                    frm.TextBox4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES WITH (NOLOCK)", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", Label19.Text, Principal.EmpCodigo)
                End If

                ' OK copies the new client's number and surname back. Cancel clears the client,
                ' with Tag 0 meaning no client.
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    TextBox2.Text = frm.TextBox2.Text
                    Label19.Text = frm.TextBox4.Text
                Else
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                End If

                frm.Dispose()
                Me.Enabled = True
                TextBox2.Focus()
                ' Validation is run by hand so the client fields are re-read after the dialog, and
                ' KeyAscii = 0 keeps the '+' out of the box.
                TextBox2_Validated(sender, e)
                KeyAscii = 0
            End If
            ' '*' opens the client search, which is limited to the current company and to clients
            ' whose state is not 1. A key of 0 from the search means nothing was chosen, and the
            ' client is cleared.
            If (KeyAscii = 42) And TextBox2.ReadOnly = False Then

                Buscar_Tabla_Ultimo("CLIENTES WITH (NOLOCK)", _
                   "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", _
                   "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", _
                   "ISNULL(ESTADOCLIENTE, 0) <> 1 AND CODEMPRESA =", "", "", "NUMFICHA", "Nro.Ficha", "NUMCEDULA", "Cédula", "RUC", "RUC", _
                   "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento")
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else

                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES WITH (NOLOCK)", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    ' The displayed number and full name are both re-read by client code, and
                    ' clienteKey marks that the client came from the search.
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES WITH (NOLOCK)", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    clienteKey = "1"
                End If

                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii = Keys.Enter) Then
            TextBox4.Focus()
        End If
        ' '*' opens the comprobante type search. Choosing nothing, which gives key 0, leaves the
        ' current type unchanged.
        If (KeyAscii = 42) Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
                                "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If Not (k = Keys.Back) And TextBox5.Focused And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            ' A slash is appended to TextBox5 after two and five characters when TextBox5 has
            ' focus and the key is not Backspace.
            TextBox5.AppendText("/")
        End If
        If (k = Keys.Enter) Then
            TextBox5.Focus()
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A slash is appended before a digit once two or five characters are typed. For example,
        ' "12" plus the digit 0 becomes "12/0", which builds a dd/mm/yyyy date.
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If (KeyAscii = Keys.Enter) Then
            TextBox24.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' '*' opens the currency search, unless the box is read-only. Key 0 leaves the current
        ' currency unchanged.
        If (KeyAscii = 42) And TextBox6.ReadOnly = False Then

            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else


                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas

            End If
            e.Handled = True

        End If
        ' Enter moves focus back to TextBox4.
        If (KeyAscii = Keys.Enter) Then
            TextBox4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves from the first quote to the second, and from the second on to the client
        ' number.
        If (KeyAscii = Keys.Enter) Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii = Keys.Enter) Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Cadena As Object
        ' Only letters, accented vowels, digits, the symbols shown, Backspace, Enter, space and
        ' '*' are accepted, and any other key is swallowed.
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"

        If InStr(CStr(Cadena), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' '*' runs the product search only while saving is possible, and the '*' is never
            ' typed into the box.
            If (KeyAscii = 42) And TextBox9.ReadOnly = False Then
                If cmdGrabar.Enabled = True Then
                    BuscarProductos() 'Completar Detalle de ventas
                End If
                e.Handled = True
            End If
            If (KeyAscii = Keys.Enter) Then
                If TextBox9.ReadOnly = False Then
                    ' Enter on an empty product code with no payment rows yet ends line entry: the
                    ' user chooses between a cash sale and a credit sale.
                    If TextBox9.Text.Trim = "" Then

                        If dtFormaCobro.Rows.Count = 0 Then
                            If MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then

                                ' Yes runs the cash path through Button2's handler, then moves
                                ' focus to the save button with the first radio option checked.
                                Button2_Click(Nothing, Nothing)
                                cmdGrabar.Focus()
                                RadioButton1.Checked = True
                            Else

                                ' The general client is refused credit. Any other client gets the
                                ' credit option, the installment setup from cuotas(), focus on the
                                ' installment count, and Button2 hidden.
                                If Label19.Text = "CLIENTE GENERAL" Then
                                    Mensaje("El CLIENTE GENERAL, no puede comprar a crédito")
                                Else

                                    RadioButton2.Checked = True
                                    cuotas()
                                    NumericUpDown1.Focus()
                                    Button2.Visible = False
                                End If
                            End If
                        End If
                    Else
                        ' Enter on a filled code, or on a read-only code box, moves on to
                        ' quantity.
                        TxtMoneda3.Focus()
                    End If

                Else
                    TxtMoneda3.Focus()
                End If

            End If
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' Up from the product code leaves the line area for TextBox18, and Down goes to quantity.
        Select Case e.KeyCode
            Case Keys.Up

                TextBox18.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii = Keys.Enter) Then
            TxtMoneda3.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up from the description goes to the product code, and Down to quantity.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii = Keys.Enter) Then

            ' Enter after quantity goes to the discount box TxtMoneda29 rather than to price.
            TxtMoneda29.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The arrow keys chain code, quantity, price, TxtMoneda5 and TxtMoneda6, and Down from
    ''' TxtMoneda6 wraps back to the code.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii = Keys.Enter) Then
            ' Enter on price uses the same "linea" marker as Volcar2_Click.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select

    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves from TxtMoneda5 to TxtMoneda6.
        If (KeyAscii = Keys.Enter) Then
            TxtMoneda6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii = Keys.Enter) Then
            ' Enter on TxtMoneda6 also sends the "linea" marker.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Up returns to TxtMoneda5, and Down wraps to the product code.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub
End Class
End Namespace
