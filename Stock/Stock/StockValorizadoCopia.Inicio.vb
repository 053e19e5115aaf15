' Collects the parameters for a report of product ranges by branch. It paints the form with a
' two-colour diagonal gradient, and it restores and saves the window state and both gradient
' colours in ElriVo.xml, next to the running assembly. _Load sets the captions and clears every
' field. Clearing also loads the default currency, its decimals and its quotation for the date in
' Fecha2. _Load then wires the shared events and applies the saved settings last. Each range box
' keeps only characters found in StringCadena, moves focus on Enter and opens a table lookup on
' '*'. cmdMostrar validates the input, builds the condition and then shows the report.
Imports System.Reflection
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.ReportSource

Namespace Stock
Partial Public Class StockValorizadoCopia
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Repaints so the new gradient shows at once, and stores the colour names in Color1 and Color2
    ''' for _Closing to write back. It also fires when Configuraciones assigns the saved colours, so
    ''' loaded values reach Color1 and Color2 this way.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the background with a ForwardDiagonal gradient from TopLeftColor to BottomRightColor
    ''' across the whole client area, in place of the default solid fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush = Nothing
        ' LinearGradientBrush throws on a client rectangle of zero width or height, as a minimized
        ' form has. The empty Catch lets painting go on, and Finally disposes the brush only if it
        ' was created.
        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not myBrush Is Nothing Then myBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' A resize changes ClientRectangle, so the whole form is repainted and the gradient is
    ''' stretched over the new area instead of leaving old strips.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the entries whose key
    ''' matches this form's Name. The key equal to Name gives the window state, and the keys Name
    ''' &amp; "Color1" and Name &amp; "Color2" give the gradient colours. The file and its
    ''' configuration/Usuario element must exist, or Load or the loop throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Archivo As New FileInfo(System.IO.Path.GetDirectoryName(myAssembly.Location) & "\ElriVo.xml")
        Dim documento As New XmlDocument
        Dim nodo As XmlNode
        ' With no resolver, Load does not fetch external DTDs or entities that the file may
        ' reference.
        documento.XmlResolver = Nothing
        documento.Load(Archivo.FullName)
        ' Only child elements named "add" are checked, and any other node under Usuario is
        ' skipped.
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact value "1" maximizes the form. Any other value, such as "0",
                    ' leaves it in the normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads the same file when the form closes and overwrites the values of the matching keys
    ''' with the current state. Only existing "add" entries are updated, so a key missing from the
    ''' file is never created and that setting is not saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim myAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Archivo As New FileInfo(System.IO.Path.GetDirectoryName(myAssembly.Location) & "\ElriVo.xml")
        Dim Documento As New XmlDocument
        Dim Nodo As XmlNode
        Documento.XmlResolver = Nothing
        Documento.Load(Archivo.FullName)
        For Each Nodo In Documento("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' This is the reverse of Configuraciones: a maximized form writes "1" and a
                    ' normal or minimized form writes "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back over the original file, keeping entries for other forms as
        ' they were read.
        Documento.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Escape (character code 27). Texto attaches this handler to the form's
    ''' KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim a As Int16 = Asc(e.KeyChar)
        If a = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns every range box and caption to empty and resets the counters, options and combos to
    ''' their defaults. It then reloads the default currency, and it ends with focus on the first
    ''' branch box.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Text = "" : Me.TextBox2.Text = ""
        Me.Label2.Text = "" : Me.Label4.Text = ""
        Me.TextBox3.Text = "" : Me.TextBox4.Text = ""
        Me.Label6.Text = "" : Me.Label8.Text = ""
        Me.TextBox5.Text = "" : Me.TextBox6.Text = ""
        Me.Label10.Text = "" : Me.Label12.Text = ""
        Me.TextBox7.Text = "" : Me.TextBox8.Text = ""
        Me.Label14.Text = "" : Me.Label16.Text = ""
        Me.TextBox9.Text = "" : Me.TextBox10.Text = ""
        Me.Label18.Text = "" : Me.Label20.Text = ""
        Me.TextBox19.Text = ""
        Me.Label21.Text = "" : Me.Label22.Text = ""
        Me.Label24.Text = "" : Me.TextBox11.Text = ""
        Me.TextBox12.Text = "" : Me.Label26.Text = ""
        Me.Label28.Text = ""
        tb_d_sucpertenece.Text = "" : tb_h_sucpertenece.Text = ""
        lbl_d_sucpertenece.Text = "" : lbl_h_sucpertenece.Text = ""
        ' Fecha2 is set to today before MonedaPredeterminada runs, because the quotation is looked
        ' up for the date in Fecha2.
        TxtConta1.Reset = True : TxtConta2.Reset = True : Fecha2.ResetText() : Fecha2.Text = Today.ToShortDateString
        FlatCheckBox1.Checked = False : FlatCheckBox2.Checked = False : FlatComboBox2.Visible = False
        MonedaPredeterminada()
        FlatRadioButton3.Checked = True : FlatRadioButton7.Checked = True : FlatRadioButton4.Checked = True
        ' Each combo is filled before its SelectedIndex is set. Index 3 on FlatComboBox1 needs
        ' cargarcombobox to load at least four items.
        cargarcombobox2() : FlatComboBox2.SelectedIndex = 0
        cargarcombobox()
        FlatComboBox1.SelectedIndex = 3
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Sets the fixed captions and tooltips. The family, line and rubro range labels are built from
    ''' PRODUCTO1, PRODUCTO2 and PRODUCTO3, so those captions follow whatever those values hold.
    ''' </summary>
    Private Sub Texto()
        Me.Label17.Text = "Desde Sucursal"
        Me.Label19.Text = "Hasta Sucursal"
        Me.Label1.Text = "Desde Producto" : Me.Label3.Text = "Hasta Producto"
        Me.Label5.Text = "Desde " + PRODUCTO1 : Me.Label7.Text = "Hasta " + PRODUCTO1
        Me.Label9.Text = "Desde " + PRODUCTO2 : Me.Label11.Text = "Hasta " + PRODUCTO2
        Me.Label13.Text = "Desde " + PRODUCTO3 : Me.Label15.Text = "Hasta " + PRODUCTO3
        Me.Label41.Text = "Hasta Fecha"
        Me.Label38.Text = "Moneda"
        Me.Label39.Text = "Cotización"
        Me.Label23.Text = "Desde Unidad" : Me.Label25.Text = "Hasta Unidad"
        Me.Label27.Text = "Desde Cuenta" : Me.Label29.Text = "Hasta Cuenta"
        Me.Label30.Text = "Tipo EXISTENCIA"
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        Me.FlatCheckBox2.Text = "Precio de Venta"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        ' The handler is added here, and _Load calls Texto once, so Escape is wired once per load.
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Loads the first row of the default-currency query into TextBox19 and Label21, then sets the
    ''' decimals and the quotation for that currency. Any failure, including an empty result, is
    ''' swallowed. Limpiar has just cleared TextBox19, so an empty box in Finally means no default
    ''' was found, and the user is told.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtDatos As New DataTable
            dtDatos = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' Tag keeps the internal CODMONEDA, and Text shows NUMMONEDA. DecimalMoneda and
            ' MonedaCotizacion both read the code from the Tag.
            TextBox19.Tag = dtDatos.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dtDatos.Rows(0).Item("NUMMONEDA")
            Label21.Text = dtDatos.Rows(0).Item("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Puts the COTIZACION1VENTA of the first row for the currency in TextBox19.Tag on the date in
    ''' Fecha2 into TxtMoneda1. Any error is swallowed, and the check in Finally warns when
    ''' TxtMoneda1 ends up empty or zero.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtDatos As New DataTable
            dtDatos = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dtDatos.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then Mensaje("No existe una cotización cargada para la fecha " + Fecha2.FechaCadena + " , por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Sets two decimal counts. TxtMoneda1 shows 0 decimals unless DecimalPrincipal is true for the
    ''' company, in which case it shows CANDECIMALESIMPORTE. canDecimales depends on the DECIMALES
    ''' column of the selected currency: "0" gives 0, and any other value gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Texto must run before Limpiar, because Limpiar reads the controls it sets up.
    ''' Configuraciones runs last so the saved window state and colours override the defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Nothing runs unless Validaciones passes. The condition is built before
    ''' infRangoProductoPorSucursal because the report depends on it.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoProductoPorSucursal()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Every range box follows the same key pattern. A character missing from StringCadena is
    ''' zeroed and discarded through Handled. Enter (13) moves focus to the next box. '*' (42) opens
    ''' a lookup and is itself discarded. Enter and '*' act only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox10.Focus()
            If a = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                             "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' After Buscar_Tabla, the shared Campo_* values hold the chosen row. A key of "0"
                ' means nothing was picked, so the box keeps its current contents.
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' Zeroing a here makes the '*' that opened the lookup never reach the text box.
                a = 0
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The branch upper bound works like TextBox9. Enter continues to the first family box,
    ''' TextBox3.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox3.Focus()
            If a = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                             "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                a = 0
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Here the '*' test sits outside the Else. A rejected character is already zeroed, so '*'
    ''' still triggers a family lookup only when StringCadena allows it.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox4.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", _
                         "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The family upper bound, with the same flow as TextBox3. Enter moves on to the first line
    ''' box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox5.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", _
                         "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The line range lower bound uses the LINEA table and the PRODUCTO2 caption. Enter goes to
    ''' TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox6.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", _
                         "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The line upper bound. Enter moves to the first rubro box, TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox7.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", _
                         "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The rubro lower bound uses the RUBRO table and the PRODUCTO3 caption. Enter goes to
    ''' TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox8.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", _
                         "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The rubro upper bound. Enter jumps to the unit-of-measure range in TextBox11.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox11.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", _
                         "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The unit lower bound looks up UNIDADMEDIDA. The chosen description goes to Label22.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox12.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", _
                         "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The unit upper bound is the last box in this chain. Enter moves focus to the TxtConta1
    ''' account field.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TxtConta1.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", _
                         "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The product lookup adds two extra columns: CODIGOORIGINAL and FECHAINGRESO. FECHAINGRESO is
    ''' formatted with SQL Server CONVERT style 103 (dd/mm/yyyy). The number shown in the box is
    ''' CODIGOBARRA, and the internal CODPRODUCTO goes to Tag.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then TextBox2.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", _
                         "CODIGOBARRA", "Buscar Productos", "", "", "", _
                         "CODIGOORIGINAL", "Código Original", _
                         "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The product upper bound uses the same lookup as TextBox1. Enter moves on to the
    ''' branch-of-origin range in tb_d_sucpertenece.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim a As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(a)) = 0 Then
            a = 0
        Else
            If a = 13 Then tb_d_sucpertenece.Focus()
        End If
        If a = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", _
                         "CODIGOBARRA", "Buscar Productos", "", "", "", _
                         "CODIGOORIGINAL", "Código Original", _
                         "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
                         "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            a = 0
        End If
        If a = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
