' Form that collects from/to ranges for branch, product barcode, family, line and rubro, plus a
' date range, and shows a Crystal Reports product movement report built from them. On load,
' AsignarEventos styles the direct child controls and hooks Esc to close. Then Limpiar resets the
' fields, texto sets the captions, and Configuraciones restores window state and gradient colors
' from ElriVo.xml, which Linea_Closing writes back. In each code field, Enter moves on and '*'
' opens a lookup dialog; buscar_tabla or buscar_producto leaves the chosen key in the shared
' campo_clave_tablas, and the KeyPress handler reads it right away to rebind the box and fill its
' description label. Clicking Mostrar must run Validaciones, ArmarCondicion, ArmarOrden and am in
' that order, because am reads the condiciones and orden fields the two builders leave behind.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class FichaArticulo
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragment made of clauses that each start with "AND" and end with a space. ArmarCondicion
    ''' rebuilds it on every Mostrar click, and am passes it to informe.InfFichaArticulo; an empty
    ''' string means no range filter.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Reset to an empty string by ArmarOrden before every report, so the report always receives an
    ''' empty ordering argument.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Key chosen in the last lookup dialog, shared between buscar_tabla, buscar_producto and the
    ''' '*' branches of the KeyPress handlers, which read it right after the dialog closes. It is a
    ''' String, so the 0 assigned in Limpiar and the lookups is stored as "0" under Option Strict
    ''' Off. A cancelled dialog leaves it at "0", and the lookups then run with that key.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color1 and Color2 are set only in ColorChanged and hold the Color.Name strings that
    ''' Linea_Closing saves for the two gradient corners.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Refresh comes first so the gradient redraws with the new picker colors at once. The names
    ''' kept here are what Linea_Closing writes to ElriVo.xml, and Configuraciones turns them back
    ''' into colors with Funcion.AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor to
    ''' BottomRightColor instead of the plain back color. Any exception while creating or filling
    ''' the brush is swallowed, so a paint pass cannot throw, and the brush is released in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradient As System.Drawing.Brush
        Try
            gradient = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradient, ClientRectangle)
        Catch ex2 As Exception
        Finally
            If gradient IsNot Nothing Then
                gradient.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize needs a full repaint; otherwise
    ''' the old gradient would stay in the areas that are not invalidated.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads window state and gradient colors from ElriVo.xml in the folder of the running
    ''' assembly. A missing file, a missing configuration or Usuario element, or an add node without
    ''' a key attribute throws out of the Load handler.
    ''' </summary>
    Sub Configuraciones()
        Dim entry As System.Reflection.Assembly
        Dim nameEntry As String
        Dim docPath As String
        Dim fichero As System.IO.FileInfo
        entry = Reflection.Assembly.GetExecutingAssembly
        nameEntry = entry.Location
        docPath = nameEntry
        ' The path is taken from the folder of the executing assembly rather than from the working
        ' directory, so the settings file always sits next to the program.
        docPath = System.IO.Path.GetDirectoryName(nameEntry)
        fichero = New System.IO.FileInfo(docPath & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(fichero.FullName)
        Dim nod As Xml.XmlNode
        ' Only "add" children of configuration/Usuario are examined, and three keys are
        ' recognised; other keys are ignored. If a key appears twice, the later node wins, because
        ' each match overwrites the property.
        For Each nod In doc.Item("configuration").Item("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    ' Only the exact string "1" restores a maximized window; any other value,
                    ' including an empty one, gives a normal window.
                    If nod.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    Dim argb As String
                    argb = nod.Attributes.GetNamedItem("value").Value.ToString
                    ' The stored string is whatever Color.Name produced in ColorChanged: a known
                    ' name such as "Red", or an eight-digit hex ARGB text for custom colors.
                    ' Funcion.AColor turns it back into a Color.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(argb)
                End If
                If nod.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    Dim argb As String
                    argb = nod.Attributes.GetNamedItem("value").Value.ToString
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(argb)
                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Reloads the same file on close, overwrites the value attribute of the three keys in place,
    ''' and saves. Keys missing from the file are never created, so a setting without an add node is
    ''' never persisted. The window state is stored as "1" only when maximized; minimized or normal
    ''' both store "0".
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim entry As System.Reflection.Assembly
        Dim nameEntry As String
        Dim docPath As String
        Dim fichero As System.IO.FileInfo
        entry = Reflection.Assembly.GetExecutingAssembly
        nameEntry = entry.Location
        docPath = nameEntry
        docPath = System.IO.Path.GetDirectoryName(nameEntry)
        fichero = New System.IO.FileInfo(docPath & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(fichero.FullName)
        Dim nod As Xml.XmlNode
        For Each nod In doc.Item("configuration").Item("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    nod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nod.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    nod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the file that was just loaded; any IO failure here propagates out of the
        ' Closing handler.
        doc.Save(fichero.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of the control passed in; it does not recurse, so controls
    ''' nested inside a GroupBox or panel keep their designer font and color and get no Esc handler.
    ''' Each size is the TAMANOn setting plus 0.25 points; for example, a TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim FuenteMayor As Single = CType(TAMANO1 + 0.25, Single)   'textbox , radiobutton y combobox
        Dim fuentemenor As Single = CType(TAMANO2 + 0.25, Single)   'label , groupbox
        Dim FuenteBoton As Single = CType(TAMANO3 + 0.25, Single)   'boton
        Dim FuenteOtros As Single = CType(TAMANO4 + 0.25, Single)

        For Each Ctrl As Windows.Forms.Control In elControl.Controls

            'Eventos Comunes
            AddHandler Ctrl.KeyPress, AddressOf Salir

            'Configuracion de los textbox,radiobutton y combos
            If (Ctrl.GetType.Name = "TextBox") Or (Ctrl.GetType.Name = "RadioButton") Or (Ctrl.GetType.Name = "TxtConta") Or (Ctrl.GetType.Name = "ComboBox") Then

                ' Matching is done on the exact runtime class name, so a derived control with
                ' another class name is skipped unless it is listed, as TxtConta is. The
                ' foreground color is rebuilt from CONCOLOR1 by splitting it into red, green and
                ' blue with the Funcion helpers.
                CType(Ctrl, Windows.Forms.Control).Font = New Font("Microsoft Sans Serif", FuenteMayor, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(Ctrl, Windows.Forms.Control).ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))

            End If

            'Configuracion de los label y groupbox
            If (Ctrl.GetType.Name = "Label") Or (Ctrl.GetType.Name = "GroupBox") Then

                ' Labels and group boxes get the smaller size from TAMANO2 and the CONCOLOR2
                ' color.
                CType(Ctrl, Windows.Forms.Control).Font = New Font("Microsoft Sans Serif", fuentemenor, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(Ctrl, Windows.Forms.Control).ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))

            End If

            'Configuracion de los CheckBox
            If Ctrl.GetType.Name = "CheckBox" Then

                ' Check boxes share the larger text-field size but take their color from
                ' CONCOLOR4.
                CType(Ctrl, Windows.Forms.Control).Font = New Font("Microsoft Sans Serif", FuenteMayor, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(Ctrl, Windows.Forms.Control).ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))

            End If

            'Configuracion de los Button
            If Ctrl.GetType.Name = "Button" Then

                ' Buttons use the TAMANO3 size and the CONCOLOR3 color.
                CType(Ctrl, Windows.Forms.Control).Font = New Font("Microsoft Sans Serif", FuenteBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(Ctrl, Windows.Forms.Control).ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))

            End If


        Next
    End Sub
    ''' <summary>
    ''' Character 27 is Escape. Closing the form raises Closing, so window state and colors are
    ''' saved on this path as well.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada
        If tecla = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' The Validated handlers pass the return values of Funcion helpers straight in, and "0" is
    ''' treated as nothing to report, so no popup is raised for it. Any other text shows in a popup
    ''' that appears by itself, fades with a ghost effect at speed 25 and hides automatically.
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
    ''' Clears every criteria box and every description label. It then puts today's date into
    ''' TextBox16, so the "to" date defaults to today while the "from" date stays empty. The lookup
    ''' key is reset, and focus returns to the first field.
    ''' </summary>
    Sub Limpiar()

        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = "" : TextBox7.Text = "" : TextBox8.Text = "" : TextBox9.Text = ""
        TextBox10.Text = "" : TextBox11.Text = "" : TextBox12.Text = "" : TextBox15.Text = "" : TextBox16.Text = ""
        Label6.Text = "" : Label7.Text = "" : Label10.Text = "" : Label11.Text = ""
        Label19.Text = "" : Label20.Text = "" : Label21.Text = "" : Label22.Text = ""
        Label25.Text = "" : Label27.Text = ""
        TextBox16.Text = Now.ToShortDateString
        campo_clave_tablas = 0
        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' The three product-grouping captions are built by putting "Desde" or "Hasta" in front of the
    ''' PRODUCTO1, PRODUCTO2 and PRODUCTO3 settings. The ampersands make Alt+M and Alt+L access keys
    ''' for the two buttons.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal" : Label3.Text = "Hasta Sucursal"
        Label2.Text = "Desde Codigo Producto" : Label9.Text = "Hasta Codigo Producto"
        Label4.Text = "Desde " & PRODUCTO1 : Label12.Text = "Hasta " & PRODUCTO1
        Label5.Text = "Desde " & PRODUCTO2 : Label13.Text = "Hasta " & PRODUCTO2
        Label26.Text = "Desde " & PRODUCTO3 : Label14.Text = "Hasta " & PRODUCTO3
        Label8.Text = "Desde Fecha Movimiento" : Label15.Text = "Hasta Fecha Movimiento"
        CheckBox3.Text = "TODOS" : cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and corner colors override whatever the
    ''' designer and the earlier steps set.
    ''' </summary>
    Private Sub FichaArticulo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Passes the table, code, number and description column names to BuscarCodigo through the
    ''' shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus before opening it modally.
    ''' The key is reset to 0 first, so a cancelled dialog never leaves the previous choice behind.
    ''' The dialog is disposed only after its result has been read.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim buscarcod As New BuscarCodigo
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscarcod.Text = nombre_tabla
        buscarcod.ShowDialog()
        If (buscarcod.DialogResult = Windows.Forms.DialogResult.OK) Then
            Dim resultadoBusqueda As parametros = buscarcod.ResultadoBusqueda
            campo_clave_tablas = resultadoBusqueda.CodBuscar
        End If
        buscarcod.Dispose()
    End Sub
    ''' <summary>
    ''' Enter (13) moves to the next field. '*' (42) opens the branch lookup, rebinds Text to the
    ''' NUMCODIGO column of the "Table" that DsRecorrerTabla returns for the chosen key, and fills
    ''' Label6 with its description, showing blank when Descripcion_Tabla returns "0". Setting
    ''' Handled keeps the asterisk out of the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox2.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            'Bindings
            TextBox1.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label6.Text = "0" Then Label6.Text = ""
            e.Handled = True
        End If

        ' A null character is swallowed, just as invalid keys are in the date fields.
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same pattern as TextBox1 for the upper branch bound; the description goes to Label7, and
    ''' Enter moves on to the first product field.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox3.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            'Bindings
            TextBox2.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label7.Text = "0" Then Label7.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Product lookup goes through buscar_producto rather than buscar_tabla, so the dialog lists
    ''' only active products. The box is then bound to the barcode (CODIGOBARRA) of the chosen
    ''' product, and its description goes to Label10.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox4.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            'Bindings
            TextBox3.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label10.Text = "0" Then Label10.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Upper product bound; same steps as TextBox3, with the description in Label11.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox7.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            'Bindings
            TextBox4.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label11.Text = "0" Then Label11.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower family bound, looked up in FAMILIA with an ordenbusqueda of 2; the description goes to
    ''' Label19.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox8.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            'Bindings
            TextBox7.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then Label19.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper family bound; same lookup as TextBox7, with the description in Label20.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox9.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            'Bindings
            TextBox8.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then Label20.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower line bound from LINEA; the description goes to Label21.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox10.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            'Bindings
            TextBox9.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then Label21.Text = ""
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Upper line bound from LINEA; the description goes to Label22.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox11.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            'Bindings
            TextBox10.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label22.Text = "0" Then Label22.Text = ""
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Lower rubro bound from RUBRO; the description goes to Label25.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox12.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            'Bindings
            TextBox11.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label25.Text = "0" Then Label25.Text = ""
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Upper rubro bound; the description goes to Label27, and Enter moves on to the "from" date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada

        If tecla = 13 Then TextBox15.Focus()

        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            'Bindings
            TextBox12.DataBindings.Clear()
            ds.Dispose() : ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label27.Text = "0" Then Label27.Text = ""
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Date entry mask for the "from" date. Only slash, digits, backspace, Enter, space and '*' are
    ''' accepted; any other key sets tecla to 0 and is swallowed at the end. A digit typed when the
    ''' text is 2 or 5 characters long first gets a slash appended, so typing 01012024 yields
    ''' "01/01/2024". AppendText always adds at the end, whatever the caret position.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada
        Dim teclavalida As Object

        teclavalida = "/0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        If InStr(teclavalida, Chr(tecla)) = 0 Then

            tecla = 0 'Si no es valida anulo la tecla presionada

        Else
            'Si la tecla presionada es valida

            If tecla >= 48 And tecla <= 57 Then If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then TextBox15.AppendText("/")

            If tecla = 13 Then TextBox16.Focus()

            If tecla = 42 Then
                ' '*' replaces the whole text with today's short date and stops the asterisk from
                ' being typed.
                TextBox15.Text = Now.ToShortDateString
                e.Handled = True

            End If

        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Same mask as TextBox15. Enter here moves focus to cmdMostrar, so a second Enter clicks the
    ''' button.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar) 'Capturo la tecla presionada
        Dim teclavalida As Object

        teclavalida = "/0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        If InStr(teclavalida, Chr(tecla)) = 0 Then

            tecla = 0 'Si no es valida anulo la tecla presionada

        Else
            'Si la tecla presionada es valida

            If tecla >= 48 And tecla <= 57 Then If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then TextBox16.AppendText("/")

            If tecla = 13 Then cmdMostrar.Focus()

            If tecla = 42 Then
                TextBox16.Text = Now.ToShortDateString
                e.Handled = True

            End If

        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Up and Down arrows walk a ring in this order: TextBox1, 2, 3, 4, 7, 8, 9, 10, 11, 12, 15,
    ''' 16. Up from TextBox1 wraps to TextBox16, and Down from TextBox16 wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox16.Focus()
            Case Windows.Forms.Keys.Down : TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox1.Focus()
            Case Windows.Forms.Keys.Down : TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox2.Focus()
            Case Windows.Forms.Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox3.Focus()
            Case Windows.Forms.Keys.Down : TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox4.Focus()
            Case Windows.Forms.Keys.Down : TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox7.Focus()
            Case Windows.Forms.Keys.Down : TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox8.Focus()
            Case Windows.Forms.Keys.Down : TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox9.Focus()
            Case Windows.Forms.Keys.Down : TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox10.Focus()
            Case Windows.Forms.Keys.Down : TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox11.Focus()
            Case Windows.Forms.Keys.Down : TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox12.Focus()
            Case Windows.Forms.Keys.Down : TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up : TextBox15.Focus()
            Case Windows.Forms.Keys.Down : TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' The order matters: am reads the condiciones and orden fields, so skipping ArmarCondicion
    ''' would reuse the filter from the previous click. A failed validation stops the run before
    ''' anything is built.
    ''' </summary>
    Friend Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            am()
        End If

    End Sub
    ''' <summary>
    ''' Shows every movement of the products of the ranges (condiciones) between the dates of
    ''' TextBox15 and TextBox16.
    ''' </summary>
    Private Sub am()
        Ver = New VerInformes
        reporte = New Reportes.infFichaArticulo
        ' The branch arguments are the descriptions shown in Label6 and Label7, not the typed
        ' codes. The dates go in as trimmed text, and the range filter is passed as condiciones. A
        ' new viewer is created on every call, so several reports can be open at once.
        reporte.SetDataSource(informe.InfFichaArticulo(Label6.Text, Label7.Text, TextBox15.Text.Trim, TextBox16.Text.Trim, condiciones, orden))
        ' The viewer's group tree is hidden, and the window opens maximized.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub ArmarCondicion()

        condiciones = ""
        If CheckBox3.Checked = False Then
            'Sucursales
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND S.NUMSUCURSAL >= " & TextoSql(TextBox1.Text.Trim) & " AND S.NUMSUCURSAL <= " & TextoSql(TextBox2.Text.Trim) & " "
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then condiciones = condiciones & "AND S.NUMSUCURSAL >= " & TextoSql(TextBox1.Text.Trim) & " "
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND S.NUMSUCURSAL <= " & TextoSql(TextBox2.Text.Trim) & " "
            'Producto
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.CODIGOBARRA >= " & TextoSql(TextBox3.Text.Trim) & " AND P.CODIGOBARRA <= " & TextoSql(TextBox4.Text.Trim) & " "
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then condiciones = condiciones & "AND P.CODIGOBARRA >= " & TextoSql(TextBox3.Text.Trim) & " "
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.CODIGOBARRA <= " & TextoSql(TextBox4.Text.Trim) & " "
            'Familias
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND F.NUMFAMILIA >= " & TextoSql(TextBox7.Text.Trim) & " AND F.NUMFAMILIA <= " & TextoSql(TextBox8.Text.Trim) & " "
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then condiciones = condiciones & "AND F.NUMFAMILIA >= " & TextoSql(TextBox7.Text.Trim) & " "
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND F.NUMFAMILIA <= " & TextoSql(TextBox8.Text.Trim) & " "
            'Lineas
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND L.NUMLINEA >= " & TextoSql(TextBox9.Text.Trim) & " AND L.NUMLINEA <= " & TextoSql(TextBox10.Text.Trim) & " "
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then condiciones = condiciones & "AND L.NUMLINEA >= " & TextoSql(TextBox9.Text.Trim) & " "
            If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND L.NUMLINEA <= " & TextoSql(TextBox10.Text.Trim) & " "
            'Rubros
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND R.NUMRUBRO >= " & TextoSql(TextBox11.Text.Trim) & " AND R.NUMRUBRO <= " & TextoSql(TextBox12.Text.Trim) & " "
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then condiciones = condiciones & "AND R.NUMRUBRO >= " & TextoSql(TextBox11.Text.Trim) & " "
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND R.NUMRUBRO <= " & TextoSql(TextBox12.Text.Trim) & " "
        End If

    End Sub
    ''' <summary>
    ''' Doubles every single quote and wraps the value in quotes, so O'Neil becomes 'O''Neil' and
    ''' the value always reaches SQL as a string literal.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return "'" & valor.Replace("'", "''") & "'"
    End Function
    ''' <summary>
    ''' Leaves orden empty every time, so the report receives no ordering text.
    ''' </summary>
    Public Sub ArmarOrden()
        orden = ""
    End Sub
    Public Function Validaciones() As Boolean
        'Sucursal
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus() : Return False
            End If
        End If
        'Familias
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus() : Return False
            End If
        End If
        'Lineas
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus() : Return False
            End If
        End If
        'Producto
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus() : Return False
            End If
        End If
        'Rubros
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus() : Return False
            End If
        End If
        'Fechas
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    ' CDate parses the text and the assignment writes it back in the current short
                    ' date format, so later steps always see a normalized date. A parse failure
                    ' ends validation with a message.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita") : TextBox15.Focus() : Return False
                Finally
                End Try
            End If
            'hasta
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita") : TextBox16.Focus() : Return False
                End Try
            End If
            'controlo desde y hasta
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' With both dates present they are compared as dates, so a "to" earlier than the
                ' "from" is rejected.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus() : Return False
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' On leaving a code field, descripcion_rango fills the paired label and
    ''' validacion_rango_informe rechecks the whole from/to pair. Each result goes through Mensaje,
    ''' which ignores "0". The other Validated handlers repeat this for their own table and label.
    ''' </summary>
    Friend Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Friend Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The column argument puts a PRODUCTOACTIVO = 1 condition in front of CODIGOBARRA, so only
        ' active products are taken into account for the barcode.
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO= 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    ''' <summary>
    ''' A non-empty "from" date is rewritten in short date form when IsDate accepts it; otherwise it
    ''' is cleared and a message is shown. Unlike Validaciones, this clears bad text instead of
    ''' keeping it. The IsDate check means CDate here only sees text it can parse.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try

                If (IsDate(TextBox15.Text)) Then
                    TextBox15.Text = CDate(TextBox15.Text)
                Else
                    TextBox15.Text = ""
                    Mensaje("La fecha esta mal escrita")
                End If

            Catch ex As Exception
            Finally
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Same normalization for the "to" date; an empty box is left as it is.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try

                If (IsDate(TextBox16.Text)) Then
                    TextBox16.Text = CDate(TextBox16.Text)
                Else
                    TextBox16.Text = ""
                    Mensaje("La fecha esta mal escrita")
                End If

            Catch ex As Exception
            Finally
            End Try
        End If
    End Sub

    ' Sentencia en el Where para que puedas buscar con un determinado EmpCodigo
    Sub buscar_producto()
        Dim buscarcod As New BuscarCodigo
        Dim sen As New Funcion.Funcion

        campo_clave_tablas = 0
        ' The lookup lists products joined to RUBRO with an inner join, so a product without a
        ' matching rubro never appears. Color and talle are outer joins, and ISNULL turns their
        ' missing descriptions into empty segments instead of nulling the whole " - " joined
        ' description. The chosen key is CODPRODUCTO, while the number shown is the barcode.
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        buscarcod.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        buscarcod.Text = "PRODUCTOS"
        buscarcod.ShowDialog()
        If (buscarcod.DialogResult = Windows.Forms.DialogResult.OK) Then
            Dim resultadoBusqueda As parametros = buscarcod.ResultadoBusqueda
            ' Only an OK result stores the key; otherwise it stays at the 0 set above.
            campo_clave_tablas = resultadoBusqueda.CodBuscar
        End If
        buscarcod.Dispose()

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
End Class
End Namespace
