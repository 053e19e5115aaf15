' Stock adjustment vouchers are created, edited, saved, deleted and browsed here. Browsing moves a
' binding position over dsRecorrer, the list of voucher codes. AsignarDataBinds then loads that
' voucher's header into dsMoverAjustes and the controls, and CargarDetalle rebuilds the detail
' grid from a data reader. The cmdGrabar caption ("&Grabar" or "&Grabar Mod.") is shared state
' that tells Grabar whether to insert or update. The CargarDatos flag makes the next
' VerificarDatos reload the browse list once; it is set after a save, a cancel or a delete.
Imports BD.Datos
Imports System.Data.OleDb
Imports Funcion.Funciones
Namespace stock
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Frames control a with six line controls, brought to front so other controls don't cover
    ''' them. Each line is placed from a's location and size, e.g. a at (100,50) with width 80 puts
    ''' Linea2 at x 98, y 69, width 84. a is typed Object, so Location, Width and Height are
    ''' resolved late, at run time.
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
        ' Fills the branch from the session's SucCodigo: TextBox2 shows the branch number, its Tag
        ' holds the code, Label1 shows the description.
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label1.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox5.Text = funFecha()
        CargarVentasConfig()
        ConceptoPredeterminado()
        ' A new detail table and grid style are built, and the grid is bound to an empty dataset,
        ' so no lines from the previously shown voucher remain.
        MakeTable()
        MakeDataStyle()
        myDataSet = New DataSet("detAjustes")
        Me.dgDetalle.DataSource = myDataSet.tables("detAjustes")
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        ' The "&Grabar" caption is what makes Grabar insert rather than update.
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        TextBox3.Focus()
        ' Only users of level 1 may change the branch of a new voucher.
        If UsuNivel <> 1 Then
            TextBox2.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Reads StockNegativo from the company's sales configuration; if several rows come back, the
    ''' last one wins. Errors are swallowed, so on failure StockNegativo keeps its previous value.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    StockNegativo = dr.Item("StockNegativo")
                End While
            Catch

            Finally
                ' Closes the reader even when reading a row fails.
                dr.Close()
            End Try

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Nothing changes unless the user confirms. The caption "&amp;Grabar Mod." switches Grabar to
    ''' update mode.
    ''' </summary>
    Private Sub Modificar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea modificar el Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            ' Branch, voucher type, number and GroupBox4 are locked, so an edit can't change these
            ' fields.
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            GroupBox4.Enabled = False
            TextBox3.Focus()
        End If
        msg.Dispose()
    End Sub
    ''' <summary>
    ''' Checks run in this order, and the first failure shows a message, focuses the offending
    ''' control and stops. A Tag of 0 means nothing was selected.
    ''' </summary>
    Private Sub Grabar()
        If TextBox7.Tag = 0 Then
            Mensaje("Debe cargar un concepto")
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("No ha seleccionado una moneda para este Comprobante")
            TextBox6.Focus()
            Exit Sub
        End If

        ' The empty check comes first so that a blank box gets its own message; Val also yields 0
        ' for non-numeric text such as "abc", so that is rejected too.
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        ' One of the two adjustment-type options must be chosen.
        If RadioButton1.Checked = False Then
            If RadioButton2.Checked = False Then
                Mensaje("Seleccione al tipo de ajuste")
                RadioButton1.Focus()
                Exit Sub
            End If
        End If

        Dim CantidadFilas As Integer = detAjustes.Rows.Count
        If CantidadFilas = 0 Then
            Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ")
            Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Insert returns the new voucher code into TextBox1; a code of 0 means nothing was
            ' stored.
            TextBox1.Text = sentAjustes.Insertar(TextBox8.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox13.Text, TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina, SucCodigo)
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            ' Reads back the number actually stored for the new code. If it differs from the one
            ' typed, the form shows it and tells the user.
            numero = sentFuncion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)
            If numero <> TextBox4.Text Then
                TextBox4.Text = numero
                Mensaje("Registro grabado con Numero de Comprobante: " & numero)
            Else
                Mensaje("Registro grabado correctamente")
            End If
        Else
            ' Update mode sends the existing code from TextBox1 along with the current header and
            ' detail table; False means the update failed.
            If sentAjustes.Modificar(TextBox8.Text, TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox13.Text, TxtMoneda12.TxtMonedaBase, detAjustes) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente")
        End If
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Forces the next VerificarDatos to reload the browse list.
        CargarDatos = True
        ' After an edit the caption goes back to insert mode and the form stays on the record.
        ' After an insert the list is reloaded and positioned on its last entry, and that
        ' voucher's header and detail are shown.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            limpiar()
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
            CargarDetalle()
        End If

        ' Runs after both an insert and an update, once the form shows the saved voucher.
        ImprimirComprobante()
    End Sub
    ''' <summary>
    ''' Discards the unsaved voucher, re-enables the buttons and reloads the browse list.
    ''' </summary>
    Private Sub Cancelar()
        detAjustes.Clear()
        limpiar()
        limpiarDetalle()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        Me.cmdNuevo.Focus()
    End Sub
    Private Sub Eliminar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar el Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Deletion passes the full header plus the detail table, not only the code; Val turns
            ' a blank code into 0.
            If sentAjustes.eliminar(Val(TextBox1.Text), TextBox2.Tag, detAjustes, Val(TextBox13.Text), EmpCodigo, TextBox3.Tag, TextBox6.Tag, TextBox4.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text, TextBox7.Tag, TxtMoneda12.TxtMonedaBase, UsuCodigo) = True Then
                Mensaje("Registro eliminado correctamente")
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        msg.Dispose()
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, reloads the list if CargarDatos is set, moves
    ''' the binding position and then loads that voucher.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' Past the last record, the currency manager clamps the position, so the same voucher is
        ' reloaded.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Reloads only when flagged and clears the flag afterwards, so repeated browsing reuses the
    ''' same list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentAjustes.DsRecorrerCodigo(EmpCodigo, UsuNivel, SucCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Binding TextBox1 to the browse list puts the current voucher code into TextBox1.Text. That
    ''' code is then used to fetch the voucher's header row into dsMoverAjustes, which the other
    ''' controls are bound to.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As System.Data.DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.CODAJUSTE"))
        ' The previous header dataset is disposed and cleared before it is replaced by the new
        ' query result.
        dsMoverAjustes.Dispose()
        dsMoverAjustes.Clear()
        dsMoverAjustes = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODSUCURSAL"))
        Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMAJUSTE"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.FECHAAJUSTE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODCONCEPTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMCONCEPTO"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.OBSERVACION"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.DESCONCEPTO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODMONEDA"))
        ' Called after TextBox6.Tag has received the currency code and before the quotation boxes
        ' are bound.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.COTIZACION2"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.TIPOAJUSTE"))
        ' A TIPOAJUSTE of 1 selects the first option; any other value selects the second.
        If TextBox13.Text = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If

        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.TOTALCOSTOAJUSTE"))

        ' The bindings are cleared again once the values are in the controls. The currency boxes
        ' are then passed their own text through TextoSQL.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' The detail is loaded last, since CargarDetalle reads the voucher code from TextBox1.
        CargarDetalle()
    End Sub
    ''' <summary>
    ''' Same loading as AsignarDataBinds, but the voucher code comes from the parameter rather than
    ''' the browse list. TextBox1 is not rebound here, and CargarDetalle still reads its code from
    ''' TextBox1.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverAjustes.Dispose()
        dsMoverAjustes.Clear()
        dsMoverAjustes = sentAjustes.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODSUCURSAL"))
        Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMAJUSTE"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.FECHAAJUSTE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODCONCEPTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.NUMCONCEPTO"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.OBSERVACION"))

        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.DESCONCEPTO"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverAjustes, "Table.CODMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.COTIZACION2"))

        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.TIPOAJUSTE"))
        If TextBox13.Text = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If

        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverAjustes, "Table.TOTALCOSTOAJUSTE"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Each detail row is pushed through the entry controls as if typed, appended by MakeDataSet,
    ''' and the controls are cleared for the next row.
    ''' </summary>
    Public Sub CargarDetalle()
        myDataSet = New DataSet
        MakeTable()
        limpiarDetalle()
        dr = sentAjustes.drDetalle(Val(TextBox1.Text))
        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox10.Tag = dr.Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADAJUSTE"))
                Dim CantidadAjuste2 As Decimal
                Dim CantidadAjuste As Decimal
                ' The formatted text is converted implicitly to Decimal.
                CantidadAjuste = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("COSTOULTIMO"))
                CantidadAjuste2 = TxtMoneda4.Text
                ' Line cost is quantity times last cost, e.g. 3 units at 12.50 give 37.50.
                TxtMoneda6.TextoSQL(CantidadAjuste2 * CantidadAjuste)
                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = 0
                TxtMoneda27.TextoSQL(dr.Item("costopromedio"))
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Dim valor As Integer
            Dim valor2 As DataGridCell
            Try
                ' With rows, the grid is bound and the last row selected, e.g. 4 rows select cell
                ' (3,0). With none, the grid is unbound and its styles cleared. Errors in this
                ' block are swallowed.
                If detAjustes.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detAjustes")
                    valor = detAjustes.Rows.Count - 1
                    valor2 = New DataGridCell(valor, 0)
                    dgDetalle.CurrentCell = valor2
                Else
                    dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If
                Me.cmdNuevo.Focus()
            Catch ex As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank voucher in insert mode.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' Enters edit mode only after the user confirms.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
End Class
End Namespace
