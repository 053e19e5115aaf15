' Maintains sale prices for a company in a Windows form, where each price is keyed by branch,
' product, client type, priority and currency, and browses, adds, updates and deletes them through
' SentPrecio. DsMover holds the rows being browsed. Navigation moves the BindingContext position
' of its "Table", and AsignarDataBinds copies that row into the text boxes: Tag holds the internal
' key and Text the visible code. The Cargar flags decide when a list is reloaded, either the
' company-wide list for the main buttons or a narrower list for the arrows beside each field. Edit
' mode is marked by cmdGrabar being enabled, and its caption tells Grabar whether to insert or
' update. Window state and gradient colours are read from ElriVo.xml on load and written back on
' close.
Imports System.Data.SqlClient
Imports sentprecio.SentPrecio
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Namespace stock
Partial Public Class Precios
    ''' <summary>
    ''' Key chosen in the last buscar_tabla lookup; the KeyPress handlers read it right after the
    ''' lookup to fill a code box and its label.
    ''' </summary>
    Dim campo_clave_tablas As Long
    ''' <summary>
    ''' Shared helper for table lookups: Validar_Tabla turns a typed code into a key,
    ''' Descripcion_Tabla fetches a column for a key or code, and Buscar feeds the search form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' Data access for price rows: list loading, duplicate check, insert, update and delete all go
    ''' through this instance.
    ''' </summary>
    Dim SentPrecioLista As New sentprecio.SentPrecio()
    ''' <summary>
    ''' True when the next VerificarDatos call must reload the company-wide list; it is paired with
    ''' Cargar, and a reload happens only when this is True and Cargar is False.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    Dim ds As New DataSet
    ''' <summary>
    ''' Rows currently browsed; every binding and every BindingContext lookup uses its "Table", so
    ''' replacing it starts a new position at the first row.
    ''' </summary>
    Dim DsMover As New DataSet
    Dim saldocobro, cotizacion1, cotizacion2 As Integer
    Dim codsucursal, codmoneda, codproducto, codtipocliente, codprioridad As String
    Dim afecta As DataTable
    Dim myDataSet As Object = New DataSet("myDataSet")
    Dim detafecta As New DataTable("detafecta")
    Dim Linea, EstadoDetalle As Integer
    Dim Diferencia As Long
    Dim mrow2, mcol2, mycont2, myString2, totfilas As String
    Dim afectaTable As DataTable
    Dim afectadosTable As DataTable
    ''' <summary>
    ''' WHERE text for the last list load; VerificarDatos and the field arrow routines build it, and
    ''' Verificar reuses whatever is stored here.
    ''' </summary>
    Dim varw As String
    Dim posicion As Integer

    ''' <summary>
    ''' True once the company-wide list is loaded; it stays True through search results too, so the
    ''' main navigation buttons move within whatever DsMover holds until something sets it back to
    ''' False.
    ''' </summary>
    Dim Cargar As Boolean = False
    ''' <summary>
    ''' One flag per field arrow pair. The pair whose list is loaded has False and the others True,
    ''' so pressing another field's arrows reloads with that field's filter.
    ''' </summary>
    Dim Cargarmoneda As Boolean = True
    Dim Cargarprioridad As Boolean = True
    Dim Cargarcliente As Boolean = True
    Dim Cargarproducto As Boolean = True
    ''' <summary>
    ''' Color1 and Color2 keep the colour names chosen in this session; PRECIOS_Closing writes them
    ''' back to ElriVo.xml.
    ''' </summary>
    Dim codigo, descripcion, Color1, Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs when either colour picker changes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Refresh repaints the form so OnPaintBackground draws the new gradient; then both names
        ' are kept for saving on close.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient running from the top-left colour to the
    ''' bottom-right colour instead of the plain back colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
    ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim cepillo As Brush = Nothing
        Try
            ' LinearGradientBrush throws on an empty rectangle, such as a zero-size client area
            ' while minimised. The empty Catch then skips the fill, and the form is left unpainted
            ' for that pass.
            cepillo = New LinearGradientBrush( _
             ClientRectangle, _
             TopLeftColor.Color, _
             BottomRightColor.Color, _
             LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(cepillo, ClientRectangle)
        Catch
        Finally
            ' The brush is a GDI+ resource, so it is released on every path, including when
            ' construction failed and it is still Nothing.
            If Not cepillo Is Nothing Then cepillo.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' A gradient depends on the client size, so any resize forces a full repaint rather than
    ''' painting only the newly exposed strip.
    ''' </summary>
    Private Sub PRECIOS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Each "add" node under configuration/Usuario
    ''' needs a key attribute, and the Precios, PreciosColor1 and PreciosColor2 nodes need a value
    ''' attribute. A missing file, element or attribute raises an exception here. Precios = "1"
    ''' maximises the window; any other value leaves it normal.
    ''' </summary>
    Sub Configuraciones()

        ' The file is looked up beside the running assembly, not in the working directory, so it
        ' must ship next to the executable.
        Dim ArchivoMapa As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + "\" + "ElriVo.xml")
        Dim docXML As New System.Xml.XmlDocument
        Dim NodoXML As System.Xml.XmlNode
        Dim Lista As String
        'buscamos del archivo mapa la empresa
        docXML.Load(ArchivoMapa.FullName)
        ' Only the child nodes of configuration/Usuario are scanned; nodes whose name is not "add"
        ' are passed over.
        For Each NodoXML In docXML.Item("configuration").Item("Usuario")

            If NodoXML.Name = "add" Then

                ' Keys are compared exactly, so "precios" in a different case is ignored.
                If NodoXML.Attributes.GetNamedItem("key").Value = "Precios" Then

                    If NodoXML.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                ' Color.FromName builds a colour from a known colour name; an unknown name gives a
                ' colour whose ARGB value is 0.
                If NodoXML.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(NodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NodoXML.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(NodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Saves the window state and the colour names into the same ElriVo.xml that Configuraciones
    ''' read, keeping every other node as it was.
    ''' </summary>
    Private Sub PRECIOS_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The same path rule as in Configuraciones applies, so both routines always work on one
        ' file.
        Dim ArchivoMapa As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + "\" + "ElriVo.xml")
        Dim docXML As New System.Xml.XmlDocument
        Dim NodoXML As System.Xml.XmlNode
        Dim Lista As String
        'buscamos del archivo mapa la empresa

        docXML.Load(ArchivoMapa.FullName)
        ' The same nodes as on load are walked, so a missing Usuario element or key attribute
        ' throws here and the form's close runs into that exception.
        For Each NodoXML In docXML.Item("configuration").Item("Usuario")

            If NodoXML.Name = "add" Then
                If NodoXML.Attributes.GetNamedItem("key").Value = "Precios" Then
                    ' The state is saved as "1" or "0", the values Configuraciones tests on the
                    ' next load. A minimised window is saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoXML.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoXML.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Color1 and Color2 come from ColorChanged, holding the Name of each picker's
                ' colour at its last change.
                If NodoXML.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    NodoXML.Attributes.GetNamedItem("value").Value = Color1
                End If

                If NodoXML.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    NodoXML.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next

        ' The whole document is written back over the file, so the folder must be writable by the
        ' user running the program.
        docXML.Save(ArchivoMapa.FullName)

    End Sub

    ''' <summary>
    ''' Styles only the direct children of the control passed in; controls nested inside a GroupBox
    ''' or panel are not reached unless their container is passed too.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        'recorremos todos los controles del formulario
        Dim sentFuncion As New Funcion.Funcion
        ' Each font size is the Principal setting plus a quarter point; for example, a TAMANO1 of
        ' 8 gives text boxes 8.25 point.
        Dim TAMANO1 As Single = Principal.TAMANO1 + 0.25
        Dim TAMANO2 As Single = Principal.TAMANO2 + 0.25
        Dim TAMANO3 As Single = Principal.TAMANO3 + 0.25
        Dim TAMANO4 As Single = Principal.TAMANO4 + 0.25

        ' Matching is by exact runtime type name, so a control derived from TextBox under another
        ' name gets no styling unless it is listed, as TxtConta is.
        For Each UnControl As Control In elControl.Controls
            ' Input controls use size TAMANO1 and colour CONCOLOR1; the colour is rebuilt through
            ' FromArgb from the three parts that ColorRed, ColorGreen and ColorBlue return.
            If UnControl.GetType.Name = "TextBox" Or UnControl.GetType.Name = "RadioButton" Or UnControl.GetType.Name = "TxtConta" Or UnControl.GetType.Name = "ComboBox" Then
                UnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            ' Labels and group boxes share size TAMANO2 and colour CONCOLOR2.
            If UnControl.GetType.Name = "Label" Or UnControl.GetType.Name = "GroupBox" Then
                UnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            ' Check boxes take the input size TAMANO1 but their own colour CONCOLOR4.
            If UnControl.GetType.Name = "CheckBox" Then
                UnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            ' Buttons use size TAMANO3 and colour CONCOLOR3.
            If UnControl.GetType.Name = "Button" Then
                UnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                UnControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Browse mode: every navigation and action button is on, and only Grabar and Cancelar are off.
    ''' The Validated handlers test cmdGrabar.Enabled, so this also turns off code lookup on leaving
    ''' a box.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode, the exact opposite of HabilitarBotones: only Grabar and Cancelar are on, which
    ''' stops navigation from replacing the values being edited.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub
    ''' <summary>
    ''' The text "0" means no popup is shown, so a caller can pass a return code through unchanged.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' Any other text, the empty string included, is shown in the WinPopup with auto show and
        ' auto hide turned on.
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
    ''' Loads the company-wide list only when CargarDatos is True and Cargar is False. Otherwise the
    ''' already loaded DsMover is kept, so repeated navigation does not query again.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True And Cargar = False Then
            DsMover.Clear()
            ' This filter joins the price rows (PR) to client type, currency, product, branch and
            ' priority rows by their keys and restricts them to EmpCodigo. It has no ORDER BY,
            ' unlike the field-arrow filters.
            varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
                    " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
                    " AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD"

            ' The new DataSet replaces the old one, so its "Table" gets a fresh binding position
            ' at row 0, and AsignarDataBinds shows that first row.
            DsMover = SentPrecioLista.DsRecorrerDescripcion(EmpCodigo, varw)
            AsignarDataBinds()
            ' After the load the pair flips to CargarDatos False and Cargar True; further calls
            ' skip the query until Grabar, Cancelar, Eliminar or Verificar sets them back.
            CargarDatos = False
            Cargar = True
            ' All four field flags go back to True, so whichever field arrow is pressed next
            ' reloads its own narrower list.
            Cargarproducto = True
            Cargarcliente = True
            Cargarprioridad = True
            Cargarmoneda = True
        End If
    End Sub
    ''' <summary>
    ''' Reloads DsMover with the filter the caller just stored in varw and shows its first row. The
    ''' main buttons then reload the company-wide list on their next VerificarDatos call.
    ''' </summary>
    Sub Verificar()
        DsMover.Dispose()
        DsMover.Clear()

        ' The caller must set varw first; this routine builds no filter of its own.
        DsMover = SentPrecioLista.DsRecorrerDescripcion(EmpCodigo, varw)

        AsignarDataBinds()
        ' Setting Cargar False and CargarDatos True is what makes a later Primero, Anterior,
        ' Siguiente or Ultimo leave the narrowed list.
        Cargar = False
        CargarDatos = True

    End Sub
    ''' <summary>
    ''' Empties the visible codes, descriptions and price, and puts focus on the branch box.
    ''' </summary>
    Sub Limpiar()
        ' Tags keep their old keys; Grabar also tests Text, so an emptied box still fails its
        ' check.
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TxtMoneda1.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets every caption at run time; the ampersands give Alt shortcuts, with N for Nuevo, G for
    ''' Grabar and so on.
    ''' </summary>
    Sub Texto()

        Label1.Text = "Sucursal"
        Label2.Text = "Código del Producto"
        Label3.Text = "Tipo de Cliente"
        Label4.Text = "Prioridad"
        Label5.Text = "Moneda"
        Label6.Text = "Precio de Venta"

        RadioButton1.Text = "Limpiar pantalla"
        RadioButton2.Text = "No limpiar pantalla"

        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        AntProducto.Text = "<"
        SigProducto.Text = ">"
        AntCliente.Text = "<"
        SigCliente.Text = ">"
        AntPrioridad.Text = "<"
        SigPrioridad.Text = ">"
        AntMoneda.Text = "<"
        SigMoneda.Text = ">"

        ' The decimal count of the price box comes from the application-wide CANDECIMALESCANTIDAD
        ' setting.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD

    End Sub

    ''' <summary>
    ''' Builds the form in a fixed order: style, captions, empty fields, saved settings, browse
    ''' mode, first data load, then locks the inputs.
    ''' </summary>
    Private Sub PRECIOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        ' Configuraciones runs after AsignarEventos and Texto, so the saved window state and
        ' colours are applied last.
        Configuraciones()
        HabilitarBotones()
        ' The first call finds CargarDatos True and Cargar False, so the company-wide list is
        ' loaded and its first row shown.
        VerificarDatos()
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        ' With the group box disabled, its fields are read-only until Nuevo turns it back on.
        GroupBox1.Enabled = False

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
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

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Starts an insert: edit mode, insert caption, and the input group enabled. The fields keep
    ''' whatever row was shown, which serves as the starting values.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            ' Grabar reads this caption to choose the insert path, which runs the duplicate check
            ' and then SentPrecioLista.Insertar.
            cmdGrabar.Text = "&Grabar"
            TextBox1.Focus()

            ' Enabling the group box is what lets the codes be typed; the Validated handlers then
            ' resolve each code into its Tag.
            GroupBox1.Enabled = True

        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Starts an update of the shown row: edit mode with the "&amp;Grabar Mod." caption, which
    ''' sends Grabar to SentPrecioLista.Modificar.
    ''' </summary>
    Sub Modificar()
        Try
            TextBox2.Focus()
            DeshabilitarBotones()
            ' The caption, not a separate flag, carries the mode, so changing this text means
            ' changing the comparisons in Grabar and Cancelar too.
            cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in screen order and stop at the first failure, leaving the form in edit mode with
    ''' focus on the offending box. Each box is tested by its text and by its Tag (the resolved
    ''' key).
    ''' </summary>
    Sub Grabar()

        ' Tag holds the key set by binding or by the Validated handler; 0 means the typed code was
        ' not found, so the text alone does not pass.
        If TextBox1.Text = "" OrElse TextBox1.Tag = 0 Then
            Mensaje("Ingrese código de Sucursal")
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text = "" OrElse TextBox2.Tag = 0 Then
            Mensaje("Ingrese Código del Producto")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" OrElse TextBox3.Tag = 0 Then
            Mensaje("Ingrese tipo de Cliente")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" OrElse TextBox4.Tag = 0 Then
            Mensaje("Ingrese Prioridad")
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox5.Text = "" OrElse TextBox5.Tag = 0 Then
            Mensaje("Ingrese Moneda")
            TextBox5.Focus()
            Exit Sub
        End If

        ' Val of a length is just that length, so this fails only when TxtMonedaBase is empty or
        ' blank; a value such as "0" passes.
        If Val(TxtMoneda1.TxtMonedaBase.Trim.Length) = 0 Then
            Mensaje("Ingrese Precio de Venta")
            TxtMoneda1.Focus()
            Exit Sub
        End If


        ' Update path: all five keys identify the row; the base price text, the user and the
        ' company go with them.
        If cmdGrabar.Text = "&Grabar Mod." Then

            ' The Boolean result only picks the message; the form leaves edit mode either way.
            If SentPrecioLista.Modificar(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("El Registro no se ha Modificado")
            End If

        End If

        ' Insert path. The modify branch above leaves the caption unchanged, so only one of the
        ' two branches runs per call.
        If cmdGrabar.Text = "&Grabar" Then


            ' Only branch, product, client type and currency are passed, not the priority in
            ' TextBox4, so a second price that differs only by priority is refused. A nonzero
            ' return means a matching row exists.
            If SentPrecioLista.ValidarNuevo("CODPRODUCTO", "PRECIO", "CODSUCURSAL", _
                "CODPRODUCTO", "CODTIPOCLIENTE", "CODMONEDA", _
                TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox5.Tag, EmpCodigo) <> 0 Then
                Mensaje("Ya existe un precio para este PRODUCTO con este TIPO DE CLIENTE y con esta MONEDA")
                TextBox2.Focus()
                Exit Sub
            End If

            ' Insertar's return goes into the branch box. A value above 0 is read as success, and
            ' the box is cleared or reloaded just after by Limpiar and VerificarDatos.
            TextBox1.Text = SentPrecioLista.Insertar(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo)

            ' Comparing the text with 0 makes Visual Basic convert it to a number.
            If TextBox1.Text > 0 Then
                Mensaje("Registro guardado correctamente")

            Else
                Mensaje("El registro no se ha guardado")
            End If

        End If

        ' This common exit runs after either path has ended. The early Exit Sub statements skip it
        ' and leave the form in edit mode.
        TextBox2.ReadOnly = False
        GroupBox1.Enabled = False


        HabilitarBotones()
        cmdNuevo.Focus()
        ' Resetting the pair forces the next VerificarDatos call to reload, so the saved change
        ' shows up in browsing.
        CargarDatos = True
        Cargar = False

        ' After an update the caption goes back to insert mode and the edited values stay on
        ' screen. After an insert the screen is cleared and the list reloaded at once, which shows
        ' its first row.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If

    End Sub
    ''' <summary>
    ''' Leaves edit mode without writing anything; its closing steps match the end of Grabar.
    ''' </summary>
    Sub Cancelar()

        TextBox2.ReadOnly = False

        HabilitarBotones()
        cmdNuevo.Focus()
        ' The list is marked for reload even though nothing changed, so the next navigation
        ' queries again.
        CargarDatos = True
        Cargar = False
        GroupBox1.Enabled = False

        ' After a cancelled update the edited values stay on screen until the next navigation; a
        ' cancelled insert clears and reloads, showing the first row.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If

    End Sub
    ''' <summary>
    ''' Deletes the price row shown, identified by all five keys and the company, after a Yes in
    ''' frmMensaje.
    ''' </summary>
    Sub Eliminar()
        ' A blank product box means no row is shown, so nothing is asked or deleted.
        If TextBox2.Text.Length = 0 Then Exit Sub
        Dim frmMens As New frmMensaje
        ' The question names the product description from Label8 so the user sees which price
        ' goes.
        frmMens.lblMensaje.Text = "Esta seguro de eliminar el precio de " & Label8.Text & "?"
        frmMens.ShowDialog()
        If frmMens.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The keys come from the Tags, so they belong to the last bound or validated row, not
            ' to any text typed afterwards.
            If SentPrecioLista.Eliminar(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                Cargar = False
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro No Eliminado")
            End If
        End If
        ' The dialog is disposed on every path, whether the answer was Yes or No and whether the
        ' delete succeeded or failed.
        frmMens.Dispose()
    End Sub
    ''' <summary>
    ''' Each main navigation routine calls VerificarDatos first, so a pending reload happens before
    ''' the position moves.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        ' BindingContext returns the one position keeper for DsMover's "Table"; AsignarDataBinds
        ' then copies the row at that position into the controls.
        BindingContext.Item(DsMover, "Table").Position = 0
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        ' Setting the position outside the valid range is clamped by the CurrencyManager, so
        ' pressing Anterior on row 0 stays on row 0.
        BindingContext.Item(DsMover, "Table").Position -= 1
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(DsMover, "Table").Position += 1
        AsignarDataBinds()
    End Sub
    Sub Ultimo()
        VerificarDatos()
        ' Count minus one is the last row; for example, with 12 rows the position becomes 11.
        BindingContext.Item(DsMover, "Table").Position = BindingContext.Item(DsMover, "Table").Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the search form over the products and shows every price of the product picked, keyed
    ''' by its CODPRODUCTO.
    ''' </summary>
    Sub Buscar()

        Dim frmBusq As New Buscar
        Dim sentFuncion As New Funcion.Funcion
        frmBusq.Text = "Productos"
        With frmBusq
            ' The caller passes key, code and description columns, the table name, the company and
            ' a final argument; buscar_tabla uses the same call with 0 as that argument.
            .Cargar_Datos(sentFuncion.Buscar( _
            "CODPRODUCTO", "CODIGOBARRA", "DESPRODUCTO", "PRODUCTOS", EmpCodigo, 1))
        End With
        frmBusq.ShowDialog()
        ' Cancelling the search leaves the form and DsMover as they were.
        If frmBusq.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Sel As parametros
            Sel = frmBusq.ResultadoBusqueda
            ' The chosen key goes into the product box Tag before the reload, which sets it again
            ' through the bindings.
            TextBox2.Tag = Sel.CodBuscar
            ' Cargar is not touched here, so if the company-wide list was loaded the main buttons
            ' keep moving inside these search results until a save, cancel or delete resets it.
            AsignarDataBindsBuscar(Sel.CodBuscar)
        End If
        frmBusq.Dispose()
    End Sub
    ''' <summary>
    ''' General lookup for one of the code boxes: the caller passes the table, the key column, the
    ''' code column and the description column.
    ''' </summary>
    Sub buscar_tabla( _
            ByVal nombre_tabla As String, _
            ByVal nombre_campo_codigo As String, _
            ByVal nombre_campo_numcodigo As String, _
            ByVal nombre_campo_descodigo As String)
        Dim frmBusq As New Buscar
        frmBusq.Text = "PRODUCTOS"
        With frmBusq
            .Cargar_Datos(sentFuncion.Buscar( _
            nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descodigo, nombre_tabla, EmpCodigo, 0))
        End With
        frmBusq.ShowDialog()
        If frmBusq.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Sel As parametros
            Sel = frmBusq.ResultadoBusqueda
            ' Only an OK result updates the stored key; on cancel the previous key stays, and the
            ' calling KeyPress handler then fills its box from that older key.
            campo_clave_tablas = Sel.CodBuscar
        End If
        frmBusq.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the row at DsMover's current position into the controls: each Text binding gives the
    ''' visible code or text, each Tag binding the internal key.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()

        Label7.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()

        ' Adding a binding pushes the current row's value into the control right away, so this
        ' sequence fills all eleven controls and the price box.
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        TextBox1.DataBindings.Add(New Binding("tag", DsMover, "Table.CODSUCURSAL"))
        Label7.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("tag", DsMover, "Table.CODPRODUCTO"))
        Label8.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))

        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("tag", DsMover, "Table.CODTIPOCLIENTE"))
        Label9.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTIPOCLIENTE"))

        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPRIORIDAD"))
        TextBox4.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPRIORIDAD"))
        Label10.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRIORIDAD"))

        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("tag", DsMover, "Table.CODMONEDA"))
        Label11.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", DsMover, "Table.PRECIOVENTA"))

        ' Removing the bindings again keeps the pushed values but stops later typing from flowing
        ' back into DsMover, so edits reach the database only through Grabar.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()

        Label7.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()

        ' The copied price is handed to TxtMoneda1.TextoText after the bindings are removed, while
        ' TxtMoneda1.Text still holds the value from the row.
        TxtMoneda1.TextoText(TxtMoneda1.Text)

    End Sub
    ''' <summary>
    ''' Same copy-then-unbind steps as AsignarDataBinds, but it first replaces DsMover with the
    ''' prices of one product key.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()

        Label7.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()


        ' The old set is released before a new one takes its place, so the new "Table" starts at
        ' position 0 and its first price is shown.
        DsMover.Dispose()
        DsMover.Clear()

        ' The Long key goes through Val before being passed with the company.
        DsMover = SentPrecioLista.DsRecorrerDescripcionbuscar(Val(parametro_busqueda), EmpCodigo)


        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        TextBox1.DataBindings.Add(New Binding("tag", DsMover, "Table.CODSUCURSAL"))
        Label7.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("tag", DsMover, "Table.CODPRODUCTO"))
        Label8.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))

        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODTIPOCLIENTE"))
        Label9.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTIPOCLIENTE"))

        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPRIORIDAD"))
        TextBox4.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPRIORIDAD"))
        Label10.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRIORIDAD"))

        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODMONEDA"))
        Label11.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", DsMover, "Table.PRECIOVENTA"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()

        Label7.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()

        TxtMoneda1.TextoText(TxtMoneda1.Text)

    End Sub

    Private Sub AntProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AntProducto.Click
        AnteriorProducto()
    End Sub

    Private Sub SigProducto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigProducto.Click
        SiguienteProducto()
    End Sub

    Private Sub AntCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AntCliente.Click
        AnteriorCliente()
    End Sub

    Private Sub SigCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigCliente.Click
        SiguienteCliente()
    End Sub

    Private Sub AntPrioridad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AntPrioridad.Click
        AnteriorPrioridad()
    End Sub

    Private Sub SigPrioridad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigPrioridad.Click
        SiguientePrioridad()
    End Sub

    Private Sub AntMoneda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AntMoneda.Click
        AnteriorMoneda()
    End Sub

    Private Sub SigMoneda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigMoneda.Click
        SiguienteMoneda()
    End Sub

    ''' <summary>
    ''' The arrows beside each field move through a list narrowed by the fields before it; for
    ''' product, that means every price of the shown branch, ordered by branch then product.
    ''' </summary>
    Private Sub AnteriorProducto()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
         " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
         "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
         "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
         "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO"

        ' The reload happens only when this pair was not the last one used; it also marks the
        ' other three pairs for reload.
        If Cargarproducto = True Then

            Verificar()
            Cargarproducto = False
            Cargarcliente = True
            Cargarprioridad = True
            Cargarmoneda = True

        End If

        ' On the first press after a reload, Verificar has shown the first row and this step then
        ' moves from there; for example, ">" on a fresh three-row list shows the second row.
        BindingContext.Item(DsMover, "Table").Position -= 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Same branch filter and reload rule as AnteriorProducto, moving one row forward.
    ''' </summary>
    Private Sub SiguienteProducto()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
         " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
        "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
        "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
        "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO"
        If Cargarproducto = True Then

            Verificar()
            Cargarproducto = False
            Cargarcliente = True
            Cargarprioridad = True
            Cargarmoneda = True

        End If

        BindingContext.Item(DsMover, "Table").Position += 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Client-type arrows: prices of the shown branch and product, ordered by branch, product, then
    ''' client type; the keys come from the current Tags.
    ''' </summary>
    Private Sub AnteriorCliente()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
         " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
         "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
         "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
         "AND PR.CODPRODUCTO = " & TextBox2.Tag & " " & _
         "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO, PR.CODTIPOCLIENTE"

        If Cargarcliente = True Then

            Verificar()
            Cargarcliente = False
            Cargarproducto = True
            Cargarprioridad = True
            Cargarmoneda = True

        End If

        BindingContext.Item(DsMover, "Table").Position -= 1
        AsignarDataBinds()

    End Sub

    Private Sub SiguienteCliente()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
        " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
        "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
        "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
        "AND PR.CODPRODUCTO = " & TextBox2.Tag & " " & _
        "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO, PR.CODTIPOCLIENTE"

        If Cargarcliente = True Then

            Verificar()
            Cargarcliente = False
            Cargarproducto = True
            Cargarprioridad = True
            Cargarmoneda = True

        End If

        BindingContext.Item(DsMover, "Table").Position += 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Priority arrows narrow by branch, product and client type, ordered by branch, product, then
    ''' priority.
    ''' </summary>
    Private Sub AnteriorPrioridad()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
         " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
         "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
         "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
         "AND PR.CODPRODUCTO = " & TextBox2.Tag & " " & _
         "AND PR.CODTIPOCLIENTE = " & TextBox3.Tag & " " & _
         "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO, PR.CODPRIORIDAD"

        If Cargarprioridad = True Then

            Verificar()
            Cargarprioridad = False
            Cargarcliente = True
            Cargarproducto = True
            Cargarmoneda = True

        End If

        BindingContext.Item(DsMover, "Table").Position -= 1
        AsignarDataBinds()

    End Sub

    Private Sub SiguientePrioridad()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
         " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
         "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
         "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
         "AND PR.CODPRODUCTO = " & TextBox2.Tag & " " & _
         "AND PR.CODTIPOCLIENTE = " & TextBox3.Tag & " " & _
         "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO, PR.CODPRIORIDAD"

        If Cargarprioridad = True Then

            Verificar()
            Cargarprioridad = False
            Cargarcliente = True
            Cargarproducto = True
            Cargarmoneda = True

        End If

        BindingContext.Item(DsMover, "Table").Position += 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Currency arrows narrow by branch, product, client type and priority, ordered by branch,
    ''' product, then currency; the Siguiente routine below uses the same filter.
    ''' </summary>
    Private Sub AnteriorMoneda()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
         " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
         "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
         "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
         "AND PR.CODPRODUCTO = " & TextBox2.Tag & " " & _
         "AND PR.CODTIPOCLIENTE = " & TextBox3.Tag & " AND PR.CODPRIORIDAD = " & TextBox4.Tag & " " & _
         "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO, PR.CODMONEDA"

        If Cargarmoneda = True Then

            Verificar()
            Cargarmoneda = False
            Cargarprioridad = True
            Cargarcliente = True
            Cargarproducto = True

        End If

        BindingContext.Item(DsMover, "Table").Position -= 1
        AsignarDataBinds()

    End Sub

    Private Sub SiguienteMoneda()
        varw = " PR.CODEMPRESA = " & EmpCodigo & " AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND PR.CODMONEDA = M.CODMONEDA " & _
         " AND PR.CODPRODUCTO = PO.CODPRODUCTO " & _
         "AND PR.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
         "AND PR.CODSUCURSAL = " & TextBox1.Tag & " " & _
         "AND PR.CODPRODUCTO = " & TextBox2.Tag & " " & _
         "AND PR.CODTIPOCLIENTE = " & TextBox3.Tag & " AND PR.CODPRIORIDAD = " & TextBox4.Tag & " " & _
         "ORDER BY PR.CODSUCURSAL, PR.CODPRODUCTO, PR.CODMONEDA"

        If Cargarmoneda = True Then
            Verificar()
            Cargarmoneda = False
            Cargarprioridad = True
            Cargarcliente = True
            Cargarproducto = True
        End If

        BindingContext.Item(DsMover, "Table").Position += 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' Resolves the typed branch number into its key when the box loses focus, but only in edit
    ''' mode.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' cmdGrabar.Enabled serves as the edit-mode test, so browsing between records never
        ' triggers lookups.
        If cmdGrabar.Enabled = True Then
            If TextBox1.Text.Length = 0 Then Exit Sub
            Label7.Text = ""

            ' Validar_Tabla returns the CODSUCURSAL whose NUMSUCURSAL matches the text for this
            ' company; the Tag holds that key.
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo, "")
            ' A 0 key means not found: the popup is shown, focus goes back to the box, and Grabar
            ' refuses to save while the Tag stays 0.
            If TextBox1.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox1.Focus()
            Else
                ' The branch description is fetched by the key just found; the other boxes below
                ' fetch theirs by the typed code instead.
                Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same resolution for the product, matched on its bar code after trimming spaces.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox2.Text.Length = 0 Then Exit Sub
            Label8.Text = ""
            ' The product key is found through CODIGOBARRA, which is what the product box shows
            ' when browsing.
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox2.Text.Trim, EmpCodigo, "")
            If TextBox2.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox2.Focus()
            Else
                ' The description is fetched by bar code, so it matches the row whose key was just
                ' stored in the Tag.
                Label8.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox2.Text.Trim, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox3.Text.Length = 0 Then Exit Sub
            Label9.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text.Trim, EmpCodigo, "")
            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
            Else
                Label9.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text.Trim, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text.Length = 0 Then Exit Sub
            Label10.Text = ""
            TextBox4.Tag = sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox4.Text.Trim, EmpCodigo, "")
            If TextBox4.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox4.Focus()
            Else
                Label10.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox4.Text.Trim, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text.Length = 0 Then Exit Sub
            Label11.Text = ""
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text.Trim, EmpCodigo, "")
            If TextBox5.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox5.Focus()
            Else
                Label11.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text.Trim, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enforces a non-empty price in edit mode with the same length test as Grabar, so a value of
    ''' "0" passes despite the wording.
    ''' </summary>
    Private Sub TXTMONEDA1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            ' The Val of a length is 0 only for an empty or blank string.
            If Val(TxtMoneda1.TxtMonedaBase.Trim.Length) = 0 Then
                Mensaje("Importe no debe quedar en 0 (Cero)...Verifique!!!")
                TxtMoneda1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing the option "Limpiar pantalla" empties the screen at once.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If RadioButton1.Checked = True Then
            Limpiar()
        End If
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton1.Checked = True Then
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' The same clearing also runs when the check is set from code.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Clears when option 2 becomes unchecked, which is when option 1 has been picked.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = False Then
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Filters keys in the branch box: only listed characters get through; Enter moves on and *
    ''' opens the branch lookup.
    ''' </summary>
    Private Sub Textbox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        Dim Cadena As Object
        ' Allowed: Latin letters including ñ and accented vowels, the symbols / & # @, digits,
        ' backspace (8), Enter (13), space and * (42).
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        ' A character outside the list becomes 0 and is swallowed at the end; for example, typing
        ' - is ignored.
        If InStr(CStr(Cadena), Chr(tecla)) = 0 Then
            tecla = 0
        End If
        ' Enter keeps its code, so it is not swallowed; it moves focus to the product box.
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        ' The * is swallowed so it never reaches the text, and the lookup runs instead.
        If tecla = 42 Then
            tecla = 0
            ' After the lookup the stored key fills both the visible branch number and its
            ' description.
            buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
            ' The Tag is not set here; it is set when the Validated handler runs on leaving the
            ' box in edit mode.
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
        End If
        ' Setting Handled drops the key, so disallowed characters and the * never appear in the
        ' box.
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        Dim Cadena As Object
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(CStr(Cadena), Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("PRODUCTOS", "CODPRODUCTO", "CODIGOBARRA", "DESPRODUCTO")
            TextBox2.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            Label8.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Textbox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        Dim Cadena As Object
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(CStr(Cadena), Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox4.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("TIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "DESTIPOCLIENTE")
            TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", campo_clave_tablas, EmpCodigo)
            Label9.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", campo_clave_tablas, EmpCodigo)
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        Dim Cadena As Object
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(CStr(Cadena), Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox5.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("PRECIOPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD")
            TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", campo_clave_tablas, EmpCodigo)
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", campo_clave_tablas, EmpCodigo)
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        Dim Cadena As Object
        Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(CStr(Cadena), Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TxtMoneda1.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("MONEDA", "CODMONEDA", "NUMMONEDA", "DESMONEDA")
            TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
            Label11.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Price box filter: digits, minus, period, comma, backspace and Enter; anything else is
    ''' swallowed.
    ''' </summary>
    Private Sub TXTMONEDA1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        Dim Cadena As Object
        ' Both period and comma are accepted, so either decimal separator can be typed.
        Cadena = "-.,0123456789" & Chr(8) & Chr(13)
        If InStr(CStr(Cadena), Chr(tecla)) = 0 Then
            tecla = 0
        End If
        ' Enter moves to Grabar in edit mode and to Nuevo while browsing.
        If tecla = 13 Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If

        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys move between the six inputs as a ring: Up from the branch box goes to the
    ''' price and Down goes to the product.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Closes the ring: Up returns to the currency box and Down wraps to the branch box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The report button runs InformePrecios; it is enabled only in browse mode.
    ''' </summary>
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformePrecios()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
