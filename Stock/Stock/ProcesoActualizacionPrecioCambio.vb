' Runs a batch update of sale prices by an exchange rate, limited by optional ranges of line,
' rubro and barcode and by a source currency. On load the form styles its controls, clears the
' filters, fills both currency lists and restores its saved window state and gradient colors from
' OndaNet.xml. The user fills the ranges, pressing asterisk in a range box to pick a value from a
' lookup dialog, then enters the rate and number of decimals. The process button validates, asks
' for confirmation, turns the filters into SQL fragments and passes them with both currency codes
' to actualizaPrecioCambio, whose return value is shown as a message. On closing, the window state
' and colors are written back to the same XML file; Option Compare Text makes every string
' comparison here case-insensitive.
Option Compare Text

Imports SentActualizacionPrecio
Namespace stock
Partial Public Class ProcesoActualizacionPrecioCambio
    ''' <summary>
    ''' Collaborators created with the form and used for the whole of its life; sentFuncion supplies
    ''' currency lists, lookups and range checks, and sentActualizacionPrecio runs the price update
    ''' itself.
    ''' </summary>
    Private SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    Private sentActualizacionPrecio As New ActualizacionPrecio
    ''' <summary>
    ''' SQL fragments rebuilt by ArmarCondicion before each run; every clause starts with AND and
    ''' ends with a space so clauses can be joined one after another.
    ''' </summary>
    Dim condiciones, condicionMoneda, condicionTipoCliente, orden As String
    Private decimales As Integer
    Private canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Shared reader reused by both currency loaders; each loader closes it before returning, so
    ''' they must run one after the other.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Names of the two gradient colors, kept in step with the pickers and written to OndaNet.xml
    ''' on closing.
    ''' </summary>
    Private Color1 As String, Color2 As String
    Private mostrar As Boolean = True

    ''' <summary>
    ''' Runs when either gradient picker changes; the refresh makes OnPaintBackground repaint with
    ''' the new colors, and the names are stored for saving at close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
    TopLeftColor.ColorChanged, _
    BottomRightColor.ColorChanged
        'Redraw the form
        Me.Refresh()
        'Extract the color names
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker color to the
    ''' bottom-right one instead of the default background; the brush is disposed by Using after
    ''' each paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Using brush As Brush = _
        New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, _
                                                         TopLeftColor.Color, _
                                                         BottomRightColor.Color, _
                                                         Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' An error raised while filling is swallowed, so painting never throws out of this
            ' method.
            Try
                e.Graphics.FillRectangle(brush, ClientRectangle)
            Catch
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' A resize changes ClientRectangle, so the form is repainted to stretch the gradient over the
    ''' new size.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Redraw the form
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads OndaNet.xml from the folder of the running assembly and applies the add entries under
    ''' configuration/Usuario whose key belongs to this form: window state and the two gradient
    ''' colors.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly
        Dim config As String
        Dim path As String
        assembly = System.Reflection.Assembly.GetExecutingAssembly
        config = assembly.Location
        path = config
        path = System.IO.Path.GetDirectoryName(config)
        ' The settings file is always looked up beside the assembly, not in the working directory.
        Dim fi As New System.IO.FileInfo(path & "\OndaNet.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(fi.FullName)
        Dim xmlNode As System.Xml.XmlNode
        ' Entries are matched by their key attribute; any other key is ignored, and a missing key
        ' leaves the current setting untouched.
        For Each xmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioCambio" Then
                    ' Only the value 1 maximizes the window; any other value, including an empty
                    ' one, gives the normal state.
                    If xmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioCambioColor1" Then
                    ' The stored value is a color name, as produced by Color.Name when the form
                    ' closes, so it round-trips through Color.FromName.
                    TopLeftColor.Color = Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioCambioColor2" Then
                    BottomRightColor.Color = Color.FromName(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones in reverse: rewrites the same three entries from the current window
    ''' state and colors, then saves the file.
    ''' </summary>
    Private Sub ProcesoActualizacionPrecioCambio_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Colors are read again here so the saved names are current even if ColorChanged never
        ' fired during the session.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Dim assembly As System.Reflection.Assembly
        Dim config As String
        Dim path As String
        assembly = System.Reflection.Assembly.GetExecutingAssembly
        config = assembly.Location
        path = config
        path = System.IO.Path.GetDirectoryName(config)
        Dim fi As New System.IO.FileInfo(path & "\OndaNet.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(fi.FullName)
        Dim xmlNode As System.Xml.XmlNode
        ' Only entries that already exist are updated; a key absent from the file is not added, so
        ' that setting is never persisted.
        For Each xmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioCambio" Then
                    ' Any state other than maximized, including minimized, is saved as 0 and
                    ' restored as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioCambioColor1" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioCambioColor2" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is written back on every close, even when no matching entry was
        ' found.
        xmlDoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Styles each direct child of the given control by its runtime type name and hooks Escape
    ''' handling on it; it does not recurse, which is why Load calls it for the form and again for
    ''' GroupBox2.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sFuncion As New Funcion.Funcion
        ' Each font size is the shared base size plus a quarter point; inputs and check boxes use
        ' the first size, labels and group boxes the second, buttons the third.
        Dim fuente1 As Single = TAMANO1 + 0.25
        Dim fuente2 As Single = TAMANO2 + 0.25
        Dim fuente3 As Single = TAMANO3 + 0.25
        Dim fuente4 As Single = TAMANO4 + 0.25
        For Each c As Control In elControl.Controls
            ' The type name must match exactly (case aside), so a derived control with another
            ' class name keeps its designer font and color.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The shared integer color is split into red, green and blue by the Funcion
                ' helpers and rebuilt as a Color.
                c.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR1), sFuncion.ColorGreen(CONCOLOR1), sFuncion.ColorBlue(CONCOLOR1))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR2), sFuncion.ColorGreen(CONCOLOR2), sFuncion.ColorBlue(CONCOLOR2))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR4), sFuncion.ColorGreen(CONCOLOR4), sFuncion.ColorBlue(CONCOLOR4))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR3), sFuncion.ColorGreen(CONCOLOR3), sFuncion.ColorBlue(CONCOLOR3))
            End If
            ' Every child gets the handler, whatever its type, so Escape closes the form from any
            ' focused control.
            AddHandler c.KeyPress, AddressOf Salir
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Character code 27 is Escape.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Shows a self-hiding popup with the given text; the string 0 is the value the validation
    ''' helpers return when there is nothing to report, so it is skipped.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True

        End If
    End Sub
    ''' <summary>
    ''' Resets every range box and description label, reloads both currency lists and restores the
    ''' warning text, returning the form to its starting state.
    ''' </summary>
    Public Sub Limpiar()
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
        TxtMoneda3.Text = ""
        TxtMoneda5.Text = ""
        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()
        cargarcombobox5()
        cargarcombobox6()
        ComboBox5.Enabled = True

        ' Zeroing the shared lookup result keeps an earlier selection from being taken as a new
        ' one.
        Campo_clave_tablas = 0
        TextBox6.Focus()
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbNewLine
        Label2.Text = Label2.Text + "QUERER INCREMENTAR O DISMINUIR LOS PRECIOS DE VENTA "
    End Sub
    Private Sub cargarcombobox6()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox6.Tag = "0"
        ComboBox6.Items.Add("------ TODOS -------")
        While dr.Read
            ComboBox6.Items.Add(dr.Item("DESMONEDA"))
            ' When several currencies have priority 1, the last one read wins.
            If dr.Item("PRIORIDAD") = 1 Then
                ComboBox6.Tag = dr.Item("CODMONEDA")
            End If
        End While
        ' Selecting index 0 raises SelectedIndexChanged, but that handler ignores index 0, so the
        ' priority code stays in the Tag.
        ComboBox6.SelectedIndex = 0
        dr.Close()
    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and the decimals format of TxtMoneda3; the ampersand in each button
    ''' caption gives it an Alt shortcut on the following letter.
    ''' </summary>
    Public Sub texto()
        Label29.Text = "Desde Linea"
        Label24.Text = "Hasta Linea"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Rubro"
        Label27.Text = "Hasta Rubro"
        Label9.Text = "Cantidad Decimales"
        Label8.Text = "Moneda del Precio"
        CheckBox3.Text = "Actualizar Todos los Productos"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdProceso, "Procesar esta tarea")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia los parametros de selección")
        cmdSalir.Text = "&Salir"

        Tool.SetToolTip(Me.cmdSalir, "Salir del formulario")
    End Sub

    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year separated by
    ''' slashes.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String
        fecha = Format(Now, "dd")
        fecha = fecha & "/"
        fecha = fecha & Format(Now, "MM")
        fecha = fecha & "/"
        fecha = fecha & Format(Now, "yyyy")
        Return (fecha)
    End Function
    ''' <summary>
    ''' Order matters: controls are styled first, Limpiar fills the currency lists, captions follow,
    ''' and saved window state and colors are applied last.
    ''' </summary>
    Private Sub ProcesoActualizacionPrecioCambio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        Limpiar()
        texto()
        Configuraciones()
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' Same as cargarcombobox6 but for the source currency list; its Tag is the code later sent as
    ''' the source currency and used in the currency filter.
    ''' </summary>
    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        ComboBox5.Items.Add("------ TODOS -------")
        While dr.Read
            ComboBox5.Items.Add(dr.Item("DESMONEDA"))
            If dr.Item("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr.Item("CODMONEDA")
            End If
        End While
        ComboBox5.SelectedIndex = 0
        dr.Close()
    End Sub
    ''' <summary>
    ''' Publishes the table and column names through the shared search fields, shows the
    ''' BuscarCodigo dialog modally and, on OK, copies the chosen key into Campo_clave_tablas; on
    ''' cancel it stays 0, which callers treat as no selection.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)

        Dim Buscarcodigos As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion

        NombretablaBus = nombre_tabla
        Buscarcodigos.Text = nombre_tabla
        Buscarcodigos.ShowDialog()
        If Buscarcodigos.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim elresultado As parametros
            elresultado = Buscarcodigos.ResultadoBusqueda
            Campo_clave_tablas = elresultado.CodBuscar
        End If
        Buscarcodigos.Dispose()
    End Sub
