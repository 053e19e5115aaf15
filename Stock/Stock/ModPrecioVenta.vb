' Lets the user pick a branch, a client, a date range and a product, then lists that client's
' sales of the product and offers to rewrite their prices. TextBox1_Validated drives the main
' path: verPrecio fills the current list price and both costs, then AsignarDataBindsGrilla queries
' the matching sales and builds dtVentas one row at a time through the shared price fields and
' makedataset. The client must be validated before the product, because the sales query needs
' TextBox3.Tag and verPrecio needs listaprecio. The user ticks rows in the grid
' (dGdetalle_MouseUp), and Procesar sends dtVentas to sentVentas.ActualizarPrecios. Window state
' and the two gradient colours are read from ElriVo.xml on load and written back on closing.
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Reflection

Namespace stock
Partial Public Class ModPrecioVenta

    ''' <summary>
    ''' Lookup helper used throughout: Validar_Tabla returns a code for a matching value, and the
    ''' handlers treat a result of 0 as "not found"; Descripcion_Tabla returns a text column for the
    ''' same kind of match.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentPrecioVenta As New SentPrecioVenta.PrecioVenta
    Dim sentVentas As New SentVentas.Ventas
    Dim ann As New Funcion.Sistema

    ''' <summary>
    ''' When True, VerificarDatos reloads ds before the next navigation and then clears the flag;
    ''' Cancelar sets it back so the record set is fetched again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Record set walked by Primero, Anterior, Siguiente and Ultimo through the form's
    ''' BindingContext on its "Table" table.
    ''' </summary>
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Names of the gradient colours; only ColorChanged sets them, and PrecioVenta_Closing writes
    ''' them to ElriVo.xml.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim da As SqlDataAdapter
    Dim ser As New BD.ABD
    Dim sql As String

    ''' <summary>
    ''' costo and costopp hold the whole-number last cost and average cost that verPrecio computes
    ''' for the current product.
    ''' </summary>
    Dim costo, costopp, porcentaje, presuge As Decimal

    Dim dt As New DataTable
    Dim dt2 As New DataTable

    ''' <summary>
    ''' Rows shown in the grid, one per matching sale; the Boolean DETALLE column is the
    ''' "Actualizar" tick that the user toggles and that Procesar sends on.
    ''' </summary>
    Dim dtVentas As New DataTable
    Dim dsimpresiones As New DataSet
    ''' <summary>
    ''' Working values for the sale being added; AsignarDataBindsGrilla or GrabarPrecio fills them,
    ''' and makedataset copies them into the new dtVentas row.
    ''' </summary>
    Dim CantidadProducto As Decimal
    Dim PrecioVentaLista As Decimal
    Dim TotalLinea As Decimal
    Dim PrecioVentaNeto As Decimal
    Dim PrecioVentaBruto As Decimal
    Dim PrecioFactura As Decimal
    Dim PrecioActual As Decimal
    Dim nroventa As String
    Dim Fechaventa As String
    Dim Importe As String
    Dim detalle As Boolean = False
    Dim actualizar As String
    Dim Codventa As Integer
    Dim MODALIDADPAGO As Integer

    ''' <summary>
    ''' Price list code of the selected client, set in TextBox3_Validated and passed to verPrecio to
    ''' pick that list's price.
    ''' </summary>
    Dim listaprecio As Long
    Dim detPrecio As New DataTable
    ''' <summary>
    ''' DecimalMoneda sets decimales to 0, which makes canDecimales 0 and gives every currency box
    ''' whole numbers.
    ''' </summary>
    Dim decimales As Integer
    Dim canDecimales As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario in ElriVo.xml, which sits in the same
    ''' folder as the running assembly. Key "Precios" chooses between a maximised and a normal
    ''' window, and keys "PreciosColor1" and "PreciosColor2" give colour names for the background
    ''' gradient.
    ''' </summary>
    Sub Configuraciones()
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim rutaEnsamblado As String = ensamblado.Location
        Dim directorio As String = rutaEnsamblado
        directorio = Path.GetDirectoryName(rutaEnsamblado)
        Dim ArchivoXML As New FileInfo(directorio + "\ElriVo.xml")
        Dim DocXMl As New XmlDocument()
        DocXMl.Load(ArchivoXML.FullName)
        ' Each entry is checked against all three keys separately, so the order of entries in the
        ' file does not matter.
        For Each nodo As XmlNode In DocXMl("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    ' Setting the colour raises ColorChanged, which repaints the form and records
                    ' the name in color1.
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        Dim ua As String
    End Sub
    ''' <summary>
    ''' Hooks Escape-to-close on each child control and sets fonts and fore colours by exact type
    ''' name. Each text size is the matching Principal size plus 0.25 points, and each colour is
    ''' rebuilt from its red, green and blue parts.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim Letra1 As Single = Principal.TAMANO1 + 0.25
        Dim Letra2 As Single = Principal.TAMANO2 + 0.25
        Dim Letra3 As Single = Principal.TAMANO3 + 0.25
        Dim Letra4 As Single = Principal.TAMANO4 + 0.25

        Dim contador As System.Windows.Forms.Control
        ' Only the direct children of elControl are visited; controls inside a GroupBox or panel
        ' get neither the Escape handler nor the styling.
        For Each contador In elControl.Controls
            AddHandler contador.KeyPress, AddressOf Salir

            ' Type names are compared exactly, so a derived control whose class has another name
            ' keeps its own font and colour.
            If contador.GetType.Name = "TextBox" Or contador.GetType.Name = "RadioButton" Or contador.GetType.Name = "TxtConta" Or contador.GetType.Name = "ComboBox" Or contador.GetType.Name = "TxtMoneda" Or contador.GetType.Name = "DataGrid" Then
                contador.Font = New Font("Microsoft Sans Serif", Letra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                contador.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If contador.GetType.Name = "Label" Or contador.GetType.Name = "GroupBox" Then
                contador.Font = New Font("Microsoft Sans Serif", Letra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                contador.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If contador.GetType.Name = "CheckBox" Then
                contador.Font = New Font("Microsoft Sans Serif", Letra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                contador.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))

            End If
            If contador.GetType.Name = "Button" Then
                contador.Font = New Font("Microsoft Sans Serif", Letra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                contador.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Repaints so OnPaintBackground uses the new colours, and stores both colour names for saving
    ''' on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        ' The empty Catch lets painting carry on when the brush cannot be built, for example when
        ' the client rectangle has zero size; br then stays Nothing, which the Finally check
        ' allows for.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Hooked onto every child by AsignarEventos; character code 27 is Escape, which closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: everything enabled except Cancelar. DeshabilitarBotones below is the exact
    ''' inverse for entry mode.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub
    ''' <summary>
    ''' Resets the entry fields, presets branch "001", empties the grid and hides the price-entry
    ''' controls. It also sets TxtMoneda1 back to 5 decimals, which stays in force until
    ''' DecimalMoneda runs again.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = "001"
        TextBox3.Text = ""
        TextBox5.Text = ""
        TxtMoneda1.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label2.Text = ""
        Label10.Text = ""
        Label19.Text = ""
        Label14.Text = ""
        TxtMoneda1.TxtMonedaDecimales = 5
        dGdetalle.DataSource = Nothing

        TextBox5.Visible = False
        TxtMoneda1.Visible = False
        Label14.Visible = False
        Label6.Visible = False
        Label7.Visible = False
        Label5.Visible = False
        TxtMoneda3.Visible = False
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips. The later visibility assignments override the earlier ones, so
    ''' TextBox5, TxtMoneda1, Label14, Label6 and Label7 end up hidden, while Label3, Label10,
    ''' Label14's partner Label10 and TextBox2 stay shown.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Código de Producto"
        Label2.Text = ""
        Label3.Text = "Sucursal"
        Label6.Text = "Numero de Factura"
        Label7.Text = "Precio de Venta"
        cmdNuevo.Text = "&Nuevo"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Procesar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ver Inf."



        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Actualiza la factura")

        Label10.Text = ""
        Label14.Text = ""
        Label3.Visible = True
        Label6.Visible = True
        Label7.Visible = True
        Label10.Visible = True
        Label14.Visible = True
        TextBox5.Visible = True
        TextBox2.Visible = True
        TxtMoneda1.Visible = True
        TxtMoneda1.TxtMonedaDecimales = 5
        TextBox5.Visible = False
        TxtMoneda1.Visible = False
        Label14.Visible = False
        Label6.Visible = False
        Label7.Visible = False
    End Sub
    ''' <summary>
    ''' Shows text in the fading popup; the string "0" is a sentinel meaning "no message" and shows
    ''' nothing.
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
    ''' The order matters. Styling runs first, then clearing and captions, then the XML settings.
    ''' DecimalMoneda comes last because it overrides the 5 decimals that Limpiar and texto put on
    ''' TxtMoneda1.
    ''' </summary>
    Private Sub PrecioVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        DecimalMoneda()
        HabilitarBotones()
        dGdetalle.Visible = True
    End Sub
    ''' <summary>
    ''' Lazy load: ds is fetched only when CargarDatos is set, so repeated navigation reuses the
    ''' same rows.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, 0, "N")
            ' Refreshes the displayed product from the first record straight after loading.
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones. It writes the current maximised flag ("1" or "0") and both colour
    ''' names into the matching entries, then saves the whole file over the original. Entries
    ''' missing from the file are not created.
    ''' </summary>
    Private Sub PrecioVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Metodo para conocer cual es la ruta que se esta ejecutando  
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim rutaEnsamblado As String = ensamblado.Location
        Dim directorio As String = rutaEnsamblado
        directorio = Path.GetDirectoryName(rutaEnsamblado)
        ' Aqui definimos el archivo su ubicacion y el archivo 
        ' ya en XML lo analizamos para poder leerlo
        Dim ArchivoXML As New FileInfo(directorio + "\ElriVo.xml")
        Dim DocXMl As New XmlDocument()
        DocXMl.Load(ArchivoXML.FullName)
        For Each nodo As XmlNode In DocXMl("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        DocXMl.Save(ArchivoXML.FullName)
    End Sub
    ''' <summary>
    ''' Forces a full repaint so the gradient is redrawn across the new client area.
    ''' </summary>
    Private Sub PrecioVenta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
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
    ''' <summary>
    ''' Despite its name, this button (captioned "Ver Inf.") opens the product movement report
    ''' rather than moving to the last record.
    ''' </summary>
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        InformeMovimientoProducto()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Procesar()
    End Sub
    ''' <summary>
    ''' Starts a new query: buttons go to entry mode, the form is cleared and the grid is hidden
    ''' until a product is validated. Any exception becomes a generic popup.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            CargarGrilla()
            dGdetalle.Visible = False
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns to browse mode and raises CargarDatos so that VerificarDatos refetches ds
    ''' immediately.
    ''' </summary>
    Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
    End Sub
    Sub Eliminar()
        Mensaje("Registro no fue Eliminado")
    End Sub
    Sub Primero()
        VerificarDatos()
        ' After each position change, AsignarDataBinds redisplays the product and CargarGrilla
        ' reloads its prices.
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    Sub Anterior()
        VerificarDatos()
        ' The currency manager keeps Position inside the row range, so Anterior on the first
        ' record and Siguiente on the last leave the position unchanged.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row index; with 10 rows, Position becomes 9.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    ''' <summary>
    ''' Opens the shared product search; a key of 0 means nothing was chosen, so the form is left as
    ''' it is.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas = 0 Then Exit Sub
        TextBox1.Tag = MdBuscador.Campo_clave_tablas
        AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
    End Sub
    ''' <summary>
    ''' Shows the product at ds's current position. Its CODPRODUCTO goes into TextBox1.Tag, which is
    ''' then used to fetch barcode and description into DsMover. The bindings only serve to carry
    ''' those values into the controls; TextBox1's are cleared again afterwards, so typing into it
    ''' does not write back.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODPRODUCTO"))
        ' DsMover is replaced by the new query result on the next line, so the old instance is
        ' released first.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentVentas.DsRecorrerDescripcion(TextBox1.Tag, Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        CargarGrilla()
        Dim ua As Decimal
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but starts from a product key found by the search dialog rather
    ''' than from ds, and also binds Tag from the result.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()

        DsMover = sentVentas.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codproducto"))

        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CargarGrilla()
        Dim ua As Decimal
    End Sub
    ''' <summary>
    ''' Only letters (including ñ and accented vowels), digits, / &amp; # @, backspace (8), Enter
    ''' (13) and * (42) get through. Any other key is swallowed by setting KeyAscii to 0 and marking
    ''' the event handled. Enter moves to the Procesar button, and * opens the product search.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim marchivovalido
        marchivovalido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(marchivovalido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdbuscar.Focus()
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 means the search was cancelled, so the current product stays.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label2.Text = MdBuscador.Campo_descripcion_tablas
                End If
                ' Handled stops the * itself from being typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resolves the typed barcode to a product code in Tag and then loads the price and the sales
    ''' grid. An empty box or an unknown code shows a popup and returns focus to the box.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese el producto")
            TextBox1.Focus()
        End If

        If TextBox1.Text.Trim <> "" Then
            ' The match is on CODIGOBARRA, so Tag receives CODPRODUCTO; 0 means no product has
            ' that barcode.
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            Else
                Label2.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo)
                ' verPrecio must come before AsignarDataBindsGrilla, because the grid reads
                ' PrecioActual from the TxtMoneda1 text that verPrecio fills.
                verPrecio()
                AsignarDataBindsGrilla()
                ' Shows the current price and last cost as read-only fields and hides the priority
                ' fields used by GrabarPrecio.
                TextBox5.Visible = False
                TxtMoneda1.Visible = True
                TxtMoneda1.Enabled = False
                Label14.Visible = False
                Label6.Visible = False
                Label7.Visible = True
                Label7.Text = "Precio Actual"
                Label5.Visible = True
                TxtMoneda3.Visible = True
                TxtMoneda3.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox1. Enter moves to the start date, and * opens the client search,
    ''' which can also match by RUC or identity number (CI).
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim marchivovalido
        marchivovalido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(marchivovalido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO) + ', ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "RUC", "NUMCEDULA", "CI", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = MdBuscador.Campo_clave_tablas
                    TextBox3.Text = MdBuscador.Campo_numero_tablas
                    Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resolves the client number to CODCLIENTE in Tag and loads the client's name and price list.
    ''' verPrecio needs that price list later.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim = "" Then
            Mensaje("Seleccione un cliente")
            TextBox3.Focus()
        End If
        If TextBox3.Text.Trim <> "" Then
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, Principal.EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox3.Focus()
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ', ' + RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox3.Text, Principal.EmpCodigo)
                ' This lookup matches on CODCLIENTE, so it passes the resolved Tag rather than the
                ' typed client number.
                listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox3.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Widens the last visible column so the columns fill the grid. VsBar is always 0 here, and 4
    ''' pixels are kept for borders. Example: client width 500 gives GridWidth 496; a row header of
    ''' 40 plus earlier columns 60+150+100+90 gives 440, so the last column gets 56. Nothing changes
    ''' when the columns already fill the width or more.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As System.Windows.Forms.DataGrid)
        Dim ColCount As Integer = 0
        Dim dt As New DataTable

        dt = CType(data_grid.DataSource, DataTable)
        ColCount = data_grid.VisibleColumnCount
        Dim VsBar As Integer = IIf(False, SystemInformation.VerticalScrollBarWidth, 0)
        Dim GridWidth As Integer = data_grid.ClientSize.Width - VsBar - 4
        Dim TotalWidth As Long
        Dim RowHeaderWidth As Long = data_grid.TableStyles("table").RowHeaderWidth
        Dim i As Integer = 0
        TotalWidth = RowHeaderWidth
        ' The loop stops before the last visible column, because that is the one being resized.
        Do While i < ColCount - 1
            TotalWidth += data_grid.TableStyles("Table").GridColumnStyles(i).Width
            i += 1
        Loop
        If TotalWidth < GridWidth Then
            data_grid.TableStyles("table").GridColumnStyles(ColCount - 1).Width = GridWidth - TotalWidth
        End If
    End Sub
    ''' <summary>
    ''' Applies the "Table" grid style and reloads the product's price rows into dt. Each row's
    ''' PRECIOVENTA is then rounded the same way verPrecio rounds it.
    ''' </summary>
    Private Sub CargarGrilla()
        Dim fila As Integer
        Dim lprecio As Decimal
        Dim coheficiente As Decimal
        DGStyle()
        dt = sentPrecioVenta.CargarPrecio(TextBox1.Tag, 0, Principal.EmpCodigo).Tables("Table")
        For fila = 0 To dt.Rows.Count - 1
            lprecio = CDec(dt.Rows(fila)("PRECIOVENTA"))
            coheficiente = CDec(dt.Rows(fila)("coheficiente"))
            ' A row with a positive VAT percentage gets its VAT added through the coefficient;
            ' DECIMALES 0 rounds to whole units, any other value to 5 places.
            If dt.Rows(fila)("PORCENTAJEIVA") > 0 Then
                If CInt(dt.Rows(fila)("DECIMALES")) = 0 Then
                    lprecio = Math.Round((lprecio * coheficiente), 0)
                Else
                    lprecio = Math.Round((lprecio * coheficiente), 5)
                End If

            Else
                If CInt(dt.Rows(fila)("DECIMALES")) = 0 Then
                    lprecio = Math.Round(lprecio, 0)
                Else
                    lprecio = Math.Round(lprecio, 5)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds dtVentas from scratch with one row for each active sale (ESTADO 0) of the product.
    ''' Only sales for the chosen client and branch whose date falls between the two dates are
    ''' included. Each row carries the invoice price and the prices recomputed from the current
    ''' price.
    ''' </summary>
    Private Sub AsignarDataBindsGrilla()
        Dim indice As Integer
        Dim Registros As Integer
        Dim codigoiva As Long
        Dim IVALOCAL As Decimal
        MakeTable()
        dt2.Rows.Clear()
        CheckBox1.Checked = False

        Try
            ' When the branch was never validated, the code is resolved from its text, which
            ' Limpiar presets to "001".
            If TextBox2.Tag Is Nothing Then
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
            End If
            ' Without a client the sub leaves, but Finally still runs; since dt2 was just cleared,
            ' the grid is emptied.
            If TextBox3.Tag Is Nothing Then
                Mensaje("Seleccione un cliente")
                Exit Sub
            End If
            ' Style 103 formats the sale date as dd/mm/yyyy text. Single quotes in the date
            ' strings are doubled so they stay inside the SQL literals.
            dt2 = sentFuncion.GetDataTable(" " & vbCrLf & _
                                            "SELECT V.CODVENTA, V.NUMVENTA,V.MODALIDADPAGO, VD.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, I.COHEFICIENTE, VD.PRECIOVENTABRUTO, VD.PRECIOVENTANETO, VD.IMPORTELINEA, VD.CANTIDADVENTA, CONVERT(VARCHAR(10),V.FECHAVENTA,103) AS FECHAVENTA, 0 AS CONCILIAR " & _
                                            "FROM VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
                                            "WHERE VD.CODPRODUCTO = " & TextBox1.Tag & " AND V.ESTADO = 0 AND V.CODEMPRESA = " & Principal.EmpCodigo & " AND V.FECHAVENTA BETWEEN '" & Replace(Fecha1.FechaCadena, "'", "''") & "' AND '" & Replace(Fecha2.FechaCadena, "'", "''") & "' " & _
                                            "AND V.CODCLIENTE = " & TextBox3.Tag & " AND V.CODSUCURSAL = " & TextBox2.Tag & " ")
            Registros = dt2.Rows.Count - 1
            For indice = 0 To Registros
                Codventa = dt2.Rows(indice)("CODVENTA")
                nroventa = dt2.Rows(indice)("NUMVENTA")
                Fechaventa = dt2.Rows(indice)("FECHAVENTA")
                ' The invoice's gross price is passed through TxtMoneda2 with 2 decimals. That
                ' formatted text is what makedataset stores as IMPORTE, the price shown in the
                ' grid.
                PrecioFactura = dt2.Rows(indice)("PRECIOVENTABRUTO")
                MODALIDADPAGO = dt2.Rows(indice)("MODALIDADPAGO")
                CheckBox1.Checked = False
                TxtMoneda2.TxtMonedaDecimales = 2
                TxtMoneda2.Text = PrecioFactura
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                PrecioFactura = TxtMoneda2.Text
                ' PrecioActual is the list price with VAT that verPrecio placed in TxtMoneda1.
                PrecioActual = TxtMoneda1.Text
                codigoiva = sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo)
                Dim PrecioSugerido As Decimal
                ' With VAT the net price is the gross price divided by the coefficient and rounded
                ' to whole units. Example: 11000 / 1.1 = 10000. Without VAT the coefficient is
                ' taken as 1 and the price is used unchanged.
                If sentFuncion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", codigoiva, Principal.EmpCodigo) > 0 Then
                    IVALOCAL = CDec(sentFuncion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", codigoiva, Principal.EmpCodigo))
                    PrecioSugerido = Math.Round(PrecioActual / IVALOCAL, 0)
                Else
                    IVALOCAL = 1
                    PrecioSugerido = PrecioActual
                End If
                ' The quantity is looked up by client and product code. REPLACE turns the decimal
                ' point into a comma before the text comes back.
                CantidadProducto = sentFuncion.Descripcion_Tabla("REPLACE(CANTIDADVENTA,'.',',')", "VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA", "CODCLIENTE = " & TextBox3.Tag & " AND CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo)
                ' Line total at the current price, rounded to whole units. Example: 3 × 11000 =
                ' 33000.
                TotalLinea = Math.Round(CantidadProducto * PrecioActual, 0)
                PrecioVentaNeto = Math.Round(PrecioActual / IVALOCAL, 0)
                PrecioVentaLista = PrecioVentaNeto
                PrecioVentaBruto = PrecioActual
                ' makedataset reads the fields just set, so they must all be assigned before this
                ' call.
                makedataset()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ' Runs on success, on error and on the early exit alike. The dtVentas style is always
            ' applied, then the grid is either bound with the first cell selected or emptied along
            ' with its styles.
            MakeStyle()
            If dt2.Rows.Count <> 0 Then
                dGdetalle.DataSource = dtVentas
                indice = dtVentas.Rows.Count - 1
                Dim celda As New DataGridCell(0, 0)
                dGdetalle.CurrentCell = celda
            Else
                dGdetalle.TableStyles.Clear()
                dGdetalle.DataSource = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only ever makes the grid visible; it never hides it.
    ''' </summary>
    Sub Grilla()
        If dGdetalle.Visible = True Then

        Else
            dGdetalle.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Style for the price rows mapped to "Table". The IVA column has width 0, so it is carried but
    ''' not seen. MakeStyle replaces this style whenever the sales grid is built.
    ''' </summary>
    Private Sub DGStyle()
        Dim tablestyle As New DataGridTableStyle
        tablestyle.MappingName = "Table"
        tablestyle.AlternatingBackColor = Color.LightGray

        Dim columnstyle2 As New DataGridTextBoxColumn
        columnstyle2.MappingName = "NumSucursal"
        columnstyle2.HeaderText = "Sucursal"
        columnstyle2.Width = 60
        tablestyle.GridColumnStyles.Add(columnstyle2)

        columnstyle2 = New DataGridTextBoxColumn
        columnstyle2.MappingName = "NUMVENTA"
        columnstyle2.HeaderText = "Numero de Factura"
        columnstyle2.Width = 150
        tablestyle.GridColumnStyles.Add(columnstyle2)

        columnstyle2 = New DataGridTextBoxColumn
        columnstyle2.MappingName = "FECHAVENTA"
        columnstyle2.HeaderText = "Fecha de Venta"
        columnstyle2.Width = 100
        tablestyle.GridColumnStyles.Add(columnstyle2)

        columnstyle2 = New DataGridTextBoxColumn
        columnstyle2.MappingName = "PrecioVentaBRUTO"
        columnstyle2.HeaderText = "Precio de Venta"
        columnstyle2.Width = 90
        tablestyle.GridColumnStyles.Add(columnstyle2)
        tablestyle.SelectionBackColor = Color.PaleGreen
        columnstyle2 = New DataGridTextBoxColumn
        columnstyle2.MappingName = "IVA"
        columnstyle2.HeaderText = ""
        columnstyle2.Width = 0
        tablestyle.GridColumnStyles.Add(columnstyle2)
        tablestyle.SelectionBackColor = Color.PaleGreen

        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(tablestyle)
        dGdetalle.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Column 3 of the dtVentas style is the read-only "Actualizar" tick, so a click there flips
    ''' the row's DETALLE flag here instead. All row selections are then redone so that exactly the
    ''' ticked rows show as selected.
    ''' </summary>
    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp
        Try
            Dim dtg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dtg.HitTest(e.X, e.Y)
            Dim columna As Integer = ht.Column
            Dim indice As Integer

            If dtVentas.Rows(ht.Row)("DETALLE") = False And columna = 3 Then
                dtVentas.Rows(ht.Row)("DETALLE") = True
            ElseIf dtVentas.Rows(ht.Row)("DETALLE") = True And columna = 3 Then
                dtVentas.Rows(ht.Row)("DETALLE") = False
            End If

            For indice = 0 To dtVentas.Rows.Count - 1
                If dtVentas.Rows(indice)("DETALLE") = True Then
                    dGdetalle.[Select](indice)
                Else
                    dGdetalle.UnSelect(indice)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox1. Enter moves to the client field. * opens a branch search
    ''' limited to the current company, and the chosen code fills Tag, the branch number and its
    ''' description.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim marchivovalido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*" 'caracteres validos 

        If InStr(marchivovalido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0 'anula la entrada de teclado
        Else
            If KeyAscii = 13 Then TextBox3.Focus() 'si se presiona enter
            If KeyAscii = 42 Then 'si es asterisco abre buscador
                Dim Campo_consulta, Condicion As String
                Campo_consulta = "RTRIM(DESSUCURSAL)"
                Condicion = "CODEMPRESA = "
                Dim FBuscar As New Buscar
                Dim funcionBuscar As New Funcion.Funcion
                FBuscar.Text = "Sucursal"
                FBuscar.Cargar_Datos(funcionBuscar.Buscar_Tabla("CODSUCURSAL", "NUMSUCURSAL", Campo_consulta, "SUCURSAL", Condicion, Principal.EmpCodigo, 1))
                FBuscar.ShowDialog()
                ' Cancelling the dialog leaves the branch unchanged; the dialog is disposed either
                ' way.
                If FBuscar.DialogResult = DialogResult.OK Then
                    Dim CampoBuscar As parametros
                    CampoBuscar = FBuscar.ResultadoBusqueda
                    TextBox2.Tag = CampoBuscar.CodBuscar
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
                    Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
                End If
                FBuscar.Dispose()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same pattern as the branch field, but it searches price priorities (PRECIOPRIORIDAD). Enter
    ''' moves to the price box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim marchivovalido = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*" 'caracteres validos
        If InStr(marchivovalido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0 'anula la entrada de teclado
        Else
            If KeyAscii = 13 Then TxtMoneda1.Focus() 'si se presiona enter
            If KeyAscii = 42 Then 'si es asterisco abre buscador
                Dim Campo_consulta, Condicion As String
                Campo_consulta = "RTRIM(DESPRIORIDAD)"
                Condicion = "CODEMPRESA = "
                Dim FBuscar As New Buscar
                Dim funcionBuscar As New Funcion.Funcion
                FBuscar.Text = "Prioridad"
                FBuscar.Cargar_Datos(funcionBuscar.Buscar_Tabla("CODPRIORIDAD", "NUMPRIORIDAD", Campo_consulta, "PRECIOPRIORIDAD", Condicion, Principal.EmpCodigo, 1))
                FBuscar.ShowDialog()
                If FBuscar.DialogResult = DialogResult.OK Then
                    Dim CampoBuscar As parametros
                    CampoBuscar = FBuscar.ResultadoBusqueda
                    TextBox5.Tag = CampoBuscar.CodBuscar
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox5.Tag, Principal.EmpCodigo)
                    Label14.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox5.Tag, Principal.EmpCodigo)
                End If
                FBuscar.Dispose()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down move along the fields in the cycle TextBox1 → TextBox2 → TextBox3 → TextBox5 →
    ''' TxtMoneda1 → TextBox1. Each KeyDown handler covers its own step.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Clears and shows the branch, priority and price fields for a manual price entry, then puts
    ''' focus on the branch.
    ''' </summary>
    Sub NuevoPrecio()
        TextBox5.Text = ""
        TxtMoneda1.Text = ""
        Label3.Visible = True
        Label6.Visible = True
        Label7.Visible = True
        Label14.Text = ""
        Label10.Visible = True
        Label14.Visible = True
        TextBox2.Visible = True
        TextBox5.Visible = True
        TxtMoneda1.Visible = True
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Saves one manual price, sent to sentVentas.ModPrecioVenta with the priority code in
    ''' TextBox5.Tag. It runs only when branch, priority and price are all filled in; otherwise it
    ''' names the first missing field. On success it reloads prices and resets the entry fields.
    ''' </summary>
    Sub GrabarPrecio()
        CantidadProducto = 0
        TotalLinea = 0
        PrecioVentaNeto = 0
        PrecioVentaLista = 0
        If TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
        ElseIf TextBox5.Text.Trim = "" Then
            Mensaje("No se ha cargado una Venta")
            TextBox2.Focus()
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("No se ha cargado un Precio")
            TxtMoneda1.Focus()
        Else
            Dim codigoiva As Long
            Dim PorcentajeIva As Decimal
            Dim PrecioSugerido As Decimal
            codigoiva = sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo)
            ' Same VAT rule as the grid path, but neither the net price nor the line total is
            ' rounded here. Example: price 11000, coefficient 1.1 and quantity 2 give a net price
            ' of 10000 and a line total of 22000.
            If sentFuncion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", codigoiva, Principal.EmpCodigo) > 0 Then
                PorcentajeIva = CDec(sentFuncion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", codigoiva, Principal.EmpCodigo))
                PrecioSugerido = Math.Round(CDec(TxtMoneda1.Text) / PorcentajeIva, 0)
            Else
                PorcentajeIva = 1
                PrecioSugerido = CDec(TxtMoneda1.Text)
            End If
            CantidadProducto = sentFuncion.Descripcion_Tabla("REPLACE(CANTIDADVENTA,'.',',')", "VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA", "CODCLIENTE = " & TextBox3.Tag & " AND CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo)
            TotalLinea = CantidadProducto * Val(TxtMoneda1.Text)
            PrecioVentaNeto = Val(TxtMoneda1.Text) / PorcentajeIva
            ' The list price saved is the same value as the net price.
            PrecioVentaLista = PrecioVentaNeto
            PrecioVentaBruto = Val(TxtMoneda1.Text)


            If sentVentas.ModPrecioVenta(TextBox1.Tag, TotalLinea, PrecioVentaBruto, PrecioVentaNeto, PrecioVentaLista, TextBox5.Tag) Then
                Mensaje("Se ha modificado correctamente el Precio")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("Ha ocurrido un error al tratar de modificar Precio")
            End If
        End If
    End Sub
    Sub EliminarPrecio()

    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub
    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoPrecio()
    End Sub
    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarPrecio()
    End Sub
    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click

    End Sub
    ''' <summary>
    ''' Resolves the branch number to CODSUCURSAL in Tag and shows its description; 0 means the
    ''' number does not exist. An empty box is left alone.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox2.Focus()
            Else
                Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as the branch check, for price priorities.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim <> "" Then
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox5.Text, Principal.EmpCodigo)
            If TextBox5.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox5.Focus()
            Else
                Label14.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox5.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Keys are limited to Principal.StringCadena. Enter saves the typed price straight away
    ''' through GrabarPrecio.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0 'anula la entrada de teclado
        Else
            If KeyAscii = 13 Then
                GrabarPrecio()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Keys are limited to Principal.StringCadena. Enter moves to the end date, and * shows the
    ''' date text as the box holds it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0 'anula la entrada de teclado
        Else
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
            If KeyAscii = 42 Then
                Mensaje(Fecha1.FechaCadena)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0 'anula la entrada de teclado
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Mensaje(Fecha2.FechaCadena)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The end date is required. When both dates are set and the end is earlier than the start,
    ''' focus returns to the start date. CDate reads both strings with the current culture.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated

        If Fecha2.FechaCadena = "" Then
            Mensaje("Seleccione una fecha")
            Fecha2.Focus()
            Exit Sub
        End If

        If Fecha1.FechaCadena <> "" AndAlso CDate(Fecha2.FechaCadena) < CDate(Fecha1.FechaCadena) Then
            Mensaje("La Fecha Hasta debe ser mayor")
            Fecha1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Builds a new, empty dtVentas each time it is called. The table name must match MakeStyle's
    ''' MappingName for the style to apply. All columns are strings except DETALLE, which is Boolean
    ''' because the tick column needs it.
    ''' </summary>
    Private Sub MakeTable()
        Dim dtc1 As DataColumn
        Dim dtc2 As DataColumn
        Dim dtc3 As DataColumn
        Dim dtc4 As DataColumn
        Dim dtc5 As DataColumn
        Dim dtc6 As DataColumn
        Dim dtc7 As DataColumn
        Dim dtc8 As DataColumn
        Dim dtc9 As DataColumn
        Dim dtc10 As DataColumn
        Dim dtc11 As DataColumn
        Dim dtc12 As DataColumn
        dtVentas = New DataTable("dtVentas")
        dtVentas.Clear()
        dtc1 = New DataColumn("CODVENTA", GetType(System.String))
        dtc2 = New DataColumn("NUMVENTA", GetType(System.String))
        dtc3 = New DataColumn("FECHAVENTA", GetType(System.String))
        dtc4 = New DataColumn("IMPORTE", GetType(System.String))
        dtc5 = New DataColumn("DETALLE", GetType(System.Boolean))
        dtc6 = New DataColumn("Precioventabruto", GetType(System.String))
        dtc7 = New DataColumn("Precioventaneto", GetType(System.String))
        dtc8 = New DataColumn("Precioventalista", GetType(System.String))
        dtc9 = New DataColumn("IMPORTELINEA", GetType(System.String))
        dtc10 = New DataColumn("MODALIDADPAGO", GetType(System.String))
        dtc11 = New DataColumn("UltimoCosto", GetType(System.String))
        dtc12 = New DataColumn("Costopromedio", GetType(System.String))

        dtVentas.Columns.Add(dtc1)
        dtVentas.Columns.Add(dtc2)
        dtVentas.Columns.Add(dtc3)
        dtVentas.Columns.Add(dtc4)
        dtVentas.Columns.Add(dtc5)
        dtVentas.Columns.Add(dtc6)
        dtVentas.Columns.Add(dtc7)
        dtVentas.Columns.Add(dtc8)
        dtVentas.Columns.Add(dtc9)
        dtVentas.Columns.Add(dtc10)
        dtVentas.Columns.Add(dtc12)
        dtVentas.Columns.Add(dtc11)

    End Sub
    ''' <summary>
    ''' Shows four columns: sale number, date, invoice price and the "Actualizar" tick. The grid is
    ''' read-only, so the tick only changes through dGdetalle_MouseUp.
    ''' </summary>
    Private Sub MakeStyle()
        Dim tablestyle As New DataGridTableStyle
        tablestyle.MappingName = "dtVentas"
        tablestyle.AlternatingBackColor = Color.LightGray
        Dim columnstyle As DataGridTextBoxColumn
        columnstyle = New DataGridTextBoxColumn
        columnstyle.MappingName = "NUMVENTA"
        columnstyle.HeaderText = "Nro Venta"
        columnstyle.Width = 120
        columnstyle.ReadOnly = False
        tablestyle.GridColumnStyles.Add(columnstyle)

        columnstyle = New DataGridTextBoxColumn
        columnstyle.MappingName = "FECHAVENTA"
        columnstyle.HeaderText = "Fecha Venta"
        columnstyle.Width = 120
        columnstyle.ReadOnly = False
        tablestyle.GridColumnStyles.Add(columnstyle)

        columnstyle = New DataGridTextBoxColumn
        columnstyle.MappingName = "IMPORTE"
        columnstyle.HeaderText = "Precio Venta"
        columnstyle.Width = 120
        columnstyle.ReadOnly = False
        tablestyle.GridColumnStyles.Add(columnstyle)

        Dim columnstyleimpresiones As DataGridBoolColumn
        columnstyleimpresiones = New DataGridBoolColumn
        columnstyleimpresiones.MappingName = "DETALLE"
        columnstyleimpresiones.HeaderText = "Actualizar"
        columnstyleimpresiones.Width = 120
        columnstyleimpresiones.Alignment = HorizontalAlignment.Center
        columnstyleimpresiones.ReadOnly = True
        tablestyle.GridColumnStyles.Add(columnstyleimpresiones)

        tablestyle.SelectionBackColor = Color.SteelBlue
        tablestyle.HeaderFont = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(tablestyle)
        dGdetalle.ReadOnly = True
        tablestyle.AllowSorting = False
    End Sub
    ''' <summary>
    ''' Appends one row built from the shared fields. indiceimpresiones is the count before adding
    ''' plus one, so subtracting one lands on the new row. Example: 2 existing rows give 3, and the
    ''' new row is index 2. The costs come from TxtMoneda3 and TxtMoneda4 as filled by verPrecio.
    ''' </summary>
    Private Sub makedataset()
        Dim datarowimpresiones As DataRow
        Dim indiceimpresiones As Integer
        indiceimpresiones = (dtVentas.Rows.Count + 1)
        datarowimpresiones = dtVentas.NewRow
        dtVentas.Rows.Add(datarowimpresiones)
        dtVentas.Rows(indiceimpresiones - 1)("CODVENTA") = Codventa
        dtVentas.Rows(indiceimpresiones - 1)("NUMVENTA") = nroventa
        dtVentas.Rows(indiceimpresiones - 1)("FECHAVENTA") = Fechaventa
        dtVentas.Rows(indiceimpresiones - 1)("IMPORTE") = TxtMoneda2.Text
        dtVentas.Rows(indiceimpresiones - 1)("DETALLE") = CheckBox1.Checked
        dtVentas.Rows(indiceimpresiones - 1)("precioventabruto") = PrecioVentaBruto
        dtVentas.Rows(indiceimpresiones - 1)("precioventaneto") = PrecioVentaNeto
        dtVentas.Rows(indiceimpresiones - 1)("precioventalista") = PrecioVentaLista
        dtVentas.Rows(indiceimpresiones - 1)("IMPORTELINEA") = TotalLinea
        dtVentas.Rows(indiceimpresiones - 1)("MODALIDADPAGO") = MODALIDADPAGO
        dtVentas.Rows(indiceimpresiones - 1)("UltimoCosto") = TxtMoneda3.Text
        dtVentas.Rows(indiceimpresiones - 1)("Costopromedio") = TxtMoneda4.Text
    End Sub
    ''' <summary>
    ''' Only requires a start date; the range check is done when the end date is validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        If Fecha1.FechaCadena = "" Then
            Mensaje("Seleccione una fecha")
            Fecha1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing but warn when there are no sale rows. Otherwise it passes the whole dtVentas,
    ''' ticked and unticked rows alike, together with the product code; on success it clears the
    ''' form.
    ''' </summary>
    Private Sub Procesar()
        If dtVentas.Rows.Count = 0 Then
            Mensaje("No hay ventas a procesar ")
            Exit Sub
        End If
        If sentVentas.ActualizarPrecios(dtVentas, TextBox1.Tag) Then
            Mensaje("Se ha modificado correctamente el Precio")
            Limpiar()
            HabilitarBotones()
        Else
            Mensaje("Ha ocurrido un error al tratar de modificar Precio")
        End If
    End Sub
    ''' <summary>
    ''' Fetches the product's price under the client's price list (listaprecio) and rounds it like
    ''' CargarGrilla. Example: 1000 × 1.1 = 1100 with DECIMALES 0. When several rows come back, the
    ''' last row's price is the one shown; with no rows, lprecio stays 0.
    ''' </summary>
    Sub verPrecio()
        'aquí se calcula el precio de venta debido a que el ultimo costo es sin iva
        'y que en la factura de venta esta con iva
        Dim fila As Integer
        Dim lprecio As Decimal
        Dim coheficiente As Decimal
        dt = sentPrecioVenta.CargarPrecioTipolista(TextBox1.Tag, listaprecio, 0, Principal.EmpCodigo).Tables("Table")
        For fila = 0 To dt.Rows.Count - 1
            lprecio = CDec(dt.Rows(fila)("PRECIOVENTA"))
            coheficiente = CDec(dt.Rows(fila)("coheficiente"))
            If dt.Rows(fila)("PORCENTAJEIVA") > 0 Then
                If CInt(dt.Rows(fila)("DECIMALES")) = 0 Then
                    lprecio = Math.Round((lprecio * coheficiente), 0)
                Else
                    lprecio = Math.Round((lprecio * coheficiente), 5)
                End If

            Else
                If CInt(dt.Rows(fila)("DECIMALES")) = 0 Then
                    lprecio = Math.Round(lprecio, 0)
                Else
                    lprecio = Math.Round(lprecio, 5)
                End If

            End If
        Next
        TxtMoneda1.Text = lprecio
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        ' Both costs without VAT are rounded to whole units. Math.Round on a Decimal rounds halves
        ' to even: 1234.5 gives 1234 and 1235.5 gives 1236.
        TxtMoneda3.Text = sentFuncion.TraeCostoSinIva(TextBox1.Tag)

        costo = TxtMoneda3.Text
        costo = Math.Round(costo, 0)
        TxtMoneda3.Text = costo
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        TxtMoneda4.Text = sentFuncion.TraeCostoPPSinIva(TextBox1.Tag)
        costopp = TxtMoneda4.Text

        costopp = Math.Round(costopp, 0)
        TxtMoneda4.Text = costopp

        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub
    ''' <summary>
    ''' decimales is set to 0 just before the test, so canDecimales is always 0 and all four
    ''' currency boxes show whole numbers.
    ''' </summary>
    Sub DecimalMoneda()

        decimales = 0
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda3.TxtMonedaDecimales = canDecimales
        TxtMoneda2.TxtMonedaDecimales = canDecimales
        TxtMoneda1.TxtMonedaDecimales = canDecimales

    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

    End Sub

    Private Sub dGdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGdetalle.Navigate

    End Sub

    ''' <summary>Every stock movement of the product shown, in the report viewer.</summary>
    Private Sub InformeMovimientoProducto()
        ' Val turns the product key into a number for the report condition; the other report
        ' filters are passed as empty strings.
        MostrarInforme(New Reportes.infFichaArticulo, informe.InfFichaArticulo("", "", "", "", "AND P.CODPRODUCTO = " & Val(TextBox1.Tag), ""))
    End Sub
End Class
End Namespace
