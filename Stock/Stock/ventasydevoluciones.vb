' Builds a sales and returns report request from a date range, an optional seller range, and up to
' three brand codes and three product codes. Each code box is checked against its table through
' sentFuncion.ExecuteScalar when it is validated, which puts the internal code in its Tag and the
' description in a label. An asterisk in a code box opens Buscar_Tabla_Ultimo, whose choice comes
' back through the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas
' variables. Clicking cmdMostrar validates the inputs, builds the SQL filter in condicionwhere and
' calls InformeMovimientoVentas with the dates and the collected description labels. Window state
' and gradient colours are read from ElriVo.xml on Load and written back on Closing. Option
' Compare Text makes every = and InStr string comparison here case-insensitive, including the XML
' key matches and the control type-name checks.
Option Compare Text
Imports System.Xml

Namespace stock
Partial Public Class ventasydevoluciones
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' One shared helper instance that every Validated handler and the seller KeyPress use to run
    ''' their scalar lookup queries.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private condicionesSucursal As String = ""
    Private condicionesFecha As String = ""
    Private condicionesDevolucionesSucursal As String = ""
    Private condicionesDevolucionesFecha As String = ""

    Private condicionhechauka As String = ""
    Private cotizacion3 As Long
    Private decimales As Integer
    Private canDecimales As Integer

    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged and are read only when the form closes,
    ''' where they are written back into ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private codmarcas As New ArrayList

    ''' <summary>
    ''' Rebuilt from an empty string on each ArmarCondicionEImprimir call. The date clause comes
    ''' first, and each optional clause after it begins with AND.
    ''' </summary>
    Private condicionwhere As String = ""

    Private desmarcas(3) As String
    ''' <summary>
    ''' Default background of the radio buttons, captured in the constructor and restored when
    ''' rbdetalle or rbresumen loses focus.
    ''' </summary>
    Private color As System.Drawing.Color
    ''' <summary>
    ''' Light green background given to a focused input. Every LostFocus handler resets it, to
    ''' SystemColors.Control for text boxes and buttons and to color for the radio buttons.
    ''' </summary>
    Private colorFocus As System.Drawing.Color = System.Drawing.Color.FromArgb(192, 255, 192)
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This has to follow InitializeComponent, because rbdetalle is created there and reading
        ' it earlier would find Nothing.
        color = rbdetalle.BackColor
        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "contiene el color de fondo"
    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Color.Name gives a known colour's name,
    ''' such as SteelBlue, or a custom colour's ARGB value in hex, which Funcion.AColor in
    ''' Configuraciones turns back into that colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient in place of the plain background, so
    ''' the colours chosen in TopLeftColor and BottomRightColor show behind every control.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradiente As Brush = Nothing
        Try
            ' ForwardDiagonal runs the blend from the top-left corner to the bottom-right corner.
            ' The brush constructor throws for an empty rectangle, such as the client area of a
            ' minimized form, and the empty Catch then skips painting for that pass.
            gradiente = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradiente, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally, so it is released even when FillRectangle throws.
            ' The Nothing test covers the case where the constructor itself failed and no brush
            ' exists.
            If Not (gradiente Is Nothing) Then
                gradiente.Dispose()
            End If
        End Try
    End Sub
#End Region

    Private Sub ventasydevoluciones_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub


#Region "CargaColorFormulario"

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. It expects
    ''' configuration/Usuario holding add nodes with key and value attributes. A missing file, a
    ''' missing element, or an add node without key throws.
    ''' </summary>
    Public Sub Configuraciones()
        'Configuraciones

        Dim PathApp As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Location is the full path of the running assembly. GetDirectoryName strips the file
        ' name, so ElriVo.xml must sit in the same folder as the executable.
        Dim Direc As String = PathApp.Location
        Dim cadena As String = Direc
        cadena = System.IO.Path.GetDirectoryName(Direc)
        Dim xmlfile As System.IO.FileInfo = New System.IO.FileInfo(cadena & "\ElriVo.xml")

        Dim xmldoc As New System.Xml.XmlDocument()

        xmldoc.Load(xmlfile.FullName)
        Dim xmlnode As XmlNode
        'Busca los nodos add del grupo
        For Each xmlnode In xmldoc.Item("configuration").Item("Usuario")
            ' Only add elements are examined. Other child nodes of Usuario, such as XML comments,
            ' are skipped before their attributes are read.
            If xmlnode.Name = ("add") Then
                ' A value of 1 restores the maximized state, and any other value gives a normal
                ' window. Keys are matched with Option Compare Text, so a difference in case alone
                ' still matches.
                If xmlnode.Attributes.GetNamedItem("key").Value = "ventasydevoluciones" Then               'Color Form ventasydevoluciones
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "ventasydevolucionesColor1" Then           'Color Form ventasydevoluciones
                    ' An unknown colour name that is not a hex ARGB value gives a colour with all
                    ' components zero rather than an error.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "ventasydevolucionesColor2" Then           'Color Form ventasydevoluciones
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next xmlnode
    End Sub
#End Region

