' Shows one product's sale prices, stock per branch and pending supplier order, for a barcode
' typed or searched in TextBox1. Validating TextBox1 turns the barcode into a product code kept in
' TextBox1.Tag. CargarGrilla then fills the price grid, Asignar loads the product row and image,
' VerificarDatos with MakeTotales fills the stock grid, and cargarPedido shows the order quantity
' and date. Prices are converted with the default IVA and currency rates that Load first puts into
' text boxes, so those calls must run before any product is validated. Window state and gradient
' colours are read from, and saved back to, an XML file beside the executable. Option Compare Text
' makes the = and <> string comparisons in this file case-insensitive.
Option Compare Text

Imports Funcion.Funcion
Imports SentProducto.Producto
Imports SentPrecioVenta.PrecioVenta

Namespace stock
Partial Public Class ConsultaProductosConPedido
    Inherits System.Windows.Forms.Form

#Region " Variables "

    ''' <summary>
    ''' Helper instance behind the lookups this form makes: Validar_Tabla, Predeterminado,
    ''' Moneda_Cotizacion and Descripcion_Tabla.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion

    Private sentProductos As New SentProducto.Producto
    Private sentPrecioVenta As New SentPrecioVenta.PrecioVenta
    Private sentTalle As New sentTalle.frmTalle
    ''' <summary>
    ''' A second instance of the same class as sentProductos. This one is used only for
    ''' recorrerPedido in cargarPedido, while sentProductos serves DsRecorrerDescripcion.
    ''' </summary>
    Private sentProducto As New SentProducto.Producto
    Private sentventas As New SentVentas.Ventas
    Private sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Private sentiva As New SentIva.Iva
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True

    ''' <summary>
    ''' Price-list DataSet whose "Table" is the source of dGdetalle and of dtprecio. Limpiar
    ''' replaces it with an empty DataSet, and CargarGrilla replaces it with the loaded prices.
    ''' </summary>
    Private ds As New DataSet

    ''' <summary>
    ''' Holds the current product's row. Asignar and AsignarDataBindsBuscar dispose and replace it
    ''' on every load, and Label2 is bound to it.
    ''' </summary>
    Private DsMover As New DataSet
    ''' <summary>
    ''' Per-row product data that CargarGrilla reads when CALCIVA is 0, so the IVA percentage can
    ''' vary with the price row's customer type.
    ''' </summary>
    Private dsdatos As New DataSet

    ''' <summary>
    ''' Hold colour names captured in ColorChanged; the Closing handler writes them to the XML file.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    Private da As SqlClient.SqlDataAdapter
    Private ser As New BD.ABD

    Private sql As String
    Private dr As SqlClient.SqlDataReader

    Private codrubro As Long
    Private codfamilia As Long
    Private codlinea As Long
    Private numcolor As String
    Private col_codempresa As String
    Private numtalle As String
    Private tal_codempresa As String
    Private destalle As String
    Private codiva As Long
    Private codmedida As Long
    Private codmoneda As Long
    Private monecosto As Long
    Private codestadoproducto As String
    Private cuentaMercaderia As String
    Private cuentaVenta As String
    Private cuentaCosto As String
    Private coddescuento As Long
    Private desproducto As String
    Private codigobarra As String
    Private costoanterior As String
    Private stockminimo As String
    Private stockmaximo As String
    Private fechaingreso As String
    Private codigooriginal As String
    Private productoactivo As String
    Private ultimocosto As String
    Private porcencomi As String

    Private imagen As String

    Private DtGenerar As DataTable

    Private dtprecio As DataTable

    Private myDataSet As Object = New DataSet("myDataSet")

    Private Codproducto As Long
    Private codsucursal As Long
    Private codtipocliente As Long
    Private codprioridad As Long
    Private PrecioVenta As String

    ''' <summary>
    ''' Stock rows from Existencia_total_Producto. MakeTotales appends the pending-delivery rows and
    ''' a final "Disponible" row to it, and VerificarDatos selects that last row.
    ''' </summary>
    Private detexistencia As New DataTable
    Private myDataSet2 As Object = New DataSet("myDataSet2")
    ''' <summary>
    ''' decimales is the DECIMALES value of the default currency. candecimales is the number of
    ''' digits CargarGrilla rounds prices to: 0 when decimales is 0, otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Private decimales As Integer
    Private candecimales As Integer
    Private direccionImagen As String = ""
    Private direccionTemporal As String = ""
    ''' <summary>
    ''' Kept as a field because Image.FromStream needs its stream to stay open for as long as the
    ''' image is in use, so the stream must outlive Asignar.
    ''' </summary>
    Private MemoryFile As System.IO.MemoryStream
    Private datos() As Byte
    ''' <summary>
    ''' Supplies the branch reader that MakeTotales walks to add the pending-delivery rows.
    ''' </summary>
    Private dtSucursales As New SentSucursal.Sucursal
#End Region

#Region " Windows Form Designer generated code "


#End Region


#Region " CONFIGURACION DEL FORMULARIO"

    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. doc.Load throws if the file is missing,
    ''' and every "add" node under configuration/Usuario needs both key and value attributes.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Exe As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ExePath As String = Exe.Location
        Dim dir As String = ExePath
        dir = System.IO.Path.GetDirectoryName(ExePath)

        Dim file As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        Dim nodo As System.Xml.XmlNode
        Dim I As Integer
        doc.Load(file.FullName)

        ' Walks the children of configuration/Usuario. Only "add" nodes are read, and every key is
        ' checked against each of the three names in turn.
        For Each nodo In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    ' AColor does not throw on an unknown name; it returns a colour that
                    ' is not a known colour.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

