' Lets the user pick a product, branch, client and sale, lists that product's sales in a grid, and
' rewrites one sale line's prices from a gross price typed into a currency box. On load, the form
' styles its direct child controls and applies window state and gradient colours read from
' ElriVo.xml next to the running assembly; on closing, it writes the same keys back. The
' navigation buttons go through VerificarDatos, which fetches the product list into ds only while
' CargarDatos is True, then move the BindingContext position and rebind through AsignarDataBinds,
' which reloads the grid via CargarGrilla. The text boxes' Tag properties carry the database keys
' (product, branch, client, sale) that CargarGrilla and GrabarPrecio pass to objVentas.
' GrabarPrecio checks the inputs, turns the gross price into a net price with the product's IVA
' value, and saves through ModPrecioVenta.
Imports System.Data.OleDb
Imports Funcion
Imports SentPC
Imports SentDetallePc
Imports SentVentas
Imports BD.ABD
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO

Namespace stock
Partial Public Class ModPrecioVentaNuevo

    ''' <summary>
    ''' Form-wide helper used for every lookup by number or code (Validar_Tabla, Descripcion_Tabla)
    ''' and for splitting stored colours into red, green and blue.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Supplies the product list for navigation, the per-product details, the sales shown in the
    ''' grid and the price update itself.
    ''' </summary>
    Private objVentas As New SentVentas.Ventas
    Private ann As New Funcion.Sistema


    ''' <summary>
    ''' True means ds must be fetched again on the next VerificarDatos. It starts True so the first
    ''' navigation loads data, and Cancelar sets it back to True to force a reload.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Product list walked by the navigation buttons through BindingContext(ds, "Table").
    ''' VerificarDatos replaces it with a new DataSet object, so a reload gets a fresh currency
    ''' manager keyed on that new object.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Holds the barcode and description of the current product; it is disposed and replaced on
    ''' every rebind.
    ''' </summary>
    Private DsMover As New DataSet
    ''' <summary>
    ''' Gradient colour names are set only when ColorChanged fires and are written to the XML file
    ''' when the form closes.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    Private da As SqlDataAdapter
    Private ser As New BD.ABD
    Private sql As String
    Private costo As Decimal

    Private porcentaje As Decimal
    Private presuge As Decimal

    Private dt As DataTable
    ''' <summary>
    ''' Working values for GrabarPrecio, which fills them just before calling ModPrecioVenta.
    ''' </summary>
    Private CantidadProducto As Decimal
    Private PrecioVentaLista As Decimal
    Private TotalLinea As Decimal
    Private PrecioVentaNeto As Decimal
    Private PrecioVentaBruto As Decimal
    ''' <summary>
    ''' Rebuilt as an empty six-column table each time CargarGrilla runs; the grid itself is bound
    ''' to dt.
    ''' </summary>
    Public detConci As DataTable
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and applies the keys under
    ''' configuration/Usuario. Precios "1" maximizes the form and any other value restores it to
    ''' normal. PreciosColor1 and PreciosColor2 set the two gradient pickers by colour name.
    ''' </summary>
    Public Sub Configuraciones()


        'TOMAR CONFIGURACIONES
        Dim miAsemblado As Reflection.Assembly
        miAsemblado = Reflection.Assembly.GetExecutingAssembly
        'Creamos un objeto FileInfo usando la ubicación del ensamblado en ejecución.
        Dim va As String
        va = miAsemblado.Location

        Dim output2 As String
        output2 = va
        ' output2 ends up as the assembly's directory, and the file name is appended after a
        ' backslash.
        output2 = Path.GetDirectoryName(va)

        Dim output As New FileInfo(output2 & "\ElriVo.xml")


        Dim XMLDoc As New XmlDocument()
        XMLDoc.Load(output.FullName)

        Dim xNod1 As XmlNode
        ' Only child elements named "add" are inspected, so comments or other nodes under Usuario
        ' are passed over by the Name check.
        For Each xNod1 In XMLDoc.Item("configuration").Item("Usuario")
            If xNod1.Name = "add" Then
                ' Each add node is tested against all three keys on its own, so their order in the
                ' file does not matter; if a key repeats, the last occurrence wins.
                If xNod1.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If xNod1.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNod1.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    Me.TopLeftColor.Color = _
                     Color.FromName(xNod1.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNod1.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    Me.BottomRightColor.Color = _
                     Color.FromName(xNod1.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Hooks the Escape handler and applies fonts and fore colours to the direct children of
    ''' elControl only; controls nested inside a container are not visited. Styling picks the
    ''' control by exact runtime type name, so a subclass with a different class name gets the
    ''' Escape handler but no styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        'QUE TODO CONTROL SALGA CUANDO SE  PRESIONE ESCAPE
        '*****************************************************
        Dim sentFuncion As New Funcion.Funcion
        ' Each font size is the stored size plus a quarter point; for example, TAMANO1 of 8 gives
        ' 8.25.
        Dim user_total1 As Single = Principal.TAMANO1 + 0.25
        Dim user_total2 As Single = Principal.TAMANO2 + 0.25
        Dim user_total3 As Single = Principal.TAMANO3 + 0.25
        Dim user_total4 As Single = Principal.TAMANO4 + 0.25
        Dim elemento As Control
        For Each elemento In elControl.Controls
            AddHandler elemento.KeyPress, AddressOf Salir
            ' Custom TxtConta and TxtMoneda controls are matched by class name and styled like
            ' plain text boxes, using size 1 and colour 1.
            If elemento.GetType.Name = "TextBox" Or elemento.GetType.Name = _
            "RadioButton" Or elemento.GetType.Name = "TxtConta" Or elemento.GetType.Name = _
            "ComboBox" Or elemento.GetType.Name = "TxtMoneda" Or elemento.GetType.Name = "DataGrid" Then
                elemento.Font = New Font("Microsoft Sans Serif", user_total1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The stored colour is split into its components through sentFuncion, and the
                ' three-argument FromArgb makes the result fully opaque.
                elemento.ForeColor = _
                Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), _
                                  sentFuncion.ColorGreen(Principal.CONCOLOR1), _
                                      sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            ' Labels and group boxes use size 2 with colour 2, check boxes use size 1 with colour
            ' 4, and buttons use size 3 with colour 3.
            If elemento.GetType.Name = "Label" Or elemento.GetType.Name = "GroupBox" Then
                elemento.Font = New Font("Microsoft Sans Serif", user_total2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = _
                Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), _
                                  sentFuncion.ColorGreen(Principal.CONCOLOR2), _
                                      sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If elemento.GetType.Name = "CheckBox" Then
                elemento.Font = New Font("Microsoft Sans Serif", user_total1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = _
                Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), _
                                  sentFuncion.ColorGreen(Principal.CONCOLOR4), _
                                      sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If elemento.GetType.Name = "Button" Then
                elemento.Font = New Font("Microsoft Sans Serif", user_total3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = _
                Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), _
                                  sentFuncion.ColorGreen(Principal.CONCOLOR3), _
                                      sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Refresh repaints the gradient at once, and the colour names are kept so PrecioVenta_Closing
    ''' can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
      Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        'refresh form to repaint gradient
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from the top-left picker colour to the bottom-right one across
    ''' the whole client area instead of the default background. The empty Catch swallows the
    ''' exception a zero-sized rectangle raises, as when the form is minimized, so the background is
    ''' simply left unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'use color pickers to pick linear gradient brush colors
        Try
            Using b As System.Drawing.Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Character code 27 is Escape; closing the form also runs PrecioVenta_Closing, which saves the
    ''' settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '****************************************************
        'Si se presiona la tecla ESCAPE todo control se sale
        '****************************************************
        Dim kc As Short = Asc(e.KeyChar)

        If kc = 27 Then
            Me.Close()
        End If
    End Sub
#Region "Habilitar Botones"
    ''' <summary>
    ''' Browse mode: navigation, search, new and delete are on, and Cancelar is off.
    ''' DeshabilitarBotones is the exact mirror for edit mode.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdbuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub
    Public Sub DeshabilitarBotones()

        Me.cmdNuevo.Enabled = False
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdbuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub
#End Region
#Region "Limpiar"
    ''' <summary>
    ''' Clears the entry fields for a fresh entry and puts "001" as the default branch number. The
    ''' Tag values of the text boxes are left as they were.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = "001"
        TextBox3.Text = ""
        Me.TextBox5.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha2.Text = ""
        Label2.Text = ""
        Label10.Text = ""
        Label19.Text = ""
        Label14.Text = ""
        Me.TxtMoneda1.TxtMonedaDecimales = 5
    End Sub
#End Region
    ''' <summary>
    ''' Sets captions, access-key buttons (the &amp; marks the Alt letter), tooltips and the
    ''' visibility of the price-entry controls.
    ''' </summary>
    Sub texto()
        Me.Label1.Text = "Código de Producto"
        Me.Label2.Text = ""
        Me.Label3.Text = "Sucursal"
        Me.Label6.Text = "Numero de Factura"
        Me.Label7.Text = "Precio de Venta"


        'Botones
        cmdNuevo.Text = "&Nuevo"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        Me.Label10.Text = ""
        Me.Label14.Text = ""
        Me.Label3.Visible = True
        Me.Label6.Visible = True
        Me.Label7.Visible = True
        Me.Label10.Visible = True
        Me.Label14.Visible = True
        Me.TextBox5.Visible = True
        Me.TextBox2.Visible = True
        Me.TxtMoneda1.Visible = True
        Me.TxtMoneda1.TxtMonedaDecimales = 5
    End Sub
    ''' <summary>
    ''' A message of "0" means nothing to show; any other text sets the popup's title, text and auto
    ''' show/hide behaviour.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            '*****Cambiamos las propiedades**'
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
            '************************************
        End If
    End Sub

    ''' <summary>
    ''' AsignarEventos runs first so every direct child is hooked before the fields are filled. The
    ''' product list is not loaded here; the first navigation or Cancelar loads it through
    ''' VerificarDatos.
    ''' </summary>
    Private Sub PrecioVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        Me.dGdetalle.Visible = True
    End Sub
    ''' <summary>
    ''' Loads the product list lazily: only when CargarDatos is set does it fetch it again with
    ''' DsRecorrerCodigo(EmpCodigo, 0, "N") and bind the first row, then clear the flag so later
    ''' moves reuse ds.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = objVentas.DsRecorrerCodigo(Principal.EmpCodigo, 0, "N")
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: updates the same three keys in the same file, writing "1" or "0"
    ''' for the window state and the remembered colour names, then saves.
    ''' </summary>
    Private Sub PrecioVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '*************************************
        'ubicamos al archivo del proyecto actual 
        Dim miAsemblado As Reflection.Assembly
        miAsemblado = Reflection.Assembly.GetExecutingAssembly
        'Creamos un objeto FileInfo usando la ubicación del ensamblado en ejecución.
        Dim va As String
        va = miAsemblado.Location

        Dim output2 As String
        output2 = va
        output2 = Path.GetDirectoryName(va)

        Dim output As New FileInfo(output2 & "\ElriVo.xml")


        Dim XMLDoc As New XmlDocument()
        XMLDoc.Load(output.FullName)
        '***************************

        Dim xNod1 As XmlNode
        For Each xNod1 In XMLDoc.Item("configuration").Item("Usuario")
            If xNod1.Name = "add" Then
                If xNod1.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNod1.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNod1.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNod1.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    xNod1.Attributes.GetNamedItem("value").Value = color1
                End If
                If xNod1.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    xNod1.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' Saving overwrites ElriVo.xml in place with the updated attribute values.
        XMLDoc.Save(output.FullName)

    End Sub

    ''' <summary>
    ''' A full repaint makes the gradient stretch over the new client area.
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

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Enters edit mode and clears the fields. Because Limpiar emptied TextBox1, CargarGrilla only
    ''' rebuilds detConci here, and the grid is then hidden. While it stays hidden, later
    ''' CargarGrilla calls skip the sales query until Grilla shows it again.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()


            CargarGrilla()
            Me.dGdetalle.Visible = False
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns to browse mode and forces a reload by setting CargarDatos before VerificarDatos,
    ''' which binds the first product of the freshly fetched list.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        Limpiar()
        VerificarDatos()

    End Sub
    ''' <summary>
    ''' Only shows a popup; no record is removed.
    ''' </summary>
    Public Sub Eliminar()
        Mensaje("Registro no fue Eliminado")
    End Sub
    ''' <summary>
    ''' Each navigation method makes sure ds is loaded, moves the currency manager for "Table",
    ''' copies the new row into the controls and reloads the grid. The currency manager keeps
    ''' Position inside the row range, so Anterior on the first row or Siguiente on the last leaves
    ''' the position unchanged.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()


        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
        CargarGrilla()

    End Sub
    Public Sub Anterior()
        VerificarDatos()

        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)


        CargarGrilla()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()

        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)


        CargarGrilla()
    End Sub
    ''' <summary>
    ''' Opens the product search; a nonzero Campo_clave_tablas means a product was chosen, and its
    ''' key drives the same binding path as navigation.
    ''' </summary>
    Public Sub Buscar()

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Copies values from the current row instead of keeping a live link. The Tag binding pulls
    ''' CODPRODUCTO, that key fetches barcode and description into DsMover, and the Text bindings
    ''' push them into the controls. TextBox1's bindings are then cleared, so the user can type over
    ''' the values without writing back to the data. Label2 stays bound to DsMover until the next
    ''' rebind clears it.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        '****************************************
        'Hace los DataBinds de los controles
        '****************************************
        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()


        Me.TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODPRODUCTO"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = objVentas.DsRecorrerDescripcion(TextBox1.Tag, Principal.EmpCodigo)
        Me.TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        Me.Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))

        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()

        CargarGrilla()

    End Sub
    ''' <summary>
    ''' Same copy-then-unbind pattern as AsignarDataBinds, but it starts from the key returned by
    ''' the search dialog and unbinds both TextBox1 and Label2.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)


        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()


        DsMover.Dispose()
        DsMover.Clear()
        DsMover = objVentas.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)
        Me.TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        Me.TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codproducto"))
        Me.Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))

        Me.TextBox1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()

        CargarGrilla()
    End Sub
    ''' <summary>
    ''' Accepts only letters (including ñ and accented vowels), digits, / &amp; # @, Backspace,
    ''' Enter and *; any other key, including space, is set to 0 and swallowed. Enter moves on to
    ''' the sale box. * opens the product search, fills key, barcode and description, and is itself
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim kc As Short = Asc(e.KeyChar)
        Dim cadena_e As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(cadena_e, Chr(kc)) = 0 Then
            kc = 0
        Else
            If kc = Keys.Enter Then
                TextBox5.Focus()
            End If
            If kc = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label2.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If kc = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Turns the typed barcode into CODPRODUCTO; 0 means no match, so focus returns to the box. A
    ''' match fills the description and reloads the grid for that product.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            Else

                Label2.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Principal.EmpCodigo)
                CargarGrilla()

            End If

        End If
    End Sub
    ''' <summary>
    ''' Same key filter as the product box. Enter moves to Fecha1, and * opens a client search that
    ''' shows "last name, first name" with RUC and CI as extra columns.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim kc As Short = Asc(e.KeyChar)
        Dim cadena_e As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(cadena_e, Chr(kc)) = 0 Then
            kc = 0
        Else
            If kc = Keys.Enter Then
                Fecha1.Focus()
            End If
            If kc = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO) + ', ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "RUC", "NUMCEDULA", "CI", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = MdBuscador.Campo_clave_tablas
                    TextBox3.Text = MdBuscador.Campo_numero_tablas
                    Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If kc = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Turns the client number into CODCLIENTE; 0 means not found, and a match shows the client's
    ''' full name.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim <> "" Then
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, Principal.EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox3.Focus()
            Else
                Me.Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ', ' + RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox3.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stretches the last visible column so the columns fill the grid. The code adds the row header
    ''' width and every visible column except the last, and if that total is smaller than the usable
    ''' width, gives the difference to the last column. For example, with a client width of 504 the
    ''' usable width is 500; if the header and earlier columns add up to 441, the last column
    ''' becomes 59. If the columns already fill the width, nothing changes.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As DataGrid)
        '****************************************************************
        'Calcula el ancho de las columnas del grid de forma automática
        '****************************************************************
        Dim total_columnas_grid As Integer = 0
        Dim data_table As New DataTable
        data_table = data_grid.DataSource
        total_columnas_grid = data_grid.VisibleColumnCount
        ' The condition is the constant False, so the scroll bar width is always 0 and is never
        ' subtracted.
        Dim scroll_bar As Integer = IIf(False, SystemInformation.VerticalScrollBarWidth, 0)
        Dim ancho_grid As Integer = data_grid.ClientSize.Width - scroll_bar - 4
        Dim ancho_columnas As Long = data_grid.TableStyles("table").RowHeaderWidth
        Dim i_col As Integer = 0
        Do While i_col < total_columnas_grid - 1
            ancho_columnas += data_grid.TableStyles("Table").GridColumnStyles(i_col).Width
            i_col += 1
        Loop
        If ancho_columnas < ancho_grid Then
            'asigna a la ultima columna espacios en blanco.
            data_grid.TableStyles("table").GridColumnStyles(total_columnas_grid - 1).Width = _
                   ancho_grid - ancho_columnas
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds detConci every time. It queries sales only while the grid is visible and a product
    ''' barcode is present, passing the product, branch and client keys held in the Tag properties.
    ''' The style must be installed before binding so its "Table" mapping matches the table taken
    ''' from the result.
    ''' </summary>
    Private Sub CargarGrilla()
        '****************************************
        'Carga AsignarDataBinds de la grilla
        '****************************************

        Me.MakeTable()

        'FACTURAS
        If Me.dGdetalle.Visible = True And Me.TextBox1.Text <> "" Then
            DGStyle()
            'CargarVenta (prod, empresa, sucursal, cli)
            dt = objVentas.CargarVenta(TextBox1.Tag, Principal.EmpCodigo, TextBox2.Tag, TextBox3.Tag).Tables("Table")
            dGdetalle.DataSource = dt
            CalcularAncho(dGdetalle)
        End If

    End Sub
    ''' <summary>
    ''' Six string columns plus a Boolean CONCILIAR column, mirroring the grid columns set up by
    ''' DGStyle.
    ''' </summary>
    Private Sub MakeTable()
        detConci = New DataTable("detConci")
        detConci.Clear()
        Dim column1 As New DataColumn("NUMSUCURSAL", GetType(System.String))
        Dim column2 As New DataColumn("NUMVENTA", GetType(System.String))
        Dim column3 As New DataColumn("FECHAVENTA", GetType(System.String))
        Dim column4 As New DataColumn("PRECIOVENTABRUTO", GetType(System.String))
        Dim column5 As New DataColumn("IVA", GetType(System.String))
        Dim column6 As New DataColumn("CONCILIAR", GetType(System.Boolean))
        detConci.Columns.Add(column1)
        detConci.Columns.Add(column2)
        detConci.Columns.Add(column3)
        detConci.Columns.Add(column4)
        detConci.Columns.Add(column5)
        detConci.Columns.Add(column6)

    End Sub


    ''' <summary>
    ''' Only makes the grid visible; rows appear at the next CargarGrilla, for example on navigation
    ''' or after leaving the product box.
    ''' </summary>
    Public Sub Grilla()
        If Me.dGdetalle.Visible = True Then
        Else
            Me.dGdetalle.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the single table style for tables named "Table". The column order fixes the indexes
    ''' dGdetalle_MouseUp reads: 1 is the invoice number and 3 is the gross price. The IVA column
    ''' has width 0, so it is kept in the style but not seen.
    ''' </summary>
    Private Sub DGStyle()
        Dim dts As New DataGridTableStyle
        dts.MappingName = "Table"
        dts.AlternatingBackColor() = Color.LightGray

        Dim cs As DataGridTextBoxColumn
        cs = New DataGridTextBoxColumn
        cs.MappingName = "NumSucursal"
        cs.HeaderText = "Sucursal"
        cs.Width = 60
        dts.GridColumnStyles.Add(cs)


        cs = New DataGridTextBoxColumn
        cs.MappingName = "NUMVENTA"
        cs.HeaderText = "Numero de Factura"
        cs.Width = 150
        dts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "FECHAVENTA"
        cs.HeaderText = "Fecha de Venta"
        cs.Width = 100
        dts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "PrecioVentaBRUTO"
        cs.HeaderText = "Precio de Venta"
        cs.Width = 90
        dts.GridColumnStyles.Add(cs)

        dts.SelectionBackColor() = Color.PaleGreen

        cs = New DataGridTextBoxColumn
        cs.MappingName = "IVA"
        cs.HeaderText = ""
        cs.Width = 0
        dts.GridColumnStyles.Add(cs)

        dts.SelectionBackColor() = Color.PaleGreen


        'datagrid del detalle
        Dim gc3 As New DataGridBoolColumn
        ' Check box column for CONCILIAR; both this column and the whole grid are read-only, so
        ' the boxes cannot be ticked from the grid.
        gc3.MappingName() = "CONCILIAR"
        gc3.HeaderText() = "Agregar"
        gc3.Width() = 70
        gc3.Alignment() = HorizontalAlignment.Center
        gc3.ReadOnly = True
        dts.GridColumnStyles.Add(gc3)
        dts.SelectionBackColor() = Color.PaleGreen

        Me.dGdetalle.TableStyles.Clear()
        Me.dGdetalle.TableStyles.Add(dts)
        Me.dGdetalle.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Copies the clicked row into the entry fields: the invoice number from column 1 goes to
    ''' TextBox5, its CODVENTA key is looked up into the Tag, and the gross price from column 3 goes
    ''' to TxtMoneda1. A click outside the rows gives a row of -1 and throws; the empty Catch
    ''' absorbs it, and Finally still puts the cursor in the price box.
    ''' </summary>
    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Me.TextBox5.Text = dGdetalle.Item(hti.Row, 1)
            Me.TextBox5.Tag = sentFuncion.Descripcion_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox5.Text, Principal.EmpCodigo)
            Me.TxtMoneda1.Text = dGdetalle.Item(hti.Row, 3)
            Me.dGdetalle.Select(hti.Row)
            Me.cmdSiguiente.Enabled = True
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)

        Catch
        Finally
            Me.TxtMoneda1.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Same key filter. Enter moves to the client box. * opens the generic Buscar dialog over
    ''' branches for the current company; on OK the chosen code goes to Tag, and the branch number
    ''' and description are read back by that code. The dialog is disposed either way.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim kc As Short = Asc(e.KeyChar)
        Dim cadena_e As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(cadena_e, Chr(kc)) = 0 Then
            kc = 0
        Else
            If kc = Keys.Enter Then
                TextBox3.Focus()
            End If
            If kc = 42 Then

                Dim campos As String
                Dim condicion As String
                campos = "RTRIM(DESSUCURSAL)"
                condicion = "CODEMPRESA = "

                Dim buscador As New Buscar
                Dim funcionBusqueda As New Funcion.Funcion
                buscador.Text = "Sucursal"
                buscador.Cargar_Datos(funcionBusqueda.Buscar_Tabla("CODSUCURSAL", "NUMSUCURSAL", campos, "SUCURSAL", condicion, Principal.EmpCodigo, 1))
                buscador.ShowDialog()


                If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscador.ResultadoBusqueda
                    TextBox2.Tag = resultado.CodBuscar
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
                    Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
                End If
                buscador.Dispose()
                e.Handled = True
            End If
        End If
        If kc = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the branch box, but * searches PRECIOPRIORIDAD and fills Tag, number and
    ''' description from the chosen priority code. Enter moves to the price box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim kc As Short = Asc(e.KeyChar)
        Dim cadena_e As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(cadena_e, Chr(kc)) = 0 Then
            kc = 0
        Else
            If kc = Keys.Enter Then
                Me.TxtMoneda1.Focus()
            End If
            If kc = 42 Then

                Dim campos As String
                Dim condicion As String
                campos = "RTRIM(DESPRIORIDAD)"
                condicion = "CODEMPRESA = "

                Dim buscador As New Buscar
                Dim funcionBusqueda As New Funcion.Funcion
                buscador.Text = "Prioridad"
                buscador.Cargar_Datos(funcionBusqueda.Buscar_Tabla("CODPRIORIDAD", "NUMPRIORIDAD", campos, "PRECIOPRIORIDAD", condicion, Principal.EmpCodigo, 1))
                buscador.ShowDialog()


                If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscador.ResultadoBusqueda
                    TextBox5.Tag = resultado.CodBuscar
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox5.Tag, Principal.EmpCodigo)
                    Label14.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox5.Tag, Principal.EmpCodigo)
                End If
                buscador.Dispose()
                e.Handled = True
            End If
        End If
        If kc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus between fields: Up goes to the product box, Down to the client
    ''' box. The other KeyDown handlers continue the cycle from TextBox5 to the price box and from
    ''' there back to the product box.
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
                Me.TxtMoneda1.Focus()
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
    ''' Clears the sale and price so another sale of the same product can be repriced; product,
    ''' branch and client stay, and focus starts at the branch box.
    ''' </summary>
    Public Sub NuevoPrecio()

        Me.TextBox5.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.Label3.Visible = True
        Me.Label6.Visible = True
        Me.Label7.Visible = True
        Me.Label14.Text = ""
        Me.Label10.Visible = True
        Me.Label14.Visible = True
        Me.TextBox2.Visible = True
        Me.TextBox5.Visible = True
        Me.TxtMoneda1.Visible = True

        TextBox2.Focus()

    End Sub
    ''' <summary>
    ''' The checks run in the order branch, sale, price, client; the first empty one shows its
    ''' message and takes focus, and nothing is saved. After that, the product's tax code is looked
    ''' up. A positive rate reads its IVA value as a divisor; otherwise IVA is 1 and gross equals
    ''' net. The quantity comes from this client's sale lines for this product.
    ''' </summary>
    Public Sub GrabarPrecio()
        CantidadProducto = 0
        TotalLinea = 0
        PrecioVentaNeto = 0
        PrecioVentaLista = 0
        If TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
        Else
            If TextBox5.Text.Trim = "" Then
                Mensaje("No se ha cargado una Venta")
                TextBox5.Focus()
            Else
                If TxtMoneda1.Text.Trim = "" Then
                    Mensaje("No se ha cargado un Precio")
                    TxtMoneda1.Focus()
                ElseIf TextBox3.Text.Trim = "" Then
                    Mensaje("No se ha cargado un Cliente")
                    TextBox3.Focus()
                Else

                    Dim IVA As Decimal
                    Dim IdIva As Long
                    IdIva = sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo)
                    Dim PrecioBruto As Decimal
                    If sentFuncion.Validar_Tabla("PORCENTAJEIVA", "IVA", "CODIVA", IdIva, Principal.EmpCodigo) > 0 Then
                        IVA = CDec(sentFuncion.Descripcion_Tabla("''), (COHEFICIENTE", "IVA", "CODIVA", IdIva, Principal.EmpCodigo))
                        PrecioBruto = (CDec(TxtMoneda1.Text)) / IVA
                        PrecioBruto = System.Math.Round(PrecioBruto, 0)
                    Else
                        IVA = 1
                        PrecioBruto = CDec(TxtMoneda1.Text)
                    End If

                    ' REPLACE turns the decimal point in the stored quantity into a comma before
                    ' CDec parses it under the current culture.
                    CantidadProducto = CDec(sentFuncion.Descripcion_Tabla("REPLACE(CANTIDADVENTA,'.',',')", "VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA", "CODCLIENTE = " & TextBox3.Tag & " AND CODPRODUCTO", TextBox1.Tag, Principal.EmpCodigo))
                    ' For example, with a gross of 11000, IVA 1.1 and quantity 3, TotalLinea is
                    ' 33000 and both net and list prices are 10000.
                    TotalLinea = CantidadProducto * CDec(TxtMoneda1.Text)

                    PrecioVentaNeto = CDec(TxtMoneda1.Text) / IVA
                    PrecioVentaLista = PrecioVentaNeto
                    PrecioVentaBruto = CDec(TxtMoneda1.Text)

                    ' The row is chosen by the product key and the sale key taken from
                    ' TextBox5.Tag. On success, the grid is reloaded, the fields are reset for the
                    ' next sale and the form returns to browse mode.
                    If objVentas.ModPrecioVenta(TextBox1.Tag, TotalLinea, PrecioVentaBruto, PrecioVentaNeto, PrecioVentaLista, TextBox5.Tag) Then
                        Mensaje("Se ha modificado correctamente el Precio")
                        CargarGrilla()
                        Me.NuevoPrecio()
                        Me.HabilitarBotones()
                    Else
                        Mensaje("Ha ocurrido un error al tratar de modificar Precio")
                    End If

                End If
            End If
        End If

    End Sub
    Public Sub EliminarPrecio()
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
    ''' Turns the typed branch number into CODSUCURSAL; 0 means not found and sends focus back, and
    ''' a match shows the branch description.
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
    ''' Turns the typed sale number into CODVENTA for GrabarPrecio; 0 means not found and sends
    ''' focus back.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim <> "" Then
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox5.Text, Principal.EmpCodigo)
            If TextBox5.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox5.Focus()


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
    ''' Allowed characters come from Principal.StringCadena; pressing Enter saves the price at once
    ''' through GrabarPrecio.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim kc As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(kc)) = 0 Then
            kc = 0
        Else
            If kc = Keys.Enter Then
                GrabarPrecio()
            End If
        End If
        If kc = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same character set as the price box; Enter chains Fecha1 to Fecha2, and * shows the current
    ''' date text in the popup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim kc As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(kc)) = 0 Then
            kc = 0
        Else
            If kc = Keys.Enter Then
                Fecha2.Focus()
            End If
            If kc = 42 Then
                Mensaje(Fecha1.FechaCadena)
            End If
        End If
        If kc = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim kc As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(kc)) = 0 Then
            kc = 0

        Else
            If kc = Keys.Enter Then
                TextBox1.Focus()
            End If
            If kc = 42 Then
                Mensaje(Fecha2.FechaCadena)

            End If
        End If
        If kc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' When both dates are filled and Fecha2 is earlier than Fecha1, the user is sent back to
    ''' Fecha1. Equal dates are accepted.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        If Fecha1.FechaCadena <> "" AndAlso Fecha2.FechaCadena <> "" AndAlso CDate(Fecha2.FechaCadena) < CDate(Fecha1.FechaCadena) Then
            Mensaje("La Fecha Hasta debe ser mayor")
            Fecha1.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub



    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
End Class
End Namespace
