' Builds the filter screen for a statistical report of purchases by supplier, with from/to ranges
' for branch, supplier, product, three product levels, category, sub-category, brand and dates,
' plus currency, ordering and net/gross choices. On load it sets captions, fills default values
' (current-year dates, default currency and its exchange rate), and then applies the window state
' and gradient colours saved in ElriVo.xml next to the assembly. On close it writes the window
' state and colours back to that same file. Each range box lets the user press '*' to pick a row
' from a lookup table, and Enter moves the focus along a fixed chain of boxes. The Mostrar button
' validates the filters, builds the condition and only then runs the report.
Imports System.Data.OleDb
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.IO
Imports MetroFramework
Imports MetroFramework.Drawing
Imports MetroFramework.Components

Namespace Stock
Partial Public Class EstadisticoComprasProveedor
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Handles a change to either gradient colour picker.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        ' Repaints at once so the new gradient shows before the names are stored.
        Me.Refresh()

        ' Within this file, Color1 and Color2 get values only here; _Closing writes them to the
        ' XML file and Configuraciones reads them back with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The base method is not called, so the gradient replaces the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            Try
                ' LinearGradientBrush throws when the rectangle has zero width or height, as with
                ' a minimised window; the inner Catch swallows that, so such a paint simply draws
                ' nothing.
                brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, ClientRectangle)
            Catch
            End Try
        Finally
            ' The brush is disposed in Finally, so it is released even when construction or
            ' filling failed.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so the whole surface must be repainted when
    ''' the size changes; otherwise only newly exposed areas would be drawn with the old geometry.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the per-form settings from ElriVo.xml in the assembly's folder and applies them. The
    ''' file, its configuration/Usuario element and the key and value attributes of each "add" node
    ''' must exist, or the load or attribute access throws.
    ''' </summary>
    Private Sub Configuraciones()

        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim RutaEXE As String = myAssembly.Location
        Dim RutaDirectorio As String = RutaEXE

        RutaDirectorio = System.IO.Path.GetDirectoryName(RutaEXE)

        ' The path is built from the folder of the running assembly, not from the working
        ' directory.
        Dim NombreXML As New System.IO.FileInfo(RutaDirectorio + "\ElriVo.xml")

        Dim documento As New XmlDocument
        documento.Load(NombreXML.FullName)

        Dim node As XmlNode
        ' Keys are matched against the form's Name. For a form named EstadisticoComprasProveedor,
        ' the keys are "EstadisticoComprasProveedor" for the window state and
        ' "EstadisticoComprasProveedorColor1" and "...Color2" for the colours.
        For Each node In documento("configuration")("Usuario")
            If node.Name = "add" Then
                '''''''''''''''''''''Cargamos el Tama¤o de la pantalla
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the value "1" maximises the window; any other value leaves it Normal.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored value is a colour name, such as "Red", read with Color.FromName.
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Saves the window state and the two colour names into the same XML file when the form closes.
    ''' It only updates "add" nodes that already exist; a missing key is not created, so that
    ''' setting is not saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim RutaEXE As String = myAssembly.Location
        Dim RutaDirectorio As String = RutaEXE

        RutaDirectorio = System.IO.Path.GetDirectoryName(RutaEXE)

        Dim NombreXML As New System.IO.FileInfo(RutaDirectorio + "\ElriVo.xml")

        Dim documento As New XmlDocument
        documento.Load(NombreXML.FullName)

        Dim node As XmlNode
        For Each node In documento("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        ' "1" is written for maximised and "0" for anything else, matching what
                        ' Configuraciones reads back.
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is written back over the file it was loaded from.
        documento.Save(NombreXML.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form on Escape (character 27). Texto attaches it to the form's KeyPress; Texto
    ''' runs once per Load, so it is attached once.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Resets every filter to its default. Only Text is cleared; each box's Tag keeps the key from
    ''' its last lookup.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        TextBox12.Text = ""
        Label101.Text = ""

        Label4.Text = ""
        Label98.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""

        TextBox5.Text = ""
        TextBox11.Text = ""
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
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label27.Text = ""
        Label25.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label31.Text = ""
        Label29.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        Label35.Text = ""
        Label33.Text = ""
        ' Defaults: the numeric check box on, the title on every page, alphabetical order
        ' (RadioButton1) and net amount (RadioButton3).
        chkNumerico.Checked = True
        Fecha1.ResetText()
        Fecha2.ResetText()

        ' CDate reads these strings with the current culture. They give 1 January and 31 December
        ' of the current year only where dates are written day first.
        Fecha1.Text = CDate("01/01/" & Now.Year).ToShortDateString
        Fecha2.Text = CDate("31/12/" & Now.Year).ToShortDateString

        FlatCheckBox1.Checked = True

        RadioButton1.Checked = True
        RadioButton3.Checked = True
        ' This must follow the date setup, because MonedaPredeterminada calls MonedaCotizacion,
        ' which looks up the rate for Fecha2.
        MonedaPredeterminada()
        ' Focus starts at the "Desde Sucursal" box, the head of the Enter chain.
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Sets all captions and tooltips. The product-level labels are built from PRODUCTO1, PRODUCTO2
    ''' and PRODUCTO3, so their wording follows those values.
    ''' </summary>
    Private Sub Texto()

        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"

        Label99.Text = "Desde Proveedor"

        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = ("Desde " & PRODUCTO1)
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label28.Text = "Desde Categoria"
        Label26.Text = "Hasta Categoria"
        Label32.Text = "Desde Sub Categoria"
        Label30.Text = "Hasta Sub Categoria"
        Label36.Text = "Desde Marca"
        Label34.Text = "Hasta Marca"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label100.Text = "Hasta Proveedor"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox1.Text = "Importe"
        RadioButton3.Text = "Neto"
        RadioButton4.Text = "Bruto"

        ' The ampersand makes Alt+M and Alt+L activate the buttons.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Fills the currency box from the first row that funcion.Predeterminado returns, then sets the
    ''' decimals and the exchange rate, in that order, since both read TextBox19.Tag. Any exception
    ''' is swallowed. An empty result makes Rows(0) throw, which leaves TextBox19 empty, so the
    ''' Finally block warns the user.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            TextBox19.Tag = dt.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dt.Rows(0).Item("NUMMONEDA")
            Label21.Text = dt.Rows(0).Item("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the selling rate of the chosen currency for the Fecha2 date into TxtMoneda1. If the
    ''' query fails, the box keeps whatever it held before, and the check in Finally runs on that.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception

        Finally
            ' OrElse stops at an empty text, so the comparison with 0 runs only on a non-empty
            ' value. Both an empty box and a zero rate show the warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate precisions. TxtMoneda1 follows the company-wide setting from
    ''' DecimalPrincipal, while canDecimales follows the chosen currency's DECIMALES column; either
    ''' is CANDECIMALESIMPORTE or 0.
    ''' </summary>
    Private Sub DecimalMoneda()

        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact text "0" turns decimals off; any other value keeps CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Captions come first, then default values. Configuraciones runs last, so the saved window
        ' state and colours are applied after the defaults.
        Texto()
        Limpiar()

        AsignarEventos(Me)

        Configuraciones()

    End Sub

    ''' <summary>
    ''' The condition is built only after Validaciones passes, and before the report runs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infEstadisticoCompras()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Filter box for the first branch. A key not found in StringCadena is suppressed, so Enter and
    ''' '*' work only if StringCadena contains them. Enter moves the focus to TextBox10 and is not
    ''' suppressed. '*' opens the SUCURSAL lookup. For example, after picking a row, TextBox9.Tag
    ''' gets the key, TextBox9 shows the number and Label18 the description, and the '*' itself is
    ''' never typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means nothing was picked, and then the box is left unchanged.
                If Not Campo_clave_tablas = "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

            ' Setting KeyAscii only changes the local copy. The character is blocked through
            ' Handled.
            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Last-branch box: uses the same filtering and SUCURSAL lookup as TextBox9, fills Label20, and
    ''' Enter moves to TextBox3.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' First PRODUCTO1 box: '*' searches FAMILIA and fills Label6; Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, _
                               "", "", "", "", "", "", "", "", "", "", "", "")
                ' Unlike the branch boxes, the "nothing picked" key is compared with the number 0
                ' here.
                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label6.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Last PRODUCTO1 box: '*' searches FAMILIA and fills Label8; Enter moves to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, _
                       "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' First PRODUCTO2 box: '*' searches LINEA and fills Label10; Enter moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    Label10.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Last PRODUCTO2 box: '*' searches LINEA and fills Label12; Enter moves to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    Label12.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' First PRODUCTO3 box: '*' searches RUBRO and fills Label14; Enter moves to TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox8.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label14.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Last PRODUCTO3 box: '*' searches RUBRO and fills Label16; Enter moves to the category box
    ''' TextBox13.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox13.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label16.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' First category box: '*' searches CATEGORIAPRODUCTO and fills Label27; Enter moves to
    ''' TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox14.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox13.Tag = Campo_clave_tablas
                    TextBox13.Text = Campo_numero_tablas
                    Label27.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Last category box: '*' searches CATEGORIAPRODUCTO and fills Label25; Enter moves to
    ''' TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox15.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", _
                               "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox14.Tag = Campo_clave_tablas
                    TextBox14.Text = Campo_numero_tablas
                    Label25.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' First sub-category box: '*' searches SUBCATEGORIAPRODUCTO and fills Label31; Enter moves to
    ''' TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox16.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", _
                             "", "", "", "", "", _
                             "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox15.Tag = Campo_clave_tablas
                    TextBox15.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Last sub-category box: '*' searches SUBCATEGORIAPRODUCTO and fills Label29; Enter moves to
    ''' TextBox17.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox17.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", _
                             "", "", "", "", "", _
                             "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox16.Tag = Campo_clave_tablas
                    TextBox16.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas
                End If

                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' First brand box: '*' searches MARCA and fills Label35; Enter moves to TextBox18.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        With e
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            ElseIf KeyAscii = 13 Then
                TextBox18.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", _
                             "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label35.Text = Campo_descripcion_tablas
                End If

                ' The '*' is always suppressed, whether or not a row was picked.
                KeyAscii = 0
            End If

            If KeyAscii = 0 Then
                .Handled = True
            End If
        End With
    End Sub

End Class
End Namespace
