' Collects branch, barcode and inventory-date ranges, a report currency with its exchange rate and
' up to three sort columns, then turns them into a filter fragment and a sort fragment that are
' passed with the currency data to a report shown in a Crystal Reports viewer. Load styles the
' controls, fills defaults and captions, then applies the window state and gradient colours saved
' in an XML settings file beside the executing assembly, which Closing writes back. Typing '*' in
' a lookup box opens a search dialog whose chosen key lands in the shared field
' campo_clave_tablas, and the handler then uses that key to fetch the code and description.
' Clicking Show runs Validaciones, ArmarCondicion, ArmarOrden and MovimientoAjustes in that order,
' because the report call reads the condiciones and orden fields the two builders fill.
Option Strict Off
Option Explicit On 
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Namespace stock
Partial Public Class RangoMovimientoInventario
    Inherits System.Windows.Forms.Form

    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' One helper instance serves every lookup, description, range check and currency query on this
    ''' form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Each clause starts with " AND " so the text can follow another condition; an empty string
    ''' means no range filter.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Comma-separated column list without the ORDER BY keyword; empty when no first sort criterion
    ''' is chosen.
    ''' </summary>
    Dim orden As String = ""

    ''' <summary>
    ''' Declared as String but assigned and compared as a number, which Option Strict Off allows.
    ''' Every lookup resets it to 0 first, so a cancelled dialog leaves 0.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Either 0 or Principal.CANDECIMALESIMPORTE, chosen from the currency's DECIMALES column by
    ''' DecimalMoneda; it goes to the report and not to the input box.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Color1 and Color2 are what the Closing handler writes back to MovimientoInventarioColor1 and
    ''' MovimientoInventarioColor2. Configuraciones reads them back with Funcion.AColor, so the
    ''' stored value is a colour name or its hex ARGB value.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints the form so OnPaintBackground redraws the gradient with the new colours.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. A zero-size client area, as when minimized,
    ''' makes the LinearGradientBrush constructor throw; the empty Catch then skips painting for
    ''' that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brush As Drawing.Brush
        Try
            Brush = New Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, ClientRectangle)
        Catch
        Finally
            ' Brush stays Nothing when the constructor threw, so it is checked before Dispose.
            If Not Brush Is Nothing Then
                Brush.Dispose()
            End If
        End Try
    End Sub
    Private Sub MovimientoInventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to the client rectangle, so the whole form is repainted on every
        ' resize.
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads every "add" element under configuration/Usuario and acts only on the three keys for
    ''' this form; other keys are ignored. A missing file makes Load throw, and an "add" without a
    ''' key or value attribute raises a null reference. Load calls it last, so the saved settings
    ''' win over the designer defaults.
    ''' </summary>
    Sub Configuraciones()
        Dim anAssembly As System.Reflection.Assembly
        Dim thePath As String
        Dim theDirectoryName As String
        anAssembly = System.Reflection.Assembly.GetExecutingAssembly
        thePath = anAssembly.Location
        theDirectoryName = thePath
        theDirectoryName = System.IO.Path.GetDirectoryName(thePath)
        Dim file As New System.IO.FileInfo(theDirectoryName & "\OndaNet.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(file.FullName)
        Dim nodo As Xml.XmlNode

        ' Child nodes that are not "add" elements, such as XML comments, fail the Name test below
        ' and are skipped.
        For Each nodo In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoInventario" Then
                    ' "1" maximizes the window; any other value, including "0", restores the
                    ' normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoInventarioColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoInventarioColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it updates only the "add" entries that already exist for the three
    ''' keys and never creates missing ones, then saves the whole document back to the same path.
    ''' </summary>
    Private Sub MovimientoInventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim anAssembly As System.Reflection.Assembly
        Dim thePath As String
        Dim theDirectoryName As String
        anAssembly = System.Reflection.Assembly.GetExecutingAssembly
        thePath = anAssembly.Location
        theDirectoryName = thePath
        theDirectoryName = System.IO.Path.GetDirectoryName(thePath)
        Dim file As New System.IO.FileInfo(theDirectoryName & "\OndaNet.xml")
        Dim doc As New System.Xml.XmlDocument

        doc.Load(file.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoInventario" Then
                    ' Any state other than Maximized, including Minimized, is stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoInventarioColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoInventarioColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(file.FullName)

    End Sub
    ''' <summary>
    ''' Styles only the direct children of the given control, with no recursion, so controls inside
    ''' containers keep their designer fonts. Matching is by the exact runtime type name, so derived
    ''' controls with other names, such as TxtMoneda1's type, are left untouched.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fun As New Funcion.Funcion
        ' Each size is the configured Principal value plus a quarter point; for example, a setting
        ' of 8 gives 8.25.
        Dim tam1 As Single = CType(CType(Principal.TAMANO1, Double) + 0.25, Single)
        Dim tam2 As Single = CType(CType(Principal.TAMANO2, Double) + 0.25, Single)
        Dim tam3 As Single = CType(CType(Principal.TAMANO3, Double) + 0.25, Single)
        Dim tam4 As Single = CType(CType(Principal.TAMANO4, Double) + 0.25, Single)

        Dim cntrl As Control
        For Each cntrl In elControl.Controls
            ' Text inputs use tam1 with CONCOLOR1, labels and group boxes use tam2 with CONCOLOR2,
            ' check boxes use tam1 with CONCOLOR4, and buttons use tam3 with CONCOLOR3.
            If cntrl.GetType.Name = "TextBox" Or cntrl.GetType.Name = "RadioButton" Or cntrl.GetType.Name = "TxtConta" Or cntrl.GetType.Name = "ComboBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each channel is narrowed to Byte, so a channel value outside 0–255 makes CType
                ' throw an OverflowException.
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fun.ColorRed(Principal.CONCOLOR1), Byte), Integer), CType(CType(fun.ColorGreen(Principal.CONCOLOR1), Byte), Integer), CType(CType(fun.ColorBlue(Principal.CONCOLOR1), Byte), Integer))
            End If
            If cntrl.GetType.Name = "Label" Or cntrl.GetType.Name = "GroupBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fun.ColorRed(Principal.CONCOLOR2), Byte), Integer), CType(CType(fun.ColorGreen(Principal.CONCOLOR2), Byte), Integer), CType(CType(fun.ColorBlue(Principal.CONCOLOR2), Byte), Integer))
            End If
            If cntrl.GetType.Name = "CheckBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fun.ColorRed(Principal.CONCOLOR4), Byte), Integer), CType(CType(fun.ColorGreen(Principal.CONCOLOR4), Byte), Integer), CType(CType(fun.ColorBlue(Principal.CONCOLOR4), Byte), Integer))
            End If
            If cntrl.GetType.Name = "Button" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fun.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(fun.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(fun.ColorBlue(Principal.CONCOLOR3), Byte), Integer))
            End If
        Next cntrl
    End Sub
    ''' <summary>
    ''' Callers pass the strings returned by the sentFuncion checks straight in, so "0" is treated
    ''' as "nothing to report" and no popup appears. Any other text is shown in a popup that appears
    ''' by itself and then fades.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
            Exit Sub
        End If
        WinPopup1.WinPopupTitulo = "OndaNet"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    ''' <summary>
    ''' Resets every criterion to its starting state. The sort combos are emptied before they are
    ''' refilled so their item lists never duplicate. The three sort directions go back to
    ''' ascending.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label9.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        ComboBox3.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox1.Items.Clear()
        cargarcombobox3()
        cargarcombobox2()
        cargarcombobox1()
        ' Clears any key left over from an earlier lookup.
        campo_clave_tablas = 0
        ComboBox1.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        ' The end date defaults to today before MonedaPredeterminada runs, because
        ' MonedaCotizacion looks up the rate for the date in TextBox16.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label4.Text = "Desde Codigo"
        Label6.Text = "Hasta Codigo"
        Label8.Text = "Desde Fecha Compra"
        Label10.Text = "Hasta Fecha Compra"
        Label11.Text = "Moneda Informe"
        Label2.Text = "Cotizacion"
        Label14.Text = "Orden 1"
        Label15.Text = "Orden 2"
        Label16.Text = "Orden 3"
        CheckBox3.Text = "TODOS"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        ' Each small clear-criterion button shows a single double-quote character as its caption.
        cmdLimpiar1.Text = Chr(34)
        cmdLimpiar2.Text = Chr(34)
        cmdLimpiar3.Text = Chr(34)
        cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' All three sort combos receive the same six captions; ArmarOrden maps them to column names,
    ''' and "COSTO" becomes COSTOULTIMO.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("NROINVENTARIO")
        ComboBox1.Items.Add("TIPOCOMPROBANTE")
        ComboBox1.Items.Add("FECHAINVENTARIO")
        ComboBox1.Items.Add("CANTIDAD")
        ComboBox1.Items.Add("COSTO")
        ComboBox1.Items.Add("TOTALINVENTARIO")
    End Sub
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("NROINVENTARIO")
        ComboBox2.Items.Add("TIPOCOMPROBANTE")
        ComboBox2.Items.Add("FECHAINVENTARIO")
        ComboBox2.Items.Add("CANTIDAD")
        ComboBox2.Items.Add("COSTO")
        ComboBox2.Items.Add("TOTALINVENTARIO")
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("NROINVENTARIO")
        ComboBox3.Items.Add("TIPOCOMPROBANTE")
        ComboBox3.Items.Add("FECHAINVENTARIO")
        ComboBox3.Items.Add("CANTIDAD")
        ComboBox3.Items.Add("COSTO")
        ComboBox3.Items.Add("TOTALINVENTARIO")
    End Sub
    ''' <summary>
    ''' Fonts and colours are applied before Limpiar and texto fill the controls, and
    ''' Configuraciones runs last so the saved window state and colours take effect.
    ''' </summary>
    Private Sub RangoMovimientoInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Passes the table and column names to BuscarCodigo through shared Principal fields and shows
    ''' it modally. Only an OK result copies ResultadoBusqueda.CodBuscar into campo_clave_tablas;
    ''' otherwise the field stays 0.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim formulario As New BuscarCodigo
        Dim Fun_Buscar As New Funcion.Funcion
        campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        formulario.Text = nombre_tabla
        formulario.ShowDialog()
        If formulario.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result_form As parametros = formulario.ResultadoBusqueda
            campo_clave_tablas = result_form.CodBuscar
        End If
        formulario.Dispose()
    End Sub
    ''' <summary>
    ''' Like Buscar_Tabla, but it searches products through a join and limits the dialog to active
    ''' products with sentencia_where.
    ''' </summary>
    Public Sub buscar_producto()
        Dim formulario As New BuscarCodigo
        Dim Fun_Buscar As New Funcion.Funcion
        campo_clave_tablas = 0

        Principal.CodigoBus = "P.CODPRODUCTO"
        ' ISNULL turns a missing colour or size from the left outer joins into empty text, so the
        ' joined description is not NULL.
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        formulario.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        formulario.Text = "PRODUCTOS"
        formulario.ShowDialog()
        If formulario.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result_form As parametros = formulario.ResultadoBusqueda
            campo_clave_tablas = result_form.CodBuscar
        End If
        formulario.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves focus to the "to" branch box. '*' opens the branch lookup, binds the box to the
    ''' NUMCODIGO column of the returned row and shows the branch description in Label18.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            TextBox2.Focus()
        End If

        If key = 42 Then
            Dim ds As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' Bindings are cleared before Add because the collection rejects a second binding on
            ' the same Text property.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            ' A description of "0" is treated as not found, for example after a cancelled lookup,
            ' and is shown blank.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            ' Marking the key handled keeps the '*' itself out of the text.
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup pattern as TextBox1, for the "to" branch; Enter continues to the "from" product
    ''' code.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox7.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Product version of the lookup: the box is bound to the barcode (CODIGOBARRA) of the chosen
    ''' product, and its description goes to Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox8.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox7, for the "to" product code, with the description in Label33.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox15.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Masks the "from" date: only '/', digits, '*', backspace, Enter and space are accepted, and a
    ''' slash is inserted automatically. For example, after typing "15", the next digit sees length
    ''' 2, so "/" is appended before the digit lands, giving "15/0"; at length 5 the same happens
    ''' again.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim ValidCharacters As Object = "/0123456789*" & vbBack & vbCr & " "

        ' InStr returns 0 when the character is not in the allowed set; key is zeroed so the final
        ' check swallows the character.
        If InStr(ValidCharacters, Chr(key)) = 0 Then
            key = 0
        End If

        ' KeyPress runs before the character is inserted, so the appended slash ends up ahead of
        ' the digit being typed.
        If key >= 48 And key <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
            TextBox15.AppendText("/")
        End If

        If key = 13 Then
            TextBox16.Focus()
        End If
        If key = 42 Then
            ' '*' fills in today's date instead of being typed.
            TextBox15.Text = Now.ToShortDateString
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same mask as TextBox15, for the "to" date; Enter moves on to the currency code.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim ValidCharacters As Object = "/0123456789*" & vbBack & vbCr & " "

        If InStr(ValidCharacters, Chr(key)) = 0 Then
            key = 0
        End If

        If key >= 48 And key <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
            TextBox16.AppendText("/")
        End If

        If key = 13 Then
            TextBox13.Focus()
        End If
        If key = 42 Then
            TextBox16.Text = Now.ToShortDateString
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Accepts letters, including Spanish accented letters, digits, a few symbols, space and '*'.
    ''' '*' opens the currency lookup; a non-zero key is stored in Tag, which the rate query and the
    ''' report read, the currency number goes to Text and the description to Label9. The rate is not
    ''' reloaded here; that happens in TextBox13_Validated when focus leaves the box.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim ValidCharacters As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"

        If InStr(ValidCharacters, Chr(key)) = 0 Then
            key = 0
        Else

            If key = 13 Then
                TxtMoneda1.Focus()
            End If
            If key = 42 Then
                ' Zeroing key makes the final check discard the '*'.
                key = 0
                campo_clave_tablas = 0
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
                If Not (campo_clave_tablas = 0) Then
                    TextBox13.Tag = campo_clave_tablas
                    TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                    Label9.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                End If

            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the exchange rate jumps to the Show button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up (38) and Down (40) move through a fixed ring: TextBox1, TextBox2, TextBox7, TextBox8,
    ''' TextBox15, TextBox16, TextBox13, TxtMoneda1 and back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda1.Focus()
            Case 40
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox1.Focus()
            Case 40
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
            Case 40
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox7.Focus()
            Case 40
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox8.Focus()
            Case 40
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox15.Focus()
            Case 40
                TextBox13.Focus()
        End Select
    End Sub


    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox16.Focus()
            Case 40
                TxtMoneda1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from the rate wraps to the first field, which closes the ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox13.Focus()
            Case 40
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' When Validaciones fails it has already shown a message and focused the bad field, so nothing
    ''' is built or shown.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            MovimientoAjustes()
        End If
    End Sub
    ''' <summary>
    ''' Shows the count lines of the ranges (condiciones) in the report currency, in the order that
    ''' ArmarOrden built.
    ''' </summary>
    Public Sub MovimientoAjustes()
        Ver = New VerInformes
        reporte = New Reportes.infMovimientoInventario
        reporte.SetDataSource(informe.InfMovimientoInventario(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text, condiciones, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then

            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' CDate parses the text, and concatenation turns the date back into the current
                ' culture's short form; with a midnight time, only the date part appears in the
                ' literal.
                condiciones = condiciones + " AND I.FECHAINVENTARIO >= '" & CDate(TextBox15.Text.Trim) & "' AND I.FECHAINVENTARIO <= '" & CDate(TextBox16.Text.Trim) & "' "
            End If

            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND I.FECHAINVENTARIO >= '" & CDate(TextBox15.Text.Trim) & "' "
            End If

            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND I.FECHAINVENTARIO <= '" & CDate(TextBox16.Text.Trim) & "' "
            End If

        End If

    End Sub
    ''' <summary>
    ''' Maps each selected caption to a column name; a combo with no selection leaves its variable
    ''' Nothing, which Trim turns into "" so it is skipped. Nothing is produced unless the first
    ''' criterion is set. For example, FECHAINVENTARIO with Asc unchecked followed by COSTO with Asc
    ''' checked gives " FECHAINVENTARIO DESC, COSTOULTIMO ".
    ''' </summary>
    Sub ArmarOrden()
        orden = ""
        Dim unorden As String
        Dim unorden1 As String
        Dim unorden2 As String
        Select Case ComboBox1.SelectedItem
            Case "NROINVENTARIO"
                unorden = "NROINVENTARIO"
            Case "TIPOCOMPROBANTE"
                unorden = "TIPOCOMPROBANTE"
            Case "FECHAINVENTARIO"
                unorden = "FECHAINVENTARIO"
            Case "CANTIDAD"
                unorden = "CANTIDAD"
            Case "COSTO"
                unorden = "COSTOULTIMO"
            Case "TOTALINVENTARIO"
                unorden = "TOTALINVENTARIO"
        End Select
        Select Case ComboBox2.SelectedItem
            Case "NROINVENTARIO"
                unorden1 = "NROINVENTARIO"
            Case "TIPOCOMPROBANTE"
                unorden1 = "TIPOCOMPROBANTE"
            Case "FECHAINVENTARIO"
                unorden1 = "FECHAINVENTARIO"
            Case "CANTIDAD"
                unorden1 = "CANTIDAD"
            Case "COSTO"
                unorden1 = "COSTOULTIMO"
            Case "TOTALINVENTARIO"
                unorden1 = "TOTALINVENTARIO"
        End Select
        Select Case ComboBox3.SelectedItem
            Case "NROINVENTARIO"
                unorden2 = "NROINVENTARIO"
            Case "TIPOCOMPROBANTE"
                unorden2 = "TIPOCOMPROBANTE"
            Case "FECHAINVENTARIO"
                unorden2 = "FECHAINVENTARIO"
            Case "CANTIDAD"
                unorden2 = "CANTIDAD"
            Case "COSTO"
                unorden2 = "COSTOULTIMO"
            Case "TOTALINVENTARIO"
                unorden2 = "TOTALINVENTARIO"
        End Select

        If Trim(unorden).Length <> 0 Then
            If Trim(unorden).Length <> 0 Then
                orden = orden + " " + unorden + ""
                ' An unchecked Asc box adds DESC; checked leaves the database's default ascending
                ' order.
                If CheckBox4.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
            If Trim(unorden1).Length <> 0 Then
                orden = orden + ", " + unorden1 + " "
                If CheckBox5.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
            If Trim(unorden2).Length <> 0 Then
                orden = orden + ", " + unorden2 + " "
                If CheckBox6.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when every check passes, and it shows one message and focuses the
    ''' offending field on the first failure. Codes are compared as numbers when both parse: "9" and
    ''' "10" pass numerically, whereas a text comparison would reject them. Dates are rewritten in
    ''' normalized form as a side effect. A currency code and a rate are both required.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text) Then
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If TextBox7.Text > TextBox8.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If


        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If Not TextBox15.Text.Trim = "" Then
                Try
                    ' Assigning the parsed Date back to Text reformats it in the current culture's
                    ' short date form, so later CDate calls read a consistent value.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally

                End Try
            End If
            If Not TextBox16.Text.Trim = "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' The order check runs only after both dates have parsed, so CDate cannot throw
                ' here.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Return False
        Else
            ' The rate is checked only once a currency code is present.
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return False
            Else
                Return True
            End If
        End If
    End Function


    ''' <summary>
    ''' Each range box, on losing focus, loads its description into its label and rechecks the
    ''' from/to pair; either check can show a message unless it returns "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))

    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "PRODUCTOACTIVO =1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "PRODUCTOACTIVO =1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    ''' <summary>
    ''' Normalizes the "from" date and warns when it falls after the "to" date. It only refocuses
    ''' the box and does not block leaving it, so Validaciones repeats these checks before the
    ''' report is built.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' An empty "to" date is refilled with today, so the box never stays blank after losing focus.
    ''' The rate in TxtMoneda1 is not reloaded for the new date here.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        Else
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' Checks the typed currency code against MONEDA, then loads the rate for the date in
    ''' TextBox16; an empty code also clears the rate.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If Not TextBox13.Text.Trim = "" Then
            MonedaCotizacion()
        Else
            TxtMoneda1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Criterion 2 may only be chosen after criterion 1; otherwise its list is rebuilt, which drops
    ''' the selection. Picking the same column as criterion 1 is undone by clearing the selection.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Criterion 3 requires criterion 2 and may not repeat either earlier column.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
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
    ''' Criteria must be cleared from last to first, so a later criterion never exists without the
    ''' ones before it.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        If ComboBox2.Text.Trim = "" Then
            ComboBox1.SelectedIndex = -1
            ComboBox1.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 2")
            ComboBox2.Focus()
        End If
    End Sub
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim = "" Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            ComboBox3.Focus()
        End If
    End Sub
    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub
    ''' <summary>
    ''' Loads the currency that the helper ranks first by PRIORIDAD and binds its number,
    ''' description and key (Tag) to the first row, then loads its rate. Any exception is swallowed,
    ''' and the Finally block warns when no currency code ended up in TextBox13.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMonedaPredeterminada As New DataSet
            dsMonedaPredeterminada = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", dsMonedaPredeterminada, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", dsMonedaPredeterminada, "Table.NUMMONEDA"))
            ' Tag carries the CODMONEDA key, which MonedaCotizacion, DecimalMoneda and the report
            ' read.
            TextBox13.DataBindings.Add(New Binding("Tag", dsMonedaPredeterminada, "Table.CODMONEDA"))
            MonedaCotizacion()

        Catch
        Finally

            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adding the binding pushes Cotizacion1Venta from the first row into TxtMoneda1, and clearing
    ''' it at once keeps that value while detaching the box from the DataSet, so the user can edit
    ''' it. DecimalMoneda runs before TextoSQL so the text is handled with the final decimal
    ''' setting.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim DsMoneda As New DataSet
            DsMoneda = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", DsMoneda, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            DecimalMoneda()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" + vbCrLf + ex.Message)
        Finally

            ' An empty rate after the query means no rate was found for the "to" date, and the
            ' user is asked to type one.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sets two separate values: the input box's decimals come from the company-wide
    ''' DecimalPrincipal setting, while candecimales for the report depends only on whether the
    ''' currency's DECIMALES column reads "0".
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox13.Tag, Principal.EmpCodigo) = "0" Then
            candecimales = 0
        Else
            candecimales = Principal.CANDECIMALESIMPORTE
        End If

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
End Class
End Namespace
