' Loads a stored production-entry voucher into the header controls and the detail grid, and drives
' keyboard entry and validation on this form. AsignarDataBindsBuscar binds the header controls to
' a freshly queried descriptor table just long enough to fill them, then unbinds them and hands
' off to CargarDetalle, which rebuilds detProduccion from a data reader. Toolbar buttons delegate
' to routines of the same name. Key handlers follow one scheme: Enter (13) moves to the next
' field, '*' (42) opens a lookup or fills a default, and arrow keys walk a fixed field order. The
' Validated handlers check typed codes; the one for voucher type also works out the next voucher
' number and this machine's printer.
Imports System.Data.SqlClient
Namespace stock
Partial Public Class ProduccionIngresoProducto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header for the record identified by parametro_busqueda. The form's own Tag decides
    ''' whether there is a current record at all.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        ' The previous descriptor table is released and emptied before the new query result
        ' replaces it.
        dtDescripcion.Dispose()
        dtDescripcion.Clear()

        ' The table is reloaded even when the Tag check below stops the method, so it always
        ' reflects the latest search.
        dtDescripcion = Clase.DsRecorrerDescripcion(Val(parametro_busqueda))
        ' With a Tag of 0 there is no current record, so the header stays unbound and the detail
        ' grid is not touched.
        If Val(Tag) = 0 Then Exit Sub

        ' Each coded field gets two bindings: Text shows the user-facing number and Tag holds the
        ' internal key that later queries use.
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))

        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        ' These run after the currency is bound and before the two exchange-rate fields receive
        ' their values.
        DecimalMoneda()

        DecimalCotizacion()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        ' The third argument sits where other calls pass a key column, so the where fragment ends
        ' at the IP column and IpMaquina is the value matched against it. The lookup reads the
        ' branch and voucher-type keys from the Tags filled by the bindings above, so it has to
        ' run before LimpiarDatabinds.
        nomImpresora = Funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                 , IpMaquina, EmpCodigo)


        ' Once unbound, the controls keep their current values, but later edits no longer flow
        ' back into dtDescripcion. The exchange rates are then fed back through TextoSQL using
        ' their own text.
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid for the record in the form's Tag. MakeTable prepares detProduccion
    ''' first. Each reader row is copied into the detail entry controls, and MakeDataSet then adds
    ''' it along with its cost, so the entry fields act as a staging area that limpiarDetalle clears
    ''' between rows.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        dr = Clase.CargarDetalle(Val(Tag))

        MakeTable()
        Try
            While dr.Read = True
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox1.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                ' Loaded rows carry no value for this field, so it is set to zero before each row
                ' is added.
                TxtMoneda7.TextoSQL(CDec(0))
                MakeDataSet(dr.Item("COSTO"))
                limpiarDetalle()
            End While
        Finally
            ' The Finally block closes the reader and applies the grid style even if reading a row
            ' throws.
            dr.Close()
            MakeDataStyle()

            Try
                ' Rows.Count is used as a Boolean, so any nonzero count counts as True. With 3
                ' rows, the grid is bound and the cursor goes to cell (2, 0), the last line.
                If detProduccion.Rows.Count Then
                    dgDetalle.DataSource = detProduccion
                    Dim cellIndex As Integer
                    cellIndex = detProduccion.Rows.Count - 1
                    Dim CellLinea As New DataGridCell(cellIndex, 0)
                    dgDetalle.CurrentCell = CellLinea
                Else
                    ' With no rows, the styles and data source are cleared so the grid shows
                    ' nothing from an earlier record.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            ' Focus ends on the New button whether or not any rows loaded.
            cmdNuevo.Focus()
        End Try

    End Sub

