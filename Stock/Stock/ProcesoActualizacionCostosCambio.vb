' Option Compare Text makes every = and <> string test in this file case-insensitive, including
' the XML key checks and the GetType.Name checks. The form asks for product filters and an
' exchange rate, then sends a cost update through sentActualizacionPrecio. The filters are line,
' rubro and bar-code ranges plus a currency, the rate goes in TxtMoneda5 and a decimal count in
' TxtMoneda3. Load styles the controls, clears the inputs, refills both currency combos, sets the
' captions and finally applies the window state and gradient colours saved in ElriVo.xml, which
' Closing writes back. Typing '*' in a range box opens a lookup whose choice returns through
' shared Campo_* values, and Validated handlers then fill the description labels. cmdProceso needs
' two confirmations before Procesar calls ArmarCondicion and passes the SQL fragments it builds,
' together with the combo Tags, to the update.
Option Compare Text

Imports MetroFramework
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Funcion
Imports SentInformes
Imports sentActualizacionPrecio
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Drawing.Graphics
Imports System.Drawing.Pen
Imports System.Drawing.SystemColors
Imports System.Drawing.Bitmap
Imports System.Windows.Forms.Keys
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace stock
Partial Public Class ProcesoActualizacionCostosCambio
    Dim SentInformes As New Informes

    ''' <summary>
    ''' Supplies the currency list, the range descriptions and checks, and the currency code lookups
    ''' used throughout the form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Performs the actual cost update in Procesar and returns the count that drives the result
    ''' message.
    ''' </summary>
    Dim sentActualizacionPrecio As New ActualizacionPrecio
    ''' <summary>
    ''' These three fragments are rebuilt from scratch by ArmarCondicion on every Procesar call, so
    ''' they never carry filters over from an earlier run.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionMoneda As String = ""
    Dim condicionTipoCliente As String = ""
    Dim orden As String = ""
    Dim decimales As Integer
    Dim canDecimales As Integer

    Dim ann As New Sistema

    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Shared by both combo loaders; each one reads it to the end and closes it before the next
    ''' loader reuses the field.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Colour names kept in step with the pickers so Closing can save them in the form
    ''' Color.FromName reads back in Configuraciones.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True
    ''' <summary>
    ''' Holds the upper-cased, trimmed text typed in confirmarProceso; only "SI" lets Procesar run.
    ''' </summary>
    Dim sino As String

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh comes first so OnPaintBackground repaints the gradient with the newly picked
        ' colour.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim oBrocha As System.Drawing.Brush = Nothing
        ' LinearGradientBrush throws when the client rectangle has zero width or height, as when
        ' minimized. The empty Catch then skips the fill, and Finally still disposes any brush
        ' that was created.
        Try
            ' ForwardDiagonal runs the blend from the top-left colour to the bottom-right colour
            ' across the whole client area.
            oBrocha = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrocha, Me.ClientRectangle)

        Catch ex As Exception
        Finally
            If oBrocha IsNot Nothing Then
                oBrocha.Dispose()
            End If
        End Try
    End Sub
    Private Sub RangoClientes_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient depends on the client size, so a resize forces a full repaint rather than
        ' leaving stretched or partial bands.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. The file must exist with configuration/Usuario
    ''' present, and every "add" entry there must carry key and value attributes; otherwise loading
    ''' or attribute access throws. A value of "1" maximises the form and any other value restores
    ''' it.
    ''' </summary>
    Sub Configuraciones()

        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim assemblyPath As String = assem.Location
        Dim assemblyDirectory As String = assemblyPath
        assemblyDirectory = Path.GetDirectoryName(assemblyPath)
        Dim fi As New FileInfo(assemblyDirectory + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument

        xmlDoc.Load(fi.FullName)
        Dim xmlNodoItem As XmlNode
        For Each xmlNodoItem In xmlDoc.Item("configuration").Item("Usuario")
            If xmlNodoItem.Name = "add" Then

                ' The key comparison is case-insensitive under Option Compare Text, so a key
                ' written in a different case still matches.
                If xmlNodoItem.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionCostosCambio" Then
                    If xmlNodoItem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xmlNodoItem.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionCostosCambioColor1" Then
                    ' Color.FromName parses the same Name text that Closing stores, so a saved
                    ' colour round-trips by name.
                    TopLeftColor.Color = Color.FromName(xmlNodoItem.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNodoItem.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionCostosCambioColor2" Then
                    BottomRightColor.Color = Color.FromName(xmlNodoItem.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Only "add" entries whose keys already exist in the file are updated. Nothing is created, so
    ''' a missing key means that setting is simply not saved. The file must exist and load, just as
    ''' in Configuraciones.
    ''' </summary>
    Private Sub ProcesoActualizacionCostosCambio_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The names are refreshed here as well, because a colour set only by Configuraciones never
        ' raised ColorChanged into these fields.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString

        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim assemblyPath As String = assem.Location
        Dim assemblyDirectory As String = assemblyPath
        assemblyDirectory = Path.GetDirectoryName(assemblyPath)
        Dim fi As New FileInfo(assemblyDirectory + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fi.FullName)
        Dim xmlNodoItem As XmlNode
        For Each xmlNodoItem In xmlDoc.Item("configuration").Item("Usuario")
            If xmlNodoItem.Name = "add" Then

                If xmlNodoItem.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionCostosCambio" Then
                    ' Stores "1" for maximized and "0" otherwise, the same test Configuraciones
                    ' applies when it reads the value back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNodoItem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNodoItem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlNodoItem.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionCostosCambioColor1" Then
                    xmlNodoItem.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNodoItem.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionCostosCambioColor2" Then
                    xmlNodoItem.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is rewritten, so entries for other forms in the same file are kept
        ' unchanged.
        xmlDoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Only the direct children of elControl are visited, with no recursion. That is why Load calls
    ''' it both for the form and for GroupBox2.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim vFun As New Funcion.Funcion
        ' Each size adds a quarter point to the configured base, so a TAMANO1 of 8 gives
        ' 8.25-point text.
        Dim campo1 As Single = TAMANO1 + 0.25
        Dim campo2 As Single = TAMANO2 + 0.25
        Dim campo3 As Single = TAMANO3 + 0.25
        Dim campo4 As Single = TAMANO4 + 0.25
        Dim ctlControl As Control
        For Each ctlControl In elControl.Controls
            ' The match is on the exact runtime type name, so a derived control with a different
            ' class name gets no styling. It still gets the Esc handler below.
            If ctlControl.GetType.Name = "TextBox" Or ctlControl.GetType.Name = "RadioButton" Or ctlControl.GetType.Name = "TxtConta" Or ctlControl.GetType.Name = "ComboBox" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", campo1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlControl.ForeColor = Color.FromArgb(vFun.ColorRed(CONCOLOR1), vFun.ColorGreen(CONCOLOR1), vFun.ColorBlue(CONCOLOR1))
            End If

            If ctlControl.GetType.Name = "Label" Or ctlControl.GetType.Name = "GroupBox" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", campo2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlControl.ForeColor = Color.FromArgb(vFun.ColorRed(CONCOLOR2), vFun.ColorGreen(CONCOLOR2), vFun.ColorBlue(CONCOLOR2))
            End If

            If ctlControl.GetType.Name = "CheckBox" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", campo1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlControl.ForeColor = Color.FromArgb(vFun.ColorRed(CONCOLOR4), vFun.ColorGreen(CONCOLOR4), vFun.ColorBlue(CONCOLOR4))
            End If
            If ctlControl.GetType.Name = "Button" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", campo3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlControl.ForeColor = Color.FromArgb(vFun.ColorRed(CONCOLOR3), vFun.ColorGreen(CONCOLOR3), vFun.ColorBlue(CONCOLOR3))
            End If


            ' Every visited child gets the handler, whatever its type. Each call adds another
            ' subscription, so calling this twice for the same container would run Salir twice per
            ' key.
            AddHandler ctlControl.KeyPress, AddressOf Me.Salir
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 27 is the Esc character, so Esc in any wired control closes the form, which also
        ' triggers the settings save in Closing.
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A result of "0" from the range helpers means there is nothing to report, so no popup is
        ' shown.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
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
        TxtMoneda3.Text = ""
        TxtMoneda5.Text = ""
        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()
        cargarcombobox5()
        cargarcombobox6()
        GroupBox5.Enabled = True
        ComboBox5.Enabled = True
        ComboBox6.Enabled = True
        ' Resetting the shared lookup key keeps a stale choice from an earlier search from being
        ' read by the next '*' lookup.
        Campo_clave_tablas = 0
        TextBox6.Focus()

        ' Limpiar also runs at Load, so the warning is on screen from the start until Timer1
        ' toggles it.
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbCrLf
        Label2.Text = Label2.Text & "QUERER VARIAR LOS COSTOS DE MERCADERIAS "

    End Sub
    Sub texto()
        Label29.Text = "Desde Linea"
        Label24.Text = "Hasta Linea"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Rubro"
        Label27.Text = "Hasta Rubro"


        Label9.Text = "Cantidad Decimales"
        Label8.Text = "Moneda del Costo"

        Label6.Text = "Cotizacion 1"


        CheckBox3.Text = "Actualizar Todos los Productos"
        ' The decimals box takes its own precision from the global CANDECIMALESCANTIDAD, not from
        ' the count typed into it.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdProceso, "Procesar esta tarea")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia los parametros de selección")
        cmdSalir.Text = "&Salir"
        Tool.SetToolTip(Me.cmdSalir, "Salir del formulario")
    End Sub

    Private Function funFecha() As String
        Dim fecha As String
        ' Each part is zero-padded to two digits for day and month and four for the year, giving a
        ' dd/MM/yyyy string.
        fecha = Microsoft.VisualBasic.Format(Now(), "dd")
        fecha = fecha & "/" & Microsoft.VisualBasic.Format(Now(), "MM")
        fecha = fecha & "/" & Microsoft.VisualBasic.Format(Now(), "yyyy")
        Return fecha
    End Function

    Private Sub ProcesoActualizacionCostosCambio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Styling runs before Limpiar, texto and Configuraciones, so the saved colours and window
        ' state are applied last and win over the designer values.
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        Me.Limpiar()
        Call texto()
        Me.Configuraciones()
        TextBox6.Focus()

    End Sub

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
        ' Selecting index 0 raises SelectedIndexChanged, but that handler ignores index 0, so the
        ' default Tag survives.
        ComboBox5.SelectedIndex = 0
        dr.Close()
    End Sub

    Private Sub cargarcombobox6()
        ' Same procedure as cargarcombobox5, applied to ComboBox6 so it carries its own default
        ' Tag.
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox6.Tag = "0"
        ComboBox6.Items.Add("------ TODOS -------")
        While dr.Read
            ComboBox6.Items.Add(dr.Item("DESMONEDA"))
            If dr.Item("PRIORIDAD") = 1 Then
                ComboBox6.Tag = dr.Item("CODMONEDA")
            End If
        End While
        ComboBox6.SelectedIndex = 0
        dr.Close()
    End Sub

    ''' <summary>
    ''' The search form reads the table and column names from the shared *Bus values set here. Its
    ''' chosen code comes back in Campo_clave_tablas, which stays 0 when the dialog is not confirmed
    ''' with OK.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim BuscarCodigo As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion
        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Resultado As New parametros
            Resultado = BuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = Resultado.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
    End Sub

    Private Function TextoSql(ByVal valor As String) As String
        ' Doubles each apostrophe so the value stays inside its quoted SQL literal; O'Neil becomes
        ' O''Neil.
        Return valor.Replace("'", "''")
    End Function

    Private Function NumeroSql(ByVal valor As String) As String
        ' Val reads only the leading number, with '.' as the decimal point, so "12abc" gives 12
        ' and "abc" gives 0. Invariant culture keeps "1.5" from being written as "1,5".
        Return Val(valor).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Each fragment starts with "AND " and ends with a space so the pieces can be joined in any
    ''' combination. For example, TextBox6 = "3" with TextBox5 empty yields "AND L.NUMLINEA &gt;=
    ''' '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        ' When CheckBox3 is checked, all range boxes are ignored and condiciones stays empty.
        If CheckBox3.Checked = False Then
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                ' Line and rubro numbers are sent as quoted text, while bar codes below go through
                ' NumeroSql as bare numbers.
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
                condiciones = condiciones & "AND P.CODIGOBARRA >= " & NumeroSql(TextBox3.Text.Trim) & " AND P.CODIGOBARRA <= " & NumeroSql(TextBox12.Text.Trim) & " "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= " & NumeroSql(TextBox3.Text.Trim) & " "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= " & NumeroSql(TextBox12.Text.Trim) & " "
            End If
        End If


        condicionMoneda = ""
        If ComboBox5.SelectedIndex <> 0 Then
            condicionMoneda = condicionMoneda & "AND P.CODMONEDA = '" & ComboBox5.Tag & "' "
        End If

        condicionTipoCliente = ""
    End Sub

    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        ' 42 is '*'. It opens the product lookup, and zeroing KeyAscii makes the check below mark
        ' the key handled, so the '*' never reaches the text.
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A non-zero key means a row was chosen. The box then takes the row's number, its Tag
            ' takes the key, and the label takes the description.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox12_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ComboBox5.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            ' Rubro lookups fill TextBox7 and Label6. Label6 also carries the "Cotizacion 1"
            ' caption that texto sets.
            MdBuscador.Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Up and Down move along the chain TextBox6, TextBox5, TextBox7, TextBox10, TextBox3,
        ' TextBox12, ComboBox5, matching the Enter order in the KeyPress handlers.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                ComboBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The description is fetched first, then the pair is checked as a range. Each result is
        ' shown only when it is not "0". An empty box just clears its label.
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label4.Text = ""
        End If

    End Sub

    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            ' Both ends of the range are checked again whenever either box is validated, so
            ' editing the upper bound rechecks it against the lower one.
            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label12.Text = ""
        End If

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            ' Line lookups fill TextBox6/Label30 and TextBox5/Label31, the boxes that
            ' ArmarCondicion turns into the L.NUMLINEA range.
            MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label30, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label30.Text = ""
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label31, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label31.Text = ""
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            ' TextBox6 is first in the chain, so Up does nothing.
            Case Keys.Up
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdProceso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        Dim frm As New frmMensaje
        ' The rate text is normalised from the 1.234,50 style, with dots removed and comma to dot,
        ' so Val sees 1234.50. Anything that parses to 0, empty text included, stops here.
        If Val(TxtMoneda5.Text.Replace(".", "").Replace(",", ".")) = 0 Then
            Mensaje("Error, Debe ingresar la cotización")
            TxtMoneda5.Focus()
        Else
            If TxtMoneda3.Text.Trim.Length = 0 Then
                Mensaje("Por favor, Ingrese la cantidad de decimales")
                TxtMoneda3.Focus()
            Else

                ' Val("7") = 7 exceeds the limit of 5, while a non-numeric entry parses to 0 and
                ' passes this check.
                If Val(TxtMoneda3.Text) > 5 Then
                    Mensaje("Error, Solamente se acéptan hasta 5 decimales")
                    TxtMoneda3.Focus()
                Else
                    frm.lblMensaje.Text = "Desea Actualizar los Costos?"
                    frm.ShowDialog()
                    ' Both a Yes in frmMensaje and a typed "SI" in confirmarProceso are required
                    ' before any update runs.
                    If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                        sino = ""
                        confirmarProceso()
                        If sino = "SI" Then
                            Procesar()
                        End If
                    End If
                    frm.Dispose()
                End If
            End If
        End If
    End Sub
    Sub Procesar()
        ArmarCondicion()
        Dim resultado As Long
        resultado = sentActualizacionPrecio.actualizaCostoCambioDirecto(EmpCodigo, TxtMoneda5.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, ComboBox5.Tag, ComboBox6.Tag, condicionMoneda, condiciones)

        Select Case resultado
            Case 0
                Mensaje("No se han procesado registros, Por favor verifique !!")
            Case 1
                Mensaje("Se ha actualizado " & resultado & " registro exitosamente !!")
            ' The string converts to the Long 1000000001 and reports a failed update. This case
            ' must stay above Is >= 2, or that code would be reported as a success count. A
            ' negative result matches no case and shows nothing.
            Case "1000000001"
                Mensaje("La actualización no se ha procesado, vuelva a intentarlo")
            Case Is >= 2
                Mensaje("Se han actualizado " & resultado & " registros exitosamente !!")
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 And ComboBox5.SelectedIndex <> 0 Then
            ' The code is looked up again from the visible description. ComboBox6 then mirrors the
            ' choice, and setting its Text can raise its own SelectedIndexChanged, which repeats
            ' the same lookup.
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo, True)
            ComboBox6.Text = ComboBox5.Text
            ComboBox6.Tag = ComboBox5.Tag
        End If
    End Sub
    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub ComboBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox5.KeyDown
        Select Case e.KeyCode
            ' Left and Right are used here because Up and Down already move through the combo's
            ' items.
            Case Keys.Left
                TextBox12.Focus()
            Case Keys.Right
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdProceso.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                cmdProceso.Focus()
        End Select
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick toggles between empty and the two-line warning, so the label blinks. The first
        ' tick after Limpiar blanks the text it set.
        If Label2.Text <> "" Then
            Label2.Text = ""
        Else
            Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbCrLf
            Label2.Text = Label2.Text & "QUERER INCREMENTAR O DISMINUIR LOS PRECIOS DE VENTA "
        End If
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If ComboBox6.Text.Trim.Length <> 0 And ComboBox6.SelectedIndex <> 0 Then
            ComboBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox6.Text, EmpCodigo, True)
        End If
    End Sub

    Private Sub confirmarProceso()
        Dim frm As New frmMensajeImprimeDesc
        sino = ""
        ' The text typed in this dialog is read after it closes. It is trimmed and upper-cased, so
        ' "si " is accepted as "SI".
        frm.TextBox19.Focus()
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        ' The rate box sits between ComboBox6 above and the decimals box below, which in turn
        ' leads to cmdProceso.
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter moves on to the decimals box, and a zero character is swallowed.
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Empty handlers remain bound to TextChanged. Any code added here would also run when Limpiar
    ''' or a lookup sets Text, not only when the user types.
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
End Namespace
