' Manages the exchange-rate, price-percentage and invoice-loading parts of the stock receipt form,
' with Option Compare Text making this file's string comparisons case-insensitive. Validating the
' currency code in TextBox6 calls MonedaCotizacion, which loads the day's rates into the four rate
' radio buttons' Tag values and copies the sale rates into TxtMoneda1 and TxtMoneda2. Afterwards,
' checking a radio button copies its Tag into the matching box, but only while cmdGrabar is
' enabled. The Panel5 percentage panel is driven by TextBox18, TxtMoneda22 and its buttons;
' accepting recalculates prices. Key handlers chain focus between fields, and '*' opens a lookup.
Option Compare Text
Imports Funcion.Funcion
Imports System.Data.OleDb
Namespace stock
Partial Public Class ComprasRecepcion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches one row of rates for the company, the currency key held in TextBox6.Tag and the date
    ''' typed in TextBox5, then binds each rate to a radio button's Tag so the CheckedChanged
    ''' handlers can read it later.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotiza As New DataSet
            dsCotiza = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

            ' Existing bindings are cleared first because binding the same property twice throws,
            ' and the form calls this method again on each currency validation.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsCotiza, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsCotiza, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsCotiza, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsCotiza, "Table.Cotizacion2Compra"))

            ' Checking the button raises its CheckedChanged handler, but the rate is assigned here
            ' as well so the box is filled even while cmdGrabar is disabled.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch ex As System.Exception
            ' Any failure, such as a missing row in the result, blanks both rate boxes, so the
            ' check in Finally reports the missing rate.
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
        Finally
            ' Runs on success and failure alike; if either rate is empty, the user is asked to
            ' enter a rate for that date.
            If TxtMoneda1.Text.Length() = 0 Or TxtMoneda2.Text.Length() = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Closes the percentage panel, re-enables the other panels and recalculates both the price and
    ''' the suggested price from the new percentages.
    ''' </summary>
    Private Sub cmdAceptarPorcentaje_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarPorcentaje.Click
        HabilitarPaneles()
        Me.Panel5.Visible = False
        Cargarprecio()
        CargarprecioSugerido()
    End Sub

    Private Sub cmdCancelarPorcentaje_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelarPorcentaje.Click
        ' Pending percentage data is cleared only when cmdGrabar has a caption; the panel is
        ' closed either way.
        If Me.cmdGrabar.Text <> "" Then
            LimpiarPorcentajePrecio()
        End If
        HabilitarPaneles()
        Me.Panel5.Visible = False
    End Sub
    ''' <summary>
    ''' Checks the customer-type code against its table, fills Label48 and shows any message the
    ''' check returns.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptarPorcentaje, TextBox18, Label48, "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", Principal.EmpCodigo))
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda22.Focus()
            Case Keys.Down
                TxtMoneda22.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Characters missing from Principal.StringCadena become 0 and are suppressed at the end, so
    ''' Enter and '*' reach their branches only if that string contains them.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then KeyAscii = 0
        ' An empty customer type with Enter skips straight to the accept button, while a filled
        ' one moves on to the percentage box.
        If KeyAscii = Keys.Enter Then
            If TextBox18.Text = "" Then
                cmdAceptarPorcentaje.Focus()
            Else
                TxtMoneda22.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            buscar_tabla("TIPOCLIENTE", "NUMTIPOCLIENTE", "CODTIPOCLIENTE", "DESTIPOCLIENTE", "")
            ' A key of 0 from the lookup means nothing was chosen, so the key, code and
            ' description are all reset.
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox18.Tag = 0
                TextBox18.Text = ""
                Label48.Text = ""
            Else
                ' Tag keeps the table key, the box shows the type's number and the label shows its
                ' description, both read back by that key.
                TextBox18.Tag = MdBuscador.Campo_clave_tablas
                TextBox18.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
                Label48.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same character filter as TextBox18; Enter moves focus to pbActualizarPorcentaje,
    ''' whose GotFocus handler adds the percentage line.
    ''' </summary>
    Private Sub TxtMoneda22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then KeyAscii = 0
        If KeyAscii = Keys.Enter Then
            Me.pbActualizarPorcentaje.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox18.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' A click adds the percentage line, and so does merely focusing this button (see the GotFocus
    ''' handler below).
    ''' </summary>
    Private Sub pbActualizarPorcentaje_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarPorcentaje.Click
        AgregarPorcentaje()
    End Sub

    Private Sub pbEliminarPorcentaje_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarPorcentaje.Click
        EliminarPorcentajePrecio()

    End Sub
    Private Sub pbActualizarPorcentaje_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarPorcentaje.GotFocus
        Me.AgregarPorcentaje()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub


    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
    End Sub
    ''' <summary>
    ''' Loads a purchase invoice only when TextBox11.Tag holds a positive key and no detail row
    ''' already has that key in its "compra" column; for example, a Tag of 15 with an existing row
    ''' whose compra is 15 shows a message and loads nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCargarFactura.Click
        If TextBox11.Tag > 0 Then
            Dim i As Int32
            Dim band As Boolean = False
            ' The loop counts from 1, so i - 1 is the zero-based row index.
            For i = 1 To detRecepcion.Rows.Count
                If detRecepcion.Rows(i - 1).Item("compra") = TextBox11.Tag Then
                    Mensaje("Ya existe descargada esta Factura de Compra en el detalle")
                    band = True
                    Exit For
                End If
            Next
            If band = False Then
                ' calcularPrecio is true only while CargaDetalleFactura runs and is reset right
                ' after it returns.
                calcularPrecio = True
                CargaDetalleFactura()
                calcularPrecio = False
            End If
        Else
            Mensaje("Debe ingresar un tipo y numero de Factura de Compra")
        End If
    End Sub

    Private Sub dgPorcentajePrecio_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgPorcentajePrecio.Navigate

    End Sub

    ''' <summary>
    ''' Uses the click position to find the grid row, stores that row's first-column value in
    ''' Linea_5, selects the row and loads it into the editing fields; any error during this is
    ''' ignored.
    ''' </summary>
    Private Sub dgPorcentajePrecio_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPorcentajePrecio.MouseUp
        Try
            Dim dGrid As DataGrid = CType(sender, DataGrid)
            Dim HTI As DataGrid.HitTestInfo = dGrid.HitTest(e.X, e.Y)
            Linea_5 = dgPorcentajePrecio.Item(HTI.Row, 0)
            Me.dgPorcentajePrecio.Select(HTI.Row)
            CargarLineaPorcentajePrecio()
        Catch
        Finally
        End Try
    End Sub

    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The action to run is passed as text through txtFocus, and focus is then moved to that
        ' box.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' An empty currency code falls back to the default currency; otherwise the decimal settings
    ''' are loaded before MonedaCotizacion reads the rates for the validated currency.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalCotizacion()
            decimalmoneda()
            MonedaCotizacion()
        End If

    End Sub

    ''' <summary>
    ''' Up and Down arrows move along the chain TextBox5, TextBox6, TxtMoneda1, TxtMoneda2,
    ''' TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub


    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' While the form is editable, choosing the purchase or sale rate replaces the first rate box
    ''' with that button's bound value.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    ''' <summary>
    ''' Same as above for the second rate box.
    ''' </summary>
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub

    ''' <summary>
    ''' '*' opens the currency lookup and rebinds TextBox6.Text to the number of the chosen
    ''' currency; unlike TextBox18, this box applies no character filter.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "")
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If

        ' Enter moves to the first rate box.
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from the first rate box to the second, and from the second on to TextBox7.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda2.Focus()

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox7.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub dgRecepcion_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgRecepcion.Navigate

    End Sub
End Class
End Namespace
