' Lets a user review and edit the list of controller errors recorded for one transfer, whose code
' the caller puts in the form's Tag before it loads. On load the form builds an empty six-column
' table and styles the grid, then swaps in the table the delivery service returns for that code.
' The product, quantity and description fields either add a new row, or edit or delete the row
' that a grid click loaded, which sets estadoDetalle to 2 and records LineaDetalle. LimpiarDetalle
' returns the fields to add mode. Accepting sends the whole table to the controller service, and
' the form closes only when that save succeeds.
Namespace Stock
Partial Public Class ErroresTransferencia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaced by a new object in MakeTableItems and again in AsingarDatabins, so outside code
    ''' should read it after Load rather than keep an earlier reference.
    ''' </summary>
    Public dtErrores As New DataTable("dtErrores")
    ''' <summary>
    ''' Position in dtErrores.Rows of the row last loaded by a grid click; it means something only
    ''' while estadoDetalle is 2.
    ''' </summary>
    Dim LineaDetalle As Long
    ''' <summary>
    ''' 0 means the entry fields add a new row; 2 means they edit or delete the row at LineaDetalle.
    ''' </summary>
    Dim estadoDetalle As Long = 0
    ''' <summary>
    ''' Supplies the stored errors for a transfer code in AsingarDatabins.
    ''' </summary>
    Public sentEntrega As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Key 27 is Escape; closing with DialogResult.Cancel lets a caller that uses ShowDialog see a
    ''' cancel.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Replaces dtErrores with the service's table instead of filling the one MakeTableItems built.
    ''' The grid style therefore applies only if the returned table is named dtErrores, and later
    ''' row edits expect its column names to match.
    ''' </summary>
    Private Sub AsingarDatabins(ByVal codTransferencia As Long)
        dtErrores = sentEntrega.DsRecorrerErroresControlador2(CStr(codTransferencia))
        dgErrores.DataSource = dtErrores
    End Sub

    ''' <summary>
    ''' Order matters: the grid is unbound before the rows are cleared and the table rebuilt, and
    ''' the style is added after binding. AsingarDatabins runs last among the table steps because it
    ''' replaces dtErrores, and LimpiarDetalle then returns to add mode.
    ''' </summary>
    Public Sub Limpiar()

        dgErrores.DataSource = Nothing
        dtErrores.Rows.Clear()

        MakeTableItems()
        dgErrores.DataSource = dtErrores
        MakeStyleItems()
        ' Me.Tag holds the transfer code and is converted to Long implicitly, so it has to be set
        ' before Load.
        AsingarDatabins(Me.Tag)
        LimpiarDetalle()


    End Sub
    ''' <summary>
    ''' Puts the entry area back in add mode: estadoDetalle 0 makes the next agregar append a row,
    ''' and the empty Tag makes agregar refuse to save until a product is chosen again.
    ''' </summary>
    Private Sub LimpiarDetalle()
        txtDescripcion.Text = ""
        txtNumProducto.Text = ""
        txtNumProducto.Tag = ""
        lblDesproducto.Text = ""
        txtCantidad.Text = 0

        estadoDetalle = 0
        LineaDetalle = 0

    End Sub
    ''' <summary>
    ''' Builds a fresh table rather than clearing the old one, so any reference to the previous
    ''' dtErrores keeps the old object.
    ''' </summary>
    Private Sub MakeTableItems()

        dtErrores = New DataTable("dtErrores")

        Dim ColcodProducto As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim ColcodigoBarra As New DataColumn("CODIGOBARRA", GetType(String))
        Dim ColdesProducto As New DataColumn("DESPRODUCTO", GetType(String))
        Dim ColCantidad As New DataColumn("CANTIDAD", GetType(Decimal))
        Dim ColEnFactura As New DataColumn("ENFACTURA", GetType(Short))
        Dim ColDescripcion As New DataColumn("DESCRIPCION", GetType(String))

        dtErrores.Columns.Add(ColcodProducto)
        dtErrores.Columns.Add(ColcodigoBarra)
        dtErrores.Columns.Add(ColdesProducto)
        dtErrores.Columns.Add(ColCantidad)
        dtErrores.Columns.Add(ColDescripcion)
        dtErrores.Columns.Add(ColEnFactura)


    End Sub
    ''' <summary>
    ''' Only four of the six columns get a style, so CODPRODUCTO and ENFACTURA stay in the table but
    ''' are hidden in the grid. The style binds through MappingName to a table named dtErrores.
    ''' </summary>
    Private Sub MakeStyleItems()

        Dim tsConsulta As New DataGridTableStyle
        tsConsulta.MappingName = "dtErrores"

        Dim ColcodigoBarra As New DataGridTextBoxColumn
        ColcodigoBarra.MappingName = "CODIGOBARRA"
        ColcodigoBarra.HeaderText = "Codigo de Barra"
        ColcodigoBarra.Width = 250
        tsConsulta.GridColumnStyles.Add(ColcodigoBarra)

        Dim ColdesProducto As New DataGridTextBoxColumn
        ColdesProducto.MappingName = "DESPRODUCTO"
        ColdesProducto.HeaderText = "Producto"
        ColdesProducto.Width = 250
        tsConsulta.GridColumnStyles.Add(ColdesProducto)

        Dim ColCantidad As New DataGridTextBoxColumn
        ColCantidad.MappingName = "CANTIDAD"
        ColCantidad.HeaderText = "Cantidad"
        ColCantidad.Alignment = HorizontalAlignment.Center
        ColCantidad.Width = 60
        tsConsulta.GridColumnStyles.Add(ColCantidad)

        Dim ColDescripcion As New DataGridTextBoxColumn
        ColDescripcion.MappingName = "DESCRIPCION"
        ColDescripcion.HeaderText = "Descripción"
        ColDescripcion.Alignment = HorizontalAlignment.Left
        ColDescripcion.Width = 850

        tsConsulta.GridColumnStyles.Add(ColDescripcion)

        dgErrores.TableStyles.Clear()
        dgErrores.TableStyles.Add(tsConsulta)
        dgErrores.CaptionText = "Errores de Controlador"

    End Sub

    Private Sub Texto()
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub txtNumProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProducto.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            If txtNumProducto.Text.Trim <> "" Then
                ' A product confirmed with Enter gets a default quantity of 1 when the quantity
                ' box is empty or zero; for example, both "" and "0" become 1.
                If Val(txtCantidad.Text) = 0.0 Then
                    txtCantidad.Text = 1
                End If
                txtCantidad.Focus()
            End If
        End If

        ' Key 42 is '*'. It opens the product lookup instead of typing the character, which is why
        ' Handled is set below.
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P ", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
                                "Buscador de Productos", _
                                "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Codigo Original", _
                                "", "", "", "", "", "")
            ' The lookup returns its choice through the shared Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas values. A key of 0 means nothing
            ' was chosen, so the fields are cleared and Tag becomes 0, which agregar rejects.
            If Campo_clave_tablas <> 0 Then
                txtNumProducto.Text = Campo_numero_tablas
                txtNumProducto.Tag = Campo_clave_tablas
                lblDesproducto.Text = Campo_descripcion_tablas
            Else
                txtNumProducto.Text = ""
                txtNumProducto.Tag = 0
                lblDesproducto.Text = ""

            End If
            e.Handled = True
        End If

        If Tecla = 0 Then e.Handled = True


    End Sub

    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Val reads only "." as a decimal point and ignores spaces ("1,5" would give 1 and "1 2"
        ' 12), so a typed comma becomes "." and spaces are refused.
        Dim Caracter As String = "0123456789*.," & ChrW(Keys.Back) & ChrW(Keys.Enter)
        If e.KeyChar = ","c Then e.KeyChar = "."c
        ' Any key not in the list, such as a letter or a space, is discarded. '*' is let through
        ' even though Val stops reading at it; for example, "2*3" gives 2.
        If InStr(Caracter, e.KeyChar) = 0 Then
            e.Handled = True
        End If
        If InStr(Caracter, e.KeyChar) = 0 Then e.Handled = True
        If Tecla = 13 Then
            txtDescripcion.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks the description, then the product, then the quantity, and focuses the first field
    ''' that fails. Val of an empty Tag or text is 0, so cleared fields fail here. Only when all
    ''' three checks pass is the row written and the entry area reset for the next product.
    ''' </summary>
    Private Sub agregar()
        If txtDescripcion.Text.Trim = "" Then
            Mensaje("Ingrese Descripcion...", Nothing)
            Me.txtDescripcion.Focus()
        Else
            If Val(txtNumProducto.Tag) = "0" Then
                Mensaje("Ingrese Producto...", Nothing)
                Me.txtNumProducto.Focus()
            Else
                If Val(txtCantidad.Text.Trim) = "0" Then
                    Mensaje("Ingrese Cantidad...", Nothing)
                    Me.txtCantidad.Focus()
                Else
                    MakeDataSetErrores()
                    LimpiarDetalle()
                    Me.txtNumProducto.Focus()
                End If

            End If
        End If

    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        agregar()
    End Sub

    ''' <summary>
    ''' Unbinds the grid while the table changes and rebinds it at the end. enFactura is 1 when the
    ''' chosen product appears in VENTASDETALLE for the sale whose CODVENTA equals the form's Tag,
    ''' and 0 otherwise. It is worked out again on each add or edit, because cargarLinea does not
    ''' load it.
    ''' </summary>
    Private Sub MakeDataSetErrores()
        Dim rowDetalle As DataRow
        dgErrores.DataSource = Nothing
        Dim enFactura As Boolean = CBool(funcion.ExecuteScalar("SELECT CASE WHEN COUNT(*)>0 THEN 1 ELSE 0 END FROM" & vbCrLf & _
                                "VENTASDETALLE WHERE CODVENTA =" & CLng(Val(Me.Tag)) & " AND CODPRODUCTO =" & CLng(Val(txtNumProducto.Tag))))

        ' estadoDetalle 0 means add mode; any other value means a row was loaded by a grid click.
        If estadoDetalle = 0 Then
            rowDetalle = dtErrores.NewRow()
            rowDetalle.Item("CODPRODUCTO") = txtNumProducto.Tag
            rowDetalle.Item("CODIGOBARRA") = txtNumProducto.Text.Trim
            rowDetalle.Item("CANTIDAD") = Val(txtCantidad.Text)
            rowDetalle.Item("DESPRODUCTO") = lblDesproducto.Text.Trim
            rowDetalle.Item("DESCRIPCION") = txtDescripcion.Text.Trim
            rowDetalle.Item("ENFACTURA") = enFactura
            dtErrores.Rows.Add(rowDetalle)
        Else
            ' In edit mode, only the clicked row at LineaDetalle is updated, including its
            ' product.
            For i = 0 To dtErrores.Rows.Count - 1
                If i = LineaDetalle Then
                    dtErrores.Rows(i).Item("CODPRODUCTO") = txtNumProducto.Tag
                    dtErrores.Rows(i).Item("CODIGOBARRA") = txtNumProducto.Text.Trim
                    dtErrores.Rows(i).Item("DESPRODUCTO") = lblDesproducto.Text.Trim
                    dtErrores.Rows(i).Item("ENFACTURA") = enFactura
                    dtErrores.Rows(i).Item("CANTIDAD") = Val(txtCantidad.Text)
                    dtErrores.Rows(i).Item("DESCRIPCION") = txtDescripcion.Text.Trim
                End If
            Next
        End If

        dgErrores.DataSource = dtErrores

    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Try

            ' A row is deleted only when one was loaded by a grid click (state 2); in add mode the
            ' button just clears the fields. If RemoveAt throws, the exception is caught before
            ' LimpiarDetalle runs.
            If estadoDetalle = 2 Then
                dgErrores.DataSource = Nothing
                ' LineaDetalle is the position in Rows of the row loaded by the last grid click.
                dtErrores.Rows.RemoveAt(LineaDetalle)
                dgErrores.DataSource = dtErrores
            End If
            LimpiarDetalle()
        Catch ex As Exception


        End Try
    End Sub

    Private Sub txtNumProducto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumProducto.Validated
        ' Runs after the product box validates. Whatever descripcion_rango returns, given the box,
        ' the label, the CODIGOBARRA, PRODUCTOS and DESPRODUCTO names and EmpCodigo, is passed to
        ' Mensaje.
        Mensaje(funcion.descripcion_rango(txtNumProducto, lblDesproducto, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub dgErrores_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgErrores.Navigate

    End Sub
    ''' <summary>
    ''' Copies one row into the entry fields and records its position. linea has to be a valid index
    ''' into dtErrores.Rows. ENFACTURA is not copied because MakeDataSetErrores works it out again.
    ''' </summary>
    Private Sub cargarLinea(ByVal linea As Long)

        txtNumProducto.Tag = dtErrores.Rows(linea)("CODPRODUCTO")
        txtNumProducto.Text = dtErrores.Rows(linea)("CODIGOBARRA")
        lblDesproducto.Text = dtErrores.Rows(linea)("DESPRODUCTO")
        txtCantidad.Text = dtErrores.Rows(linea)("CANTIDAD")
        txtDescripcion.Text = dtErrores.Rows(linea)("DESCRIPCION")
        LineaDetalle = linea

    End Sub

    Private Sub dgErrores_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgErrores.MouseUp
        Dim xLinea As Long
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            ' Hit-tests the click and selects that grid row, then reads the row from the binding's
            ' Current item rather than from hti.Row. IndexOf maps that row back to its position in
            ' dtErrores.Rows, which is the index that MakeDataSetErrores and btnEliminar_Click use
            ' through LineaDetalle.
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            dgErrores.Select(hti.Row)
            xLinea = dtErrores.Rows.IndexOf(CType(dg.BindingContext(dg.DataSource, dg.DataMember).Current, DataRowView).Row)
            cargarLinea(xLinea)
            ' Edit mode is set only after the row has loaded. Any exception above is caught and
            ' discarded, which leaves the previous mode in place.
            estadoDetalle = 2

        Catch ex As Exception
            Dim Message = ex.ToString
            Message = Message
        Finally
        End Try
    End Sub

    Private Sub txtCantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Closes without saving; unlike Salir, it does not set DialogResult.
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' The transfer code from Tag and the branch, company and user codes from Principal are
        ' sent along with the table.
        Dim db As New SentControlador.SentControlador
        ' The whole table is saved, including rows loaded from the service. The form closes
        ' only when the save succeeded.
        If db.InsertarErroresControladorTransferencia(Me.Tag, Principal.SucCodigo, _
                                     Principal.EmpCodigo, Principal.UsuCodigo, _
                                     dtErrores) = True Then
            Mensaje("Registro guardado correctamente", Nothing)
        Else
            Mensaje("Registro no guardado", Nothing)
            Exit Sub
        End If

        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged

    End Sub

    Private Sub txtDescripcion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescripcion.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim Caracter As String = ",.-; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" _
                               & "abcdefghijklmnñopqrstuvwxyz" _
                               & "ABCDEFGHIJKLMNÑOPQRSTUVWXYZ" _
                               & "áéíóúÁÉÍÓÚ@0123456789*" & ChrW(Keys.Back) & ChrW(Keys.Enter) & " "
        ' Only letters (including ñ and accented vowels), digits, space, Backspace, Enter and the
        ' listed punctuation can be typed; any other character is discarded.
        If InStr(Caracter, e.KeyChar) = 0 Then
            e.Handled = True
        End If
        ' Enter moves focus to the add button instead of being typed into the description.
        If Tecla = 13 Then btnAgregar.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtNumProducto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumProducto.TextChanged

    End Sub

    Private Sub txtNumProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumProducto.KeyDown
        ' Up and Down move focus around the three entry fields in a ring: product, then quantity,
        ' then description, then back to product. Each of the three KeyDown handlers sends focus
        ' to its two neighbours.
        Select Case e.KeyCode
            Case Keys.Up
                txtDescripcion.Focus()
            Case Keys.Down
                txtCantidad.Focus()

        End Select
    End Sub

    Private Sub txtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumProducto.Focus()
            Case Keys.Down
                txtDescripcion.Focus()

        End Select
    End Sub

    Private Sub txtDescripcion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescripcion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCantidad.Focus()
            Case Keys.Down
                txtNumProducto.Focus()

        End Select

    End Sub

    Private Sub dgErrores_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgErrores.MouseDown

    End Sub
End Class
End Namespace