#Region "Botones"
    ''' <summary>
    ''' Each toolbar handler only forwards the click to the routine of the matching name.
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
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' This sends the same signal as Enter in the product and quantity fields: txtFocus gets
        ' the marker text "linea" and then focus.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarComprobante()
    End Sub
    ''' <summary>
    ''' Linea is the 1-based number of the selected detail line, and 0 means no line is selected.
    ''' With no selection, only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then

            Dim frmM As New frmMensaje
            frmM.lblMensaje.Text = "Desea eliminar el detalle ?"
            frmM.ShowDialog()
            If frmM.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim ds As New DataSet
                Dim index As Integer

                index = Linea - 1
                Linea = 0

                Try
                    detProduccion.Rows(index).Delete()
                Catch ex As Exception
                    Mensajes("Seleccione una linea!")
                End Try

                ' Each remaining row's Lin is set to its position plus one. For example, the row
                ' at position 1 gets Lin 2.
                For index = 0 To detProduccion.Rows.Count - 1
                    detProduccion.Rows(index).Item("Lin") = index + 1
                Next

                EstadoDetalle = 0
                MakeTotales()
                ' Once no detail lines remain, supplier, currency and both exchange rates are made
                ' editable again.
                If detProduccion.Rows.Count = 0 Then
                    TextBox2.ReadOnly = False
                    TextBox6.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                    TxtMoneda2.ReadOnly = False
                End If
            Else
                ' If the user declines, the grid row is unselected, the selection state is reset,
                ' and the cursor goes back to the product field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Linea = 0
                EstadoDetalle = 0
                TextBox9.Focus()
            End If

            limpiarDetalle()
            frmM.Dispose()
        End If

        ' This refresh matches the end of CargarDetalle: bind and move to the last line, or clear
        ' the grid when it is empty.
        If detProduccion.Rows.Count Then
            dgDetalle.DataSource = detProduccion
            Dim cellIndex As Integer
            cellIndex = detProduccion.Rows.Count - 1
            Dim CellLinea As New DataGridCell(cellIndex, 0)
            dgDetalle.CurrentCell = CellLinea
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each of the three detail entry fields calls MoverLinea with True on entering and False on
    ''' leaving.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub Txtmoneda7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub Txtmoneda7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
#End Region

