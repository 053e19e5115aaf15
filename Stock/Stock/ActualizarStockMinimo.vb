' Collects the parameters for a minimum-stock update and either previews the affected rows or
' applies the update. The user enters an interval length, picks daily or monthly units in
' ComboBox1, a date and optionally a product barcode. Picking a combo item stores 0 or 1 in
' Label5.Tag. That tag, TextBox3.Tag, the interval text and the date text are what both
' cmdConsulta_Click and Verificar pass to SentProducto. Load fixes the combo to a pick-only list
' and calls Limpiar, which selects the monthly item. The background is a diagonal gradient between
' the two color pickers, and Escape closes the form from any control wired by AsignarEventos.
Namespace Stock
Partial Public Class ActualizarStockMinimo
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVerificacion As New SentVerificacion.Verificacion
    Dim SentProducto As New SentProducto.Producto
    Dim DesdeDiario, HastaDiario As Long
    Dim Color1, Color2 As String
    Dim Cont As Long = 0
    ''' <summary>
    ''' Replaced by MakeTable with a new table named detActualizaStock, so the name given here does
    ''' not survive a MakeTable call.
    ''' </summary>
    Dim detActualizaStock As New DataTable("PRODUCTOSUCURSAL")
    ''' <summary>
    ''' Holds the preview rows from the last cmdConsulta_Click; VerConsulta shows whatever this
    ''' field refers to at that moment.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Shows a self-hiding, fading popup; every validation and result message on this form goes
    ''' through it instead of a modal box.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        '// Method to change the color
        '// and cause a repaint of the window.
        Refresh()
        ' Refresh repaints from the pickers' Color values directly, so these stored names are not
        ' what the gradient uses.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Declare new Brush variable.
        Dim TheBrush As Brush
        ' Any exception while building or filling the brush, for example a zero-size client area,
        ' is swallowed so a failed paint doesn't raise.
        Try
            ' The Client Rectangle area is the display area of the Form.
            TheBrush = New Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)


            e.Graphics.FillRectangle(TheBrush, ClientRectangle)
        Catch
        Finally
            ' TheBrush stays Nothing if the constructor threw, hence the check before disposing.
            If Not TheBrush Is Nothing Then TheBrush.Dispose()

        End Try

    End Sub


    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim micontrol As Control
        Dim sentFuncion As New Funcion.Funcion
        ' Each font size is the configured size plus a quarter point, e.g. a TAMANO1 of 8 gives
        ' 8.25.
        Dim tama1letra As Single = TAMANO1 + 0.25
        Dim tama2letra As Single = TAMANO2 + 0.25
        Dim tama3letra As Single = TAMANO3 + 0.25
        Dim tama4letra As Single = TAMANO4 + 0.25
        ' Walks only the direct children of elControl; controls inside a GroupBox or panel are
        ' reached only if this is called again with that container.
        For Each micontrol In elControl.Controls  ' controlo los controles contenidos en el form 
            'NOTA : Para capturar la tecala ESC para salir ponog la prop Me.keypreview=True
            AddHandler micontrol.KeyPress, AddressOf Salir

            ' Matching is on the runtime type's short name, so a subclass with a different name
            ' gets no font or color here.
            If micontrol.GetType().Name = "TextBox" Or micontrol.GetType().Name = "RadioButton" Or micontrol.GetType().Name = "TxtConta" Or micontrol.GetType().Name = "ComboBox" Or micontrol.GetType().Name = "TxtMoneda" Then
                micontrol.Font = New Font("Microsoft Sans Serif", tama1letra, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                micontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If micontrol.GetType().Name = "Label" Or micontrol.GetType().Name = "GroupBox" Then
                micontrol.Font = New Font("Microsoft Sans Serif", tama2letra, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                micontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If micontrol.GetType().Name = "CheckBox" Then
                micontrol.Font = New Font("Microsoft Sans Serif", tama1letra, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                micontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If micontrol.GetType().Name = "Button" Then
                micontrol.Font = New Font("Microsoft Sans Serif", tama3letra, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                micontrol.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next micontrol
    End Sub
    ''' <summary>
    ''' Key code 27 is Escape; wired to every child control's KeyPress, so Escape closes the form
    ''' from any of them.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
            KeyAscii = 0
        End If
    End Sub
    Private Function funFecha() As String
        Dim Fecha As String

        ' Day, month and year are formatted separately and joined with slashes, giving a
        ' zero-padded two-digit day and month and a four-digit year.
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")

        Return Fecha
    End Function
    Private Sub Limpiar()
        Label1.Text = "SOLO REALICE ESTE PROCESO CON AUTORIZACION DEL ADMINISTRADOR"
        TextBox1.Text = ""
        TextBox3.Text = ""
        Label10.Text = ""
        Fecha1.ResetText()
        ' Starts the date box on today's date in the system short-date format, which is the text
        ' later sent as Fecha1.Text.
        Fecha1.Text = Now.ToShortDateString

        Try
            cargarcombobox()
            ' Index 1 is MENSUAL because cargarcombobox adds DIARIO first; the resulting
            ' SelectedIndexChanged sets Label5 to months with Tag 1. A failure here is swallowed
            ' and leaves the combo unselected.
            ComboBox1.SelectedIndex = 1
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Verificacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Value 2 is ComboBoxStyle.DropDownList, so the user can only pick one of the two items
        ' and SelectedItem always matches a Case in ComboBox1_SelectedIndexChanged.
        ComboBox1.DropDownStyle = 2
        Limpiar()
        cmdSalir.Focus()


    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdSalir.ForeColor = Color.Black


    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cmdSalir.ForeColor = Color.LightSeaGreen

    End Sub


    Sub Verificar()

        Dim SQL As String = " "
        Dim ListoBien As Long

        ' Label5.Tag is 0 for days or 1 for months as set by the combo handler; TextBox3.Tag is
        ' passed through as-is.
        ListoBien = SentProducto.ModificarStockMinimo(TextBox3.Tag, Label5.Tag, TextBox1.Text.Trim(), Fecha1.Text, UsuCodigo, EmpCodigo)

        ' A positive return is reported as an error; zero or negative is reported as success.
        If ListoBien > 0 Then
            Mensaje("hubo un error")
        Else
            Mensaje("actualización realizada correctamente")
        End If
    End Sub

    ''' <summary>Shows the preview of the minimum stocks that Verificar would write, only to be read.</summary>
    Private Sub VerConsulta()
        frmConfirmaIntegracion.Consultar("Productos", "Stock mínimo a actualizar", dt)
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdVerificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerificar.Click
        ' An empty interval stops here before any confirmation or database call; TextBox1_KeyPress
        ' limits what can be typed but not emptiness.
        If TextBox1.Text.Trim() = "" Then
            Mensaje("Favor definir Intervalo")
            TextBox1.Focus()
            Exit Sub
        End If

        ' The update runs only after an explicit Yes; No leaves everything unchanged.
        If MsgBox("¿Desea Procesar los movimientos de stock?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Verificación de Stock") = MsgBoxResult.Yes Then
            Call Verificar()
        End If

    End Sub

    Private Sub MakeTable()
        detActualizaStock = New DataTable("detActualizaStock")
        ' Columns are added below in a different order from these variable numbers: Lin,
        ' CODPRODUCTO, CODSUCURSAL, CODIGOBARRA, DESCRIPCION, CANTIDAD, TOTALSALDO.
        Dim column As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim column5 As DataColumn = New DataColumn("CODSUCURSAL", GetType(Long))
        Dim column3 As DataColumn = New DataColumn("CODPRODUCTO", GetType(Long))
        Dim column4 As DataColumn = New DataColumn("CODIGOBARRA", GetType(String))
        Dim column2 As DataColumn = New DataColumn("DESCRIPCION", GetType(String))
        Dim column6 As DataColumn = New DataColumn("CANTIDAD", GetType(String))
        Dim column7 As DataColumn = New DataColumn("TOTALSALDO", GetType(String))


        'Add the column to the table.
        detActualizaStock.Columns.Add(column)
        detActualizaStock.Columns.Add(column3)
        detActualizaStock.Columns.Add(column5)
        detActualizaStock.Columns.Add(column4)
        detActualizaStock.Columns.Add(column2)
        detActualizaStock.Columns.Add(column6)
        detActualizaStock.Columns.Add(column7)

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Fills Label10 from the barcode typed in TextBox3, restricted by the fragment for active
        ' products.
        sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        ' Up and Down move along the field chain cmdSalir, TextBox1, Fecha1, TextBox3,
        ' cmdVerificar that the other KeyDown handlers also follow.
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.cmdVerificar.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.cmdVerificar.Focus()
        End If

        ' Code 42 is the asterisk; it opens the product search instead of being typed, and
        ' e.Handled keeps it out of the box.
        If KeyAscii = 42 Then
            Dim dts1 As New DataSet

            ' Sets Campo_clave_tablas to the chosen product code, or leaves it 0 if the dialog is
            ' not confirmed with OK.
            buscar_producto()
            TextBox3.DataBindings.Clear()  ' Limpio el TextBox 
            dts1.Dispose()
            dts1.Clear()
            dts1 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
            ' Binds the box to the NUMCODIGO column of the returned dataset's first table, so its
            ' text shows that row's value after the search.
            TextBox3.DataBindings.Add(New Binding("Text", dts1, "Table.NUMCODIGO"))
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)

            ' A description lookup that found nothing comes back as "0", which is blanked.
            If Label10.Text = "0" Then
                Label10.Text = ""
            End If
            e.Handled = True
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Sub buscar_producto()
        Dim b As New BuscarCodigo
        Dim cn As New Funcion.Funcion
        ' These shared fields configure the BuscarCodigo dialog and must be set before ShowDialog;
        ' the key is reset first so a cancelled search leaves 0.
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' ISNULL keeps a product with no color or size from turning the whole concatenated
        ' description NULL, since SQL Server string + NULL yields NULL.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' The inner join on RUBRO drops products without a matching category, while the outer
        ' joins keep products lacking a color or size.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        b.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        b.Text = "PRODUCTOS"
        b.ShowDialog()
        If b.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametroBusqueda As parametros
            parametroBusqueda = b.ResultadoBusqueda
            Campo_clave_tablas = parametroBusqueda.CodBuscar
        End If
        b.Dispose()
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdConsulta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click
        If TextBox1.Text.Trim() = "" Then
            Mensaje("Favor definir Intervalo")
            TextBox1.Focus()
            Exit Sub
        End If


        ' Rows are cleared on the old table before dt is reassigned to the result of the preview
        ' query.
        dt.Rows.Clear()
        Dim verificacion As New frmConfirmaIntegracion

        dt = SentProducto.VerificacionPreviaStockMinimo(EmpCodigo, TextBox3.Tag, Label5.Tag, TextBox1.Text, Fecha1.Text)

        ' The preview window opens only when the query returned rows; otherwise a critical message
        ' box is shown and nothing opens.
        If dt.Rows.Count > 0 Then
            VerConsulta()
        Else
            MsgBox("NO SE ENCONTRARON REGISTROS", MsgBoxStyle.Critical, "Proceso de Verificación")
            Exit Sub
        End If

    End Sub

    Private Sub cargarcombobox()
        ComboBox1.Items.Clear()
        ' Item order is relied on: index 0 is DIARIO and index 1 is MENSUAL, which Limpiar
        ' selects.
        ComboBox1.Items.Add("DIARIO")
        ComboBox1.Items.Add("MENSUAL")

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim selectedName As String = Me.ComboBox1.SelectedItem

        Select Case selectedName
            Case "DIARIO"
                Label5.Text = "Días"
                ' This tag is the period type sent to both the preview and the update: 0 for days,
                ' 1 for months.
                Label5.Tag = 0

            Case "MENSUAL"
                Label5.Text = "Meses"
                Label5.Tag = 1
        End Select
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.cmdSalir.Focus()
                e.Handled = True

            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        '//// SOLO PERMITE INGRESAR NUMEROS
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in NumCadena is swallowed. Enter moves focus only if NumCadena
        ' itself contains character 13, because that test sits in the Else branch.
        If InStr(NumCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.Fecha1.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Return

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True

        End Select

    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        '//// SOLO PERMITE INGRESAR NUMEROS
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Same filter as TextBox1 but against StringCadena; Enter moves on to TextBox3 only when
        ' StringCadena contains character 13.
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Return

    End Sub
End Class
End Namespace
