' Handles the header lookups (customer, preparer, voucher type) and the detail lines of a tint
' order on this form. Adding a line goes through the hidden txtFocus box: a button writes a
' command word into its Text and focuses it. Its GotFocus handler then checks every required field
' and dispatches to agregarDetalle or agregarNuevoDetalle. agregarDetalle copies the entry fields
' into the detail boxes, rebuilds the dataset and grid style, and moves the grid cursor to the
' newest row, up to four rows. Clicking a grid row loads it back for editing, and traer_orden
' reads the next order number.
Imports System.Data
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class Tintometrico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the customer search dialog seeded with the code already typed in TextBox4. On OK it
    ''' copies the chosen code back and runs the validation handler directly, so Label11 shows the
    ''' name without waiting for focus to leave the box. On cancel it clears the code and returns
    ''' focus to it.
    ''' </summary>
    Public Sub CargarCliente()
        Dim frmCliente As New ClienteMostrador2
        Dim funcionCliente As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        frmCliente.TextBox2.Text = TextBox4.Text
        frmCliente.TextBox4.Focus()
        frmCliente.ShowDialog()
        ' The Validated handler never reads its EventArgs, so passing Nothing is harmless.
        Dim args As System.EventArgs = Nothing
        If frmCliente.DialogResult = System.Windows.Forms.DialogResult.OK Then
            TextBox4.Text = ""
            TextBox4.Text = frmCliente.TextBox2.Text
            TextBox4_Validated(Me, args)
        Else
            TextBox4.Text = ""
            TextBox4.Focus()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmCliente.Dispose()
    End Sub

    ''' <summary>
    ''' Validates the customer code against CLIENTES for the current company, passing the save
    ''' button and the name label along. The displayed name is built in SQL as the trimmed surname,
    ''' a space and the trimmed first name. Whatever the helper returns is passed to
    ''' Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label11, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' Same lookup as for the customer, against PREPARADOR, with the description shown in
        ' Label14.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label14, "CODPREPARADOR", "PREPARADOR", "DESPREPARADOR", "NUMPREPARADOR", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Same lookup against TIPOCOMPROBANTE, except that WinPopup1 is also handed to
        ' Principal.Mensaje.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label15, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub


    Private Sub rbBase2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBase2.CheckedChanged

    End Sub

    Private Sub rbBase3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBase3.CheckedChanged

    End Sub
    Private Sub rbBase4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBase4.CheckedChanged

    End Sub

    Private Sub rbBase5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBase5.CheckedChanged

    End Sub

    Private Sub rbBase6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBase6.CheckedChanged

    End Sub

    Private Sub rbMarca8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMarca8.CheckedChanged

    End Sub
    Private Sub rbMarca9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMarca9.CheckedChanged

    End Sub
    Private Sub rbMarca10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMarca10.CheckedChanged

    End Sub
    Private Sub rbMarca12_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMarca12.CheckedChanged

    End Sub
    Private Sub rbMedida14_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMedida14.CheckedChanged

    End Sub
    Private Sub rbMedida15_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMedida15.CheckedChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub rbBase7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBase7.CheckedChanged

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub TextBox1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox100_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox100.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    Private Sub Tintometrico_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Setting "linea" before focusing makes txtFocus_GotFocus validate the entry and then call
        ' agregarDetalle.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Adds the entry as a detail line only while the table holds fewer than four rows. With 3 rows
    ''' the line is added, making 4. With 4 rows the user gets the maximum-load message and the
    ''' header is cleared instead.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim med As Integer
        If detVentas.Rows.Count < 4 Then
            ' Must run before Me.base, Medida and Marca are read below.
            Carga_base_medida_marca()
            med = SentTintometrico.ObtenerCodigoMedida(Medida)

            TextBox7.Text = TextBox1.Text.Trim 'detallecolor.text
            TextBox8.Text = TextBox3.Text.Trim 'detalleobservacion.text
            ' The Tag of each detail box keeps the code (base, medida, marca), while its Text
            ' later receives the display name looked up from that code.
            TextBox10.Tag = Me.base 'detallebase.text

            TextBox11.Tag = med 'detallemedida.text
            TextBox12.Tag = Marca 'detallemarca.text

            ' The quantity typed in TxtMoneda5 becomes the detail quantity.
            TxtMoneda4.Text = TxtMoneda5.Text

            TextBox10.Text = SentTintometrico.ObtenerNombreBase(Me.base)
            TextBox11.Text = SentTintometrico.ObtenerNombreMedida(med)
            TextBox12.Text = SentTintometrico.ObtenerNombreMarca(marca)

            TxtMoneda3.Text = TxtMoneda1.Text 'monto
            ' Relies on late-bound string arithmetic: both texts are converted to numbers using
            ' the current culture. For example, amount 150 and quantity 2 give 300. Text that
            ' cannot be converted raises an exception here.
            TxtMoneda6.Text = TxtMoneda3.Text * TxtMoneda4.Text 'detalletotal
            'montomoneda3, cantidadmoneda4

            Verificar_datos_tintometrico()
            ' The dataset and the grid table style are rebuilt from scratch before the grid is
            ' rebound to the detVentas table.
            MakeDataSet(0)
            MakeDataStyle()

            dgDetalle.DataSource = myDataSet.tables("detVentas")

            ' With no rows, the style and binding are removed so the grid shows nothing.
            If detVentas.Rows.Count = 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            Limpiar_detalle()

            ' The cursor goes to the newest row.
            If detVentas.Rows.Count > 0 Then
                ' Zero-based index of the last row: with 3 rows this is 2. With no rows
                ' ultimaLinea keeps its previous value.
                ultimaLinea = detVentas.Rows.Count - 1
            End If
            ' Making column 0 of that row the current cell moves the grid cursor to it.
            Dim myCurrentCell As New DataGridCell(ultimaLinea, 0)
            dgDetalle.CurrentCell = myCurrentCell

        Else
            Principal.Mensaje("ATENCION: Supero la Carga Maxima.")
            cmdGrabar.Enabled = True
            Limpiar_cabecera()
        End If

    End Sub


    ''' <summary>
    ''' txtFocus acts as a dispatcher. Each required field is checked in order, and the first empty
    ''' one gets a message and the focus, and nothing is added. Only when all pass is the command
    ''' word in txtFocus.Text acted on.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Código de Color")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Observación")
            TextBox3.Focus()
            Exit Sub
        End If

        If TxtMoneda5.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Cantidad")
            TxtMoneda5.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Monto")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Código de Cliente")
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox6.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Preparador")
            TextBox6.Focus()
            Exit Sub
        End If

        ' At least one base option must be checked. The marca and medida groups below follow the
        ' same rule.
        If rbBase1.Checked = False And rbBase2.Checked = False And rbBase3.Checked = False And rbBase4.Checked = False And rbBase5.Checked = False And rbBase5.Checked = False And rbBase6.Checked = False And rbBase7.Checked = False Then

            Principal.Mensaje("Ingrese una Base")
            rbBase1.Focus()
            Exit Sub
        End If

        If rbMarca8.Checked = False And rbMarca9.Checked = False And rbMarca10.Checked = False And rbMarca11.Checked = False And rbMarca12.Checked = False Then

            Principal.Mensaje("Ingrese una Marca")
            rbMarca8.Focus()
            Exit Sub
        End If

        If rbMedida13.Checked = False And rbMedida14.Checked = False And rbMedida15.Checked = False Then

            Principal.Mensaje("Ingrese una Medida")
            rbMedida13.Focus()
            Exit Sub
        End If

        ' The order of these checks matters. The "linea" branch rewrites the text to
        ' "agregarNuevoDetalle()" after the first check has already run, so only agregarDetalle
        ' runs in this pass. A later focus with the text unchanged would run agregarNuevoDetalle.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
        End If
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
        End If
        If txtFocus.Text = "nolimpiar" Then
        End If
    End Sub


    ''' <summary>
    ''' Finds the clicked row by hit-testing the mouse position and stores the value of its first
    ''' column in Linea. It then selects the row and loads it into the entry fields through
    ''' CargarLinea.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim grid As DataGrid
        Dim hti As DataGrid.HitTestInfo
        Try
            grid = CType(sender, DataGrid)
            hti = grid.HitTest(e.X, e.Y)
            ' Any exception in this block, for example from a click that hits no row, is swallowed
            ' by the empty Catch, and the Finally block still runs.
            Linea = dgDetalle(hti.Row, 0)
            dgDetalle.Select(hti.Row)

            Call CargarLinea()


            ' Once a line is loaded, the customer, the preparer and TxtMoneda2 can no longer be
            ' edited.
            TextBox4.ReadOnly = True 'codigo de cliente
            TextBox6.ReadOnly = True 'preparador
            TxtMoneda2.ReadOnly = True

            If TextBox7.Enabled = False Then

            End If

        Catch
        Finally
            ' Focus goes to the detail color box only when that box is enabled.
            If TextBox7.Enabled = False Then


            Else
                'codigo detalle color
                TextBox7.Focus()
            End If
        End Try

    End Sub


    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same dispatch as Volcar2_Click, but the GotFocus handler will call agregarNuevoDetalle.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Linea1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linea1.Click

    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged


    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub dgDetalle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.GotFocus

    End Sub

    Private Sub TextBox2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Resolves the "TIN" voucher type to its code, then asks sentdetpc.Ultimo for the last number
    ''' used by this machine, company and branch. The next order number is that value plus one: 41
    ''' becomes 42. The printer name from the same record is stored as well.
    ''' </summary>
    Private Sub traer_orden()
        TextBox2.Text = ""
        numcompro = "TIN"
        codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, "")
        dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
        Try
            ' If several records come back, the last one wins. If none come back, TextBox2 stays
            ' empty and numero keeps its previous value.
            Do While dr.Read
                numero = dr.Item("ultimo") + 1
                nomImpresora = dr.Item("impresora")
                ' The number is only shown while the save button reads "&Grabar".
                If cmdGrabar.Text = "&Grabar" Then
                    TextBox2.Text = numero
                End If
            Loop
        Catch ex As Exception
            Principal.Mensaje(ex.Message)
        Finally
            ' The reader is closed in Finally, so it is released even when reading fails.
            dr.Close()
        End Try

    End Sub
    Private Sub dgDetalle_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Resize
        ' The grid table style is rebuilt on every resize of the grid.
        MakeDataStyle()
    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click

    End Sub
End Class
End Namespace
