' Collects ranges of branch, product, family, line, category, sub category, brand, unit and
' account, plus a cut-off date, a currency with its rate and a cost method, then opens a stock
' valuation report in a viewer window. On load, Texto sets captions and attaches the Escape and F9
' handlers. Limpiar resets every field and loads the default currency with its rate, and
' Configuraciones applies window state and gradient colors read from ElriVo.xml; closing writes
' those back. Each range box filters keys against StringCadena, moves focus on Enter and opens a
' lookup on '*', keeping the record key in Tag, its number in Text and its description in a label.
' Mostrar runs Validaciones, ArmarCondicion and infStockValorizado in that order, passing the
' filters through the fields condicion, condicionSucursal and orden.
#Region "Imports"

Imports System.Xml
Imports System.Reflection
Imports System.IO

#End Region

Namespace Stock
Partial Public Class StockValorizado
    Inherits System.Windows.Forms.Form

#Region "Pintar Fondo"

    ''' <summary>
    ''' Repaints the gradient with the new colors and keeps their names in Color1 and Color2, which
    ''' _Closing writes to the XML file under the keys that Configuraciones reads.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain back color. Errors are swallowed so painting never stops the form; for
    ''' example, a minimized window has an empty ClientRectangle, which LinearGradientBrush rejects,
    ''' and the background is then simply left unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using bs As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                        TopLeftColor.Color, _
                                        BottomRightColor.Color, _
                                        System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(bs, ClientRectangle)
            End Using
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Without a full Refresh, a resize repaints only the newly exposed strip, so the gradient
    ''' would be drawn for the old size and show bands; repainting everything stretches it over the
    ''' new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()

    End Sub

#End Region

#Region "Configuraciones"

    ''' <summary>
    ''' Settings are matched by the form's Name: for a form named StockValorizado, the keys are
    ''' "StockValorizado" (window state), "StockValorizadoColor1" and "StockValorizadoColor2". The
    ''' file must sit beside the executing assembly and contain a configuration/Usuario element, and
    ''' every add element needs key and value attributes; Load, which calls this, does not catch
    ''' errors from here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ArrAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim strEXE As String = ArrAssembly.Location
        Dim strExeFilePath As String = strEXE
        ' Only the directory is kept, and the file name is joined with a backslash, so the file is
        ' always looked for next to the assembly, whatever the current directory is.
        strExeFilePath = Path.GetDirectoryName(strEXE)
        Dim fi As FileInfo = New FileInfo(strExeFilePath & "\ElriVo.xml")

        Dim Doc As New XmlDocument
        Doc.Load(fi.FullName)

        Dim nodo As XmlNode
        ' The Name check skips comments and text nodes among the children, because those have
        ' names such as "#comment", never "add".
        For Each nodo In Doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only the value "1" maximizes; any other value, including an empty one, opens
                    ' the form in normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Color.FromName turns the stored name back into a color; it is the same name
                    ' string that ColorChanged keeps from Color.Name.
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

#End Region

#Region "Guardar Configuraciones"

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Reloads the file from disk instead of reusing a copy from Configuraciones, so entries that
    ''' other forms changed meanwhile are kept. Only existing add entries are updated; a key that is
    ''' missing from the file is not created, and that setting is then not stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim ArrAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim strEXE As String = ArrAssembly.Location
        Dim strExeFilePath As String = strEXE
        strExeFilePath = Path.GetDirectoryName(strEXE)
        Dim fi As FileInfo = New FileInfo(strExeFilePath & "\ElriVo.xml")

        Dim Doc As New XmlDocument
        Doc.Load(fi.FullName)

        Dim nodo As XmlNode
        For Each nodo In Doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' A minimized window is stored as "0", the same as normal, so it opens in
                    ' normal state the next time.
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' Saving writes the whole loaded document back, so entries of other forms survive
        ' unchanged.
        Doc.Save(fi.FullName)

    End Sub
#End Region

#Region "Tecla Escape"
    ''' <summary>
    ''' Attached in Texto to the form's KeyPress; the character code 27 is Escape, and closing goes
    ''' through _Closing, so the window settings are saved as well.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then

            Me.Close()

        End If

    End Sub
#End Region

