' Creates new product records as color-and-size variants of an existing product, reusing the base
' product's attributes and copying its sale prices onto each new record. The user enters a base
' barcode in TextBox1. On validation its product id goes into TextBox1.Tag, its price rows are
' loaded into dGdetalle and dtprecio, and Asignar copies its attributes into the form fields.
' After a color is chosen in TextBox2, checking sizes in CheckedListBox1 rebuilds a preview of the
' barcodes to be created and unchecks any that already exist; cmdGenerar then inserts one product
' per checked size plus one price per row of dtprecio. Window state and the two gradient colors
' are read from ElriVo.xml on load and written back on closing, and generation relies on the
' fields Asignar fills, so a base product must be validated first.
Option Explicit On
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports TextConta
Imports System.Xml
Imports System.IO
Imports Funcion
Imports Funcion.Cadenas
Namespace stock
Partial Public Class GeneracionProductos
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Shared helper for table lookups, descriptions, dataset loading and the permission routine
	''' used by this form.
	''' </summary>
	Dim sentFuncion As New Funcion.Funcion
	'Generaciones de Productos
	Dim sentGeneracionProductos As New SentProducto.Producto
    ''' <summary>
    ''' Loads the base product's price rows for CargarGrilla and inserts the copied prices for each
    ''' generated product.
    ''' </summary>
    Dim sentPrecioVenta As New SentPrecioVenta.PrecioVenta
    ''' <summary>
    ''' Supplies the size reader that CargarTalles uses to fill CheckedListBox1.
    ''' </summary>
    Dim sentTalle As New sentTalle.frmTalle

    ''' <summary>
    ''' Performs the product inserts in cmdGenerar_Click; the base product's row is read through the
    ''' separate sentGeneracionProductos instance.
    ''' </summary>
    Dim sentProducto As New SentProducto.Producto

    Dim ann As New Funcion.Sistema
	Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the result of the price query; its "Table" feeds both dGdetalle and dtprecio.
    ''' </summary>
    Dim ds As DataSet = New DataSet				'Precios de Venta
    ''' <summary>
    ''' Single-row result describing the base product; Asignar reads attribute fields from row 0 and
    ''' binds the description labels to it.
    ''' </summary>
    Dim DsMover As DataSet = New DataSet
    ''' <summary>
    ''' Names of the current gradient colors, updated by ColorChanged and saved to the XML file on
    ''' closing.
    ''' </summary>
    Private color1, color2 As String
    Dim da As SqlDataAdapter
	Dim ser As New BD.ABD
	Dim sql As String
	Dim dr As SqlDataReader


    ''' <summary>
    ''' Attributes of the base product, mostly filled by Asignar and passed to the product insert in
    ''' cmdGenerar_Click; numcolor, numtalle and codigobarra are replaced for each generated
    ''' variant.
    ''' </summary>
    Dim codrubro, codfamilia, codlinea As Long
    Dim numcolor, col_codempresa As String
    Dim numtalle, tal_codempresa, destalle As String
    Dim codiva, codmedida, codmoneda, monecosto As Long
    Dim codestadoproducto, cuentaMercaderia, cuentaVenta, cuentaCosto As String
    Dim coddescuento As Long
    Dim desproducto As String
    Dim codigobarra As String
    ''' <summary>
    ''' Numeric values kept as text in the base product's formatting; cmdGenerar_Click rewrites
    ''' their separators once before inserting.
    ''' </summary>
    Dim costoanterior, stockminimo, stockmaximo As String
    Dim fechaingreso As String
    Dim codigooriginal, productoactivo, ultimocosto, porcencomi As String
    Dim imagen As String
    ''' <summary>
    ''' Preview table of the barcodes that would be generated, rebuilt on each size selection
    ''' change.
    ''' </summary>
    Dim DtGenerar As DataTable
    ''' <summary>
    ''' Price rows of the base product that cmdGenerar_Click copies to every generated product; the
    ''' same table is shown in dGdetalle.
    ''' </summary>
    Dim dtprecio As DataTable

    ''' <summary>
    ''' Holds DtGenerar once it has at least one row and serves as the data source for DataGrid1.
    ''' </summary>
    Dim myDataSet = New DataSet("myDataSet")

    ''' <summary>
    ''' Per-price-row values used while copying prices in cmdGenerar_Click; Codproducto is the id of
    ''' the newly inserted variant.
    ''' </summary>
    Dim Codproducto As Long
    Dim codsucursal, codtipocliente, codprioridad As Long
    Dim PrecioVenta As String
    Dim CodProveedor As String
    ''' <summary>
    ''' Looked up in TextBox1_Validated and passed to every product insert.
    ''' </summary>
    Dim OrdenListaPrecio As String
    Dim CodProcedencia As String
    ''' <summary>
    ''' IVA coefficient passed with each copied price. It is read from the IVA table when the
    ''' product's IVA percentage is above zero, otherwise it is 1.
    ''' </summary>
    Dim CoheFiciente As Decimal
    ''' <summary>
    ''' Guards the one-time separator rewrite in cmdGenerar_Click; Asignar resets it whenever a base
    ''' product is loaded.
    ''' </summary>
    Dim valoresConvertidos As Boolean = False

    ''' <summary>
    ''' Applies the saved window state and gradient colors from ElriVo.xml, which sits in the same
    ''' folder as the executing assembly. Only "add" children of configuration/Usuario with this
    ''' form's three keys are used: a value of "1" maximizes the window and anything else leaves it
    ''' normal. Color names go through Color.FromName. No errors are caught here, so a missing file
    ''' or element surfaces as an exception in the Load handler.
    ''' </summary>
    Sub Configuraciones()
        Dim archivo As System.IO.FileInfo
        Dim archivo_configuraciones As XmlDocument
        Dim nodo As XmlNode
        Dim rutaArchivo As String
        Dim elEnsamblado As System.Reflection.Assembly
        Dim ubicacionDLL As String
        Dim connectionString As String
        Dim i As Integer
        Dim j As Integer
        elEnsamblado = System.Reflection.Assembly.GetExecutingAssembly()
        ubicacionDLL = elEnsamblado.Location
        rutaArchivo = ubicacionDLL
        rutaArchivo = System.IO.Path.GetDirectoryName(ubicacionDLL)

        archivo = New System.IO.FileInfo(rutaArchivo + "\" + "ElriVo.xml")
        archivo_configuraciones = New XmlDocument
        archivo_configuraciones.Load(archivo.FullName)

        For Each nodo In archivo_configuraciones("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "GeneracionProductos" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GeneracionProductosColor1" Then
                    TopLeftColor.Color = Color.FromName(CStr(nodo.Attributes.GetNamedItem("value").Value))
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GeneracionProductosColor2" Then
                    BottomRightColor.Color = Color.FromName(CStr(nodo.Attributes.GetNamedItem("value").Value))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks only the direct children of the given control, without recursing into containers, and
    ''' attaches Salir to each one's KeyPress so that Escape closes the form from any of them.
    ''' Controls are matched by their runtime type name. Each group gets a font 0.25 points above
    ''' the shared TAMANO value and a color built from its CONCOLOR setting through ColorRed,
    ''' ColorGreen and ColorBlue; types not named in the checks keep their designer font.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fun As New Funcion.Funcion
        Dim tam1 As Single
        Dim tam2 As Single
        Dim tam3 As Single
        Dim tam4 As Single
        Dim Cada   As Control
        tam1 = TAMANO1 + 0.25
        tam2 = TAMANO2 + 0.25
        tam3 = TAMANO3 + 0.25
        tam4 = TAMANO4 + 0.25
        For Each Cada In elControl.Controls
            AddHandler Cada.KeyPress, AddressOf Salir
            If Cada.GetType.Name = "TextBox" Or Cada.GetType.Name = "RadioButton" Or Cada.GetType.Name = "TxtConta" Or Cada.GetType.Name = "ComboBox" Or Cada.GetType.Name = "TxtMoneda" Then
                Cada.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Cada.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR1), Byte), CType(fun.ColorGreen(CONCOLOR1), Byte), CType(fun.ColorBlue(CONCOLOR1), Byte))
            End If
            If Cada.GetType.Name = "Label" Or Cada.GetType.Name = "GroupBox" Then
                Cada.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Cada.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR2), Byte), CType(fun.ColorGreen(CONCOLOR2), Byte), CType(fun.ColorBlue(CONCOLOR2), Byte))
            End If
            If Cada.GetType.Name = "CheckBox" Then
                Cada.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Cada.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR4), Byte), CType(fun.ColorGreen(CONCOLOR4), Byte), CType(fun.ColorBlue(CONCOLOR4), Byte))
            End If
            If Cada.GetType.Name = "Button" Then
                Cada.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Cada.ForeColor = Color.FromArgb(CType(fun.ColorRed(CONCOLOR3), Byte), CType(fun.ColorGreen(CONCOLOR3), Byte), CType(fun.ColorBlue(CONCOLOR3), Byte))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Repaints the gradient and records the color names that GeneracionProductos_Closing writes
    ''' back to the XML file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the plain background. LinearGradientBrush throws for a rectangle with zero width or
    ''' height, which the client area can become when the form is minimized, so errors are
    ''' swallowed. The Finally still disposes the brush if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush = Nothing
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            If lgBrush IsNot Nothing Then lgBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Attached to every direct child's KeyPress by AsignarEventos; character code 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Idle state: only a new generation can be started.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdCancelar.Enabled = False
        cmdGenerar.Enabled = False
    End Sub
    ''' <summary>
    ''' Editing state entered by Nuevo: generation and cancel become available while a new
    ''' generation cannot be started.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdCancelar.Enabled = True
        cmdGenerar.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets the input fields and both grids. Size checks are cleared one by one while the list
    ''' items stay loaded. A fresh DtGenerar is created, but the new DataSet has no tables, so
    ''' DataGrid1 and dGdetalle receive Nothing as data source and show nothing. dtprecio stays
    ''' Nothing until CargarGrilla runs again.
    ''' </summary>
    Sub Limpiar()
        Dim contador As Integer
        TextBox2.Text = ""
        Label2.Text = ""
        Label10.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Dim seleccionado As Integer = CheckedListBox1.SelectedIndex
        For contador = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(contador, False)
        Next
        MakeTableGenerar()
        DGStyle2()
        myDataSet = New DataSet("DtGenerar")
        DataGrid1.DataSource = myDataSet.tables("DtGenerar")
        DGStyle()
        ds = New DataSet
        dGdetalle.DataSource = ds.Tables("Table")
        dtprecio = ds.Tables("Table")
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions, button texts and tooltips at load time.
    ''' </summary>
    Sub texto()
        Label1.Text = "Código de Producto"
        Label2.Text = ""
        Label3.Text = "Color a generar"
        Label4.Text = "Talles a generar "
        Label5.Text = "Color "
        Label12.Text = "Talle "
        cmdNuevo.Text = "&Nuevo"
        cmdCancelar.Text = "&Cancelar"
        cmdGenerar.Text = "&Generar"
        Tool.SetToolTip(cmdNuevo, "Prepara una nueva generación de códigos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdGenerar, "Genera los registros de Productos")
        Label10.Text = ""
        Label3.Visible = True
        TextBox2.Visible = True
    End Sub
    ''' <summary>
    ''' Shows a self-hiding popup through WinPopup1; the text "0" means no message, and nothing is
    ''' shown.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar

        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    ''' <summary>
    ''' Order matters here. Handlers and fonts are attached first, state is cleared before captions
    ''' are set, the XML settings are applied, and the size list is filled once. PERMISOS runs after
    ''' HabilitarBotones so that whatever it sets on the buttons it receives is not overwritten by
    ''' the default enabling.
    ''' </summary>
    Private Sub GeneracionProductos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        TextBox1.Text = ""
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        CargarTalles()
        cmdNuevo.Focus()
        PERMISOS()
    End Sub
    ''' <summary>
    ''' Passes this module's name, system number 2, the current user and company, and the form's
    ''' buttons to the shared permission routine; cmdNuevo fills seven button positions and
    ''' cmdCancelar one. It is called again after each change of button state in Cancelar and
    ''' cmdGenerar_Click.
    ''' </summary>
    Public Sub PERMISOS()

        DesModulo = "GeneracionProducto"
        NumSistemas = 2
        sentFuncion.Otorgarpermisos_sin_reporte(DesModulo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cmdNuevo, cmdNuevo, cmdNuevo, cmdNuevo, cmdNuevo, cmdNuevo, cmdNuevo, cmdCancelar, EmpCodigo)
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It reopens the same ElriVo.xml and overwrites the values of this
    ''' form's three keys with the current window state ("1" when maximized, else "0") and the color
    ''' names held in color1 and color2. It then saves the whole document in place; keys absent from
    ''' the file are not added.
    ''' </summary>
    Private Sub GeneracionProductos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As System.IO.FileInfo
        Dim archivo_configuraciones As XmlDocument
        Dim nodo As XmlNode
        Dim rutaArchivo As String
        Dim elEnsamblado As System.Reflection.Assembly
        Dim ubicacionDLL As String
        Dim connectionString As String
        Dim i As Integer
        Dim j As Integer
        elEnsamblado = System.Reflection.Assembly.GetExecutingAssembly()
        ubicacionDLL = elEnsamblado.Location
        rutaArchivo = ubicacionDLL
        rutaArchivo = System.IO.Path.GetDirectoryName(ubicacionDLL)

        archivo = New System.IO.FileInfo(rutaArchivo + "\" + "ElriVo.xml")
        archivo_configuraciones = New XmlDocument
        archivo_configuraciones.Load(archivo.FullName)

        For Each nodo In archivo_configuraciones("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "GeneracionProductos" Then
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GeneracionProductosColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GeneracionProductosColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        archivo_configuraciones.Save(archivo.FullName)
    End Sub
    ''' <summary>
    ''' Forces a repaint so the gradient is redrawn to fit the new size.
    ''' </summary>
    Private Sub GeneracionProductos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        buscar()
    End Sub
    ''' <summary>
    ''' Enters the editing state, clears any previous data and puts the cursor on the base barcode
    ''' field.
    ''' </summary>
    Sub Nuevo()

        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Returns to the idle state and reapplies permissions after the button changes.
    ''' </summary>
    Sub Cancelar()
        HabilitarBotones()
        Limpiar()
        cmdNuevo.Focus()
        PERMISOS()
    End Sub

    ''' <summary>
    ''' Sets Campo_clave_tablas through the product search dialog, then rebinds TextBox1.Text to the
    ''' NUMCODIGO column of the row fetched for that key.
    ''' </summary>
    Sub buscar()
        Dim ds As DataSet = New DataSet
        buscar_producto()
        TextBox1.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Opens the product search over products joined with their color and size rows, each described
    ''' as "product / color / size". Campo_clave_tablas is reset to 0 first, so closing the dialog
    ''' without OK leaves 0 rather than a previous search's key.
    ''' </summary>
    Sub buscar_producto()
        Dim ventana As New BuscarProducto
        Dim fun As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO)+' / '+RTRIM(C.DESCOLOR)+' / '+RTRIM(T.DESTALLE)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"
        ventana.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.NUMTALLE = T.NUMTALLE AND P.CODEMPRESA = C.CODEMPRESA AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "

        ventana.Text = "PRODUCTOS"
        ventana.ShowDialog()
        If ventana.DialogResult = DialogResult.OK Then
            Dim parametro As New parametros
            parametro = ventana.ResultadoBusqueda
            Campo_clave_tablas = parametro.CodBuscar
        End If
        ventana.Dispose()
    End Sub
    ''' <summary>
    ''' Loads the base product whose id is in TextBox1.Tag and copies each attribute from row 0 into
    ''' the form fields that cmdGenerar_Click passes to the insert. Its only caller invokes it once
    ''' the id is known to be nonzero. Old label bindings are cleared first because adding a second
    ''' binding for the same property throws.
    ''' </summary>
    Private Sub Asignar()
        'Asignar DataBides
        Label2.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentGeneracionProductos.DsRecorrerDescripcion(TextBox1.Tag, 0, EmpCodigo)
        codrubro = DsMover.Tables("Table").Rows(0)("codrubro")
        codfamilia = DsMover.Tables("Table").Rows(0)("codfamilia")
        codlinea = DsMover.Tables("Table").Rows(0)("codlinea")
        numcolor = DsMover.Tables("Table").Rows(0)("numcolor")
        numtalle = DsMover.Tables("Table").Rows(0)("numtalle")
        codiva = DsMover.Tables("Table").Rows(0)("codiva")
        codmedida = DsMover.Tables("Table").Rows(0)("codmedida")
        monecosto = DsMover.Tables("Table").Rows(0)("codmoneda")
        codestadoproducto = DsMover.Tables("Table").Rows(0)("codestadoproducto")
        cuentaMercaderia = DsMover.Tables("Table").Rows(0)("cuentaMercaderia")
        cuentaVenta = DsMover.Tables("Table").Rows(0)("cuentaVenta")
        cuentaCosto = DsMover.Tables("Table").Rows(0)("cuentaCosto")
        coddescuento = DsMover.Tables("Table").Rows(0)("coddescuento")
        desproducto = DsMover.Tables("Table").Rows(0)("desproducto")
        codigobarra = DsMover.Tables("Table").Rows(0)("codigobarra")
        costoanterior = DsMover.Tables("Table").Rows(0)("costoanterior")
        stockminimo = DsMover.Tables("Table").Rows(0)("stockminimo")
        stockmaximo = DsMover.Tables("Table").Rows(0)("stockmaximo")
        fechaingreso = DsMover.Tables("Table").Rows(0)("fechaingreso")
        codigooriginal = DsMover.Tables("Table").Rows(0)("codigooriginal")
        productoactivo = DsMover.Tables("Table").Rows(0)("productoactivo")
        ultimocosto = DsMover.Tables("Table").Rows(0)("ultimocosto")
        porcencomi = DsMover.Tables("Table").Rows(0)("porcencomi")
        ' Marks the freshly read numeric texts as not yet reformatted, so cmdGenerar_Click
        ' converts them exactly once for this base product.
        valoresConvertidos = False

        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))
        Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCOLOR"))
        Label7.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTALLE"))

    End Sub
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()


        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentGeneracionProductos.DsRecorrerDescripcion(CLng(parametro_busqueda), 0, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codproducto"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
    End Sub
    ''' <summary>
    ''' Accepts only letters (including accented ones and ñ), digits, "/", "&amp;", "#", "@",
    ''' Backspace, Enter and "*"; any other key is swallowed through Handled. Enter moves to the
    ''' color field. "*" opens the product lookup and, when a key is chosen, puts the chosen id into
    ''' Tag and the chosen code into Text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim d As Object
        d = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & ChrW(Keys.Back) & ChrW(Keys.Enter) & ChrW(42)

        If InStr(CStr(d), Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
            If keyascii = 42 Then

                MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                End If

                ' The "*" itself is not typed into the box.
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed barcode to a product id in Tag, and the code treats 0 as "not found". It
    ''' also fetches the provider and origin from the same product and the price priority whose
    ''' ORDEN is 1. With a valid id the price grid is loaded before Asignar, so dtprecio and the
    ''' copied attributes describe the same product. An empty box clears the form instead.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If TextBox1.Text.Length > 0 Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
            CodProveedor = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
            OrdenListaPrecio = sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "ORDEN", "1", EmpCodigo)
            CodProcedencia = sentFuncion.Validar_Tabla("CODPROCEDENCIA", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)

            Dim CodigoIva As Long = sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, EmpCodigo)
            If sentFuncion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", CodigoIva, EmpCodigo) > 0 Then
                CoheFiciente = sentFuncion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", CodigoIva, EmpCodigo)
            Else

                CoheFiciente = 1
            End If

            ' Focus goes back to the box so the user corrects the code before moving on.
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
                Exit Sub
            Else
                CargarGrilla()
                Asignar()
                Exit Sub
            End If
        Else
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Stretches the last visible column so the columns fill the grid's width. It adds the
    ''' row-header width to every visible column except the last; if that total is below the client
    ''' width minus 4 (the scroll bar allowance is fixed at 0), the last column takes the remainder.
    ''' Example with all six DGStyle columns visible, a client width of 500 and a row header of 35:
    ''' 35+60+60+100+60+60 = 375 against 496, so the price column becomes 121. The style lookup
    ''' needs DGStyle to have run first.
    ''' </summary>
    Sub CalcularAncho(ByVal data_grid As System.Windows.Forms.DataGrid)
        Dim col As Integer = 0
        Dim dt As DataTable = New DataTable
        dt = CType(data_grid.DataSource, DataTable)
        col = data_grid.VisibleColumnCount
        Dim scrollbarwidth As Integer = IIf(False, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)
        Dim reswidth As Integer = data_grid.ClientSize.Width - scrollbarwidth - 4
        Dim totalwidth As Long = data_grid.TableStyles("table").RowHeaderWidth
        Dim i As Integer = 0
        While i < col - 1
            totalwidth = totalwidth + data_grid.TableStyles("Table").GridColumnStyles(i).Width
            i = i + 1
        End While
        If totalwidth < reswidth Then

            data_grid.TableStyles("table").GridColumnStyles(col - 1).Width = reswidth - totalwidth
        End If
    End Sub
    ''' <summary>
    ''' Applies the price-grid style, then loads the base product's prices using the id in
    ''' TextBox1.Tag. It shows them in dGdetalle and keeps the same table in dtprecio for copying
    ''' during generation. CalcularAncho runs last because it needs both the style and the bound
    ''' data.
    ''' </summary>
    Private Sub CargarGrilla()
        DGStyle()
        ds = sentPrecioVenta.CargarPrecio(TextBox1.Tag, 0, EmpCodigo, 1)
        dGdetalle.DataSource = ds.Tables("Table")


        dtprecio = ds.Tables("Table")
        CalcularAncho(dGdetalle)

    End Sub
    ''' <summary>
    ''' Toggles dGdetalle: showing it reloads the prices, and hiding it brings back the color field
    ''' and its captions.
    ''' </summary>
    Sub Grilla()

        If dGdetalle.Visible = True Then
            dGdetalle.Visible = False
            TextBox2.Visible = True
            Label3.Visible = True
            Label10.Visible = True
        Else
            dGdetalle.Visible = True
            CargarGrilla()
        End If

    End Sub
    ''' <summary>
    ''' Defines the price grid's style for the "Table" returned by the price query; the style
    ''' applies only when its MappingName matches that table name. Column widths total 430 before
    ''' CalcularAncho stretches the last one, and the grid is read-only.
    ''' </summary>
    Private Sub DGStyle()
        Dim HDGStyle As New DataGridTableStyle
        Dim Col As DataGridTextBoxColumn
        HDGStyle.MappingName = "Table"
        HDGStyle.AlternatingBackColor = Color.LightGray
        Col = New DataGridTextBoxColumn
        Col.MappingName = "NumSucursal"
        Col.HeaderText = "Sucursal"
        Col.Width = 60
        HDGStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "NumTipoCliente"
        Col.HeaderText = "Tipo Cliente"
        Col.Width = 60
        HDGStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "DesTipoCliente"
        Col.HeaderText = "Descripcion Tipo Cliente"
        Col.Width = 100
        HDGStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "NumMoneda"
        Col.HeaderText = "Moneda"
        Col.Width = 60
        HDGStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "NumPrioridad"
        Col.HeaderText = "Prioridad"
        Col.Width = 60
        HDGStyle.GridColumnStyles.Add(Col)
        HDGStyle.SelectionBackColor = Color.PaleGreen

        Col = New DataGridTextBoxColumn
        Col.MappingName = "PrecioVenta"
        Col.HeaderText = "Precio de Venta"
        Col.Width = 90
        HDGStyle.GridColumnStyles.Add(Col)

        HDGStyle.SelectionBackColor = Color.PaleGreen
        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(HDGStyle)
        dGdetalle.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Uses the same key filter as TextBox1_KeyPress. Enter moves to the size list. "*" opens the
    ''' color lookup; on a choice it fills the id into Tag, the code into Text and the color
    ''' description into Label10, then swallows the "*".
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim d As Object
        d = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & ChrW(Keys.Back) & ChrW(Keys.Enter) & ChrW(42)

        If InStr(CStr(d), Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                CheckedListBox1.Focus()
            End If
            If keyascii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", "Buscar Color", "", "", "", "", "", "", "", "", "", "", "")

                If Not Campo_clave_tablas = 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label10.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Campo_clave_tablas, EmpCodigo)
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Generic lookup: it fills a Buscar dialog with rows from the given table for the current
    ''' company and stores the chosen key in Campo_clave_tablas on OK.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim ventana As New Buscar
        Dim fun As New Funcion.Funcion
        ventana.Text = nombre_tabla

        ventana.Cargar_Datos(fun.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, campo_para_busqueda, nombre_tabla, EmpCodigo, 1))
        ventana.ShowDialog()
        If ventana.DialogResult = DialogResult.OK Then
            Dim parametro As New parametros
            parametro = ventana.ResultadoBusqueda
            Campo_clave_tablas = parametro.CodBuscar
        End If
        ventana.Dispose()
    End Sub
    ''' <summary>
    ''' Up and Down arrows move between the barcode field, the color field and the size list.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                CheckedListBox1.Focus()
            Case Keys.Enter
        End Select
    End Sub
    ''' <summary>
    ''' Clears the color entry, shows its caption and description label again, and puts focus on it.
    ''' </summary>
    Sub NuevoPrecio()
        TextBox2.Text = ""
        Label3.Visible = True
        Label10.Text = ""
        Label10.Visible = True
        TextBox2.Visible = True
        TextBox2.Focus()
    End Sub
    Sub GrabarPrecio()
        If TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
            Exit Sub
        End If
        Dim numpreciocoti As Long
        Mensaje("Se ha guardado correctamente el Precio")
        CargarGrilla()
        NuevoPrecio()
        HabilitarBotones()
    End Sub
    Sub EliminarPrecio()
    End Sub
    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NuevoPrecio()
    End Sub
    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EliminarPrecio()
    End Sub

    ''' <summary>
    ''' Checks that the typed color exists for the company. The description is cleared first so a
    ''' rejected code leaves no stale text, and focus is sent back so the user corrects it.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length > 0 Then
            Label10.Text = ""
            If sentFuncion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", TextBox2.Text, EmpCodigo) = False Then
                Mensaje("Codigo de Color no existe")
                TextBox2.Focus()
                Exit Sub
            End If
            Label10.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", TextBox2.Text, EmpCodigo)
        End If
    End Sub
    ''' <summary>
    ''' Fills the size list once at load. Each item is the trimmed size number padded with spaces to
    ''' four characters, followed by the description in parentheses, so size "4" with description
    ''' "M" becomes "4   (M)". The generation code depends on this layout, reading the number from
    ''' the first three characters and the description from position 6. The inner Finally closes the
    ''' reader even when a row fails, and the outer Catch covers a failure of the query itself.
    ''' </summary>
    Public Sub CargarTalles()
        Dim CodTalle As String
        Try
            dr = sentTalle.CargarTalles(EmpCodigo)
            Try
                While dr.Read()
                    CodTalle = AllTrim(CStr(dr("numtalle"))) + Replicate(" ", 4 - Len(AllTrim(dr("numtalle"))))
                    CodTalle += "(" & Cadenas.AllTrim(CStr(dr("destalle"))) & ")"

                    CheckedListBox1.Items.Add(CodTalle, False)
                End While
            Catch
                Mensaje("Ha ocurrido un error al cargar los Talles")
            Finally
                dr.Close()
            End Try
        Catch
            Mensaje("Ha ocurrido un error al cargar los Talles")
        End Try
    End Sub
    ''' <summary>
    ''' Creates one product per checked size, and both text fields must be filled first. Each new
    ''' barcode is built from the base code part, the color padded with zeros to five characters,
    ''' the size padded to three, and the base's trailing character. For every successful insert the
    ''' prices in dtprecio are copied to the new product. The counter i counts successful inserts
    ''' and picks the final message, and permissions are reapplied at the end.
    ''' </summary>
    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        If TextBox1.Text.Length = 0 Then
            Mensaje("Debe indicar un Producto como base para la generación")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Length = 0 Then
            Mensaje("Debe indicar un Color como base para la generación")
            TextBox2.Focus()
            Exit Sub
        End If

        Dim codbase, numprodbase As String
        Dim contador As Integer
        Dim talles As String
        Dim i As Integer
        Dim preciocoti As Long
        ' codigobarra is overwritten with each generated code below, but while color and size fit
        ' their widths every generated code keeps the same first six characters and character 15.
        ' Repeating this extraction later therefore yields the same base part and trailing
        ' character.
        codbase = Cadenas.Extrae(codigobarra, 1, 6)
        numprodbase = Cadenas.Extrae(codigobarra, 15, 1)

        numcolor = TextBox2.Text.Trim
        ' Turns the base product's numbers from "1.234,50" style into "1234.50" by dropping the
        ' "." separators and then replacing the "," decimal mark. The flag stops a second
        ' generation with the same base from repeating this, which would turn "1234.50" into
        ' "123450".
        If Not valoresConvertidos Then
            ultimocosto = ultimocosto.Replace(".", "")
            ultimocosto = ultimocosto.Replace(",", ".")
            costoanterior = costoanterior.Replace(".", "")
            costoanterior = costoanterior.Replace(",", ".")
            stockminimo = stockminimo.Replace(".", "")
            stockminimo = stockminimo.Replace(",", ".")
            stockmaximo = stockmaximo.Replace(".", "")
            stockmaximo = stockmaximo.Replace(",", ".")
            porcencomi = porcencomi.Replace(".", "")
            porcencomi = porcencomi.Replace(",", ".")
            valoresConvertidos = True
        End If
        If CheckedListBox1.CheckedItems.Count = 0 Then
            Mensaje("Debe indicar al menos un talle de producto a generar")
        Else
            Dim cont As Integer
            talles = ""
            For cont = 0 To CheckedListBox1.CheckedItems.Count - 1
                ' Takes the size number from the first three characters of the item text, where
                ' CargarTalles wrote the padded number.
                numtalle = Cadenas.Extrae(CheckedListBox1.CheckedItems(cont).ToString(), 1, 3)

                ' Example: base part "100200", color "12", size "4" and trailing "1" produce
                ' "100200" + "00012" + "004" + "1" = "100200000120041", a 15-character code.
                codigobarra = AllTrim(codbase)
                codigobarra = codigobarra & Replicate("0", 5 - Len(AllTrim(numcolor)))
                codigobarra = codigobarra & AllTrim(numcolor)
                codigobarra = codigobarra & Replicate("0", 3 - Len(AllTrim(numtalle)))
                codigobarra = codigobarra & AllTrim(numtalle)
                codigobarra = codigobarra & AllTrim(numprodbase)
                ' The insert receives the base product's attributes together with this variant's
                ' color, size and barcode.
                If sentProducto.Insertar(codrubro, codfamilia, codlinea, numcolor, EmpCodigo, numtalle, EmpCodigo, codiva, codmedida, monecosto, codestadoproducto, cuentaMercaderia, cuentaVenta, cuentaCosto, coddescuento, UsuCodigo, EmpCodigo, desproducto, codigobarra, costoanterior, stockminimo, stockmaximo, fechaingreso, codigooriginal, productoactivo, ultimocosto, porcencomi, imagen, CodProveedor, OrdenListaPrecio, CodProcedencia, 0, "") Then
                    i += 1
                    Dim f As Integer
                    If dtprecio.Rows.Count > 0 Then
                        For f = 0 To dtprecio.Rows.Count - 1

                            ' The new product's id is looked up by its generated barcode, and its
                            ' IVA coefficient is recomputed from that product's IVA code the same
                            ' way TextBox1_Validated does for the base; this repeats for each
                            ' price row.
                            Codproducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", codigobarra, EmpCodigo)
                            Dim CodigoIva As Long = sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", Codproducto, EmpCodigo)
                            If sentFuncion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", CodigoIva, EmpCodigo) > 0 Then
                                CoheFiciente = sentFuncion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", CodigoIva, EmpCodigo)
                            Else

                                CoheFiciente = 1
                            End If
                            ' Each price row contributes its branch, customer type, currency,
                            ' priority and price, and these are inserted unchanged for the new
                            ' product.
                            codsucursal = dtprecio.Rows(f)("codsucursal")
                            codtipocliente = dtprecio.Rows(f)("codtipocliente")
                            codmoneda = dtprecio.Rows(f)("codmoneda")
                            codprioridad = dtprecio.Rows(f)("codprioridad")
                            Me.PrecioVenta = dtprecio.Rows(f)("precioventa")

                            If sentPrecioVenta.Insertar(EmpCodigo, Codproducto, codsucursal, codtipocliente, codmoneda, codprioridad, Me.PrecioVenta, UsuCodigo, CoheFiciente, 0) Then
                            Else
                                Mensaje("Ha ocurrido un error al tratar de guardar el Precio")
                            End If
                        Next
                    End If
                End If   ' sentProducto
            Next
            ' Example: with 4 sizes checked and 3 inserts succeeding, the warning reports 3 of 4.
            ' With 0 successes the error message is shown and the buttons are not returned to the
            ' idle state.
            If i > 0 Then
                If i = CheckedListBox1.CheckedItems.Count Then
                    Mensaje("Los " & Str(i) & " Registros fueron generados correctamente")
                Else
                    Dim diferencia As Integer
                    Dim Marcados As Integer
                    Marcados = CheckedListBox1.CheckedItems.Count
                    diferencia = Marcados - i
                    Mensaje("ATENCION!! De los " & Str(Marcados) & " Talles marcados solo se generaron " & Str(i) & " registros")
                End If
                HabilitarBotones()
                cmdNuevo.Focus()
            Else
                Mensaje("Los registros no se han generado... Verifique!!! ")
            End If
        End If
        PERMISOS()
    End Sub

    ''' <summary>
    ''' Rebuilds the preview of codes to be generated on every selection change of the size list. A
    ''' new DataSet and an empty DtGenerar are created, and codes are built exactly as in
    ''' cmdGenerar_Click. Any code that already exists for the company is reported and its size
    ''' unchecked, so that size is left out of the preview and of the generation.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim cont As Integer

        Dim talles As String = ""
        Dim codbase As String
        Dim numprodbase As String
        Dim textoMensaje As String = ""
        myDataSet = New DataSet()
        MakeTableGenerar()
        codbase = Cadenas.Extrae(codigobarra, 1, 6)
        numprodbase = Cadenas.Extrae(codigobarra, 15, 1)

        numcolor = TextBox2.Text.Trim

        If CheckedListBox1.CheckedItems.Count = 0 Then
        Else
            ' The checked indices are copied into an array first because unchecking an item inside
            ' the loop changes CheckedIndices, which would disturb an iteration over the live
            ' collection.
            Dim indicesMarcados(CheckedListBox1.CheckedIndices.Count - 1) As Integer
            CheckedListBox1.CheckedIndices.CopyTo(indicesMarcados, 0)
            For cont = 0 To indicesMarcados.Length - 1
                numtalle = Cadenas.Extrae(CheckedListBox1.Items(indicesMarcados(cont)).ToString(), 1, 3)
                ' The description starts at position 6, after the four-character number and "(".
                ' Its length leaves out the six characters around it, so "4   (M)" (7 characters)
                ' yields "M" without the closing parenthesis.
                destalle = Cadenas.Extrae(CheckedListBox1.Items(indicesMarcados(cont)).ToString(), 6, Len(CheckedListBox1.Items(indicesMarcados(cont))) - 6)

                codigobarra = AllTrim(codbase)
                codigobarra = codigobarra & Replicate("0", 5 - Len(AllTrim(numcolor)))
                codigobarra = codigobarra & AllTrim(numcolor)
                codigobarra = codigobarra & Replicate("0", 3 - Len(AllTrim(numtalle)))
                codigobarra = codigobarra & AllTrim(numtalle)
                codigobarra = codigobarra & AllTrim(numprodbase)
                If sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", codigobarra, EmpCodigo) > 0 Then
                    textoMensaje = "Este producto " & codigobarra & ", que intenta generar, ya existe"

                    MessageBox.Show(textoMensaje)
                    CheckedListBox1.SetItemChecked(indicesMarcados(cont), False)
                Else
                    MakeDataGenerar()
                End If


            Next

            ' DtGenerar exists in myDataSet only if MakeDataGenerar added at least one row;
            ' otherwise the data source is Nothing and the grid shows nothing.
            DGStyle2()
            DataGrid1.DataSource = myDataSet.Tables("DtGenerar")
        End If
    End Sub
    ''' <summary>
    ''' Creates a new, unattached table of three string columns; it joins myDataSet only when
    ''' MakeDataGenerar adds its first row.
    ''' </summary>
    Private Sub MakeTableGenerar()
        DtGenerar = New DataTable("DtGenerar")
        Dim c1 As DataColumn
        c1 = New DataColumn("codigobarra", GetType(String))
        Dim c2 As DataColumn
        c2 = New DataColumn("numtalle", GetType(String))
        Dim c3 As DataColumn
        c3 = New DataColumn("destalle", GetType(String))

        DtGenerar.Columns.Add(c1)
        DtGenerar.Columns.Add(c2)
        DtGenerar.Columns.Add(c3)

    End Sub
    ''' <summary>
    ''' Appends one preview row from the shared codigobarra, numtalle and destalle fields set by the
    ''' caller, adding the table to myDataSet on first use. cont - 1 equals the index of the row
    ''' just added, so the values land in the new row.
    ''' </summary>
    Private Sub MakeDataGenerar()
        Dim row As DataRow
        Dim newRow As DataRow

        If myDataSet.Tables.Contains("DtGenerar") = False Then
            myDataSet.Tables.Add(DtGenerar)
        End If

        Dim cont As Integer = DtGenerar.Rows.Count + 1
        newRow = DtGenerar.NewRow()
        DtGenerar.Rows.Add(newRow)

        DtGenerar.Rows(cont - 1)("codigobarra") = CStr(codigobarra)
        DtGenerar.Rows(cont - 1)("numtalle") = CStr(numtalle)
        DtGenerar.Rows(cont - 1)("destalle") = CStr(destalle)

    End Sub

    ''' <summary>
    ''' Style for the preview grid. Its MappingName matches the DtGenerar table name so the headers
    ''' and widths apply, and the grid is read-only.
    ''' </summary>
    Private Sub DGStyle2()
        Dim HDGStyle As New DataGridTableStyle
        Dim Col As DataGridTextBoxColumn

        HDGStyle.MappingName = "DtGenerar"
        HDGStyle.AlternatingBackColor = Color.LightGray
        Col = New DataGridTextBoxColumn
        Col.MappingName = "codigobarra"
        Col.HeaderText = "Codigo de Barra"
        Col.Width = 200

        HDGStyle.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn
        Col.MappingName = "numtalle"
        Col.HeaderText = "Código de Talle"
        Col.Width = 100
        HDGStyle.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn
        Col.MappingName = "destalle"
        Col.HeaderText = "Descripción de Talle"
        Col.Width = 200
        HDGStyle.GridColumnStyles.Add(Col)


        DataGrid1.TableStyles.Clear()
        DataGrid1.TableStyles.Add(HDGStyle)
        DataGrid1.ReadOnly = True
    End Sub

    Private Sub cmdPrecios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grilla()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