#End Region


#Region " Metodos "

    ''' <summary>
    ''' Styles each direct child of elControl by the name of its runtime type, and wires Escape
    ''' handling onto it. Load calls this once with the form itself.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim Catalogo As New Funcion.Funcion

        ' Each configured size is raised by a quarter point before use. For example, a TAMANO1 of
        ' 8 gives 8.25-point text.
        Dim Tamaño1 As Single = CType(TAMANO1 + 0.25, Single)
        Dim Tamaño2 As Single = CType(TAMANO2 + 0.25, Single)
        Dim Tamaño3 As Single = CType(TAMANO3 + 0.25, Single)
        Dim Tamaño4 As Single = CType(TAMANO4 + 0.25, Single)
        Dim elotro As Control

        For Each elotro In elControl.Controls
            ' There is no recursion, so controls placed inside a GroupBox or Panel get neither the
            ' styling nor the Escape handler.
            AddHandler elotro.KeyPress, AddressOf Salir

            ' The match is on the exact type name, so a derived control whose class has a
            ' different name keeps its own font and colour.
            If elotro.GetType.Name = "TextBox" Or elotro.GetType.Name = "RadioButton" Or elotro.GetType.Name = "TxtConta" Or elotro.GetType.Name = "ComboBox" Or elotro.GetType.Name = "TxtMoneda" Or elotro.GetType.Name = "DataGrid" Then
                elotro.Font = New Font("Microsoft Sans Serif", Tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elotro.ForeColor = System.Drawing.Color.FromArgb(CByte(Catalogo.ColorRed(CONCOLOR1)), CByte(Catalogo.ColorGreen(CONCOLOR1)), CByte(Catalogo.ColorBlue(CONCOLOR1)))
            End If

            If elotro.GetType.Name = "Label" Or elotro.GetType.Name = "GroupBox" Then
                elotro.Font = New Font("Microsoft Sans Serif", Tamaño2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elotro.ForeColor = System.Drawing.Color.FromArgb(CByte(Catalogo.ColorRed(CONCOLOR2)), CByte(Catalogo.ColorGreen(CONCOLOR2)), CByte(Catalogo.ColorBlue(CONCOLOR2)))
            End If

            If elotro.GetType.Name = "CheckBox" Then
                elotro.Font = New Font("Microsoft Sans Serif", Tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elotro.ForeColor = System.Drawing.Color.FromArgb(CByte(Catalogo.ColorRed(CONCOLOR4)), CByte(Catalogo.ColorGreen(CONCOLOR4)), CByte(Catalogo.ColorBlue(CONCOLOR4)))
            End If

            If elotro.GetType.Name = "Button" Then
                elotro.Font = New Font("Microsoft Sans Serif", Tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elotro.ForeColor = System.Drawing.Color.FromArgb(CByte(Catalogo.ColorRed(CONCOLOR3)), CByte(Catalogo.ColorGreen(CONCOLOR3)), CByte(Catalogo.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Repaints the gradient with the new colours and keeps their names for the Closing handler to
    ''' save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two colour pickers.
    ''' LinearGradientBrush throws on a zero-size rectangle, for example when the form is minimized;
    ''' the empty Catch then leaves the background unpainted. The brush is still disposed in
    ''' Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As Windows.Forms.PaintEventArgs)

        Dim gradientbrush As System.Drawing.Brush = Nothing
        Try
            gradientbrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientbrush, Me.ClientRectangle)
        Catch
        Finally
            If gradientbrush IsNot Nothing Then
                gradientbrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form on Escape (27) from any control that AsignarEventos wired.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub


    Public Sub HabilitarBotones()
        Me.cmdSalir.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        Me.cmdSalir.Enabled = True
    End Sub


    ''' <summary>
    ''' Empties every display field and both grids. DGStyle is re-applied, so the price grid keeps
    ''' its columns while losing its rows.
    ''' </summary>
    Public Sub Limpiar()
        Me.Label2.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda24.Text = ""
        Me.TxtMoneda22.Text = ""
        Me.TxtMoneda19.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda4.TxtMonedaDecimales = 0
        Me.TextBox6.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox12.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox2.Text = ""
        Call DGStyle()
        ' A fresh DataSet has no "Table", so Tables("Table") is Nothing. Both the grid source and
        ' dtprecio therefore become Nothing until CargarGrilla runs again.
        Me.ds = New DataSet
        Me.dGdetalle.DataSource = Me.ds.Tables("Table")
        dtprecio = ds.Tables("Table")

        ' The stock grid loses its styles and data. detexistencia is emptied here and replaced by
        ' VerificarDatos on the next product.
        dGexistencia.TableStyles.Clear()
        dGexistencia.DataSource = Nothing
        detexistencia.Rows.Clear()

    End Sub

    Public Sub texto()
        Me.Label1.Text = "Código de Producto"
        Me.Label2.Text = ""
        Me.Label41.Text = "Imagen"
    End Sub


    ''' <summary>
    ''' Passing "0" shows nothing; any other text raises a popup that appears and hides by itself.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the setup in order: styling, clearing, saved settings, then default IVA and currency.
    ''' Those last two fill TxtMoneda22, TxtMoneda1 and candecimales, which CargarGrilla reads for
    ''' every product.
    ''' </summary>
    Private Sub ConsultaProductos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call AsignarEventos(Me)
        ' Comes after AsignarEventos so that the bold blue style is not overwritten by the
        ' per-type styling.
        GroupBox3.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        GroupBox3.ForeColor = Color.Blue

        Me.TextBox1.Text = ""
        Call Limpiar()
        Call texto()

        Call Configuraciones()
        Call HabilitarBotones()
        Call IvaPredeterminado()

        Call MonedaPredeterminada()

        Me.TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Loads the default IVA code into TextBox12, then its percentage into TxtMoneda22.
    ''' CargarGrilla uses that percentage when CALCIVA is not 0.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Dim ds As New DataSet
        Dim dsiva As New DataSet
        Try
            Me.TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()

            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            ' Adding the binding copies CODIVA from the first row into Text right away, and the
            ' next call reads that value.
            Me.TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))

            dsiva = sentiva.DsRecorrerDescripcion2(Val(Me.TextBox12.Text), EmpCodigo)
            Me.TxtMoneda22.DataBindings.Add(New Binding("Text", dsiva, "Table.PORCENTAJEIVA"))

            ' Removing the binding keeps the percentage as plain text, so later changes to dsiva
            ' do not reach the box.
            Me.TxtMoneda22.DataBindings.Clear()

            Me.TxtMoneda22.TextoSQL(TxtMoneda22.Text)

        Catch sqlex As SqlClient.SqlException
            MsgBox(sqlex.ToString)
        Finally
            ' Sits in Finally, so the popup also appears after a SQL error that left no percentage
            ' loaded.
            If Me.TxtMoneda22.Text = "" Then
                Me.Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Saves the window state (1 when maximized, otherwise 0) and the two colour names into the
    ''' same keys that Configuraciones reads. The whole document is then written back over the file.
    ''' </summary>
    Private Sub ConsultaProductos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Exe As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ExePath As String = Exe.Location
        Dim dir As String = ExePath
        dir = System.IO.Path.GetDirectoryName(ExePath)

        Dim file As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        Dim nodo As System.Xml.XmlNode
        Dim I As Integer
        doc.Load(file.FullName)

        For Each nodo In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color2
                End If
            End If
        Next
        doc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Repaints on resize so the gradient is redrawn across the new client area.
    ''' </summary>
    Private Sub ConsultaProductos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Cancelar()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        buscar()
    End Sub

    ''' <summary>
    ''' Any error while clearing is reported only as a generic popup.
    ''' </summary>
    Public Sub Nuevo()
        Try
            Call DeshabilitarBotones()
            Call Limpiar()
        Catch ex As Exception
            Call Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    Public Sub Cancelar()
        Call HabilitarBotones()
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Opens the product search, then reads the shared Campo_clave_tablas. A nonzero key is stored
    ''' in TextBox1.Tag and that product's prices are loaded.
    ''' </summary>
    Public Sub buscar()
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            Me.TextBox1.Tag = CType(Campo_clave_tablas, String)
            Call AsignarDataBindsBuscar(Campo_clave_tablas)
        End If

    End Sub

    ''' <summary>
    ''' Fills the shared search variables and opens BuscarCodigo. Campo_clave_tablas is reset to 0
    ''' first, so a cancelled dialog leaves 0 and callers can treat 0 as nothing chosen.
    ''' </summary>
    Public Sub buscar_producto()
        Dim f As New BuscarCodigo()
        Dim Funcion As New Funcion.Funcion
        Dim resultadoTalle As parametros

        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"

        f.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.NUMTALLE = T.NUMTALLE AND P.CODEMPRESA = C.CODEMPRESA AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "

        f.Text = "PRODUCTOS"

        f.ShowDialog()

        If f.DialogResult = DialogResult.OK Then
            resultadoTalle = f.ResultadoBusqueda

            Campo_clave_tablas = resultadoTalle.CodBuscar

        End If

        f.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the product by TextBox1.Tag and copies row 0 into the fields. At least one row must
    ''' exist, and because the conversions are implicit, a DBNull in a numeric or text column
    ''' throws.
    ''' </summary>
    Private Sub Asignar()
        Me.Label2.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()

        DsMover = sentProductos.DsRecorrerDescripcion(CLng(Me.TextBox1.Tag), 0, EmpCodigo, 0, SucCodigo)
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

        Me.Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))
        Me.PictureBox1.DataBindings.Clear()
        Try
            ' Deletion errors are ignored, so a missing or invalid temporary path does not stop
            ' the load.
            System.IO.File.Delete(direccionTemporal)
        Catch ex As Exception
        End Try
        Try
            ' The binding pushes the IMAGEN bytes into Tag, and the old image is disposed before
            ' it is replaced.
            Me.PictureBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.IMAGEN"))
            If Me.PictureBox1.Image IsNot Nothing Then
                Me.PictureBox1.Image.Dispose()
            End If
            datos = CType(Me.PictureBox1.Tag, Byte())

            MemoryFile = New System.IO.MemoryStream(datos)
            Me.PictureBox1.Image = System.Drawing.Image.FromStream(MemoryFile)

        Catch ex As Exception
            ' Any failure, such as a null image column or bytes that are not an image, leaves the
            ' picture box empty instead of stopping the load.
            Me.PictureBox1.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Binds once to copy the barcode into TextBox1.Text, the product code into Tag and the
    ''' description into Label2. It then clears the bindings so the values stay as plain text. Only
    ''' the price grid is reloaded here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        Me.TextBox1.DataBindings.Clear()

        Me.Label2.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()

        DsMover = sentProductos.DsRecorrerDescripcion(parametro_busqueda, 0, EmpCodigo, 0, SucCodigo)

        Me.TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        Me.TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codproducto"))

        Me.Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))

        Me.TextBox1.DataBindings.Clear()

        Me.Label2.DataBindings.Clear()

        Call CargarGrilla()

    End Sub

