' Builds a list of products, entered by barcode with a quantity, in the in-memory table
' detDetalle, shows it in dgDetalle and prints it as shelf labels through a report. Validating the
' barcode box looks up the product key, description and a tax-adjusted price. Pressing Enter in
' the quantity box sets txtFocus.Text to "linea" and focuses txtFocus, whose GotFocus handler
' calls agregarDetalle; that checks for duplicates, then MakeDataSet writes the row and
' MakeDataStyle restyles the grid. Clicking a grid row loads it into the entry boxes through
' CargarLinea and sets EstadoDetalle to 2, so the next add overwrites that row instead of
' appending. The gradient background colors are read from ElriVo.xml when the form is built and
' written back when it closes.
Namespace Stock
Partial Public Class ImpresionFleje
    ''' <summary>
    ''' Color names taken from the pickers by ColorChanged; only that handler assigns them, and
    ''' _Closing writes them into ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' One-based line number of the selected grid row, read from its "Lin" cell in
    ''' dgDetalle_MouseUp; 0 means no row is selected. MakeDataSet and CargarLinea index rows with
    ''' Linea - 1, and EliminarDetalle does nothing while it is 0.
    ''' </summary>
    Private Linea As Integer
    Private CargarDatos As Boolean = True

    ''' <summary>
    ''' 0 while a new line is being entered, 2 while the row at Linea is being edited. CargarLinea
    ''' sets 2; MakeDataSet, EliminarDetalle and Limpiar reset it to 0.
    ''' </summary>
    Private EstadoDetalle As Integer
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' The label lines: created by MakeTable, filled by MakeDataSet, bound to dgDetalle and passed
    ''' to the report when printing.
    ''' </summary>
    Private detDetalle As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable
    Private costo As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal
    Private Candecimales As Integer
    Private Decimales As Integer
    Public Telefono As String
    Private codSucursalPertenece As Long
    ''' <summary>
    ''' 1 while CheckBox1 is checked ("CREDITO"), 0 otherwise.
    ''' </summary>
    Private ModalidadPago As Long = 1
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MakeTable has to run before Limpiar, because Limpiar clears detDetalle.Rows and would fail
    ''' on a table that does not exist yet.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        MakeTable()
        Limpiar()
        ' Reads ElriVo.xml from the executable's folder. If the file cannot be loaded, the
        ' exception leaves New.
        Configuraciones()

    End Sub

