' Lets the user build an in-memory list of controller errors in a DataGrid, each row holding a
' product from a sale, a quantity and a description. Limpiar rebuilds the dtErrores table, binds
' it to the grid, attaches a table style and resets the entry fields; both the constructor and the
' Load handler run it. The user picks a product with '*' from the products of the sale whose key
' is the form's Tag, then enters a quantity and a description, and Agregar adds the line. Agregar
' either appends a new row or, after a grid row is clicked, overwrites that row. estadoDetalle and
' filaDetalle are the shared state that chooses between these two paths.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Linq
Imports System.Data
Imports Funcion.Funcion

Namespace Stock
Partial Public Class DepositoErroresControlador
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Start and end colours of the diagonal gradient painted by OnPaintBackground; they are public
    ''' so the caller sets them before the form is shown.
    ''' </summary>
    Public color1, color2 As Color
    Public fechaMinima As Date
    ''' <summary>
    ''' Limpiar replaces this with a new table each time, so a reference taken before Limpiar no
    ''' longer points at the table bound to the grid.
    ''' </summary>
    Public dtErrores As DataTable = New DataTable("dtErrores")
    ''' <summary>
    ''' 0 means the next Agregar appends a row; 2 means it overwrites filaDetalle. The grid MouseUp
    ''' handler sets 2 and LimpiarDetalle resets it to 0.
    ''' </summary>
    Dim estadoDetalle As Long = 0
    ''' <summary>
    ''' Row picked by the last grid click; it is only read while estadoDetalle is 2.
    ''' </summary>
    Dim filaDetalle As DataRow
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

        Limpiar()
        ' This styling runs before Load. The Load handler repeats both AsignarEventos and Limpiar,
        ' so the grid is rebuilt empty a second time.
        asignareventos(Me)

    End Sub

#End Region

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oLinearGradientBrush As Drawing2D.LinearGradientBrush
        ' Any exception from creating or filling the brush is swallowed so painting never raises.
        ' In that case the brush stays Nothing and Finally skips the Dispose.
        Try
            ' The brush is built on each paint because the client rectangle changes with every
            ' resize.
            oLinearGradientBrush = New LinearGradientBrush(Me.ClientRectangle, color1, color2, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oLinearGradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (oLinearGradientBrush Is Nothing) Then
                oLinearGradientBrush.Dispose()
            End If
        End Try
    End Sub


    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Refresh repaints the whole form, so the gradient is redrawn across the new size rather
        ' than only over the newly exposed strip.
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Applies font and colours by exact runtime type name, so subclasses of these types do not
    ''' match. It walks only elControl's direct children, so controls nested inside a Panel or
    ''' GroupBox keep their own styling. Each size is the shared TAMANO value plus a quarter point.
    ''' </summary>
    Sub AsignarEventos(ByVal elControl As Control)
        Dim unafuncion As Funcion.Funcion = New Funcion.Funcion, unControl As Control
        Dim tamanoLetra1 As Single = TAMANO1 + 0.25F, tamanoLetra2 As Single = TAMANO2 + 0.25F, tamanoLetra3 As Single = TAMANO3 + 0.25F, _
        tamanoLetra4 As Single = TAMANO4 + 0.25F, tamanoLetra5 As Single = TAMANO5 + 0.25F

        For Each unControl In elControl.Controls
            If (unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "Fecha" Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "TxtMoneda" Or unControl.GetType.Name = "ComboBox" _
               Or unControl.GetType.Name = "FlatComboBox") Then
                'este es codigo para color de las cajas de texto
                unControl.Font = New Font("Microsoft Sans Serif", tamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each CONCOLOR value is turned into an RGB colour through three Funcion calls,
                ' one per channel.
                unControl.ForeColor = Color.FromArgb(unafuncion.ColorRed(CONCOLOR1), unafuncion.ColorGreen(CONCOLOR1), unafuncion.ColorBlue(CONCOLOR1))
                unControl.BackColor = Color.White
            End If
            If (unControl.GetType.Name = "LinkLabel" Or unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Or unControl.GetType.Name = "RadioButton" Or unControl.GetType.Name = "Panel" Or unControl.GetType.Name = "FlatCheckBox") Then
                'este es codigo para color de las etiquetas,links,grupos, Labels
                unControl.Font = New Font("Microsoft Sans Serif", tamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(unafuncion.ColorRed(CONCOLOR2), unafuncion.ColorGreen(CONCOLOR2), unafuncion.ColorBlue(CONCOLOR2))
                ' A transparent background lets the form's gradient show through labels, groups
                ' and panels.
                unControl.BackColor = Color.Transparent
            End If
            If (unControl.GetType.Name = "CheckBox") Then
                unControl.Font = New Font("Microsoft Sans Serif", tamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(unafuncion.ColorRed(CONCOLOR4), unafuncion.ColorGreen(CONCOLOR4), unafuncion.ColorBlue(CONCOLOR4))
            End If
            If (unControl.GetType.Name = "Button") Then
                'este es codigo para botones
                unControl.Font = New Font("Microsoft Sans Serif", tamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(unafuncion.ColorRed(CONCOLOR3), unafuncion.ColorGreen(CONCOLOR3), unafuncion.ColorBlue(CONCOLOR3))
                unControl.BackColor = Color.Transparent
            End If

            If (unControl.GetType.Name = "Fecha") Then
                ' The date separator is the third character of FORMATOFECHA; for "dd/MM/yyyy" that
                ' is "/". A format shorter than three characters throws here.
                CType(unControl, Fecha.Fecha).Separador = FORMATOFECHA.Substring(2, 1)
                unControl.Refresh()

            End If
            If unControl.GetType.Name = "DataGrid" Then
                ' The DataGrid gets its own fonts for cells, caption and column headers.
                unControl.Font = New Font("Microsoft Sans Serif", tamanoLetra5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(unafuncion.ColorRed(CONCOLOR3), unafuncion.ColorGreen(CONCOLOR3), unafuncion.ColorBlue(CONCOLOR3))
                CType(unControl, DataGrid).CaptionFont = New Font("Microsoft Sans Serif", tamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(unControl, DataGrid).HeaderFont = New Font("Microsoft Sans Serif", tamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            End If
        Next
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape (27) closes the form with Cancel. Texto attaches this handler to the form's
        ' KeyPress.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    Public Sub Limpiar()
        ' Unbinding first keeps the grid off the table that is about to be cleared and replaced.
        dgErrores.DataSource = Nothing
        dtErrores.Rows.Clear()
        MakeTableItems()
        dgErrores.DataSource = dtErrores
        ' The style must be added after the new table exists. Its MappingName matches the table
        ' name, which is how the grid applies it.
        MakeStyleItems()
        LimpiarDetalle()
    End Sub
    Private Sub LimpiarDetalle()
        txtDescripcion.Text = ""
        txtNumProducto.Text = ""
        txtNumProducto.Tag = ""
        ' The integer 0 converts to "0", so the quantity box never starts empty.
        txtCantidad.Text = 0
        ' Returns to append mode, so a later Agregar no longer overwrites the previously clicked
        ' row.
        estadoDetalle = 0
    End Sub
    Private Sub MakeTableItems()
        ' The column names here are the keys used by MakeStyleItems, MakeDataSetErrores and
        ' cargarLinea, so renaming one means changing all four.
        dtErrores = New DataTable("dtErrores")

        ' CODPRODUCTO has no column style, so it stays hidden.
        Dim CODPRODUCTO As DataColumn = New DataColumn("CODPRODUCTO", GetType(Long))
        Dim CODIGOBARRA As DataColumn = New DataColumn("CODIGOBARRA", GetType(String))
        Dim DESPRODUCTO As DataColumn = New DataColumn("DESPRODUCTO", GetType(String))
        Dim CANTIDAD As DataColumn = New DataColumn("CANTIDAD", GetType(Decimal))
        Dim DESCRIPCION As DataColumn = New DataColumn("DESCRIPCION", GetType(String))

        dtErrores.Columns.Add(CODPRODUCTO)
        dtErrores.Columns.Add(CODIGOBARRA)
        dtErrores.Columns.Add(DESPRODUCTO)
        dtErrores.Columns.Add(CANTIDAD)
        dtErrores.Columns.Add(DESCRIPCION)
    End Sub
    Private Sub MakeStyleItems()
        Dim tablastyle As DataGridTableStyle = New DataGridTableStyle
        ' This must equal the DataTable's name "dtErrores"; otherwise the grid ignores the style
        ' and shows every column, CODPRODUCTO included.
        tablastyle.MappingName = "dtErrores"

        Dim textColBoxArt As DataGridTextBoxColumn = New DataGridTextBoxColumn
        textColBoxArt.MappingName = "CODIGOBARRA"
        textColBoxArt.HeaderText = "Codigo de Barra"
        textColBoxArt.Width = 250
        tablastyle.GridColumnStyles.Add(textColBoxArt)

        Dim textColBoxLote As DataGridTextBoxColumn = New DataGridTextBoxColumn
        textColBoxLote.MappingName = "DESPRODUCTO"
        textColBoxLote.HeaderText = "Producto"
        textColBoxLote.Width = 250
        tablastyle.GridColumnStyles.Add(textColBoxLote)


        Dim textColBoxCantidad As DataGridTextBoxColumn = New DataGridTextBoxColumn
        textColBoxCantidad.MappingName = "CANTIDAD"
        textColBoxCantidad.HeaderText = "Cantidad"
        textColBoxCantidad.Alignment = HorizontalAlignment.Center
        textColBoxCantidad.Width = 50
        tablastyle.GridColumnStyles.Add(textColBoxCantidad)

        Dim btnColBoxDesc As DataGridTextBoxColumn = New DataGridTextBoxColumn
        btnColBoxDesc.MappingName = "DESCRIPCION"
        btnColBoxDesc.HeaderText = "Descripción"
        btnColBoxDesc.Alignment = HorizontalAlignment.Left
        btnColBoxDesc.Width = 150
        tablastyle.GridColumnStyles.Add(btnColBoxDesc)

        dgErrores.TableStyles.Clear()
        dgErrores.TableStyles.Add(tablastyle)

        dgErrores.CaptionText = "Errores de Controlador"
    End Sub
    Private Sub Texto()

        Label1.Text = "Cantidad"
        ' Adds the Escape handler. Each call adds another copy of it, so Texto runs only once,
        ' from Load.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    Private Sub txtNumProducto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProducto.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves focus to the quantity box and pre-fills 1 when that box is empty or zero.
        If Keyascii = 13 Then
            If Val(txtCantidad.Text) = 0 Then
                txtCantidad.Text = 1
            End If
            txtCantidad.Focus()
        End If
        ' '*' opens the product search. The filter keeps only products that appear in the detail
        ' lines of the sale whose key is the form's Tag; an empty Tag becomes 0 through Val.
        If Keyascii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS P ", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscador de Productos", _
                                      " (SELECT COUNT(CODPRODUCTO) FROM VENTAS V JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA" & _
                                      " WHERE V.CODVENTA = " & CLng(Val(CStr(Me.Tag))) & " AND VD.CODPRODUCTO = P.CODPRODUCTO)> 0 AND CODEMPRESA =", _
                                      "", "", "ISNULL(CODIGOORIGINAL,'')", "Codigo Original", "", "", "", "", "", "")

            ' The search leaves its result in the Campo_*_tablas values. A key of 0 means nothing
            ' was chosen, and the product fields are then cleared.
            If Campo_clave_tablas <> 0 Then
                txtNumProducto.Text = Campo_numero_tablas
                txtNumProducto.Tag = Campo_clave_tablas
                lblDesproducto.Text = Campo_descripcion_tablas
            Else
                txtNumProducto.Text = ""
                txtNumProducto.Tag = 0
                lblDesproducto.Text = ""
            End If

            ' Keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True

    End Sub
    Private Sub txtCantidad_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim txt As String
        ' Only digits, comma and backspace (Chr 8) pass. A period is rejected, so decimals are
        ' typed with a comma and converted later.
        txt = "0123456789," & CStr(Asc(CStr(127))) & Chr(8)
        If InStr(txt, e.KeyChar) = 0 Then e.Handled = True
        ' Enter is not in the allowed list, so it is already suppressed above; here it triggers
        ' Agregar as if the button were clicked.
        If Keyascii = 13 Then
            btnAgregar.PerformClick()
        End If

        If Keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Checks description, then product, then quantity. The first missing value shows a message,
    ''' takes focus and stops the add. The entry fields are not cleared after a successful add.
    ''' </summary>
    Private Sub agregar()
        If txtDescripcion.Text.Trim = "" Then
            Mensaje("Ingrese Descripcion...", Nothing)
            txtDescripcion.Focus()
        ElseIf CStr(txtNumProducto.Tag) = "" OrElse CStr(txtNumProducto.Tag) = "0" Then
            Mensaje("Ingrese Producto...", Nothing)
            txtNumProducto.Focus()
        ElseIf Val(txtCantidad.Text.Trim.Replace(",", ".")) = 0 Then
            Mensaje("Ingrese Cantidad...", Nothing)
            txtCantidad.Focus()
        Else
            MakeDataSetErrores()
        End If
    End Sub
    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        agregar()
    End Sub
    Private Sub MakeDataSetErrores()
        ' The grid is unbound while rows change and rebound at the end, so it redraws from the
        ' updated table.
        dgErrores.DataSource = Nothing

        ' 0 appends a new row. After a grid click sets 2, every Agregar updates the clicked row
        ' until LimpiarDetalle resets it to 0.
        If estadoDetalle = 0 Then
            Dim rowErrores As DataRow
            rowErrores = dtErrores.NewRow()
            rowErrores("CODPRODUCTO") = txtNumProducto.Tag
            rowErrores("CODIGOBARRA") = txtNumProducto.Text.Trim
            ' Val accepts only a period as decimal separator, so the comma is replaced first.
            rowErrores("CANTIDAD") = Val(txtCantidad.Text.Replace(",", "."))
            rowErrores("DESPRODUCTO") = lblDesproducto.Text.Trim
            rowErrores("DESCRIPCION") = txtDescripcion.Text.Trim

            dtErrores.Rows.Add(rowErrores)
        Else
            ' Only the row that was clicked in the grid is updated.
            If dtErrores.Rows.IndexOf(filaDetalle) >= 0 Then
                ' This branch is reached only while filaDetalle still belongs to dtErrores. After
                ' Limpiar has replaced the table, IndexOf gives -1 and the Agregar changes
                ' nothing.
                filaDetalle("CODPRODUCTO") = txtNumProducto.Tag
                filaDetalle("CODIGOBARRA") = txtNumProducto.Text.Trim
                filaDetalle("DESPRODUCTO") = lblDesproducto.Text.Trim
                filaDetalle("CANTIDAD") = Val(txtCantidad.Text.Replace(",", "."))
                filaDetalle("DESCRIPCION") = txtDescripcion.Text.Trim
            End If
        End If
        dgErrores.DataSource = dtErrores
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click

    End Sub
    Private Sub txtNumProducto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumProducto.Validated
        ' Runs once the product box has passed validation; whatever text the range lookup returns
        ' is handed to Mensaje.
        Mensaje(funcion.descripcion_rango(txtNumProducto, lblDesproducto, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub
    Private Sub dgErrores_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgErrores.Navigate

    End Sub
    ''' <summary>
    ''' linea is a table row index, not a grid row index; the caller maps it through the default
    ''' view. Each column is copied into its entry control, with the product key going into the
    ''' product box's Tag.
    ''' </summary>
    Private Sub cargarLinea(ByVal linea As Long)

        txtNumProducto.Tag = dtErrores.Rows(linea)("CODPRODUCTO")
        txtNumProducto.Text = dtErrores.Rows(linea)("CODIGOBARRA")
        lblDesproducto.Text = dtErrores.Rows(linea)("DESPRODUCTO")
        txtCantidad.Text = dtErrores.Rows(linea)("CANTIDAD")
        txtDescripcion.Text = dtErrores.Rows(linea)("DESCRIPCION")

    End Sub
    Private Sub dgErrores_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgErrores.MouseUp
        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)

            Dim result As DataGrid.HitTestInfo
            Dim Linea As Long
            result = grilla.HitTest(e.X, e.Y)
            ' HitTest returns -1 when the click is outside any row. The view lookup then
            ' throws, the empty Catch absorbs it, and estadoDetalle stays unchanged.
            Linea = dtErrores.Rows.IndexOf(dtErrores.DefaultView(result.Row).Row)

            ' Highlights the clicked row so the user sees which line is being edited.
            dgErrores.Select(result.Row)

            ' The grid row index is mapped through the view to the table row, so sorting the grid
            ' does not change which row is loaded.
            cargarLinea(Linea)
            ' Set only after cargarLinea has succeeded, so a click that throws leaves the previous
            ' edit target and mode in place.
            filaDetalle = dtErrores.Rows(CInt(Linea))
            estadoDetalle = 2
        Catch

        Finally

        End Try
    End Sub
    Private Sub txtCantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged

    End Sub

    Private Sub txtCantidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyDown

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
End Namespace
