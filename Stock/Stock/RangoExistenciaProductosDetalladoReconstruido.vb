' Windows Forms dialog that collects range filters for a detailed stock-existence report and then
' either shows the report in a Crystal Reports viewer or exports its rows to an Excel sheet. The
' filters cover branch, product barcode, business line, three product groupings and entry date.
' Key handlers restrict typed characters, move focus along a fixed chain and open a lookup on '*',
' which fills each box's Tag, Text and description label. The Mostrar and Excel buttons share one
' pipeline: Validaciones must pass, then ArmarCondicion and ArmarOrden fill the condicion, orden
' and tipo fields that both report builders read. Window state and gradient colors are read from
' an XML file beside the assembly on load and written back on close.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Xml
Imports WinPopup
Imports Funcion
Imports System.Drawing.Color
Namespace Stock
Partial Public Class RangoExistenciaProductosDetalladoReconstruido
    Inherits System.Windows.Forms.Form

    Private i As Integer
    ''' <summary>
    ''' condicion is rebuilt from an empty string each time ArmarCondicion runs and is passed
    ''' unchanged to the report builders, so it reflects the filters as they stood when a button was
    ''' pressed.
    ''' </summary>
    Private condicion, condicionSucursal As String
    ''' <summary>
    ''' Either empty or a comma-prefixed column name set by ArmarOrden; it is passed as-is to the
    ''' report builders.
    ''' </summary>
    Private orden As String
    Private tipo As Integer
    Private canDecimales As Integer
    ''' <summary>
    ''' Color names captured by ColorChanged and written into the XML file by _Closing; they hold
    ''' Nothing until ColorChanged has run at least once.
    ''' </summary>
    Private Color1, Color2 As String

    ''' <summary>
    ''' Receives the dataset of the most recent Excel export; the on-screen report path hands its
    ''' dataset straight to the report and does not store it here.
    ''' </summary>
    Dim ds As DataSet = New DataSet

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Refresh makes OnPaintBackground repaint with the new picker colors. Both names are
    ''' recaptured whichever picker fired, so Color1 and Color2 always form a consistent pair for
    ''' _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()

        Me.Color1 = TopLeftColor.Color.Name.ToString()
        Me.Color2 = BottomRightColor.Color.Name.ToString()

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient running from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, in place of the default solid
    ''' background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        ' Usar los colores de los controles ColorPicker para el efecto de degradado de fondo.

        Dim brush As Brush

        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimised; the empty Catch skips painting in that case instead of letting the paint
        ' event fail.
        Try

            brush = New LinearGradientBrush _
                    (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch

        Finally

            ' The GDI+ brush is disposed in Finally so it is released even when FillRectangle
            ' throws; the Nothing test covers the case where construction itself failed.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Forces a full repaint on every resize so the gradient is recomputed across the new client
    ''' rectangle, rather than only the newly exposed strip being painted.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the saved window state and gradient colors. Entries are matched by key built from
    ''' the form's Name: for a form named X the keys are "X", "XColor1" and "XColor2". A value of
    ''' "1" maximises the window and any other value leaves it normal.
    ''' </summary>
    Private Sub Configuraciones()

        Dim AppPath As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Esta_Ruta As String
        Esta_Ruta = AppPath.Location
        Dim AppDir As String = Esta_Ruta
        AppDir = System.IO.Path.GetDirectoryName(Esta_Ruta)
        ' The XML file is resolved from the directory of the executing assembly, not from the
        ' current working directory, so it must sit beside the binary.
        Dim Configuration As New IO.FileInfo(AppDir + "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(Configuration.FullName)

        ' Walks the children of configuration/Usuario; if either element is missing, Item returns
        ' Nothing and the loop throws, and the exception propagates out of _Load.
        For Each xNode As XmlNode In xDoc.Item("configuration").Item("Usuario")

            ' Only add elements carry key/value attributes; other child nodes, such as XML
            ' comments, are skipped here.
            If xNode.Name = "add" Then

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colors are stored by name (Color.Name in ColorChanged) and rebuilt with
                    ' Color.FromName, so the value written on close is what is read back on the
                    ' next load.
                    TopLeftColor.Color = FromName(xNode.Attributes.GetNamedItem("value").Value.ToString)

                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = FromName(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Persists the form's settings into the same XML file. Only add nodes that already exist are
    ''' updated; no node is created, so a form without entries in the file keeps nothing between
    ''' sessions.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim AppPath As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Esta_Ruta As String
        Esta_Ruta = AppPath.Location
        Dim AppDir As String = Esta_Ruta
        AppDir = System.IO.Path.GetDirectoryName(Esta_Ruta)
        Dim Configuration As New IO.FileInfo(AppDir + "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(Configuration.FullName)

        For Each xNode As XmlNode In xDoc.Item("configuration").Item("Usuario")

            If xNode.Name = "add" Then

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' "1" for maximised and "0" otherwise, matching the test Configuraciones
                    ' applies on load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If

        Next

        ' Save rewrites the whole file in place, including the entries for other forms that were
        ' loaded unchanged.
        xDoc.Save(Configuration.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form on Esc (character code 27). It is attached with AddHandler in Texto rather
    ''' than through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every filter to its starting state: text boxes and their description labels are
    ''' emptied, the date controls are reset, the combos are refilled and reselected, and the check
    ''' and radio defaults are restored.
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
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label25.Text = ""
        Label26.Text = ""
        ' Fecha1 is left blank, so by default there is no lower entry-date bound; Fecha2 and
        ' Fecha3 are set to today's date in short date format.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha2.Text = Now.ToShortDateString
        Fecha3.ResetText()
        Fecha3.Text = Now.ToShortDateString

        ' The lookup key is reset to 0 so a key left over from an earlier lookup cannot be
        ' mistaken for a new selection.
        MdBuscador.Campo_clave_tablas = CStr(0)

        ' Any failure while filling or selecting the combos is swallowed, leaving them in whatever
        ' state they reached.
        Try
            cargarcombobox()
            ' The indexes rely on the order used in cargarcombobox: index 0 of FlatComboBox3 is
            ' "CODIGO", and index 3 of FlatComboBox1 is "CERO", so a fresh form filters to zero
            ' existence (tipo 3).
            FlatComboBox3.SelectedIndex = 0
            FlatComboBox1.SelectedIndex = 3
        Catch ex As Exception

        End Try

        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = True
        FlatCheckBox4.Checked = True
        FlatCheckBox5.Checked = True
        ' RadioButton3 checked makes SoloTPY 0 in the report builders. TextBox9 receives focus
        ' because it is the first box in the Enter chain.
        RadioButton1.Checked = True
        RadioButton3.Checked = True
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Sets the captions. The group captions are built from PRODUCTO1, PRODUCTO2 and PRODUCTO3, so
    ''' the same labels also title the lookups and the report.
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
        Label41.Text = "Desde Ingreso"
        Label43.Text = "Hasta Ingreso"
        Label45.Text = "Orden"
        Label22.Text = "Existencia"
        Label23.Text = "Desde Línea Negocio"
        Label24.Text = "Hasta Línea Negocio"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        GroupBox2.Text = "Corte por"
        FlatCheckBox2.Text = PRODUCTO1
        FlatCheckBox3.Text = PRODUCTO2
        FlatCheckBox4.Text = PRODUCTO3
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' AddHandler attaches Salir again on every call, so Texto must run only once per form
        ' instance or Esc will trigger Close several times.
        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters: captions first, then Limpiar fills the combos and defaults, and
    ''' Configuraciones last so the saved window state and colors apply after the controls are set
    ''' up.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Limpiar()
        AsignarEventos(Me)
        Me.Configuraciones()
    End Sub
    ''' <summary>
    ''' Validation runs first; on failure nothing is rebuilt and no report opens. ArmarCondicion and
    ''' ArmarOrden must run before the report method, because it reads the fields they set.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            infRangoExistenciaDetallado()
        End If

    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Principal.StringCadena acts as an allow-list: any character not found in it becomes 0 and is
    ''' swallowed. Enter (13) and '*' (42) therefore work only if they are in that list, since both
    ''' are tested after the filter. For example, if '*' were missing it would be zeroed before the
    ''' lookup test.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If

        If keyascii = 42 Then
            ' Opens the PRODUCTOS lookup with two extra column/caption pairs. CONVERT style 103
            ' renders FECHAINGRESO as dd/mm/yyyy for display.
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", _
                                     "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            ' A key of 0 is treated as no selection. Otherwise Tag gets the key, Text the number
            ' shown to the user, and the label the description; the label text later becomes the
            ' report's range caption.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' The '*' itself is discarded so it never appears in the box.
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper product bound, with the same pattern as TextBox1. Enter jumps to TextBox3, so the
    ''' business-line pair TextBox11/12 is reached from here only with the Down arrow.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", _
                                     "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label4.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower bound for the PRODUCTO1 grouping (FAMILIA table). The lookup shows only its four
    ''' identifying columns, and its title uses the configured group name.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", _
                                       "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper PRODUCTO1 bound; Enter moves on to the PRODUCTO2 pair.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", _
                                       "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower PRODUCTO2 bound, using the LINEA table.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", _
                                       "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label10.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper PRODUCTO2 bound; Enter moves on to the PRODUCTO3 pair.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", _
                                       "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label12.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower PRODUCTO3 bound, using the RUBRO table.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", _
                                       "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label14.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper PRODUCTO3 bound; Enter leaves the text boxes for the first date control.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Fecha1.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", _
                                       "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label16.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower branch bound, using the SUCURSAL table; this is the box that Limpiar focuses, so the
    ''' Enter chain starts here.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox10.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", _
                                       "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper branch bound; Enter wraps forward to the product pair in TextBox1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox1.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", _
                                       "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox10.Tag = MdBuscador.Campo_clave_tablas
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower business-line bound, using the LINEANEGOCIO table; Enter continues to its upper bound.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", _
                                       "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox11.Tag = MdBuscador.Campo_clave_tablas
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label25.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper business-line bound; Enter continues to TextBox3, rejoining the main chain after the
    ''' product pair.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", _
                                       "NUMLINEANEGOCIO", "Buscar Linea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox12.Tag = MdBuscador.Campo_clave_tablas
                TextBox12.Text = MdBuscador.Campo_numero_tablas
                Label26.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                FlatComboBox3.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date controls get no character filter. Enter advances and '*' shows the control's own
    ''' Mensaje text; the key is not marked handled, so the date control still receives it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            Fecha2.Focus()
        End If
        If keyascii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            Fecha3.Focus()
        End If
        If keyascii = 42 Then
            Principal.Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves straight to the Mostrar button, and '*' resets the sort order to its first item,
    ''' "CODIGO".
    ''' </summary>
    Private Sub FlatComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox3.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then cmdMostrar.Focus()
        If keyascii = 42 Then FlatComboBox3.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Up and Down walk the fields in this sequence: TextBox9, 10, 1, 2, 11, 12, 3 to 8, Fecha1,
    ''' Fecha2, then back to TextBox9. Setting Handled keeps the arrow from reaching the control
    ''' itself.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down enters the business-line pair here, unlike Enter, which skips straight to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up returns to TextBox2, not to TextBox12, so moving upward from here bypasses the
    ''' business-line pair.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up wraps to Fecha2. Fecha3 is reached by Enter from Fecha2, not by the arrow keys.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps to TextBox9 and skips Fecha3.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On leaving each range box, funcion.descripcion_rango receives the box, its description
    ''' label, the code column, the table, the description column and EmpCodigo. The string it
    ''' returns is shown through Principal.Mensaje; the other range boxes below follow this same
    ''' call.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox11, Label25, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox12, Label26, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows the date control's own message when focus leaves it.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Checks each desde/hasta pair in turn (product, business line, the three groupings, branch,
    ''' then dates) and stops at the first violation, focusing a box of that pair. Codes are
    ''' compared as strings, so desde "9" with hasta "10" is rejected because "10" sorts before "9".
    ''' Pairs with either side blank are skipped.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        ' An empty FechaCadena means no date entered. Only Fecha1 against Fecha2 is checked;
        ' Fecha3 is not validated here.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL literal; for example, O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Builds condicion as a series of predicates, each starting with "AND". Every range yields one
    ''' of three forms: both bounds give &gt;= and &lt;=, only desde gives &gt;=, only hasta gives
    ''' &lt;=, and two blank boxes add nothing. Codes are compared as quoted strings.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' The existence type is chosen from the combo's text, not its index, so the item strings
        ' in cargarcombobox must match these cases exactly.
        Select Case FlatComboBox1.SelectedItem
            Case "POSITIVO" : tipo = 1
            Case "NEGATIVO" : tipo = 2
            Case "CERO" : tipo = 3
            Case Else : tipo = 0
        End Select
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & Comillas(TextBox11.Text) & "' AND LN.NUMLINEANEGOCIO <= '" & Comillas(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO >= '" & Comillas(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND LN.NUMLINEANEGOCIO <= '" & Comillas(TextBox12.Text) & "' "
        End If


        ' For example, TextBox3 "10" and TextBox4 "20" append "AND F.NUMFAMILIA >= '10' AND
        ' F.NUMFAMILIA <= '20' ".
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        ' The lower bound is set to 00:00:00 and the upper to 23:59:59, so the whole final day is
        ' included. The date text goes into CAST unquoted by Comillas, and the server's date
        ' format settings decide how it is read. Fecha3 is not part of condicion; it is passed
        ' separately to the report builder.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND P.FECHAINGRESO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND P.FECHAINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' The text starts with a comma so it can extend a column list. An unrecognised selection
    ''' leaves orden empty, which adds no extra sort key.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        Select Case FlatComboBox3.SelectedItem
            Case "CODIGO"
                orden = ", CODIGO"
            Case "DESCRIPCION"
                orden = ", DESCRIPCION"
            Case "FECHA DE INGRESO"
                orden = ", ORDENFECHAINGRESO"
        End Select
    End Sub
    ''' <summary>
    ''' Converts the check and radio options into 0/1 flags, fetches the dataset through informe
    ''' using the labels, condicion, orden and tipo, and opens it in a new viewer window. condicion
    ''' and orden must already be built by ArmarCondicion and ArmarOrden.
    ''' </summary>
    Private Sub infRangoExistenciaDetallado()

        Dim titulo As Byte
        If FlatCheckBox1.Checked = True Then
            titulo = 1
        Else
            titulo = 0
        End If

        Dim Cod, Fam, Nomb_Descp As Byte
        If FlatCheckBox2.Checked = True Then
            Cod = 1
        Else
            Cod = 0
        End If
        If FlatCheckBox3.Checked = True Then
            Fam = 1
        Else
            Fam = 0
        End If
        If FlatCheckBox4.Checked = True Then
            Nomb_Descp = 1
        Else
            Nomb_Descp = 0
        End If
        ' 0 when RadioButton3 is checked (the Limpiar default) and 1 otherwise.
        Dim SoloTPY As Integer
        If (RadioButton3.Checked) Then
            SoloTPY = 0
        Else
            SoloTPY = 1
        End If


        ' A new viewer and report instance is created on each press, so several report windows can
        ' be open at once.
        ver = New VerInformes
        reporte = New Reportes.infExistenciaDetalladoReconstruido
        ' The argument list is positional and identical to the one in InformeExcel; any change
        ' must be made in both. The labels supply the readable range captions, while condicion
        ' carries the actual filter.
        reporte.SetDataSource(informe.infRangoExistenciaDetalladoReconstruido(Label18.Text, Label20.Text, _
                                                                                Label2.Text, Label4.Text, PRODUCTO1, _
                                                                                Label6.Text, Label8.Text, _
                                                                                Label25.Text, Label26.Text, _
                                                                                PRODUCTO2, Label10.Text, Label12.Text, _
                                                                                PRODUCTO3, Label14.Text, Label16.Text, _
                                                                                Fecha1.FechaCadena, Fecha2.FechaCadena, _
                                                                                titulo, condicion, orden, _
                                                                                CByte(tipo), Cod, Fam, Nomb_Descp, _
                                                                                FlatCheckBox5.Checked, Fecha3.FechaCadena, SoloTPY))

        ' Hides the viewer's group tree panel so the report uses the full window width.
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ' Show is non-modal, so this filter form stays usable while the report is open.
        ver.Show()

    End Sub
    ''' <summary>
    ''' Clearing before adding keeps repeated Limpiar calls from duplicating items. The insertion
    ''' order fixes the indexes that Limpiar selects (0 and 3), and the text must match the cases in
    ''' ArmarOrden and ArmarCondicion.
    ''' </summary>
    Private Sub cargarcombobox()

        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.Items.Add("FECHA DE INGRESO")
        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.Add("TODOS")
        FlatComboBox1.Items.Add("POSITIVO")
        FlatComboBox1.Items.Add("NEGATIVO")
        FlatComboBox1.Items.Add("CERO")

    End Sub

    ''' <summary>
    ''' The sort order is only read when ArmarOrden runs, so no handling is needed on selection
    ''' change.
    ''' </summary>
    Private Sub FlatComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox3.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Builds the same flags as infRangoExistenciaDetallado, asks for a target file, fetches the
    ''' same dataset into ds and writes it to Excel. It relies on condicion and orden having been
    ''' built first, as cmdExcel_Click does.
    ''' </summary>
    Private Sub InformeExcel()

        Dim titulo As Byte
        If FlatCheckBox1.Checked = True Then
            titulo = 1
        Else
            titulo = 0
        End If

        Dim Cod, Fam, Nomb_Descp As Byte
        If FlatCheckBox2.Checked = True Then
            Cod = 1
        Else
            Cod = 0
        End If
        If FlatCheckBox3.Checked = True Then
            Fam = 1
        Else
            Fam = 0
        End If
        If FlatCheckBox4.Checked = True Then
            Nomb_Descp = 1
        Else
            Nomb_Descp = 0
        End If
        Dim SoloTPY As Integer
        If (RadioButton3.Checked) Then
            SoloTPY = 0
        Else
            SoloTPY = 1
        End If

        Dim fileName As String = ""

        ' A cancelled dialog leaves fileName empty, which the next check turns into a message and
        ' an early exit before any data is fetched.
        If (dlExportar.ShowDialog = DialogResult.OK) Then
            fileName = dlExportar.FileName
        End If

        If fileName = "" Then
            Principal.Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If

        ' The same positional call as in infRangoExistenciaDetallado, so both outputs receive
        ' identical data.
        ds = informe.infRangoExistenciaDetalladoReconstruido(Label18.Text, Label20.Text, _
                                                               Label2.Text, Label4.Text, PRODUCTO1, _
                                                               Label6.Text, Label8.Text, _
                                                               Label25.Text, Label26.Text, _
                                                               PRODUCTO2, Label10.Text, Label12.Text, _
                                                               PRODUCTO3, Label14.Text, Label16.Text, _
                                                               Fecha1.FechaCadena, Fecha2.FechaCadena, _
                                                               titulo, condicion, orden, _
                                                               CByte(tipo), Cod, Fam, Nomb_Descp, _
                                                               FlatCheckBox5.Checked, Fecha3.FechaCadena, SoloTPY)

        CreaObjetoExcel(ds, fileName)

    End Sub
    ''' <summary>
    ''' Writes a header row and one row per record from the "Detalle" table into a new Excel
    ''' workbook, then shows Excel and saves the workbook to fileName.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)

        Dim dtExcel As New DataTable
        Dim objExcel As Microsoft.Office.Interop.Excel.Application
        Dim objLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim objHoja As Microsoft.Office.Interop.Excel.Worksheet

        ' Late binding through the "Excel.Application" ProgID; CreateObject throws when Excel is
        ' not installed or registered.
        objExcel = CreateObject("Excel.Application")
        objLibro = objExcel.Workbooks.Add
        objHoja = objLibro.Worksheets(1)

        Dim x As Long
        Dim y As Long

        y = 1
        ' Row 1 holds fixed captions; the data starts at row 2 because y is incremented before
        ' each write.
        objHoja.Cells(y, 1) = "Deposito Nº"
        objHoja.Cells(y, 2) = "Nombre Deposito"
        objHoja.Cells(y, 3) = "Sucursal"
        objHoja.Cells(y, 4) = "Articulo"
        objHoja.Cells(y, 5) = "Descripcion"
        objHoja.Cells(y, 6) = "SERIE"
        objHoja.Cells(y, 7) = "Cantidad"

        ' Sorting the DefaultView by campo15 then campo1 groups the rows by the column exported
        ' under "Sucursal"; the loop reads the view, not the raw table, so this order is what
        ' reaches the sheet.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo15,campo1"

        For x = 0 To (dsEx.Tables("Detalle").DefaultView.Count - 1)

            y = y + 1

            ' The table and column names differ in case ("Detalle" against "detalle", "Campo"
            ' against "campo"); DataSet table and column lookups fall back to case-insensitive
            ' matching, so both spellings resolve.
            objHoja.Cells(y, 1) = dsEx.Tables("detalle").DefaultView(x).Item("Campo12")
            objHoja.Cells(y, 2) = dsEx.Tables("detalle").DefaultView(x).Item("Campo10")
            objHoja.Cells(y, 3) = dsEx.Tables("detalle").DefaultView(x).Item("Campo15")
            objHoja.Cells(y, 4) = dsEx.Tables("detalle").DefaultView(x).Item("Campo7")
            objHoja.Cells(y, 5) = dsEx.Tables("detalle").DefaultView(x).Item("Campo8")
            ' Text format "@" keeps serial values exactly as written, so leading zeros are not
            ' stripped by numeric conversion. It is reapplied to the whole column on each row.
            objHoja.Columns(6).NumberFormat = "@"
            objHoja.Cells(y, 6) = dsEx.Tables("detalle").DefaultView(x).Item("campo16")
            objHoja.Cells(y, 7) = dsEx.Tables("detalle").DefaultView(x).Item("Numero1")


        Next

        ' Excel is made visible before saving, and no Quit is called, so the saved workbook stays
        ' open for the user.
        objHoja.Application.Visible = True
        objHoja.SaveAs(fileName)

    End Sub

    ''' <summary>
    ''' Same pipeline as cmdMostrar_Click: validate, rebuild condicion and orden, then export
    ''' instead of displaying.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click

        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            InformeExcel()
        End If

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    ''' <summary>
    ''' Fecha3 ends the Enter chain: Enter moves to the Mostrar button, and '*' shows the control's
    ''' message.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then cmdMostrar.Focus()
        If keyascii = 42 Then Principal.Mensaje(Fecha3.Mensaje)
    End Sub

    ''' <summary>
    ''' Up returns to Fecha2, and Down wraps to TextBox9, the start of the chain.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown

        Select Case e.KeyCode

            Case Keys.Up : Fecha2.Focus() : e.Handled = True
            Case Keys.Down : TextBox9.Focus() : e.Handled = True

        End Select

    End Sub
End Class
End Namespace