#Region "Guarda Configuraciones"
    ''' <summary>
    ''' Reloads ElriVo.xml, overwrites the value attributes of the three keys of this form, and
    ''' saves the file. Only nodes that already exist are changed, so a missing key is never
    ''' created. A missing file or element throws here just as it does in Configuraciones.
    ''' </summary>
    Private Sub RangoMovimientoDeVentas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Cofiguraciones
        Dim PathApp As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Direc As String = PathApp.Location
        Dim cadena As String = Direc
        cadena = System.IO.Path.GetDirectoryName(Direc)
        Dim xmlfile As System.IO.FileInfo = New System.IO.FileInfo(cadena & "\ElriVo.xml")

        Dim xmldoc As New System.Xml.XmlDocument

        xmldoc.Load(xmlfile.FullName)
        Dim xmlnode As XmlNode

        'Busca los nodos add del grupo
        For Each xmlnode In xmldoc.Item("configuration").Item("Usuario")
            If xmlnode.Name = ("add") Then
                If xmlnode.Attributes.GetNamedItem("key").Value = "ventasydevoluciones" Then         'Color Form ventasydevoluciones
                    ' The state is read at close time. Only Maximized writes 1, so both a
                    ' minimized and a normal window are stored as 0.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "ventasydevolucionesColor1" Then     'Color Form ventasydevoluciones
                    ' Stores the colour name that ColorChanged recorded, in the same form that
                    ' AColor reads back on the next load.
                    xmlnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "ventasydevolucionesColor2" Then     'Color Form ventasydevoluciones
                    xmlnode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next xmlnode
        'Fin Configuraciones
        xmldoc.Save(xmlfile.FullName)
    End Sub
#End Region

#Region "Asigna Eventos"
    ''' <summary>
    ''' Applies font size and text colour by control type and hooks Escape-to-close on every control
    ''' it visits. It walks only the direct children of elControl, which is why Load calls it once
    ''' for the form and once more for GroupBox2.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim objFuncion As New Funcion.Funcion

        Dim ftam1, ftam2, ftam3, ftam4 As Single
        ' Each size is a quarter point larger than the shared TAMANO value. For example, a TAMANO1
        ' of 8 gives 8.25 pt for the input controls.
        ftam1 = TAMANO1 + 0.25
        ftam2 = TAMANO2 + 0.25
        ftam3 = TAMANO3 + 0.25
        ftam4 = TAMANO4 + 0.25

        For Each Ctl As Control In elControl.Controls
            ' GetType.Name is the exact class name, so a control of a derived class with a
            ' different name matches none of these branches and keeps its designer font and
            ' colour.
            If Ctl.GetType.Name = "TextBox" Or Ctl.GetType.Name = "RadioButton" Or Ctl.GetType.Name = "TxtConta" Or Ctl.GetType.Name = "ComboBox" Then
                Ctl.Font = New Font("Microsoft Sans Serif", ftam1, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0))
                ' The foreground colour is rebuilt from the red, green and blue values that
                ' objFuncion extracts from CONCOLOR1. Labels and group boxes use CONCOLOR2,
                ' buttons CONCOLOR3 and check boxes CONCOLOR4.
                Ctl.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If
            If Ctl.GetType.Name = "Label" Or Ctl.GetType.Name = "GroupBox" Then
                Ctl.Font = New Font("Microsoft Sans Serif", ftam2, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0))
                Ctl.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))
            End If
            If Ctl.GetType.Name = "CheckBox" Then
                Ctl.Font = New Font("Microsoft Sans Serif", ftam1, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0))
                Ctl.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))
            End If
            If Ctl.GetType.Name = "Button" Then
                Ctl.Font = New Font("Microsoft Sans Serif", ftam3, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0))
                Ctl.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
            End If
            ' Attached to every direct child whatever its type, so pressing Escape in any focused
            ' control closes the form. Each call to AsignarEventos adds one more handler to the
            ' controls it visits.
            AddHandler Ctl.KeyPress, AddressOf Salir
        Next

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim K As Short = Asc(e.KeyChar)
        ' Key code 27 is Escape. Closing the form also raises the Closing handler, which saves the
        ' window settings.
        If K = 27 Then Me.Close()
    End Sub
#End Region

#Region "Mostrar Mensaje por el Objeto Winpopup"
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text 0 means no message, so a caller can pass it to stay silent. Every other text,
        ' including exception messages from ArmarCondicionEImprimir, is shown through WinPopup1
        ' with auto show, auto hide and fade.
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
#End Region

#Region "Limpia Pantalla e Inicializa Varibles"
    ''' <summary>
    ''' Resets the criteria. Seller Tags go back to 0 and brand and product Tags to an empty string,
    ''' matching what the Validated handlers leave behind. Label23 and Label1 hold the seller
    ''' descriptions, and Label3, Label5 and Label8 hold the brand descriptions.
    ''' </summary>
    Public Sub Limpiar()
        txtdesdevendedor.Text = ""
        txtdesdevendedor.Tag = 0
        txthastavendedor.Tag = 0
        txtdesdefaecha.Text = ""
        txthastavendedor.Text = ""
        txtfechahasta.Text = ""

        txtmarca1.Text = ""
        txtmarca2.Text = ""
        txtmarca3.Text = ""
        txtmarca1.Tag = ""
        txtmarca2.Tag = ""
        txtmarca3.Tag = ""

        txtproducto1.Text = ""
        txtproducto2.Text = ""
        txtproducto3.Text = ""
        txtproducto1.Tag = ""
        txtproducto2.Tag = ""
        txtproducto3.Tag = ""
        lblproducto1.Text = ""
        lblproducto2.Text = ""
        lblproducto3.Text = ""


        Label1.Text = ""
        Label23.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label8.Text = ""
        ' Cleared so a value left by an earlier lookup is not read as a new selection.
        Campo_clave_tablas = 0
        ' Puts the cursor back on the first field of the Enter and arrow-key ring.
        txtdesdefaecha.Focus()


    End Sub
#End Region

