Namespace Stock
Partial Public Class AjustesFactura

    ''' <summary>
    ''' Data-access object used both to fetch a sale's detail rows and to commit the adjustment.
    ''' </summary>
    Dim sentenciaVentas As New SentVentas.Ventas
    Dim codSucursal As Long
    ''' <summary>
    ''' Holds the detail rows of the current sale; it is replaced by the result of dt_Detalle each
    ''' time a sale is loaded, and its row order must match the CheckedListBox1 items.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    Dim detAju As DataTable
    ''' <summary>
    ''' Scratch values for the row being loaded; AsignarDataBindsGrilla sets them and makedataset
    ''' reads them, so the two must be called in that order for each row.
    ''' </summary>
    Dim codventa As String
    Dim codproducto As String
    Dim codigobarra As String
    Dim desproducto As String
    ''' <summary>
    ''' The current row's CODAJUSTE converted to Boolean, where 0 gives False and any other value
    ''' gives True; it becomes the initial check state of that row's list item.
    ''' </summary>
    Dim generar As Boolean = False
    ''' <summary>
    ''' Set while the form changes CheckBox1 itself, so that CheckBox1_CheckedChanged does not
    ''' spread that change to every item.
    ''' </summary>
    Dim cargandoDetalle As Boolean = False
    Dim cantidadVenta As String

    Dim newrow1 As DataRow

    ''' <summary>
    ''' Colour names captured by ColorChanged; these are the values _Closing writes back to the
    ''' configuration file.
    ''' </summary>
    Private color1 As String
    Private color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The background is redrawn first, then the two colours are stored by name (a known colour
    ''' name or a hex ARGB string) for saving later.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from the top-left colour to the bottom-right colour across the
    ''' whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using Brush As Brush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(Brush, ClientRectangle)

            End Using
        Catch
            ' Probably zero width/height. Ignore.
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so every resize must repaint it.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Order matters here: fields are cleared before the configuration is applied, and the detail
    ''' table schema exists before any sale is loaded.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        MakeTableDetalleAju()
        Configuraciones()
        CheckedListBox1.CheckOnClick = True
        TextBox3.Focus()
        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Tag 0 on the lookup boxes means nothing is selected; TextBox4_Validated tests that value to
    ''' decide whether to revalidate the sale number.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        TextBox4.Text = ""
        TextBox4.Tag = 0
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TextBox2.Text = ""
        Label8.Text = ""
        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label12.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        CheckedListBox1.Items.Clear()
        codSucursal = 0
        TextBox3.Focus()


    End Sub

    Private Sub texto()

        Label2.Text = "Tipo de Comprobante*"

        Label3.Text = "Numero*"

        Label6.Text = "Fecha"

        Label1.Text = "Cliente"

        Label11.Text = "Vendedor"

        CheckBox1.Text = "Todos"

    End Sub
    ''' <summary>
    ''' Builds an empty table with the same columns that AsignarDataBindsGrilla reads from
    ''' dt_Detalle, with CODAJUSTE typed as Byte.
    ''' </summary>
    Private Sub MakeTableDetalle()

        dtDetalle = New DataTable
        dtDetalle.Clear()
        Dim colCodVenta As New DataColumn("CODVENTA", GetType(System.Int64))
        Dim colCodProducto As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim colCodigoBarra As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim colDesProducto As New DataColumn("DESPRODUCTO", GetType(System.String))
        Dim colCantidadVenta As New DataColumn("CANTIDADVENTA", GetType(System.String))
        Dim colCodAjuste As Object = New DataColumn("CODAJUSTE", GetType(System.Byte))
        dtDetalle.Columns.Add(colCodVenta)
        dtDetalle.Columns.Add(colCodProducto)
        dtDetalle.Columns.Add(colCodigoBarra)
        dtDetalle.Columns.Add(colDesProducto)
        dtDetalle.Columns.Add(colCantidadVenta)
        dtDetalle.Columns.Add(colCodAjuste)
    End Sub
    ''' <summary>
    ''' Same layout as the detail table, but the last column is ACTIVAR instead of CODAJUSTE.
    ''' </summary>
    Private Sub MakeTableDetalleAju()

        detAju = New DataTable("detAju")
        detAju.Clear()
        Dim colCodVenta As New DataColumn("CODVENTA", GetType(System.Int64))
        Dim colCodProducto As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim colCodigoBarra As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim colDesProducto As New DataColumn("DESPRODUCTO", GetType(System.String))
        Dim colCantidadVenta As New DataColumn("CANTIDADVENTA", GetType(System.String))
        Dim colActivar As Object = New DataColumn("ACTIVAR", GetType(System.Byte))
        detAju.Columns.Add(colCodVenta)
        detAju.Columns.Add(colCodProducto)
        detAju.Columns.Add(colCodigoBarra)
        detAju.Columns.Add(colDesProducto)
        detAju.Columns.Add(colCantidadVenta)
        detAju.Columns.Add(colActivar)

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the sale's detail, one item per row, and presets CheckBox1 as it
    ''' goes.
    ''' </summary>
    Private Sub AsignarDataBindsGrilla()
        dtDetalle.Rows.Clear()
        CheckBox1.Checked = False
        CheckedListBox1.Items.Clear()
        ' TextBox4.Tag holds CODVENTA; Val turns an empty or non-numeric tag into 0.
        dtDetalle = sentenciaVentas.dt_Detalle(Val(TextBox4.Tag))
        Try
            If dtDetalle.Rows.Count > 0 Then
                detAju.Rows.Clear()
                ' While this flag is set, the CheckBox1 changes made in the loop below do not
                ' touch the item checks.
                cargandoDetalle = True
                For nline As Integer = 0 To dtDetalle.Rows.Count - 1

                    codventa = dtDetalle.Rows(nline)("CODVENTA")
                    codproducto = dtDetalle.Rows(nline)("CODPRODUCTO")
                    codigobarra = dtDetalle.Rows(nline)("CODIGOBARRA")
                    desproducto = dtDetalle.Rows(nline)("DESPRODUCTO")
                    ' A DBNull here cannot convert to Boolean and throws; the Catch below then
                    ' shows the exception text.
                    generar = dtDetalle.Rows(nline)("CODAJUSTE")
                    cantidadVenta = dtDetalle.Rows(nline)("CANTIDADVENTA")
                    ' CheckBox1 is rewritten for every row, so it ends up matching only the last
                    ' row; for rows with CODAJUSTE 1, 0, 1 it finishes checked even though the
                    ' middle item is not.
                    If generar = False Then
                        CheckBox1.Checked = False
                    Else
                        CheckBox1.Checked = True
                    End If
                    makedataset()
                Next nline
            Else
                ' A sale with no detail rows clears the whole form instead of showing an empty
                ' list.
                Dim men As String = "Esta venta ya no tiene servicios que afectar"
                Dim popup As WinPopup.WinPopup = Nothing
                Mensaje(men, popup)
                Limpiar()
                TextBox3.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cargandoDetalle = False
        End Try
    End Sub

    ''' <summary>
    ''' Adds one list item for the current row, labelled "barcode - description" and checked
    ''' according to generar.
    ''' </summary>
    Private Sub makedataset()
        Dim numVenta As Long
        Dim numProducto As String
        Dim barra As String
        Dim descripcion As String
        Dim cantidad As Decimal
        Dim precio As Decimal
        Dim check As Boolean = generar

        cantidadVenta.Replace(".", "")
        cantidadVenta.Replace(",", ".")
        ' Items.Add appends at the end, which keeps item index i matched to dtDetalle row i.
        CheckedListBox1.Items.Add((codigobarra & " - " & desproducto), check)
    End Sub
    ''' <summary>
    ''' Applies saved settings whose key is the form's Name: "1" maximises the window, any other
    ''' value restores it, and the keys Name+"Color1" and Name+"Color2" set the gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim dir As System.Reflection.Assembly
        Dim rutaAcceso As String
        Dim archivo As String
        'Certificamos el archivo de donde se leeran los valores de configuracion
        dir = Reflection.Assembly.GetExecutingAssembly
        rutaAcceso = dir.Location
        archivo = rutaAcceso
        archivo = System.IO.Path.GetDirectoryName(rutaAcceso)
        ' ElriVo.xml is expected in the folder of the running assembly.
        Dim fi1 As New System.IO.FileInfo(archivo & "\ElriVo.xml")
        'Cargar nuestro archivo de configuracion
        Dim settings As New Xml.XmlDocument
        settings.Load(fi1.FullName)

        Dim usuario As Xml.XmlNode

        ' Only children of configuration/Usuario are read; a missing file or missing element
        ' raises an exception, and Load does not catch it.
        For Each usuario In settings("configuration")("Usuario")

            Select Case usuario.Name
                Case "add"

                    'Establesco el estado de la ventana
                    If usuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        If usuario.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If

                    End If
                    If usuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then

                        Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(usuario.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If usuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                        Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(usuario.Attributes.GetNamedItem("value").Value.ToString)
                    End If
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: updates the matching "add" entries with the current window state
    ''' and colours, then saves the whole file.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim dir As System.Reflection.Assembly
        Dim rutaAcceso As String
        Dim archivo As String
        'Certificamos el archivo de donde se leeran los valores de configuracion
        dir = Reflection.Assembly.GetExecutingAssembly
        rutaAcceso = dir.Location
        archivo = rutaAcceso
        archivo = System.IO.Path.GetDirectoryName(rutaAcceso)
        Dim fi1 As New System.IO.FileInfo(archivo & "\ElriVo.xml")
        'Cargar nuestro archivo de configuracion
        Dim settings As New Xml.XmlDocument
        settings.Load(fi1.FullName)

        Dim usuario As Xml.XmlNode

        For Each usuario In settings("configuration")("Usuario")

            Select Case usuario.Name
                Case "add"

                    'Establesco el estado de la ventana
                    If usuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                        If Me.WindowState = FormWindowState.Maximized Then
                            usuario.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            usuario.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    End If
                    If usuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                        usuario.Attributes.GetNamedItem("value").Value = color1
                    End If
                    If usuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                        usuario.Attributes.GetNamedItem("value").Value = color2
                    End If


            End Select

        Next
        ' Keys absent from the file are not added; only existing entries are updated.
        settings.Save(fi1.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Escape, where character code 27 equals Keys.Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case Asc(e.KeyChar)
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCambiar.Click


        Cambiar()

    End Sub
    ''' <summary>
    ''' Checks the voucher and number, marks the chosen rows, requires at least one chosen row, asks
    ''' for confirmation and then commits through CambiarDatos.
    ''' </summary>
    Private Sub Cambiar()
        Dim textoMensaje As String
        Dim sucursal As Integer
        Dim mens As frmMensaje
        Dim check As Integer
        Dim fechaCambio As String

        Dim men As WinPopup.WinPopup
        If TextBox3.Text = "" Then
            Dim men4 As String = "Ingrese un Comprobante"
            men = Nothing
            Mensaje(men4, men)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Dim men4 As String = "Ingrese un Número"
            men = Nothing
            Mensaje(men4, men)
            TextBox4.Focus()

            Exit Sub
        End If
        Dim i As Integer
        check = 0
        ' Checked items set CODAJUSTE to 1 on the row with the same index; unchecked rows keep the
        ' value they were loaded with, and check counts how many items are unchecked.
        For i = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(i) = True Then
                dtDetalle.Rows(i)("CODAJUSTE") = 1
            Else
                check = check + 1

            End If
        Next
        ' When every item is unchecked, the count equals the total; with an empty list both are 0,
        ' so an empty list is also rejected here.
        If check = CheckedListBox1.Items.Count Then
            Dim men3 As String = "Debe marcar por lo menos un ítem del detalle"
            men = Nothing
            Mensaje(men3, men)
            CheckedListBox1.Focus()


            Exit Sub
        End If

        ' The dialog must return Yes to commit; any other result skips straight to Dispose.
        mens = New frmMensaje
        mens.lblMensaje.Text = "Desea Realizar el Asiento correspondiente?"
        mens.ShowDialog()

        ' The change date is today's date in the machine's short date format, passed as text.
        fechaCambio = Now.ToShortDateString
        If mens.DialogResult = Windows.Forms.DialogResult.Yes Then


            ' Currency code and the two exchange rates are read from the sale row for this
            ' CODVENTA and company. The full dtDetalle, carrying the updated CODAJUSTE values, is
            ' sent along, and the form clears only when the call returns True.
            If sentenciaVentas.CambiarDatos(TextBox4.Tag, SucCodigo, TextBox3.Tag, EmpCodigo, TextBox4.Text, funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo), funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo), fechaCambio, Label4.Text, TxtMoneda4.TxtMonedaBase, UsuCodigo, TextBox5.Tag, sucursal, TextBox2.Tag, dtDetalle) Then

                Dim men1 As String = "Comprobante Cambiado correctamente"
                men = Nothing
                Mensaje(men1, men)
                Limpiar()
            Else
                Dim men2 As String = "El registro no se ha Cambiado"
                men = Nothing
                Mensaje(men2, men)
            End If
            TextBox3.Focus()

        End If
        mens.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces dtDetalle without rebuilding the list, so the caller must keep the list items in
    ''' step with the new rows.
    ''' </summary>
    Public Sub CargarDetalle()
        dtDetalle = sentenciaVentas.dt_Detalle(Val(TextBox4.Tag))
    End Sub
    ''' <summary>
    ''' Enter moves to the sale number, '*' opens the voucher-type lookup, and the null character is
    ''' discarded.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Select Case Asc(e.KeyChar)
            Case 13
                TextBox4.Focus()

        End Select
        Select Case Asc(e.KeyChar)
            ' Character code 42 is '*'; the key is marked handled so the asterisk never appears in
            ' the box.
            Case 42
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                ' The lookup reports "0" as its key when nothing is chosen, which leaves the
                ' fields as they were.
                If Campo_clave_tablas <> "0" Then


                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        Select Case Asc(e.KeyChar)
            Case 0

                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves on to the cost-centre box, and '*' opens a sale lookup.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Select Case Asc(e.KeyChar)
            Case 13
                TextBox2.Focus()

        End Select
        Select Case Asc(e.KeyChar)
            Case 42
                ' The lookup only lists sales of the voucher type in TextBox3.Tag, shows the date
                ' as dd/mm/yyyy and includes the branch name.
                Buscar_Tabla("VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL=V.CODSUCURSAL ", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Comprobante Venta", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & "  AND V.CODEMPRESA = ", "", "", "RTRIM(S.DESSUCURSAL)", "SUCURSAL", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox4.Tag = Val(Campo_clave_tablas)
                    TextBox4.Text = Campo_numero_tablas
                End If
                e.Handled = True
        End Select
        Select Case Asc(e.KeyChar)
            Case 0

                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves focus to the commit button, and the null character is discarded.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case Asc(e.KeyChar)
            Case 13
                cmdCambiar.Focus()

        End Select
        Select Case Asc(e.KeyChar)
            Case 0
                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Up and Down both move between the voucher box and the number box, since there are only two.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Dim men As String
        Dim popup As WinPopup.WinPopup
        men = funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
        popup = Nothing
        Mensaje(men, popup)
    End Sub

    ''' <summary>
    ''' Resolves the typed sale number into its sale, client, vendor, total and date, then loads the
    ''' detail.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim etiqueta As New Label
        Dim men As String
        Dim men1 As WinPopup.WinPopup

        ' A tag of 0 means no sale has been resolved yet, so the number is checked against sales
        ' whose ESTADO is 0 or 1.
        If TextBox4.Tag = 0 Then

            men = funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox4, etiqueta, "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO IN(0, 1) AND NUMVENTA", EmpCodigo)
            men1 = Nothing
            Mensaje(men, men1)
        End If

        If TextBox4.Text <> "" Then
            ' The sale is found by voucher type together with number, because the same number can
            ' exist under different voucher types.
            TextBox4.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTA", TextBox4.Text, EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            TextBox5.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox5.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox5.Tag), EmpCodigo)
            Label12.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox5.Tag), EmpCodigo)
            ' The total shown is exempt plus taxed plus VAT minus discount; for example 100 + 200
            ' + 20 - 10 gives 310.
            TxtMoneda4.Text = funcion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
            Fecha1.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENTA,103)", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            ' The detail loads last, after TextBox4.Tag holds the resolved CODVENTA that
            ' dt_Detalle reads.
            AsignarDataBindsGrilla()
        Else
            Limpiar()
        End If
    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)

    End Sub
    Private Sub TextBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim i As Integer
        If cargandoDetalle Then Exit Sub
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, CheckBox1.Checked)
        Next
        If CheckedListBox1.CheckedIndices.Count < CheckedListBox1.Items.Count Then
            cargandoDetalle = True
            CheckBox1.Checked = False
            cargandoDetalle = False
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

    End Sub

    ''' <summary>
    ''' Enter jumps to the commit button, and '*' opens the cost-centre lookup.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                cmdCambiar.Focus()

        End Select
        Select Case Asc(e.KeyChar)
            Case 42

                Buscar_Tabla_Ultimo("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "", "", "", "", "", "", "", "", "", "", "", "")
                ' The lookup key is compared with the number 0 here, while the other lookups
                ' compare it with the string "0".
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                e.Handled = True

        End Select
        Select Case Asc(e.KeyChar)
            Case 0

                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' A throwaway button is passed in, so validating the cost centre leaves the real commit button
    ''' alone.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim boton As New Button
        Dim men As String
        Dim men1 As WinPopup.WinPopup

        men = funcion.validacion_codigo_tabla_dependiente(boton, TextBox2, Label8, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo)
        men1 = Nothing
        Mensaje(men, men1)
    End Sub

    ''' <summary>
    ''' Vetoes checking an item whose product has no cost formula; unchecking is always allowed.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        If e.NewValue() = CheckState.Checked Then
            ' The row is found by the item's index, which relies on the list and dtDetalle having
            ' the same order; a result of 0 counts as no formula.
            If funcion.Validar_Tabla_Sin_Empresa("CODFORMULA", "FORMULACOSTO", " CODPRODUCTO ", dtDetalle.Rows(e.Index)("CODPRODUCTO")) = 0 Then
                Dim men As String = "Servicio no tiene formula asignada"
                Dim popup As WinPopup.WinPopup = Nothing
                Mensaje(men, popup)
                e.NewValue = CheckState.Unchecked
            Else

            End If
        Else


        End If
    End Sub
End Class
End Namespace
