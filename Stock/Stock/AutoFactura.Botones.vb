' Loads, edits and totals the detail lines of a purchase voucher, and validates its header fields
' against lookup tables. CargarDetalle reads the stored lines into the shared myDataSet table
' "detCompra" that dgDetalle shows. A grid click sets Linea, which EliminarDetalle uses to remove
' a row and renumber the rest. MakeTotales recomputes the footer amounts from that table. Header
' codes typed by the user are turned into ids kept in each TextBox's Tag, and later steps read
' those Tags. Several buttons hand a command word to txtFocus and move focus there instead of
' acting directly.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class AutoFactura
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilds the detail table from the database for the purchase whose key is in TextBox1. It
    ''' replays each stored line through the line editor controls, so rows get the same shape and
    ''' formatting as lines typed by hand.
    ''' </summary>
    Public Sub CargarDetalle()
        ' A fresh DataSet is created and MakeTable is called before the loop, because MakeDataSet
        ' appends each line into that table; reusing the old one would duplicate lines.
        myDataSet = New DataSet
        MakeTable()
        Limpiardetalle()
        ' The reader stays open for the whole loop and is released only in the Finally block
        ' below.
        dr = sentCompras.drDetalle(TextBox1.Text)
        ' The scratch control TxtMonedaTemp is used as a formatter. Its decimal count is set first
        ' so every line amount is rendered with the currency's decimals.
        TxtMonedaTemp.TxtMonedaDecimales = candecimales
        Try

            Do While dr.Read
                TextBox9.Text = dr("codigobarra")
                TextBox10.Text = dr("desproducto")
                txtmoneda3.Text = dr("cantidadcompra")
                txtmoneda4.Text = dr("costounitario")
                ' A line with IVA above zero puts its whole amount in the taxed field (txtmoneda6)
                ' and zero in the exempt one (txtmoneda5); otherwise the other way round. Example:
                ' cost 10 × quantity 3 with iva 10 gives txtmoneda6 = 30 and txtmoneda5 = 0.
                If dr("iva") > 0 Then
                    txtmoneda5.Text = 0
                    ' The product of cost and quantity goes in through TextoSQL and comes back out
                    ' through Text, so it arrives already formatted.
                    TxtMonedaTemp.TextoSQL(dr("costounitario") * dr("cantidadcompra"))
                    txtmoneda6.Text = TxtMonedaTemp.Text
                Else
                    TxtMonedaTemp.TextoSQL(dr("costounitario") * dr("cantidadcompra"))
                    txtmoneda5.Text = TxtMonedaTemp.Text
                    txtmoneda6.Text = 0
                End If
                ' The amounts are passed through TextoText again so both fields carry the
                ' control's display format before MakeDataSet copies them.
                TxtMoneda5.TextoText(txtmoneda5.Text)
                TxtMoneda6.TextoText(txtmoneda6.Text)
                txtmoneda17.Text = dr("iva")
                ' The line's currency code is parked in TextBox10.Tag so CotizacionMonedaProducto
                ' can use it for this line.
                TextBox10.Tag = dr("codmoneda")
                CotizacionMonedaProducto()
                MakeDataSet()
                ' The editor is cleared after each append, so no field from one stored line
                ' carries over into the next.
                Limpiardetalle()
            Loop
        Finally
            ' This runs even if a line fails: the reader is closed and the grid is re-bound to
            ' whatever rows were loaded so far.
            dr.Close()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
        End Try
        ' The footer is filled from totaldescuento, totaliva and totalfactura rather than from
        ' MakeTotales, so these fields must already hold the values for this purchase.
        TxtMoneda10.TextoText(totaldescuento)
        TxtMoneda11.TextoText(totaliva)
        TxtMoneda12.TextoText(totalfactura)
        sentCompras.drDetalle(TextBox1.Text).Close()
    End Sub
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
    ''' Sends the "linea" command to txtFocus by writing the word into it and focusing it.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' Opens the product search and returns focus to the barcode field so the chosen product
        ' can be confirmed from there.
        buscar()
        TextBox9.Focus()
    End Sub
    Private Sub Copiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copiar2.Click

    End Sub
    ''' <summary>
    ''' Removes the grid line whose 1-based number is in Linea, after a Yes/No prompt. It then
    ''' renumbers the remaining rows and recomputes the totals. Linea = 0 means no line is selected,
    ''' and nothing happens.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Me.Linea = 0 Then Exit Sub
        Dim ms As New frmMensaje
        ms.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        ms.ShowDialog()
        If ms.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim i As Integer
            Dim ds As New DataSet
            i = (Me.Linea - 1)
            detCompra.Rows(i).Delete()
            Dim u As Integer
            u = (detCompra.Rows.Count) - 1
            i = 0
            Do While i <= u
                detCompra.Rows(i).Item("Lin") = i + 1

                i = i + 1
            Loop
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
            limpiardetalle()
            ' EstadoDetalle goes back to 0 and the editor is cleared, so the next entry starts a
            ' new line instead of editing the deleted one.
            EstadoDetalle = 0
            MakeTotales()
        End If
        ms.Dispose()
    End Sub
    ''' <summary>
    ''' Each toolbar button is a pair of controls. Moving over the "1" control hides it and shows
    ''' the "2" control, and leaving the "2" control restores the "1" control. Clicks are therefore
    ''' handled on the "2" controls, which are the ones under the pointer.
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
    ''' Each of the six line editor controls reports focus gained (True) and lost (False) to
    ''' MoverLinea, with itself as sender.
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

    ''' <summary>
    ''' Sends the "agregarNuevoDetalle()" command to txtFocus, the same way Volcar2 sends "linea".
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to the date field. '*' (42) opens the supplier lookup and loads the
    ''' chosen supplier's code. A null character (0) is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        Dim Tabla As DataSet
        If Key = 13 Then
            TextBox5.Focus()
        End If
        If Key = 42 Then
            Tabla = New DataSet
            ' Buscar_Tabla leaves the chosen key in the shared Campo_clave_tablas, which is read
            ' right after it to fetch the code.
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox2.DataBindings.Clear()
            Tabla.Dispose()
            Tabla.Clear()
            Tabla = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(Campo_clave_tablas), EmpCodigo)
            ' The text is bound to the fetched row's NUMCODIGO column. TextBox2_Validated then
            ' resolves it into the supplier id.
            TextBox2.DataBindings.Add(New Binding("Text", Tabla, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            txtSucursalCob.Focus()
        End If
        If Key = 42 Then
            ' Lists only voucher types flagged for purchases and electronic use. The result is
            ' applied only when Campo_clave_tablas is non-zero, so cancelling the lookup leaves
            ' the three fields as they were.
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "COMPRAS=1 AND ELECTRONICO = 1 AND 1 = ", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then 'Enter as Tab+
            TextBox5.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then 'Enter as Tab+
            TextBox7.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        Dim Tabla As DataSet
        If Key = 42 Then
            Tabla = New DataSet
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox6.DataBindings.Clear()
            Tabla.Dispose()
            Tabla.Clear()
            Tabla = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", Tabla, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If
        If Key = 13 Then
            TxtMoneda1.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            TxtMoneda2.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then 'Enter as Tab+
            TextBox7.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        ' '*' opens the product search only while cmdGrabar is enabled, which is the edit state.
        ' The star itself is never typed, in either state.
        If Key = 42 Then
            If Me.cmdGrabar.Enabled Then
                buscar()
                e.Handled = True
            End If
            e.Handled = True
        End If
        If Key = 13 Then
            txtmoneda3.Focus()
        End If
        If Key = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Up and Down arrows cycle through the line editor fields. Up from the barcode field wraps to
    ''' txtmoneda6, and Down from txtmoneda6 wraps back to TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtmoneda6.Focus()
            Case Keys.Down
                txtmoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            txtmoneda3.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                txtmoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            txtmoneda4.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                txtmoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            txtmoneda5.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtmoneda3.Focus()
            Case Keys.Down
                txtmoneda5.Focus()
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            txtmoneda6.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter in the last line field sends the "linea" command, the same one Volcar2 sends.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Key As System.Int16 = Asc(e.KeyChar)
        If Key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtmoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs only while editing and while cmdGrabar shows "&amp;Grabar". It turns the typed supplier
    ''' code into its id in TextBox2.Tag. A result of 0 means the code does not exist: the user is
    ''' warned and focus goes back to the field.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo)
                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox2.Focus()
                Else
                    'TILDES CONSTANCIA
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo)
                    ' When the ao flag is set, the taxpayer certificate dialog opens, and its four
                    ' values are copied into form fields before it is disposed.
                    If ao = True Then
                        Dim ac As New ConstanciaContribuyente
                        ac.ShowDialog()
                        nro_concepto = ac.nro_concepto
                        fecha_conceto = ac.fecha_conceto
                        des_constancia = ac.des_constancia
                        nro_control = ac.nro_control
                        ac.Dispose()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the supplier and currency checks, this one does not check the button caption. On an
    ''' unknown code it empties the field instead of sending focus back.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Me.cmdGrabar.Enabled Then
            TextBox3.Text = TextBox3.Text.ToUpper
            Label20.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rejects an empty voucher number, and also a number already recorded for the same voucher
    ''' type, nrotimbrado, company and supplier. The WHERE fragment is built from TextBox3.Tag and
    ''' TextBox2.Tag, so both codes must already be validated.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Cli As Long
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim Codcliente As Long
                    Codcliente = CLng(TextBox2.Tag)
                    ' Apostrophes in nrotimbrado are doubled so the value stays a valid SQL string
                    ' literal, for example O'X becomes 'O''X'. A result above 0 is the id of the
                    ' existing purchase.
                    Cli = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NROTIMBRADO = '" & Replace(nrotimbrado, "'", "''") & "' AND NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODPROVEEDOR = " & Codcliente & " ")
                    If Cli > 0 Then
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
    ''' Resolves the currency code into TextBox6.Tag. Only after that does it run decimalmoneda and
    ''' then MonedaCotizacion, which reads that Tag.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                TextBox6.Text = TextBox6.Text.ToUpper
                Label21.Text = ""
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    Dim mo As String
                    mo = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = mo
                    decimalmoneda()
                    MonedaCotizacion()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the description, code and id of the currency that Predeterminado returns, ordered by
    ''' PRIORIDAD, into Label21 and TextBox6. It then loads that currency's rates. Any error is
    ''' swallowed, and the empty-code check in Finally is the only signal that no default was found.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try

            Dim DT As New DataSet
            DT = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()
            Me.Label21.DataBindings.Add(New Binding("Text", DT, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", DT, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", DT, "Table.CODMONEDA"))
            ' codmoneda is copied from the Tag binding just added, so it holds the bound row's id.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch

        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the buy and sell rates for the currency in TextBox6.Tag on the date in TextBox5 into
    ''' the Tags of the four radio buttons. The two buy rates are then copied into TxtMoneda1 and
    ''' TxtMoneda2. Errors are swallowed, and an empty rate field afterwards is what triggers the
    ''' warning.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            Dim DT As New DataSet
            DT = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            ' The rates are held in the radio buttons' Tag through bindings, so whichever rate is
            ' later picked can be read from the checked button.
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", DT, "Table.Cotizacion1Compra"))
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", DT, "Table.Cotizacion1Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", DT, "Table.Cotizacion2Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", DT, "Table.Cotizacion2Venta"))

            rbCotizacion1Compra.Checked = True
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            ' Each rate goes through TextoSQL after being assigned, so the field holds it in the
            ' control's own format.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Compra.Checked = True
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            rbCotizacion2Compra.Checked = True
        Catch

        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox6.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The Delete key asks for confirmation and, on Yes, only shows a message. Rows are removed
    ''' through EliminarDetalle (Borrar2).
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests the click and stores that row's column 0 value in Linea, the 1-based number
    ''' EliminarDetalle relies on. It then selects the row and loads it into the editor. A click
    ''' outside any row makes the cell read fail; the empty Catch swallows this and Linea keeps its
    ''' previous value.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea = dgDetalle(myHitInfo.Row, 0)
            dgDetalle.Select(myHitInfo.Row)
            CargarLinea()
        Catch

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the footer from every row of detCompra: exempt, taxed, their subtotal, IVA and
    ''' the grand total. The discount typed in TxtMoneda10 is kept, and an empty field counts as 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim b As Integer
        Dim dExenta As Decimal
        Dim dGravada As Decimal
        Dim Tiva As Decimal
        Dim TDescu As Decimal
        If TxtMoneda10.Text.Length = 0 Then
            TDescu = CDec(0)
        Else
            TDescu = CDec(TxtMoneda10.Text)
        End If
        dExenta = CDec(0)
        dGravada = CDec(0)
        Tiva = CDec(0)

        ' Rows are visited as b−1 for b from 1. An empty table skips the loop, so every sum is 0
        ' and the total shown is minus the discount.
        For b = 1 To detCompra.Rows.Count
            dExenta = dExenta + (detCompra.Rows(b - 1)("Exenta"))
            dGravada = dGravada + (detCompra.Rows(b - 1)("Gravada"))
            Tiva = Tiva + (detCompra.Rows(b - 1)("Iva"))
        Next
        TxtMoneda10.TextoText(TDescu)
        TxtMoneda9.TextoText(dExenta + dGravada)
        TxtMoneda7.TextoText(dExenta)
        TxtMoneda8.TextoText(dGravada)
        ' Only the summed IVA is rounded, to the currency's decimals. Math.Round on a Decimal
        ' sends exact midpoints to the even digit, so 0.125 becomes 0.12 with 2 decimals.
        Tiva = System.Math.Round(Tiva, candecimales)
        TxtMoneda11.TextoText(Tiva)
        ' Example: exempt 100, taxed 200, IVA 20.456 rounded to 20.46, discount 10, gives a total
        ' of 310.46.
        TxtMoneda12.TextoText(((dExenta + dGravada) + Tiva) - TDescu)
    End Sub


End Class
End Namespace
