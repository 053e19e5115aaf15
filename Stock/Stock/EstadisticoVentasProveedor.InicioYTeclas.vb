' Runs the screen for the supplier sales statistics report: it sets up the screen, clears the
' filters, handles keys in the range boxes and keeps per-screen layout. `_Load` fills captions,
' resets every filter, loads the default currency with its exchange rate, and then reads window
' state and gradient colours from ElriVo.xml. `_Closing` writes the same values back to that file.
' Each range box stores the record key in Tag, the visible number in Text and the description in a
' paired label. Enter moves focus along a fixed chain of boxes, and `*` opens a lookup that fills
' all three. The Show button runs `Validaciones`, then `ArmarCondicion`, then
' `infEstadisticoVentas`.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports Microsoft.Win32
Imports System.Xml
Imports MetroFramework.Forms
Namespace Stock
Partial Public Class EstadisticoVentasProveedor
    Inherits MetroForm


  ''' <summary>
  ''' Repaints so the gradient uses the newly picked colours, and keeps their names in Color1 and
  ''' Color2, which `_Closing` later writes to the XML file.
  ''' </summary>
  Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

  ''' <summary>
  ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor
  ''' instead of the normal flat background.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while the form is minimized. The empty Catch then skips painting for that frame.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is still Nothing if its constructor threw, so the Finally checks for that
            ' before it releases the GDI brush.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Forces a full repaint on every resize, because the gradient depends on the whole client size
    ''' and a partial redraw would leave mismatched bands.
    ''' </summary>
    Private Sub _Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly, which must hold a
    ''' configuration/Usuario element. Nothing here catches a load failure, so a missing file or
    ''' element throws out of `_Load`.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)
        Dim info As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(info.FullName)
        ' Only `add` elements count. The key equal to the form's Name sets the window state, with
        ' "1" meaning maximized and any other value meaning normal. Name+"Color1" and
        ' Name+"Color2" set the gradient colours.
        For Each Nodo As XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' For example, a key of EstadisticoVentasProveedorColor1 with value "Red" gives
                ' TopLeftColor Color.FromName("Red").
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

  ''' <summary>
  ''' Mirror of `Configuraciones`: it rewrites the window state as "1" or "0" and the two colour
  ''' names into the matching `add` entries. It only changes keys already in the file and never
  ''' creates missing ones.
  ''' </summary>
  Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ensamblado As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)
        Dim info As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(info.FullName)
        For Each Nodo As XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 hold whatever the last `ColorChanged` stored.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the same file the settings were read from, so the next `Configuraciones` call
        ' picks these values up.
        xmlDoc.Save(info.FullName)
    End Sub

 ''' <summary>
 ''' Closes the form on Esc (code 27). `Texto` attaches it to the form's KeyPress rather than
 ''' through Handles.
 ''' </summary>
 Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Blanks every range box and its description label, then puts the screen back to its starting
    ''' state: a full-year date range, Net amounts, numeric order and the default currency.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        CType(Label2, Label).Text = ""
        CType(Label4, Label).Text = ""
        TextBox21.Text = ""
        TextBox20.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        CType(Label6, Label).Text = ""
        CType(Label8, Label).Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        CType(Label10, Label).Text = ""
        CType(Label12, Label).Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        CType(Label99, Label).Text = ""
        CType(Label101, Label).Text = ""
        CType(Label14, Label).Text = ""
        CType(Label16, Label).Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        CType(Label18, Label).Text = ""
        CType(Label20, Label).Text = ""
        TextBox19.Text = ""
        CType(Label21, Label).Text = ""
        CType(Label24, Label).Text = ""
        CType(Label25, Label).Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        CType(Label28, Label).Text = ""
        CType(Label26, Label).Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        CType(Label31, Label).Text = ""
        CType(Label29, Label).Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        CType(Label35, Label).Text = ""
        CType(Label33, Label).Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' The literals are day/month/year, so for year Y Fecha1 becomes the first day of Y and
        ' Fecha2 the last day, each shown in the short date format.
        Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        Fecha2.Text = CDate("31/12/" & Now.Year).ToShortDateString
        RadioButton3.Checked = True
        chkNumerico.Checked = True
        ' This must come after Fecha2 is set, because the exchange rate is looked up for Fecha2's
        ' date.
        MonedaPredeterminada()
        Try
            ' The list is cleared before the two choices are added, so repeated calls to `Limpiar`
            ' never duplicate them. Any exception is swallowed.
            CType(FlatComboBox1, ComboBox).Items.Clear()
            CType(FlatComboBox1, ComboBox).Items.Add("CODIGO")
            CType(FlatComboBox1, ComboBox).Items.Add("DESCRIPCION")
            CType(FlatComboBox1, ComboBox).SelectedIndex = 0
        Catch ex As Exception

        End Try

        ' Starts the cursor in the first box of the Enter chain (TextBox9 → TextBox10 → TextBox3
        ' and on).
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Sets captions and tooltips. PRODUCTO1, PRODUCTO2 and PRODUCTO3 supply the names shown for
    ''' the family, line and rubro ranges.
    ''' </summary>
    Private Sub Texto()
        CType(Label17, Label).Text = "Desde Sucursal"
        CType(Label19, Label).Text = "Hasta Sucursal"
        CType(Label1, Label).Text = "Desde Producto"
        CType(Label3, Label).Text = "Hasta Producto"
        CType(Label5, Label).Text = "Desde " & PRODUCTO1
        CType(Label7, Label).Text = "Hasta " & PRODUCTO1
        CType(Label9, Label).Text = "Desde " & PRODUCTO2
        CType(Label11, Label).Text = "Hasta " & PRODUCTO2
        CType(Label13, Label).Text = "Desde " & PRODUCTO3
        CType(Label15, Label).Text = "Hasta " & PRODUCTO3
        CType(Label37, Label).Text = "Desde Categoria"
        CType(Label27, Label).Text = "Hasta Categoria"
        CType(Label32, Label).Text = "Desde Sub Categoria"
        CType(Label30, Label).Text = "Hasta Sub Categoria"
        CType(Label36, Label).Text = "Desde Marca"
        CType(Label34, Label).Text = "Hasta Marca"
        CType(Label41, Label).Text = "Desde Fecha"
        CType(Label43, Label).Text = "Hasta Fecha"
        CType(Label38, Label).Text = "Moneda"
        CType(Label39, Label).Text = "Cotización"
        CType(Label22, Label).Text = "Desde Unidad"
        CType(Label23, Label).Text = "Hasta Unidad"
        CType(Label45, Label).Text = "Orden"
        CType(Label98, Label).Text = "Desde Proveedor"
        CType(Label100, Label).Text = "Hasta Proveedor"
        GroupBox1.Text = "Importe"
        RadioButton3.Text = "Neto"
        RadioButton4.Text = "Bruto"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' `Texto` runs once from `_Load`. Calling it again would attach `Salir` a second time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Takes the first row that `funcion.Predeterminado` returns for MONEDA, keyed by PRIORIDAD,
    ''' and fills TextBox19 in the usual way: CODMONEDA in Tag, NUMMONEDA in Text and DESMONEDA in
    ''' Label21. It then sets decimals and the exchange rate, which both read TextBox19.Tag.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtRsMoneda As New DataTable
            dtRsMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dtRsMoneda.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dtRsMoneda.Rows(0).Item("NUMMONEDA")
            CType(Label21, Label).Text = dtRsMoneda.Rows(0).Item("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception

        Finally
            ' If no row comes back, Rows(0) throws and the Catch swallows it. TextBox19 keeps the
            ' "" left by `Limpiar`, so the user sees this message.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads COTIZACION1VENTA for the chosen currency at Fecha2's date into TxtMoneda1. A missing
    ''' row throws and is swallowed, leaving the box as it was.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtRsMoneda As New DataTable
            dtRsMoneda = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dtRsMoneda.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception

        Finally
            ' OrElse short-circuits, so an empty box is caught before the comparison with 0 tries
            ' to convert "" to a number.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two different precisions. TxtMoneda1 shows 0 decimals when `DecimalPrincipal` is false
    ''' for the company, and otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' canDecimales follows the selected currency's own DECIMALES column: 0 when it reads "0",
        ' and otherwise CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Captions come first, then `Limpiar` sets the filters and currency, then `AsignarEventos`
    ''' runs. Saved window state and colours are applied last, so they are not overwritten.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    
    ''' <summary>
    ''' The report runs only when `Validaciones` passes. The filter condition is built before
    ''' `infEstadisticoVentas` is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infEstadisticoVentas()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Every KeyPress handler below follows this pattern. Characters not in StringCadena are
    ''' swallowed. Enter moves to the next box in the chain. `*` opens `Buscar_Tabla` for the box's
    ''' table, and a chosen record fills Tag, Text and the description label.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is absent from StringCadena. KeyAscii is then set to
        ' 0, which marks the key handled below.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                ' The arguments are the table, description column, key column, number column and
                ' window title. The result comes back through the shared Campo_clave_tablas,
                ' Campo_numero_tablas and Campo_descripcion_tablas.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means no record was picked, so the box keeps its previous values.
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    CType(Label18, Label).Text = Campo_descripcion_tablas
                End If
                ' The `*` itself is swallowed so it never appears in the box.
                KeyAscii = 0
            End If
        End If
        ' Enter keeps its code of 13, so it is not marked handled here. Only filtered characters
        ' and `*` are.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch range. Enter moves on to the PRODUCTO1 range in TextBox3, and `*` searches
    ''' SUCURSAL.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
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
                    CType(Label20, Label).Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Here the `*` check sits outside the Else. A character missing from StringCadena has already
    ''' been turned into 0, so `*` still only opens the lookup when StringCadena contains it, as in
    ''' the branch boxes.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Same rule as the branch boxes, written as a numeric comparison: a key of 0 means
            ' nothing was chosen.
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                CType(Label6, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper PRODUCTO1 (FAMILIA) bound. Enter moves on to the PRODUCTO2 range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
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
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                CType(Label8, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower PRODUCTO2 (LINEA) bound. Enter moves to its upper bound, TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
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
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                CType(Label10, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper PRODUCTO2 (LINEA) bound. Enter moves on to the PRODUCTO3 range in TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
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
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                CType(Label12, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower PRODUCTO3 (RUBRO) bound. Enter moves to its upper bound, TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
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
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                CType(Label14, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper PRODUCTO3 (RUBRO) bound.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' The chain goes on to the category range in TextBox13, not to the next-numbered
                ' box.
                TextBox13.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                CType(Label16, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower category bound, searched in CATEGORIAPRODUCTO. Enter moves to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                CType(Label28, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper category bound. Enter moves on to the subcategory range in TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                CType(Label26, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower subcategory bound, searched in SUBCATEGORIAPRODUCTO. Enter moves to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                CType(Label31, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper subcategory bound. Enter moves on to TextBox17, the brand range.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                CType(Label29, Label).Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
End Namespace
