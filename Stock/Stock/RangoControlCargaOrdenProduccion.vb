' Runs a report filter form for production-order load control: the user enters from/to ranges for
' branch, voucher type, order number, supplier and order date, picks a currency, and presses
' Mostrar. Load styles the controls, clears the fields, sets the captions, and then applies the
' window state and gradient colours stored in an XML file beside the assembly; Closing writes them
' back to that file. Pressing '*' in a range box opens a lookup dialog, and leaving a box fills
' its description label. Mostrar runs Validaciones, then ArmarCondicion builds the SQL filter in
' condiciones, and then ControlCargaOrdenProduccion is called.
Imports System.Drawing.Drawing2D
Imports System.Xml

Namespace stock
Partial Public Class RangoControlCargaOrdenProduccion
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Private condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured by ColorChanged; the Closing handler writes them to the configuration
    ''' file, and Configuraciones turns them back into colours with Color.FromName.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Decimal count for the selected currency, set by DecimalMoneda: 0 when the currency's
    ''' DECIMALES column reads "0", otherwise the global import decimal count.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Both colour pickers share this handler; Refresh repaints the gradient at once, and the names
    ''' are kept so they can be saved when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGBrush As Brush = Nothing
        ' A failure to build the brush, such as for an empty client rectangle, is swallowed so
        ' painting just skips the gradient rather than throwing from the paint path.
        Try
            LGBrush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so the GDI+ handle is released even when
            ' FillRectangle fails.
            If LGBrush IsNot Nothing Then LGBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario in the XML file next to the executing
    ''' assembly and applies this form's three keys: window state ("1" means maximized, any other
    ''' value normal) and the two gradient colour names. Keys for other forms are ignored.
    ''' </summary>
    Sub Configuraciones()
        Dim a As System.Reflection.Assembly
        Dim fi As System.IO.FileInfo
        Dim rutaLocal As String
        Dim t_nombre As String
        a = System.Reflection.Assembly.GetExecutingAssembly
        'Obtiene la ruta local del ensamblado
        rutaLocal = a.Location
        t_nombre = rutaLocal
        'Obtiene  el nombre del ensamblado
        t_nombre = System.IO.Path.GetDirectoryName(rutaLocal)
        'Monta el archivo de configuración
        fi = New System.IO.FileInfo(t_nombre + "\ElriVo.xml")
        Dim root As New XmlDocument
        'Cargar el archivo en memoria
        root.Load(fi.FullName)
        'Procesar las tareas
        Dim nodo As XmlNode
        ' Root("configuration")("Usuario") returns Nothing when either element is missing, so the
        ' loop needs that section to exist in the file.
        For Each nodo In root("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Each key is tested on its own, so the three settings may appear in any order; a
                ' key that appears twice is applied twice and the last one wins.
                If nodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccion" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' LinearGradientBrush is sized from the client rectangle, so the form is repainted on every
    ''' resize to stretch the gradient to the new size.
    ''' </summary>
    Private Sub RangoControlCargaOrdenProduccion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reopens the same XML file, updates the value of this form's
    ''' three keys in place, and saves the whole document back. It only changes entries that already
    ''' exist and never adds missing keys.
    ''' </summary>
    Private Sub RangoControlCargaOrdenProduccion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly
        Dim fi As System.IO.FileInfo
        Dim rutaLocal As String
        Dim t_nombre As String
        a = System.Reflection.Assembly.GetExecutingAssembly
        'Obtiene la ruta local del ensamblado
        rutaLocal = a.Location
        t_nombre = rutaLocal
        'Obtiene  el nombre del ensamblado
        t_nombre = System.IO.Path.GetDirectoryName(rutaLocal)
        'Monta el archivo de configuración
        fi = New System.IO.FileInfo(t_nombre + "\ElriVo.xml")
        Dim root As New XmlDocument
        'Cargar el archivo en memoria
        root.Load(fi.FullName)
        'Procesar las tareas
        Dim nodo As XmlNode
        For Each nodo In root("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccion" Then
                    ' Any state other than Maximized, including Minimized, is stored as "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        root.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Hooks the Escape handler onto the form and its direct child controls, and restyles those
    ''' children by their runtime type name using the global sizes and colours. Controls nested
    ''' inside a GroupBox or panel are not visited, so they keep their design-time font and key
    ''' handling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Fun As New Funcion.Funcion
        Dim Tamano1, Tamano2, Tamano3, Tamano4 As Single
        ' Each global size is raised by a quarter point, for example 8 becomes 8.25, the usual
        ' WinForms default size.
        Tamano1 = (Principal.TAMANO1) + 0.25
        Tamano2 = (Principal.TAMANO2) + 0.25
        Tamano3 = (Principal.TAMANO3) + 0.25
        Tamano4 = (Principal.TAMANO4) + 0.25
        AddHandler elControl.KeyPress, AddressOf Me.Salir
        For Each ct As Control In elControl.Controls
            AddHandler ct.KeyPress, AddressOf Me.Salir
            ' Type names are compared as exact strings, so a control whose class name differs in
            ' spelling or case from these literals matches none of the branches and is left
            ' unchanged.
            If ct.GetType.Name = "TextBox" Or ct.GetType.Name = "RadioButton" Or ct.GetType.Name = "TxtConta" Or ct.GetType.Name = "ComboBox" Then
                ct.Font = New Font("Microsoft Sans Serif", Tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR1), Fun.ColorGreen(CONCOLOR1), Fun.ColorBlue(CONCOLOR1))
            End If
            If ct.GetType.Name = "Label" Or ct.GetType.Name = "GroupBox" Then
                ct.Font = New Font("Microsoft Sans Serif", Tamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR2), Fun.ColorGreen(CONCOLOR2), Fun.ColorBlue(CONCOLOR2))
            End If
            If ct.GetType.Name = "CheckBox" Then
                ct.Font = New Font("Microsoft Sans Serif", Tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR4), Fun.ColorGreen(CONCOLOR4), Fun.ColorBlue(CONCOLOR4))
            End If
            If ct.GetType.Name = "Button" Then
                ct.Font = New Font("Microsoft Sans Serif", Tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR3), Fun.ColorGreen(CONCOLOR3), Fun.ColorBlue(CONCOLOR3))
            End If
            If ct.GetType.Name = "TxtMoneda" Then
                ct.Font = New Font("Microsoft Sans Serif", Tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR3), Fun.ColorGreen(CONCOLOR3), Fun.ColorBlue(CONCOLOR3))
            End If
            If ct.GetType.Name = "Combobox" Then
                ct.Font = New Font("Microsoft Sans Serif", Tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ct.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR3), Fun.ColorGreen(CONCOLOR3), Fun.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shared KeyPress handler added by AsignarEventos; character 27 (Escape) closes the form from
    ''' any hooked control.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Shows a text in the auto-hiding, fading popup. The literal "0" means there is nothing to
    ''' report, so the Validated handlers can pass the lookup helpers' results straight in without
    ''' checking them first.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion to its starting state. The date boxes are refilled with today before
    ''' MonedaPredeterminada runs, because MonedaCotizacion looks up the exchange rate for the date
    ''' in TextBox16.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TxtMoneda1.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        TextBox15.Text = Now.ToShortDateString
        TextBox16.Text = Now.ToShortDateString
        CheckBox3.Checked = False
        ' Clearing the last lookup key keeps a later '*' lookup from reusing a code picked before
        ' the reset.
        campo_clave_tablas = 0
        fecha_ingreso = False
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions, button texts with Alt shortcuts, and tooltips at run time rather
    ''' than in the designer.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label4.Text = "Desde Tipo Comprobante"
        Label16.Text = "Hasta Tipo Comprobante"
        Label6.Text = "Desde Nro Comprobante"
        Label17.Text = "Hasta Nro Comprobante"
        Label3.Text = "Desde Proveedor"
        Label2.Text = "Hasta Proveedor"
        Label8.Text = "Desde Fecha"
        Label24.Text = "Hasta Fecha"
        Label10.Text = "Moneda"
        Label11.Text = "Cotización"
        CheckBox3.Text = "TODOS"

        'mostrar
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        'Tool
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Order matters: controls are styled first, then Limpiar loads the default currency and rate,
    ''' Texto sets captions, and Configuraciones last applies the saved window state and colours.
    ''' </summary>
    Private Sub RangoControlCargaOrdenProduccion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Opens the BuscarCodigo lookup dialog for a table. The table and column names are handed over
    ''' through the shared CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus variables set
    ''' just before ShowDialog. On OK the chosen internal code is stored in campo_clave_tablas.
    ''' </summary>
    Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim f As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' Reset first so a cancelled dialog leaves the key at zero instead of the previous pick;
        ' the callers then bind to whatever lookup that key yields.
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        f.Text = nombre_tabla
        f.ShowDialog()
        If f.DialogResult = DialogResult.OK Then
            ' ResultadoBusqueda is read only after an OK result; the dialog is disposed either way
            ' because ShowDialog does not dispose a modal form.
            Dim resultadobusqueda As parametros = f.ResultadoBusqueda
            campo_clave_tablas = resultadobusqueda.CodBuscar
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next box in the chain 1, 2, 7, 8, 11, 12, 3, 4, 15, 16, 5,
    ''' TxtMoneda1, Mostrar. '*' (42) opens the branch lookup and then fills this box and Label18
    ''' from the chosen branch code.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Earlier bindings are cleared before the new one is added, since a TextBox may hold
            ' only one binding for the Text property and a second Add would throw.
            TextBox1.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' The box shows the NUMCODIGO column of the row DsRecorrerTabla returns for the picked
            ' internal code, which is the visible number the range filters compare against.
            TextBox1.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' The description helper returns "0" when no row matches, for example after a
            ' cancelled lookup, so the label is blanked instead of showing a zero.
            If Label18.Text = "0" Then Label18.Text = ""
            ' Marking the key handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox1 for the "to" branch, with its description in Label30; Enter moves to the
    ''' voucher type range.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then Label30.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Supplier "from" box: the description column is an SQL expression joining trimmed surname and
    ''' first name, so the label shows a full name.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            TextBox3.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            Label9.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label9.Text = "0" Then Label9.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Supplier "to" box; Enter moves on to the date range, and the description goes to Label5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            TextBox4.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            Label5.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label5.Text = "0" Then Label5.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency box: unlike the range boxes it keeps the internal currency code in Tag and the
    ''' visible number in Text. The decimals and exchange rate are refreshed later, when the box is
    ''' validated.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 42 Then
            Dim FRMBusqueda As New BuscarCodigo
            Dim funcionBusqueda As New Funcion.Funcion
            CodigoBus = "CODMONEDA"
            NumCodigoBus = "NUMMONEDA"
            DescripcionBus = "DESMONEDA"
            NombretablaBus = "MONEDA"
            FRMBusqueda.Text = "Moneda"
            FRMBusqueda.ShowDialog()
            If FRMBusqueda.DialogResult = DialogResult.OK Then
                Dim resultadobusqueda As parametros = FRMBusqueda.ResultadoBusqueda
                TextBox5.Tag = resultadobusqueda.CodBuscar
                ' The visible currency number is fetched by the chosen code, so Text and Tag
                ' always come from the same lookup result.
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CStr(TextBox5.Tag), EmpCodigo)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(TextBox5.Tag), EmpCodigo)
            End If
            FRMBusqueda.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type "from" box; same lookup pattern against TIPOCOMPROBANTE, with the description
    ''' shown in Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox7.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then Label21.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type "to" box; Enter continues to the order number range, and the description goes
    ''' to Label33.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox8.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then Label33.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Order number "from" box. The lookup passes a SQL Server CONVERT with style 103 (dd/mm/yyyy)
    ''' in place of a plain column, so the dialog shows each order's date in that form. No
    ''' description label is filled here.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("ORDENPRODUCCIONCABECERA", "NUMEROOP", "CODORDENPRODUCCION", "CONVERT(VARCHAR(10), FECHAOP, 103)", 1)
            TextBox11.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMEROOP", "ORDENPRODUCCIONCABECERA", "CODORDENPRODUCCION", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Order number "to" box; Enter jumps to the supplier range, continuing the chain.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ABMTabla As DataSet = New DataSet
            Buscar_tabla("ORDENPRODUCCIONCABECERA", "NUMEROOP", "CODORDENPRODUCCION", "CONVERT(VARCHAR(10), FECHAOP, 103)", 1)
            TextBox12.DataBindings.Clear()
            ABMTabla.Dispose()
            ABMTabla.Clear()
            ABMTabla = sentFuncion.DsRecorrerTabla("NUMEROOP", "ORDENPRODUCCIONCABECERA", "CODORDENPRODUCCION", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", ABMTabla, "Table.NUMCODIGO"))
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date "from" box: only digits, '/', '*', backspace, Enter and space get through. Any other
    ''' key has KeyAscii zeroed and is swallowed by the check at the end.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Filtrar As Object
        Filtrar = "/0123456789*" + Chr(8) + ChrW(13) + " "
        ' Chr(KeyAscii) rebuilds the pressed character, so InStr returns 0 exactly when it is not
        ' one of the allowed characters.
        If InStr(CStr(Filtrar), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii >= 48 And KeyAscii <= 57 Then
                ' The slash is appended before the pressed character is inserted, so typing
                ' 01012024 yields 01/01/2024 within the 10-character limit.
                If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then
                    TextBox15.AppendText("/")
                End If
            End If

            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
            ' '*' loads today's date and is then zeroed so the asterisk is not inserted after the
            ' new text.
            If KeyAscii = 42 Then
                TextBox15.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha desde")
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date "to" box with the same filter and slash insertion as TextBox15; Enter moves to the
    ''' currency box and '*' loads today.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Filtrar As Object
        Filtrar = "/0123456789*" + Chr(8) + ChrW(13) + " "
        If InStr(CStr(Filtrar), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then
                    TextBox16.AppendText("/")
                End If
            End If
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                TextBox16.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha hasta")
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Exchange rate box: Enter goes to the Mostrar button, the last stop in the keyboard chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the same chain as Enter: Up goes to the previous box and Down to the next.
    ''' Up from the first box goes to TextBox16.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the rate box wraps round to the first branch box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The filter is rebuilt only after every range and date check passes, so
    ''' ControlCargaOrdenProduccion runs with a condiciones that matches the current, validated
    ''' fields.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ControlCargaOrdenProduccion()
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a typed value stays inside its SQL string literal; for example
    ''' O'Brien becomes O''Brien.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condiciones from scratch. For each from/to pair: both filled gives &gt;= and &lt;=,
    ''' only "from" gives &gt;=, only "to" gives &lt;=, and both empty adds nothing. Each fragment
    ''' starts with "AND " and ends with a space so it can be appended after an existing WHERE
    ''' clause. For example branch 1 to 5 yields "AND S.NUMSUCURSAL &gt;= '1' AND S.NUMSUCURSAL
    ''' &lt;= '5' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If Not CheckBox3.Checked Then

            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length = 0 Then
            Else
                If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                    ' The aliases S, T, OP and P must match the table aliases of the query that
                    ' this text is appended to.
                    condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox1.Text.Trim) & "'" & " AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox2.Text.Trim) & "' "
                End If
                If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                    condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox1.Text.Trim) & "' "
                End If
                If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox2.Text.Trim) & "' "
            End If

            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length = 0 Then
            Else
                If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                    condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SqlTexto(TextBox7.Text.Trim) & "'" & " AND T.NUMTIPOCOMPRO <= '" & SqlTexto(TextBox8.Text.Trim) & "' "
                End If
                If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                    condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SqlTexto(TextBox7.Text.Trim) & "' "
                End If
                If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & SqlTexto(TextBox8.Text.Trim) & "' "
            End If

            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length = 0 Then
            Else
                If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                    condiciones = condiciones & "AND OP.NUMEROOP >= '" & SqlTexto(TextBox11.Text.Trim) & "'" & " AND OP.NUMEROOP <= '" & SqlTexto(TextBox12.Text.Trim) & "' "
                End If
                If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                    condiciones = condiciones & "AND OP.NUMEROOP >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
                End If
                If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND OP.NUMEROOP <= '" & SqlTexto(TextBox12.Text.Trim) & "' "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            Else
                If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                    condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox3.Text.Trim) & "'" & " AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox4.Text.Trim) & "' "
                End If
                If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                    condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox3.Text.Trim) & "' "
                End If
                If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox4.Text.Trim) & "' "
            End If

            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length = 0 Then
            Else
                If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                    ' BETWEEN includes both ends, so orders dated on the "from" or the "to" day
                    ' are kept.
                    condiciones = condiciones & "AND OP.FECHAOP BETWEEN CAST('" & SqlTexto(TextBox15.Text.Trim) & "' AS DATETIME) AND CAST('" & SqlTexto(TextBox16.Text.Trim) & "' AS DATETIME) "
                End If
                If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                    condiciones = condiciones & "AND OP.FECHAOP >= CAST('" & SqlTexto(TextBox15.Text.Trim) & "'AS DATETIME) "
                End If
                If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND OP.FECHAOP <= CAST('" & SqlTexto(TextBox16.Text.Trim) & "' AS DATETIME) "
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks each from/to pair in form order and stops at the first failure, showing a popup and
    ''' focusing the box to correct before returning False. A pair with one or both boxes empty
    ''' passes the range test.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length = 0 Then
        Else
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                ' Branch, voucher type and order number ranges are compared with Val, as
                ' suppliers are below, so a from of "9" with a to of "10" passes.
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length = 0 Then
        Else
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length = 0 Then
        Else
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                If Val(TextBox11.Text) > Val(TextBox12.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox12.Focus()
                    Return False
                End If
            End If
        End If
        ''PROVEEDOR
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
        Else
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length = 0 Then
        Else
            If TextBox15.Text.Trim() <> "" Then
                Try
                    ' Round-tripping through CDate both rejects an unparsable date and rewrites
                    ' the text in the current culture's short date format before it is used in the
                    ' filter.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox16.Text.Trim() <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' Equal dates pass; only a "to" strictly before the "from" is rejected.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' On leaving the box, descripcion_rango fills Label18 from the typed branch number and returns
    ''' a message, and validacion_rango_informe checks the pair; Mensaje shows only results other
    ''' than "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label9, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    ''' <summary>
    ''' Blank currency falls back to the default one. Otherwise Tag gets the internal code for the
    ''' typed number before MonedaCotizacion runs, because the rate lookup reads Tag.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim = "" Then
            MonedaPredeterminada()
        Else
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", CStr(TextBox5.Text), EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", CStr(TextBox5.Text), EmpCodigo)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    ''' <summary>
    ''' A new Label that is never added to the form receives the order description, so only the
    ''' returned message is used.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim Campo As New Label
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Campo, "NUMEROOP", "ORDENPRODUCCIONCABECERA", "CONVERT(VARCHAR(10), FECHAOP, 103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim Campo As New Label
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Campo, "NUMEROOP", "ORDENPRODUCCIONCABECERA", "CONVERT(VARCHAR(10), FECHAOP, 103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Normalises the "from" date and warns if it is later than a filled "to" date. Focus is sent
    ''' back to the box, but the value is kept.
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
    ''' Same checks for the "to" date; a blank "to" is refilled with today, while a blank "from" is
    ''' left empty.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If (TextBox15.Text.Trim.Length <> 0) Then
                    If (CDate(TextBox15.Text) > CDate(TextBox16.Text)) Then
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
    ''' Binds the currency box and Label7 to the default currency row returned by Predeterminado,
    ''' which is picked using the PRIORIDAD column. Tag is bound to the internal code so the decimal
    ''' and rate lookups that follow can use it.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim DsMoneda As DataSet = New DataSet
            DsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox5.DataBindings.Clear()
            Label7.DataBindings.Clear()
            Label7.DataBindings.Add(New Binding("Text", DsMoneda, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", DsMoneda, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", DsMoneda, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox5.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the purchase rate (Cotizacion1Compra) for the selected currency code on the "to"
    ''' date in TextBox16. The value is shown in TxtMoneda1 and passed to TextoSQL.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim DS1 As DataSet = New DataSet
            DS1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies the current row's value into Text; clearing it right away
            ' keeps that text but detaches the box, so later edits do not write back into DS1.
            TxtMoneda1.DataBindings.Add(New Binding("Text", DS1, "Table.Cotizacion1Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' Unlike MonedaPredeterminada, failures here are shown in full in a message box.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox16.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two decimal counts: the rate box follows the company-wide setting from
    ''' DecimalPrincipal, and canDecimales follows the selected currency's own DECIMALES column,
    ''' looked up by the number typed in TextBox5.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", CStr(Me.TextBox5.Text), Principal.EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
End Class
End Namespace
