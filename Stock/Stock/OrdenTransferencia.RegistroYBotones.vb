' Drives the transfer-order form's record cycle: starting, modifying, saving, cancelling and
' deleting an order, and stepping through stored orders. The buttons' click handlers call these
' routines. Navigation reloads dsRecorrer only while CargarDatos is True, moves the binding
' position, then calls AsignarDataBinds, which fetches the order's header and rebuilds the detail
' grid through CargarDetalle. Grabar picks insert or update from cmdGrabar's caption, which Nuevo
' and Modificar set. Saving, cancelling or deleting sets CargarDatos so the next navigation
' refetches. With Option Compare Text, caption comparisons such as "&Grabar" ignore case.
Option Compare Text
Imports System.Data.SqlClient
Namespace stock
Partial Public Class OrdenTransferencia
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
#End Region

    ''' <summary>
    ''' Draws a bracket of six line controls around control a, which is late-bound through Object.
    ''' With a at (100,50), 80 wide and 20 high, Linea1 lands at (98,25) sized 3x45, Linea2 at
    ''' (98,69) sized 84x3, Linea3 at (179,48) sized 3x22, and Linea6 at (98,25) sized 64x3.
    ''' BringToFront comes first so the lines draw above neighbouring controls; passing Mostrar
    ''' False hides them.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()
        ' Defaults the branch to the logged-in one: the number goes in Text and the code in Tag,
        ' which insertar later sends.
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        ' Only an empty date is defaulted, so a date the user already typed is kept.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        txtFocus.Text = "agregarNuevoDetalle()"
        ' TextBox8 holds the order's state; Modificar and Eliminar refuse an order whose state is
        ' 1.
        TextBox8.Text = 1
        Estado = 0
        TextBox11.Text = 0
        TextBox13.Text = 0
        DeshabilitarBotones()
        ' This caption makes Grabar take the insert branch.
        cmdGrabar.Text = "&Grabar"
        ' A fresh DataSet plus MakeTable gives the new order an empty detail table.
        myDataSet = New DataSet
        MakeTable()
        MonedaPredeterminada()
        TextBox2.Select()

    End Sub

    Private Sub Modificar()

        ' Val turns state text into a number, so an order whose state is 1 is locked against
        ' changes.
        If Val(TextBox8.Text) = 1 Then
            Mensaje("Este Comprobante no puede ser modificado por que ya fue aceptado.")
            Exit Sub
        End If
        Dim OpcionMensaje As New frmMensaje
        OpcionMensaje.lblMensaje.Text = "Desea modificar el Comprobante"
        OpcionMensaje.ShowDialog()
        If OpcionMensaje.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            ' With detail lines present, GroupBox2 is disabled; with none, the grid is emptied
            ' instead.
            If detOrdenCompra.Rows.Count > 0 Then
                GroupBox2.Enabled = False
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            ' Branch, sale, voucher type and number become read-only, so the update keeps the same
            ' keys.
            TextBox17.ReadOnly = True
            TextBox2.ReadOnly = True
            TextBox3.ReadOnly = True
            TextBox4.ReadOnly = True
            ' The changed caption sends the next Grabar through ao.Modificar instead of insertar.
            cmdGrabar.Text = "&GrabarMod."
            TextBox5.Focus()
        End If
        ' Disposed on both answers, since ShowDialog does not dispose the form itself.
        OpcionMensaje.Dispose()

    End Sub

    Private Sub Grabar()

        ' Checks run in order, and the first failing field gets focus and stops the save, so only
        ' one message appears at a time.
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Numero")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Fecha")
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val returns 0 for non-numeric text, so "abc" is rejected here as well as "0".
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' An order with no detail lines is never sent to the database.
        If detOrdenCompra.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            'grabar los datos en la BD
            TextBox1.Text = ao.insertar(TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox17.Tag, TextBox2.Tag, 0, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detOrdenCompra, Principal.IpMaquina, "", Now.ToShortDateString())
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            Mensaje("Registro grabado correctamente")
        Else
            'modificar
            If Not ao.Modificar(TextBox1.Text, TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox8.Text, detOrdenCompra, TextBox3.Text, Principal.SucDescripcion, Now.ToShortDateString()) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente")
        End If
        ' Reached only after a successful insert or update: the next navigation reloads, the order
        ' is printed, and Nuevo starts a blank order.
        GroupBox2.Enabled = True
        CargarDatos = True
        cmdGrabar.Text = "&Grabar"
        MoverLinea(Me, False)
        HabilitarBotones()
        ImprimirComprobante()
        limpiar()
        limpiarDetalle()
        Nuevo()

    End Sub

    Private Sub Cancelar()

        ' Emptying detOrdenCompra drops unsaved lines before the header fields are cleared.
        detOrdenCompra.Clear()
        limpiar()
        limpiarDetalle()
        GroupBox2.Enabled = True
        HabilitarBotones()
        ' Forces the next navigation to refetch, because the shown data may no longer match
        ' dsRecorrer's position.
        CargarDatos = True
        MoverLinea(Me, False)
        cmdNuevo.Focus()

    End Sub

    Private Sub Eliminar()

        ' Uses the same state rule as Modificar: a state of 1 cannot be deleted.
        If Val(TextBox8.Text) = 1 Then
            Mensaje("Este Comprobante no puede ser eliminado por que ya fue aceptado.")
            cmdNuevo.Focus()
            Exit Sub
        End If
        Dim OpcionMensaje As New frmMensaje
        OpcionMensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
        OpcionMensaje.ShowDialog()
        If OpcionMensaje.DialogResult = DialogResult.Yes Then
            ' The order is deleted by the numeric code in TextBox1; only success clears the form
            ' and flags a reload.
            If ao.eliminar(Val(TextBox1.Text)) Then
                Mensaje("Registro eliminado correctamente")
                limpiar()
                limpiarDetalle()
                CargarDatos = True
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        OpcionMensaje.Dispose()
        cmdNuevo.Focus()

    End Sub

    Public Sub Primero()
        ' Each navigation step resets EstadoDetalle, reloads if needed, moves the "Table"
        ' position, and then rebinds the header and detail.
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The binding manager clamps the position, so pressing Siguiente on the last row leaves
        ' the position unchanged.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the index of the last row.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub VerificarDatos()
        ' Refetches the order list only once after CargarDatos was set, then clears the flag so
        ' later steps reuse the list.
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = ao.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds(ByVal dslocal As System.Data.DataSet)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        'codigo
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODORDENTRANSFER"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The header query is keyed on the trimmed code; Val turns empty text into 0.
        dsMoverVentas = ao.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENTA"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMORDEN"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAORDEN"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' These run after the currency fields are filled and before the exchange-rate fields are
        ' bound.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        ' Removing the bindings leaves the copied values in the controls, so later edits never
        ' write back into the datasets.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Re-applies the rates through TextoSQL once the binding is gone.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Loads the header for whatever code TextBox1 already holds, so the caller must set TextBox1
    ''' first; unlike AsignarDataBinds, TextBox1 is not bound here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = ao.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENTA"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMORDEN"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAORDEN"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()

    End Sub

    Public Sub CargarDetalle()
        ' Each reader row is loaded into the detail entry controls as if typed, appended by
        ' MakeDataSet, and then those controls are cleared.
        limpiarDetalle()
        myDataSet = New DataSet
        dr = ao.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDAD"))
                ' The formatted text is converted back to Decimal, so TextoSQL's output must parse
                ' in the current culture.
                Dim Cant As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("COSTO"))
                Dim precio As Decimal = TxtMoneda4.Text
                ' Line amount is quantity times cost, for example 3 × 12.50 = 37.50.
                TxtMoneda5.TextoSQL(Cant * precio)
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("ULTIMOCOSTO"))
                TxtMoneda19.TextoSQL(dr("PORCENTAJEIVA"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed and the grid refreshed even when reading a row throws.
            dr.Close()
            MakeDataStyle()
            Try
                If detOrdenCompra.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")
                    ' Selects the first column of the last line, for example row 4 when there are
                    ' 5 lines.
                    Dim nm As Integer = detOrdenCompra.Rows.Count - 1
                    Dim cell As New DataGridCell(nm, 0)
                    dgDetalle.CurrentCell = cell
                Else
                    ' With no lines, the styles and source are removed so the grid shows nothing
                    ' from the previous order.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                ' Grid errors are shown in a message box and do not stop the routine.
                MsgBox(ex.ToString)
            End Try
            cmdNuevo.Focus()
        End Try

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


    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        ' Writes the marker text "linea" into txtFocus and moves focus there.
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click

        ' After the search, focus goes to TextBox9, the field CargarDetalle fills with the
        ' barcode.
        buscar()
        TextBox9.Focus()

    End Sub
End Class
End Namespace