#Region "Limpiar llenar"
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
    End Sub

#End Region
    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal; O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Val reads only the leading number and stops at the first other character, so 12abc gives 12,
    ''' an empty box gives 0 and 1,5 gives 1; invariant culture keeps a dot as decimal separator in
    ''' the SQL text.
    ''' </summary>
    Private Function NumeroSql(ByVal valor As String) As String
        Return Val(valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Builds the range clauses and the currency clause from the form; the range clauses are
    ''' skipped entirely when CheckBox3 asks to update all products.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            ' Each range pair gives both bounds, only the lower or only the upper bound, or
            ' nothing when both boxes are empty; with TextBox6 at 3 and TextBox5 empty the result
            ' is AND L.NUMLINEA >= '3' followed by a space.
            If (TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0) Then
                condiciones = condiciones + "AND L.NUMLINEA >= '" + TextoSql(TextBox6.Text.Trim) + "' AND L.NUMLINEA <= '" + TextoSql(TextBox5.Text.Trim) + "' "
            End If
            If (TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0) Then
                condiciones = condiciones + "AND L.NUMLINEA >= '" + TextoSql(TextBox6.Text.Trim) + "' "
            End If
            If (TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0) Then
                condiciones = condiciones + "AND L.NUMLINEA <= '" + TextoSql(TextBox5.Text.Trim) + "' "
            End If

            ' Line and rubro numbers are compared as quoted text, while barcodes are compared as
            ' numbers through NumeroSql.
            If (TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0) Then
                condiciones = condiciones + "AND R.NUMRUBRO >= '" + TextoSql(TextBox7.Text.Trim) + "' AND R.NUMRUBRO <= '" + TextoSql(TextBox10.Text.Trim) + "' "
            End If
            If (TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0) Then
                condiciones = condiciones + "AND R.NUMRUBRO >= '" + TextoSql(TextBox7.Text.Trim) + "' "
            End If
            If (TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0) Then
                condiciones = condiciones + "AND R.NUMRUBRO <= '" + TextoSql(TextBox10.Text.Trim) + "' "
            End If

            If (TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0) Then
                condiciones = condiciones + "AND P.CODIGOBARRA >= " + NumeroSql(TextBox3.Text.Trim) + " AND P.CODIGOBARRA <= " + NumeroSql(TextBox12.Text.Trim) + " "
            End If
            If (TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0) Then
                condiciones = condiciones + "AND P.CODIGOBARRA >= " + NumeroSql(TextBox3.Text.Trim) + " "
            End If
            If (TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0) Then
                condiciones = condiciones + "AND P.CODIGOBARRA <= " + NumeroSql(TextBox12.Text.Trim) + " "
            End If
        End If
        'condicionMoneda
        condicionMoneda = ""
        If ComboBox5.SelectedIndex <> 0 Then
            condicionMoneda = condicionMoneda + "AND PC.CODMONEDA = '" + ComboBox5.Tag + "' "
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the upper barcode bound; an asterisk opens the product lookup and, when a
    ''' product is chosen, shows its barcode in the box, keeps its key in the Tag and its
    ''' description in Label4.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 42 Then

            ' Zeroing the local code makes the final check mark the key handled, so the asterisk
            ' itself is never typed into the box.
            KeyAscii = 0


            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Same as the lower barcode box, but Enter moves on to the source currency list and the
    ''' description goes to Label12.
    ''' </summary>
    Private Sub TextBox12_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ComboBox5.Focus()
        End If
        If KeyAscii = 42 Then

            KeyAscii = 0

            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas

            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Lower rubro bound: Enter moves to the upper bound, asterisk opens the rubro lookup and fills
    ''' the box, Tag and Label6.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then

            KeyAscii = 0

            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Upper rubro bound: Enter moves to the lower barcode box, asterisk fills the box, Tag and
    ''' Label14 from the rubro lookup.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0

            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Arrow keys walk the same chain as Enter: up goes back to the upper rubro bound, down to the
    ''' upper barcode bound.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba
                TextBox10.Focus()

            Case 40 ' flecha para abajo

                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba
                TextBox3.Focus()

            Case 40 ' flecha para abajo
                ComboBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba
                TextBox5.Focus()

            Case 40 ' flecha para abajo
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba
                TextBox7.Focus()

            Case 40 ' flecha para abajo

                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' When the box has text, the description is looked up into Label4 and the barcode pair is
    ''' checked as a range; both helpers return 0 when all is well, which Mensaje ignores.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label4.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Validating the upper bound rechecks the whole pair, so an inverted range is reported
    ''' whichever box is left last.
    ''' </summary>
    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated

        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label12.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Rubro lower bound: looks up the description into Label6 and checks the rubro pair; an empty
    ''' box just clears the label.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Rubro upper bound: looks up the description into Label14 and rechecks the rubro pair.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' First box of the Enter chain: lower line bound; asterisk opens the line lookup and fills the
    ''' box, Tag and Label30.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then

            KeyAscii = 0

            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas

            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Upper line bound: Enter moves to the lower rubro bound, asterisk fills the box, Tag and
    ''' Label31 from the line lookup.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then

            KeyAscii = 0
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Line lower bound: looks up the description into Label30 and checks the line pair.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label30, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label30.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Line upper bound: looks up the description into Label31 and rechecks the line pair.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label31, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label31.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Up arrow does nothing here because this is the first box; down moves to the upper line
    ''' bound.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba

            Case 40 ' flecha para abajo
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba
                TextBox6.Focus()

            Case 40 ' flecha para abajo

                TextBox7.Focus()
        End Select
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the rate and decimals before asking for confirmation; any failed check shows a
    ''' message, focuses the faulty box and stops.
    ''' </summary>
    Private Sub cmdProceso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        Dim _frmMensaje As New frmMensaje
        ' Dots are dropped as thousands separators and the comma turned into a dot so Val can read
        ' it: 1.234,56 becomes 1234.56; a zero or unreadable rate is rejected.
        If Val(TxtMoneda5.Text.Replace(".", "").Replace(",", ".")) = 0 Then
            Mensaje("Error, Debe ingresar la cotización")
            TxtMoneda5.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text.Trim.Length = 0 Then
            Mensaje("Por favor, Ingrese la cantidad de decimales")
            TxtMoneda3.Focus()
            Exit Sub
        End If
        ' Up to five decimals are accepted; the box must also not be empty, checked just above.
        If Val(TxtMoneda3.Text) > 5 Then
            Mensaje("Error, Solamente se acéptan hasta 5 decimales")
            TxtMoneda3.Focus()
            Exit Sub
        End If

        _frmMensaje.lblMensaje.Text = "Desea Actualizar los Precios?"
        _frmMensaje.ShowDialog()
        ' Prices are changed only when the user answers Yes; the dialog is disposed either way.
        If _frmMensaje.DialogResult = DialogResult.Yes Then
            Procesar()
        End If
        _frmMensaje.Dispose()
    End Sub
    ''' <summary>
    ''' Rebuilds the SQL fragments from the current form, then sends the company, rate, decimals,
    ''' source and target currency codes and both fragments to the update; the return is either a
    ''' row count or a failure code.
    ''' </summary>
    Sub Procesar()
        ArmarCondicion()
        Dim resultadoProceso As Long = sentActualizacionPrecio.actualizaPrecioCambio(EmpCodigo, TxtMoneda5.TxtMonedaBase, CInt(TxtMoneda3.TxtMonedaBase), CLng(ComboBox5.Tag), CLng(ComboBox6.Tag), condicionMoneda, condiciones)
        Select Case resultadoProceso
            Case 0
                Mensaje("No se han procesado ningún registro, Por favor verifique !!")
            Case 1
                Mensaje("Se ha actualizado " & resultadoProceso & " registro exitosamente !!")
            ' The failure code is tested before the general case because Select Case takes the
            ' first match and this value is also at least 2.
            Case CLng("1000000001")
                Mensaje("La actualización no se ha procesado, vuelva a intentarlo")
            Case Is >= 2
                Mensaje("Se han actualizado " & resultadoProceso & " registros exitosamente !!")
            Case Else
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Choosing a real currency looks up its code by description and copies both the text and the
    ''' code to the target list, so the target follows the source unless changed afterwards.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 And ComboBox5.SelectedIndex <> 0 Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo, True)
            ComboBox6.Text = ComboBox5.Text
            ComboBox6.Tag = ComboBox5.Tag
        End If
    End Sub

    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Left and right arrows move between the barcode upper bound and the target currency list.
    ''' </summary>
    Private Sub ComboBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox5.KeyDown
        Select Case e.KeyCode

            Case 37 ' flecha para la izquierda
                TextBox12.Focus()
            Case 39 ' flecha para la derecha
                ComboBox6.Focus()
        End Select
    End Sub

    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ComboBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter on the decimals box moves focus to the process button instead of running it.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdProceso.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the rate box, down moves to the process button.
    ''' </summary>
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba
                TxtMoneda5.Focus()

            Case 40 ' flecha para abajo
                cmdProceso.Focus()
        End Select
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Switches the warning label between empty and the full warning on each tick, making it blink;
    ''' Limpiar sets the same two-line text.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Label2.Text <> "" Then
            Label2.Text = ""
        Else
            Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbNewLine
            Label2.Text = Label2.Text + "QUERER INCREMENTAR O DISMINUIR LOS PRECIOS DE VENTA "
        End If
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    ''' <summary>
    ''' Resolves the chosen target currency to its code; at index 0 the Tag keeps its previous
    ''' value, either the priority code or one copied from the source list.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If ComboBox6.Text.Trim.Length <> 0 And ComboBox6.SelectedIndex <> 0 Then
            ComboBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox6.Text, EmpCodigo, True)
        End If
    End Sub


    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    ''' <summary>
    ''' Up goes back to the target currency list, down to the decimals box.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode

            Case 38 ' flecha para arriba
                ComboBox6.Focus()
            Case 40 ' flecha para abajo
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves from the rate to the decimals box.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

End Class
End Namespace
