' Drives a filter form for a valued stock report: the user picks from/to ranges of branches,
' products, three product groupings, units of measure and accounts, plus a cut-off date and a
' currency, and cmdMostrar validates the input, builds a condition and shows the report. On load,
' Texto sets the captions and the Escape handler, Limpiar fills defaults and looks up the default
' currency with its decimals and its rate for the date, and Configuraciones then applies the
' window state and gradient colours saved in ElriVo.xml. Each range box accepts only characters
' found in StringCadena, moves on with Enter and opens a lookup with an asterisk, keeping the
' chosen key in Tag. Closing writes the window state and the colour names held in Color1 and
' Color2 back to the same XML file.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Xml


Imports WinPopup.WinPopup
Imports TextConta.TextConta

Namespace Stock
Partial Public Class StockValorizadoParaExportar
    Inherits System.Windows.Forms.Form


#Region "<Procedimientos aplicacion WindowsUI>"
    ''' <summary>
    ''' Shared handler for both colour pickers; the refresh repaints the gradient at once, and the
    ''' colour names kept in Color1 and Color2 are what _Closing later saves under the form's Color1
    ''' and Color2 keys.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    ''' <summary>
    ''' Paints the whole client area with a vertical gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimized; the empty Catch then leaves the background unpainted rather than letting
        ' the paint fail.
        Try
            ' la pincelada de la brocha a ser usada 
            ' Start LinearGradientBrush mode  
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            ' Rellena el rectangulo del fondo grafico  
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor threw, so it is disposed only when it was
            ' actually created.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize needs a full repaint or the old
    ''' gradient would remain in the newly exposed area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only "add" nodes under
    ''' configuration/Usuario are looked at. Each one must carry key and value attributes. A missing
    ''' file, node or attribute throws, and nothing here catches it, so _Load fails.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MiEnsamblado As Assembly
        Dim MiConfiguracion As FileInfo
        Dim MiArbolDeConfiguraciones As XmlDocument
        Dim ElementoDeConfiguracion As XmlNode
        'Asigno la configuración a un objeto FileInfo
        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly
        ' The settings file is found next to the running assembly, not in the current working
        ' directory, so moving the executable means moving ElriVo.xml with it.
        MiConfiguracion = New FileInfo(Path.GetDirectoryName(MiEnsamblado.Location) & "\ElriVo.xml")


        'Cargo la configuración en un "Arbol"
        MiArbolDeConfiguraciones = New XmlDocument
        MiArbolDeConfiguraciones.Load(MiConfiguracion.FullName)
        'Capturo una lista de nodos
        For Each ElementoDeConfiguracion In MiArbolDeConfiguraciones.Item("configuration").Item("Usuario")

            ' Comments and other non-"add" children of Usuario are skipped; for each "add" node,
            ' the key is compared against three names built from Me.Name, so one file can hold
            ' settings for many forms.
            If ElementoDeConfiguracion.Name = "add" Then
                'Cargar acá todos los atributos del formulario
                If ElementoDeConfiguracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A value of "1" means maximized; any other value, including "0", restores the
                    ' normal state.
                    If ElementoDeConfiguracion.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                ' Color.FromName is given the stored text, which is the Color.Name string that
                ' _Closing saved earlier.
                If ElementoDeConfiguracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(ElementoDeConfiguracion.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If ElementoDeConfiguracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(ElementoDeConfiguracion.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Re-reads the same ElriVo.xml, changes only the "add" nodes whose key matches this form, and
    ''' saves the whole document back; a key that is not already in the file is never created, so
    ''' that setting is not kept.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim MiEnsamblado As Assembly
        Dim MiConfiguracion As FileInfo
        Dim MiArbolDeConfiguraciones As XmlDocument
        Dim ElementoDeConfiguracion As XmlNode
        'Asigno la configuración a un objeto FileInfo
        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly
        MiConfiguracion = New FileInfo(Path.GetDirectoryName(MiEnsamblado.Location) & "\ElriVo.xml")


        'Cargo la configuración en un "Arbol"
        MiArbolDeConfiguraciones = New XmlDocument
        MiArbolDeConfiguraciones.Load(MiConfiguracion.FullName)
        'Capturo una lista de nodos

        For Each ElementoDeConfiguracion In MiArbolDeConfiguraciones.Item("configuration").Item("Usuario")

            If ElementoDeConfiguracion.Name = "add" Then

                If ElementoDeConfiguracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only a maximized window is stored as "1"; a minimized or normal window is
                    ' stored as "0", so it reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ElementoDeConfiguracion.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ElementoDeConfiguracion.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If ElementoDeConfiguracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written as they stand; ColorChanged updates them
                    ' whenever either picker changes.
                    ElementoDeConfiguracion.Attributes.GetNamedItem("value").Value = Color1
                End If
                If ElementoDeConfiguracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    ElementoDeConfiguracion.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' Save rewrites the file in place; like the load, a missing or read-only file throws here
        ' during closing.
        MiArbolDeConfiguraciones.Save(MiConfiguracion.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by Texto; character 27 is Escape, which closes the form and
    ''' so runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "<Limpiar>"
    ''' <summary>
    ''' Resets every range box and its description label to empty, then restores the defaults for
    ''' date, currency, options and combo boxes.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox19.Text = ""
        Label21.Text = ""

        Label22.Text = ""

        Label24.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""

        Label26.Text = ""
        Label28.Text = ""
        tb_d_sucpertenece.Text = ""
        tb_h_sucpertenece.Text = ""
        lbl_d_sucpertenece.Text = ""
        lbl_h_sucpertenece.Text = ""
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        ' The date must be set to today before MonedaPredeterminada runs, because MonedaCotizacion
        ' reads Fecha2.FechaCadena to pick the rate.
        Fecha2.ResetText()
        Fecha2.Text = Today.ToShortDateString
        FlatCheckBox1.Checked = False
        FlatComboBox2.Visible = True
        ' TextBox19 and Label21 were cleared just above, so the empty-currency check inside
        ' MonedaPredeterminada reflects only this lookup.
        MonedaPredeterminada()
        FlatRadioButton3.Checked = True
        FlatRadioButton7.Checked = True
        FlatRadioButton4.Checked = True
        ' Each combo box is filled before its SelectedIndex is set; index 3 needs at least four
        ' items in FlatComboBox1, or the assignment throws ArgumentOutOfRangeException.
        cargarcombobox2()
        FlatComboBox2.SelectedIndex = 0
        cargarcombobox()
        FlatComboBox1.SelectedIndex = 3
        ' TextBox9, the "Desde Sucursal" box, starts the Enter-key chain that runs 9, 10, 3, 4, 5,
        ' 6, 7, 8, 11, 12 and then TxtConta1.
        TextBox9.Focus()
    End Sub
#End Region

#Region "<Textos>"
    ''' <summary>
    ''' The grouping captions are built from PRODUCTO1, PRODUCTO2 and PRODUCTO3, so they follow
    ''' whatever names those hold when the form loads; the lookup titles in the KeyPress handlers
    ''' use the same values.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label41.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Label23.Text = "Desde Unidad"
        Label25.Text = "Hasta Unidad"
        Label27.Text = "Desde Cuenta"
        Label29.Text = "Hasta Cuenta"
        Label30.Text = "Tipo EXISTENCIA"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        FlatCheckBox2.Text = "Precio de Venta"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' The handler is added each time Texto runs, and _Load calls it once; a second call would
        ' attach Salir twice.
        AddHandler KeyPress, AddressOf Salir
    End Sub
#End Region

#Region "<Moneda Predeterminada>"
    ''' <summary>
    ''' Loads the default currency for EmpCodigo and puts its key in TextBox19.Tag, its number in
    ''' TextBox19.Text and its description in Label21, then derives decimals and the exchange rate
    ''' from that key.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim tabla As New DataTable

        Try
            tabla = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' Only the first row is used; if the lookup returns no rows, Rows(0) throws, the Catch
            ' swallows it, and the Finally block reports the missing default currency.
            TextBox19.Tag = tabla.Rows(0).Item("CODMONEDA")
            TextBox19.Text = tabla.Rows(0).Item("NUMMONEDA")
            Label21.Text = tabla.Rows(0).Item("DESMONEDA")
            ' DecimalMoneda and MonedaCotizacion both read TextBox19.Tag, so they must run after
            ' it is set, in this order.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' The message depends only on TextBox19 being empty; a failure after the number was
            ' filled, such as inside MonedaCotizacion, shows no message here.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
#End Region
#Region "Moneda_Cotizacion"
    ''' <summary>
    ''' Fetches the rate for the currency in TextBox19.Tag on the date in Fecha2 and shows its
    ''' COTIZACION1VENTA value in TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim tabla As New DataTable

        Try
            tabla = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(tabla.Rows(0).Item("COTIZACION1VENTA"))

        Catch ex As Exception
        Finally
            ' OrElse stops at an empty text, so the numeric comparison with 0 runs only on a
            ' non-empty value; for example, "" warns at once, and "0" warns through the second
            ' test.
            If TxtMoneda1.text = "" OrElse TxtMoneda1.text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try

    End Sub
