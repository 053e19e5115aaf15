' Windows Forms screen that builds, browses, edits and deletes acopio sheets: a repartidor,
' sucursal, tipo de comprobante and chofer, plus a set of pending pedidos picked from a grid.
' Filtering goes through ArmarCondicion and AsignarDataBindsGrilla, which load pedidos into the
' in-memory table detConci through makedataset. Clicking a row toggles its ACOPIO flag and checks
' stock, collecting shortages in detNoCubierto. Button1 saves both tables through SentAcopio, in
' insert or modify mode chosen by its caption text. Navigation buttons walk the acopio keys in
' dtCodigo and copy one record into the controls with temporary bindings, then CargarDetalle
' refills the grid.
Imports Funcion
Imports BD
Imports System.Xml
Imports System.Data.SqlClient
Imports System.ComponentModel

Namespace Stock
Partial Public Class PlanillaAcopio
    Dim sentFuncion As New Funcion.Funcion
    Dim sentcadena As New Funcion.Cadenas
    ''' <summary>
    ''' Data access for acopios: pending pedidos, saved headers and details, stock per sucursal,
    ''' insert, modify and delete all go through this one instance.
    ''' </summary>
    Dim SentAcopio As New SentAcopio.Acopio
    ''' <summary>
    ''' Used only to read the product lines of a pedido when its stock is checked.
    ''' </summary>
    Dim SentPedidos As New SentPedidos.Pedidos
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Raw rows last returned by SentAcopio, either pending pedidos or a saved detail. It is
    ''' replaced on each load, and its row count decides whether the grid is bound or the 'no
    ''' pedidos' message is shown.
    ''' </summary>
    Dim dtDetalle As New DataTable
    ''' <summary>
    ''' Form-level counter shared by makedataset, which sets it to the new row count plus one, and
    ''' by several loops that reuse it as their index, so its value after any call means nothing to
    ''' the next method.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Number of detConci rows marked ACOPIO, recomputed from zero on every save attempt.
    ''' </summary>
    Dim cantidad As Decimal
    ''' <summary>
    ''' SQL fragment built by ArmarCondicion from the filter controls and handed to
    ''' SentAcopio.DsConciliar; it only changes when cmdFiltrar passes validation.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' detConci is the grid's data source, with one row per pedido and its ACOPIO flag. Boleta,
    ''' CodExp and the fields below act as a one-row buffer: the loaders fill them from the current
    ''' source row and makedataset copies them into a new detConci row.
    ''' </summary>
    Dim detConci As DataTable, Boleta, CodExp As String
    Dim FechaEmision, FecControl, NumExp As String
    Dim FechaVencimiento, TipoCheque As String
    Dim Importe As String, TotLinea, Producto, Cliente As String
    Dim moneda As String
    ''' <summary>
    ''' Holds the ACOPIO value of the source row while a row is buffered; CheckBox5 mirrors it, and
    ''' makedataset reads the checkbox, not this field.
    ''' </summary>
    Dim controlar As Boolean = False
    Dim TipoDebito, Coddebito, codvendedor, numvendedor, desvendedor As String
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' When True, the next VerificarDatos reloads the acopio key list. It is set after saving,
    ''' deleting, cancelling or searching so that navigation sees the change.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo lists the acopio keys (CODACOPIO) that navigation moves through; dtDescripcion
    ''' holds the header of the one acopio shown. Both start as empty named tables in texto, so
    ''' later Clear calls have an object.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Reader shared by CargarVendedores and verificarStockPedidos; each closes it before returning
    ''' normally.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Products of ticked pedidos whose stock does not cover the requested quantity.
    ''' MakeTableNoCubierto rebuilds it, and it is passed to SentAcopio together with detConci when
    ''' saving.
    ''' </summary>
    Dim detNoCubierto As New DataTable("detNoCubierto")
    Dim newRow1 As DataRow
    Dim FechaConcilia As String
    ''' <summary>
    ''' maximo is the last number used in the chosen comprobante range and rango2 is that range's
    ''' upper limit. TextBox4_Validated1 reads both to propose the next acopio number.
    ''' </summary>
    Dim maximo As Long
    Dim rango2 As String

    ''' <summary>
    ''' Order matters here. The controls must exist (InitializeComponent) before Limpiar writes to
    ''' them and before AsignarEventos walks them. AsignarEventos does not recurse, so Panel2 is
    ''' passed separately to reach its children. Configuraciones runs last and loads an XML file, so
    ''' a missing or unreadable file makes construction fail.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        MakeTable()
        Limpiar()
        AsignarEventos(Me)
        AsignarEventos(Panel2)
        Configuraciones()


    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and scans the add nodes under
    ''' configuration/Usuario. A 'Control de Vales' key maximizes the form, and the two Color keys
    ''' set the gradient colours by colour name. Nodes with other keys are ignored.
    ''' </summary>
    Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim assemblyPath As String = assembly.Location
        Dim directoryName As String = assemblyPath
        directoryName = System.IO.Path.GetDirectoryName(assemblyPath)

        ' create file info from appication location
        Dim fi As New System.IO.FileInfo(directoryName & "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        ' iterate through the settings, until you find the one, you want to change,
        ' or retrieve the value from
        Dim node As System.Xml.XmlNode
        ' Indexing by element name gives the first child of that name; if either element is absent
        ' the result is Nothing and the For Each throws.
        For Each node In doc("configuration")("Usuario")
            ' code here works with the <add key="test" value="1command" /> nodes
            If node.Name = "add" Then
                ' Only the presence of this key matters; its value attribute is not read.
                If node.Attributes.GetNamedItem("key").Value = "Control de Vales" Then
                    Me.WindowState = FormWindowState.Maximized
                End If

                If node.Attributes.GetNamedItem("key").Value = "Control de ValesColor1" Then
                    ' The colour is looked up by name and feeds the gradient painted in
                    ' OnPaintBackground.
                    TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = "Control de ValesColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor at the top-left to
    ''' BottomRightColor at the bottom-right, instead of the plain background. Any failure while
    ''' creating the brush, for example with a zero-size client rectangle, is swallowed so the
    ''' normal background remains.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As System.Drawing.Brush

        Try
            'Cree un pincel con una matriz de colores formada por los dos colores ColorPicker
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, _
                TopLeftColor.Color, _
                BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            'Rellene el rectángulo cliente con degradado
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
            'Si ocurre un error en la creación del pincel 
            'capturarlo y simplemente permitimos que se dibuje el fondo normal (gris)
        Finally
            ' brush is still Nothing if the constructor threw, so this check avoids calling
            ' Dispose on nothing.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Styles and hooks the direct children of elControl only, not grandchildren, and matches
    ''' controls by their exact runtime type name. Every child gets the Escape handler Salir.
    ''' Inputs, grids and combos get size TAMANO1 + 0.25 in CONCOLOR1, labels and group boxes
    ''' TAMANO2 + 0.25 in CONCOLOR2, check boxes TAMANO1 + 0.25 in CONCOLOR4, and buttons TAMANO3 +
    ''' 0.25 in CONCOLOR3. Example: TAMANO1 = 8 gives 8.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim fun As New Funcion.Funcion
        Dim tam1, tam2, tam3, tam4 As Single
        tam1 = TAMANO1 + 0.25
        tam2 = TAMANO2 + 0.25
        tam3 = TAMANO3 + 0.25
        tam4 = TAMANO4 + 0.25

        Dim c As Control
        For Each c In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir
            ' Type names are compared as strings, so a derived control with another class name
            ' gets no styling unless its name is listed, as TxtConta and TxtMoneda are.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "TxtMoneda" Or c.GetType.Name = "DataGrid" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour constant is split into red, green and blue parts by the Funcion
                ' helpers and rebuilt as an opaque colour with FromArgb.
                c.ForeColor = System.Drawing.Color.FromArgb(CByte(fun.ColorRed(CONCOLOR1)), CByte(fun.ColorGreen(CONCOLOR1)), CByte(fun.ColorBlue(CONCOLOR1)))
            End If

            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CByte(fun.ColorRed(CONCOLOR2)), CByte(fun.ColorGreen(CONCOLOR2)), CByte(fun.ColorBlue(CONCOLOR2)))
            End If

            If c.GetType.Name = "CheckBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CByte(fun.ColorRed(CONCOLOR4)), CByte(fun.ColorGreen(CONCOLOR4)), CByte(fun.ColorBlue(CONCOLOR4)))
            End If

            If c.GetType.Name = "Button" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CByte(fun.ColorRed(CONCOLOR3)), CByte(fun.ColorGreen(CONCOLOR3)), CByte(fun.ColorBlue(CONCOLOR3)))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Attached to every direct child by AsignarEventos, so pressing Escape (ASCII 27) in any of
    ''' those controls closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' texto must run before Nuevo, because it creates dtCodigo, dtDescripcion and fresh detConci
    ''' and detNoCubierto tables that later calls use.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        Nuevo()

    End Sub

    ''' <summary>
    ''' Fills CheckedListBox1 with the vendedores for the sucursal in TextBox2.Tag, all unchecked;
    ''' the list is then used to filter the grid by vendedor (see CheckedListBox1_ItemCheck). Any
    ''' error, including an empty or unresolved sucursal, leaves the list empty or partly filled
    ''' without a message.
    ''' </summary>
    Public Sub CargarVendedores()
        ' The sucursal key is mapped to its CODSUCURSALPERTENECE value, the same resolution
        ' ArmarCondicion uses for the pedido filter, so the list and the grid refer to the same
        ' branch code.
        Dim codsucursa As Long = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        CheckedListBox1.Items.Clear()
        Try
            dr = SentAcopio.CargarVendedores(EmpCodigo, codsucursa)
            Try
                Do While dr.Read
                    CheckedListBox1.Items.Add(dr("desvendedor"), False)
                Loop
            Catch
            Finally
                ' Closing in Finally releases the reader whether or not every row was read.
                dr.Close()
            End Try

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the form as soon as it closes, releasing its controls.
    ''' </summary>
    Private Sub _Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Shows text in the auto-hiding popup. The text '0' is skipped, which lets callers pass the
    ''' result of validacion_codigo_tabla_dependiente straight through.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo Stock"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Creates the empty navigation tables, rebuilds detConci and detNoCubierto, and sets the
    ''' captions; Label9 and Label10 show the acopio number in large red type.
    ''' </summary>
    Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTable()
        MakeTableNoCubierto()
        Label28.Text = "Repartidor*"
        Label1.Text = "Cliente*"
        Label5.Text = "Hasta Fecha"
        Label8.Text = "Desde Fecha"
        Label6.Text = "Tipo de Comprobante"
        Label7.Text = "Búsqueda de Nro. Pedido"
        Label11.Text = "Fecha"

        Label9.Text = "Número"
        Label9.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label9.ForeColor = Color.IndianRed
        Label10.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label10.ForeColor = Color.IndianRed

    End Sub


    ''' <summary>
    ''' Creates detConci with one row per pedido shown in the grid. Every column is a string except
    ''' ACOPIO, a Boolean that the grid shows as a check column. The table name must stay
    ''' 'detConci', because MakeStyleDetalle maps its style by that name; a different name leaves
    ''' the grid with its default columns.
    ''' </summary>
    Private Sub MakeTable()
        detConci = New DataTable("detConci")
        detConci.Clear()
        Dim codigoPedido As New DataColumn("CODPEDIDO", GetType(System.String))
        Dim numeroPedido As New DataColumn("NUMPEDIDO", GetType(System.String))
        Dim fecha As New DataColumn("FECHAPEDIDO", GetType(System.String))
        Dim total As New DataColumn("TOTALPEDIDO", GetType(System.String))
        Dim cliente As New DataColumn("CLIENTE", GetType(System.String))
        Dim acopio As New DataColumn("ACOPIO", GetType(System.Boolean))
        Dim vendedor As New DataColumn("VENDEDOR", GetType(System.String))
        Dim numvendedor As New DataColumn("NUMVENDEDOR", GetType(System.String))
        Dim codvendedor As New DataColumn("CODVENDEDOR", GetType(System.String))

        detConci.Columns.Add(codigoPedido)
        detConci.Columns.Add(numeroPedido)
        detConci.Columns.Add(fecha)
        detConci.Columns.Add(total)
        detConci.Columns.Add(cliente)
        detConci.Columns.Add(acopio)
        detConci.Columns.Add(vendedor)
        detConci.Columns.Add(numvendedor)
        detConci.Columns.Add(codvendedor)

    End Sub

    ''' <summary>
    ''' Resets the entry controls for a new acopio. Both ends of the date range (TextBox6 desde,
    ''' TextBox3 hasta) default to today, codes and descriptions are blanked, the grid is unbound
    ''' and the shortage table is rebuilt empty.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox3.Text = System.DateTime.Today.ToShortDateString
        ' TextBox6 was blanked above and is filled here, so the range starts as a single day.
        TextBox6.Text = System.DateTime.Today.ToShortDateString
        Fecha1.Text = System.DateTime.Today.ToShortDateString
        Label2.Text = ""
        Label7.Text = ""
        Label29.Text = ""
        Label20.Text = ""
        dtDetalle.Rows.Clear()

        TxtMoneda2.Visible = False
        CheckBox5.Visible = False
        dgDetalle.DataSource = Nothing
        Label10.Text = ""
        TextBox4.Text = ""
        TextBox8.Text = ""
        Label15.Text = ""
        TextBox2.Text = ""
        Label12.Text = ""
        ' Blanking the caption leaves the form in neither '&Grabar' nor '&GrabarMod.' mode until
        ' Nuevo or Modificar sets one. Meanwhile the validators and loaders that test the caption
        ' skip their mode-specific work.
        Button1.Text = ""
        ' Unlocks the three fields that Modificar locks.
        TextBox7.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox4.ReadOnly = False


        ' Rows are cleared and then the table is replaced by a new empty one, so any earlier
        ' reference to the old table does not see later rows.
        detNoCubierto.Rows.Clear()
        MakeTableNoCubierto()


    End Sub

    ''' <summary>
    ''' Builds a four-column string table for ticket rows (number, date, amount, currency) and
    ''' replaces dtDetalle with it.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable
        dtDetalle.Clear()

        Dim boleta As New DataColumn("NROTICKET", GetType(System.String))
        Dim fecha As New DataColumn("FECHAEXPEDICION", GetType(System.String))
        Dim importe As New DataColumn("IMPORTE", GetType(System.String))
        Dim moneda As New DataColumn("MONEDA", GetType(System.String))

        dtDetalle.Columns.Add(boleta)
        dtDetalle.Columns.Add(fecha)
        dtDetalle.Columns.Add(importe)
        dtDetalle.Columns.Add(moneda)
    End Sub

    ''' <summary>
    ''' Defines the grid layout for detConci: five text columns and a check column for ACOPIO, on
    ''' alternating grey rows. The grid is read-only, so ACOPIO changes only through this form's
    ''' handlers, not by editing cells.
    ''' </summary>
    Private Sub MakeStyleDetalle()

        Dim gridStyle As New DataGridTableStyle
        gridStyle.MappingName = "detConci"
        Dim pedido As DataGridTextBoxColumn
        gridStyle.AlternatingBackColor = Color.LightGray

        pedido = New DataGridTextBoxColumn
        pedido.MappingName = "NUMPEDIDO"
        pedido.HeaderText = "Nro. Pedido"
        pedido.Width = 70
        pedido.ReadOnly = False
        gridStyle.GridColumnStyles.Add(pedido)

        pedido = New DataGridTextBoxColumn
        pedido.MappingName = "CLIENTE"
        pedido.HeaderText = "Cliente"
        pedido.Width = 200
        pedido.ReadOnly = False
        gridStyle.GridColumnStyles.Add(pedido)

        pedido = New DataGridTextBoxColumn
        pedido.MappingName = "VENDEDOR"
        pedido.HeaderText = "Vendedor"
        pedido.Width = 180
        pedido.ReadOnly = False
        gridStyle.GridColumnStyles.Add(pedido)

        pedido = New DataGridTextBoxColumn
        pedido.MappingName = "FECHAPEDIDO"
        pedido.HeaderText = "Fecha Pedido"
        pedido.Width = 85
        pedido.ReadOnly = False
        gridStyle.GridColumnStyles.Add(pedido)

        pedido = New DataGridTextBoxColumn
        pedido.MappingName = "TOTALPEDIDO"
        pedido.HeaderText = "Total Pedido"
        pedido.Width = 80
        pedido.ReadOnly = False
        gridStyle.GridColumnStyles.Add(pedido)

        Dim booleanCol As DataGridBoolColumn
        booleanCol = New DataGridBoolColumn
        booleanCol.MappingName = "ACOPIO"
        booleanCol.HeaderText = "ACOPIO"
        booleanCol.Width = 60
        booleanCol.Alignment = HorizontalAlignment.Center

        booleanCol.ReadOnly = True
        gridStyle.GridColumnStyles.Add(booleanCol)

        gridStyle.SelectionBackColor = System.Drawing.Color.SteelBlue
        gridStyle.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        ' Clearing first avoids adding a second style with the same mapping name, which the styles
        ' collection rejects.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(gridStyle)
        dgDetalle.ReadOnly = True
        gridStyle.AllowSorting = False

    End Sub

    ''' <summary>
    ''' Filters the keys typed into the client field. Only letters (including accented vowels and
    ''' ñ), digits, space, the symbols / &amp; # @ *, Backspace and Enter get through. Enter moves
    ''' focus to the filter button, and '*' (ASCII 42) opens the client search instead of being
    ''' typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Key_ascii As Short
        Dim cadena_valida As String
        cadena_valida = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "
        Key_ascii = Asc(e.KeyChar)
        If InStr(cadena_valida, Chr(Key_ascii)) = 0 Then
            Key_ascii = 0
        Else
            If Key_ascii = 13 Then cmdFiltrar.Focus()
        End If
        If Key_ascii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            ' A key of '0' leaves the field unchanged.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                ' The numeric key goes to Tag, which ArmarCondicion tests (> 0) to add the client
                ' clause; Text holds the visible client number.
                TextBox1.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date mask for 'Hasta Fecha'. Only digits, '/', Backspace and Enter are accepted; any other
    ''' key replaces the whole text with today's date and is swallowed. KeyPress runs before the
    ''' character is inserted, so typing a digit when the text has length 2 or 5 first appends a
    ''' slash. Example: typing 1, 2, 0, 5 gives '12/05', and the next digit gives '12/05/' followed
    ''' by that digit.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key_ascii As Short
        Dim cadena_valida As String
        cadena_valida = "/0123456789" & Chr(8) & Chr(13)
        Key_ascii = Asc(e.KeyChar)
        If InStr(cadena_valida, Chr(Key_ascii)) = 0 Then
            Key_ascii = 0
        Else
            If Key_ascii = 13 Then TextBox1.Focus()
        End If
        If Key_ascii = 0 Then
            Key_ascii = 0
            TextBox3.Text = funFecha()
        End If
        If Key_ascii >= 48 And Key_ascii <= 57 And (TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5) Then
            TextBox3.AppendText("/")
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Same date mask as TextBox3_KeyPress but without a Handles clause; TextBox4_KeyPress1 is the
    ''' handler attached to TextBox4. Here the slash is appended at lengths 2 or 5 for any accepted
    ''' key other than Backspace and '/', Enter included.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key_ascii As Short
        Dim cadena_valida As String
        Dim DsSolicitud As DataSet
        cadena_valida = "/0123456789" & Chr(8) & Chr(13)
        Key_ascii = Asc(e.KeyChar)
        If InStr(cadena_valida, Chr(Key_ascii)) = 0 Then
            Key_ascii = 0
        Else
            If Key_ascii = 13 Then cmdFiltrar.Focus()
        End If
        If Key_ascii = 0 Then
            Key_ascii = 0
            TextBox4.Text = funFecha()
        End If
        If Key_ascii <> 8 And e.KeyChar <> "/" And (TextBox4.Text.Trim.Length = 2 Or TextBox4.Text.Trim.Length = 5) Then
            TextBox4.AppendText("/")
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same mask for 'Desde Fecha'; Enter moves on to TextBox3.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Key_ascii As Short
        Dim cadena_valida As String
        cadena_valida = "/0123456789" & Chr(8) & Chr(13)
        Key_ascii = Asc(e.KeyChar)
        If InStr(cadena_valida, Chr(Key_ascii)) = 0 Then
            Key_ascii = 0
        Else
            If Key_ascii = 13 Then TextBox3.Focus()
        End If
        If Key_ascii = 0 Then
            Key_ascii = 0
            TextBox6.Text = funFecha()
        End If
        If Key_ascii >= 48 And Key_ascii <= 57 And (TextBox6.Text.Trim.Length = 2 Or TextBox6.Text.Trim.Length = 5) Then
            TextBox6.AppendText("/")
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The Up and Down handlers here and below route the keyboard through the header fields:
    ''' TextBox7 (repartidor), TextBox2 (sucursal), TextBox4 (comprobante), Fecha1, TextBox8
    ''' (chofer), TextBox6 and TextBox3 (date range), then TextBox1 (cliente). The route is not
    ''' symmetric everywhere: Down from TextBox1 returns to TextBox4, and Down from Fecha1 goes
    ''' straight to TextBox6.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Alternative arrow handler without a Handles clause; the one attached to TextBox4 is
    ''' TextBox4_KeyDown1, whose Up goes to TextBox2 instead of TextBox7.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the typed client number with the shared validator, passing Button1, the field and
    ''' Label2 for the name; its result is shown unless it is '0'.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim Resultado As String
        Resultado = Principal.funcion.validacion_codigo_tabla_dependiente(Button1, TextBox1, Label2, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo)
        Mensaje(Resultado)

    End Sub
    ''' <summary>
    ''' A blank 'Hasta Fecha' is refilled with today's date; an invalid date keeps focus in the
    ''' field.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If RTrim(TextBox3.Text) = "" Then
            TextBox3.Text = funFecha()
        ElseIf Not IsDate(TextBox3.Text) Then
            Mensaje("Ingrese una fecha válida")
            TextBox3.Focus()
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If RTrim(TextBox4.Text) = "" Then
            TextBox4.Text = funFecha()
        ElseIf Not IsDate(TextBox4.Text) Then
            Mensaje("Ingrese una fecha válida")
            TextBox4.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Unlike TextBox3, a blank 'Desde Fecha' is left blank; only non-empty text is checked as a
    ''' date.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If RTrim(TextBox6.Text) = "" Then
        ElseIf Not IsDate(TextBox6.Text) Then
            Mensaje("Ingrese una fecha válida")
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the current local date as dd/MM/yyyy with leading zeros, the same shape the date
    ''' masks build by hand.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function

    ''' <summary>
    ''' Builds the WHERE fragment for pending pedidos: no VENTAS row for the pedido, FECHAPEDIDO
    ''' between the two date fields inclusive, sucursal equal to the resolved branch of TextBox2,
    ''' and the chosen client when there is one. Each clause starts with AND, so the string
    ''' continues an existing predicate. Values are concatenated as text, with the dates passed
    ''' exactly as typed.
    ''' </summary>
    Private Sub ArmarCondicion()
        Dim codsucursa As Long
        ' ISNULL keeps NULL out of the NOT IN list; a single NULL in that list would make NOT IN
        ' reject every row.
        condicion = " AND P.CODPEDIDO NOT IN (SELECT ISNULL(V.CODPEDIDO,0) FROM VENTAS V WHERE V.CODPEDIDO = P.CODPEDIDO) " & vbNewLine
        condicion = condicion & " AND P.FECHAPEDIDO >= '" & TextBox6.Text & "' AND P.FECHAPEDIDO <= '" & TextBox3.Text & "'" & vbNewLine
        ' Pedidos are matched against the CODSUCURSALPERTENECE value of the selected sucursal row,
        ' not against the selected sucursal's own key.
        codsucursa = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        condicion = condicion & " AND P.CODSUCURSAL = " & codsucursa & " " & vbNewLine
        ' Without a chosen client key the clause is skipped and pedidos of every client are
        ' listed.
        If TextBox1.Tag > 0 Then
            condicion = condicion & " AND P.CODCLIENTE = " & TextBox1.Tag & " " & vbNewLine

        End If

    End Sub

    ''' <summary>
    ''' Reloads the pedido grid for the current condicion. In '&amp;Grabar' mode the query uses
    ''' acopio key 0; in '&amp;GrabarMod.' mode it uses Label10.Tag, the acopio being edited. With
    ''' any other caption nothing is loaded and the 'no pedidos' message appears. Each source row is
    ''' copied into the buffer fields and appended by makedataset, so detConci ends with one row per
    ''' returned pedido, shown sorted by VENDEDOR.
    ''' </summary>
    Private Sub AsignarDataBindsGrilla()
        dtDetalle.Rows.Clear()
        CheckBox5.Checked = False

        Try

            If Button1.Text = "&Grabar" Then
                dtDetalle = SentAcopio.DsConciliar(condicion, EmpCodigo, 0)
                ' Removing any vendedor or ACOPIO filter means the reloaded grid starts
                ' unfiltered.
                detConci.DefaultView.RowFilter = ""
                detConci.Rows.Clear()
            ElseIf Button1.Text = "&GrabarMod." Then
                dtDetalle = SentAcopio.DsConciliar(condicion, EmpCodigo, Label10.Tag)
                detConci.DefaultView.RowFilter = ""
                detConci.Rows.Clear()
            End If

            Dim fila As Integer
            For fila = 0 To dtDetalle.Rows.Count - 1
                CodExp = dtDetalle.Rows(fila).Item("CODPEDIDO")
                Boleta = dtDetalle.Rows(fila).Item("NUMPEDIDO")
                FechaEmision = dtDetalle.Rows(fila).Item("FECHAPEDIDO")

                Importe = dtDetalle.Rows(fila).Item("TOTALPEDIDO")

                Cliente = dtDetalle.Rows(fila).Item("CLIENTE")
                codvendedor = dtDetalle.Rows(fila).Item("codvendedor")
                numvendedor = dtDetalle.Rows(fila).Item("numvendedor")
                desvendedor = dtDetalle.Rows(fila).Item("desvendedor")
                TxtMoneda2.Text = dtDetalle.Rows(fila).Item("TOTALPEDIDO")
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                FechaConcilia = ""
                ' The stored ACOPIO value decides whether the pedido starts ticked; CheckBox5
                ' carries it to makedataset.
                controlar = dtDetalle.Rows(fila).Item("ACOPIO")
                CheckBox5.Checked = dtDetalle.Rows(fila).Item("ACOPIO")
                If Not controlar Then
                    CheckBox5.Checked = False

                Else
                    CheckBox5.Checked = True
                End If

                makedataset()

            Next
        Catch ex As Exception
            ' The full error is shown, but Finally still styles and binds whatever rows reached
            ' detConci.
            MsgBox(ex.ToString)
        Finally
            MakeStyleDetalle()

            ' Because the view is sorted by VENDEDOR, grid row numbers are view positions;
            ' handlers must index detConci.DefaultView, not detConci.Rows.
            detConci.DefaultView.Sort = "VENDEDOR"
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = detConci
                Dim irow As Integer = detConci.Rows.Count - 1
                ' Placing the current cell on row 0, column 0 gives the grid a defined cursor
                ' before focus moves to the save button.
                Dim miCds As New DataGridCell(0, 0)
                dgDetalle.CurrentCell = miCds
                Button1.Focus()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                Mensaje("No existen Pedidos para procesar")

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Loads the stored detail of the acopio in Label10.Tag into detConci, in the same way
    ''' AsignarDataBindsGrilla loads pending pedidos. Only VENDEDOR is read from the detail.
    ''' codvendedor and numvendedor are not read here, so makedataset writes whatever values those
    ''' fields last held into CODVENDEDOR and NUMVENDEDOR.
    ''' </summary>
    Private Sub CargarDetalle()
        dtDetalle.Rows.Clear()
        CheckBox5.Checked = False
        Try
            ' Val turns an empty or non-numeric Tag into 0.
            dtDetalle = SentAcopio.RecorrerDetalle(Val(Label10.Tag))

            detConci.Rows.Clear()
            Dim fila As Integer
            For fila = 0 To dtDetalle.Rows.Count - 1
                CodExp = dtDetalle.Rows(fila).Item("CODPEDIDO")
                Boleta = dtDetalle.Rows(fila).Item("NUMPEDIDO")
                FechaEmision = dtDetalle.Rows(fila).Item("FECHAPEDIDO")
                Importe = dtDetalle.Rows(fila).Item("TOTALPEDIDO")
                Cliente = dtDetalle.Rows(fila).Item("CLIENTE")
                desvendedor = dtDetalle.Rows(fila).Item("VENDEDOR")
                TxtMoneda2.Text = dtDetalle.Rows(fila).Item("TOTALPEDIDO")
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                FechaConcilia = ""
                controlar = dtDetalle.Rows(fila).Item("ACOPIO")
                CheckBox5.Checked = dtDetalle.Rows(fila).Item("ACOPIO")
                If Not controlar Then
                    CheckBox5.Checked = False

                Else
                    CheckBox5.Checked = True
                End If

                makedataset()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = detConci
                Dim irow As Integer = detConci.Rows.Count - 1
                Dim miCds As New DataGridCell(0, 0)
                dgDetalle.CurrentCell = miCds
                Button1.Focus()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                Mensaje("No existen Pedidos para procesar")
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Appends one detConci row from the buffer fields. The row is added first and then filled at
    ''' index Count - 1 (i minus one), so it must be the last row of the table while it is filled.
    ''' It also overwrites the shared field i.
    ''' </summary>
    Private Sub makedataset()
        i = detConci.Rows.Count + 1
        newRow1 = detConci.NewRow
        detConci.Rows.Add(newRow1)
        detConci.Rows(i - 1)("CODPEDIDO") = CodExp
        detConci.Rows(i - 1)("NUMPEDIDO") = Boleta
        detConci.Rows(i - 1)("FECHAPEDIDO") = FechaEmision
        detConci.Rows(i - 1)("CLIENTE") = Cliente
        detConci.Rows(i - 1)("TOTALPEDIDO") = TxtMoneda2.Text
        detConci.Rows(i - 1)("ACOPIO") = CheckBox5.Checked
        detConci.Rows(i - 1)("CODVENDEDOR") = codvendedor
        detConci.Rows(i - 1)("NUMVENDEDOR") = numvendedor
        detConci.Rows(i - 1)("VENDEDOR") = desvendedor


    End Sub

    ''' <summary>
    ''' Toggles ACOPIO for the pedido under the mouse, using the view position from the hit test so
    ''' that sorting and filtering are respected. Ticking runs the stock check, which adds shortage
    ''' rows to detNoCubierto; if the check throws, the tick and that pedido's shortage rows are
    ''' rolled back. Unticking removes the pedido's shortage rows. Then every view row's grid
    ''' selection is matched to its flag. A click outside the rows gives row -1, and the resulting
    ''' exception is swallowed.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim dtgrid As DataGrid
        Try
            dtgrid = CType(sender, DataGrid)
            Dim myPosicion As DataGrid.HitTestInfo = dtgrid.HitTest(e.X, e.Y)


            If detConci.DefaultView(myPosicion.Row).Item("ACOPIO") = False Then
                Dim filaVista As DataRowView = detConci.DefaultView(myPosicion.Row)
                filaVista.Item("ACOPIO") = True
                Try
                    Me.verificarStockPedidos(filaVista.Item("CODPEDIDO"))
                Catch exStock As Exception
                    filaVista.Item("ACOPIO") = False
                    ' Removes the shortage rows added for this pedido before the failure, so
                    ' detNoCubierto matches the unticked row.
                    QuitarNoCubiertos(filaVista.Item("CODPEDIDO"))
                    MsgBox(exStock.ToString)
                End Try
            Else
                QuitarNoCubiertos(detConci.DefaultView(myPosicion.Row).Item("CODPEDIDO"))
                detConci.DefaultView(myPosicion.Row).Item("ACOPIO") = False
            End If

            ' The loop uses view positions, which match the grid's row numbers for the sorted and
            ' filtered view.
            For i = 0 To detConci.DefaultView.Count - 1
                If detConci.DefaultView(i).Item("ACOPIO") = True Then
                    dgDetalle.Select(i)
                Else
                    detConci.DefaultView(i).Item("ACOPIO") = False
                    dgDetalle.UnSelect(i)
                End If

            Next i

        Catch ex As Exception
        End Try

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        buscar_cheque()
    End Sub

    ''' <summary>
    ''' Searches the current view for a pedido whose trimmed NUMPEDIDO equals TextBox5's text as
    ''' typed, then ticks the first match, selects it and moves the cursor to column 1. This path
    ''' sets ACOPIO directly and does not call verificarStockPedidos, so detNoCubierto is not
    ''' updated. The box is then cleared and refocused, so a following Validated event finds it
    ''' empty and does nothing.
    ''' </summary>
    Private Sub buscar_cheque()
        Dim fila, i As Integer, cheque As String
        Dim sinresultado As Integer = 0
        If TextBox5.Text.Trim <> "" Then
            If detConci.DefaultView.Count > 0 Then
                ' The loop counts from 1, so i is a 1-based position; Exit For keeps that value
                ' and fila - 1 turns it back into the view index. Example: a match in the third
                ' view row leaves i = 3 and selects row 2.
                For i = 1 To detConci.DefaultView.Count
                    cheque = Cadenas.AllTrim(detConci.DefaultView(i - 1).Item("NUMPEDIDO"))
                    If cheque = TextBox5.Text Then
                        sinresultado = 1
                        Exit For
                    End If
                Next i
            End If

            If sinresultado = 0 Then
                MsgBox("Nro. de Ticket Inexistente!")
            Else
                fila = i
                Dim miCds As New DataGridCell(fila - 1, 1)
                dgDetalle.Select(fila - 1)
                dgDetalle.CurrentCell = miCds
                detConci.DefaultView(fila - 1).Item("ACOPIO") = True
            End If

            TextBox5.Text = ""
            TextBox5.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Enter runs the search at once. Other keys pass through, because KeyAscii is 0 only for a NUL
    ''' character.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            buscar_cheque()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Checks the date range before querying: first a non-empty but invalid 'Desde', then a blank
    ''' or invalid 'Hasta'. Only when all checks pass is the condition rebuilt and the grid
    ''' reloaded.
    ''' </summary>
    Private Sub cmdFiltrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFiltrar.Click
        If TextBox6.Text.Trim.Length > 0 And Not IsDate(TextBox6.Text) Then
            Mensaje("Ingrese una fecha válida")
            TextBox6.Focus()
        ElseIf TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese el valor 'Hasta Fecha'")
            TextBox3.Focus()
        ElseIf Not IsDate(TextBox3.Text) Then
            Mensaje("Ingrese una fecha válida")
            TextBox3.Focus()
        Else
            ArmarCondicion()
            AsignarDataBindsGrilla()

        End If

    End Sub

    ''' <summary>
    ''' Every activation returns focus to the repartidor field, the first header field.
    ''' </summary>
    Private Sub ConciliacionDebitos_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        TextBox7.Focus()
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    ''' <summary>
    ''' Ticks or unticks every row in the current view, so a vendedor or ACOPIO filter limits its
    ''' reach, and matches the grid selection to the flags. The flags are changed directly: no stock
    ''' check runs, and no shortage rows are added or removed.
    ''' </summary>
    Private Sub FlatCheckBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.Click
        Try

            If FlatCheckBox2.Checked Then
                For i = 0 To detConci.DefaultView.Count - 1
                    If detConci.DefaultView(i).Item("ACOPIO") = False Then
                        detConci.DefaultView(i).Item("ACOPIO") = True
                        dgDetalle.Select(i)
                    End If

                Next i
            End If
            If FlatCheckBox2.Checked = False Then
                For i = 0 To detConci.DefaultView.Count - 1
                    If detConci.DefaultView(i).Item("ACOPIO") = True Then
                        detConci.DefaultView(i).Item("ACOPIO") = False
                        dgDetalle.UnSelect(i)
                    End If

                Next i
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Enter moves to the sucursal field; '*' opens the repartidor search and fills the key, number
    ''' and name without typing the asterisk.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Key_ascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If Key_ascii = 13 Then TextBox2.Focus()
        If Key_ascii = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Repartidor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = Principal.funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            Key_ascii = 0
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    ''' <summary>
    ''' A repartidor is mandatory. In '&amp;Grabar' mode the typed number is resolved to
    ''' CODVENDEDOR. When it is found, the name is shown and the sucursal fields are filled from the
    ''' vendedor's CODSUCURSALPERTENECE, so picking a repartidor also picks the sucursal. In
    ''' '&amp;GrabarMod.' mode the field is read-only and nothing is looked up again.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            Mensaje("Especifique Repartidor...")
            TextBox7.Focus()
            Label29.Text = ""
        Else
            If Button1.Text = "&Grabar" Then

                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                ' A result of 0 is treated as not found.
                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo no existe...")
                    TextBox7.Text = ""
                    TextBox7.Focus()
                    Label29.Text = ""
                Else
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                    Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Key handler attached to the comprobante field. Enter jumps to TextBox8 (chofer), past
    ''' Fecha1, and '*' opens the comprobante search. A description of '0' is shown as blank.
    ''' </summary>
    Private Sub TextBox4_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key_ascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If Key_ascii = 13 Then TextBox8.Focus()
        If Key_ascii = 42 Then
            Dim DsSolicitud As New DataSet
            DsSolicitud.Clear()
            DsSolicitud.Dispose()
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar TipoComprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                If Label20.Text = "0" Then
                    Label20.Text = ""
                End If
                e.Handled = True
            End If
            Key_ascii = 0
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub

    ''' <summary>
    ''' A comprobante is mandatory. In '&amp;Grabar' mode the number is resolved to CODCOMPROBANTE,
    ''' and the next acopio number is proposed from the DETPC range row for this comprobante,
    ''' empresa, sucursal (TextBox2.Tag) and this machine's IP, so TextBox2 must already be filled.
    ''' ULTIMO of 0 means no range is set, and ULTIMO above RANGO2 means the comprobante is
    ''' unavailable; otherwise Label10 shows ULTIMO + 1. Example: ULTIMO 150 with RANGO2 200 gives
    ''' 151, while ULTIMO 201 with RANGO2 200 is rejected.
    ''' </summary>
    Private Sub TextBox4_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Especifique Comprobante...")
            TextBox4.Focus()
            Label20.Text = ""
        Else
            If Button1.Text = "&Grabar" Then

                TextBox4.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If TextBox4.Tag = 0 Then
                    Mensaje("Codigo no existe...")
                    TextBox4.Text = ""
                    TextBox4.Text = ""
                Else
                    Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                    ' The filter is appended to the table name, and its IP term ties the number
                    ' range to this workstation.
                    maximo = sentFuncion.Maximo("ULTIMO", "DETPC WHERE CODCOMPROBANTE =" & TextBox4.Tag & " AND CODEMPRESA =" & EmpCodigo & " AND CODSUCURSAL =" & TextBox2.Tag & " AND IP = '" & principal.IpMaquina & "'")
                    rango2 = SentAcopio.rango2("RANGO2", "DETPC", "CODCOMPROBANTE", TextBox4.Tag, EmpCodigo, " AND CODSUCURSAL = " & TextBox2.Tag & " AND IP ='" & principal.IpMaquina & "'")

                    If maximo = 0 Then
                        Mensaje("Rango no establecido...Verifique!!!! ")
                        TextBox4.Text = ""
                    ElseIf maximo > Val(rango2) Then
                        Mensaje("Tipo de Comprobante no disponible...Verifique!!!")
                        TextBox4.Text = ""
                        Label20.Text = ""
                    Else
                        maximo += 1
                        Label10.Text = maximo

                    End If
                End If
            End If
        End If

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to the chofer field.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key_ascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If Key_ascii = 13 Then
            TextBox8.Focus()
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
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
    ''' Starts a new acopio: clears the form, dates it today, switches to the edit buttons and sets
    ''' Button1's caption to '&amp;Grabar', which the validators and loaders test to mean insert
    ''' mode.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        Fecha1.Text = Now.ToShortDateString
        DeshabilitarBotones()
        Button1.Text = "&Grabar"
        TextBox7.Focus()

    End Sub

    ''' <summary>
    ''' Asks before discarding the edit. On Yes, the form returns to browse mode and the acopio list
    ''' is reloaded, which shows a stored record again.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación actual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Acopio") = MsgBoxResult.No Then Exit Sub

        Limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()

    End Sub


    ''' <summary>
    ''' Deletes the acopio shown. It needs a non-zero acopio number in Label10 and refuses when a
    ''' TRANFERENCIA row already references the acopio. SentAcopio.Eliminar receives the key,
    ''' dtDetalle, user, empresa, number, comprobante and date; on success the form is cleared and
    ''' the list reloaded.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Label10.Text) = 0 Then Exit Sub
        If Principal.funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODACOPIO", Val(Label10.Tag), EmpCodigo) > 0 Then
            Mensaje("Este Acopio ya ingresó a una Remisión, no se puede eliminar...")
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar el comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Acopio") = MsgBoxResult.No Then Exit Sub
        If SentAcopio.Eliminar(Val(Label10.Tag), dtDetalle, UsuCodigo, EmpCodigo, Label10.Text, TextBox4.Tag, Fecha1.FechaCadena) Then
            Mensaje("Registro eliminado correctamente")
            Limpiar()
            CargarDatos = True
            VerificarDatos()

        Else
            Mensaje("El registro no se ha eliminado")
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Navigation: VerificarDatos reloads the key list when flagged, the currency manager's
    ''' position is moved, and AsignarDataBinds copies the record at that position into the form.
    ''' The currency manager keeps the position inside the list, so Siguiente on the last record
    ''' stays on it.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Reloads dtCodigo from SentAcopio for the current empresa and sucursal only when CargarDatos
    ''' is set, shows the record at the binding position and clears the flag. A new dtCodigo object
    ''' gets its own currency manager from BindingContext, which starts at the first row.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Clear()
            dtCodigo = SentAcopio.RecorrerCodigo(EmpCodigo, SucCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub


    ''' <summary>
    ''' Copies one acopio into the controls, using bindings as a one-time copy. Binding Label10.Tag
    ''' to dtCodigo pushes the current CODACOPIO into the Tag; that key loads the header into
    ''' dtDescripcion, and each binding writes its column into a control. LimpiarDatabinds then
    ''' drops every binding, so the controls keep plain values that can change without writing back.
    ''' CargarDetalle loads the detail for the same key. With no acopios it does nothing.
    ''' </summary>
    Private Sub AsignarDataBinds()
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        ' Old bindings must go first, because adding a second binding for the same property of a
        ' control raises an error.
        LimpiarDatabinds()
        Label10.DataBindings.Add(New Binding("Tag", dtCodigo, "CODACOPIO"))
        dtDescripcion.Clear()

        dtDescripcion = SentAcopio.RecorrerDescripcion(Val(Label10.Tag))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMACOPIO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAACOPIO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
        Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))

        LimpiarDatabinds()
        CargarDetalle()
    End Sub


    ''' <summary>
    ''' Same copy as AsignarDataBinds, except that Buscar has already set Label10.Tag. No dtCodigo
    ''' binding is made and the list position is left unchanged; the empty-list check on dtCodigo
    ''' still applies.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        LimpiarDatabinds()

        dtDescripcion.Clear()

        dtDescripcion = SentAcopio.RecorrerDescripcion(Val(Label10.Tag))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMACOPIO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAACOPIO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
        Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))

        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Browse mode: record buttons on; save, cancel and the pedido filter off.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        Button1.Enabled = False
        Button2.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdFiltrar.Enabled = False

    End Sub

    ''' <summary>
    ''' Edit mode, the exact reverse of HabilitarBotones.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        Button1.Enabled = True
        Button2.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdFiltrar.Enabled = True

    End Sub


    ''' <summary>
    ''' Saves the acopio. It checks in order for at least one pedido row, at least one ticked row,
    ''' and a filled repartidor, sucursal and chofer. If pedidos lack stock, the user must confirm
    ''' that first: stored PEDIDONOCUBIERTO rows are checked in modify mode, and the in-memory
    ''' detNoCubierto in insert mode. The save itself is confirmed next. The caption picks
    ''' InsertarAcopio or ModificarAcopio, and both receive detConci and detNoCubierto. After any
    ''' confirmed attempt, successful or not, the form resets to a fresh '&amp;Grabar' entry.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        cantidad = 0
        ' Clearing any filter leaves every row visible in the grid during the dialogs.
        detConci.DefaultView.RowFilter = ""
        If detConci.Rows.Count = 0 Then
            Mensaje("No existen Pedidos para procesar")
            Exit Sub
        End If

        For i = 0 To detConci.Rows.Count - 1
            ' Counting uses the table rows, so ticks in rows hidden by a filter count too.
            ' Example: 5 rows with 2 ticked gives cantidad = 2.
            If detConci.Rows(i).Item("ACOPIO") = True Then cantidad += 1
        Next i
        If cantidad = 0 Then
            Mensaje("No ha seleccionado ningun Pedido")
            Exit Sub
        End If
        If TextBox7.Text = "" Then
            Mensaje("No ha seleccionado ningun Repartidor")
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("No ha seleccionado Sucursal de Origen del Acopio")
            Exit Sub
        End If
        If TextBox8.Text = "" Then
            Mensaje("No ha seleccionado ningun Chofer")
            Exit Sub
        End If


        ' One dialog instance is shown up to twice, first for the shortage warning and then for
        ' the final confirmation; a No at either point disposes it and leaves.
        Dim f2 As New frmMensaje

        If Button1.Text = "&GrabarMod." Then
            ' In modify mode the shortage question is based on rows already stored for this
            ' acopio, not on detNoCubierto.
            If Principal.funcion.Maximo("CODACOPIO", "PEDIDONOCUBIERTO WHERE CODACOPIO = " & Label10.Tag & " ") > 0 Then

                f2.lblMensaje.Text = "Esta Planilla de Acopio contiene productos no cubiertos con el stock, desea continuar ?"
                f2.ShowDialog()
                If (f2.DialogResult = DialogResult.No) Then
                    f2.Dispose()
                    Exit Sub
                End If
            End If
        Else

            If detNoCubierto.Rows.Count > 0 Then
                f2.lblMensaje.Text = "Esta Planilla de Acopio contiene productos no cubiertos con el stock, desea continuar ?"
                f2.ShowDialog()
                If (f2.DialogResult = DialogResult.No) Then
                    f2.Dispose()
                    Exit Sub
                End If
            End If

        End If


        f2.lblMensaje.Text = "Está seguro de realizar este proceso?"
        f2.ShowDialog()

        If (f2.DialogResult = DialogResult.Yes) Then


            If Button1.Text = "&Grabar" Then
                If SentAcopio.InsertarAcopio(TextBox4.Tag, TextBox2.Tag, principal.IpMaquina, _
                                             TextBox7.Tag, Fecha1.Text, detConci, RTrim(TextBox4.Text), _
                                             UsuCodigo, EmpCodigo, TextBox8.Tag, detNoCubierto) Then
                    Mensaje("Proceso realizado correctamente")
                    ' Reloads the pending list with the same condicion; the reset below clears it
                    ' again through Nuevo.
                    AsignarDataBindsGrilla()
                Else
                    Mensaje("El proceso no se ha realizado")

                End If

            End If

            If Button1.Text = "&GrabarMod." Then
                If SentAcopio.ModificarAcopio(Label10.Tag, detConci, UsuCodigo, EmpCodigo, Label10.Text, TextBox4.Tag, Fecha1.Text, detNoCubierto) Then
                    Mensaje("Proceso realizado correctamente")
                    AsignarDataBindsGrilla()
                Else
                    Mensaje("El proceso no se ha realizado")

                End If
            End If


        Else
            Button1.Focus()
            f2.Dispose()
            Exit Sub
        End If
        ' HabilitarBotones followed by Nuevo ends with the edit buttons, because Nuevo calls
        ' DeshabilitarBotones. CargarDatos makes the next navigation reload the list, including
        ' this acopio.
        f2.Dispose()
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        Nuevo()

    End Sub

    ''' <summary>
    ''' Same steps as Cancelar.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox("¿Desea cancelar la operación actual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Acopio") = MsgBoxResult.No Then Exit Sub

        Limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()

    End Sub


    ''' <summary>
    ''' Removes every binding AsignarDataBinds adds, including Label10's Tag binding to dtCodigo, so
    ''' the next copy can add them again.
    ''' </summary>
    Sub LimpiarDatabinds()
        TextBox7.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        Label12.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label15.DataBindings.Clear()


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Opens the acopio search over ACOPIO joined to comprobante, vendedor and sucursal, limited to
    ''' acopios of the session sucursal or of sucursales whose CODSUCURSALPERTENECE is the session
    ''' sucursal. Each result shows as 'comprobante - number'. When one is chosen, its key goes to
    ''' Label10.Tag, the record is copied into the form and the list is flagged for reload.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla("ACOPIO A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE  INNER JOIN VENDEDOR V ON V.CODVENDEDOR = A.CODVENDEDOR JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(A.NUMACOPIO)", "A.CODACOPIO", "A.NUMACOPIO", "Buscar Acopio", "(A.CODSUCURSAL = " & SucCodigo & " OR S.CODSUCURSALPERTENECE = " & SucCodigo & " ) AND A.CODEMPRESA = ", "", "", "V.DESVENDEDOR", "Repartidor", "CONVERT(VARCHAR(10), A.FECHAACOPIO, 103)", "Fecha", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            Label10.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar()
            CargarDatos = True
        End If
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Puts the shown acopio into modify mode. It is blocked without a number or when a transfer
    ''' already references the acopio. Repartidor, sucursal and comprobante are locked, and their
    ''' validators also skip lookups in this mode. The vendedor list is loaded for filtering, and
    ''' focus goes to the date range so the pedidos can be reloaded with this acopio's key.
    ''' </summary>
    Private Sub Modificar()
        If Val(Label10.Text) = 0 Then Exit Sub
        If Principal.funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODACOPIO", Val(Label10.Tag), EmpCodigo) > 0 Then
            Mensaje("Este Acopio ya ingresó a una Remisión, no se puede modificar...")
            Exit Sub
        End If
        If MsgBox("¿Desea modificar este Acopio?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Acopio") = MsgBoxResult.No Then Exit Sub
        DeshabilitarBotones()
        Button1.Text = "&GrabarMod."
        TextBox7.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox4.ReadOnly = True
        CargarVendedores()
        TextBox6.Focus()
    End Sub


    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Sucursal keys are filtered by the shared StringCadena set. Enter goes to the comprobante
    ''' field, and '*' opens the sucursal search.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim Key_ascii As Short
        Key_ascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key_ascii)) = 0 Then
            Key_ascii = 0
        Else
            If Key_ascii = 13 Then TextBox4.Focus()
            If Key_ascii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label12.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' After the sucursal is validated, insert mode reloads the vendedor list for the new branch.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim Resultado As String
        Resultado = Principal.funcion.validacion_codigo_tabla_dependiente(Button1, TextBox2, Label12, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)
        Mensaje(Resultado)
        If TextBox2.Text <> "" And Button1.Text = "&Grabar" Then
            CargarVendedores()
        End If
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Filters the grid to the vendedor of the selected list item, doubling quotes for the
    ''' RowFilter syntax; for example, an item A'B becomes VENDEDOR = 'A''B'. It reads SelectedItem
    ''' rather than the item being checked, and it replaces any ACOPIO-only filter set by
    ''' FlatCheckBox1.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        Dim codvendedor_tmp As String
        codvendedor_tmp = CheckedListBox1.SelectedItem
        detConci.DefaultView.RowFilter = "VENDEDOR = '" & Replace(codvendedor_tmp, "'", "''") & "'"


    End Sub

    ''' <summary>
    ''' Makes the list single-choice: every item is unchecked and only the selected one is checked.
    ''' Each SetItemChecked raises ItemCheck again, which reapplies the same filter.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim index As Integer
        Dim x As Integer

        ' Almacenar el índice seleccionado en la variable.  
        index = CheckedListBox1.SelectedIndex
        ' Bucle a través de todos los elementos en el cuadro de lista.  
        For x = 0 To CheckedListBox1.Items.Count - 1
            ' Deseleccione cada elemento, con exclusión del elemento seleccionado.  
            CheckedListBox1.SetItemChecked(x, False)
        Next x
        ' Establezca la casilla de verificación para el elemento seleccionado.  
        CheckedListBox1.SetItemChecked(index, True)

    End Sub

    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.CheckedChanged

    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged
    End Sub

    ''' <summary>
    ''' Shows only ticked pedidos, or all of them; either way it replaces a vendedor filter set from
    ''' the list.
    ''' </summary>
    Private Sub FlatCheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.Click
        If FlatCheckBox1.Checked = True Then
            detConci.DefaultView.RowFilter = "ACOPIO = True "
        Else
            detConci.DefaultView.RowFilter = ""
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter goes to 'Desde Fecha'; '*' opens the chofer search.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Key_ascii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If Key_ascii = 13 Then TextBox6.Focus()
        If Key_ascii = 42 Then
            MdBuscador.Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label15.Text = principal.funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            Key_ascii = 0
        End If
        If Key_ascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
    End Sub

    ''' <summary>
    ''' A chofer is mandatory. In insert mode the number is resolved to CODCHOFER, and 0 is treated
    ''' as not found.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text.Trim.Length = 0 Then
            Mensaje("Especifique Chofer...")
            TextBox8.Focus()
            Label15.Text = ""
        Else
            If Button1.Text = "&Grabar" Then

                TextBox8.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox8.Text, EmpCodigo)
                If TextBox8.Tag = 0 Then
                    Mensaje("Codigo no existe...")
                    TextBox8.Text = ""
                    TextBox8.Focus()
                    Label15.Text = ""
                Else
                    Label15.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox8.Text, EmpCodigo)

                End If
            End If
        End If
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Checks each product line of a pedido against the stock of that product in the sucursal in
    ''' TextBox2.Tag. When STOCKNEGATIVO is 0, a stock of 0 is reported as no existence, and that
    ''' includes having no stock row, which leaves existencia at 0; a requested quantity above the
    ''' stock is reported as insufficient. Any other STOCKNEGATIVO value reports nothing. Reported
    ''' lines go to MakeDataSetNoCubierto. Example: 10 requested with 4 in stock gives the
    ''' insufficient message.
    ''' </summary>
    Private Sub verificarStockPedidos(ByVal codpedido As Long)
        Dim dtta As DataTable = SentPedidos.RecorrerDetalle(codpedido)
        Dim lin As Integer
        Dim existencia, cantidadpedido As Decimal
        Dim codproducto As Long
        Dim observacion As String
        For lin = 0 To dtta.Rows.Count - 1
            codproducto = dtta.Rows(lin).Item("CODPRODUCTO")
            cantidadpedido = dtta.Rows(lin).Item("CANTIDADPEDIDO")
            dr = SentAcopio.Producto_Sucursal(codproducto, TextBox2.Tag)
            observacion = ""
            existencia = 0
            ' If several rows come back, each overwrites existencia, so the quantity from the last
            ' row is the one used.
            While dr.Read
                existencia = dr.Item("cantidad")
                If existencia = 0 And STOCKNEGATIVO = 0 Then
                    observacion = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                Else
                    If cantidadpedido > existencia And STOCKNEGATIVO = 0 Then
                        observacion = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                    End If
                End If
            End While
            dr.Close()
            ' The check is repeated after the reader closes, so a product with no stock row, where
            ' the loop never ran, is still reported.
            If existencia = 0 And STOCKNEGATIVO = 0 Then
                observacion = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
            Else
                If cantidadpedido > existencia And STOCKNEGATIVO = 0 Then
                    observacion = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                End If
            End If
            If observacion.Trim.Length > 0 Then
                MakeDataSetNoCubierto(codpedido, observacion, existencia, codproducto, cantidadpedido)
            End If
        Next lin

    End Sub

    ''' <summary>
    ''' Records one shortage line and replaces any earlier line for the same product and pedido, so
    ''' ticking a pedido again does not duplicate it. The new row starts unattended: acopio 0,
    ''' attended 0, pending equal to the requested quantity, estado 0, dated from Fecha1. Quantities
    ''' are stored as text because those columns are strings.
    ''' </summary>
    Private Sub MakeDataSetNoCubierto(ByVal campo_clave As String, ByVal observacion As String, ByVal cantidadStock As Decimal, ByVal codproducto As Long, ByVal cantidadpedido As Decimal)
        Dim filas, fila2, lin As Long

        detNoCubierto.DefaultView.RowFilter = "CodProducto = " & codproducto & " and CodPedido = " & campo_clave & " "
        fila2 = detNoCubierto.DefaultView.Count - 1
        ' Deletes through the filtered view. After each delete both the index and the bound step
        ' back, so the loop keeps deleting position 0. Example: two matching rows give fila2 = 1;
        ' the first pass deletes one (fila2 becomes 0), the second deletes the other (fila2
        ' becomes -1), and the next pass exits because 0 > -1.
        For filas = 0 To fila2
            If filas > fila2 Then
                Exit For
            End If
            detNoCubierto.DefaultView.Delete(filas)
            fila2 -= 1
            filas -= 1
        Next filas
        detNoCubierto.DefaultView.RowFilter = ""
        ' The row is added first and then filled at index Count - 1, so it must be the last row
        ' while it is filled.
        filas = detNoCubierto.Rows.Count + 1
        Dim newRow1 As DataRow = detNoCubierto.NewRow
        detNoCubierto.Rows.Add(newRow1)
        detNoCubierto.Rows(filas - 1)("codproducto") = codproducto
        detNoCubierto.Rows(filas - 1)("codacopio") = 0
        detNoCubierto.Rows(filas - 1)("codpedido") = campo_clave

        detNoCubierto.Rows(filas - 1)("cantidadsolicitada") = cantidadpedido
        detNoCubierto.Rows(filas - 1)("cantidadsistema") = cantidadStock
        detNoCubierto.Rows(filas - 1)("cantidadatendida") = 0
        detNoCubierto.Rows(filas - 1)("cantidadpendiente") = cantidadpedido
        detNoCubierto.Rows(filas - 1)("fecha") = Fecha1.Text
        detNoCubierto.Rows(filas - 1)("estado") = 0
        detNoCubierto.Rows(filas - 1)("observacion") = observacion

    End Sub

    ''' <summary>
    ''' Removes every shortage line of one pedido. Select returns an array, so removing rows while
    ''' looping over it does not disturb the loop. The code enters the filter as text and is
    ''' compared with the Int64 CodPedido column.
    ''' </summary>
    Private Sub QuitarNoCubiertos(ByVal codpedido As String)
        Dim filaNc As DataRow
        For Each filaNc In detNoCubierto.Select("CodPedido = " & codpedido)
            detNoCubierto.Rows.Remove(filaNc)
        Next
    End Sub

    ''' <summary>
    ''' Replaces detNoCubierto with a new empty table on each call; MakeDataSetNoCubierto fills
    ''' every column except Lin.
    ''' </summary>
    Private Sub MakeTableNoCubierto()
        detNoCubierto = New DataTable("detnocubierto")
        Dim codigolinea As New DataColumn("Lin", GetType(System.Int64))
        Dim codproducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim codcon As New DataColumn("CodAcopio", GetType(System.Int64))
        Dim campo_clave As New DataColumn("CodPedido", GetType(System.Int64))
        Dim cantsolicitada As New DataColumn("CantidadSolicitada", GetType(System.String))
        Dim cantsistema As New DataColumn("CantidadSistema", GetType(System.String))
        Dim cantatendida As New DataColumn("CantidadAtendida", GetType(System.String))
        Dim cantpendiente As New DataColumn("CantidadPendiente", GetType(System.String))
        Dim Fecha As New DataColumn("Fecha", GetType(System.String))
        Dim estado As New DataColumn("Estado", GetType(System.String))
        Dim observacion As New DataColumn("Observacion", GetType(System.String))

        detNoCubierto.Columns.Add(codigolinea)
        detNoCubierto.Columns.Add(codproducto)
        detNoCubierto.Columns.Add(codcon)
        detNoCubierto.Columns.Add(campo_clave)
        detNoCubierto.Columns.Add(cantsolicitada)
        detNoCubierto.Columns.Add(cantsistema)
        detNoCubierto.Columns.Add(cantatendida)
        detNoCubierto.Columns.Add(cantpendiente)
        detNoCubierto.Columns.Add(Fecha)
        detNoCubierto.Columns.Add(estado)
        detNoCubierto.Columns.Add(observacion)

    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ImprimePantallaNoCubiertos()

    End Sub

    ''' <summary>
    ''' Opens the Crystal Reports viewer, maximized and without the group tree, on the
    ''' uncovered-products report for the acopio key in Label10.Tag. The report data comes from
    ''' informe.ImpNoCubiertos, which is given only that key and not detNoCubierto.
    ''' </summary>
    Private Sub ImprimePantallaNoCubiertos()
        Ver = New VerInformes
        reporte = New Reportes.ImpNoCubiertos
        Dim conCotizacion As Integer = 1
        reporte.SetDataSource(informe.ImpNoCubiertos(Label10.Tag))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized

        Ver.Show()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
