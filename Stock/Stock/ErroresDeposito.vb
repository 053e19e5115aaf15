' Lets a user review and edit the list of controller errors recorded for one sale, whose code is
' read from the form's Tag. On load, Limpiar builds an empty schema and grid style, then replaces
' the table with the rows fetched for that sale. The user fills the product, quantity and
' description boxes and presses Agregar; MakeDataSetErrores then appends a row or, after a grid
' click has set estadoDetalle to 2, overwrites the clicked row. Aceptar sends the whole table for
' saving, while Cancelar and Escape close without sending it.
Imports sentEntregaMercaderia
Namespace Stock
Partial Public Class ErroresDeposito
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Backing table of the grid. Limpiar and AsingarDatabins replace the instance, so a reference
    ''' to it kept elsewhere goes stale.
    ''' </summary>
    Public dtErrores As New DataTable("dtErrores")
    ''' <summary>
    ''' LineaDetalle is the table row index being edited. estadoDetalle is 0 while a new row is
    ''' being entered, and 2 after a grid click loaded a row, which enables replace and delete.
    ''' </summary>
    Dim LineaDetalle, estadoDetalle As Long

    Public sentEntrega As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE
#End Region

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub AsingarDatabins(ByVal codVenta As Long)
        ' The sale code is passed as text. The returned table replaces the one MakeTableItems
        ' built, so it must carry the columns that the add, edit and load code read by name.
        dtErrores = sentEntrega.DsRecorrerErroresControlador(CStr(codVenta))
        dgErrores.DataSource = dtErrores
    End Sub

    Public Sub Limpiar()
        ' The grid is unbound before the table is rebuilt and rebound afterwards, the same pattern
        ' used wherever rows change.
        dgErrores.DataSource = Nothing
        dtErrores.Rows.Clear()
        MakeTableItems()
        dgErrores.DataSource = dtErrores
        MakeStyleItems()
        ' Me.Tag must hold a value convertible to Long before the form loads, since it identifies
        ' the sale.
        AsingarDatabins(CLng(Me.Tag))
        LimpiarDetalle()
    End Sub

    Private Sub LimpiarDetalle()
        txtDescripcion.Text = ""
        txtNumProducto.Text = ""
        txtNumProducto.Tag = ""
        lblDesproducto.Text = ""
        txtCantidad.Text = 0
        ' Back to new-row mode, so the next Agregar appends instead of overwriting the last
        ' clicked row.
        estadoDetalle = 0
        LineaDetalle = 0
    End Sub

    ''' <summary>
    ''' Builds the schema for an empty error list. ENFACTURA marks whether the product appears in
    ''' the sale's detail lines.
    ''' </summary>
    Private Sub MakeTableItems()
        dtErrores = New DataTable("dtErrores")
        Dim dtcCodProducto As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim dtcCodigoBarra As New DataColumn("CODIGOBARRA", GetType(String))
        Dim dtcProducto As New DataColumn("DESPRODUCTO", GetType(String))
        Dim dtcCantidad As New DataColumn("CANTIDAD", GetType(Decimal))
        Dim dtcEnFactura As New DataColumn("ENFACTURA", GetType(Short))
        Dim dtcDescripcion As New DataColumn("DESCRIPCION", GetType(String))

        dtErrores.Columns.Add(dtcCodProducto)
        dtErrores.Columns.Add(dtcCodigoBarra)
        dtErrores.Columns.Add(dtcProducto)
        dtErrores.Columns.Add(dtcCantidad)
        dtErrores.Columns.Add(dtcDescripcion)
        dtErrores.Columns.Add(dtcEnFactura)
    End Sub

    ''' <summary>
    ''' Only four columns are shown. CODPRODUCTO and ENFACTURA stay in the table but get no grid
    ''' column. The style applies only to a table whose name matches MappingName.
    ''' </summary>
    Private Sub MakeStyleItems()

        Dim resultados As New DataGridTableStyle
        resultados.MappingName = "dtErrores"

        Dim dgcCodigoBarra As New DataGridTextBoxColumn
        dgcCodigoBarra.MappingName = "CODIGOBARRA"
        dgcCodigoBarra.HeaderText = "Codigo de Barra"
        dgcCodigoBarra.Width = 250
        resultados.GridColumnStyles.Add(dgcCodigoBarra)

        Dim dgcProducto As New DataGridTextBoxColumn
        dgcProducto.MappingName = "DESPRODUCTO"
        dgcProducto.HeaderText = "Producto"
        dgcProducto.Width = 250
        resultados.GridColumnStyles.Add(dgcProducto)

        Dim dgcCantidad As New DataGridTextBoxColumn
        dgcCantidad.MappingName = "CANTIDAD"
        dgcCantidad.HeaderText = "Cantidad"
        dgcCantidad.Alignment = HorizontalAlignment.Center
        dgcCantidad.Width = 60
        resultados.GridColumnStyles.Add(dgcCantidad)

        Dim dgcDescripcion As New DataGridTextBoxColumn
        dgcDescripcion.MappingName = "DESCRIPCION"
        dgcDescripcion.HeaderText = "Descripción"
        dgcDescripcion.Alignment = HorizontalAlignment.Left
        dgcDescripcion.Width = 850
        resultados.GridColumnStyles.Add(dgcDescripcion)

        dgErrores.TableStyles.Clear()
        dgErrores.TableStyles.Add(resultados)
        dgErrores.CaptionText = "Errores de Controlador"

    End Sub

    Private Sub Texto()
        ' Escape handling is wired here at load time rather than through a Handles clause.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub txtNumProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProducto.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter with a code typed defaults the quantity to 1 when it reads as zero, then moves on
        ' to the quantity box.
        If tecla = 13 Then
            If txtNumProducto.Text.Trim() <> "" Then
                If Val(txtCantidad.Text) = 0 Then
                    txtCantidad.Text = 1
                End If
                txtCantidad.Focus()
            End If
        End If
        If tecla = Asc("*") Then
            ' The search dialog reports the choice through the shared Campo_*_tablas values. A key
            ' of 0 means nothing was picked, and the product fields are then cleared.
            Call Buscar_Tabla_Ultimo("PRODUCTOS P ", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscador de Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Codigo Original", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtNumProducto.Text = Campo_numero_tablas
                txtNumProducto.Tag = Campo_clave_tablas
                lblDesproducto.Text = Campo_descripcion_tablas
            Else
                txtNumProducto.Text = ""
                txtNumProducto.Tag = 0
                lblDesproducto.Text = ""
            End If
            ' Marking the key handled keeps the asterisk out of the text box.
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        Dim tecla As Short = Asc(e.KeyChar), validos As String
        ' Val reads only "." as a decimal point and ignores spaces, so a typed comma becomes "."
        ' and spaces are refused.
        validos = "0123456789*.," & Chr(8) & Chr(13)
        If e.KeyChar = ","c Then e.KeyChar = "."c
        If InStr(validos, e.KeyChar) = 0 Then e.Handled = True
        If InStr(validos, e.KeyChar) = 0 Then e.Handled = True
        ' Enter moves to the description box. Up and Down are handled in the KeyDown handlers.
        If tecla = 13 Then txtDescripcion.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks description, product and quantity in that order, focuses the first missing one and
    ''' stops. Only when all three pass is the row written and the detail cleared. Example: product
    ''' Tag 0 with a description typed shows "Ingrese Producto..." and leaves the table unchanged.
    ''' </summary>
    Private Sub agregar()
        If txtDescripcion.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Descripcion...")
            txtDescripcion.Focus()
        Else
            If Val(txtNumProducto.Tag) = "0" Then
                Principal.Mensaje("Ingrese Producto...")
                txtNumProducto.Focus()
            Else
                If Val(txtCantidad.Text.Trim) = "0" Then
                    Principal.Mensaje("Ingrese Cantidad...")
                    txtCantidad.Focus()
                Else
                    Call MakeDataSetErrores()
                    LimpiarDetalle()
                    txtNumProducto.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        Call agregar()
    End Sub

    Private Sub MakeDataSetErrores()
        dgErrores.DataSource = Nothing
        Dim NewFila As DataRow
        ' Queries the sale's stored detail lines on every add or edit, so ENFACTURA reflects the
        ' sale at that moment, whatever value the row had before.
        Dim enFactura As Boolean = CBool(Principal.funcion.ExecuteScalar("SELECT CASE WHEN COUNT(*)>0 THEN 1 ELSE 0 END FROM" & vbNewLine & _
                                                              "VENTASDETALLE WHERE CODVENTA =" & CLng(Me.Tag) & _
                                                              " AND CODPRODUCTO =" & Val(txtNumProducto.Tag)))

        ' Mode 0 always appends a new row, even when the product is already listed. Any other mode
        ' updates the row at LineaDetalle only, including its product.
        If estadoDetalle = 0 Then

            NewFila = dtErrores.NewRow

            NewFila.Item("CODPRODUCTO") = txtNumProducto.Tag
            NewFila.Item("CODIGOBARRA") = txtNumProducto.Text.Trim
            NewFila.Item("CANTIDAD") = Val(txtCantidad.Text)
            NewFila.Item("DESPRODUCTO") = lblDesproducto.Text.Trim
            NewFila.Item("DESCRIPCION") = txtDescripcion.Text.Trim
            NewFila.Item("ENFACTURA") = enFactura
            dtErrores.Rows.Add(NewFila)

        Else
            ' Example: with three rows and LineaDetalle = 1, only the middle row's fields are
            ' replaced.
            For i As Integer = 0 To dtErrores.Rows.Count - 1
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

    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Try
            ' Removal happens only after a grid click loaded a row. In new-row mode the button
            ' just clears the boxes. Either way LimpiarDetalle returns to mode 0, so LineaDetalle
            ' no longer points at the removed index.
            If estadoDetalle = 2 Then
                dgErrores.DataSource = Nothing
                dtErrores.Rows.RemoveAt(LineaDetalle)
                dgErrores.DataSource = dtErrores
            End If

            LimpiarDetalle()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtNumProducto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumProducto.Validated
        ' Runs after the product box validates. It passes the box, the label, the product table's
        ' column names and the company code, and shows whatever text comes back.
        Principal.Mensaje(Principal.funcion.descripcion_rango(txtNumProducto, lblDesproducto, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", CStr(Principal.EmpCodigo)))
    End Sub

#Region "Recorrer Databins"
    Private Sub dgErrores_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgErrores.Navigate

    End Sub

    Private Sub cargarLinea(ByVal linea As Long)

        ' Copies a row into the editors without changing estadoDetalle, which the caller sets.
        ' ENFACTURA is not loaded because it is recomputed on save.
        txtNumProducto.Tag = dtErrores.Rows(linea).Item("CODPRODUCTO")
        txtNumProducto.Text = dtErrores.Rows(linea).Item("CODIGOBARRA")
        lblDesproducto.Text = dtErrores.Rows(linea).Item("DESPRODUCTO")
        txtCantidad.Text = dtErrores.Rows(linea).Item("CANTIDAD")
        txtDescripcion.Text = dtErrores.Rows(linea).Item("DESCRIPCION")
        LineaDetalle = linea

    End Sub

    Private Sub dgErrores_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgErrores.MouseUp
        Dim posicion As Long
        Dim hti As DataGrid.HitTestInfo
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)

            dgErrores.Select(hti.Row)
            ' The grid shows rows through DefaultView, so its current index is mapped back to the
            ' table index. If the view is sorted so that displayed row 0 is table row 2, posicion
            ' becomes 2.
            posicion = dtErrores.Rows.IndexOf(dtErrores.DefaultView(dg.CurrentRowIndex).Row)
            cargarLinea(posicion)
            ' Set only after the row has loaded. If any earlier step throws, the catch leaves the
            ' previous mode in place.
            estadoDetalle = 2
        Catch ex As Exception
            Dim msj As String
            msj = ex.ToString()
            msj = msj
        Finally

        End Try
    End Sub

#End Region

    Private Sub txtCantidad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Closes without sending dtErrores, so rows added or changed here are not saved.
        MyBase.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The whole table is sent, including rows loaded for this sale. The form closes only when the
    ''' save succeeded.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim nControlador As New SentControlador.SentControlador
        ' Tag supplies the sale code, while branch, company and user come from Principal.
        If nControlador.InsertarErroresControlador(CLng(Me.Tag), Principal.SucCodigo, Principal.EmpCodigo, Principal.UsuCodigo, dtErrores) Then
            Principal.Mensaje("Registro guardado correctamente")
        Else
            Principal.Mensaje("Registro no guardado")
            Exit Sub
        End If

        MyBase.Dispose()
        Me.Close()
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged

    End Sub

    Private Sub txtDescripcion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescripcion.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar), validos As String
        ' Accepts letters including accented ones and ñ, digits, space, common punctuation,
        ' backspace and Enter. Any other key is dropped.
        validos = ",.-; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" & "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "@0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(validos, e.KeyChar) = 0 Then e.Handled = True
        ' Enter moves focus to Agregar, so a second Enter adds the row.
        If Tecla = 13 Then btnAgregar.Focus()
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumProducto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumProducto.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down cycle through product, quantity and description, wrapping from description back
    ''' to product and the other way round.
    ''' </summary>
    Private Sub txtNumProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumProducto.KeyDown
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
