' Windows form that raises or lowers sale prices by a percentage across a filtered set of
' products, with an option to apply it to every product. The user fills line, rubro and bar-code
' ranges and picks a currency and client type, through combos loaded from the database, then gives
' a percentage and a decimal count. On Procesar and a Yes confirmation, ArmarCondicion turns those
' inputs into three SQL fragments that go, with the percentage and decimals, to actualizaPrecio;
' the returned count chooses the popup message. Key handlers chain focus through the fields with
' Enter and the arrow keys, and '*' opens a code search. Window state and the two background
' gradient colours are read from ElriVo.xml on load and written back on close.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Namespace stock
Partial Public Class ProcesoActualizacionPrecio
   Inherits System.Windows.Forms.Form
#Region "Inicializar variables"
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim sentActualizacionPrecio As New SentActualizacionPrecio.ActualizacionPrecio
    ''' <summary>
    ''' Built by ArmarCondicion just before each update; all three start empty and are rebuilt on
    ''' every run, so no filter carries over from an earlier run.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionMoneda As String = ""
    Dim condicionTipoCliente As String = ""
    Dim orden As String = ""
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Holds the key chosen in the last search dialog; buscar_tabla and Limpiar set it to 0, and
    ''' the key handlers treat 0 as nothing chosen.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Colour names written to ElriVo.xml on close.
    ''' </summary>
    Dim Color1 As String
    ''' <summary>
    ''' Bottom-right counterpart of Color1, kept in step by ColorChanged and Closing.
    ''' </summary>
    Dim Color2 As String
    Dim mostrar As Boolean = True