#Region "Controles de Datos FOCUS LEAVE"
    ''' <summary>
    ''' Any character not found in StringCadena is turned into 0 and swallowed. Enter only advances
    ''' focus if Chr(13) is part of StringCadena.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cod)) = 0 Then cod = 0
        If cod = 13 Then
            TextBox3.Focus()
        End If
        If cod = 42 And TextBox2.ReadOnly = False Then
            ' The supplier lookup also shows name, NUMCEDULA (labelled DNI) and RUC columns. If a
            ' supplier is picked, the visible number is filled and the label is rebuilt as surname
            ' plus first name.
            Buscar_Tabla_Ultimo("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            ' Marking the key as handled keeps the '*' out of the field's text.
            e.Handled = True
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If cod = 13 Then
            Fecha2.Focus()
        End If
        If cod = 42 And TextBox3.ReadOnly = False Then
            ' This lookup returns the number, key and description through the shared
            ' Campo_*_tablas fields, which are read right after it.
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If cod = 13 Then
            TextBox6.Focus()
        End If
        ' '*' fills in the current date in short date format.
        If cod = 42 Then Fecha2.Text = Now.ToShortDateString
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        ' The currency lookup only opens while the field is editable. The asterisk is swallowed
        ' either way.
        If cod = 42 And TextBox6.ReadOnly = False Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If cod = 13 Then
            TxtMoneda1.Focus()
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the first exchange rate to the second, and from the second into the detail
    ''' product field.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If cod = 13 Then
            TxtMoneda2.Focus()
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If cod = 13 Then
            TextBox9.Focus()
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim cod As Short = Asc(e.KeyChar)

        ' '*' opens the product search only while saving is enabled. The asterisk is swallowed
        ' even when no search opens.
        If cod = 42 Then
            If cmdGrabar.Enabled Then buscar()

            e.Handled = True
        End If

        ' Enter in the product field sends the same "linea" signal through txtFocus as the Volcar2
        ' button.
        If cod = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If cod = 13 Then
            TxtMoneda3.Focus()
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move along a fixed order. The header runs TextBox17, TextBox2, TextBox3,
    ''' Fecha2, TextBox6, TxtMoneda1, TxtMoneda2 and then the product field. From the product field,
    ''' Down goes to the quantity field.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub Txtmoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If cod = 13 Then
            TxtMoneda3.Focus()
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Txtmoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        If cod = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        ' '*' in the quantity field copies the text of TxtMoneda7 into it.
        If cod = 42 Then
            TxtMoneda3.Text = TxtMoneda7.Text
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim cod As Short = Asc(e.KeyChar)
        ' This uses the same StringCadena filter as the supplier field: rejected characters become
        ' 0 and are swallowed.
        If InStr(StringCadena, Chr(cod)) = 0 Then cod = 0
        If cod = 13 Then
            TextBox2.Focus()
        End If
        If cod = 42 And TextBox17.ReadOnly = False Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If cod = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' In the quantity field, both arrows lead back to the product field, so the arrows only toggle
    ''' between these two detail fields.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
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
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the branch field wraps to the second exchange rate, which closes the header loop.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
#End Region

#Region "Funciones FOCUS LEAVE"
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The shared validation function receives the save button, the code field and its label.
        ' Whatever message it returns is passed to Mensajes.
        Mensajes(Funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Checks the voucher type code. When the form is in edit mode, it also sets the next voucher
    ''' number and the printer for the session branch SucCodigo and this machine.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensajes(Funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        ' An empty code resets the key, description and voucher number, so later checks see a Tag
        ' of 0.
        If TextBox3.Text.Trim.Length = 0 Then
            TextBox3.Tag = 0
            Label20.Text = ""
            Textbox4.Text = ""
        End If

        ' Only runs while saving is enabled and the field is editable. A record loaded for viewing
        ' keeps the number it was bound to.
        If cmdGrabar.Enabled And TextBox3.ReadOnly = False Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try

                    nomImpresora = Funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                                     , IpMaquina, EmpCodigo)

                    ' ULTIMO is read only if the DETPC row exists. Otherwise the number is left
                    ' blank, which the Finally block treats as having no range.
                    If Funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                                     , IpMaquina, EmpCodigo) = True Then

                        Textbox4.Text = Funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                                                         , IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If

                    If Not Textbox4.Text = "" Then
                        ' The next number is the last used number plus one. For example, ULTIMO
                        ' 120 gives 121.
                        Textbox4.Text = Val(Textbox4.Text) + 1

                        ' A number past RANGO2 is blanked. For example, ULTIMO 150 with RANGO2 150
                        ' gives 151, which exceeds the range.
                        If Val(Textbox4.Text) > Funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" _
                                                                         , IpMaquina, EmpCodigo) Then
                            Textbox4.Text = ""
                        End If
                    End If

                Catch ex As Exception
                    ' After an error, every voucher field is cleared. Because Finally still runs,
                    ' the blank number then also triggers the no-range message.
                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally

                    ' A blank number means no usable range, so the voucher type is cleared and
                    ' focus returns to it for another choice.
                    If Textbox4.Text = "" Then
                        Mensajes("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                        TextBox3.Focus()
                    Else
                        ' A printer value that is empty or "0" counts as no printer for this
                        ' machine.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensajes("Esta maquina no tiene definida una impresora válida")

                        Else
                            ' The name is checked through PrinterSettings.IsValid on a temporary
                            ' PrintDocument, which is disposed right after the check.
                            Dim printDocument As New System.Drawing.Printing.PrintDocument
                            printDocument.PrinterSettings.PrinterName = nomImpresora
                            If Not printDocument.PrinterSettings.IsValid Then
                                Mensajes("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            printDocument.Dispose()
                        End If
                    End If
                End Try

            Else
                ' With no resolved voucher type, both the printer and the number are cleared.
                nomImpresora = ""
                Textbox4.Text = ""
            End If
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensajes(Funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' While editing, an empty currency code falls back to MonedaPredeterminada, and a filled
        ' one loads its rate through MonedaCotizacion.
        If cmdGrabar.Enabled Then
            If TextBox6.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