#End Region
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'This sub handles the ColorChanged event of both the color pickers. 
        'We just want to refresh the form's appearance
        Refresh()
        ' The colors are stored by name so that Configuraciones can rebuild them with
        ' Color.FromName. Painting reads the pickers directly, so the order of Refresh and these
        ' assignments doesn't affect the result.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'The background fill depends on the chosen colors. So we have to
        'update it every time the form is repainted
        'We make a new gradientbrush with the current forecolor/backcolor
        '(Based on cool stuff from http://www.syncfusion.com/FAQ/WindowsForms/GradientBrush.htm)
        Dim PBrush As Drawing.Brush
        Try
            ' ForwardDiagonal runs the gradient from the top-left color to the bottom-right color
            ' across the whole client area. An empty rectangle, as on a minimized form, also makes
            ' the brush constructor throw, and the Catch absorbs it.
            PBrush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            'We specify the rectangle to fill
            e.Graphics.FillRectangle(PBrush, ClientRectangle)
        Catch
            ' Context brush throws an error with 32767 pixel width/height properties
            ' (e.g. occurs when a docked window is being dragged as a floating window)
        Finally
            ' PBrush is still Nothing when the constructor threw, so it is disposed only if it was
            ' created.
            If (Not PBrush Is Nothing) Then
                PBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' The grid style is rebuilt on every resize because the description column's width
            ' follows Me.Width. Exceptions from rebuilding are ignored.
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim MyAssembly As System.Reflection.Assembly
        Dim str As String
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Obtenemos la ruta a la carpeta de intalación de la aplicación
        str = MyAssembly.Location
        Dim dir As String = str
        dir = System.IO.Path.GetDirectoryName(str)
        ' The settings file is expected next to the executing assembly, in the directory taken
        ' from its Location.
        Dim FileSettings As New System.IO.FileInfo(dir + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(FileSettings.FullName)
        Dim app As System.Xml.XmlNode
        ' The configuration and Usuario elements must both exist, otherwise the loop has nothing
        ' to iterate and throws. Among the children, only "add" elements whose key is the form's
        ' Name followed by "Color1" or "Color2" are used, and each of those needs key and value
        ' attributes.
        For Each app In doc.Item("configuration").Item("Usuario")
            If app.Name = "add" Then
                If app.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(app.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If app.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(app.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Texto creates the lookup tables and registers the Escape handler, and only then does Nuevo
    ''' clear the entry and arm txtFocus. Because Load runs once, Salir is attached only once.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub


    ''' <summary>
    ''' Writes the current color names into the matching "add" entries of ElriVo.xml. Entries are
    ''' only updated, never created, so a key missing from the file stays missing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As System.Reflection.Assembly
        Dim str As String
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Obtenemos la ruta a la carpeta de intalación de la aplicación
        str = MyAssembly.Location
        Dim dir As String = str
        dir = System.IO.Path.GetDirectoryName(str)
        Dim FileSettings As New System.IO.FileInfo(dir + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(FileSettings.FullName)
        Dim app As System.Xml.XmlNode
        For Each app In doc.Item("configuration").Item("Usuario")
            If app.Name = "add" Then
                If app.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    app.Attributes.GetNamedItem("value").Value = Color1
                End If
                If app.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    app.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving overwrites the same file that was loaded.
        doc.Save(FileSettings.FullName)
    End Sub

    ''' <summary>
    ''' Escape (27) asks for confirmation; answering Yes runs End, which terminates the whole
    ''' application, not just this form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 27
                If MsgBox("¿Desea cancelar la carga y Salir?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Impresión de Código de Barra") = MsgBoxResult.Yes Then
                    End
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Clears every line from detDetalle, detaches the grid, empties the entry and total boxes, and
    ''' returns to new-line mode.
    ''' </summary>
    Public Sub Limpiar()

        TextBox9.Text = ""
        TextBox10.Text = ""
        detDetalle.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""

        TxtMoneda4.Text = ""


        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    Private Sub LimpiarDatabinds()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()

    End Sub


    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()

        TxtMoneda4.DataBindings.Clear()

        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Clears only the product, description and quantity boxes; the lines already in detDetalle and
    ''' the total are kept.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""

        TxtMoneda3.Text = ""

        TxtMoneda4.Text = ""


    End Sub
    ''' <summary>
    ''' Besides the captions, hides the currency boxes the form doesn't use and enlarges the total,
    ''' which TxtMoneda12 displays next to Label18.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Label8.Text = "Producto" & "*"
        Label10.Text = "Cantidad"
        Label15.Text = "Modalidad Pago"
        Label18.Text = "Total"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False
        CheckBox1.Checked = True
        CheckBox1.Text = "CREDITO"
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    Sub HabilitarBotones()
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False


    End Sub
    ''' <summary>
    ''' Makes both images of the add (Volcar) and delete (Borrar) button pairs visible; Nuevo calls
    ''' it.
    ''' </summary>
    Sub DeshabilitarBotones()
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub
    ''' <summary>
    ''' Setting txtFocus.Text to "agregarNuevoDetalle()" makes the next GotFocus of txtFocus run
    ''' agregarNuevoDetalle.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()

    End Sub
    Private Sub Imprimir()
        ImprimirComprobante()
    End Sub
    ''' <summary>
    ''' After a confirmation, the report is filled from informe.ImpEtiquetaFleje with the lines and
    ''' Telefono. The PrintDialog only supplies the printer name; PrintToPrinter(1, False, 0, 0)
    ''' prints one uncollated copy, with start and end page 0 meaning all pages.
    ''' </summary>
    Private Sub ImprimirComprobante()

        If MsgBox("¿Desea imprimir los Códigos ingresados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Impresión de Código de Barra") = MsgBoxResult.Yes Then


            reporte = New Reportes.impEtiquetaFleje

            Dim Doc As New Printing.PrintDocument()

            ' Telefono is overwritten with fixed text before each print, so any value assigned to
            ' the public field from outside does not reach the report.
            Telefono = "Comercial Ejemplo Ltda."


            reporte.SetDataSource(informe.ImpEtiquetaFleje(detDetalle, Telefono))

            PrintDialog1 = New PrintDialog()
            PrintDialog1.Document = Doc
            PrintDialog1.AllowSomePages = True

            If PrintDialog1.ShowDialog = DialogResult.OK Then
                reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If

    End Sub
    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs)
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' This handler pair and the next one swap which image of a button pair is visible while the
    ''' mouse is over it.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    ''' <summary>
    ''' '*' (42) opens the product search, '+' (43) opens the product dialog when the typed barcode
    ''' is unknown, Enter moves to the quantity, and NUL is swallowed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 42
                ' Buscar_Tabla reports the choice through campo_clave_tablas, campo_numero_tablas
                ' and campo_descripcion_tablas; a key of 0 means nothing was picked, so the boxes
                ' are left as they were.
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")

                If campo_clave_tablas <> 0 Then
                    TextBox9.Tag = campo_clave_tablas
                    TextBox9.Text = campo_numero_tablas
                    TextBox10.Text = campo_descripcion_tablas
                End If
                ' Marking the key handled keeps the '*' out of the text.
                e.Handled = True
            Case 13
                ' Enter on an empty code does nothing and leaves focus on the code box.
                If TextBox9.Text.Trim = "" Then
            
                Else
                    TxtMoneda3.Focus()
            
                End If
        
        
            Case 43
                ' Validar_Tabla returns 0 when no product has this barcode. Only then is the
                ' Producto dialog opened, and afterwards its TextBox1 provides the barcode and
                ' key.
                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo) = 0 Then
                    Dim P As New Producto
                    P.Tag = 5
                    P.ShowDialog()
                    TextBox9.Tag = P.TextBox1.Tag
                    TextBox9.Text = P.TextBox1.Text
                    ' The description is looked up again by the barcode the dialog returned.
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                    P.TextBox1.Focus()
                End If
                e.Handled = True
            Case 0
                e.Handled = True

        End Select

    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13
                TxtMoneda3.Focus()
        
            Case 0
                e.Handled = True

        End Select

    End Sub
    ''' <summary>
    ''' Enter in the quantity box adds the line indirectly, through the "linea" command handled in
    ''' txtFocus_GotFocus.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Case 0
                e.Handled = True

        End Select

    End Sub


    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Both arrows return to the code box, so Down from the quantity wraps around to the top.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the product by barcode, fetches its sale price for customer type 1, priority 1, the
    ''' current branch and currency MONEDA1, applies the tax coefficient of the product's IVA code
    ''' and rejects codes already in the list. An empty code clears only the entry.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
     
        If TextBox9.Text <> "" Then
            Dim iva As Decimal
            Dim cohe As Decimal
            Dim Tipocliente1 As String
            Dim Deposito1 As String
            Dim CodMoneda As Long
            Dim PrecioPrioridad As Long
            Deposito1 = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            CodMoneda = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, CStr(EmpCodigo))
            PrecioPrioridad = funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "ORDEN", "1", CStr(EmpCodigo))
            Tipocliente1 = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "1", EmpCodigo)
            ' Apostrophes are turned into '-' before the code is used in the lookups below.
            TextBox9.Text = TextBox9.Text.Replace("'", "-")
            TextBox9.Text = Global.Funcion.Cadenas.Reemplazar(TextBox9.Text, "'", "-")
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            ' TraeImporte receives the extra AND conditions appended to the company code as SQL
            ' text, so the price is filtered by customer type, branch, currency and priority.
            TxtMoneda1.Text = funcion.TraeImporte("PRECIOVENTA", "PRECIO", "CODPRODUCTO", TextBox9.Tag, EmpCodigo & " AND CODTIPOCLIENTE = " & Tipocliente1 & " AND CODSUCURSAL = " & SucCodigo & " AND CODMONEDA = " & CodMoneda & "  AND codprioridad = " & PrecioPrioridad & " ")
            iva = funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            cohe = funcion.TraeImporte("COHEFICIENTE", "IVA", "CODIVA", iva, EmpCodigo)
            ' The price is multiplied by the coefficient and rounded to whole units with
            ' Math.Round's default banker's rounding: 100 * 1.21 = 121, while 50 * 1.21 = 60.5
            ' becomes 60.
            TxtMoneda1.Text = Math.Round(TxtMoneda1.Text * cohe, 0)

            ' A Tag of 0 means the barcode matched no product.
            If Val(TextBox9.Tag) <> 0 Then
                TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                ' Revisamos que el producto existe en el detalle

                For i As Integer = 1 To detDetalle.Rows.Count
                    ' While editing (state 2), the row being edited is skipped so it doesn't match
                    ' itself; in new-line mode (state 0), every row is compared. On a duplicate,
                    ' focus goes back to the code box.
                    If EstadoDetalle = 2 And i <> CInt(Linea) Then
                        If detDetalle.Rows(i - 1)("codigo") = TextBox9.Text Then

                            Call Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detDetalle.Rows(i - 1)("codigo") = TextBox9.Text Then

                                Call Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)

                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next i

            Else
                ' For an unknown code, the entry is cleared and focus stays on the code box.
                Call Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()

        End If

    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then Exit Sub
        Dim CanC As Decimal
        CanC = CDec(TxtMoneda3.Text)


    End Sub
    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TxtMoneda3.Text = "" Then Exit Sub
        Dim CanC As Decimal
        CanC = CDec(TxtMoneda3.Text)


    End Sub
