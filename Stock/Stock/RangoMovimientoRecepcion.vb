' Collects range filters for branch, supplier, product barcode and reception date, plus up to
' three sort criteria, and turns them into the condiciones and orden strings used when the
' reception-movement report is requested. Load styles the controls, resets the inputs, sets
' captions and then applies the window state and gradient colours saved in ElriVo.xml; Closing
' writes those values back to the same file. Typing '*' in a range box runs a lookup whose result
' comes back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. cmdMostrar runs Validaciones, ArmarCondicion, ArmarOrden and
' InformeMovimientoRecepcion in that order. Option Compare Text makes every string =, >, InStr and
' Select Case comparison in this file case-insensitive.
Option Compare Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class RangoMovimientoRecepcion
    Inherits System.Windows.Forms.Form

    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Used by the Validated handlers to fill the description labels and check each from/to pair.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from scratch by ArmarCondicion on every cmdMostrar click; empty means no filter.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Rebuilt by ArmarOrden on every cmdMostrar click; empty means no sort criteria were chosen.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean = False
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged and are written to ElriVo.xml by the
    ''' Closing handler.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private canDecimales As Integer

    ''' <summary>
    ''' Both colour pickers share this handler; Refresh forces OnPaintBackground to redraw the
    ''' gradient with the new endpoints.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name is stored so Funcion.AColor can restore it.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush

        ' A zero-sized client area, as when the form is minimized, makes the LinearGradientBrush
        ' constructor throw; the empty Catch then skips painting, and b stays Nothing, which is
        ' why Finally checks it before disposing.
        Try
            ' Create a LinearGradientBrush .
            ' ... The rectangle specifies the gradient area.
            ' ... The colors are gradient endpoints.
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Draw the brush over the form.
            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch
        Finally
            ' Dispose of the brush explicitly.
            If b IsNot Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so the whole form is repainted on resize;
    ''' otherwise only newly exposed strips would be redrawn and the old gradient would show in
    ''' bands.
    ''' </summary>
    Private Sub RangoMovimientoRecepcion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly; Load raises if the file is missing. Every
    ''' "add" node under configuration/Usuario needs both key and value attributes, or GetNamedItem
    ''' returns Nothing and the read fails.
    ''' </summary>
    Sub Configuraciones()
        ' The settings file is looked up in the folder of the executing assembly, not the current
        ' directory.
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyLocation As String = ass.Location
        Dim s As String = AssemblyLocation
        s = System.IO.Path.GetDirectoryName(AssemblyLocation)
        Dim fiConfiguration As New IO.FileInfo(s & "\ElriVo.xml")
        Dim xmlConfig As New Xml.XmlDocument
        xmlConfig.Load(fiConfiguration.FullName)
        Dim node As Xml.XmlNode
        ' Only "add" children whose key is one of the three form keys have any effect; other keys
        ' are read and ignored.
        For Each node In xmlConfig("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoMovimientoRecepcion" Then
                    ' Any value other than "1", including an empty one, gives a normal window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoMovimientoRecepcionColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoMovimientoRecepcionColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: reloads ElriVo.xml, overwrites the values of the three keys of this
    ''' form and saves the whole file; keys missing from the file are not added.
    ''' </summary>
    Private Sub RangoMovimientoRecepcion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyLocation As String = ass.Location
        Dim s As String = AssemblyLocation
        s = System.IO.Path.GetDirectoryName(AssemblyLocation)
        Dim fiConfiguration As New IO.FileInfo(s & "\ElriVo.xml")
        Dim xmlConfig As New Xml.XmlDocument
        xmlConfig.Load(fiConfiguration.FullName)
        Dim node As Xml.XmlNode
        For Each node In xmlConfig("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoMovimientoRecepcion" Then
                    ' Saves "1" only for a maximized window, so a minimized form is stored as "0"
                    ' and reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoMovimientoRecepcionColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoMovimientoRecepcionColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the full document, so every other key in the file is kept as it was
        ' loaded.
        xmlConfig.Save(fiConfiguration.FullName)
    End Sub

    ''' <summary>
    ''' Hooks Escape-to-close on the form and on its direct children and gives each child a font and
    ''' colour chosen by its type name; controls nested inside a GroupBox or panel are not visited.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim sentFuncion As New Funcion.Funcion
        ' Each configured size gets a quarter point added, so a TAMANO1 of 8 gives an 8.25-point
        ' font.
        Dim TAMANO1float As Single = CType(Principal.TAMANO1, Double) + 0.25
        Dim TAMANO2float As Single = CType(Principal.TAMANO2, Double) + 0.25
        Dim TAMANO3float As Single = CType(Principal.TAMANO3, Double) + 0.25
        Dim TAMANO4float As Single = CType(Principal.TAMANO4, Double) + 0.25

        AddHandler elControl.KeyPress, AddressOf Salir
        Dim unControl As System.Windows.Forms.Control
        For Each unControl In elControl.Controls
            AddHandler unControl.KeyPress, AddressOf Salir
            ' Matching uses GetType.Name, so only controls whose class name is exactly one of
            ' these strings are styled; text and combo boxes use size 1 and CONCOLOR1, labels and
            ' group boxes size 2 and CONCOLOR2, check boxes size 1 and CONCOLOR4, buttons size 3
            ' and CONCOLOR3.
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO1float, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO2float, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO1float, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO3float, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Key code 27 is Escape; this runs alongside any control-specific KeyPress handler, and those
    ''' handlers also see the key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' The string "0" shows nothing, so callers can pass the return of a validation function
    ''' straight through, whether or not it has a message to show.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If Not (mensaje_desplegar = "0") Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter and the sort criteria to their starting state; Load calls it, and so
    ''' does the Limpiar button.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label21.Text = ""
        Label25.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label33.Text = ""
        Label37.Text = ""
        ' Checked means ascending; ArmarOrden adds DESC only when the matching box is unchecked.
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        ' Items are cleared before reloading so repeated calls do not pile up duplicate entries.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        cargarcombobox1()
        cargarcombobox2()
        cargarcombobox3()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        ' The date boxes are emptied above and then filled with today, so a fresh form filters on
        ' today's receptions only.
        TextBox15.Text = Now.ToShortDateString
        TextBox16.Text = Now.ToShortDateString
        ' Zero is the "nothing found" value the '*' lookup handlers test for.
        Campo_clave_tablas = 0
    End Sub

    ''' <summary>
    ''' Captions set in code; the ampersand in Mostrar and Limpiar makes Alt+M and Alt+L trigger the
    ''' buttons.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Sucursal"
        Label2.Text = "Proveedor"
        Label4.Text = "Producto"
        Label8.Text = "Fecha"
        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"
        Label12.Text = "Desde"
        Label13.Text = "Hasta"
        CheckBox3.Text = "Todos"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        ' Each small clear button shows a single double-quote character as its caption.
        cmdLimpiar1.Text = """"
        cmdLimpiar2.Text = """"
        cmdLimpiar3.Text = """"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' These item strings must match the Case labels in ArmarOrden, or a choice produces no sort
    ''' column.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("NROCOMPROBANTE")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("PROVEEDOR")
        ComboBox1.Items.Add("FECHARECEPCION")
    End Sub
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("NROCOMPROBANTE")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("PROVEEDOR")
        ComboBox2.Items.Add("FECHARECEPCION")
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("NROCOMPROBANTE")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("PROVEEDOR")
        ComboBox3.Items.Add("FECHARECEPCION")
    End Sub

    ''' <summary>
    ''' Configuraciones runs last so the saved window state and colours override whatever the
    ''' earlier steps set.
    ''' </summary>
    Private Sub RangoMovimientoRecepcion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Passes the table and field names to the search dialog through shared Principal fields and
    ''' copies the chosen key into Campo_clave_tablas only when the dialog ends with OK, so a
    ''' cancelled search leaves the previous value in place.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim objbuscarcodigo As New BuscarCodigo
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        objbuscarcodigo.Text = nombre_tabla
        objbuscarcodigo.ShowDialog()

        ' ShowDialog blocks until the search form closes, so its result is ready here.
        If objbuscarcodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim x As parametros
            x = objbuscarcodigo.ResultadoBusqueda
            Campo_clave_tablas = x.CodBuscar
        End If
        ' A form shown with ShowDialog is hidden rather than disposed on close, so it is disposed
        ' explicitly.
        objbuscarcodigo.Dispose()

    End Sub

    ''' <summary>
    ''' Enter moves to the next box; '*' opens a branch lookup and, when a key comes back, stores it
    ''' in Tag, the visible number in Text and the description in Label18.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means the lookup found nothing and the box is left as it was.
            If Not (Campo_clave_tablas = 0) Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing KeyAscii marks the '*' as handled so it is never typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The "to" branch box; same lookup as TextBox1, writing its description to Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            ' Supplier lookup; the description is the trimmed surname and first name joined by a
            ' space, shown in Label19 for the "from" box and Label31 for the "to" box.
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            ' Product lookup keyed by barcode; Label21 shows the "from" description and Label33
            ' the "to" one.
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lets only date characters through and inserts the separators while typing; '*' loads today's
    ''' date as the start of the range.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        ' Allowed are '/', digits, backspace (8), Enter, space and '*'; InStr returns 0 for
        ' anything else, which is then swallowed.
        Dim strValid As Object = "/0123456789" & Chr(8) & vbCr & " *"
        If InStr(strValid, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' A slash is appended before a digit lands at length 2 or 5: typing 1, 2, 0, 3, 2
            ' gives "12", then "12/0", "12/03", then "12/03/2".
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                Me.TextBox15.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
            ' Handled is set here so the '*' itself is not added after the date is written.
            If KeyAscii = 42 Then
                Mensaje("Fecha de hoy cargada como fecha desde")
                TextBox15.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rules as TextBox15 for the end of the date range; Enter moves to the Mostrar button.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        Dim strValid As Object = "/0123456789" & Chr(8) & vbCr & " *"
        If InStr(strValid, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                Me.TextBox16.AppendText("/")
            End If
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
            If KeyAscii = 42 Then
                Mensaje("Fecha de hoy cargada como fecha hasta")
                TextBox16.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move through the eight filter boxes as a ring: Up from TextBox1 goes
    ''' to TextBox16, and Down from TextBox16 comes back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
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
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones goes first because it can rewrite the date boxes into normalized dates, and
    ''' ArmarCondicion reads those boxes afterwards; nothing is built if any check fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If (Validaciones() = True) Then
            ArmarCondicion()
            ArmarOrden()
            InformeMovimientoRecepcion()
        End If
    End Sub

    ''' <summary>
    ''' Builds condiciones as a sequence of clauses, each starting with "AND " and ending with a
    ''' space, for branch number, supplier number, barcode and reception date.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then


            ' A filled bound alone gives a one-sided clause: a "from" of 3 with an empty "to"
            ' gives "AND S.NUMSUCURSAL >= '3' ".
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                ' Single quotes in the input are doubled so they stay inside the quoted literal.
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' " & _
                "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' " & _
                "AND P.NUMPROVEEDOR <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.NUMPROVEEDOR <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND PR.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' " & _
                "AND PR.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND PR.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND PR.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If

            ' The date literals use the box text as Validaciones left it, in the current culture's
            ' date format.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND CR.FECHARECEPCION >= '" & TextBox15.Text.Trim.Replace("'", "''") & "' " & _
                "AND CR.FECHARECEPCION <= '" & TextBox16.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND CR.FECHARECEPCION >= '" & TextBox15.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND CR.FECHARECEPCION <= '" & TextBox16.Text.Trim.Replace("'", "''") & "' "
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps each chosen criterion to a column and joins them with commas, adding DESC where the Asc
    ''' box is unchecked; the result starts with a space and has no ORDER BY keyword.
    ''' </summary>
    Sub ArmarOrden()
        orden = ""
        ' Left as Nothing when a combo has no selection; Trim turns Nothing into an empty string,
        ' so those criteria are skipped below.
        Dim orden1 As String
        Dim orden2 As String
        Dim orden3 As String

        'Orden 1 ----------------------------------
        Select Case ComboBox1.SelectedItem
            ' The Case labels must match the combo items exactly, apart from letter case.
            Case "NROCOMPROBANTE"
                orden1 = "NUMRECEPCION"
            Case "TIPOCOMPROBANTE"
                orden1 = "NUMCOMPROBANTE"
            Case "PROVEEDOR"
                orden1 = "P.NUMPROVEEDOR"
            Case "FECHARECEPCION"
                orden1 = "CR.FECHARECEPCION"
        End Select

        'Orden 2 ----------------------------------
        Select Case ComboBox2.SelectedItem
            Case "NROCOMPROBANTE"
                orden2 = "NUMRECEPCION"
            Case "TIPOCOMPROBANTE"
                orden2 = "NUMCOMPROBANTE"
            Case "PROVEEDOR"
                orden2 = "P.NUMPROVEEDOR"
            Case "FECHARECEPCION"
                orden2 = "CR.FECHARECEPCION"
        End Select

        'Orden 3 ----------------------------------
        Select Case ComboBox3.SelectedItem
            Case "NROCOMPROBANTE"
                orden3 = "NUMRECEPCION"
            Case "TIPOCOMPROBANTE"
                orden3 = "NUMCOMPROBANTE"
            Case "PROVEEDOR"
                orden3 = "P.NUMPROVEEDOR"
            Case "FECHARECEPCION"
                orden3 = "CR.FECHARECEPCION"
        End Select


        ' Criteria 2 and 3 are used only when criterion 1 is set. Example: PROVEEDOR with Asc
        ' unchecked, then FECHARECEPCION with Asc checked gives " P.NUMPROVEEDOR DESC,
        ' CR.FECHARECEPCION ".
        If Trim(orden1).Length <> 0 Then
            If Trim(orden1).Length <> 0 Then
                orden = orden & " " & orden1 & ""
                If CheckBox4.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If

            If Trim(orden2).Length <> 0 Then
                ' If criterion 2 is empty but criterion 3 is set, criterion 3 follows criterion 1
                ' directly.
                orden = orden & ", " & orden2 & " "
                If CheckBox5.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If

            If Trim(orden3).Length <> 0 Then
                orden = orden & ", " & orden3 & " "
                If CheckBox6.Checked = False Then
                    orden = orden & " DESC"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, after showing a message and focusing the box to
    ''' correct; a pair is checked only when both of its bounds are filled.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' If both bounds are numeric they are compared as numbers, otherwise as text: "10" to
            ' "9" fails because 10 > 9, but "A10" to "A9" passes because "A10" sorts before "A9".
            If Not (IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text)) Then
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox3.Text) And IsNumeric(TextBox4.Text)) Then
                If TextBox3.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text)) Then
                If TextBox7.Text > TextBox8.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If


        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim.Length <> 0 Then
                Try
                    ' A text that cannot be read as a date throws here; a valid one is written
                    ' back in normalized form.
                    TextBox15.Text = CType(TextBox15.Text, Date)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally

                End Try
            End If
            If TextBox16.Text.Trim.Length <> 0 Then
                Try
                    TextBox16.Text = CType(TextBox16.Text, Date)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' Compared as dates, not text, so "02/01/2024" to "10/12/2023" is judged by the
                ' actual dates.
                If CType(TextBox16.Text, Date) < CType(TextBox15.Text, Date) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' When focus leaves a range box, its description label is filled and the pair is checked;
    ''' Mensaje shows each returned string unless it is "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    ''' <summary>
    ''' Enforces filling the criteria in order: if criterion 1 is empty, the list is reloaded, which
    ''' drops the selection, and focus goes back to ComboBox1.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                ' Clearing the selection runs this handler again; with ComboBox2 now empty it no
                ' longer equals ComboBox1, so it stops there.
                ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs criterion 2 before 3 and rejects a criterion 3 equal to either earlier one by clearing
    ''' its selection.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox2.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox3.Items.Clear()
            cargarcombobox3()
            ComboBox2.Focus()
        Else
            If ComboBox3.Text = ComboBox1.Text Or ComboBox3.Text = ComboBox2.Text Then
                ComboBox3.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears criterion 1 even when 2 and 3 are set; ArmarOrden then ignores those as well, because
    ''' it builds nothing without criterion 1.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Criterion 2 can be cleared only once criterion 3 is empty, so the criteria never have a gap
    ''' in the middle.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length = 0 Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            If ComboBox3.Enabled Then
                ComboBox3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criterion 3 is the last one and can always be cleared.
    ''' </summary>
    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

End Class
End Namespace
