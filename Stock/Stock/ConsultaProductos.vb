' Looks up one product by its code and shows its description, image, a price list converted into
' the default currency with VAT added, and its stock per branch with a "Disponible" total. On Load
' the form styles its controls, clears them, reads window state and gradient colors from an XML
' settings file, and loads the default VAT percentage and default currency with its exchange rate.
' Entering a code in TextBox1, or picking one with '*', puts the product key in TextBox1.Tag and
' then runs CargarGrilla, Asignar and VerificarDatos in that order. Several text boxes hold shared
' state as text: TxtMoneda22 holds the VAT, TxtMoneda1 the default-currency rate and TxtMoneda24
' the price-currency rate, and CargarGrilla reads all three. On closing, the window state and
' colors are written back to the same XML file.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Reflection
Imports System.IO

Namespace stock
Partial Public Class ConsultaProductos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared helper for table lookups, defaults and exchange rates; several methods declare a
    ''' local sentFuncion that hides this field.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    ''' <summary>
    ''' Instance used by Asignar and AsignarDataBindsBuscar to fetch the product row.
    ''' </summary>
    Dim sentProductos As New SentProducto.Producto
    Dim sentPrecioVenta As New SentPrecioVenta.PrecioVenta
    Dim sentTalle As New sentTalle.frmTalle
    Dim sentProducto As New SentProducto.Producto
    Dim sentventas As New SentVentas.Ventas
    Dim sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Dim sentiva As New SentIva.Iva
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the price DataSet from CargarGrilla; Limpiar replaces it with an empty DataSet.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Product row set filled by Asignar and AsignarDataBindsBuscar; Label2 stays bound to it after
    ''' Asignar.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Per-product data reloaded for each price row when CALCIVA = 0, to get that product's own VAT
    ''' percentage.
    ''' </summary>
    Dim dsdatos As New DataSet

    ''' <summary>
    ''' Gradient color names set in ColorChanged; the Closing handler writes color1 and color2 back
    ''' to the settings file.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim da As SqlDataAdapter
    Dim ser As New BD.ABD
    Dim sql As String
    Dim dr As SqlDataReader

    ''' <summary>
    ''' These fields and the ones below are copied from row 0 of DsMover in Asignar.
    ''' </summary>
    Dim codrubro, codfamilia, codlinea As Long

    Dim numcolor, col_codempresa As String

    Dim numtalle, tal_codempresa, destalle As String
    Dim codiva As Long
    Dim codmedida, codmoneda, monecosto As Long
    Dim codestadoproducto, cuentaMercaderia, cuentaVenta, cuentaCosto As String
    Dim coddescuento As Long
    Dim desproducto, codigobarra, costoanterior, stockminimo, stockmaximo, fechaingreso, codigooriginal As String
    Dim productoactivo, ultimocosto, porcencomi, imagen As String
    Dim DtGenerar As DataTable
    Dim dtprecio As DataTable
    Dim myDataSet As Object = New DataSet("myDataSet")
    Dim Codproducto, codsucursal, codtipocliente, codprioridad As Long
    Dim PrecioVenta As String
    ''' <summary>
    ''' Stock table shown in dGexistencia; MakeTotales appends a "Disponible" row to it.
    ''' </summary>
    Dim detexistencia As New DataTable
    Dim myDataSet2 As Object = New DataSet("myDataSet2")
    ''' <summary>
    ''' decimales is the currency's DECIMALES value; candecimales is the digit count CargarGrilla
    ''' rounds converted prices to.
    ''' </summary>
    Dim decimales, candecimales As Integer

    Dim direccionImagen As String = ""
    Dim direccionTemporal As String = ""
    ''' <summary>
    ''' Kept in a field because an Image created with Image.FromStream needs its stream to stay open
    ''' for as long as the image is used.
    ''' </summary>
    Dim MemoryFile As MemoryStream
    Dim datos() As Byte

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent only builds the controls; all data loading waits for the Load event.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Reads window state and gradient colors from ElriVo.xml in the assembly's folder, under
    ''' configuration/Usuario. A value of "1" opens the form maximized.
    ''' </summary>
    Public Sub Configuraciones()
        Dim miAssembly As Assembly
        Dim strRutaArchivo As String
        Dim objFile As FileInfo
        Dim objDocument As XmlDocument
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly
        strRutaArchivo = miAssembly.Location
        Dim filePath As String = strRutaArchivo
        filePath = Path.GetDirectoryName(strRutaArchivo)
        objFile = New FileInfo(filePath + "\" + "ElriVo.xml")
        objDocument = New System.Xml.XmlDocument
        objDocument.Load(objFile.FullName)
        ' The XmlNode indexer returns Nothing for a missing element, so a file without
        ' configuration/Usuario throws here. Each "add" entry must have both key and value
        ' attributes, or GetNamedItem returns Nothing and the read fails. Entries with other keys
        ' are ignored.
        For Each objNode As XmlNode In objDocument("configuration")("Usuario")
            If objNode.Name = "add" Then
                If objNode.Attributes.GetNamedItem("key").Value = "ConsultaProductos" Then
                    If objNode.Attributes.GetNamedItem("value").Value() = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If objNode.Attributes.GetNamedItem("key").Value = "ConsultaProductosColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(objNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objNode.Attributes.GetNamedItem("key").Value = "ConsultaProductosColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(objNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion

        ' Each size is a global base size plus a quarter point; for example, a TAMANO1 of 8 gives
        ' the usual 8.25 pt.
        Dim tamanoFuente1 As Single = TAMANO1 + 0.25
        Dim tamanoFuente2 As Single = TAMANO2 + 0.25
        Dim tamanoFuente3 As Single = TAMANO3 + 0.25
        Dim tamanoFuente4 As Single = TAMANO4 + 0.25

        Dim Obj As Control

        ' Only direct children of elControl are visited, so controls nested inside a GroupBox or
        ' panel keep their own font and color and get no Escape handler.
        For Each Obj In elControl.Controls

            ' Every direct child gets Salir, so Escape closes the form from any of them.
            AddHandler Obj.KeyPress, AddressOf Salir

            ' Matching is by the exact runtime type name, so TxtConta and TxtMoneda are matched by
            ' name, and a subclass with any other name gets no styling.
            If Obj.GetType().Name = "TextBox" Or Obj.GetType().Name = "RadioButton" Or Obj.GetType().Name = "TxtConta" Or Obj.GetType().Name = "ComboBox" Or Obj.GetType().Name = "TxtMoneda" Or Obj.GetType().Name = "DataGrid" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The color is rebuilt from the red, green and blue parts of CONCOLOR1; CByte
                ' throws an OverflowException if a part is outside 0 to 255.
                Obj.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(sentFuncion.ColorRed(CONCOLOR1))), CInt(CByte(sentFuncion.ColorGreen(CONCOLOR1))), CInt(CByte(sentFuncion.ColorBlue(CONCOLOR1))))
            End If

            ' Labels and group boxes use size 2 and CONCOLOR2, check boxes use size 1 and
            ' CONCOLOR4, and buttons use size 3 and CONCOLOR3.
            If Obj.GetType().Name = "Label" Or Obj.GetType().Name = "GroupBox" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(sentFuncion.ColorRed(CONCOLOR2))), CInt(CByte(sentFuncion.ColorGreen(CONCOLOR2))), CInt(CByte(sentFuncion.ColorBlue(CONCOLOR2))))
            End If

            If Obj.GetType().Name = "CheckBox" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(sentFuncion.ColorRed(CONCOLOR4))), CInt(CByte(sentFuncion.ColorGreen(CONCOLOR4))), CInt(CByte(sentFuncion.ColorBlue(CONCOLOR4))))
            End If

            If Obj.GetType().Name = "Button" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(sentFuncion.ColorRed(CONCOLOR3))), CInt(CByte(sentFuncion.ColorGreen(CONCOLOR3))), CInt(CByte(sentFuncion.ColorBlue(CONCOLOR3))))
            End If

        Next

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the gradient with the new colors.
        Me.Refresh()

        ' Color.Name gives a known color's name or the hex ARGB value of a custom color; this
        ' string is saved on close and passed to AColor on the next load.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor that covers the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim br As Brush = Nothing

        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimized; the empty Catch skips painting in that case.
            br = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed even if FillRectangle fails.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim letra As Short
        letra = Asc(e.KeyChar)
        ' Character code 27 is Escape.
        If letra = 27 Then
            Call Me.Close()
        End If
    End Sub
    Public Sub HabilitarBotones()
        cmdSalir.Enabled = True
    End Sub
    Public Sub DeshabilitarBotones()
        cmdSalir.Enabled = True
    End Sub

    ''' <summary>
    ''' Also clears the default-currency rate (TxtMoneda1), the VAT (TxtMoneda22) and the currency
    ''' number (TextBox6), which IvaPredeterminado and MonedaPredeterminada fill.
    ''' </summary>
    Public Sub Limpiar()
        Label2.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda24.Text = ""
        TxtMoneda22.Text = ""
        TxtMoneda19.Text = ""
        TextBox6.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""

        Me.DGStyle()
        ' A new DataSet has no table named "Table", so the indexer returns Nothing; the price grid
        ' loses its source and dtprecio stays Nothing until CargarGrilla runs.
        ds = New DataSet
        dGdetalle.DataSource = ds.Tables("Table")
        dtprecio = ds.Tables("Table")

        ' The stock grid's styles and source are dropped, and the rows of the last stock table are
        ' emptied.
        dGexistencia.TableStyles.Clear()
        dGexistencia.DataSource = Nothing
        detexistencia.Rows.Clear()

    End Sub
    Public Sub texto()
        Label1.Text = "Código de Producto"
        Label2.Text = ""
        Label41.Text = "Imagen"
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means "show nothing"; any other text goes into a popup that shows itself
        ' and fades out.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Private Sub ConsultaProductos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling comes first, so controls have their final fonts before they are filled.
        Me.AsignarEventos(Me)
        TextBox1.Text = ""
        ' Limpiar must run before the two defaults below, because it clears the boxes they fill.
        Call Me.Limpiar()
        Call Me.texto()
        Call Me.Configuraciones()
        Call Me.HabilitarBotones()
        Call Me.IvaPredeterminado()
        Call Me.MonedaPredeterminada()
        TextBox1.Focus()
    End Sub


    Private Sub IvaPredeterminado()
        Dim ds, dsRec As DataSet
        Try
            ds = New DataSet
            dsRec = New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            ' Predeterminado returns the default VAT row, chosen by PRIORIDAD; the binding copies
            ' its CODIVA into TextBox12.Text.
            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ' Val turns an empty or non-numeric code into 0.
            dsRec = sentiva.DsRecorrerDescripcion2(Val(Me.TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsRec, "Table.PORCENTAJEIVA"))
            ' Removing the binding right after it is added leaves the percentage as plain text,
            ' with no link to dsRec.
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            If Me.TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub


    Private Sub ConsultaProductos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miAssembly As Assembly
        Dim strRutaArchivo As String
        Dim objFile As FileInfo
        Dim objDocument As XmlDocument
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly
        strRutaArchivo = miAssembly.Location
        Dim filePath As String = strRutaArchivo
        filePath = Path.GetDirectoryName(strRutaArchivo)
        objFile = New FileInfo(filePath + "\" + "ElriVo.xml")
        objDocument = New System.Xml.XmlDocument
        ' The file is reloaded rather than reused from Configuraciones, and the whole document is
        ' saved back after the three keys are updated.
        objDocument.Load(objFile.FullName)
        For Each objNode As XmlNode In objDocument("configuration")("Usuario")
            If objNode.Name = "add" Then
                If objNode.Attributes.GetNamedItem("key").Value = "ConsultaProductos" Then
                    ' Maximized is stored as "1" and any other state as "0", which Configuraciones
                    ' reads back the same way.
                    If Me.WindowState = FormWindowState.Maximized Then
                        objNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objNode.Attributes.GetNamedItem("key").Value = "ConsultaProductosColor1" Then
                    objNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If objNode.Attributes.GetNamedItem("key").Value = "ConsultaProductosColor2" Then
                    objNode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        objDocument.Save(objFile.FullName)
    End Sub
    Private Sub ConsultaProductos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient brush depends on ClientRectangle, so the form must repaint when its size
        ' changes.
        Me.Refresh()

    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Me.Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Me.Cancelar()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Me.buscar()
    End Sub
    Public Sub Nuevo()
        Try
            Me.DeshabilitarBotones()
            Me.Limpiar()
        Catch ex As Exception
            ' Any exception from clearing the form is reduced to a generic popup.
            Call Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    Public Sub Cancelar()
        Call Me.HabilitarBotones()
        Call Me.Limpiar()
    End Sub

    Public Sub buscar()
        Dim dsRec As New DataSet
        ' The search dialog leaves the chosen product key in the global Campo_clave_tablas, or 0
        ' if it was cancelled.
        Call Me.buscar_producto()
        TextBox1.DataBindings.Clear()
        dsRec.Dispose()
        dsRec.Clear()
        ' Fetches the CODIGOBARRA of the chosen CODPRODUCTO; the binding shows the NUMCODIGO
        ' column of the result in TextBox1.
        dsRec = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dsRec, "Table.NUMCODIGO"))
    End Sub
    Public Sub buscar_producto()
        Dim unbuscar As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        ' Reset to 0 so that a cancelled dialog leaves no earlier key behind.
        Campo_clave_tablas = 0

        ' These globals tell the BuscarCodigo dialog which columns to show and which tables to
        ' search.
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"

        ' Joins each product to its color and size rows within the same company.
        unbuscar.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.NUMTALLE = T.NUMTALLE AND P.CODEMPRESA = C.CODEMPRESA AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "
        unbuscar.Text = "PRODUCTOS"
        unbuscar.ShowDialog()
        If unbuscar.DialogResult = DialogResult.OK Then
            Dim res As parametros = unbuscar.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        unbuscar.Dispose()
    End Sub
    Private Sub Asignar()
        Label2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        ' TextBox1.Tag must already hold the product key. Row 0 is read below, so an empty result
        ' throws IndexOutOfRangeException.
        DsMover = sentProductos.DsRecorrerDescripcion(TextBox1.Tag, 0, EmpCodigo)


        ' Values are assigned through implicit conversion, so a NULL in any of these columns
        ' throws an InvalidCastException.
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

        ' Replaces what the user typed with the stored barcode.
        TextBox1.Text = codigobarra

        costoanterior = DsMover.Tables("Table").Rows(0)("costoanterior")
        stockminimo = DsMover.Tables("Table").Rows(0)("stockminimo")
        stockmaximo = DsMover.Tables("Table").Rows(0)("stockmaximo")
        fechaingreso = DsMover.Tables("Table").Rows(0)("fechaingreso")
        codigooriginal = DsMover.Tables("Table").Rows(0)("codigooriginal")
        productoactivo = DsMover.Tables("Table").Rows(0)("productoactivo")
        ultimocosto = DsMover.Tables("Table").Rows(0)("ultimocosto")
        porcencomi = DsMover.Tables("Table").Rows(0)("porcencomi")

        ' Label2 stays bound to DsMover until the next lookup clears it.
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))

        PictureBox1.DataBindings.Clear()
        Try
            ' Any failure while deleting the temporary file is ignored.
            File.Delete(direccionTemporal)
        Catch ex As Exception

        End Try
        Try
            ' The IMAGEN bytes arrive through the Tag binding. The old image is disposed before it
            ' is replaced, and the new one is decoded from a stream held in the MemoryFile field.
            ' A NULL or undecodable image ends in the Catch, which clears the picture.
            PictureBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.IMAGEN"))
            If Not PictureBox1.Image Is Nothing Then
                PictureBox1.Image.Dispose()
            End If
            datos = PictureBox1.Tag
            MemoryFile = New System.IO.MemoryStream(datos)
            PictureBox1.Image = System.Drawing.Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
    End Sub


    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        ' Looks the product up by parameter instead of by key.
        DsMover = sentProductos.DsRecorrerDescripcion(parametro_busqueda, 0, EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codproducto"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))

        ' The bindings are removed right after they are added, so TextBox1.Text, TextBox1.Tag and
        ' Label2 keep the first row's values as plain data before CargarGrilla reads the Tag.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        Me.CargarGrilla()

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        ' Accepts letters including ñ and accented vowels, digits, the symbols / - & # @ and
        ' period, plus backspace (8), Enter (13) and '*'.
        Dim valido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/-&#@0123456789." & Chr(8) & Chr(13) & "*"
        ' Any other key is marked as handled, so it never reaches the text box.
        If InStr(valido, Chr(letra)) = 0 Then
            letra = 0
        Else
            If letra = 13 Then
                ' Enter moves focus away, which raises Validated and loads the product.
                cmdSalir.Focus()
            End If
            ' Code 42 is '*'. It opens the product search instead of being typed.
            If letra = 42 Then
                BuscarProductos()
                e.Handled = True
                Exit Sub
            End If
        End If
        If letra = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Length > 0 Then
            ' Dashes become slashes before the lookup; for example, "12-3" is looked up as "12/3".
            TextBox1.Text = Funcion.Cadenas.Reemplazar(TextBox1.Text.ToString, "-", "/")
            TextBox1.Text = Funcion.Cadenas.AllTrim(TextBox1.Text.ToString)
            ' Validar_Tabla returns the CODPRODUCTO for the barcode within the company; the code
            ' below treats 0 as "not found".
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, CStr(EmpCodigo))
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            Else
                'se debe buscar el precio y colocarlo para luego mostrarlo
                Me.CargarGrilla()
                ' CargarGrilla needs only the key in Tag. Asignar then replaces TextBox1.Text with
                ' the stored barcode, and VerificarDatos loads stock.
                Me.Asignar()
                Me.VerificarDatos()
            End If
        Else
            ' Clearing the code clears the whole form.
            Me.Limpiar()
        End If
    End Sub
    Public Sub VerificarDatos()
        myDataSet2 = New DataSet
        Dim ds As DataSet
        ' A form Tag of "General" selects total stock, and any other Tag selects the "para venta"
        ' stock query.
        If Me.Tag = "General" Then
            ds = sentventas.Existencia_total_Producto(TextBox1.Tag, EmpCodigo)
        Else
            ds = sentventas.Existencia_total_Producto_paraventa(TextBox1.Tag, EmpCodigo)
        End If
        ' detexistencia must point at the displayed table before MakeTotales, so that the appended
        ' total row shows in the grid.
        detexistencia = ds.Tables("Table")
        Call MakeDataStyle()
        dGexistencia.DataSource = ds.Tables("Table")
        Call MakeTotales()
        ' MakeTotales always appends one row, so filas is at least 0 and the current cell lands on
        ' the "Disponible" row.
        Dim filas As Integer = detexistencia.Rows.Count - 1
        Dim currentCell As DataGridCell = New DataGridCell(filas, 0)
        dGexistencia.CurrentCell = currentCell


    End Sub
    Private Sub MakeDataStyle()
        'Make DataGrid TableStyle for the stock grid
        Dim aDgridTableStyle As New DataGridTableStyle
        ' Maps to the "Table" table; only the Dessucursal and Cantidad columns are shown, so the
        ' column names must match the stock query.
        aDgridTableStyle.MappingName = "Table"
        aDgridTableStyle.AlternatingBackColor = Color.LightGray
        Dim aDataGridTextBoxColumn As New DataGridTextBoxColumn
        'Sucursal
        aDataGridTextBoxColumn = New DataGridTextBoxColumn
        aDataGridTextBoxColumn.MappingName = "Dessucursal"
        aDataGridTextBoxColumn.HeaderText = "Sucursal"
        aDataGridTextBoxColumn.Width = 220
        aDgridTableStyle.GridColumnStyles.Add(aDataGridTextBoxColumn)
        'cantidad
        aDataGridTextBoxColumn = New DataGridTextBoxColumn
        aDataGridTextBoxColumn.MappingName = "Cantidad"
        aDataGridTextBoxColumn.HeaderText = "Cantidad"
        aDataGridTextBoxColumn.Width = 80
        aDgridTableStyle.GridColumnStyles.Add(aDataGridTextBoxColumn)

        aDgridTableStyle.SelectionBackColor = Color.PaleGreen
        Me.dGexistencia.ReadOnly = True
        dGexistencia.TableStyles.Clear()
        dGexistencia.TableStyles.Add(aDgridTableStyle)
    End Sub

    ''' <summary>
    ''' Converts every cantidad to a number and sums all rows whose NUMSUCURSAL is not "UNI", then
    ''' appends a "Disponible" row with that sum. For example, rows 10, 5 and a "UNI" row of 3 give
    ''' Disponible = 15.
    ''' </summary>
    Private Sub MakeTotales()
        Dim unacantidad As Decimal
        Dim totaldisponible As Decimal
        Dim i As Integer
        Dim cuantos As Integer
        Dim Fila As DataRow
        cuantos = detexistencia.Rows.Count
        For i = 1 To cuantos
            ' Going through a string and CDbl parses with the current culture; a NULL quantity
            ' throws.
            Dim acantidad As String = detexistencia.Rows(i - 1)("cantidad")
            unacantidad = CDbl(acantidad)
            If detexistencia.Rows(i - 1)("NUMSUCURSAL") <> "UNI" Then
                totaldisponible = totaldisponible + unacantidad
            End If
            detexistencia.Rows(i - 1)("cantidad") = unacantidad
            unacantidad = Nothing
        Next i
        ' i is Count + 1 before the Add, so i - 1 addresses the row just added.
        i = detexistencia.Rows.Count + 1
        Fila = detexistencia.NewRow
        detexistencia.Rows.Add(Fila)
        detexistencia.Rows(i - 1)("Dessucursal") = "Disponible"
        detexistencia.Rows(i - 1)("Cantidad") = totaldisponible

    End Sub

    ''' <summary>
    ''' Widens the last visible column so the columns fill the grid. For example, with a 600-pixel
    ''' client area, a 35-pixel row header and 380 pixels for the first five price columns, the
    ''' total is 415, and the last column becomes 600 - 0 - 4 - 415 = 181.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As DataGrid)
        Dim cantidad_columnas_visibles As Integer = 0

        ' Get the minimum required width for the columns.
        Dim unDt As New DataTable
        unDt = DirectCast(data_grid.DataSource, DataTable)

        cantidad_columnas_visibles = data_grid.VisibleColumnCount
        ' The condition is the constant False, so no scrollbar width is subtracted.
        Dim scrollbar_width As Integer = IIf(False, _
            SystemInformation.VerticalScrollBarWidth, 0)

        Dim wdt_grid As Integer = data_grid.ClientSize.Width - _
            scrollbar_width - 4

        ' The grid needs a table style named "Table", which DGStyle or MakeDataStyle adds;
        ' otherwise this line fails.
        Dim wdt_total As Long = data_grid.TableStyles("table").RowHeaderWidth


        'Recorro columnas, salvo la ultima

        For i As Integer = 0 To cantidad_columnas_visibles - 2
            wdt_total += _
            data_grid.TableStyles("Table").GridColumnStyles(i).Width

        Next i

        ' See if we've got enough room.
        If wdt_total < wdt_grid Then
            ' Yes. Widen the last column to use the whole grid.
            data_grid.TableStyles("table").GridColumnStyles( _
                cantidad_columnas_visibles - 1).Width = _
                (wdt_grid - wdt_total)
        End If

    End Sub
    Private Sub CargarGrilla()
        Call DGStyle()
        Dim ind As Integer
        ' Loads every price of the product in TextBox1.Tag. DGStyle runs first so the grid has its
        ' columns when the source is set.
        ds = sentPrecioVenta.CargarPrecio(TextBox1.Tag, 0, EmpCodigo, 0)
        dGdetalle.DataSource = ds.Tables("Table")
        dtprecio = ds.Tables("Table")
        Dim iva, preciosiniva, cotizacioncompra, cotizacionventa, punitario As Decimal
        Dim codproducto1, codtipocliente As Long
        For ind = 1 To dtprecio.Rows.Count
            ' Refreshes TxtMoneda24 with today's rate for the currency of this price row; the
            ' formula below reads that text.
            Call CotizacionMonedaProducto()
            Call CotizacionMonedaPrecio(dtprecio.Rows(ind - 1)("codmoneda"))


            ' With CALCIVA = 0 each row uses its product's own VAT for its client type; otherwise
            ' the default VAT in TxtMoneda22 is used.
            If CALCIVA = 0 Then
                codproducto1 = dtprecio.Rows(ind - 1)("codproducto")
                codtipocliente = dtprecio.Rows(ind - 1)("codtipocliente")
                dsdatos.Dispose()
                dsdatos.Clear()
                ' The lookup is scoped to the current branch (SucCodigo) and the default currency
                ' code in TextBox6.Tag.
                dsdatos = sentventas.Productos_Datos(codproducto1, EmpCodigo, SucCodigo, codtipocliente, TextBox6.Tag)
                TxtMoneda19.DataBindings.Clear()
                TxtMoneda19.DataBindings.Add(New Binding("Text", dsdatos, "Table.PORCENTAJEIVA"))
                iva = TxtMoneda19.Text
            Else
                iva = TxtMoneda22.Text
            End If
            preciosiniva = dtprecio.Rows(ind - 1)("precioventa")
            ' Adds VAT, then converts the amount into the default currency. For example, a price
            ' of 100 with VAT 22 gives 122; at a price-currency rate of 40 and a default rate of
            ' 1, this becomes 4880, rounded to candecimales digits.
            punitario = preciosiniva + ((preciosiniva * iva) / 100)
            ' Empty rate text fails to convert to Decimal, and a zero default rate raises
            ' DivideByZeroException at the division.
            cotizacionventa = TxtMoneda1.Text
            cotizacioncompra = TxtMoneda24.Text
            preciosiniva = Math.Round((punitario * cotizacioncompra) / cotizacionventa, candecimales)
            ' The converted price is written back into the in-memory table, so the grid shows it
            ' in place of the stored value.
            dtprecio.Rows(ind - 1)("precioventa") = preciosiniva
            preciosiniva = Nothing
        Next ind
        ' Runs after the source is set, so the visible column count reflects the new data.
        Call CalcularAncho(dGdetalle)


    End Sub

    ''' <summary>
    ''' A currency with 0 DECIMALES rounds prices to whole units, and any other uses
    ''' CANDECIMALESIMPORTE. Any exception is shown to the user, and an empty TextBox6 afterwards triggers
    ''' the warning.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim ds As DataSet
        Try

            ds = New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            ' The Tag gets the currency key and the Text its number; MonedaCotizacion reads the
            ' key, and the DECIMALES lookup uses the number.
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            codmoneda = TextBox6.Tag
            Call MonedaCotizacion()
            decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If decimales = 0 Then
                candecimales = 0
            Else
                candecimales = CANDECIMALESIMPORTE
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try
    End Sub


    Private Sub MonedaCotizacion()
        Dim ds As New DataSet
        ' Gets the sale rate for the default currency as of now. Unlike the other two rate boxes,
        ' TxtMoneda1 stays bound to this DataSet.
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Now)
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ' Gets the rate for the given currency as of now; the binding is removed right away, so
        ' only the value stays in TxtMoneda24.
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, Now)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ' Same pattern for the currency key held in TextBox10.Tag, with the result kept in
        ' TxtMoneda15.
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Now)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    Public Sub Grilla()
        ' Toggles the price grid; the prices are reloaded every time it is shown.
        If dGdetalle.Visible = True Then
            dGdetalle.Visible = False
        Else
            dGdetalle.Visible = True
            Call CargarGrilla()
        End If

    End Sub
    Private Sub DGStyle()

        'Make DataGrid TableStyle for the price grid
        Dim aDgridTableStyle As New DataGridTableStyle

        'Set the MappingName to the price table
        aDgridTableStyle.MappingName = "Table"

        aDgridTableStyle.AlternatingBackColor = Color.LightGray

        Dim aDataGridTextBoxColumn As DataGridTextBoxColumn

        aDataGridTextBoxColumn = New DataGridTextBoxColumn

        'Sucursal
        aDataGridTextBoxColumn.MappingName = "NumSucursal"
        aDataGridTextBoxColumn.HeaderText = "Sucursal"
        aDataGridTextBoxColumn.Width = 60
        aDgridTableStyle.GridColumnStyles.Add(aDataGridTextBoxColumn)

        Dim bDataGridTextBoxColumn As DataGridTextBoxColumn

        bDataGridTextBoxColumn = New DataGridTextBoxColumn
        'Tipo cliente
        bDataGridTextBoxColumn.MappingName = "NumTipoCliente"
        bDataGridTextBoxColumn.HeaderText = "Tipo Cliente"
        bDataGridTextBoxColumn.Width = 60
        aDgridTableStyle.GridColumnStyles.Add(bDataGridTextBoxColumn)
        ''
        bDataGridTextBoxColumn = New DataGridTextBoxColumn
        bDataGridTextBoxColumn.MappingName = "DesTipoCliente"
        bDataGridTextBoxColumn.HeaderText = "Descripcion Tipo Cliente"
        bDataGridTextBoxColumn.Width = 140
        aDgridTableStyle.GridColumnStyles.Add(bDataGridTextBoxColumn)

        'Moneda
        bDataGridTextBoxColumn = New DataGridTextBoxColumn
        bDataGridTextBoxColumn.MappingName = "NumMoneda"
        bDataGridTextBoxColumn.HeaderText = "Moneda"
        bDataGridTextBoxColumn.Width = 60
        aDgridTableStyle.GridColumnStyles.Add(bDataGridTextBoxColumn)
        'Prioridad
        bDataGridTextBoxColumn = New DataGridTextBoxColumn
        bDataGridTextBoxColumn.MappingName = "NumPrioridad"
        bDataGridTextBoxColumn.HeaderText = "Prioridad"
        bDataGridTextBoxColumn.Width = 60
        aDgridTableStyle.GridColumnStyles.Add(bDataGridTextBoxColumn)

        aDgridTableStyle.SelectionBackColor = Color.PaleGreen

        '******************************************************
        'Agrega Columnas de precioS CON SU STILO correspondiente

        bDataGridTextBoxColumn = New DataGridTextBoxColumn
        ' PrecioVenta is added last, so CalcularAncho stretches the price column.
        bDataGridTextBoxColumn.MappingName = "PrecioVenta"
        bDataGridTextBoxColumn.HeaderText = "Precio de Venta"
        bDataGridTextBoxColumn.Width = 90
        aDgridTableStyle.GridColumnStyles.Add(bDataGridTextBoxColumn)

        aDgridTableStyle.SelectionBackColor = Color.PaleGreen

        'Set the DataGridTableStyle GridColumNStyles property
        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(aDgridTableStyle)
        dGdetalle.ReadOnly = True

    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim z As New Buscar
        Dim sentFuncion As New Funcion.Funcion
        z.Text = nombre_tabla
        ' Loads the chosen table's code, number and description columns for the company into the
        ' generic search dialog.
        z.Cargar_Datos(sentFuncion.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, campo_para_busqueda, nombre_tabla, CStr(EmpCodigo), 1))
        z.ShowDialog()
        If z.DialogResult = DialogResult.OK Then
            Dim res As parametros = z.ResultadoBusqueda
            ' Campo_clave_tablas is not reset here, so a cancelled dialog leaves its earlier
            ' value.
            Campo_clave_tablas = res.CodBuscar
        End If
        z.Dispose()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub BuscarProductos()
        Dim parametro As String
        parametro = TxtMoneda1.Text
        parametro = parametro.Replace(".", "")
        parametro = parametro.Replace(",", ".")
        If parametro = "0" Then
            parametro = "1"
        End If
        ' Searches only active products (PRODUCTOACTIVO=1) of the company; the chosen key is
        ' returned in Campo_clave_tablas.
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Productos", "P.PRODUCTOACTIVO=1 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "")

        ' A nonzero key loads prices, product data and stock in the same order as
        ' TextBox1_Validated.
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Tag = Campo_clave_tablas
            Me.CargarGrilla()
            Me.Asignar()
            Me.VerificarDatos()
        End If

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