#Region "DETALLE"

    ' |---------------------------------------------------------------------------|
    ' |                                                                           |
    ' |                   ***** DETALLE DE LA FACTURA  *****                      |
    ' |                                                                           |
    ' |---------------------------------------------------------------------------|
    Private Sub MakeTable()
        ' Columns are added in the order Lin, Codigo, Descripcion, Cantidad, CodProducto, Precio,
        ' so column 0 is Lin, which dgDetalle_MouseUp reads. Cantidad and Precio are stored as
        ' text and converted with CDec where they are summed.
        detDetalle = New DataTable("detDetalle")
        Dim dtcol0 As New DataColumn("Lin", GetType(Long))
        Dim dtcol1 As New DataColumn("Codigo", GetType(String))
        Dim dtcol2 As New DataColumn("CodProducto", GetType(Long))
        Dim dtcol3 As New DataColumn("Descripcion", GetType(String))
        Dim dtcol4 As New DataColumn("Cantidad", GetType(String))
        Dim dtcol6 As New DataColumn("Precio", GetType(String))

        detDetalle.Columns.Add(dtcol0)
        detDetalle.Columns.Add(dtcol1)
        detDetalle.Columns.Add(dtcol3)
        detDetalle.Columns.Add(dtcol4)
        detDetalle.Columns.Add(dtcol2)
        detDetalle.Columns.Add(dtcol6)

    End Sub

    ' |---------------------------------------------------------------------------|
    ' |                                                                           |
    ' |                  ***** DARLE LOS DATOS A LA TABLE *****                  |
    ' |                                                                           |
    ' |---------------------------------------------------------------------------|
    Private Sub MakeDataSet()
        Dim i As Integer
        Dim dtrow As DataRow

        ' Edit mode overwrites the row at Linea and returns to new-line mode.
        If EstadoDetalle = 2 Then

            detDetalle.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detDetalle.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detDetalle.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text

            detDetalle.Rows(Linea - 1)("Precio") = TxtMoneda1.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            ' A new row gets Lin = count + 1, so Lin always equals its one-based position: with 3
            ' rows, the new one gets Lin 4 and sits at index 3, which Rows(i - 1) addresses
            ' because Add appends at the end.
            i = detDetalle.Rows.Count + 1
            dtrow = detDetalle.NewRow
            dtrow("Lin") = i
            detDetalle.Rows.Add(dtrow)
            
            detDetalle.Rows(i - 1)("Codigo") = TextBox9.Text
            detDetalle.Rows(i - 1)("Descripcion") = TextBox10.Text
            detDetalle.Rows(i - 1)("Cantidad") = TxtMoneda3.Text

            detDetalle.Rows(i - 1)("Precio") = TxtMoneda1.Text
        End If
        ' The total is recomputed after every insert or update.
        MakeTotales()
    End Sub

    ' |---------------------------------------------------------------------------|
    ' |                                                                           |
    ' |                     ***** ESTILO DEL DATAGRID *****                       |
    ' |                                                                           |
    ' |---------------------------------------------------------------------------|
    Private Sub MakeDataStyle()
        ' MappingName must match the table name "detDetalle" for the style to apply once the grid
        ' is bound. CodProducto has no column style, so it stays hidden.
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detDetalle"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim NumberCol As New DataGridTextBoxColumn
        NumberCol.MappingName = "Lin"
        NumberCol.HeaderText = "Nº"
        NumberCol.Width = 50
        TableStyle.GridColumnStyles.Add(NumberCol)

       
        Dim CodeCol As New DataGridTextBoxColumn
        CodeCol.MappingName = "Codigo"
        CodeCol.HeaderText = "Producto"
        CodeCol.Width = 200
        TableStyle.GridColumnStyles.Add(CodeCol)

        Dim DescCol As New DataGridTextBoxColumn
        DescCol.MappingName = "Descripcion"
        DescCol.HeaderText = ""
        ' 450 is the sum of the other fixed widths (50 + 200 + 100 + 100), so a form 1000 wide
        ' gives the description 550.
        DescCol.Width = Me.Width - 450
        TableStyle.GridColumnStyles.Add(DescCol)

        Dim StockCol As New DataGridTextBoxColumn
        StockCol.MappingName = "Cantidad"
        StockCol.HeaderText = "Cantidad"
        StockCol.Width = 100
        StockCol.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(StockCol)

      
        Dim Precio As New DataGridTextBoxColumn
        Precio.MappingName = "Precio"
        Precio.HeaderText = "Precio Venta"
        Precio.Width = 100
        Precio.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(Precio)


        TableStyle.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only; lines change only through the entry boxes.
        dgDetalle.ReadOnly = True

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)

    End Sub
    Public Sub agregarNuevoDetalle()


        limpiarDetalle()

        TextBox9.Focus()


    End Sub
    ''' <summary>
    ''' Copies the row at Linea into the entry boxes. EstadoDetalle is set to 2 last, so the next
    ''' add overwrites this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detDetalle.Rows(Linea - 1)("Codigo")
        TextBox9.Tag = detDetalle.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = detDetalle.Rows(Linea - 1)("Descripcion")

        TxtMoneda3.TextoSQL(CDec(detDetalle.Rows(Linea - 1)("Cantidad")))

        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Rejects an empty product, a non-numeric quantity and a zero quantity; negative quantities
    ''' pass. On quantity errors, txtFocus.Text becomes "nolimpia" so that txtFocus_GotFocus stops
    ''' without clearing the entry.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Call Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()

            Exit Sub
        ElseIf Not IsNumeric(TxtMoneda3.Text) Then
            Call Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda3.Text) = 0 Then
            Call Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        Else
            ' Revisamos que el producto existe en el detalle
            For i As Long = 1 To detDetalle.Rows.Count
                If EstadoDetalle = 2 And i <> CInt(Linea) Then
                    If detDetalle.Rows(i - 1)("codigo") = TextBox9.Text Then

                        Call Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    If EstadoDetalle = 0 Then
                        If detDetalle.Rows(i - 1)("codigo") = TextBox9.Text Then

                            Call Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' Writes the row, reapplies the style, clears the entry, then rebinds the grid and
            ' moves its current cell to the first column of the last line.
            MakeDataSet()
            MakeDataStyle()
            limpiarDetalle()
            If detDetalle.Rows.Count > 0 Then
                dgDetalle.DataSource = detDetalle
                Dim pos As Integer = detDetalle.Rows.Count - 1
                Dim TempCell As New DataGridCell(pos, 0)
                dgDetalle.CurrentCell = TempCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If


        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected line after a confirmation and renumbers Lin so that it keeps matching
    ''' row positions. For example, deleting Lin 2 of 1, 2, 3 leaves 1, 2. Rows added with Rows.Add
    ''' are still in the Added state, so Delete removes them from the collection at once, which the
    ''' renumbering loop relies on.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                Dim dstemp As New DataSet
                Dim a As Integer
                a = Linea - 1

                ' Linea is cleared before the delete, so even a failed delete leaves no line
                ' selected.
                Linea = 0
                Try
                    detDetalle.Rows(a).Delete()
                Catch ex As Exception
                    Call Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                For a = 0 To detDetalle.Rows.Count - 1
                    detDetalle.Rows(a).Item("Lin") = a + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                Linea = 0
                EstadoDetalle = 0
                ' Answering No also leaves edit mode and unselects the grid row.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        ' The row count is used as a Boolean: any nonzero count rebinds the grid, and 0 detaches
        ' it.
        If detDetalle.Rows.Count Then

            dgDetalle.DataSource = detDetalle
            Dim pos As Integer = detDetalle.Rows.Count - 1
            Dim TempCell As New DataGridCell(pos, 0)
            dgDetalle.CurrentCell = TempCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        TextBox9.Focus()


    End Sub

    ''' <summary>
    ''' A click selects a line: the hit-tested row's Lin cell gives Linea, and CargarLinea loads it
    ''' for editing. Any exception, such as from a click outside the rows, is ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)

            Linea = CInt(dgDetalle(hti.Row, 0))



            dgDetalle.Select(hti.Row)

            CargarLinea()


        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Scrolling the grid sends focus back to the code box.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Sums the Cantidad of every line, not the prices, into TxtMoneda12: lines with 2 and 3.5 show
    ''' 5.5. An empty table shows 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim CantidadLinea As Decimal
        
        Dim subtotal As Decimal
        Dim Dsdetalle, a As Integer
        
        Dsdetalle = detDetalle.Rows.Count
        For a = 1 To Dsdetalle
            CantidadLinea = CDec(detDetalle.Rows(a - 1)("Cantidad"))
            subtotal = subtotal + CantidadLinea
        Next
        TxtMoneda12.Text = subtotal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub
    ''' <summary>
    ''' txtFocus works as a command channel: its Text names the action and focusing it dispatches
    ''' the action. For "linea", the text is reset to "agregarNuevoDetalle()" before agregarDetalle
    ''' runs. A quantity error changes it to "nolimpia" and stops here; otherwise the second If also
    ''' runs and clears the entry. A later focus while the text is still "nolimpia" only returns to
    ''' the code box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then

            TextBox9.Focus()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clears all lines, not just the current entry.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Switches the caption and ModalidadPago between credit (1) and cash (0).
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            CheckBox1.Text = "CREDITO"
            ModalidadPago = 1
        Else
            CheckBox1.Text = "CONTADO"
            ModalidadPago = 0
        End If

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
End Namespace