#Region "Limpiar"

    ''' <summary>
    ''' Returns the screen to its starting state. Fecha1 is set to today before MonedaPredeterminada
    ''' runs, because MonedaCotizacion reads Fecha1.FechaCadena to fetch the rate. TextBox19 is
    ''' emptied first, so a default currency that cannot be found leaves it empty and triggers the
    ''' warning in MonedaPredeterminada.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = "" 'Familia1
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = "" 'Linea1
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = "" 'Rubro1
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = "" 'Desde Sucursal
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox19.Text = "" 'Moneda
        Label21.Text = ""
        Label22.Text = ""
        Label24.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label26.Text = ""
        Label28.Text = ""
        TextBox13.Text = "" 'Categoria
        TextBox14.Text = ""
        TextBox15.Text = "" 'Sub Categoria
        TextBox16.Text = ""
        TextBox17.Text = "" 'Marca
        TextBox18.Text = ""
        Label36.Text = ""
        Label37.Text = ""
        Label40.Text = ""
        Label42.Text = ""
        Label43.Text = ""
        Label44.Text = ""
        ' The account boxes are reset through their Reset property instead of by clearing Text.
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        Fecha1.ResetText()
        Fecha1.Text = Today.ToShortDateString
        ' cargarcombobox rebuilds the list each time, so repeated clearing never duplicates the
        ' items; index 0 selects CODIGO. Any error here is ignored and the remaining resets still
        ' run.
        Try
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception
        End Try
        ' Only the order options and the check boxes are reset; the cost choice between
        ' RadioButton3 and RadioButton4 keeps whatever the user picked, since only Texto sets
        ' RadioButton3 as the default.
        RadioButton3.Enabled = True
        FlatCheckBox1.Checked = False
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = False
        RadioButton1.Checked = True

        MonedaPredeterminada()

        ' The branch range is the first field of the keyboard path that the Enter handlers follow.
        TextBox9.Focus()
    End Sub

#End Region

#Region "Texto"

    ''' <summary>
    ''' Sets all captions at run time. The family, line and rubro captions use Principal.PRODUCTO1,
    ''' PRODUCTO2 and PRODUCTO3, so they follow whatever names those hold. It also makes Ultimo
    ''' Costo the default cost method, once per load.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & Principal.PRODUCTO1
        Label7.Text = "Hasta " & Principal.PRODUCTO1
        Label9.Text = "Desde " & Principal.PRODUCTO2
        Label11.Text = "Hasta " & Principal.PRODUCTO2
        Label13.Text = "Desde " & Principal.PRODUCTO3
        Label15.Text = "Hasta " & Principal.PRODUCTO3
        Label41.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Label23.Text = "Desde Unidad"
        Label25.Text = "Hasta Unidad"
        Label27.Text = "Desde Cuenta"
        Label29.Text = "Hasta Cuenta"
        Label30.Text = "Desde Categoria"
        Label31.Text = "Hasta Categoria"
        Label32.Text = "Desde Sub Categoria"
        Label33.Text = "Hasta Sub Categoria"
        Label34.Text = "Desde Marca"
        Label35.Text = "Hasta Marca"
        Label45.Text = "Orden"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        FlatCheckBox2.Text = "Mostrar Stock Cero(0)"
        FlatCheckBox3.Text = "Mostrar Resumen"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        RadioButton3.Text = "Ultimo Costo"
        RadioButton4.Text = "Costo Promedio"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        RadioButton3.Checked = True

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Attached with AddHandler rather than Handles; because Texto runs only from _Load, each
        ' handler is attached once. Calling Texto again would attach a second copy, and Escape and
        ' F9 would then fire twice.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub

#End Region

#Region "Moneda Predeterminado"

    ''' <summary>
    ''' Fetches the company's default currency through funcion.Predeterminado, with PRIORIDAD as the
    ''' last argument, and takes the first row of the returned "Table": its key goes into Tag, its
    ''' number into Text and its description into Label21. Any error, including an empty result
    ''' where Rows(0) throws, skips the remaining steps. Finally then warns whenever TextBox19 is
    ''' still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtMOneda As New DataTable
            dtMOneda = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dtMOneda.Rows(0)("CODMONEDA")
            TextBox19.Text = dtMOneda.Rows(0)("NUMMONEDA")
            Label21.Text = dtMOneda.Rows(0)("DESMONEDA")
            ' Decimals are set before the rate is fetched, so TxtMoneda1 has its decimal count
            ' before MonedaCotizacion writes the rate into it.
            DecimalMoneda()

            MonedaCotizacion()

        Catch

        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

#End Region

#Region "Moneda Cotizacion"

    ''' <summary>
    ''' Reads the rate of the currency whose key is in TextBox19.Tag for the company on the date in
    ''' Fecha1, taking COTIZACION1VENTA from the first row. It is called both when the default
    ''' currency loads and after every date change.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dtMonedaC As New DataTable
            dtMonedaC = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox19.Tag, Fecha1.FechaCadena).Tables("Table")

            TxtMoneda1.TextoSQL(dtMonedaC.Rows(0)("COTIZACION1VENTA"))

        Catch ex As Exception

        Finally
            ' OrElse tests for empty text first, so the numeric comparison with 0 never sees an
            ' empty string; a rate showing as zero also raises the warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If

        End Try
    End Sub

#End Region

#Region "Decimales de Moneda"

    ''' <summary>
    ''' Sets two separate counts. The rate box follows the company-wide DecimalPrincipal setting,
    ''' while canDecimales, which goes to the report, follows the DECIMALES column of the chosen
    ''' currency. For example, a currency whose DECIMALES is "0" gives canDecimales 0 even when the
    ''' company setting lets the rate box show CANDECIMALESIMPORTE decimals.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

