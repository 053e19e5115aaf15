' Builds two parallel detail tables of price-update lines, detPrecio and detPrecioCompany,
' together with the read-only grid styles that show them. It also handles the header fields that
' pick lines, currencies, price list, customer type and priority, and the save. Header boxes
' accept typed codes or a '*' lookup, and the lookup hands its choice back through the shared
' fields Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas. On Validated, each
' box resolves its description into a label through Funcion. Saving runs cmdGrabar_Click, then
' Grabar, then sentMantenimientoPrecio.InsertarActualizacion with both tables, and Limpiar runs
' after a successful insert. The MakeTable methods must have run before Grabar reads Rows.Count.
Imports System
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.sqlTypes
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.ApplicationServices
Imports MetroFramework
Imports MetroFramework.Forms
Imports System.Windows.Forms

Namespace Stock
Partial Public Class ActualizarPrecioVentaNuevo
    Inherits Form

    ''' <summary>
    ''' Builds the grid style for detPrecio. The style's MappingName must equal the DataTable's
    ''' TableName ("detPrecio") or the DataGrid ignores it and falls back to its default layout.
    ''' Only the ten columns added here are displayed. CodProducto, CodLinea, CodRubro, CodCategoria
    ''' and CodSubcategoria exist in the table but are left out, so they stay hidden while still
    ''' travelling with each row.
    ''' </summary>
    Private Sub MakeDataStylePrecio()
        Dim TableStyle As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn
        Dim CheckCol As DataGridBoolColumn
        TableStyle.MappingName = "detPrecio"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        '
        'Columna Numero de linea
        '
        TextCol = New DataGridTextBoxColumn
        CheckCol = New DataGridBoolColumn
        ' Every MappingName below must match a column name created in MakeTablePrecio exactly; a
        ' misspelt one gives a column style with no data behind it.
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 40
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Codigo
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "Codigo"
        TextCol.Width = 60
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Descripcion
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Producto"
        TextCol.Width = 200
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Linea
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Rubro
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Rubro"
        TextCol.HeaderText = "Rubro"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Categoria
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Categoria"
        TextCol.HeaderText = "Categoria"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna SubCategoria
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Subcategoria"
        TextCol.HeaderText = "Subcategoria"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Ultimo Precio
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "PrecioUltimo"
        TextCol.HeaderText = "Ultimo Precio"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Nuevo Precio
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NuevoPrecio"
        TextCol.HeaderText = "Nuevo Precio"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Precio Redondeado
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "PrecioRed"
        TextCol.HeaderText = "Red. Precio"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'COLOR DE LA SELECCION
        '
        TableStyle.SelectionBackColor = Color.PaleGreen

        ' ReadOnly stops the user from editing cells directly in the grid.
        dgDetalle.ReadOnly = True

        ' Clearing first matters because the styles collection refuses a second style with the
        ' same MappingName, so running this method twice without the Clear would throw.
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(TableStyle)

    End Sub
    ''' <summary>
    ''' Same layout as MakeDataStylePrecio, but mapped to detPrecioCompany and shown in
    ''' dgDetalleCompany. Both grids line up column for column, so a column change in one method
    ''' should be made in the other too.
    ''' </summary>
    Private Sub MakeDataStylePrecioCompany()
        Dim TableStyle As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn
        Dim CheckCol As DataGridBoolColumn
        TableStyle.MappingName = "detPrecioCompany"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        '
        'Columna Numero de linea
        '
        TextCol = New DataGridTextBoxColumn
        CheckCol = New DataGridBoolColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 40
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Codigo
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "Codigo"
        TextCol.Width = 60
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Descripcion
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Producto"
        TextCol.Width = 200
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Linea
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Rubro
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Rubro"
        TextCol.HeaderText = "Rubro"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Categoria
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Categoria"
        TextCol.HeaderText = "Categoria"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna SubCategoria
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Subcategoria"
        TextCol.HeaderText = "Subcategoria"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Ultimo Precio
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "PrecioUltimo"
        TextCol.HeaderText = "Ultimo Precio"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Nuevo Precio
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NuevoPrecio"
        TextCol.HeaderText = "Nuevo Precio"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'Columna Precio Redondeado
        '
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "PrecioRed"
        TextCol.HeaderText = "Red. Precio"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)
        '
        'COLOR DE LA SELECCION
        '
        TableStyle.SelectionBackColor = Color.PaleGreen

        dgDetalleCompany.ReadOnly = True

        dgDetalleCompany.TableStyles.Clear()

        dgDetalleCompany.TableStyles.Add(TableStyle)

    End Sub

    ''' <summary>
    ''' Creates a fresh detPrecio table with fifteen columns: the numeric keys as Int64, and the
    ''' descriptions and three price columns as String. A new DataTable object is assigned on each
    ''' call, so any grid or variable holding the earlier instance keeps pointing at the old rows
    ''' until it is rebound.
    ''' </summary>
    Private Sub MakeTablePrecio()
        '
        'Table detPrecio
        '
        detPrecio = New DataTable("detPrecio")
        'Creacion de Columnas

        'Columna Numero de linea
        Dim ColLin As New DataColumn("Lin", GetType(System.Int64))
        'Columna Codigo Producto
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        'Columna Codigo
        Dim ColCodigo As New DataColumn("Codigo", GetType(System.String))
        'Columna Descripcion
        Dim ColDescripcion As New DataColumn("Descripcion", GetType(System.String))
        'Columna Codigo Linea
        Dim ColCodLinea As New DataColumn("CodLinea", GetType(System.Int64))
        Dim ColLinea As New DataColumn("Linea", GetType(System.String))
        'Columna Codigo rubro
        Dim ColCodRubro As New DataColumn("CodRubro", GetType(System.Int64))
        Dim ColRubro As New DataColumn("Rubro", GetType(System.String))
        'Columna Codigo Categoria
        Dim ColCodCategoria As New DataColumn("CodCategoria", GetType(System.Int64))
        Dim ColCategoria As New DataColumn("Categoria", GetType(System.String))
        'Columna Codigo SubCategoria
        Dim ColCodSubCategoria As New DataColumn("CodSubcategoria", GetType(System.Int64))
        Dim ColSubcategoria As New DataColumn("Subcategoria", GetType(System.String))
        'Columna Ultimo Precio
        Dim ColPrecioUltimo As New DataColumn("PrecioUltimo", GetType(System.String))
        'Columna Nuevo Precio
        Dim ColNuevoPrecio As New DataColumn("NuevoPrecio", GetType(System.String))
        'Columna Precio Redondeado
        Dim ColPrecioRed As New DataColumn("PrecioRed", GetType(System.String))

        ' Prices are stored as text, so arithmetic or numeric comparison on PrecioUltimo,
        ' NuevoPrecio or PrecioRed needs an explicit conversion, and each value keeps whatever
        ' formatting it was written with. The order of Add calls sets column ordinals; the
        ' on-screen order comes from the grid style instead.
        detPrecio.Columns.Add(ColLin)
        detPrecio.Columns.Add(ColCodProducto)
        detPrecio.Columns.Add(ColCodigo)
        detPrecio.Columns.Add(ColDescripcion)
        detPrecio.Columns.Add(ColCodLinea)
        detPrecio.Columns.Add(ColLinea)
        detPrecio.Columns.Add(ColCodRubro)
        detPrecio.Columns.Add(ColRubro)
        detPrecio.Columns.Add(ColCodCategoria)
        detPrecio.Columns.Add(ColCategoria)
        detPrecio.Columns.Add(ColCodSubCategoria)
        detPrecio.Columns.Add(ColSubcategoria)
        detPrecio.Columns.Add(ColPrecioUltimo)
        detPrecio.Columns.Add(ColNuevoPrecio)
        detPrecio.Columns.Add(ColPrecioRed)

    End Sub
    ''' <summary>
    ''' Mirror of MakeTablePrecio for detPrecioCompany. Grabar passes both tables to the same insert
    ''' call, so their schemas are kept identical.
    ''' </summary>
    Private Sub MakeTablePrecioCompany()
        '
        'Table detPrecioCompany
        '
        detPrecioCompany = New DataTable("detPrecioCompany")
        'Creacion de Columnas

        'Columna Numero de linea
        Dim ColLin As New DataColumn("Lin", GetType(System.Int64))
        'Columna Codigo Producto
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        'Columna Codigo
        Dim ColCodigo As New DataColumn("Codigo", GetType(System.String))
        'Columna Descripcion
        Dim ColDescripcion As New DataColumn("Descripcion", GetType(System.String))
        'Columna Codigo Linea
        Dim ColCodLinea As New DataColumn("CodLinea", GetType(System.Int64))
        Dim ColLinea As New DataColumn("Linea", GetType(System.String))
        'Columna Codigo rubro
        Dim ColCodRubro As New DataColumn("CodRubro", GetType(System.Int64))
        Dim ColRubro As New DataColumn("Rubro", GetType(System.String))
        'Columna Codigo Categoria
        Dim ColCodCategoria As New DataColumn("CodCategoria", GetType(System.Int64))
        Dim ColCategoria As New DataColumn("Categoria", GetType(System.String))
        'Columna Codigo SubCategoria
        Dim ColCodSubCategoria As New DataColumn("CodSubcategoria", GetType(System.Int64))
        Dim ColSubcategoria As New DataColumn("Subcategoria", GetType(System.String))
        'Columna Ultimo Precio
        Dim ColPrecioUltimo As New DataColumn("PrecioUltimo", GetType(System.String))
        'Columna Nuevo Precio
        Dim ColNuevoPrecio As New DataColumn("NuevoPrecio", GetType(System.String))
        'Columna Precio Redondeado
        Dim ColPrecioRed As New DataColumn("PrecioRed", GetType(System.String))

        detPrecioCompany.Columns.Add(ColLin)
        detPrecioCompany.Columns.Add(ColCodProducto)
        detPrecioCompany.Columns.Add(ColCodigo)
        detPrecioCompany.Columns.Add(ColDescripcion)
        detPrecioCompany.Columns.Add(ColCodLinea)
        detPrecioCompany.Columns.Add(ColLinea)
        detPrecioCompany.Columns.Add(ColCodRubro)
        detPrecioCompany.Columns.Add(ColRubro)
        detPrecioCompany.Columns.Add(ColCodCategoria)
        detPrecioCompany.Columns.Add(ColCategoria)
        detPrecioCompany.Columns.Add(ColCodSubCategoria)
        detPrecioCompany.Columns.Add(ColSubcategoria)
        detPrecioCompany.Columns.Add(ColPrecioUltimo)
        detPrecioCompany.Columns.Add(ColNuevoPrecio)
        detPrecioCompany.Columns.Add(ColPrecioRed)

    End Sub

    ''' <summary>
    ''' Arrow keys step between header fields, and e.Handled keeps the text box from also acting on
    ''' the arrow. Up from TextBox11 goes to TextBox2 and Down goes to TextBox12; the handlers below
    ''' continue the chain TextBox12, TextBox3 and TextBox13, TextBox14, TextBox15.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
                Exit Sub
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
                Exit Sub
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
                Exit Sub
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
                Exit Sub
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
                Exit Sub
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
                Exit Sub
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
                Exit Sub
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox15 goes to TextBox8 rather than TextBox14, and Down goes to TextBox21.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
                Exit Sub
            Case Keys.Down
                TextBox21.Focus()
                e.Handled = True
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox16 goes to TextBox15 and Down goes to TextBox9.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
                Exit Sub
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Key filter and lookup trigger for the first LINEA field. Any character not found in
    ''' StringCadena becomes 0 and is swallowed through e.Handled. Enter (13) moves on to TextBox12
    ''' and '*' (42) opens the lookup, but both are tested after the filter, so they work only if
    ''' StringCadena contains them. Example: a 'x' missing from StringCadena gives InStr = 0, so
    ''' KeyAscii = 0 and the key never reaches the box.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The lookup answers through Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas. A key of 0 counts as no selection and leaves the box, its
            ' Tag and Label24 as they were. The '*' itself is always suppressed, so it never lands
            ' in the text.
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On leaving TextBox11, descripcion_rango resolves the code into Label24, and the returned
    ''' string is shown through Mensaje. The value is then copied into TextBox12 and Label25 is
    ''' cleared, so the second LINEA field starts equal to the first with a blank description until
    ''' TextBox12 is validated itself.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim resultado As String
        resultado = Funcion.descripcion_rango(TextBox11, Label24, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Mensaje(resultado)
        TextBox12.Text = TextBox11.Text
        Label25.Text = ""
    End Sub
    ''' <summary>
    ''' Same filter as TextBox11, for the second LINEA field. Enter goes on to TextBox3, and a
    ''' lookup fills TextBox12, its Tag and Label25.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' MONEDA lookup for TextBox13, with the description in Label26; Enter goes to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label26.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Unlike TextBox11, validating TextBox12 copies nothing back, so a value typed here after
    ''' TextBox11 is kept as typed.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim resultado As String
        resultado = Funcion.descripcion_rango(TextBox12, Label25, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Mensaje(resultado)
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Dim resultado As String
        resultado = Funcion.descripcion_rango(TextBox13, Label26, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo)
        Mensaje(resultado)
    End Sub
    ''' <summary>
    ''' Second MONEDA field. A lookup fills TextBox14, its Tag and Label30, and Enter goes to
    ''' TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim resultado As String
        resultado = Funcion.descripcion_rango(TextBox14, Label30, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo)
        Mensaje(resultado)
    End Sub
    ''' <summary>
    ''' Price-list field, looked up in TIPOLISTA. Grabar passes its Tag (the list key) rather than
    ''' its text, and TextBox15_Validated uses that Tag to fetch the list's currency. Enter goes on
    ''' to TextBox21.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox21.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Listas de Precios")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Resolves the list with descripcion_rango_ultimo, which also receives the key column
    ''' CODLISTA. With a positive Tag it reads that list's CODMONEDA into TextBox20.Tag. A result of
    ''' 0 means the list has no currency, so the user is warned and sent to TextBox6. With a Tag of
    ''' 0 or less nothing is looked up and TextBox20.Tag keeps its previous value, which is what
    ''' Grabar later passes to the insert.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim resultado As String
        resultado = Funcion.descripcion_rango_ultimo(TextBox15, Label31, "CODLISTA", "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo)
        Mensaje(resultado)
        If TextBox15.Tag > 0 Then
            TextBox20.Tag = Funcion.Descripcion_Tabla("CODMONEDA", "TIPOLISTA", "CODLISTA", TextBox15.Tag, EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("La Lista seleccionada. No tiene una moneda asignada, Verifique...")
                TextBox6.Focus()
            Else

            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' TIPOCLIENTE field, with the description in Label32; Enter jumps to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Dim resultado As String
        resultado = Funcion.descripcion_rango(TextBox16, Label32, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo)
        Mensaje(resultado)
    End Sub

    ''' <summary>
    ''' Save entry point with two guards before the confirmation. DetalleDistintos = 1 blocks the
    ''' save, and Label36.Tag must equal Label37.Tag, which the error message treats as the product
    ''' counts of the two detail sets. Example: tags 120 and 118 stop with the mismatch message,
    ''' while 120 and 120 go on to the dialog.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If DetalleDistintos = 1 Then
            Mensaje("Hay productos que no coinciden para la Actualización.. Verifique.!!")
            Exit Sub
        End If
        If Label36.Tag = Label37.Tag Then

            ' Using disposes the dialog. Only a Yes result calls Grabar; any other answer returns
            ' focus to the save button.
            Using frm As New frmMensaje
            frm.lblMensaje.Text = "¿Desea Grabar esta Actualización de Precios?"
            frm.ShowDialog()
            frm.cmdNo.Focus()
            If frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Me.Grabar()
            Else
                Me.cmdGrabar.Focus()
            End If
            End Using

        Else
            Mensaje("La cantidad de Productos a Actualizar de EMPRESA NORTE no coincide con EMPRESA SUR.. Favor verifique.!!")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Writes the update. Each detail table must hold at least one row. The radio buttons then
    ''' choose nReturn: 0 for FlatRadioButton1, 1 for FlatRadioButton2, and also 0 when neither is
    ''' checked, since a new Integer starts at 0. A single InsertarActualizacion call receives the
    ''' header texts and labels, several Tags, the user, company and branch codes, both tables and
    ''' CONEXION_2, and returns a success flag.
    ''' </summary>
    Private Sub Grabar()
        Dim nReturn As Integer

        'verificar que existan lineas de detalle
        If detPrecio.Rows.Count = 0 Then
            Mensaje("La actualización de precios número no contiene lineas de Detalle Color")
            Exit Sub
        End If
        If detPrecioCompany.Rows.Count = 0 Then
            Mensaje("La actualización de precios número no contiene lineas de Detalle Company")
            Exit Sub
        End If
        If FlatRadioButton1.Checked = True Then
            nReturn = 0
        ElseIf FlatRadioButton2.Checked = True Then
            nReturn = 1
        End If

        ' The arguments are positional only, so their order must match the parameter order of
        ' InsertarActualizacion; moving any value here changes which parameter receives it.
        If sentMantenimientoPrecio.InsertarActualizacion(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, TextBox11.Text, TextBox12.Text, Label24.Text, Label25.Text, TextBox3.Text, TextBox4.Text, Label8.Text, TextBox5.Text, TextBox6.Text, Label10.Text, Label12.Text, TextBox7.Text, TextBox8.Text, Label14.Text, Label16.Text, Label10.Text, TextBox15.Tag, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo, nReturn, TextBox20.Tag, TextBox21.Tag, SucCodigo, detPrecio, detPrecioCompany, CONEXION_2) Then
            Mensaje("Registro grabado correctamente")
        Else
            Mensaje("El registro no se ha grabado, vuelva a intentarlo")
            ' On failure the method leaves before Limpiar, so the entered header and detail data
            ' stay on screen for another attempt.
            Exit Sub
        End If
        ' Limpiar is reached only after a successful insert.
        Limpiar()

    End Sub

    ''' <summary>
    ''' Priority field, resolved with descripcion_rango_ultimo against PRECIOPRIORIDAD using the key
    ''' column CODPRIORIDAD. Its Tag is one of the values Grabar passes to the insert.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim resultado As String
        resultado = Funcion.descripcion_rango_ultimo(TextBox21, Label35, "CODPRIORIDAD", "NUMPRIORIDAD", "PRECIOPRIORIDAD", "DESPRIORIDAD", EmpCodigo)
        Mensaje(resultado)
    End Sub
    ''' <summary>
    ''' Differs from the other key filters. Enter is tested outside the StringCadena branch, and '*'
    ''' calls Buscar_Tabla instead of Buscar_Tabla_Ultimo and sets e.Handled itself. A rejected key
    ''' ends the same way, because KeyAscii is already 0 before the Enter and '*' tests. Enter moves
    ''' on to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Prioridad de Precios")
            If Campo_clave_tablas <> 0 Then
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = Campo_numero_tablas
                Label35.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up returns to TextBox15 and Down goes to TxtMoneda1; unlike the other arrow handlers,
    ''' e.Handled is left False here.
    ''' </summary>
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The two buttons switch which detail panel is visible, PanelColor or PanelCompany; after
    ''' either click exactly one of the two is shown.
    ''' </summary>
    Private Sub cmdPositivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPositivo.Click
        PanelColor.Visible = True
        PanelCompany.Visible = False
    End Sub

    Private Sub cmdTransferir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransferir.Click
        PanelCompany.Visible = True
        PanelColor.Visible = False
    End Sub

    ''' <summary>
    ''' Empty handler: a text change in TextBox24, or in TextBox1 below, triggers nothing.
    ''' </summary>
    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
