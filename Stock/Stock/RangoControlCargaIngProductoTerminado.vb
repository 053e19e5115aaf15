' Collects report criteria for the ControlCargaIngProdTerminado report: branch, voucher type,
' production order, supplier and date ranges, plus a currency and its exchange rate. On load the
' form styles its controls, clears the criteria, loads the default currency and its quote, sets
' captions, and applies window state and gradient colors saved in ElriVo.xml. The Closing handler
' writes those settings back. In each criteria box, Enter and the arrow keys move focus in a fixed
' order, '*' opens a lookup, and Validated fills descriptions and checks the range pair. Mostrar
' runs Validaciones, then ArmarCondicion to build the condiciones SQL fragment, then
' ControlCargaIngProdTerminado.
Imports System.Data.SqlClient
Imports System.ComponentModel
Namespace stock
Partial Public Class RangoControlCargaIngProductoTerminado
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Table lookups, descriptions, range messages, the default currency, decimals and the exchange
    ''' quote are all fetched through this one instance.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Holds the code picked in the last BuscarCodigo lookup. Buscar_tabla sets it to 0 before
    ''' showing the dialog, so a cancelled lookup leaves 0, and the DsRecorrerTabla and
    ''' Descripcion_Tabla calls that follow run with 0.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema
    Dim ds, DsMover As New DataSet
    ''' <summary>
    ''' Color names captured by ColorChanged and written into ElriVo.xml by the Closing handler.
    ''' They change only when one of the two color pickers raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Set by DecimalMoneda to 0 or CANDECIMALESIMPORTE, depending on the DECIMALES value of the
    ''' chosen currency.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Both pickers share this handler. Refresh repaints through OnPaintBackground with the new
    ''' colors, and both names are captured every time, so a change to one picker also stores the
    ''' current name of the other.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient, running from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, in place of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linearBrush As Brush

        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimized. The empty Catch then leaves the background unpainted instead of failing
        ' the paint.
        Try

            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)

        Catch
        Finally

            ' linearBrush is still Nothing if the constructor threw, hence the check. A new brush
            ' is created on every paint, so each one is disposed here.
            If Not (linearBrush Is Nothing) Then
                linearBrush.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs last in Load, so the saved window state and colors override whatever the designer and
    ''' the earlier load steps set.
    ''' </summary>
    Sub Configuraciones()

        ' Settings come from ElriVo.xml beside the running assembly. The file and its
        ' configuration/Usuario node must exist, or loading the form throws.
        Dim Archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ArchivoRuta As String = Archivo.Location
        Dim ruta As String = ArchivoRuta
        ruta = System.IO.Path.GetDirectoryName(ArchivoRuta)
        Dim oApp As New IO.FileInfo(ruta & "\ElriVo.xml")
        Dim row As New System.Xml.XmlDocument
        row.Load(oApp.FullName)
        ' Only the "add" children of Usuario are examined. GetNamedItem returns Nothing when an
        ' attribute is absent, so an add element without a key or value attribute makes .Value
        ' throw.
        For Each rowconfig As System.Xml.XmlNode In row("configuration")("Usuario")
            If rowconfig.Name = "add" Then
                If rowconfig.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccion" Then
                    ' Only the exact text "1" maximizes. Any other value, including "0" or empty
                    ' text, gives a normal window.
                    If rowconfig.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If rowconfig.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor1" Then
                    ' AColor turns the stored text back into a Color. The Closing handler stores
                    ' Color.Name, so the file holds whatever form Color.Name produces.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(rowconfig.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If rowconfig.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(rowconfig.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refresh invalidates the whole form, so the gradient, which is computed from ClientRectangle,
    ''' is redrawn at the new size instead of only over the newly exposed strips.
    ''' </summary>
    Private Sub RangoControlCargaOrdenProduccion_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Rewrites the same three keys that Configuraciones reads. Only add entries already in the
    ''' file are updated; a missing key is not created, and Save overwrites the whole file.
    ''' </summary>
    Private Sub RangoControlCargaOrdenProduccion_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' graba el estado de la ventana y los colores
        Dim Archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ArchivoRuta As String = Archivo.Location
        Dim ruta As String = ArchivoRuta
        ruta = System.IO.Path.GetDirectoryName(ArchivoRuta)
        Dim oApp As New IO.FileInfo(ruta & "\ElriVo.xml")
        Dim row As New System.Xml.XmlDocument
        row.Load(oApp.FullName)
        For Each rowconfig As System.Xml.XmlNode In row("configuration")("Usuario")
            If rowconfig.Name = "add" Then

                If rowconfig.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccion" Then
                    ' A minimized window is saved as "0", so it reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        rowconfig.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        rowconfig.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If rowconfig.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor1" Then
                    ' Writes whatever ColorChanged last captured into Color1 and Color2.
                    rowconfig.Attributes.GetNamedItem("value").Value = Color1
                End If
                If rowconfig.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenProduccionColor2" Then
                    rowconfig.Attributes.GetNamedItem("value").Value = Color2
                End If


            End If
        Next

        row.Save(oApp.FullName)

    End Sub
    ''' <summary>
    ''' Sets the font, text color and Escape handling on elControl and on its direct children only;
    ''' controls nested inside a container are not visited. Types are matched by their exact
    ''' GetType.Name, so a control whose class name is not listed keeps its designer font and color.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim fun As New Funcion.Funcion
        ' Each size is the matching global TAMANO value plus 0.25 points; for example, a TAMANO1
        ' of 8 gives 8.25-point text.
        Dim tamañotextos As Single = TAMANO1 + 0.25
        Dim tamañolabel As Single = TAMANO2 + 0.25
        Dim tamañobotones As Single = TAMANO3 + 0.25
        Dim tamañosubtitulos As Single = TAMANO4 + 0.25

        ' Salir is added alongside any KeyPress handler declared with Handles, so Escape closes
        ' the form from any direct child, whichever field has focus.
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamañotextos, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The text color is rebuilt from the red, green and blue components that the
                ' Funcion helper extracts from CONCOLOR1.
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR1), fun.ColorGreen(CONCOLOR1), fun.ColorBlue(CONCOLOR1))
            ElseIf ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamañolabel, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR2), fun.ColorGreen(CONCOLOR2), fun.ColorBlue(CONCOLOR2))
            ElseIf ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamañotextos, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Check boxes take the text-box size but use CONCOLOR4 for their color.
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR4), fun.ColorGreen(CONCOLOR4), fun.ColorBlue(CONCOLOR4))
            ElseIf ctl.GetType.Name = "Button" Then
                ' Buttons and TxtMoneda controls share the TAMANO3-based size and CONCOLOR3.
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamañobotones, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            ElseIf ctl.GetType.Name = "TxtMoneda" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamañobotones, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            ElseIf ctl.GetType.Name = "Combobox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamañobotones, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        ' Close raises the Closing handler, so leaving with Escape still saves the window state
        ' and colors.
        If Tecla = 27 Then Me.Close() 'ESCAPE
    End Sub

    ''' <summary>
    ''' "0" is the value the sentFuncion range helpers use to mean there is nothing to report, so
    ''' the Validated handlers can pass their results straight in. Each call replaces the popup text
    ''' shown before.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Resets every criterion. The date boxes are cleared and then filled with today, so the
    ''' default range covers only today. MonedaPredeterminada runs after that because the quote it
    ''' loads depends on the date in TextBox16.
    ''' </summary>
    Public Sub Limpiar()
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
        ' Resets the lookup code so that a stale code from an earlier lookup is not reused.
        campo_clave_tablas = 0
        fecha_ingreso = False
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the visible captions and tooltips. The ampersands make Alt+M and Alt+L trigger Mostrar
    ''' and Limpiar.
    ''' </summary>
    Public Sub Texto()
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
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' AsignarEventos comes first so the fonts and Escape handling apply before anything else.
    ''' Limpiar queries the default currency and quote during load, and Configuraciones runs last so
    ''' the saved settings win.
    ''' </summary>
    Private Sub RangoControlCargaOrdenProduccion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Fills CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus with the table and column
    ''' names, titles the dialog with the table name, and shows it modally. Only on OK does
    ''' campo_clave_tablas receive Resultado.CodBuscar. The dialog is disposed explicitly because a
    ''' form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Public Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim fbusq As New BuscarCodigo
        Dim fun As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        fbusq.Text = nombre_tabla
        fbusq.ShowDialog()
        If fbusq.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim Resultado As New parametros
            Resultado = fbusq.ResultadoBusqueda
            campo_clave_tablas = Resultado.CodBuscar
        End If
        fbusq.Dispose()
    End Sub

    ''' <summary>
    ''' The lookup boxes share one pattern. Enter moves focus to the next field, which also fires
    ''' this box's Validated handler. '*' opens the lookup and then marks the key handled, so the
    ''' asterisk itself is never typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox2.Focus()
        End If

        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' The old Text binding has to be cleared first, because adding a second binding for
            ' the same property throws. The new binding shows the NUMCODIGO column of the row that
            ' DsRecorrerTabla returns for the chosen code.
            TextBox1.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A description of "0" means no match was found, so the label is blanked instead of
            ' showing a zero.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        ' A null key character is swallowed so that it never reaches the text.
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper branch bound. It follows the TextBox1 pattern, writes its description to Label30 and
    ''' sends Enter to TextBox7.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox7.Focus()
        End If

        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower supplier bound. The description column passed in is an SQL expression that joins the
    ''' trimmed surname and first name with a space.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox4.Focus()
        End If

        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            TextBox3.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            Label9.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label9.Text = "0" Then
                Label9.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper supplier bound. It writes its description to Label5, and Enter moves on to the
    ''' date-from box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox15.Focus()
        End If

        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", 2)
            TextBox4.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            Label5.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", campo_clave_tablas, EmpCodigo)
            If Label5.Text = "0" Then
                Label5.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The currency box works differently from the other lookup boxes. Nothing is bound: CODMONEDA
    ''' goes into Tag, NUMMONEDA is written into Text, and the description goes to Label7. Decimals
    ''' and the quote are refreshed only when TextBox5_Validated runs, on leaving the box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TxtMoneda1.Focus()
        End If

        If Tecla = 42 Then 'ASTERISCO

            Dim fbusq As New BuscarCodigo
            Dim fun As New Funcion.Funcion
            CodigoBus = "CODMONEDA"
            NumCodigoBus = "NUMMONEDA"
            DescripcionBus = "DESMONEDA"
            NombretablaBus = "MONEDA"
            fbusq.Text = "Moneda"
            fbusq.ShowDialog()
            If fbusq.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim Resultado As New parametros
                Resultado = fbusq.ResultadoBusqueda
                ' Tag carries the currency code that MonedaCotizacion passes to Moneda_Cotizacion.
                ' A cancelled dialog leaves Tag, Text and Label7 unchanged.
                TextBox5.Tag = Resultado.CodBuscar
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo)
            End If
            fbusq.Dispose()
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower voucher type bound. Its description goes to Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short


        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox8.Focus()
        End If

        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox7.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper voucher type bound. Its description goes to Label33, and Enter moves to the first
    ''' production order box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short


        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox11.Focus()
        End If
        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox8.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Production order lower bound. The lookup shows NUMEROOP as the description and the order
    ''' date, converted with SQL Server style 103 (dd/mm/yyyy), as the number column. No description
    ''' label is filled for this pair.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Tecla As Short


        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox12.Focus()
        End If
        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("ORDENPRODUCCIONCABECERA", "NUMEROOP", "CODORDENPRODUCCION", "CONVERT(VARCHAR(10), FECHAOP, 103)", 1)
            TextBox11.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMEROOP", "ORDENPRODUCCIONCABECERA", "CODORDENPRODUCCION", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Production order upper bound. Enter moves on to the supplier range.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short


        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox3.Focus()
        End If
        If Tecla = 42 Then 'ASTERISCO
            Dim dstabla As New DataSet
            Buscar_tabla("ORDENPRODUCCIONCABECERA", "NUMEROOP", "CODORDENPRODUCCION", "CONVERT(VARCHAR(10), FECHAOP, 103)", 1)
            TextBox12.DataBindings.Clear()
            dstabla.Dispose()
            dstabla.Clear()
            dstabla = sentFuncion.DsRecorrerTabla("NUMEROOP", "ORDENPRODUCCIONCABECERA", "CODORDENPRODUCCION", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMCODIGO"))
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date-from box. Only slash, digits, asterisk, backspace, Enter and space are accepted; any
    ''' other key is set to 0 and swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Tecla As Short
        Dim Letras As Object

        Tecla = Asc(e.KeyChar)
        Letras = "/0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(Letras, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' A slash is appended when a digit is typed while the text is 2 or 5 characters long;
            ' the digit then lands after the slash. For example, typing digits a, b and c gives
            ' "ab/c", and continuing gives "ab/cd/e".
            If Tecla >= 48 And Tecla <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then TextBox15.AppendText("/")
            If Tecla = 13 Then
                TextBox16.Focus()
            End If
            If Tecla = 42 Then 'ASTERISCO
                TextBox15.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha desde")
                ' Setting Tecla to 0 swallows the asterisk, so only today's date remains in the
                ' box.
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date-to box. It uses the same character filter and slash insertion as TextBox15, and Enter
    ''' moves to the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Tecla As Short
        Dim Letras As Object

        Tecla = Asc(e.KeyChar)
        Letras = "/0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(Letras, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla >= 48 And Tecla <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then TextBox16.AppendText("/")
            If Tecla = 13 Then
                TextBox5.Focus()
            End If
            If Tecla = 42 Then 'ASTERISCO
                TextBox16.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha hasta")
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            ' Enter on the quote moves focus to Mostrar instead of clicking it.
            cmdMostrar.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down walk the same order that Enter follows: 1, 2, 7, 8, 11, 12, 3, 4, 15, 16, 5,
    ''' then TxtMoneda1. Up from this first field jumps to TextBox16.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select

    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select

    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select

    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select

    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                ' Down from the last field wraps around to the first branch box.
                TextBox1.Focus()
        End Select

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones must run first. It rewrites the date boxes in a form that CDate can parse and
    ''' stops on a bad date, so ArmarCondicion never parses invalid text. If any check fails,
    ''' nothing is built or shown.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ControlCargaIngProdTerminado()
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so that the value stays inside the SQL string literal; for
    ''' example, a'b becomes a''b.
    ''' </summary>
    Private Function ValorSQL(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each fragment begins with AND and ends with a space, so fragments join directly and the
    ''' result has to follow an existing predicate. For every pair, both bounds filled give a closed
    ''' range, one bound gives an open one, and none adds nothing.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                ' For example, TextBox1 = 3 with TextBox2 blank yields "AND S.NUMSUCURSAL >= '3'
                ' ", the branch through the open lower-bound case below.
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & ValorSQL(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & ValorSQL(TextBox2.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & ValorSQL(TextBox1.Text.Trim) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & ValorSQL(TextBox2.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & ValorSQL(TextBox7.Text.Trim) & "' AND T.NUMTIPOCOMPRO <= '" & ValorSQL(TextBox8.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & ValorSQL(TextBox7.Text.Trim) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & ValorSQL(TextBox8.Text.Trim) & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                ' The production order bounds are compared against OP.NUMCOMPROBANTE and sent as
                ' quoted text.
                condiciones = condiciones & "AND OP.NUMCOMPROBANTE >= '" & ValorSQL(TextBox11.Text.Trim) & "' AND OP.NUMCOMPROBANTE <= '" & ValorSQL(TextBox12.Text.Trim) & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND OP.NUMCOMPROBANTE >= '" & ValorSQL(TextBox11.Text.Trim) & "' "
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND OP.NUMCOMPROBANTE <= '" & ValorSQL(TextBox12.Text.Trim) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & ValorSQL(TextBox3.Text.Trim) & "' AND P.NUMPROVEEDOR <= '" & ValorSQL(TextBox4.Text.Trim) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & ValorSQL(TextBox3.Text.Trim) & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.NUMPROVEEDOR <= '" & ValorSQL(TextBox4.Text.Trim) & "' "
            End If
            ' By this point Validaciones has rewritten the dates through CDate in the local short
            ' date format; they are sent as yyyyMMdd. BETWEEN includes both ends.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' The unseparated yyyyMMdd form is read the same way by SQL Server whatever its
                ' language or date-format settings, unlike the local short format shown in the
                ' boxes.
                condiciones = condiciones & "AND OP.FECHACOMPROBANTE BETWEEN CAST('" & CDate(TextBox15.Text.Trim).ToString("yyyyMMdd") & "' AS DATETIME) AND CAST('" & CDate(TextBox16.Text.Trim).ToString("yyyyMMdd") & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND OP.FECHACOMPROBANTE >= CAST('" & CDate(TextBox15.Text.Trim).ToString("yyyyMMdd") & "'AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND OP.FECHACOMPROBANTE <= CAST('" & CDate(TextBox16.Text.Trim).ToString("yyyyMMdd") & "' AS DATETIME) "
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks each range in order and stops at the first problem: it shows a message, focuses the
    ''' offending box and returns False. A range is checked only when both of its bounds are filled,
    ''' and equal bounds pass.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Branch, voucher type and order bounds go through Val and compare as numbers, as
            ' supplier bounds below do, so "9" to "10" passes.
            If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If Val(TextBox11.Text) > Val(TextBox12.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    ' Assigning the CDate result to Text turns it back into a string in the
                    ' current culture's format, which normalizes what the user typed before
                    ' ArmarCondicion reads it.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox16.Text.Trim <> "" Then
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
                ' Equal dates pass; only a to-date earlier than the from-date is rejected.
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
    ''' descripcion_rango fills the label for the typed number and returns a message, and
    ''' validacion_rango_informe checks the pair. Either one returning "0" shows nothing. Both boxes
    ''' of a pair re-run the pair check, so editing either bound re-checks the range.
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
    ''' A blank currency reverts to the default currency. Otherwise the code is looked up by number
    ''' into Tag before DecimalMoneda and MonedaCotizacion run, because the quote query reads Tag.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If TextBox5.Text.Trim = "" Then
            MonedaPredeterminada()
        Else
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo)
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
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' The label is never added to the form, so the order-date description that
        ' descripcion_rango writes is discarded and only the returned message is used.
        Dim labeltemporal As New Label
        Mensaje(sentFuncion.descripcion_rango(TextBox11, labeltemporal, "NUMEROOP", "ORDENPRODUCCIONCABECERA", "CONVERT(VARCHAR(10), FECHAOP, 103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim labeltemporal As New Label
        Mensaje(sentFuncion.descripcion_rango(TextBox12, labeltemporal, "NUMEROOP", "ORDENPRODUCCIONCABECERA", "CONVERT(VARCHAR(10), FECHAOP, 103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    ''' <summary>
    ''' Unlike Validaciones, this only warns and refocuses the box; it does not block the move.
    ''' Parsing and normalizing on exit mean that the later CDate calls see a known format.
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
    ''' A blank to-date becomes today. The quote is reloaded whenever this box is left, before the
    ''' order check, because the quote is looked up for this date.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated

        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                MonedaCotizacion()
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
            MonedaCotizacion()
        End If

    End Sub
    ''' <summary>
    ''' Binds Label7 and TextBox5 to the currency that Predeterminado returns from the PRIORIDAD
    ''' column. The Tag binding must exist before DecimalMoneda and MonedaCotizacion run, since they
    ''' read TextBox5.Text and Tag.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dstabla As New DataSet
            dstabla = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Both boxes are cleared first so that repeated calls from Limpiar and
            ' TextBox5_Validated do not add a second binding for the same property, which would
            ' throw.
            TextBox5.DataBindings.Clear()
            Label7.DataBindings.Clear()
            Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dstabla, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()


        Catch
        Finally
            ' Errors in the block above are swallowed; an empty currency box afterwards is the
            ' only sign the user gets.
            If TextBox5.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Loads the exchange quote for the currency code in TextBox5.Tag on the date in TextBox16 and
    ''' puts its Cotizacion1Compra value into TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dstabla As New DataSet
            dstabla = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstabla, "Table.Cotizacion1Compra"))
            ' The binding is added and removed at once, so TxtMoneda1 keeps the value the binding
            ' wrote but is no longer tied to dstabla and can be edited freely.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch ex As Exception
            ' Unlike MonedaPredeterminada, a failure here shows the full exception text.
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error, so an empty quote always produces a warning that names the
            ' date used.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Two separate settings are made. TxtMoneda1 uses 0 decimals unless DecimalPrincipal is true,
    ''' and canDecimales follows the chosen currency's DECIMALES description, where "0" gives 0 and
    ''' any other value gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = "0"
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
End Class
End Namespace