#End Region

#Region "Load"

    ''' <summary>
    ''' Order matters: Texto sets captions, the default cost method and the key handlers; Limpiar
    ''' fills in values and the currency; Principal.AsignarEventos runs once the controls hold their
    ''' values; Configuraciones applies window state and colors last, over everything else.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()

    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' The filter fields are built only after validation passes, and infStockValorizado reads them,
    ''' so these three calls must stay in this order.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infStockValorizado()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

#End Region

#Region "Desde Sucursal"
    ''' <summary>
    ''' A character not found in StringCadena is discarded. Enter (13) and '*' (42) are handled only
    ''' when StringCadena contains them, because both checks sit in the Else branch. '*' opens the
    ''' branch lookup, and a key of "0" from MdBuscador means nothing was chosen, so the box is left
    ''' as it was. Setting KeyAscii to 0 marks the key as handled, so the '*' itself is never typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If

            If KeyAscii = 42 Then

                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL",
                                        "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    TextBox9.Text = MdBuscador.Campo_numero_tablas
                    Label18.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0

            End If
        End If

        If (KeyAscii = 0) Then e.Handled = True

    End Sub

#End Region

#Region "Hasta Sucursal"
    ''' <summary>
    ''' Same pattern as the Desde Sucursal handler, for the upper end of the range; Enter continues
    ''' to the first family box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If

            If KeyAscii = 42 Then

                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL",
                                        "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = MdBuscador.Campo_clave_tablas
                    TextBox10.Text = MdBuscador.Campo_numero_tablas
                    Label20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0

            End If
        End If

        If (KeyAscii = 0) Then e.Handled = True

    End Sub

#End Region

#Region "Desde Familia"
    ''' <summary>
    ''' Here the '*' check sits outside the Else, but KeyAscii is already 0 for characters outside
    ''' StringCadena, so '*' still opens the search only when StringCadena allows it. The lookup
    ''' title uses the configured PRODUCTO1 name.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA",
            "Buscar " & Principal.PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub

#End Region

#Region "Hasta Familia"
    ''' <summary>
    ''' Upper family bound, showing its description in Label8; Enter continues to the first line
    ''' box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA",
            "Buscar " & Principal.PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub

#End Region