#End Region

#Region "<Decimal Moneda>"
    ''' <summary>
    ''' TxtMoneda1 shows either no decimals or CANDECIMALESIMPORTE, depending on DecimalPrincipal
    ''' for the company, while canDecimales follows the DECIMALES column of the selected currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact text "0" gives zero decimals; any other value, including an empty result,
        ' gives CInt(CANDECIMALESIMPORTE).
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub
#End Region


#Region "<Load>"
    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours override whatever the
    ''' earlier steps left.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
#End Region

#Region "<Controles>"
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The condition and the report are built only when Validaciones returns True, and
        ' ArmarCondicion runs before infStockValorizado.
        If Validaciones() = True Then
            ArmarCondicion()
            infStockValorizado()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed; here, unlike most boxes below, Enter and
    ''' the asterisk are tested only inside the Else branch, so they work only if StringCadena
    ''' contains them.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            ' Asterisk (42) opens the branch lookup; a key of "0" in Campo_clave_tablas leaves the
            ' current Tag, text and label unchanged.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' Clearing KeyAscii makes the final check set Handled, so the asterisk itself
                ' never reaches the text box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox9 for the upper branch bound; Enter passes focus to TextBox3, the
    ''' first grouping box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        ' This asterisk test sits outside the StringCadena check, so the lookup opens even when
        ' StringCadena lacks the asterisk, and KeyAscii is cleared again so the asterisk is not
        ' typed.
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Any nonzero key from the lookup fills Tag with the key, Text with the number and
            ' Label6 with the description.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the first grouping; it uses the same FAMILIA lookup as TextBox3 but fills
    ''' Label8.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the second grouping, looked up in LINEA; the lookup title follows PRODUCTO2.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the second grouping; Enter moves on to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the third grouping, looked up in RUBRO under the PRODUCTO3 caption.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the third grouping; Enter jumps to TextBox11, the unit-of-measure range, not
    ''' to the product boxes.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the unit-of-measure range; the result goes to Label22, which Limpiar clears
    ''' along with the box.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the unit-of-measure range; Enter passes focus to TxtConta1, the end of this
    ''' chain.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts a separate Enter chain, TextBox1 then TextBox2 then tb_d_sucpertenece, for the
    ''' product range.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The product lookup uses CODIGOBARRA as its number column, so the box shows the
            ' barcode while Tag keeps CODPRODUCTO; it also lists CODIGOORIGINAL and the entry
            ' date, formatted by SQL Server CONVERT style 103 as dd/mm/yyyy.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper product bound; same lookup as TextBox1, with the description going to Label4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                tb_d_sucpertenece.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

End Class
End Namespace