#Region "Textos de Ayudas "
    Public Sub texto()
        rbresumen.Text = "Resumen"
        rbdetalle.Text = "Detalle"
        Tool.SetToolTip(Me.cmdMostrar, "Visualizar Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Resumen is the mode selected by default when the form opens.
        rbresumen.Checked = True

    End Sub
#End Region

#Region "Funcion que retorna la fecha en formato dd/mm/yyyy a funfecha en txtfechaINI y txtfechafin"
    ''' <summary>
    ''' Builds the current date as two-digit day, two-digit month and four-digit year, separated by
    ''' slashes. For example, day 5 of month 3 becomes 05/03 followed by the year. The date boxes
    ''' use it when an asterisk is typed.
    ''' </summary>
    Private Function funFecha() As String
        Dim fechacambio As String
        fechacambio = Format(Now, "dd")
        fechacambio = fechacambio + "/" + Format(Now, "MM")
        fechacambio = fechacambio + "/" + Format(Now, "yyyy")
        funFecha = fechacambio
    End Function
#End Region

#Region "Carga todas las confguraciones necesarias"

    ''' <summary>
    ''' Order on load: fonts and Escape handlers, then default texts and the Resumen choice, then
    ''' the saved window state and colours, then clearing the fields. MaximizeBox is turned off
    ''' after Configuraciones, so a saved maximized state still applies, but the user cannot
    ''' maximize through the title bar.
    ''' </summary>
    Private Sub ventasydevoluciones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        AsignarEventos(GroupBox2)

        texto()
        Configuraciones()
        Limpiar()
        Me.MaximizeBox = False
        txtdesdefaecha.Focus()
    End Sub
#End Region

#Region " Buscador de codigos "
    ''' <summary>
    ''' Opens the BuscarCodigo dialog modally after publishing the table and field names through the
    ''' shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus variables. The chosen
    ''' CodBuscar, if any, comes back in Campo_clave_tablas.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)

        Dim buscador As New BuscarCodigo
        Dim sentencia As New Funcion.Funcion

        ' Set to 0 before the dialog opens, so a cancelled search leaves 0, which callers read as
        ' nothing chosen.
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        buscador.Text = nombre_tabla
        buscador.ShowDialog()
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Busqueda As parametros
            Busqueda = buscador.ResultadoBusqueda
            Campo_clave_tablas = Busqueda.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        buscador.Dispose()
    End Sub

    Private Function TextoSql(ByVal valor As String) As String
        ' Doubles each single quote so the text stays inside its SQL string literal. For example,
        ' O'Neil becomes O''Neil, and the database reads it back as O'Neil.
        Return Replace(valor, "'", "''")
    End Function
#End Region

#Region " Limpiar "
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
#End Region

#Region " Mostrar "
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicionEImprimir runs only when both dates parse and at least one brand or
        ' product box has text.
        If Validaciones() Then
            ArmarCondicionEImprimir()
        End If
    End Sub

    Private Function Validaciones() As Boolean

        ' IsDate parses with the current culture. The first failing check shows a message, clears
        ' the box, moves focus to it and stops, so only one problem is reported per click.
        If Not IsDate(txtdesdefaecha.Text.Trim) Then
            Mensaje("Fecha Desde no Válida")
            txtdesdefaecha.Text = ""
            txtdesdefaecha.Focus()
            Return False
        End If

        If Not IsDate(txtfechahasta.Text.Trim) Then
            Mensaje("Fecha Hasta no Válida")
            txtfechahasta.Text = ""
            txtfechahasta.Focus()
            Return False
        End If

        ' Only the emptiness of codigomarca and codigoProducto matters. Each gets at least a comma
        ' for every non-empty box, so any text in any of the six boxes makes the check pass.
        Dim codigomarca As String = ""
        If txtmarca1.Text.Length > 0 Then
            codigomarca = codigomarca & txtmarca1.Text & ","
        End If
        If txtmarca2.Text.Length > 0 Then
            codigomarca = codigomarca & txtmarca2.Text & ","
        End If
        If txtmarca3.Text.Length > 0 Then
            codigomarca = codigomarca & txtmarca3.Text & ","
        End If

        Dim codigoProducto As String = ""

        If txtproducto1.Text.Length > 0 Then
            codigoProducto = codigoProducto & txtmarca1.Text & ","
        End If
        If txtproducto2.Text.Length > 0 Then
            codigoProducto = codigoProducto & txtmarca2.Text & ","
        End If
        If txtproducto3.Text.Length > 0 Then
            codigoProducto = codigoProducto & txtmarca3.Text & ","
        End If

        ' And evaluates both sides. The request is refused only when all three brand boxes and all
        ' three product boxes are empty.
        If codigomarca = "" And codigoProducto = "" Then
            Mensaje("Debe ingresar al menos una Marca o Producto")
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Turns the current box texts into SQL clauses in condicionwhere and collects the matching
    ''' description labels for the report call. Any exception raised on the way, including one from
    ''' InformeMovimientoVentas, is shown through Mensaje instead of propagating.
    ''' </summary>
    Public Sub ArmarCondicionEImprimir()

        Try
            'Verifica para armar la condicion
            Dim DesFechaParaCondicion As String = ""
            Dim HastaFechaParaCondicion As String = ""
            Dim desMarcasParacondicion As String = ""
            Dim desProductosParacondicion As String = ""

            ' Cleared first, so clauses from an earlier click never add up.
            condicionwhere = ""
            'Fecha
            If txtdesdefaecha.Text.Length <> 0 And txtfechahasta.Text.Length <> 0 Then
                ' After Validaciones both dates are non-empty, so this clause is always present
                ' there and is the first clause. The texts are passed as typed, and the database,
                ' not IsDate, decides how CAST reads them as dates.
                condicionwhere = condicionwhere & " (V.FECHAVENTA BETWEEN CAST('" & TextoSql(txtdesdefaecha.Text) & "' AS DATETIME)" _
                        & " AND CAST('" & TextoSql(txtfechahasta.Text) & "' AS DATETIME)) "
            End If

            'Vendedor
            If txtdesdevendedor.Text.Length > 0 And txthastavendedor.Text.Length > 0 Then
                ' The seller range has three cases. Both ends give an inclusive range, only Hasta
                ' gives an upper bound, and only Desde gives a lower bound. When both boxes are
                ' empty, no seller clause is added.
                condicionwhere = condicionwhere & " AND (VE.NUMVENDEDOR >= '" & TextoSql(txtdesdevendedor.Text) & "'" _
                    & " AND VE.NUMVENDEDOR <= '" & TextoSql(txthastavendedor.Text) & "') "
            End If

            If txtdesdevendedor.Text.Length = 0 And txthastavendedor.Text.Length > 0 Then
                condicionwhere = condicionwhere & " AND (VE.NUMVENDEDOR <= '" & TextoSql(txthastavendedor.Text) & "') "
            End If

            If txtdesdevendedor.Text.Length > 0 And txthastavendedor.Text.Length = 0 Then
                condicionwhere = condicionwhere & " AND (VE.NUMVENDEDOR >= '" & TextoSql(txtdesdevendedor.Text) & "') "
            End If

            'Marca
            Dim listDesdeHastaMarca As New List(Of String)
            Dim listNumMarca As New List(Of String)
            If txtmarca1.Text.Length > 0 Then
                listDesdeHastaMarca.Add("'" & TextoSql(txtmarca1.Text) & "'")
                listNumMarca.Add(Label3.Text.Trim)
            End If

            If txtmarca2.Text.Length > 0 Then
                ' The first filled box adds a bare quoted value, and every later one adds a comma
                ' before its value. That lets String.Join with an empty separator produce a proper
                ' comma-separated list whatever boxes are empty.
                If Not listDesdeHastaMarca.Count > 0 Then
                    listDesdeHastaMarca.Add("'" & TextoSql(txtmarca2.Text) & "'")
                    listNumMarca.Add(Label5.Text.Trim)

                Else
                    listDesdeHastaMarca.Add("," & "'" & TextoSql(txtmarca2.Text) & "'")
                    listNumMarca.Add("," & Label5.Text.Trim)
                End If
            End If

            If txtmarca3.Text.Length > 0 Then
                If Not listDesdeHastaMarca.Count > 0 Then
                    listDesdeHastaMarca.Add("'" & TextoSql(txtmarca3.Text) & "'")
                    listNumMarca.Add(Label8.Text.Trim)
                Else
                    listDesdeHastaMarca.Add("," & "'" & TextoSql(txtmarca3.Text) & "'")
                    listNumMarca.Add("," & Label8.Text.Trim)
                End If
            End If

            If listDesdeHastaMarca.Count > 0 Then
                ' For example, 10 in the first brand box and 25 in the third give '10' and ,'25',
                ' which join into AND M.NUMMARCA IN ('10','25').
                condicionwhere &= "AND M.NUMMARCA IN (" & String.Join("", listDesdeHastaMarca) & ")"
            End If


            'Producto
            Dim listDesdeHastaProducto As New List(Of String)
            ' Built the same way as the brand lists, from the three product boxes and lblproducto1
            ' to lblproducto3.
            Dim listNumProducto As New List(Of String)
            If txtproducto1.Text.Length > 0 Then
                listDesdeHastaProducto.Add("'" & TextoSql(txtproducto1.Text) & "'")
                listNumProducto.Add(lblproducto1.Text.Trim)
            End If

            If txtproducto2.Text.Length > 0 Then
                If Not listDesdeHastaProducto.Count > 0 Then
                    listDesdeHastaProducto.Add("'" & TextoSql(txtproducto2.Text) & "'")
                    listNumProducto.Add(lblproducto2.Text.Trim)

                Else
                    listDesdeHastaProducto.Add("," & "'" & TextoSql(txtproducto2.Text) & "'")
                    listNumProducto.Add("," & lblproducto2.Text.Trim)
                End If
            End If

            If txtproducto3.Text.Length > 0 Then
                If Not listDesdeHastaProducto.Count > 0 Then
                    listDesdeHastaProducto.Add("'" & TextoSql(txtproducto3.Text) & "'")
                    listNumProducto.Add(lblproducto3.Text.Trim)
                Else
                    listDesdeHastaProducto.Add("," & "'" & TextoSql(txtproducto3.Text) & "'")
                    listNumProducto.Add("," & lblproducto3.Text.Trim)
                End If
            End If

            If listDesdeHastaProducto.Count > 0 Then
                ' Filters on CODIGOBARRA, the same column the product Validated handlers and
                ' lookups use for the number shown in the box.
                condicionwhere &= "AND P.CODIGOBARRA IN (" & String.Join("", listDesdeHastaProducto) & ")"
            End If

            ' Passes the raw date texts and the joined description lists. The SQL filter itself is
            ' left in the condicionwhere field.
            InformeMovimientoVentas(txtdesdefaecha.Text, txtfechahasta.Text, String.Join("", listNumMarca), String.Join("", listNumProducto))


        Catch ex As Exception
            Mensaje(ex.Message)
        End Try
    End Sub


#End Region

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdetalle.CheckedChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbresumen.CheckedChanged

    End Sub

    ''' <summary>
    ''' Filters and assists typing in the start date box. It allows slash, digits, backspace, Enter,
    ''' space and asterisk, and anything else is swallowed. Enter moves to the end date, and an
    ''' asterisk fills in today's date.
    ''' </summary>
    Private Sub txtdesdefaecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdefaecha.KeyPress
        Dim k As Short
        Dim Cadena_T As Object
        k = Asc(e.KeyChar)
        ' Allowed characters: slash, the ten digits, backspace (8), Enter (13), space and asterisk
        ' (42). Any other key sets k to 0 and is discarded below.
        Cadena_T = "/0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        If InStr(Cadena_T, Chr(k), vbTextCompare) = 0 Then k = 0
        ' A slash is added automatically when a digit is typed into a text of length 2 or 5. For
        ' example, with 12 already typed, typing 0 appends a slash first, and the digit then lands
        ' after it to give 12/0. The same happens again after 12/03.
        If k >= 48 And k <= 57 And (txtdesdefaecha.Text.Length = 2 Or txtdesdefaecha.Text.Length = 5) Then
            txtdesdefaecha.AppendText("/")
        End If
        If k = 13 Then
            txtfechahasta.Focus()
        End If
        If k = 42 Then
            ' The whole text is replaced with today's date, and the asterisk itself is not
            ' inserted because Handled is set.
            txtdesdefaecha.Text = funFecha()
            Mensaje("Fecha de Hoy")
            e.Handled = True
        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub txthastafecha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txthastavendedor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txthastavendedor.TextChanged

    End Sub
    Private Sub txtdesdevendedor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdesdevendedor.TextChanged

    End Sub
    Private Sub txthastafecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtdesdefaecha.Focus()
            Case Keys.Down
                txtdesdevendedor.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs when the start seller box loses focus after validation. It counts matching rows first
    ''' and then runs two more queries for the description and the internal code.
    ''' </summary>
    Private Sub txtdesdevendedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesdevendedor.Validated
        Try
            Dim numero As String = txtdesdevendedor.Text
            ' An empty box is replaced by a fixed literal, so the count is taken against that
            ' literal and the Else branch clears the fields when no row matches. ExecuteScalar
            ' results are compared as numbers.
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM VENDEDOR WHERE NUMVENDEDOR = '" & If(txtdesdevendedor.Text = "", "nocreoqueexistaestenum", TextoSql(txtdesdevendedor.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR = '" & TextoSql(numero) & "'")
                ' The Tag holds CODVENDEDOR, the internal code, while the box keeps the
                ' NUMVENDEDOR the user typed.
                txtdesdevendedor.Tag = sentFuncion.ExecuteScalar("SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR = '" & TextoSql(numero) & "'")
                Label23.Text = descripcion
            Else
                ' Like the brand and product handlers, this clears the description label, and
                ' also resets the Tag.
                txtdesdevendedor.Text = ""
                txtdesdevendedor.Tag = 0
                Label23.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub cmbmarca1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbmarca2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbmarca3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbmarca3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)
        If k = 13 Then
            rbresumen.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Up and Down move along the field ring. Handled is set so the text box does not also act on
    ''' the arrow.
    ''' </summary>
    Private Sub txtdesdevendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdevendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtfechahasta.Focus()
                e.Handled = True
            Case Keys.Down
                txthastavendedor.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txthastavendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastavendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtdesdevendedor.Focus()
                e.Handled = True
            Case Keys.Down
                txtmarca1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same lookup as the start seller box, for the end of the range. The description goes to
    ''' Label1.
    ''' </summary>
    Private Sub txthastavendedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthastavendedor.Validated
        Try
            Dim numero As String = txthastavendedor.Text
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM VENDEDOR WHERE NUMVENDEDOR = '" & If(txthastavendedor.Text = "", "nocreoqueexistaestenum", TextoSql(txthastavendedor.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR = '" & TextoSql(numero) & "'")
                txthastavendedor.Tag = sentFuncion.ExecuteScalar("SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR = '" & TextoSql(numero) & "'")
                Label1.Text = descripcion
            Else
                txthastavendedor.Text = ""
                txthastavendedor.Tag = 0
                Label1.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A key outside StringCadena sets k to 0, but Handled is never set here, so the key still
    ''' reaches the radio button. Enter moves focus to cmdMostrar.
    ''' </summary>
    Private Sub rbresumen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbresumen.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                cmdMostrar.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up both moves focus to rbdetalle and checks it, so the arrow key switches the report mode.
    ''' </summary>
    Private Sub rbresumen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbresumen.KeyDown
        If e.KeyCode = Keys.Up Then
            rbdetalle.Focus()

            rbdetalle.Checked = True
            rbresumen.Checked = False
            e.Handled = True

        ElseIf e.KeyCode = Keys.Down Then
            MsgBox("abajo")
        End If
    End Sub
    Private Sub rbdetalle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbdetalle.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                cmdMostrar.Focus()
            End If
        End If
    End Sub
    Private Sub txtmarca1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmarca1.TextChanged

    End Sub

    ''' <summary>
    ''' Up moves back to rbresumen and checks it, the mirror of rbresumen_KeyDown.
    ''' </summary>
    Private Sub rbdetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbdetalle.KeyDown
        If e.KeyCode = Keys.Up Then
            rbresumen.Focus()
            rbresumen.Checked = True
            rbdetalle.Checked = False
            e.Handled = True
        End If
    End Sub

    Private Sub txtmarca2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmarca2.TextChanged

    End Sub

    Private Sub txtmarca3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmarca3.TextChanged

    End Sub

    ''' <summary>
    ''' Looks up the typed brand number in MARCA. A match stores CODMARCA in the Tag and the
    ''' description in Label3, which ArmarCondicionEImprimir later passes to the report. No match
    ''' clears the text and the label but leaves the Tag as it was, until Limpiar resets it.
    ''' </summary>
    Private Sub txtmarca1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca1.Validated
        Try
            Dim numero As String = txtmarca1.Text
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM MARCA WHERE NUMMARCA = '" & If(txtmarca1.Text = "", "nocreoqueexistaestenum", TextoSql(txtmarca1.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESMARCA FROM MARCA WHERE NUMMARCA = '" & TextoSql(numero) & "'")
                txtmarca1.Tag = sentFuncion.ExecuteScalar("SELECT CODMARCA FROM MARCA WHERE NUMMARCA = '" & TextoSql(numero) & "'")
                Label3.Text = descripcion
            Else
                txtmarca1.Text = ""
                Label3.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup for the second brand box, with the description going to Label5.
    ''' </summary>
    Private Sub txtmarca2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca2.Validated
        Try
            Dim numero As String = txtmarca2.Text
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM MARCA WHERE NUMMARCA = '" & If(txtmarca2.Text = "", "nocreoqueexistaestenum", TextoSql(txtmarca2.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESMARCA FROM MARCA WHERE NUMMARCA = '" & TextoSql(numero) & "'")
                txtmarca2.Tag = sentFuncion.ExecuteScalar("SELECT CODMARCA FROM MARCA WHERE NUMMARCA = '" & TextoSql(numero) & "'")
                Label5.Text = descripcion
            Else
                txtmarca2.Text = ""
                Label5.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup for the third brand box, with the description going to Label8.
    ''' </summary>
    Private Sub txtmarca3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca3.Validated
        Try
            Dim numero As String = txtmarca3.Text
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM MARCA WHERE NUMMARCA = '" & If(txtmarca3.Text = "", "nocreoqueexistaestenum", TextoSql(txtmarca3.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESMARCA FROM MARCA WHERE NUMMARCA = '" & TextoSql(numero) & "'")
                txtmarca3.Tag = sentFuncion.ExecuteScalar("SELECT CODMARCA FROM MARCA WHERE NUMMARCA = '" & TextoSql(numero) & "'")
                Label8.Text = descripcion
            Else
                txtmarca3.Text = ""
                Label8.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Brand boxes chain Up to the end seller box and Down towards the first product box.
    ''' </summary>
    Private Sub txtmarca1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmarca1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txthastavendedor.Focus()
                e.Handled = True
            Case Keys.Down
                txtmarca2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtmarca2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmarca2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtmarca1.Focus()
                e.Handled = True
            Case Keys.Down
                txtmarca3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtmarca3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmarca3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtmarca2.Focus()
                e.Handled = True
            Case Keys.Down
                txtproducto1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Keys outside StringCadena are dropped. Enter moves to the first brand box, and an asterisk
    ''' opens the seller lookup.
    ''' </summary>
    Private Sub txthastavendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastavendedor.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                txtmarca1.Focus()
            End If
        End If
        ' Reached only if StringCadena contains the asterisk, because any character not in it has
        ' already been turned into 0 above.
        If k = 42 Then
            ' The lookup reports its choice through Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas. A Campo_clave_tablas of 0 means nothing was chosen, and
            ' the box is then left untouched.
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "VENDEDOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txthastavendedor.Tag = Campo_clave_tablas
                txthastavendedor.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            ' Set to 0 so the asterisk is marked handled and never typed into the box.
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Same filter and lookup as the seller boxes, against MARCA. The result fills txtmarca1, its
    ''' Tag and Label3, and Enter moves on to txtmarca2.
    ''' </summary>
    Private Sub txtmarca1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmarca1.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                txtmarca2.Focus()
            End If
        End If
        If k = 42 Then
            Buscar_Tabla_Ultimo("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "MARCA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtmarca1.Tag = Campo_clave_tablas
                txtmarca1.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Brand box 2 behaves like brand box 1. Its description goes to Label5, and Enter moves on to
    ''' txtmarca3.
    ''' </summary>
    Private Sub txtmarca2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmarca2.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                txtmarca3.Focus()
            End If
        End If
        If k = 42 Then
            Buscar_Tabla_Ultimo("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "MARCA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtmarca2.Tag = Campo_clave_tablas
                txtmarca2.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Brand box 3 behaves like brand box 1. Its description goes to Label8, and Enter leaves the
    ''' brand group for txtproducto1.
    ''' </summary>
    Private Sub txtmarca3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmarca3.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                txtproducto1.Focus()
            End If
        End If
        If k = 42 Then
            Buscar_Tabla_Ultimo("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "MARCA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtmarca3.Tag = Campo_clave_tablas
                txtmarca3.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The focus handlers below tint the control that has focus with colorFocus and reset it on
    ''' LostFocus.
    ''' </summary>
    Public Sub cmdmostrarLostFocus() Handles cmdMostrar.LostFocus
        cmdMostrar.BackColor = SystemColors.Control
    End Sub

    Public Sub txtdesdefaechaGotFocus() Handles txtdesdefaecha.GotFocus
        txtdesdefaecha.BackColor = colorFocus
    End Sub

    Public Sub txtdesdefaechaLostFocus() Handles txtdesdefaecha.LostFocus
        txtdesdefaecha.BackColor = SystemColors.Control
    End Sub

    Public Sub txthastafechaGotFocus() Handles txtfechahasta.GotFocus
        txtfechahasta.BackColor = colorFocus
    End Sub

    Public Sub txthastafechaLostFocus() Handles txtfechahasta.LostFocus
        txtfechahasta.BackColor = SystemColors.Control
    End Sub

    Public Sub txtdesdevendedorGotFocus() Handles txtdesdevendedor.GotFocus
        txtdesdevendedor.BackColor = colorFocus
    End Sub

    Public Sub txtdesdevendedorLostFocus() Handles txtdesdevendedor.LostFocus
        txtdesdevendedor.BackColor = SystemColors.Control
    End Sub

    Public Sub txthastavendedorGotFocus() Handles txthastavendedor.GotFocus
        txthastavendedor.BackColor = colorFocus
    End Sub

    Public Sub txthastavendedorLostFocus() Handles txthastavendedor.LostFocus
        txthastavendedor.BackColor = SystemColors.Control
    End Sub

    Public Sub txtmarca1GotFocus() Handles txtmarca1.GotFocus
        txtmarca1.BackColor = colorFocus
    End Sub

    Public Sub txtmarca1LostFocus() Handles txtmarca1.LostFocus
        txtmarca1.BackColor = SystemColors.Control
    End Sub

    Public Sub txtmarca2GotFocus() Handles txtmarca2.GotFocus
        txtmarca2.BackColor = colorFocus
    End Sub

    Public Sub txtmarca2LostFocus() Handles txtmarca2.LostFocus
        txtmarca2.BackColor = SystemColors.Control
    End Sub

    Public Sub txtmarca3GotFocus() Handles txtmarca3.GotFocus
        txtmarca3.BackColor = colorFocus
    End Sub

    Public Sub txtmarca3LostFocus() Handles txtmarca3.LostFocus
        txtmarca3.BackColor = SystemColors.Control
    End Sub

    Public Sub rbdetalleGotFocus() Handles rbdetalle.GotFocus
        rbdetalle.BackColor = colorFocus
    End Sub

    Public Sub rbdetalleLostFocus() Handles rbdetalle.LostFocus
        ' Radio buttons go back to the background captured in the constructor rather than
        ' SystemColors.Control.
        rbdetalle.BackColor = color
    End Sub

    Public Sub rbresumenGotFocus() Handles rbresumen.GotFocus
        rbresumen.BackColor = colorFocus
    End Sub

    Public Sub rbresumenLostFocus() Handles rbresumen.LostFocus
        rbresumen.BackColor = color
    End Sub

    Public Sub cmdmostrarGotFocus() Handles cmdMostrar.GotFocus
        cmdMostrar.BackColor = colorFocus
    End Sub

    Public Sub cmdlimpiarLostFocus() Handles cmdLimpiar.LostFocus
        cmdLimpiar.BackColor = SystemColors.Control
    End Sub

    Public Sub cmdlimpiarGotFocus() Handles cmdLimpiar.GotFocus
        cmdLimpiar.BackColor = colorFocus
    End Sub

    Public Sub txtproducto1GotFocus() Handles txtproducto1.GotFocus
        txtproducto1.BackColor = colorFocus
    End Sub
    Public Sub txtproducto1LostFocus() Handles txtproducto1.LostFocus
        txtproducto1.BackColor = SystemColors.Control
    End Sub
    Public Sub txtproducto2GotFocus() Handles txtproducto2.GotFocus
        txtproducto2.BackColor = colorFocus
    End Sub
    Public Sub txtproducto2LostFocus() Handles txtproducto2.LostFocus
        txtproducto2.BackColor = SystemColors.Control
    End Sub
    Public Sub txtproducto3GotFocus() Handles txtproducto3.GotFocus
        txtproducto3.BackColor = colorFocus
    End Sub
    Public Sub txtproducto3LostFocus() Handles txtproducto3.LostFocus
        txtproducto3.BackColor = SystemColors.Control
    End Sub

    ''' <summary>
    ''' KeyPress fires before the key changes the text, so this description query uses the text as
    ''' it was before the keystroke. For example, typing 5 after 1 looks up 1, and Validated
    ''' corrects the label once focus leaves.
    ''' </summary>
    Private Sub txtdesdevendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdevendedor.KeyPress
        'Traer Descripcion Automatico del codigo escrito
        Dim numero As String = txtdesdevendedor.Text
        Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR = '" & TextoSql(numero) & "'")
        Label23.Text = descripcion

        Dim k As Short
        k = Asc(e.KeyChar)
        ' Same filter as the other code boxes. Enter moves to the end seller box, and an asterisk
        ' opens the seller lookup.
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                txthastavendedor.Focus()
            End If
        End If
        If k = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "VENDEDOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtdesdevendedor.Tag = Campo_clave_tablas
                txtdesdevendedor.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub


    Private Sub txtdesdevendedorGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesdevendedor.GotFocus

    End Sub

    Private Sub txtdesdevendedorLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesdevendedor.LostFocus

    End Sub

    ''' <summary>
    ''' Arrow keys from the end date go back to the start date or on to the start seller box.
    ''' Handled is not set here.
    ''' </summary>
    Private Sub txtfechahasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfechahasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtdesdefaecha.Focus()
            Case Keys.Down
                txtdesdevendedor.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same character filter, auto-slash and asterisk-for-today rules as the start date box. Enter
    ''' moves on to the start seller box.
    ''' </summary>
    Private Sub txtfechahasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtfechahasta.KeyPress
        Dim k As Short
        Dim Cadena_T As Object
        k = Asc(e.KeyChar)
        Cadena_T = "/0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        If InStr(Cadena_T, Chr(k), vbTextCompare) = 0 Then k = 0
        If k >= 48 And k <= 57 And (txtfechahasta.Text.Length = 2 Or txtfechahasta.Text.Length = 5) Then
            txtfechahasta.AppendText("/")
        End If
        If k = 13 Then
            txtdesdevendedor.Focus()
        End If
        If k = 42 Then
            txtfechahasta.Text = funFecha()
            Mensaje("Fecha de Hoy")
            e.Handled = True
        End If
        If k = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up from the first field wraps to the last product box, closing the arrow-key ring.
    ''' </summary>
    Private Sub txtdesdefaecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdefaecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtproducto3.Focus()
            Case Keys.Down
                txtfechahasta.Focus()
        End Select
    End Sub

    Private Sub txtmarca3GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca3.GotFocus

    End Sub

    Private Sub txtmarca3LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca3.LostFocus

    End Sub

    Private Sub txtmarca2GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca2.GotFocus

    End Sub

    Private Sub txtmarca2LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca2.LostFocus

    End Sub

    Private Sub txtmarca1GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca1.GotFocus

    End Sub

    Private Sub txtmarca1LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca1.LostFocus

    End Sub

    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

    ''' <summary>
    ''' Product boxes chain Up to the third brand box and Down through to the third product box.
    ''' </summary>
    Private Sub txtproducto1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtproducto1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtmarca3.Focus()
                e.Handled = True
            Case Keys.Down
                txtproducto2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Lookups here use PRODUCTOS, with CODIGOBARRA as the number shown in the box and CODPRODUCTO
    ''' as the key stored in the Tag.
    ''' </summary>
    Private Sub txtproducto1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtproducto1.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                txtproducto2.Focus()
            End If
        End If
        If k = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "PRODUCTOS", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtproducto1.Tag = Campo_clave_tablas
                txtproducto1.Text = Campo_numero_tablas
                lblproducto1.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub

    Private Sub txtproducto2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtproducto2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtproducto1.Focus()
                e.Handled = True
            Case Keys.Down
                txtproducto3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtproducto2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtproducto2.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                txtproducto3.Focus()
            End If
        End If
        If k = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "PRODUCTOS", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtproducto2.Tag = Campo_clave_tablas
                txtproducto2.Text = Campo_numero_tablas
                lblproducto2.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub

    Private Sub txtproducto3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtproducto3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtproducto2.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the last product box wraps to the start date, matching Up from the
                ' start date.
                txtdesdefaecha.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same filter and lookup as the other product boxes. Enter moves to rbdetalle, which leads on
    ''' to cmdMostrar.
    ''' </summary>
    Private Sub txtproducto3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtproducto3.KeyPress

        Dim k As Short
        k = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(k), vbTextCompare) = 0 Then
            k = 0
        Else
            If k = 13 Then
                rbdetalle.Focus()
            End If
        End If
        If k = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "PRODUCTOS", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtproducto3.Tag = Campo_clave_tablas
                txtproducto3.Text = Campo_numero_tablas
                lblproducto3.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Looks up the typed bar code in PRODUCTOS. A match stores CODPRODUCTO in the Tag and the
    ''' description in lblproducto1, and no match clears the text and the label. Database errors are
    ''' swallowed and leave the box unchanged.
    ''' </summary>
    Private Sub txtproducto1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtproducto1.Validated
        Try
            Dim numero As String = txtproducto1.Text
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOBARRA = '" & If(txtproducto1.Text = "", "nocreoqueexistaestenum", TextoSql(txtproducto1.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & TextoSql(numero) & "'")
                txtproducto1.Tag = sentFuncion.ExecuteScalar("SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & TextoSql(numero) & "'")
                lblproducto1.Text = descripcion
            Else
                txtproducto1.Text = ""
                lblproducto1.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same check for the second product box, with the description going to lblproducto2.
    ''' </summary>
    Private Sub txtproducto2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtproducto2.Validated
        Try
            Dim numero As String = txtproducto2.Text
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOBARRA = '" & If(txtproducto2.Text = "", "nocreoqueexistaestenum", TextoSql(txtproducto2.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & TextoSql(numero) & "'")
                txtproducto2.Tag = sentFuncion.ExecuteScalar("SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & TextoSql(numero) & "'")
                lblproducto2.Text = descripcion
            Else
                txtproducto2.Text = ""
                lblproducto2.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles Validating, not Validated, so it runs before focus has finished leaving. e.Cancel is
    ''' never set, so focus always leaves even when the code is not found.
    ''' </summary>
    Private Sub txtproducto3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtproducto3.Validating
        Try
            Dim numero As String = txtproducto3.Text
            If sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOBARRA = '" & If(txtproducto3.Text = "", "nocreoqueexistaestenum", TextoSql(txtproducto3.Text)) & "'") > 0 Then
                Dim descripcion As String = sentFuncion.ExecuteScalar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & TextoSql(numero) & "'")
                txtproducto3.Tag = sentFuncion.ExecuteScalar("SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & TextoSql(numero) & "'")
                lblproducto3.Text = descripcion
            Else
                txtproducto3.Text = ""
                lblproducto3.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub txtmarca1_MultilineChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmarca1.MultilineChanged

    End Sub
End Class
End Namespace
