' Part of the preparation-order form: loads a sale, and any preparation order already recorded for
' it, into the header controls through data binding, then fills the detail grids row by row from
' data readers. The header must be loaded before CargarDetalle runs, because the detail query is
' keyed on the sale code in TextBox1 and the order number in TextBox29. dsMoverVentas, myDataSet,
' dr and EmpCodigo are form-level state shared by these routines. The command buttons delegate to
' navigation, save, cancel and delete routines. The key handlers give Enter-to-next-field
' navigation, '*' lookups and a typing mask for dates. Option Compare Text makes string "=" and
' InStr case-insensitive throughout.
Option Compare Text

Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form

#Region "   Procedimientos "
    ''' <summary>
    ''' Takes a dataset whose current "Table" row supplies the sale code and order number, reloads
    ''' the full description of that sale into dsMoverVentas and binds it to the header.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 and TextBox29 are bound first because the existence checks and the reload below
        ' read their Text.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODVENTA"))

        TextBox29.DataBindings.Add(New Binding("Text", dslocal, "Table.NUMORPREPARACION"))

        ' The previous description dataset is released and emptied before the variable is pointed
        ' at the freshly loaded one.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' If ORDENPREPARACION holds a row for this sale in the current company, the order-aware
        ' query is used with both the sale code and the order number. Otherwise only the sale is
        ' read, and Val turns a blank code into 0.
        If sentFuncion.Validar_Tabla("CODVENTA", "ORDENPREPARACION", "CODVENTA", TextBox1.Text, CStr(EmpCodigo), True) > 0 Then
            dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion_OPR(TextBox1.Text.Trim, TextBox29.Text.Trim, EmpCodigo)
        Else
            dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        End If
        ' Every path is "Table.<column>", so both queries must return a table named Table with
        ' these columns. Tag receives the internal code and Text the number shown to the user.
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEORDEN"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEORDEN"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEORDEN"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCORDEN"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCORDEN"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCORDEN"))

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))

        ' Stricter check on the order number and the sale code together. Replace doubles single
        ' quotes so the number stays one SQL literal, e.g. 7'1 becomes 7''1. The preparation
        ' fields are bound only when that exact order exists.
        If sentFuncion.Validar_Tabla("CODVENTA", "ORDENPREPARACION", "NUMORPREPARACION = '" & TextBox29.Text.Replace("'", "''") & "' AND CODVENTA", TextBox1.Text, CStr(EmpCodigo), True) > 0 Then

            TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEPREPARAR"))
            TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEPREPARAR"))
            TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODORPREPARACION"))
            Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEPREPARAR"))

            TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAORDENPREPARAR"))
            TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCPREPARAR"))
            TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.IP"))
            Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCRIPCIONPC"))
        End If
        ' DecimalMoneda and LimpiarDatabinds run while the header holds the new row. CargarDetalle
        ' comes last because it reads TextBox1 and TextBox29.
        DecimalMoneda()
        LimpiarDatabinds()

        CargarDetalle()
    End Sub
    ''' <summary>
    ''' Reloads by sale code only. The preparation-order fields are not bound and TextBox1 is not
    ''' set here, so CargarDetalle below works from whatever sale code and order number those boxes
    ''' already hold.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion(parametro, EmpCodigo)
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEORDEN"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEORDEN"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEORDEN"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCORDEN"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCORDEN"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCORDEN"))

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))

        DecimalMoneda()
        LimpiarDatabinds()

        CargarDetalle()

    End Sub
    ''' <summary>
    ''' Loads one specific preparation order of a sale with no existence check, and binds all the
    ''' preparation fields. Unlike AsignarDataBinds, TextBox29 takes its text from NUMORDENPREPARAR
    ''' and its Tag is not bound.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal codigoVenta As Long, ByVal numeroOrden As String)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion_OPR(CStr(codigoVenta), numeroOrden, EmpCodigo)
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEORDEN"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEORDEN"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEORDEN"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCORDEN"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCORDEN"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCORDEN"))

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))

        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEPREPARAR"))
        TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEPREPARAR"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEPREPARAR"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMORDENPREPARAR"))
        TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAORDENPREPARAR"))
        TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCPREPARAR"))
        TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.IP"))
        Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCRIPCIONPC"))

        DecimalMoneda()
        LimpiarDatabinds()

        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Rebuilds both detail tables from a reader: the order's own detail when the order exists,
    ''' otherwise the sale's lines. It then attaches each table to its grid only if that table
    ''' received rows.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet

        ' The column argument carries an extra condition, so the check matches sale and order
        ' together. With TextBox1 "15" and TextBox29 "3", it checks "CODVENTA = 15 AND
        ' NUMORPREPARACION" against "3".
        If sentFuncion.Validar_Tabla("CODVENTA", "ORDENPREPARACION", "CODVENTA = " & Val(TextBox1.Text) & " AND NUMORPREPARACION", TextBox29.Text.Trim, CStr(EmpCodigo), True) > 0 Then
            dr = sentOrdenPreparacion.drDetalleOrdenPreparacionOri(Val(TextBox1.Text), TextBox29.Text)
        Else
            dr = sentOrdenPreparacion.drDetalleVentasOri(Val(TextBox1.Text))
        End If

        MakeTable()
        MakeTableDetVenta()

        Try
            ' Each row is staged in the detail entry boxes, and MakeDataSet is called while they
            ' hold that row. limpiarDetalle then empties the boxes for the next row.
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox12.Text = dr("CODPREPARADA")
                Dim CodigoNetbar As String = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
                TxtMoneda3.Text = dr("CANTIDADVENTA")
                TxtMoneda4.Text = dr("CANTIDADENTREGA")
                TxtMoneda2.Text = dr("PENDIENTEENTREGAR")
                TxtMoneda11.Text = dr("CANTIDADPREPARADA")
                TxtMoneda12.Text = dr("PENDIENTEPREPARAR")

                ' While the save button is enabled and captioned "&Grabar" (compared
                ' case-insensitively), the quantity to prepare starts at 0. Otherwise the stored
                ' CANTIDADAPREPARAR is shown.
                If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
                    TxtMoneda13.Text = "0"
                Else
                    TxtMoneda13.Text = dr("CANTIDADAPREPARAR")
                End If

                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                MakeDataSet()
                limpiarDetalle()
            End While

        Finally

            ' The reader is closed even if a read fails. Such an exception still propagates after
            ' the grids are set up, since this Try has no Catch.
            dr.Close()

            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try
                ' An empty table clears the grid's styles and data source, so no rows from the
                ' previous sale remain visible.
                If detPreparar.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPreparar")
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                If detPrepararDetVentas.Rows.Count <> 0 Then
                    dgDetVentas.DataSource = myDataSet.tables("detPrepararDetVentas")
                Else
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Only errors raised while attaching the grids are reported here, with the full
                ' exception text.
                MsgBox(ex.ToString)

            End Try

        End Try
    End Sub
    ''' <summary>
    ''' Fills the deliveries grid with the totals of every preparation order for the sale in
    ''' TextBox1, filtered by company and by the code held in TextBox25.Tag.
    ''' </summary>
    Public Sub CargarDetalleVenta()
        limpiarDetalleEnt()
        myDataSet = New DataSet
        dr = sentOrdenPreparacion.drTotalOrdenPreparacion(EmpCodigo, TextBox1.Text, TextBox25.Tag)

        MakeTableDetEntregas()

        Try
            While dr.Read()
                TextBox28.Text = dr("CODPREPARADA")
                ' The branch shows as "number - description", e.g. 3 and X give "3 - X". The
                ' branch code goes into Tag.
                TextBox27.Text = dr("NUMSUCURSAL") + " - " + dr("DESSUCURSAL")
                TextBox27.Tag = dr("CODSUCURSAL")
                TextBox26.Text = dr("FECHAORPREPARACION")
                TextBox34.Text = dr("NUMORPREPARACION")

                TxtMoneda9.Text = dr("CANTIDADVENTA")
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda17.Text = dr("CANTIDADAPREPARARJEFE")
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                TxtMoneda18.Text = dr("CANTIDADAPREPARAR")
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                ' Quantity the supervisor assigned minus quantity to prepare, e.g. 10 - 4 gives 6
                ' still pending from the supervisor's figure.
                TxtMoneda16.Text = dr("CANTIDADAPREPARARJEFE") - dr("CANTIDADAPREPARAR")
                TxtMoneda16.TextoSQL(TxtMoneda16.Text)
                MakeDataSetDetVenta()
                limpiarDetalleEntrega()
            End While

        Finally

            dr.Close()
            MakeDataStyleDetEntrega()
            Try
                ' Same rule as in CargarDetalle: the grid is attached only when rows were
                ' produced, and cleared otherwise.
                If DetEntregaVentas.Rows.Count <> 0 Then
                    dgDetEntregas.DataSource = myDataSet.tables("DetEntregaVentas")

                Else
                    dgDetEntregas.TableStyles.Clear()
                    dgDetEntregas.DataSource = Nothing

                End If

            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try

        End Try
    End Sub

#End Region

#Region "Botones de comando"


    ''' <summary>
    ''' After EntregaTotal, the voucher type is taken from the sale with the highest code in
    ''' VENTASENTREGA. Here Validar_Tabla is used for its returned value, the CODCOMPROBANTE of that
    ''' sale. The number and description are then looked up from TIPOCOMPROBANTE.
    ''' </summary>
    Private Sub cmdTotal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EntregaTotal()

        Dim MaximoCodigo As Long
        MaximoCodigo = sentFuncion.Maximo("CODVENTA", "VENTASENTREGA")
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", CStr(MaximoCodigo), CStr(EmpCodigo), True)
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, True)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, True)
        TextBox3.Focus()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        ' ModuloCodigo is set before the permission check and keeps this value afterwards. A
        ' result of 0 denies access and nothing is deleted.
        ModuloCodigo = "EliminarOrdenPreparacion"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado... Usted no puede ELIMINAR LA CARGA comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            EliminarSolo()

        End If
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
    ''' Both handlers put the same marker into txtFocus and move focus there, so the two controls
    ''' act identically.
    ''' </summary>
    Private Sub btnVolcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVolcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Moving over Volcar1 or leaving Volcar2 hides both controls together.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = False
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = False
        Volcar2.Visible = False
    End Sub
#End Region

#Region "Eventos Detalle"
    ''' <summary>
    ''' Focus entering or leaving any of the four detail boxes is passed to MoverLinea, with True on
    ''' entry and False on exit.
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

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

