' Lets the user browse the current company's purchase orders, view each order's header and line
' items, and authorize or reject an order that is still pending. VerificarDatos loads the list of
' order codes into dsRecorrer, and does so only while CargarDatos is True. The navigation methods
' move the binding position, and AsignarDataBinds then copies the current code into TextBox1. It
' loads that order's header into dsMoverAutorizacion, binds it for a moment, and removes the
' bindings so the values stay behind as plain text. CargarDetalle then rebuilds detOrdenCompra
' from a data reader and shows it in the grid. The search dialogs and the accept and reject
' buttons reuse the same loading path. Window state and gradient colours are read from and written
' back to an XML file in the program folder.
Option Compare Text
Imports system.Data.SqlClient
Imports System.Reflection
Namespace stock
Partial Public Class AutorizacionOrden
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared helper objects for lookups, formatting and the order, authorization, VAT and detail
    ''' queries; every database call on this form goes through one of them.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas()
    Dim sentAutorizacion As New SentAutorizacion.Autorizacion
    Dim sentOrdenCompra As New SentOrdenCompra.OrdenCompra
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc
    ''' <summary>
    ''' Holds the detOrdenCompra table that the grid shows; CargarDetalle replaces it with a new
    ''' DataSet on each load, and MakeDataSet adds the table back to it.
    ''' </summary>
    Dim myDataSet = New DataSet("myDataSet")
    Dim myDataSet2 = New DataSet("myDataSet2")
    ''' <summary>
    ''' Line items of the order on screen; MakeTable rebuilds it on every load, so rows never carry
    ''' over from one order to the next.
    ''' </summary>
    Dim detOrdenCompra As New DataTable("detOrdenCompra")
    Dim detPrecio As New DataTable
    ''' <summary>
    ''' Code picked by buscar_tabla; the value "0" means nothing was picked, and callers compare
    ''' against that string after the dialog closes.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' One-based row number that MakeDataSet overwrites when EstadoDetalle is 2; MakeDataSet resets
    ''' both fields to 0 afterwards.
    ''' </summary>
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' When True, the next VerificarDatos reloads the navigation list; searches set it again so
    ''' navigation after a search starts from a fresh list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Navigation list of order codes, as a data set with one table named Table; the form's
    ''' BindingContext position over it selects the current order.
    ''' </summary>
    Dim dsRecorrer As New dataset
    ''' <summary>
    ''' Header of the current order, reloaded from the code in TextBox1 each time a record is shown.
    ''' </summary>
    Dim dsMoverAutorizacion As New dataset
    ''' <summary>
    ''' Detail reader, opened in CargarDetalle and closed in its Finally block.
    ''' </summary>
    Dim dr As SqlDataReader
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim tipoPrecio As Integer = 1
    Dim precioventalista As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim fechaPV As String
    ''' <summary>
    ''' Raw decimals flag of the order currency, and the number of decimals that DecimalMoneda
    ''' derives from it for the amount controls.
    ''' </summary>
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim Estado As Integer
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detOrdenCompra2 As New DataTable
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    Dim txtPrecio As New TxtMoneda.TxtMoneda
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Only builds the designer controls; styling, captions, configuration and the first record are
    ''' all handled in the Load handler.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' Styles the direct children of elControl by the short name of their type and hooks
    ''' Escape-to-close on each of them. It does not descend into nested containers, which is why
    ''' Load calls it again for each group box. Sizes are the shared TAMANO values plus 0.25 points,
    ''' and colours are the shared CONCOLOR values split into red, green and blue by the helper.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim obj As New Funcion.Funcion
        Dim TamanoLetraContenido As Single = CType(Principal.TAMANO1 + 0.25, Single)
        Dim TamanoLetraTitulo As Single = CType(Principal.TAMANO2 + 0.25, Single)
        Dim TamanoLetraBoton As Single = CType(Principal.TAMANO3 + 0.25, Single)
        Dim TamanoLetraGroup As Single = CType(Principal.TAMANO4 + 0.25, Single)
        ' Every child gets the Escape handler, whatever its type, so Escape closes the form from
        ' any focused control in this container.
        For Each c As Control In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir
            ' Under Option Compare Text these name tests ignore case, but they still need the
            ' exact short type name; a derived control with a different name gets no style.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "TxtMoneda" Or c.GetType.Name = "DataGrid" Or c.GetType.Name = "GroupBox" Then
                'las fuentes de los textbox van con el tamaño de la letra intermedio
                c.Font = New Font("Microsoft Sans Serif", TamanoLetraContenido, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CType(obj.ColorRed(Principal.CONCOLOR1), Byte), CType(obj.ColorGreen(Principal.CONCOLOR1), Byte), CType(obj.ColorBlue(Principal.CONCOLOR1), Byte))
            End If
            ' Labels and panels use the title size and the second colour, so they stand apart from
            ' the input fields.
            If c.GetType.Name = "Label" Or c.GetType.Name = "Panel" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoLetraTitulo, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CType(obj.ColorRed(Principal.CONCOLOR2), Byte), CType(obj.ColorGreen(Principal.CONCOLOR2), Byte), CType(obj.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            If c.GetType.Name = "CheckBox" Or c.GetType.Name = "FlatCheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoLetraContenido, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CType(obj.ColorRed(Principal.CONCOLOR4), Byte), CType(obj.ColorGreen(Principal.CONCOLOR4), Byte), CType(obj.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoLetraBoton, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = System.Drawing.Color.FromArgb(CType(obj.ColorRed(Principal.CONCOLOR3), Byte), CType(obj.ColorGreen(Principal.CONCOLOR3), Byte), CType(obj.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Asc of the typed character is compared with the Escape key code, 27, so only the Escape
    ''' character closes the form; closing also runs the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim sub_codigo As Short = Asc(e.KeyChar)
        If sub_codigo = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The string "0" is treated as "nothing to report", so callers can pass a validation result
    ''' straight in and get a popup only when there is real text; the popup uses the form title and
    ''' hides itself.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = Me.Text
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Refresh repaints the gradient at once, and the colour names are kept in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ' Override the OnPaintBackground method.
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Paints the whole client area as a diagonal gradient from TopLeftColor to
        ' BottomRightColor. Any exception while building or filling is ignored, which leaves the
        ' background unpainted for that pass, and the brush is disposed either way.
        Dim br As Drawing.Brush = Nothing
        Try
            br = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the header fields and detaches the grid. Setting TextBox8 to 0 fires its TextChanged
    ''' handler, which maps no text for 0, and Label6 is then cleared explicitly.
    ''' </summary>
    Public Sub limpiar()
        TextBox17.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox14.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda26.Text = ""
        TxtMoneda12.Text = ""
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detOrdenCompra.Rows.Clear()
        TextBox8.Text = 0
        Estado = 0
        Label19.Text = ""
        Label20.Text = ""
        Label31.Text = ""
        Label7.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label11.Text = ""
    End Sub
    ''' <summary>
    ''' Clears the staging controls that CargarDetalle fills for one reader row before MakeDataSet
    ''' copies them into the table.
    ''' </summary>
    Private Sub limpiarDetalle()
        TextBox9.Text = ""
        TextBox9.Tag = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
    End Sub
    ''' <summary>
    ''' Removing the bindings leaves the last pushed values in the controls as plain text, so later
    ''' changes to the source data sets no longer reach the screen.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' TextBox1 is cleared too, which freezes the current order code; CargarDetalle and the accept
    ''' and reject buttons read that code.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label11.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Sets the captions, makes the cost field read-only, and hides the controls that carry
    ''' internal values: the order code, the state code, and the per-product rate, last cost and VAT
    ''' staging fields.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Cliente"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Orden Nro."
        Label4.Text = "Fecha de Orden"
        Label18.Text = "Total Factura"
        Label13.Text = "Fecha Autorización"
        Label33.Text = "Total Cantidad"
        GroupBox2.Text = "Cotizado en :"
        GroupBox4.Text = "Tipo de Transporte"
        GroupBox7.Text = "Estado"
        Label32.Text = "Sucursal"
        GroupBox6.Text = "Tipo Cambio"
        GroupBox8.Text = "Plazo de Entrega"
        TxtMoneda4.ReadOnly = True
        TextBox1.Visible = False
        TextBox8.Visible = False
        TextBox13.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
    End Sub
    ''' <summary>
    ''' Builds the authorization date as a two-digit day, a two-digit month and a four-digit year
    ''' joined by literal slashes, so the separator does not depend on regional settings.
    ''' </summary>
    Private Function funFecha() As String

        Dim dia As String
        Dim mes As String
        Dim ano As String
        dia = Format(Now, "dd")
        mes = Format(Now, "MM")
        ano = Format(Now, "yyyy")
        funFecha = dia & "/" & mes & "/" & ano
    End Function

    ''' <summary>
    ''' cmdPrimero.Enabled doubles as the mode flag for date validation, for grid scrolling and for
    ''' the branch validation helper, so enabling navigation also changes how those behave.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdBuscaCod.Visible = True
    End Sub

    ''' <summary>
    ''' Unlike HabilitarBotones, this also disables cmdBuscar, and the code search button stays
    ''' visible in both modes.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdBuscaCod.Visible = True

    End Sub

    ''' <summary>
    ''' The order matters: controls are styled before captions and clearing, CargarDatos is set so
    ''' that VerificarDatos really loads, and the saved window state and colours are applied before
    ''' the first record is shown.
    ''' </summary>
    Private Sub AutorizacionOrden_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox4)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox3)
        HabilitarBotones()
        Texto()
        limpiar()
        CargarDatos = True
        Configuraciones()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Creates a fresh table on each call, so the previous grid source is never refilled. Quantity,
    ''' cost, VAT and total are stored as strings and only converted when MakeTotales sums them.
    ''' </summary>
    Private Sub MakeTable()
        'Un DataTable para Ingreso
        detOrdenCompra = New DataTable("detOrdenCompra")
        ' Instanciación de las Columnas 
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim Codproducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Costo As New DataColumn("Costo", GetType(String))
        Dim Poriva As New DataColumn("Poriva", GetType(String))
        Dim Total As New DataColumn("Total", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Short))
        Dim codmoneda As New DataColumn("CodMoneda", GetType(Long))

        ' Agregando las Columnas a detOrdenCompra
        detOrdenCompra.Columns.Add(Lin)
        detOrdenCompra.Columns.Add(Codigo)
        detOrdenCompra.Columns.Add(Descripcion)
        detOrdenCompra.Columns.Add(Eliminado)
        detOrdenCompra.Columns.Add(Codproducto)
        detOrdenCompra.Columns.Add(Cantidad)
        detOrdenCompra.Columns.Add(Costo)
        detOrdenCompra.Columns.Add(Poriva)
        detOrdenCompra.Columns.Add(Total)
        detOrdenCompra.Columns.Add(codmoneda)

    End Sub

    ''' <summary>
    ''' Adds detOrdenCompra to myDataSet on first use. It then either edits row Linea-1, when
    ''' EstadoDetalle is 2, or appends a row built from the staging controls. Product and currency
    ''' codes are looked up by the barcode in TextBox9, and the totals are always recomputed
    ''' afterwards.
    ''' </summary>
    Private Sub MakeDataSet()


        If myDataSet.Tables.Contains("detOrdenCompra") = False Then
            myDataSet.Tables.Add(detOrdenCompra)
        End If
        If EstadoDetalle = 2 Then
            ' Linea is one-based, so Linea = 3 edits the row at index 2; this path does not touch
            ' Cantidad, Poriva or Total.
            detOrdenCompra.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(Linea - 1).Item("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(Linea - 1).Item("Eliminado") = 0
            detOrdenCompra.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detOrdenCompra.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim nu As Integer
            Dim myNewRow As DataRow
            ' The new line number is one more than the current count, so with 3 rows the new row
            ' gets Lin 4 and sits at index 3, which the following assignments address directly.
            nu = detOrdenCompra.Rows.Count + 1
            myNewRow = detOrdenCompra.NewRow()
            myNewRow("Lin") = nu
            detOrdenCompra.Rows.Add(myNewRow)
            detOrdenCompra.Rows(nu - 1).Item("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(nu - 1).Item("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(nu - 1).Item("Cantidad") = TxtMoneda3.Text
            detOrdenCompra.Rows(nu - 1).Item("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(nu - 1).Item("Poriva") = TxtMoneda19.Text
            detOrdenCompra.Rows(nu - 1).Item("Total") = TxtMoneda5.Text
            detOrdenCompra.Rows(nu - 1).Item("Eliminado") = 0
            detOrdenCompra.Rows(nu - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detOrdenCompra.Rows(nu - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)

        End If
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Sums quantity times cost and quantity alone over every row. For example, rows (2, 10.50) and
    ''' (3, 4) give a subtotal of 2 × 10.50 + 3 × 4 = 33 and a total quantity of 5. The string cells
    ''' are converted to Decimal implicitly.
    ''' </summary>
    Private Sub MakeTotales()
        Dim subtotal As Decimal
        Dim cantidad As Decimal
        Dim costo As Decimal
        Dim supercantidad As Decimal
        For fila As Integer = 1 To detOrdenCompra.Rows.Count
            costo = detOrdenCompra.Rows(fila - 1).Item("COSTO")
            cantidad = detOrdenCompra.Rows(fila - 1).Item("CANTIDAD")
            supercantidad += cantidad
            subtotal += (cantidad * costo)
        Next

        ' Both totals are passed through TextoSQL, the same way as the other amount controls on
        ' the form.
        TxtMoneda12.Text = subtotal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda26.Text = supercantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
    End Sub
    ''' <summary>
    ''' The style's MappingName must equal the table name "detOrdenCompra" or the grid ignores it.
    ''' Columns without a style here, such as Eliminado, CodProducto, Poriva and CodMoneda, stay
    ''' hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "detOrdenCompra"
        myTableStyle.AlternatingBackColor = Color.LightGray

        Dim myStyleColumn As New DataGridTextBoxColumn

        myStyleColumn.MappingName = "Lin"
        myStyleColumn.HeaderText = ""
        myStyleColumn.Width = 30

        myTableStyle.GridColumnStyles.Add(myStyleColumn)

        myStyleColumn = New DataGridTextBoxColumn
        myStyleColumn.MappingName = "Codigo"
        myStyleColumn.HeaderText = "Codigo"
        myStyleColumn.Width = 80

        myTableStyle.GridColumnStyles.Add(myStyleColumn)

        myStyleColumn = New DataGridTextBoxColumn

        myStyleColumn.MappingName = "Descripcion"
        myStyleColumn.HeaderText = "Descripción"
        myStyleColumn.Width = 250

        myTableStyle.GridColumnStyles.Add(myStyleColumn)


        myStyleColumn = New DataGridTextBoxColumn

        myStyleColumn.MappingName = "Cantidad"
        myStyleColumn.HeaderText = "Cantidad"
        myStyleColumn.Width = 70
        myTableStyle.GridColumnStyles.Add(myStyleColumn)

        myStyleColumn = New DataGridTextBoxColumn
        myStyleColumn.MappingName = "Costo"
        myStyleColumn.HeaderText = "Costo"
        myStyleColumn.Width = 70

        myTableStyle.GridColumnStyles.Add(myStyleColumn)

        myStyleColumn = New DataGridTextBoxColumn

        myStyleColumn.MappingName = "Total"
        myStyleColumn.HeaderText = "Total"
        myStyleColumn.Width = 128


        myTableStyle.GridColumnStyles.Add(myStyleColumn)

        myTableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen

        ' The grid is read-only; line items are only shown here, never edited.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myTableStyle)
    End Sub
    ''' <summary>
    ''' Each navigation method first calls VerificarDatos, so a list flagged for reload is fetched
    ''' before the position moves. The position setter keeps the value within 0 to Count-1, so
    ''' Anterior on the first record and Siguiente on the last stay where they are.
    ''' </summary>
    Public Sub Primero()

        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub


    Public Sub Siguiente()

        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Position + 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Anterior()

        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Position - 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub Ultimo()

        VerificarDatos()
        ' Count-1 is the index of the last order in the list.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    ''' <summary>
    ''' Replaces dsRecorrer with a new data set, so the form gets a new currency manager for it,
    ''' starting at position 0, and that record is shown at once. The flag is cleared so later moves
    ''' reuse the list.
    ''' </summary>
    Public Sub VerificarDatos()

        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = ComoTabla(sentOrdenCompra.DsRecorrerCodigo(Principal.EmpCodigo))
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' Binding TextBox1 pushes the code of the current navigation row into it. That code fetches
    ''' the header, whose bindings push its first row into the header controls. DecimalMoneda runs
    ''' while Label7.Tag holds the order currency, and all bindings are then removed. Finally the
    ''' amounts are normalized and the line items reloaded for the same code.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        'Asigna los datos de la consulta
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codOrdencompra"))
        ' The previous header set is released before it is replaced.
        dsMoverAutorizacion.Dispose()
        dsMoverAutorizacion.Clear()
        dsMoverAutorizacion = ComoTabla(sentOrdenCompra.DsRecorrerDescripcion(Val(TextBox1.Text.Trim)))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMORDENCOMPRA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAOrden"))
        Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
        TxtMoneda1.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))
        Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODTRANSPORTE"))
        Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESTRANSPORTE"))
        Label11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PLAZO"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
        TextBox14.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAAUTORIZACION"))
        DecimalMoneda()
        ' From here on the controls hold plain values, and TextBox1 keeps the code of the order on
        ' screen.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        CargarDetalle()

    End Sub
    ''' <summary>
    ''' Does the same header load as AsignarDataBinds, but without rebinding TextBox1: the header is
    ''' fetched for the code already in TextBox1, so callers set TextBox1 first. Searches and the
    ''' accept and reject buttons use it to redisplay a specific order.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        dsMoverAutorizacion.Dispose()
        dsMoverAutorizacion.Clear()
        dsMoverAutorizacion = ComoTabla(sentOrdenCompra.DsRecorrerDescripcion(Val(TextBox1.Text.Trim)))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMOrdenCOMPRA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAORDEN"))
        Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
        TxtMoneda1.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))
        Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODTRANSPORTE"))
        Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESTRANSPORTE"))
        Label11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PLAZO"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
        TextBox14.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAAUTORIZACION"))
        DecimalMoneda()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        CargarDetalle()
    End Sub
    Private Sub limpiar_auxiliar()

        TxtMoneda15.Text = ""
    End Sub
    ''' <summary>
    ''' Reads the detail rows of the order in TextBox1. Each row goes through the staging controls:
    ''' barcode, name, quantity and cost, a line total of quantity times cost (4 × 2.5 = 10), the
    ''' product currency in TextBox10.Tag, last cost and VAT. MakeDataSet then copies the controls
    ''' into the table, and limpiarDetalle clears them for the next row.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        Dim aux As Decimal
        Dim aux1 As Decimal

        myDataSet = New DataSet
        dr = sentOrdenCompra.drDetalle(Val(TextBox1.Text))

        MakeTable()
        Try


            Do While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")


                TxtMoneda3.TextoSQL((dr("CANTIDAD")))
                ' The factors are read back from the formatted controls, so the line total uses
                ' the values as they are displayed.
                aux = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("COSTO"))
                aux1 = TxtMoneda4.Text
                TxtMoneda5.TextoSQL(aux * aux1)

                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("ULTIMOCOSTO"))
                TxtMoneda19.TextoSQL(dr("PORCENTAJEIVA"))
                ' Decimals and rate follow the product's own currency, so they must be set after
                ' TextBox10.Tag has been filled for this row.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            Loop
        Finally
            ' The reader is closed and the grid styled even if reading fails part way.
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows present, the last one is selected; indices are zero-based, so with 5
                ' rows the selected cell is row 4, column 0. An empty order leaves the grid with
                ' no source and no style.
                If detOrdenCompra.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")
                    Dim indice As Integer = detOrdenCompra.Rows.Count - 1
                    Dim celda As New DataGridCell(indice, 0)
                    dgDetalle.CurrentCell = celda
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Gets the product currency's rate for the order date in TextBox5. Binding and then clearing
    ''' copies Cotizacion1Venta from the result's first row into TxtMoneda15 as plain text.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As DataSet = New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, CType(TextBox10.Tag, Long), TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Gives the exchange rate field the shared number of decimals when the helper reports True for
    ''' the company, and none otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        Dim x As Boolean
        x = sentFuncion.DecimalPrincipal(Principal.EmpCodigo)
        If x = True Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' The currency's DECIMALES value is converted to Boolean, so any non-zero value gives the
    ''' shared decimal count to the rate and last-cost fields, and zero gives whole numbers.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        Dim x As Boolean
        x = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True)
        If x = True Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Ultimo()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim codigo_caracter As Short = Asc(e.KeyChar)
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

    End Sub

    ''' <summary>
    ''' Enter moves focus on to the date, and a character code of 0 is swallowed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim codigo_caracter As Short = Asc(e.KeyChar)
        If codigo_caracter = System.Windows.Forms.Keys.Enter Then
            TextBox5.Focus()
        End If
        If codigo_caracter = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim codigo_caracter As Short = Asc(e.KeyChar)
        If codigo_caracter = System.Windows.Forms.Keys.Enter Then
        End If

        If codigo_caracter = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


        Dim codigo_caracter As Short = Asc(e.KeyChar)

    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim codigo_caracter As Short = Asc(e.KeyChar)
        If codigo_caracter = System.Windows.Forms.Keys.Enter Then

            TxtMoneda3.Focus()
        End If

        If codigo_caracter = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Up and Down arrows step between the detail fields without using Tab.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim codigo_caracter As Short = Asc(e.KeyChar)


        If codigo_caracter = System.Windows.Forms.Keys.Enter Then
            TxtMoneda5.Focus()
        End If

        If codigo_caracter = 0 Then e.Handled = True

    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The order currency in Label7.Tag decides the decimals: 0 in its DECIMALES column gives whole
    ''' numbers, and anything else gives the shared CANDECIMALESIMPORTE. The same count is applied
    ''' to every amount and quantity control.
    ''' </summary>
    Public Sub DecimalMoneda()

        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Label7.Tag, Principal.EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If

        TxtMoneda1.TxtMonedaDecimales = canDecimales
        TxtMoneda3.TxtMonedaDecimales = canDecimales
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda15.TxtMonedaDecimales = canDecimales
        TxtMoneda18.TxtMonedaDecimales = canDecimales
        TxtMoneda19.TxtMonedaDecimales = canDecimales
        TxtMoneda26.TxtMonedaDecimales = canDecimales
        txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk the header fields in the order branch, supplier, voucher type, order
    ''' number and date.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the date only while navigation is enabled. A date that parses is rewritten in the
    ''' standard date format, and otherwise a message is shown.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdPrimero.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) = True Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)


        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Fills the shared Principal search settings and opens the search dialog. ESTADO = 1 limits it
    ''' to pending orders, and CONVERT style 103 shows each date as dd/mm/yyyy. A confirmed choice
    ''' goes into TextBox1 and loads that order, and CargarDatos is set so the next navigation
    ''' refreshes the list.
    ''' </summary>
    Public Sub BuscarPendientes()

        Dim f As BuscarCodigo = New BuscarCodigo
        Dim obj As Funcion.Funcion = New Funcion.Funcion

        ' Assigning 0 stores the string "0", the "nothing picked" value tested after
        ' Buscar_Tabla_Ultimo.
        campo_clave_tablas = 0
        Principal.CodigoBus = "CODORDENCOMPRA"
        Principal.DescripcionBus = "(RTRIM(NUMORDENCOMPRA) + ' - ' + CASE ESTADO WHEN 1 THEN 'PENDIENTE' END)"
        Principal.NumCodigoBus = "CONVERT(VARCHAR(10), FECHAORDEN, 103)"
        Principal.NombretablaBus = "ORDENCOMPRA"
        f.sentencia_where = "ESTADO = 1 AND CODEMPRESA = "
        f.Text = "Buscar Ordenes de Compra Pendientes"
        f.ordenCodigo.Text = "Fecha"

        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim obj_prameBusqueda As parametros
            obj_prameBusqueda = f.ResultadoBusqueda
            TextBox1.Text = obj_prameBusqueda.CodBuscar

            AsignarDataBindsBuscar(CType(obj_prameBusqueda.CodBuscar, Long))
            CargarDatos = True
            CargarDetalle()
        End If
        f.Dispose()
        Buscar_Tabla_Ultimo("ORDENCOMPRA", "(RTRIM(NUMORDENCOMPRA) + ' - ' + CASE ESTADO WHEN 1 THEN 'PENDIENTE' END)", "CODORDENCOMPRA", "CONVERT(VARCHAR(10), FECHAORDEN, 103)", "Orden de compra", "ESTADO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        ' Only a value other than "0" left in campo_clave_tablas loads another order.
        If campo_clave_tablas <> "0" Then
            TextBox1.Text = campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True

            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' The dialog reports two special codes. "nothingCod" means no code was typed: the user is told
    ''' and the dialog reopens recursively. "nothing" ends quietly. Any other code loads the order
    ''' on OK and moves focus to the accept button, and any other result gets the not-found message.
    ''' </summary>
    Public Sub Buscar_codigo()
        Dim f As BuscarCod = New BuscarCod
        Dim obj As Funcion.Funcion = New Funcion.Funcion
        campo_clave_tablas = 0
        Principal.CodigoBus = "CODORDENCOMPRA"
        Principal.DescripcionBus = "NUMORDENCOMPRA"
        Principal.NumCodigoBus = "CONVERT(VARCHAR(10), FECHAORDEN, 103)"
        Principal.NombretablaBus = "ORDENCOMPRA"
        f.sentencia_where = "ESTADO = 1 AND CODEMPRESA = "
        f.Text = "Buscar código de Orden de Compra"
        f.ShowDialog()
        Dim obj_prameBusqueda As parametros
        obj_prameBusqueda = f.ResultadoBusqueda
        If obj_prameBusqueda.CodBuscar <> "nothing" And obj_prameBusqueda.CodBuscar <> "nothingCod" Then
            If f.DialogResult = Windows.Forms.DialogResult.OK Then
                TextBox1.Text = obj_prameBusqueda.CodBuscar
                AsignarDataBindsBuscar(CType(obj_prameBusqueda.CodBuscar, Long))
                CargarDatos = True
                CargarDetalle()
                cmdAceptar.Focus()
            Else
                Mensaje("No se encuentra ese código en la Base de Datos...")
            End If
        ElseIf obj_prameBusqueda.CodBuscar = "nothingCod" Then
            Mensaje("Por favor ingrese un código..")
            Buscar_codigo()
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Generic lookup dialog for any table. The chosen code ends up in campo_clave_tablas, which
    ''' stays "0" if the dialog is cancelled, and callers read the field afterwards.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim f As BuscarCodigo = New BuscarCodigo
        Dim obj As Funcion.Funcion = New Funcion.Funcion
        campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"
        f.Text = nombre_tabla
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim obj_prameBusqueda As parametros
            obj_prameBusqueda = f.ResultadoBusqueda
            campo_clave_tablas = obj_prameBusqueda.CodBuscar
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Lets through only letters (including ñ and accented vowels), digits, / &amp; # @, space,
    ''' asterisk, backspace and Enter; any other character becomes code 0 and is swallowed. Enter
    ''' moves on to the supplier. The asterisk, code 42, opens the branch lookup, fills the number
    ''' and name from the chosen code, and is itself swallowed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim codigo_caracter As Short = Asc(e.KeyChar)
        Dim caracteres_permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + ChrW(Keys.Back) + ChrW(Keys.Return) + " *"
        If InStr(caracteres_permitidos, Chr(codigo_caracter), CompareMethod.Text) = 0 Then
            codigo_caracter = 0
        Else

            If codigo_caracter = System.Windows.Forms.Keys.Enter Then
                TextBox2.Focus()
            End If
            If codigo_caracter = 42 Then
                codigo_caracter = 0
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo, True)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo, True)
            End If
        End If
        If codigo_caracter = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks the typed branch against SUCURSAL for the company and shows whatever message the
    ''' helper returns; a result of "0" shows nothing.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdPrimero, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and scans the add entries under
    ''' configuration/Usuario. AOrden = "1" maximizes the window and any other value restores it.
    ''' The two colour keys set the gradient ends by colour name. A missing file or element raises
    ''' an exception here.
    ''' </summary>
    Public Sub Configuraciones()

        Dim objetoEjecutandose As [Assembly]
        objetoEjecutandose = [Assembly].GetExecutingAssembly()
        Dim raiz As String
        raiz = objetoEjecutandose.Location
        Dim ruta As String
        ruta = System.IO.Path.GetDirectoryName(raiz)
        Dim elArchivo As New System.IO.FileInfo(ruta + "\ElriVo.xml")
        Dim documento As New System.Xml.XmlDocument
        Dim nodoXML As System.Xml.XmlNode
        documento.Load(elArchivo.FullName)
        For Each nodoXML In documento.Item("configuration").Item("Usuario")
            If nodoXML.Name = "add" Then
                If nodoXML.Attributes.GetNamedItem("key").Value = "AOrden" Then
                    If nodoXML.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = "AutorizacionOrdenColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = "AutorizacionOrdenColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the current window state and gradient colour names back into the same entries and
    ''' saves the file. Only entries that already exist are updated; missing keys are not added.
    ''' </summary>
    Private Sub AutorizacionOrden_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objetoEjecutandose As [Assembly]
        objetoEjecutandose = [Assembly].GetExecutingAssembly()
        Dim raiz As String
        raiz = objetoEjecutandose.Location
        Dim ruta As String
        ruta = System.IO.Path.GetDirectoryName(raiz)
        Dim elArchivo As New System.IO.FileInfo(ruta + "\ElriVo.xml")
        Dim documento As New System.Xml.XmlDocument
        Dim nodoXML As System.Xml.XmlNode
        documento.Load(elArchivo.FullName)
        For Each nodoXML In documento.Item("configuration").Item("Usuario")
            If nodoXML.Name = "add" Then
                If nodoXML.Attributes.GetNamedItem("key").Value = "AOrden" Then
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        nodoXML.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoXML.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = "AutorizacionOrdenColor1" Then
                    nodoXML.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = "AutorizacionOrdenColor2" Then
                    nodoXML.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        documento.Save(elArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Scrolling the grid moves focus away from it: to TextBox9 while navigation is enabled,
    ''' otherwise to cmdPrimero.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdPrimero.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdPrimero.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Turns the state code into text: 1 pending, 2 accepted, 3 rejected. Any other value leaves
    ''' Label6 as it was.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then Label6.Text = "Pendiente de aceptación"
        If Val(TextBox8.Text.Trim) = 2 Then Label6.Text = "Aceptado"
        If Val(TextBox8.Text.Trim) = 3 Then Label6.Text = "Rechazado"
    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Only an order in state 1 can be accepted. The user must pass the AccesoAutorizado dialog,
    ''' which sets its Tag, and then have the AutorizaOrden module for the company. On success the
    ''' order is stored with state 2, that user and today's date, and the header is reloaded so that
    ''' TextBox8 and Label6 show the new state.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If TextBox8.Text <> 1 Then
            Mensaje("No puede autorizar la Orden de Compra porque se encuentra en estado " & Label6.Text)
        Else
            Dim obj As New AccesoAutorizado, acceso As Long
            obj.ShowDialog()
            If obj.Tag = True Then
                Principal.ModuloCodigo = "AutorizaOrden"
                acceso = sentFuncion.Entrar_OpciondeMenu(obj.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
                ' A result of 0 means this user has no right to the module, so nothing is written.
                If acceso = 0 Then
                    MsgBox("Acceso Denegado para Rechazar o Autorizar una Orden de Compra", MsgBoxStyle.Critical, "Control de Acceso")

                Else
                    If (sentAutorizacion.autorizaOrden(TextBox1.Text, 2, obj.TextBox1.Tag, funFecha)) = True Then
                        AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                        Mensaje("La Orden de Compra ha sido autorizada con éxito")
                    Else
                        Mensaje("ERROR: No se ha podido autorizar la Orden de Compra")
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as accepting, but it writes state 3, so a rejected order can no longer be accepted
    ''' or rejected from this form.
    ''' </summary>
    Private Sub cmdRechazar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRechazar.Click
        If TextBox8.Text <> 1 Then
            Mensaje("No puede rechazar la Orden de Compra porque se encuentra en estado " & Label6.Text)
        Else
            Dim obj As New AccesoAutorizado, acceso As Long
            obj.ShowDialog()
            If obj.Tag = True Then
                Principal.ModuloCodigo = "AutorizaOrden"
                acceso = sentFuncion.Entrar_OpciondeMenu(obj.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
                If acceso = 0 Then
                    MsgBox("Acceso Denegado para Rechazar o Autorizar una Orden de Compra", MsgBoxStyle.Critical, "Control de Acceso")

                Else
                    If (sentAutorizacion.autorizaOrden(TextBox1.Text, 3, obj.TextBox1.Tag, funFecha)) = True Then
                        AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                        Mensaje("La Orden de Compra ha sido rechazado con éxito")
                    Else
                        Mensaje("ERROR: No se ha podido rechazar la Orden de Compra")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPendientes()
    End Sub

    Private Sub cmdBuscaCod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscaCod.Click
        Buscar_codigo()
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>The order's rows as the screen binds them: a data set whose table is named Table.</summary>
    Private Shared Function ComoTabla(ByVal filas As DataTable) As DataSet
        Dim ds As New DataSet
        ' A null input gives an empty data set with no tables.
        If filas Is Nothing Then Return ds
        Dim copia As DataTable = filas.Copy
        copia.TableName = "Table"
        ds.Tables.Add(copia)
        Return ds
    End Function

End Class
End Namespace