#End Region
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Repaints at once because OnPaintBackground reads both pickers' colours on every paint;
        ' the names are saved so Closing can write them out.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient running from the top-left picker
    ''' colour to the bottom-right one.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim br As Brush

        ' A zero-width or zero-height client rectangle, such as when the form is minimized, makes
        ' the LinearGradientBrush constructor throw; the empty Catch then skips painting for that
        ' pass.
        Try
            br = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
            'NO USO
        Finally
            ' If the constructor threw, br was never assigned, so the Nothing check stops Dispose
            ' from failing inside Finally.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over the client rectangle, so a resize must repaint it or the
        ' old gradient stays on screen.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the window state and the two gradient colours from ElriVo.xml in the executable's
    ''' folder. The file must exist and contain configuration/Usuario. Otherwise Load throws, or the
    ''' element lookup returns Nothing and the loop fails. Every add node needs a key attribute.
    ''' </summary>
    Sub Configuraciones()
        ' The file is found beside the running assembly, not in the current working directory.
        Dim miExe As System.Reflection.Assembly
        miExe = System.Reflection.Assembly.GetExecutingAssembly()

        Dim miPath As String = miExe.Location
        Dim miDirectorio As String = miPath
        miDirectorio = System.IO.Path.GetDirectoryName(miPath)

        Dim miArchivo As New System.IO.FileInfo(miDirectorio + "\" + "ElriVo.xml")

        Dim XmlDoc As New XmlDocument
        XmlDoc.Load(miArchivo.FullName)

        ' Each Usuario child is checked against all three keys independently; any value other than
        ' "1" for the window key gives a normal window.
        For Each XmlNodo As XmlNode In XmlDoc("configuration")("Usuario")
            If XmlNodo.Name = "add" Then
                If XmlNodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecio" Then
                    If XmlNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If XmlNodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor1" Then
                    ' Setting the picker colour fires ColorChanged, which repaints the form and
                    ' refreshes Color1 and Color2.
                    TopLeftColor.Color = Color.FromName(XmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If XmlNodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor2" Then
                    BottomRightColor.Color = Color.FromName(XmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the state and colours back into ElriVo.xml on every close. Only keys already in the
    ''' file are updated; none are added.
    ''' </summary>
    Private Sub ProcesoActualizacionPrecio_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Read from the pickers again here, so the saved names are current even if ColorChanged
        ' never fired during the session.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Dim miExe As System.Reflection.Assembly
        miExe = System.Reflection.Assembly.GetExecutingAssembly()

        Dim miPath As String = miExe.Location
        Dim miDirectorio As String = miPath
        miDirectorio = System.IO.Path.GetDirectoryName(miPath)

        Dim miArchivo As New System.IO.FileInfo(miDirectorio + "\" + "ElriVo.xml")

        Dim XmlDoc As New XmlDocument
        XmlDoc.Load(miArchivo.FullName)
        For Each XmlNodo As XmlNode In XmlDoc("configuration")("Usuario")
            If XmlNodo.Name = "add" Then

                If XmlNodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecio" Then

                    ' Minimized and normal states are both saved as "0", so only a maximized
                    ' window comes back maximized.
                    If Me.WindowState = FormWindowState.Maximized Then
                        XmlNodo.Attributes.GetNamedItem("value").Value = "1"

                    Else
                        XmlNodo.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If
                If XmlNodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor1" Then
                    XmlNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If XmlNodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor2" Then
                    XmlNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole file in place, keeping every node that does not match one of the
        ' three keys.
        XmlDoc.Save(miArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, which is why Load also calls it for GroupBox2;
    ''' controls nested elsewhere keep their designer fonts and colours.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funciones As New Funcion.Funcion
        ' Each font size is the shared global size plus a quarter point, one global per control
        ' group.
        Dim tamano As Single = TAMANO1 + 0.25
        Dim tamanoEtiqueta As Single = TAMANO2 + 0.25
        Dim tamanoBoton As Single = TAMANO3 + 0.25
        Dim tamanoOtro As Single = TAMANO4 + 0.25
        For Each clCtrl As Control In elControl.Controls
            ' Matching uses the exact runtime type name, so a control of a derived type with
            ' another name gets no styling, though it still gets the Escape handler.
            If clCtrl.GetType().Name = "TextBox" Or clCtrl.GetType().Name = "RadioButton" Or _
            clCtrl.GetType().Name = "TxtConta" Or _
            clCtrl.GetType().Name = "ComboBox" Then
                clCtrl.Font = New Font("Microsoft Sans Serif", tamano, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The shared colour value is split into red, green and blue through Funcion before
                ' Color.FromArgb builds the colour.
                clCtrl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR1), funciones.ColorGreen(CONCOLOR1), funciones.ColorBlue(CONCOLOR1))
            End If
            If clCtrl.GetType().Name = "Label" Or clCtrl.GetType().Name = "GroupBox" Then
                clCtrl.Font = New Font("Microsoft Sans Serif", tamanoEtiqueta, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                clCtrl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR2), funciones.ColorGreen(CONCOLOR2), funciones.ColorBlue(CONCOLOR2))
            End If
            If clCtrl.GetType().Name = "CheckBox" Then
                clCtrl.Font = New Font("Microsoft Sans Serif", tamano, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                clCtrl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR4), funciones.ColorGreen(CONCOLOR4), funciones.ColorBlue(CONCOLOR4))
            End If
            If clCtrl.GetType().Name = "Button" Then
                clCtrl.Font = New Font("Microsoft Sans Serif", tamanoBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                clCtrl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
            ' Every styled container child gets this handler, so pressing Escape in any of them
            ' closes the form.
            AddHandler clCtrl.KeyPress, AddressOf Me.Salir
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyAscii As Short

        keyAscii = Asc(e.KeyChar)
        ' 27 is the Escape character code.
        If keyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows a self-hiding popup; the string "0" means no message, which lets the Validated
    ''' handlers pass on whatever the range checks return without testing it first.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)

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
    ''' Resets every range field and its description label, then reloads both combos from the
    ''' database; the Clear calls come first so the reload does not add a second copy of every item.
    ''' </summary>
    Sub Limpiar()
        TextBox3.Text = ""
        TextBox7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label12.Text = ""
        Label14.Text = ""

        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""
        ComboBox5.Items.Clear()
        ComboBox1.Items.Clear()
        Call cargarcombobox5()
        Call cargarcombobox1()

        ' Sets the blinking warning text that Timer1 later toggles.
        ComboBox5.Enabled = True
        campo_clave_tablas = 0
        TextBox6.Focus()
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbCrLf
        Label2.Text = Label2.Text & "QUERER INCREMENTAR O DISMINUIR LOS PRECIOS DE VENTA "
    End Sub

    ''' <summary>
    ''' Sets the captions, tooltips and amount-box decimals once at load; the keyboard shortcuts
    ''' come from the ampersands in the button captions.
    ''' </summary>
    Sub texto()
        Label1.Text = "Hasta Sucursal"
        Label29.Text = "Desde Linea"
        Label24.Text = "Hasta Linea"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Rubro"
        Label27.Text = "Hasta Rubro"
        Label1.Text = "Porcentaje a Procesar"
        Label9.Text = "Cantidad Decimales"
        Label8.Text = "Moneda del Precio"
        Label3.Text = "Tipo Cliente"
        Label5.Text = "%"
        CheckBox3.Text = "Actualizar Todos los Productos"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdProceso, "Procesar esta tarea")
        Tool.SetToolTip(cmdLimpiar, "Limpia los parametros de selección")
        cmdSalir.Text = "&Salir"
        Tool.SetToolTip(cmdSalir, "Salir del formulario")

    End Sub
    ''' <summary>
    ''' Builds today's date as a two-digit day and month and a four-digit year joined by slashes.
    ''' </summary>
    Private Function funFecha() As String

        Dim sFecha As String

        sFecha = Format(Now, "dd")
        sFecha = sFecha & "/" & Format(Now, "MM")
        sFecha = sFecha & "/" & Format(Now, "yyyy")

        Return sFecha

    End Function


    ''' <summary>
    ''' Styling comes before Limpiar and texto, and Configuraciones runs last so the saved colours
    ''' and window state override the designer values.
    ''' </summary>
    Private Sub ProcesoActualizacionPrecio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        Call Limpiar()
        Call texto()
        Configuraciones()
        TextBox6.Focus()
    End Sub
    Private Sub cargarcombobox5()

        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        ComboBox5.Items.Add("------ TODOS -------")
        Do While dr.Read
            ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then ComboBox5.Tag = dr("CODMONEDA")
        Loop
        ' Selecting index 0 raises SelectedIndexChanged, but that handler skips index 0, so Tag
        ' keeps the priority code.
        ComboBox5.SelectedIndex = 0
        ' The shared dr field is reused by cargarcombobox1, so the reader must be closed before
        ' the next loader opens one.
        dr.Close()
    End Sub
    Private Sub cargarcombobox1()

        dr = sentFuncion.lista_TipoCliente(EmpCodigo)
        ComboBox1.Tag = "0"
        ComboBox1.Items.Add("------ TODOS -------")
        Do While dr.Read
            ComboBox1.Items.Add(dr("TIPOCLIENTE"))
            ComboBox1.Tag = dr("CODTIPOCLIENTE")
        Loop
        ComboBox1.SelectedIndex = 0
        dr.Close()
    End Sub

#Region "Buscar_Tabla"


    ''' <summary>
    ''' The search dialog takes no arguments; the table and column names go into the shared
    ''' CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus variables, which must be set
    ''' before ShowDialog.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim BC As New BuscarCodigo
        Dim funciones As New Funcion.Funcion
        ' Reset first, so closing the dialog without OK leaves 0, which the callers read as no
        ' selection.
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        BC.Text = nombre_tabla
        BC.ShowDialog()
        If BC.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = BC.ResultadoBusqueda
            ' Only an OK result copies the chosen key; the dialog is disposed either way because
            ' ShowDialog does not dispose it.
            campo_clave_tablas = result.CodBuscar
        End If
        BC.Dispose()
    End Sub
#End Region

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Limpiar()
    End Sub

#Region "Armar_Condicion"
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each fragment starts with AND and ends with a space, so fragments can be joined directly; a
    ''' pair with both ends empty adds nothing for that field.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        ' When "update all products" is checked, the line, rubro and product ranges are skipped,
        ' but the currency and client-type filters below still apply.
        If Not CheckBox3.Checked Then

            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                ' With both ends filled the range is inclusive at both ends, for example 10 and 20
                ' give AND L.NUMLINEA >= '10' AND L.NUMLINEA <= '20'. Line and rubro numbers are
                ' compared as quoted strings.
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox6.Text.Trim) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox5.Text.Trim) & "' "
            End If

            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox6.Text.Trim) & "' "
            End If

            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & TextoSql(TextBox5.Text.Trim) & "' "
            End If

            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text.Trim) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox10.Text.Trim) & "' "
            End If

            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text.Trim) & "' "
            End If

            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextoSql(TextBox10.Text.Trim) & "' "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                ' Bar codes go through Val and are left unquoted, so they compare as numbers; Val
                ' stops at the first character that is not part of a number, so "12a3" becomes 12.
                condiciones = condiciones & "AND P.CODIGOBARRA >= " & Val(TextBox3.Text.Trim) & " AND P.CODIGOBARRA <= " & Val(TextBox12.Text.Trim) & " "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= " & Val(TextBox3.Text.Trim) & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= " & Val(TextBox12.Text.Trim) & " "
            End If
        End If

        condicionMoneda = ""
        If ComboBox5.SelectedIndex <> 0 Then
            condicionMoneda = condicionMoneda & "AND PC.CODMONEDA = '" & ComboBox5.Tag & "' "
        End If

        condicionTipoCliente = ""
        If ComboBox1.SelectedIndex <> 0 Then
            condicionTipoCliente = condicionTipoCliente & "AND PC.CODTIPOCLIENTE = '" & ComboBox1.Tag & "' "
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Enter moves on to the upper bar-code bound; '*' (42) opens the product search and fills the
    ''' code and description from the chosen key.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TextBox12.Focus()
        End If
        ' Zeroing the local copy does not change the key itself; it only marks the press for the
        ' check below, which sets Handled so the '*' is not typed into the box.
        If keyAscii = 42 Then
            keyAscii = 0
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA")
            If campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""

                Label4.Text = ""
            Else
                TextBox3.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                ' Descripcion_Tabla's "0" is shown as an empty label.
                If Label4.Text = "0" Then Label4.Text = ""
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub BuscarProductos()
        Dim Puntuales As String = TxtMoneda1.Text
        Puntuales = Puntuales.Replace(".", "")
        Puntuales = Puntuales.Replace(",", ".")
        If Puntuales = "0" Then Puntuales = "1"
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
    End Sub
    ''' <summary>
    ''' Same search as the lower bound but for the upper bar code; Enter moves on to the currency
    ''' combo.
    ''' </summary>
    Private Sub TextBox12_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            ComboBox5.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = 0
            Call buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA")
            If campo_clave_tablas = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""

                Label12.Text = ""
            Else
                TextBox12.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label12.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                If Label12.Text = "0" Then Label12.Text = ""
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Rubro lower bound: Enter goes to the upper bound, '*' searches RUBRO and fills the number
    ''' and description.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TextBox10.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                If Label6.Text = "0" Then Label6.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rubro upper bound: Enter goes on to the first bar-code box, continuing the focus chain line,
    ''' rubro, product, currency, client type, percentage, decimals, Procesar.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TextBox3.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""

                Label14.Text = ""
            Else
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then Label14.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move through the same field chain that Enter follows forward.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox10.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox12.Focus()
        End If
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox3.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            ComboBox5.Focus()
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox5.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox10.Focus()
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox3.Focus()
        End If

    End Sub

#Region "Validated del Text"

    ''' <summary>
    ''' Leaving a filled product box fills its description label, then checks the pair as a range;
    ''' each result reaches the user only when it is not "0".
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Dim Mensaje As String
            Mensaje = sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
            Call Me.Mensaje(Mensaje)
            ' Both bounds run the same pair check, so the range is checked whichever end was
            ' edited last.
            Mensaje = sentFuncion.validacion_rango_informe(TextBox3, TextBox12)
            Call Me.Mensaje(Mensaje)
        Else
            Label4.Text = ""
        End If


    End Sub

    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Dim Mensaje As String
            Mensaje = sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
            Call Me.Mensaje(Mensaje)
            Mensaje = sentFuncion.validacion_rango_informe(TextBox3, TextBox12)
            Call Me.Mensaje(Mensaje)
        Else
            Label12.Text = ""
        End If
    End Sub


    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then

            Dim Mensaje As String
            Mensaje = sentFuncion.Descripcion_rango(TextBox7, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
            Call Me.Mensaje(Mensaje)
            Mensaje = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Call Me.Mensaje(Mensaje)
        Else
            Label6.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then

            Dim Mensaje As String
            Mensaje = sentFuncion.Descripcion_rango(TextBox10, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
            Call Me.Mensaje(Mensaje)
            Mensaje = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Call Me.Mensaje(Mensaje)
        Else
            Label14.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Enter goes from the percentage to the decimals box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

    End Sub
    ''' <summary>
    ''' First field of the chain; unlike the product and rubro boxes, the line boxes also store the
    ''' chosen key in Tag.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then

            TextBox5.Focus()
        End If
        If keyAscii = 42 Then

            keyAscii = 0
            ' The '*' key searches LINEA; a cancelled search clears both the box and its
            ' description.
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")

            If campo_clave_tablas = 0 Then

                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label30.Text = ""
            Else

                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                Label30.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                If Label30.Text = "0" Then Label30.Text = ""

            End If
            ' Handled is set here too, so the '*' never reaches the text.
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Line upper bound: Enter passes focus on to the rubro lower bound.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then

            TextBox7.Focus()
        End If
        If keyAscii = 42 Then

            keyAscii = 0
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")

            If campo_clave_tablas = 0 Then

                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label31.Text = ""
            Else

                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                If Label31.Text = "0" Then Label31.Text = ""
            End If
            e.Handled = True
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same two-step check as the product boxes: description first, then the range test on the line
    ''' pair.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then

            Dim Mensaje As String
            Mensaje = sentFuncion.Descripcion_rango(TextBox6, Label30, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
            Call Me.Mensaje(Mensaje)
            Mensaje = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
            Call Me.Mensaje(Mensaje)
        Else
            Label30.Text = ""
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then

            Dim Mensaje As String
            Mensaje = sentFuncion.Descripcion_rango(TextBox5, Label31, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
            Call Me.Mensaje(Mensaje)
            Mensaje = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
            Call Me.Mensaje(Mensaje)
        Else
            Label31.Text = ""
        End If
    End Sub


#End Region
    ''' <summary>
    ''' Only Down is acted on, since this is the first field of the chain and there is nothing above
    ''' it.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Up Then
        End If
        If e.KeyCode = Keys.Down Then
            TextBox5.Focus()
        End If

    End Sub


    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox6.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox7.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to the client-type combo, the field before the percentage in the chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then
            ComboBox1.Focus()

        End If
        If e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
        End If

    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Up Then
            TxtMoneda1.Focus()

        End If
        If e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()

        End If
    End Sub


    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, putting focus on the field at fault; only
    ''' when all pass is the user asked to confirm.
    ''' </summary>
    Private Sub cmdProceso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        Dim frmMensaje As New frmMensaje
        If TxtMoneda1.Text.Trim.Length = 0 Then
            Mensaje("Por favor, Ingrese el porcentaje a ser Procesado")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text.Replace(".", "").Replace(",", ".")) = 0 Then
            Mensaje("Error, El valor de este campo no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda3.Text.Trim.Length = 0 Then
            Mensaje("Por favor, Ingrese la cantidad de decimales")
            TxtMoneda3.Focus()
        ElseIf Val(TxtMoneda3.Text) = 0 Then
            Mensaje("Error, El valor de este campo no puede ser 0")
            TxtMoneda3.Focus()
        ElseIf Val(TxtMoneda3.Text) > 5 Then
            Mensaje("Error, Solamente se acéptan hasta 5 decimales")
            TxtMoneda3.Focus()

        Else
            frmMensaje.lblMensaje.Text = "Desea Actualizar los Precios?"
            frmMensaje.ShowDialog()
            ' Procesar runs only on Yes; any other result closes the dialog with no change.
            If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Call Procesar()
            End If
            frmMensaje.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' ArmarCondicion must run first so the three condition fields match the current screen before
    ''' they go to actualizaPrecio.
    ''' </summary>
    Sub Procesar()

        Dim respuesta As Long
        Call ArmarCondicion()
        ' Sends the two amount boxes' TxtMonedaBase values together with the client-type, currency
        ' and range conditions; the Long returned chooses the message below.
        respuesta = sentActualizacionPrecio.actualizaPrecio(EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, condicionTipoCliente, condicionMoneda, condiciones)

        ' Cases are tried in order, so 1 takes the singular message before the >= 2 branch; the
        ' string literal is compared as a number and sits before >= 2 so that value gets the retry
        ' message instead of a success count.
        Select Case respuesta

            Case 0
                Mensaje("No se han procesado ningún registro, Por favor verifique !!")
            Case 1
                Mensaje("Se ha actualizado " & respuesta & " registro exitosamente !!")
            Case "1000000001"
                Mensaje("La actualización no se ha procesado, vuelva a intentarlo")
            Case Is >= 2
                Mensaje("Se han actualizado " & respuesta & " registros exitosamente !!")
        End Select

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If (KeyAscii = 13) Then
            TxtMoneda3.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If Me.ComboBox5.Text.Trim.Length <> 0 And Me.ComboBox5.SelectedIndex <> 0 Then
            Me.ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo)
        End If
    End Sub

    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Left and Right are used instead of Up and Down because the arrow keys already change the
    ''' combo's selection.
    ''' </summary>
    Private Sub ComboBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox5.KeyDown
        If e.KeyCode = Keys.Left Then
            TextBox12.Focus()
        End If
        If e.KeyCode = Keys.Right Then
            ComboBox1.Focus()
        End If
    End Sub

    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            ComboBox1.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from the percentage to the decimals box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If (KeyAscii = 13) Then
            TxtMoneda3.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the decimals box goes to Procesar, the end of the chain.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            cmdProceso.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda1.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            cmdProceso.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the shared decimal setting after each edit of the percentage.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
    End Sub

    ''' <summary>
    ''' Same lookup as the currency combo, storing the client-type code in Tag; index 0 leaves Tag
    ''' as it was, and ArmarCondicion ignores it at that index.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Me.ComboBox1.Text.Trim.Length <> 0 And Me.ComboBox1.SelectedIndex <> 0 Then
            Me.ComboBox1.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", ComboBox1.Text, EmpCodigo)
        End If
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Left goes back to the currency combo and Right on to the percentage box.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If e.KeyCode = Keys.Left Then
            ComboBox5.Focus()
        End If
        If e.KeyCode = Keys.Right Then
            TxtMoneda1.Focus()
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each tick flips the warning between empty and its full text, so it blinks for as long as the
    ''' timer runs.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Label2.Text <> "" Then
            Label2.Text = ""
        Else
            Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbCrLf
            Label2.Text = Label2.Text & "QUERER INCREMENTAR O DISMINUIR LOS PRECIOS DE VENTA "
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub
End Class
End Namespace