#Region "Desde Linea"
    ''' <summary>
    ''' Lower line bound, searching LINEA with the PRODUCTO2 name as the title; Enter moves on to
    ''' TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA",
            "Buscar " & Principal.PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label10.Text = MdBuscador.Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Hasta Linea"
    ''' <summary>
    ''' Upper line bound; Enter continues to the first rubro box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA",
            "Buscar " & Principal.PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Desde Rubro"
    ''' <summary>
    ''' Lower rubro bound, searching RUBRO with the PRODUCTO3 name as the title.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO",
            "Buscar " & Principal.PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label14.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Hasta Rubro"
    ''' <summary>
    ''' Upper rubro bound; Enter jumps to the first category box, TextBox13.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO",
            "Buscar " & Principal.PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label16.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Desde Categoria"
    ''' <summary>
    ''' Lower category bound, searching CATEGORIAPRODUCTO; the description goes to Label36.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA",
            "NUMCATEGORIA", "Buscar Categoria Producto", "", "",
            "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox13.Tag = MdBuscador.Campo_clave_tablas
                TextBox13.Text = MdBuscador.Campo_numero_tablas
                Label36.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Hasta Categoria"
    ''' <summary>
    ''' Upper category bound; Enter continues to the sub category range.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA",
            "NUMCATEGORIA", "Buscar Categoria Producto", "", "",
            "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox14.Tag = MdBuscador.Campo_clave_tablas
                TextBox14.Text = MdBuscador.Campo_numero_tablas
                Label37.Text = MdBuscador.Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Desde Sub Categoria"
    ''' <summary>
    ''' Lower sub category bound, searching SUBCATEGORIAPRODUCTO; the description goes to Label40.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA",
            "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "",
            "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox15.Tag = MdBuscador.Campo_clave_tablas
                TextBox15.Text = MdBuscador.Campo_numero_tablas
                Label40.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Hasta Sub Categoria"
    ''' <summary>
    ''' Upper sub category bound; Enter continues to the brand range.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA",
            "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "",
            "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox16.Tag = MdBuscador.Campo_clave_tablas
                TextBox16.Text = MdBuscador.Campo_numero_tablas
                Label42.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Desde Marca"
    ''' <summary>
    ''' Lower brand bound, searching MARCA; the description goes to Label43.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA",
            "Buscar Marca", "", "",
            "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox17.Tag = MdBuscador.Campo_clave_tablas
                TextBox17.Text = MdBuscador.Campo_numero_tablas
                Label43.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Hasta Marca"
    ''' <summary>
    ''' Upper brand bound; Enter leaves the product groups for the first unit box, TextBox11.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA",
            "Buscar Marca", "", "",
            "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox18.Tag = MdBuscador.Campo_clave_tablas
                TextBox18.Text = MdBuscador.Campo_numero_tablas
                Label44.Text = MdBuscador.Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub
#End Region

#Region "Desde y Hasta Producto, Unidad y Cuenta"
    ''' <summary>
    ''' One handler serves both product boxes; sender tells which one, and that decides where Enter
    ''' goes and which label gets the description. The lookup returns CODIGOBARRA as the number, so
    ''' these boxes hold barcodes, which match the P.CODIGOBARRA filter built in ArmarCondicion.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim caja As TextBox = sender

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If caja Is TextBox1 Then TextBox2.Focus() Else Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                caja.Tag = MdBuscador.Campo_clave_tablas
                caja.Text = MdBuscador.Campo_numero_tablas
                If caja Is TextBox1 Then Label2.Text = MdBuscador.Campo_descripcion_tablas Else Label4.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Shared by both unit boxes in the same way as the product boxes; Enter from the upper unit
    ''' box goes to the first account box.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress, TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim caja As TextBox = sender

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If caja Is TextBox11 Then TextBox12.Focus() Else TxtConta1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                caja.Tag = MdBuscador.Campo_clave_tablas
                caja.Text = MdBuscador.Campo_numero_tablas
                If caja Is TextBox11 Then Label22.Text = MdBuscador.Campo_descripcion_tablas Else Label24.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The lookup receives the text "ASENTABLE = 1 AND CODEMPRESA =" as its filter argument. The
    ''' number is written with SetText rather than by setting Text, which lets the account box apply
    ''' its own format.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta2.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TxtConta1.Tag = MdBuscador.Campo_clave_tablas
                    TxtConta1.SetText(MdBuscador.Campo_numero_tablas)
                    Label26.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If (KeyAscii = 0) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The date box has no character filter; only Enter is handled, and it moves to the currency
    ''' box.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TextBox19.Focus()
        End If
    End Sub
#End Region

#Region "Flechas"
    ''' <summary>
    ''' Up and Down move along the order of Enter: TextBox9, TextBox10, TextBox3 to TextBox8, then
    ''' TextBox11, TextBox12, TxtConta1, TextBox1, TextBox2 and Fecha1.
    ''' </summary>
    Private Sub Flechas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown, TextBox10.KeyDown, TextBox3.KeyDown, TextBox4.KeyDown,
            TextBox5.KeyDown, TextBox6.KeyDown, TextBox7.KeyDown, TextBox8.KeyDown, TextBox11.KeyDown, TextBox12.KeyDown, TxtConta1.KeyDown, TextBox1.KeyDown, TextBox2.KeyDown, Fecha1.KeyDown
        ' The position of sender in this array decides the move. For example, Down from TextBox8
        ' (index 7) goes to TextBox13 (index 8), and Down from Fecha1 (index 16) goes to
        ' TextBox19. Up from TextBox9 (index 0) stays put. Handled stops the arrow from also
        ' acting inside the box.
        Dim orden As Control() = {TextBox9, TextBox10, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox13,
                                  TextBox18, TextBox11, TextBox12, TxtConta1, TxtConta2, TextBox1, TextBox2, Fecha1, TextBox19}
        Dim i As Integer = Array.IndexOf(orden, sender)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                If i > 0 Then orden(i - 1).Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                orden(i + 1).Focus()
                e.Handled = True
        End Select
    End Sub
#End Region

#Region "Validated"
    ''' <summary>A code typed into a range shows its description, or the message of one that does not exist.</summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Validated runs after focus leaves the box and validation succeeds. The text that
        ' descripcion_rango returns, searched by CODIGOBARRA in PRODUCTOS for the company, is
        ' passed on to Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Family codes are checked by NUMFAMILIA, the same column that the F.NUMFAMILIA filter
        ' uses.
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Branch codes are checked against SUCURSAL by NUMSUCURSAL, the column of the branch
        ' filter that ArmarCondicion keeps apart.
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' Unit codes are checked by NUMMEDIDA in UNIDADMEDIDA.
        Mensaje(funcion.descripcion_rango(TextBox11, Label22, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label24, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>An account that does not exist or takes no entries is cleared, and the focus stays on it.</summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' Val treats an empty or non-numeric account as 0, and that clears the account: Tag
        ' becomes 0 and the label empties. The company code and "and asentable = 1" are joined
        ' into one argument, so only accounts that take entries are found.
        If Val(TxtConta1.Cuenta) <> 0 Then
            Dim cod As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If cod <> 0 Then
                TxtConta1.Tag = cod
                Label26.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", CStr(cod), EmpCodigo)
            Else
                ' On a missing account, Cuenta, Text and the label are all cleared and focus
                ' returns to the box, so an invalid account never stays in the range.
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
                Label26.Text = ""
            End If
        Else
            TxtConta1.Tag = 0
            Label26.Text = ""
        End If
    End Sub

    ''' <summary>A new date brings the report currency's rate of that day.</summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Fetches the rate again for the new date, since the report uses the rate of that day.
        Mensaje(Fecha1.Mensaje, Nothing)
        MonedaCotizacion()
    End Sub
#End Region

#Region "Informe"

    ''' <summary>
    ''' Color1 and Color2 hold the names that ColorChanged records and that _Closing saves.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' canDecimales is set by DecimalMoneda and passed to the report as its decimal count.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' condicion, condicionSucursal and orden are rebuilt by ArmarCondicion on each Mostrar and
    ''' read by infStockValorizado.
    ''' </summary>
    Private condicion As String = ""
    Private condicionSucursal As String = ""
    Private orden As String = ""

    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
    End Sub

    ''' <summary>
    ''' Attached in Texto to the form's KeyDown. F9 opens a product search with two extra columns:
    ''' the original code, and the entry date, which SQL Server's CONVERT style 103 formats as
    ''' dd/mm/yyyy.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first reversed range (both ends filled) and at a report with no currency or
    ''' rate, with its message.
    ''' </summary>
    Private Function Validaciones() As Boolean
        ' Pairs are checked in this order, so with several reversed ranges the branch range is
        ' reported first. validacion_rango_informe returns "0" for a valid pair; any other value
        ' is the message to show, and focus goes to the Hasta box of that pair.
        For Each par As TextBox() In {New TextBox() {TextBox9, TextBox10}, New TextBox() {TextBox1, TextBox2}, New TextBox() {TextBox3, TextBox4},
                                      New TextBox() {TextBox5, TextBox6}, New TextBox() {TextBox7, TextBox8}, New TextBox() {TextBox11, TextBox12},
                                      New TextBox() {TextBox13, TextBox14}, New TextBox() {TextBox15, TextBox16}, New TextBox() {TextBox17, TextBox18}}
            Dim mensaje As String = funcion.validacion_rango_informe(par(0), par(1))
            If mensaje <> "0" Then
                Principal.Mensaje(mensaje)
                par(1).Focus()
                Return False
            End If
        Next
        ' Accounts are compared as numbers, and only when both ends are filled. For example, Desde
        ' 4100 with Hasta 1100 is rejected, while Desde 4100 with an empty Hasta passes as an open
        ' range.
        If Val(TxtConta1.Cuenta) <> 0 And Val(TxtConta2.Cuenta) <> 0 And Val(TxtConta2.Cuenta) < Val(TxtConta1.Cuenta) Then
            Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
            TxtConta2.Focus()
            Return False
        End If
        ' Trim makes a box holding only spaces count as empty.
        If TextBox19.Text.Trim = "" Or TxtMoneda1.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una moneda y su cotizacion para el informe")
            TextBox19.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The product ranges (P, F, L, R, UM, CP, SC, MC and the account PL) in condicion, the branch
    ''' range (S) in condicionSucursal, and the order of FlatComboBox3.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Each call receives the condition built so far and returns it extended with one range.
        ' The aliases P, F, L, R, UM, CP, SC and MC must match the tables of the report query. The
        ' barcode range gets 20 where the others get 10.
        condicion = funcion.armar_condiciones_informe("", "P.CODIGOBARRA", TextBox1, TextBox2, 20, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "F.NUMFAMILIA", TextBox3, TextBox4, 10, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "L.NUMLINEA", TextBox5, TextBox6, 10, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "R.NUMRUBRO", TextBox7, TextBox8, 10, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "UM.NUMMEDIDA", TextBox11, TextBox12, 10, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "CP.NUMCATEGORIA", TextBox13, TextBox14, 10, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "SC.NUMSUBCATEGORIA", TextBox15, TextBox16, 10, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "MC.NUMMARCA", TextBox17, TextBox18, 10, 0)
        ' Account bounds are added directly as numeric text, and each end only when it is nonzero.
        ' For example, Desde 4100 with an empty Hasta adds " AND PL.NUMPLANCUENTA >= 4100 " and no
        ' upper bound.
        If Val(TxtConta1.Cuenta) <> 0 Then condicion &= " AND PL.NUMPLANCUENTA >= " & TxtConta1.Cuenta & " "
        If Val(TxtConta2.Cuenta) <> 0 Then condicion &= " AND PL.NUMPLANCUENTA <= " & TxtConta2.Cuenta & " "
        ' The branch range starts from an empty condition so that it reaches the report separately
        ' from the product filters.
        condicionSucursal = funcion.armar_condiciones_informe("", "S.NUMSUCURSAL", TextBox9, TextBox10, 10, 0)
        ' Choosing DESCRIPCION in the combo takes precedence over the radio buttons. Otherwise
        ' RadioButton2 sorts by CODIGOBARRAORDEN and anything else by CODIGOBARRA; for example,
        ' CODIGO in the combo with RadioButton2 checked gives ", CODIGOBARRAORDEN". The leading
        ' comma lets the report query append this after its own sort columns.
        If FlatComboBox3.SelectedItem = "DESCRIPCION" Then
            orden = ", DESPRODUCTO"
        ElseIf RadioButton2.Checked Then
            orden = ", CODIGOBARRAORDEN"
        Else
            orden = ", CODIGOBARRA"
        End If
    End Sub

    ''' <summary>
    ''' Shows the stock of the ranges valued at the last cost (Ultimo Costo) or the average cost,
    ''' in the report currency; Mostrar Stock Cero keeps the products with no stock, Mostrar
    ''' Resumen gives one row a branch.
    ''' </summary>
    Private Sub infStockValorizado()
        Dim titulo As Byte
        ' The report takes the title setting as the number 1 or 0, not as a Boolean.
        If FlatCheckBox1.Checked = True Then titulo = 1 Else titulo = 0

        ' Each Mostrar creates a new viewer and a new report, so earlier report windows stay open
        ' and independent.
        Ver = New VerInformes
        reporte = New Reportes.infStockValorizado
        ' Passes the currency key, its description, the rate as text, canDecimales, the date, the
        ' two branch descriptions, the three filter strings, RadioButton4.Checked for average
        ' cost, the Mostrar Stock Cero and Mostrar Resumen flags, and titulo; the rate is taken
        ' from TxtMoneda1.Text as shown.
        reporte.SetDataSource(informe.InfStockValorizado(TextBox19.Tag, Label21.Text, TxtMoneda1.Text, canDecimales, Fecha1.FechaCadena, Label18.Text, Label20.Text,
                                                         condicion, condicionSucursal, orden, RadioButton4.Checked, FlatCheckBox2.Checked, FlatCheckBox3.Checked, titulo))
        ' Hiding the group tree gives the report the full width of the maximized viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

#End Region

End Class
End Namespace