#Region "      Eventos Encabezado"
    ''' <summary>
    ''' Keys are filtered through StringCadena. Enter and '*' work only if StringCadena contains
    ''' them. Under Option Compare Text, InStr matches letters regardless of case.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            If KeyAscii = 42 Then
                ' The lookup returns its choice through Campo_clave_tablas and
                ' Campo_numero_tablas. A key of 0 means nothing was chosen and the box is left
                ' unchanged. The '*' itself is swallowed.
                Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Dim oDs As DataSet
            oDs = New DataSet

            ' The lookup shows the sale date as dd/mm/yyyy (CONVERT style 103) and the number with
            ' its payment mode, e.g. "150 - CREDITO" when MODALIDADPAGO is 1. No key filter
            ' applies to this box.
            Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Ventas", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The chosen code goes into Tag, and the visible number is fetched again, trimmed,
            ' from VENTAS.
            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo, True)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date mask: when a digit is typed and the text is 2 or 5 long, a slash is appended first.
    ''' Typing 12345678 gives 12/34/5678. Other keys are not filtered, and Enter moves to CheckBox1.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii >= 48 And KeyAscii <= 57 Then

            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            CheckBox1.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and '*' lookup as TextBox3, but for the preparation voucher type. Enter moves
    ''' on to the order number.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox29.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox35.Tag = Campo_clave_tablas
                    TextBox35.Text = Campo_numero_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As String

        ' Space and Enter are accepted as well. Enter moves on to the order date.
        cadena = "0123456789" & Chr(8) & Chr(13) & " "
        'ACEPTA NUMEROS Y LA TECLA DEL BORRAR RETROCEDER DEL TECLADO
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox30_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii >= 48 And KeyAscii <= 57 Then

            ' Same mask as the sale date: after 2 and 5 characters a slash is appended at the end,
            ' before a digit only.
            If TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5 Then
                TextBox30.AppendText("/")
            End If
        End If
        ' Enter moves on to the preparation branch box.
        If KeyAscii = 13 Then
            TextBox32.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region


End Class
End Namespace
