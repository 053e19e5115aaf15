' Drives the inventory voucher form's save, edit, delete, cancel and record-navigation actions,
' and loads a voucher's header and detail lines into the controls. Navigation moves a currency
' position over dsRecorrer, which holds voucher codes. AsignarDataBinds then binds TextBox1 to the
' current code and queries that voucher's header into dsMoverInventario. CargarDetalle rebuilds
' the detail table from a data reader. The CargarDatos flag makes VerificarDatos reload dsRecorrer
' on the next navigation after a save or delete. The caption of cmdGrabar tells Grabar whether to
' insert or update.
Imports System.Data.SqlClient
Imports stock.ClaseMensaje
Imports stock.Funciones
Imports stock.Fecha
Imports stock.TextConta
Imports System.threading.thread
Namespace stock
Partial Public Class Inventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form into edit mode after confirmation, and only when a voucher is loaded and
    ''' TextBox8 (bound to ESTADO) is not "1".
    ''' </summary>
    Private Sub Modificar()
        If TextBox1.Text = "" Then Exit Sub
        If TextBox8.Text = "1" Then
            Mensaje("El Inventario no puede ser " & vbCrLf & "modificado por que ya fue Cerrado")
        Else
            Dim frmM As New frmMensaje
            frmM.lblMensaje.Text = "Desea modificar el Comprobante"
            frmM.ShowDialog()
            If frmM.DialogResult = DialogResult.Yes Then
                DeshabilitarBotones()
                ' Grabar reads this caption to choose the update path instead of an insert, so the
                ' two literals must stay in step.
                Me.cmdGrabar.Text = "&Grabar Mod."

                ' Branch, voucher type and the CheckBox1 option are locked while editing; Grabar
                ' unlocks them again after a successful save.
                TextBox2.Enabled = False
                GroupBox4.Enabled = False
                CheckBox1.Enabled = False
            End If
            frmM.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Validates the voucher, then inserts or updates it depending on the cmdGrabar caption, and
    ''' finally refreshes the form.
    ''' </summary>
    Private Sub Grabar()
        ' A voucher needs at least one detail line, so an empty detInventario stops the save
        ' before anything reaches the database.
        If detInventario.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        ' At least one inventory type must be chosen; the choice is then stored in TextBox13 as
        ' "1" for RadioButton1 and "0" for RadioButton2.
        If RadioButton1.Checked = False Then
            If RadioButton2.Checked = False Then
                Mensaje("Seleccione al tipo de Inventario")
                RadioButton1.Focus()
                Exit Sub
            End If
        End If

        If RadioButton1.Checked = True Then
            TextBox13.Text = "1"
        End If
        If RadioButton2.Checked = True Then
            TextBox13.Text = "0"
        End If

        ' The plain "&Grabar" caption means a new voucher; "&Grabar Mod." set by Modificar means
        ' an update.
        If Me.cmdGrabar.Text = "&Grabar" Then
            'GRABAR **************************
            TextBox1.Text = sentInventario.insertar(CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox8.Text, TextBox13.Text, detInventario, IpMaquina)
            'GRABAMOS EL VALOR EN EL DETALLE
            If TextBox1.Text = 0 Then
                ' insertar returns the new voucher code, and a 0 result is treated as a failed
                ' insert.
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            ' The saved voucher number is read back by its new code; when it differs from the
            ' number typed in TextBox4, the user is shown the number actually stored.
            numero = sentFuncion.Descripcion_Tabla("NUMINVENTARIO", "INVENTARIO", "CODINVENTARIO", TextBox1.Text, EmpCodigo)
            If numero <> TextBox4.Text Then
                Mensaje("Registro grabado con Numero de Comprobante: " & numero)
            Else
                Mensaje("Registro grabado correctamente")
            End If
        Else
            'Modificar**************************
            If sentInventario.Modificar(CLng(TextBox1.Text), CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox8.Text, TextBox13.Text, detInventario) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente")
        End If
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        TextBox2.Enabled = True
        GroupBox4.Enabled = True
        CheckBox1.Enabled = True
        ' Setting CargarDatos makes the next VerificarDatos call re-query the voucher list, so the
        ' new or changed record becomes reachable by navigation.
        CargarDatos = True
        ' The caption still shows the edit mode at this point, so an update only resets the
        ' caption and stays on the same record.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert the form is cleared, the list is reloaded, and the position moves to
            ' the last row before the header and detail are shown again.
            limpiar()
            VerificarDatos()
            Me.BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Drops all detail rows and clears header and entry controls without touching the database,
    ''' then returns the buttons to browse mode.
    ''' </summary>
    Private Sub Cancelar()
        Me.detInventario.Clear()
        limpiarDetalle()
        limpiar()
        HabilitarBotones()
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the current voucher after confirmation, unless it is closed. It sends the voucher
    ''' code, branch code (TextBox2.Tag), detail table and inventory type to eliminar.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        If TextBox8.Text = "1" Then
            Mensaje("El Inventario no puede ser " & vbCrLf & "eliminado por que ya fue Cerrado")
        Else
            Dim frmM As New frmMensaje
            frmM.lblMensaje.Text = "Desea eliminar el Comprobante?"
            frmM.ShowDialog()
            If frmM.DialogResult() = DialogResult.Yes Then
                If sentInventario.eliminar(Val(TextBox1.Text), CLng(TextBox2.Tag), detInventario, TextBox13.Text) = True Then
                    Mensaje("Registro eliminado correctamente")
                    ' Flags the voucher list for reload so navigation no longer lands on the
                    ' deleted voucher.
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    Me.cmdNuevo.Select()
                    '3/02/2011
                    MakeTable()
                    ' Rebuilds the grid style and binds the grid to a new DataSet, so no lines of
                    ' the deleted voucher remain visible.
                    MakeDataStyle()
                    myDataSet = New DataSet("detInventario")
                    dgDetalle.DataSource = myDataSet.tables("detInventario")
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            frmM.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The four navigation methods share one pattern: reset EstadoDetalle, reload the list if
    ''' flagged, move the currency position, then rebind header and detail.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0

        VerificarDatos()
        Me.BindingContext.Item(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0

        VerificarDatos()
        ' The currency manager keeps Position inside the row range, so pressing next on the last
        ' row or previous on the first leaves the record unchanged.
        Me.BindingContext.Item(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0

        VerificarDatos()
        Me.BindingContext.Item(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0

        VerificarDatos()
        ' With 10 vouchers this sets Position to 9, the last row.
        Me.BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Re-queries the voucher codes for the company only when CargarDatos is set, then clears the
    ''' flag so later navigation reuses the cached list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentInventario.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Every binding is cleared first, because adding a second binding to the same property of a
    ''' control raises an exception.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        RadioButton2.DataBindings.Clear()

        ' Only the voucher code comes from the navigation dataset; its value is read back right
        ' away to fetch the full header row.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODInventario"))
        dsMoverInventario.Dispose()
        dsMoverInventario.Clear()
        ' All header fields below bind to the first row of dsMoverInventario, which holds just the
        ' voucher picked by the code in TextBox1.
        dsMoverInventario = sentInventario.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverInventario, "Table.CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverInventario, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.NUMInventario"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.FECHAInventario"))

        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverInventario, "Table.CODMONEDA"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.COTIZACION2"))

        TextBox13.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.TIPOInventario"))
        ' The radio buttons are not bound: a TIPOInventario of 1 selects RadioButton1, and any
        ' other value, including an empty one, selects RadioButton2.
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If

        ' The exchange-rate bindings are removed as soon as they have supplied their values, so
        ' the controls keep plain values that are then passed to TextoSQL.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Same header load as AsignarDataBinds but driven by a code passed in, and TextBox1 is left
    ''' unbound. CargarDetalle still reads TextBox1, so it must already hold the same code.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        RadioButton2.DataBindings.Clear()

        dsMoverInventario.Dispose()
        dsMoverInventario.Clear()
        dsMoverInventario = sentInventario.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverInventario, "Table.CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverInventario, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.NUMInventario"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.FECHAInventario"))

        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverInventario, "Table.CODMONEDA"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.COTIZACION2"))

        TextBox13.DataBindings.Add(New Binding("Text", dsMoverInventario, "Table.TIPOInventario"))
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Rebuilds the detail table from the database. Each reader row is placed into the line-entry
    ''' controls and sent through CotizacionMonedaProducto and MakeDataSet, as a typed line would
    ''' be. The controls are cleared again afterwards.
    ''' </summary>
    Sub CargarDetalle()
        myDataSet = New DataSet
        MakeTable()
        limpiarDetalle()
        dr = sentInventario.drDetalle(Val(TextBox1.Text))
        Try

            While dr.Read()
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.Text = dr.Item("CANTIDAD")
                TxtMoneda4.Text = dr.Item("COSTOPROMEDIO")
                TextBox10.Tag = dr.Item("CODMONEDA")

                ' The stored average cost is also copied into TxtMoneda18, and the other three
                ' amount boxes are reset to 0 for each loaded line.
                TxtMoneda18.Text = dr.Item("COSTOPROMEDIO")
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = 0

                TxtMoneda3.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()

            End While

        Finally
            ' The reader is closed and the grid style applied even when reading a row throws.
            dr.Close()
            MakeDataStyle()

            Try
                ' With lines present, the grid is bound and the cursor placed on the last line,
                ' for example row 4, column 0 when there are 5 lines. With none, the grid is
                ' detached and its styles are dropped.
                If detInventario.Rows.Count <> 0 Then
                    Me.dgDetalle.DataSource = Me.myDataSet.tables("detInventario")
                    Dim fila As Integer = detInventario.Rows.Count - 1
                    Dim cellactual As New DataGridCell(fila, 0)
                    dgDetalle.CurrentCell = cellactual
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch err As Exception
                MsgBox(err.ToString)
            End Try

        End Try

        sentInventario.drDetalle(Val(TextBox1.Text)).Close()

        TextBox9.Focus()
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
    ''' Volcar2_Click and Volcar2_Click1 both handle Volcar2.Click, so each click runs both; they
    ''' write the same "linea" request into txtFocus before focusing it.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product search. The chosen product key is left in Campo_clave_tablas (0 if
    ''' cancelled), and TextBox9 is then bound to that product's NUMCODIGO.
    ''' </summary>
    Sub buscar()

        Dim dataset_Act As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()

        dataset_Act.Dispose()
        dataset_Act.Clear()

        dataset_Act = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dataset_Act, "Table.NUMCODIGO"))

    End Sub


    Sub buscar_producto()
        Dim BuscadorDialogo As New BuscarCodigo
        Dim BuscadorFunciones As New Funcion.Funcion

        ' The key is reset first so a cancelled dialog leaves 0 rather than an earlier result.
        Campo_clave_tablas = 0

        'LE ASIGNAMOS LOS CAMPOS PARA REALIZAR LAS BUSQUEDAS A LAS VARIABLES
        'QUE TOMA EL FORMULARIO BUSCADOR
        CodigoBus = "P.CODPRODUCTO"
        ' CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus are shared fields read by the
        ' BuscarCodigo dialog. The description joins product, category, color and size, and ISNULL
        ' keeps missing optional parts from blanking the whole text.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"

        'LE ASIGNAMOS AL TEXTO DONDE SE MOSTRARA LA DESCRIPCION DE LO QUE SE BUSCO
        BuscadorDialogo.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="

        BuscadorDialogo.Text = "PRODUCTOS"

        BuscadorDialogo.ShowDialog()
        If BuscadorDialogo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ValorRetornado As parametros = BuscadorDialogo.ResultadoBusqueda

            Campo_clave_tablas = ValorRetornado.CodBuscar
        End If
        BuscadorDialogo.Dispose()

    End Sub

    Private Sub EliminarDetalle()
        If Linea = 0 Then Exit Sub
        Dim frmM As New frmMensaje
        frmM.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        frmM.ShowDialog()
        If frmM.DialogResult = DialogResult.Yes Then
            Dim A As Integer
            Dim dataset_Eliminar As New DataSet
            A = Linea - 1
            Me.detInventario.Rows(A).Delete()
            For A = 0 To Me.detInventario.Rows.Count - 1
                detInventario.Rows(A).Item("Lin") = A + 1
            Next
            MakeDataStyle()
            Me.dgDetalle.DataSource = Me.myDataSet.tables("detInventario")
            limpiarDetalle()
            EstadoDetalle = 0
        End If
        frmM.Dispose()
    End Sub
   
    ''' <summary>
    ''' The hover handlers swap each paired image: moving over the "1" image shows its "2" twin, and
    ''' leaving the "2" image restores the "1" image. Only the "2" images carry click actions.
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

    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The action is passed as text in txtFocus before focus moves to it, the same way "linea"
        ' is passed by Volcar2 and TxtMoneda3.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Generic lookup that sets the shared search fields from its arguments; on OK it writes the
    ''' chosen code into both TextBox1 and Campo_clave_tablas.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim BuscadorDialogo As New BuscarCodigo
        Dim BuscadorFunciones As New Funcion.Funcion

        'LE ASIGNAMOS LOS CAMPOS PARA REALIZAR LAS BUSQUEDAS A LAS VARIABLES
        'QUE TOMA EL FORMULARIO BUSCADOR
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = campo_para_busqueda
        NombretablaBus = nombre_tabla

        'LE ASIGNAMOS AL TEXTO DONDE SE MOSTRARA LA DESCRIPCION DE LO QUE SE BUSCO
        BuscadorDialogo.Text = nombre_tabla
        BuscadorDialogo.ShowDialog()
        If BuscadorDialogo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ValorRetornado As parametros = BuscadorDialogo.ResultadoBusqueda
            TextBox1.Text = ValorRetornado.CodBuscar
            Campo_clave_tablas = ValorRetornado.CodBuscar
        End If
        BuscadorDialogo.Dispose()
    End Sub
    ''' <summary>
    ''' Header key handling: Enter (13) moves to the next field, "*" (42) opens the branch lookup,
    ''' and a character code 0 is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim caracter_ascii As Short
        caracter_ascii = Asc(e.KeyChar)
        If caracter_ascii = 13 Then
            TextBox3.Focus()
        End If
        If caracter_ascii = 42 Then
            ' Buscar_Tabla_Ultimo leaves its result in Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas; a key of 0 means nothing was chosen, so the fields keep
            ' their values.
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            ' Marking "*" as handled keeps the lookup key from being typed into the box.
            e.Handled = True
        End If
        If caracter_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim caracter_ascii As Short
        caracter_ascii = Asc(e.KeyChar)
        If caracter_ascii = 13 Then
            TextBox4.Focus()
        End If
        If caracter_ascii = 42 Then

            ' Same lookup pattern as the branch field, returning the voucher-type key into the Tag
            ' and its number and description into the text and label.
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If caracter_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim caracter_ascii As Short
        caracter_ascii = Asc(e.KeyChar)
        If caracter_ascii = 13 Then
            TextBox5.Focus()
        End If
        If caracter_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim caracter_ascii As Short
        caracter_ascii = Asc(e.KeyChar)
        If caracter_ascii = 13 Then
            TextBox9.Focus()
        End If
        If caracter_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim caracter_ascii As Short
        caracter_ascii = Asc(e.KeyChar)
        ' The product lookup only opens while cmdGrabar is enabled, but "*" is swallowed in either
        ' case.
        If caracter_ascii = 42 Then

            If Me.cmdGrabar.Enabled = True Then

                ' Inner joins to COLOR and TALLE mean a product without a matching color or size
                ' row is not listed. The where fragment ends with "=" so the lookup can complete
                ' it with the company code.
                Buscar_Tabla_Ultimo("PRODUCTOS P INNER JOIN COLOR CO ON P.NUMCOLOR = CO.NUMCOLOR AND P.COL_CODEMPRESA = CO.CODEMPRESA " & _
                                    "INNER JOIN TALLE TA ON P.NUMTALLE = TA.NUMTALLE AND P.TAL_CODEMPRESA = TA.CODEMPRESA ", _
                                    "LTRIM(RTRIM(P.DESPRODUCTO)) + ' - ' + ISNULL(RTRIM(CO.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(TA.DESTALLE),'')", _
                                    "P.CODPRODUCTO", "P.CODIGOBARRA", "Productos", "P.PRODUCTOACTIVO =1 AND P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    ' Only the barcode number and description are copied here; TextBox9.Tag, which
                    ' holds the product code for loaded lines, is not set by this lookup.
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            e.Handled = True
        End If

        If caracter_ascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If caracter_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up key is matched but has no action here, while Down moves to the quantity field.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim caracter_ascii As Short
        caracter_ascii = Asc(e.KeyChar)
        If caracter_ascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If caracter_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the barcode field and Down goes to the quantity field, so arrow keys move
    ''' through the line-entry fields.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim caracter_ascii As Short
        caracter_ascii = Asc(e.KeyChar)
        ' Enter in the quantity field finishes the line by passing "linea" through txtFocus, the
        ' same request the Volcar2 image sends.
        If caracter_ascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If caracter_ascii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