#End Region

    ''' <summary>
    ''' Filters what can be typed into the barcode box: letters, accented vowels, digits and / &amp;
    ''' # @. Backspace, Enter and * also pass.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Validar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + Chr(42)

        ' A character outside the list is turned into 0, and the check at the end swallows it.
        If InStr(Validar, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves focus to cmdSalir, so TextBox1 loses focus and raises Validated, which
            ' loads the product.
            If KeyAscii = 13 Then
                Me.cmdSalir.Focus()
            End If

            ' * opens the search dialog and is not typed into the box.
            If KeyAscii = 42 Then
                buscar()
                e.Handled = True
            End If
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Turns the typed barcode into a product code and loads every panel for it. An empty box just
    ''' clears the form.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If Me.TextBox1.Text.Length > 0 Then

            ' Looks up CODPRODUCTO by CODIGOBARRA for the current company; 0 means no product has
            ' that barcode.
            Me.TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox1.Text, EmpCodigo, True)
            If Me.TextBox1.Tag = 0 Then
                Call Mensaje("Código no existe")
                Me.TextBox1.Focus()
            Else
                ' CargarGrilla and Asignar both read the Tag set just above, so they must follow
                ' it.
                Call CargarGrilla()
                Call Asignar()

                Dim discontinuado As Long
                discontinuado = sentFuncion.Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox1.Text, EmpCodigo, True)

                ' A DISCONTINUADO value of 1 shows the discontinuation date, but the load still
                ' continues.
                If discontinuado = 1 Then
                    System.Windows.Forms.MessageBox.Show("Este producto está discontinuado desde " & sentFuncion.Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox1.Text, EmpCodigo), "Producto Discontinuado")
                End If

                Call VerificarDatos()
                cargarPedido(CLng(Me.TextBox1.Tag))
            End If

        Else
            Me.Limpiar()
        End If


    End Sub

    ''' <summary>
    ''' Shows the supplier-order quantity and estimated date. Only the last row read is kept; with
    ''' no rows, both values stay Nothing and the boxes end up empty. The reader is closed in
    ''' Finally even if reading a column fails.
    ''' </summary>
    Private Sub cargarPedido(ByVal codProducto As Long)
        Dim cantidad, fechaEstimada As String
        dr = sentProducto.recorrerPedido(codProducto)
        Try
            While dr.Read
                cantidad = dr.Item("CANTIDAD")
                fechaEstimada = dr.Item("FECHAESTIMADA")
            End While
        Finally
            dr.Close()
        End Try

        ' Existing bindings are dropped so that nothing overwrites the values assigned below.
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()

        Me.TxtMoneda4.Text = cantidad
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        Me.TextBox2.Text = fechaEstimada


    End Sub

    ''' <summary>
    ''' Rebuilds the stock grid. Stock rows are loaded only when ACTUALIZARSTOCK, read with nulls
    ''' counted as 1, equals 1; otherwise the grid keeps its columns but shows no rows.
    ''' </summary>
    Public Sub VerificarDatos()

        myDataSet2 = New DataSet
        Call MakeDataStyle()

        If sentFuncion.Validar_Tabla("ISNULL(ACTUALIZARSTOCK,1)", "PRODUCTOS", "CODPRODUCTO", Me.TextBox1.Tag, EmpCodigo, True) = 1 Then
            Dim ds As DataSet
            ds = sentventas.Existencia_total_Producto(CLng(Me.TextBox1.Tag), EmpCodigo)
            detexistencia = ds.Tables("Table")
            dGexistencia.DataSource = ds.Tables("table")
            Call MakeTotales()

            Dim ultima As Integer
            ultima = detexistencia.Rows.Count - 1

            Dim Celda As DataGridCell
            ' Selects row Count - 1, which is the "Disponible" row that MakeTotales appends last.
            Celda = New DataGridCell(ultima, 0)
            dGexistencia.CurrentCell = Celda

        End If

    End Sub

    ''' <summary>
    ''' Two columns that match the Dessucursal and Cantidad fields MakeTotales fills in
    ''' detexistencia.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "Table"
        ts.AlternatingBackColor = System.Drawing.Color.LightGray

        Dim colstyle As New DataGridTextBoxColumn()
        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Dessucursal"
        colstyle.HeaderText = "Sucursal"
        colstyle.Width = 220
        ts.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Cantidad"
        colstyle.HeaderText = "Cantidad"
        colstyle.Width = 80
        ts.GridColumnStyles.Add(colstyle)


        ts.SelectionBackColor = System.Drawing.Color.PaleGreen
        dGexistencia.ReadOnly = True

        dGexistencia.TableStyles.Clear()
        dGexistencia.TableStyles.Add(ts)

    End Sub

    ''' <summary>
    ''' Widens the last visible column so the columns fill the grid. Example: ClientSize width 500
    ''' gives 496, because the scroll-bar term is always 0 and 4 is taken off. Row header 40 plus
    ''' columns 60, 60, 140, 60 and 60 gives 420, so the last column becomes 76.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As DataGrid)

        'declarar variables 
        Dim total_fixed_width As Integer = 0
        Dim dt As New DataTable

        'asignar tablas del grid a esta variable
        dt = CType(data_grid.DataSource, DataTable)

        'obtener el numero de columnas en el grid 
        total_fixed_width = data_grid.VisibleColumnCount

        'obtener el tamaño de la barra de scroll y determinar
        'cual sera la escala para asignar el nuevo 
        Dim vert_scroll_bar_size As Integer = IIf(False, SystemInformation.VerticalScrollBarWidth, 0)

        'obtener la anchura total 
        Dim total_grid_width As Integer = _
            data_grid.ClientSize.Width - _
            vert_scroll_bar_size - 4

        'calcular el desplazamiento del header 
        Dim total_column_width As Long = _
            data_grid.TableStyles("table").RowHeaderWidth

        'sumar el ancho de las columnas salvo la ultima 
        Dim i As Integer = 0
        ' Adds up every visible column except the last onto the row-header width.
        While i < total_fixed_width - 1
            total_column_width += data_grid.TableStyles("Table"). _
                GridColumnStyles(i).Width
            i += 1
        End While

        'Compara el grosor total y el nuevo total para ver 
        'si son mas pequeños , en ese caso el total restante 
        'se añad la ultima columna 
        If total_column_width < total_grid_width Then
            ' Applied only when there is room left; otherwise the column widths stay as they are.
            data_grid.TableStyles("table").GridColumnStyles _
                (total_fixed_width - 1).Width = _
                total_grid_width - total_column_width
        End If

    End Sub

    ''' <summary>
    ''' Loads prices for TextBox1.Tag, filtered by which module checks return nonzero. Both nonzero
    ''' gives no filter; only "VentasDetalle" or only "VentasMayorista" filters to that code. If
    ''' both are 0, ModuloCodigo stays empty and the grid's data source is left unchanged. Each
    ''' price is then converted into the default currency.
    ''' </summary>
    Private Sub CargarGrilla()

        Call DGStyle()

        ModuloCodigo = "VentasDetalle"
        ' ModuloCodigo is a shared variable, and this method leaves it set to the last code
        ' checked.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            ModuloCodigo = "VentasMayorista"
            If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then

                ds = sentPrecioVenta.CargarPrecio(CLng(Me.TextBox1.Tag), 0, EmpCodigo, "")
            Else
                ds = sentPrecioVenta.CargarPrecio(CLng(Me.TextBox1.Tag), 0, EmpCodigo, "VentasDetalle")
            End If
        Else
            ModuloCodigo = "VentasMayorista"
            If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
                ds = sentPrecioVenta.CargarPrecio(CLng(Me.TextBox1.Tag), 0, EmpCodigo, "VentasMayorista")
            Else
                ModuloCodigo = ""
            End If
        End If

        If ModuloCodigo <> "" Then

            Me.dGdetalle.DataSource = Me.ds.Tables("Table")
            dtprecio = ds.Tables("Table")

            Dim i As Integer
            ' Processes every price row, using i - 1 as the zero-based row index.
            For i = 1 To dtprecio.Rows.Count

                ' Refreshes TxtMoneda15 with the rate of the currency in TextBox10.Tag once per
                ' row.
                CotizacionMonedaProducto()

                CotizacionMonedaPrecio(dtprecio.Rows(i - 1).Item("codmoneda"))

                Dim imp_ganancia As Decimal
                Dim imp_iva As Decimal
                Dim imp_cotizacion_pesos As Decimal
                Dim imp_cotizacion_producto As Decimal

                Dim sum_precio_venta As Decimal
                Dim sum_precio_ganancia As Decimal
                ' When CALCIVA is 0, the IVA comes from each row's product and customer type;
                ' otherwise the single default percentage in TxtMoneda22 applies.
                If CALCIVA = 0 Then
                    Dim codigo_producto As Long
                    Dim codtipocliente As Long

                    codigo_producto = dtprecio.Rows(i - 1).Item("codproducto")
                    codtipocliente = dtprecio.Rows(i - 1).Item("codtipocliente")
                    dsdatos.Dispose()
                    dsdatos.Clear()
                    dsdatos = sentventas.Productos_Datos(codigo_producto, EmpCodigo, SucCodigo, codtipocliente, TextBox6.Tag)

                    Me.TxtMoneda19.DataBindings.Clear()
                    Me.TxtMoneda19.DataBindings.Add(New Binding("Text", dsdatos, "Table.PORCENTAJEIVA"))

                    imp_iva = CDec(Me.TxtMoneda19.Text)

                Else
                    imp_iva = CDec(Me.TxtMoneda22.Text)

                End If

                'Hacemos el Calculo

                sum_precio_ganancia = CDec(dtprecio.Rows(i - 1).Item("precioventa"))

                ' Example: precioventa 100 with IVA 21 gives 100 + 2100 / 100 = 121.
                sum_precio_venta = sum_precio_ganancia + ((sum_precio_ganancia * imp_iva) / 100)

                imp_ganancia = CDec(Me.TxtMoneda1.Text)
                imp_cotizacion_pesos = CDec(Me.TxtMoneda24.Text)

                ' The price is moved into the default currency. With a price-currency rate of 40
                ' in TxtMoneda24 and a default rate of 1 in TxtMoneda1, 121 × 40 / 1 = 4840,
                ' rounded to candecimales digits.
                sum_precio_ganancia = System.Math.Round(sum_precio_venta * imp_cotizacion_pesos / imp_ganancia, candecimales)

                ' The converted value replaces precioventa in ds, so the grid shows the converted
                ' price instead of the stored one.
                dtprecio.Rows(i - 1).Item("precioventa") = sum_precio_ganancia

                sum_precio_ganancia = 0

            Next
            CalcularAncho(Me.dGdetalle)
        End If
    End Sub

    ''' <summary>
    ''' Sets the default currency, whose rate in TxtMoneda1 is the divisor in CargarGrilla. Any
    ''' error is shown in a message box, and an empty currency number is also reported.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            ' Reads the code back from the Tag binding; MonedaCotizacion then uses that same Tag.
            codmoneda = CLng(Me.TextBox6.Tag)
            Call MonedaCotizacion()
            decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo, True)
            ' A currency with 0 decimals makes CargarGrilla round to whole units.
            If decimales = 0 Then
                candecimales = 0
            Else
                candecimales = CANDECIMALESIMPORTE
            End If


        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Me.TextBox6.Text = "" Then
                Me.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Binds TxtMoneda1 to the default currency's Cotizacion1Venta at the current time, which is
    ''' passed as a string in the current culture's format. This binding is kept, unlike the other
    ''' rate boxes.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Dim dsCotizacion As New DataSet
        dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(Me.TextBox6.Tag), CType(Now, String))

        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

    End Sub

    ''' <summary>
    ''' Puts the rate of a price row's currency into TxtMoneda24, then unbinds so the value stays as
    ''' plain text for the division in CargarGrilla.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim dsCotizacion As New DataSet
        dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, CType(Now, String))

        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))

        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    ''' <summary>
    ''' Same pattern as CotizacionMonedaPrecio, for the currency held in TextBox10.Tag, writing to
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()

        Dim dsCotizacion As New DataSet
        dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(Me.TextBox10.Tag), CType(Now, String))

        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))

        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' Toggles the price grid; prices are reloaded only when the grid is being shown.
    ''' </summary>
    Public Sub Grilla()

        If Me.dGdetalle.Visible = True Then
            Me.dGdetalle.Visible = False
        Else
            Me.dGdetalle.Visible = True
            Call CargarGrilla()

        End If
    End Sub

    ''' <summary>
    ''' Six columns for the price list. MappingName "Table" has to match the table name returned by
    ''' CargarPrecio for the styles to apply.
    ''' </summary>
    Private Sub DGStyle()

        Dim ts As New DataGridTableStyle
        ts.MappingName = "Table"
        ts.AlternatingBackColor = System.Drawing.Color.LightGray

        Dim colstyle As New DataGridTextBoxColumn
        colstyle.MappingName = "NumSucursal"
        colstyle.HeaderText = "Sucursal"

        colstyle.Width = 60
        ts.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn

        colstyle.MappingName = "NumTipoCliente"
        colstyle.HeaderText = "Tipo Cliente"

        colstyle.Width = 60
        ts.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn

        colstyle.MappingName = "DesTipoCliente"
        colstyle.HeaderText = "Descripcion Tipo Cliente"

        colstyle.Width = 140
        ts.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn

        colstyle.MappingName = "NumMoneda"
        colstyle.HeaderText = "Moneda"

        colstyle.Width = 60
        ts.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn

        colstyle.MappingName = "NumPrioridad"
        colstyle.HeaderText = "Prioridad"

        colstyle.Width = 60
        ts.GridColumnStyles.Add(colstyle)

        ts.SelectionBackColor = System.Drawing.Color.PaleGreen

        colstyle = New DataGridTextBoxColumn

        colstyle.MappingName = "PrecioVenta"
        colstyle.HeaderText = "Precio de Venta"

        colstyle.Width = 90
        ts.GridColumnStyles.Add(colstyle)

        ts.SelectionBackColor = System.Drawing.Color.PaleGreen

        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(ts)
        dGdetalle.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Opens the general search dialog for the given table and columns; the chosen code goes into
    ''' the shared Campo_clave_tablas.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim f As New Buscar()
        Dim Funcion As New Funcion.Funcion

        f.Text = nombre_tabla
        f.Cargar_Datos(Funcion.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, campo_para_busqueda, nombre_tabla, EmpCodigo, 1))

        f.ShowDialog()

        If f.DialogResult = DialogResult.OK Then
            Dim resultadoTalle As parametros
            resultadoTalle = f.ResultadoBusqueda
            Campo_clave_tablas = resultadoTalle.CodBuscar
        End If
        f.Dispose()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds the summary rows to detexistencia: one "Pendiente de Entrega" row for each branch with
    ''' more sold than delivered, then a final "Disponible" row.
    ''' </summary>
    Private Sub MakeTotales()

        If sentFuncion.Validar_Tabla("ISNULL(ACTUALIZARSTOCK,1)", "PRODUCTOS", "CODPRODUCTO", Me.TextBox1.Tag, EmpCodigo, True) <> 1 Then
            Exit Sub
        End If

        Dim disp As Integer
        Dim total_disponible As Decimal
        Dim cantidad2 As Decimal
        Dim total_vendido As Decimal
        Dim total_entregado As Decimal
        Dim total_pendiente As Decimal
        Dim strcantidad2 As String

        ' Rows with ACTUALIZARSTOCK 0 or EXCLUIR not 0 are skipped. Branch "UNI" is shown but not
        ' counted. Example: quantities 10, 5 at UNI and 3 excluded give a Disponible of 10.
        For disp = 1 To detexistencia.Rows.Count
            If Not detexistencia.Rows(disp - 1).Item("ACTUALIZARSTOCK") = 0 Then
                If detexistencia.Rows(disp - 1).Item("EXCLUIR") = 0 Then
                    strcantidad2 = detexistencia.Rows(disp - 1).Item("cantidad")
                    cantidad2 = CDbl(strcantidad2)
                    If detexistencia.Rows(disp - 1).Item("NUMSUCURSAL") <> "UNI" Then
                        total_disponible = total_disponible + cantidad2
                    End If
                    ' Writes the quantity back as a number, replacing the text value that was
                    ' read.
                    detexistencia.Rows(disp - 1).Item("cantidad") = cantidad2

                    cantidad2 = 0

                End If
            End If
        Next disp
        myDataSet = New DataSet
        ' Reads the branches for this product and company; each one gets its own sold and
        ' delivered totals.
        dr = dtSucursales.drSucursales(EmpCodigo, CLng(Me.TextBox1.Tag))
        Try
            While dr.Read
                Dim codsucursal As Long
                Dim dessucursal As String
                codsucursal = CLng(dr.Item("CODSUCURSAL"))
                dessucursal = CStr(dr.Item("DESSUCURSAL"))

                total_vendido = sentEntregaMercaderia.TotalgeneralVendido(CLng(Me.TextBox1.Tag), EmpCodigo, codsucursal)
                total_entregado = sentEntregaMercaderia.TotalgeneralEntregado(CLng(Me.TextBox1.Tag), EmpCodigo, codsucursal)
                ' Example: 12 sold and 9 delivered gives 3 pending; 0 or a negative result adds no
                ' row.
                total_pendiente = total_vendido - total_entregado
                If total_pendiente > 0 Then
                    ' disp is set to the new count before the row is added, so disp - 1 is the
                    ' index of the row just appended.
                    disp = detexistencia.Rows.Count + 1
                    Dim nuevafila As DataRow = detexistencia.NewRow()
                    detexistencia.Rows.Add(nuevafila)
                    detexistencia.Rows(disp - 1).Item("Dessucursal") = "Pendiente de Entrega " & dessucursal
                    detexistencia.Rows(disp - 1).Item("Cantidad") = total_pendiente

                End If
            End While
            ' The "Disponible" row is added last, after all pending rows, which is why
            ' VerificarDatos selects the final row.
            disp = detexistencia.Rows.Count + 1
            Dim nuevafila2 As DataRow = detexistencia.NewRow()
            detexistencia.Rows.Add(nuevafila2)
            detexistencia.Rows(disp - 1).Item("Dessucursal") = "Disponible"
            detexistencia.Rows(disp - 1).Item("Cantidad") = total_disponible
        Finally
            ' Closed in Finally so the shared reader field is released even if a total query
            ' throws.
            dr.Close()
        End Try
    End Sub


    ''' <summary>
    ''' No handling here; a typed barcode takes effect only through Validated.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub dGexistencia_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGexistencia.Navigate

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub
End Class
End Namespace
