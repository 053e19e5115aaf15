' Collects from/to ranges for branch, quote number, salesperson, customer, product barcode,
' currency and dates, plus a report currency and its exchange rate, and opens a report built from
' the quotes in those ranges. Load styles the controls, hooks Escape to close, clears and refills
' the fields and combos, sets the captions, applies the window state and gradient colours saved in
' ElriVo.xml, and then looks up the currency's decimals and rate. In each range box, "*" opens a
' search dialog through buscar_tabla, which leaves the chosen key in the shared
' campo_clave_tablas; Enter and the arrow keys move along one fixed field order. Validated
' handlers fetch descriptions and check each pair. Mostrar turns the boxes into a SQL condition
' string, and Closing writes the window state and colours back to the XML file.
Namespace stock
Partial Public Class RangoMovimientoProductosPresupuestos
    Inherits System.Windows.Forms.Form

    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper for lookups, condition building and range checks; AsignarEventos and
    ''' buscar_tabla create their own local instances instead.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private condiciones As String = ""
    Private orden As String = ""

    ''' <summary>
    ''' Raw DECIMALES value of the currency whose code is in ComboBox2.Tag, set by DecimalMoneda.
    ''' </summary>
    Private decimales As Integer
    ''' <summary>
    ''' 0 when decimales is 0, otherwise CANDECIMALESIMPORTE; see DecimalMoneda.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' Although typed String, it holds the numeric key returned by the search dialog. buscar_tabla
    ''' resets it to 0 before each search, so a value of 0 afterwards tells the KeyPress handlers
    ''' that nothing was chosen.
    ''' </summary>
    Private campo_clave_tablas As String
    Private ann As New Funcion.Sistema()
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Reader used only by cargarcombobox2, which closes it after the loop.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to ElriVo.xml on close; only ColorChanged
    ''' assigns Color1 and Color2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private mostrar As Boolean = True

    ''' <summary>
    ''' Runs when either gradient picker changes: repaints the form with the new colours and keeps
    ''' their names for the Closing handler.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known-colour name when there is one, otherwise the ARGB value in
        ' hex; Funcion.AColor reads this text back on load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. Any exception while painting is swallowed, so a
    ''' failed paint leaves the background unpainted and does not abort drawing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush

        Try
            brush = _
                New Drawing2D.LinearGradientBrush( _
                    Me.ClientRectangle, _
                    TopLeftColor.Color, _
                    BottomRightColor.Color, _
                    Drawing2D.LinearGradientMode.ForwardDiagonal _
                    )
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch

        Finally
            ' brush stays Nothing when the constructor throws, for example when
            ' LinearGradientBrush is given a zero-size client rectangle while the form is
            ' minimised.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' A full Refresh on resize redraws the gradient over the whole new client area, not just the
    ''' newly exposed strip, so the diagonal stays continuous.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Each configuration/Usuario
    ''' "add" node holds a key/value pair. XmlDocument.Load throws if the file is missing. A key
    ''' that is absent leaves the window state or colour unchanged.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asss = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaa As String = asss.Location
        Dim rr As String
        rr = rutaa

        rr = System.IO.Path.GetDirectoryName(rutaa)
        Dim fi3 As System.IO.FileInfo
        fi3 = New System.IO.FileInfo(rr + "\ElriVo.xml")
        Dim xmld3 As System.Xml.XmlDocument
        xmld3 = New System.Xml.XmlDocument
        xmld3.Load(fi3.FullName)
        Dim xmln3 As System.Xml.XmlNode
        ' Indexing by element name throws if "configuration" or its "Usuario" child is missing.
        ' Child nodes that are not "add" elements, such as XML comments, are skipped.
        For Each xmln3 In xmld3("configuration")("Usuario")
            If xmln3.Name = "add" Then
                ' GetNamedItem returns Nothing when a node lacks the "key" attribute, so such a
                ' node makes the read throw. Any value other than "1" gives a normal window.
                If xmln3.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuesto" Then
                    If xmln3.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmln3.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor1" Then
                    ' The colour is read back with Funcion.AColor, using the name stored on close.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmln3.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmln3.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmln3.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: reloads ElriVo.xml, overwrites the value of the three keys for
    ''' this form with the current window state ("1" maximised, "0" otherwise) and colour names, and
    ''' saves. Only keys already in the file are updated; none are added.
    ''' </summary>
    Private Sub RangoMovimientoProductosPresupuestos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asss = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaa As String = asss.Location
        Dim rr As String
        rr = rutaa
        rr = System.IO.Path.GetDirectoryName(rutaa)
        Dim fi3 As System.IO.FileInfo
        fi3 = New System.IO.FileInfo(rr + "\ElriVo.xml")
        Dim xmld3 As System.Xml.XmlDocument
        xmld3 = New System.Xml.XmlDocument
        xmld3.Load(fi3.FullName)
        Dim xmln3 As System.Xml.XmlNode
        ' Same element lookup as in Configuraciones, so a missing "configuration" or "Usuario"
        ' element throws out of the Closing event.
        For Each xmln3 In xmld3("configuration")("Usuario")
            If xmln3.Name = "add" Then
                If xmln3.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuesto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmln3.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmln3.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmln3.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor1" Then
                    xmln3.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmln3.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor2" Then
                    xmln3.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, including the entries of other forms that were loaded
        ' unchanged.
        xmld3.Save(fi3.FullName)
    End Sub

    ''' <summary>
    ''' Restyles the direct children of elControl by exact runtime type name. Text entry controls,
    ''' labels and group boxes, check boxes, and buttons get separate sizes and colours, each size
    ''' 0.25 pt above its global TAMANO value; if TAMANO1 were 8, text boxes would get 8.25 pt.
    ''' Controls whose type name is not listed keep their font.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion()
        Dim Tama0 As Single = TAMANO1 + 0.25
        Dim Tama1 As Single = TAMANO2 + 0.25
        Dim Tama2 As Single = TAMANO3 + 0.25
        Dim Tama3 As Single = TAMANO4 + 0.25

        Dim objeto As Control
        ' Only one level of Controls is visited, which is why Load calls this for the form and
        ' again for GroupBox1 and GroupBox2.
        For Each objeto In elControl.Controls

            If objeto.GetType.Name = "TextBox" Or objeto.GetType.Name = "RadioButton" Or objeto.GetType.Name = "TxtConta" Or objeto.GetType.Name = "ComboBox" Then
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", Tama0, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objeto.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If objeto.GetType.Name = "Label" Or objeto.GetType.Name = "GroupBox" Then
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", Tama1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objeto.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If objeto.GetType.Name = "CheckBox" Then
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", Tama0, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objeto.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If objeto.GetType.Name = "Button" Then
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", Tama2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objeto.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            ' Every direct child gets Salir, labels and buttons included. Calling this twice for
            ' the same container attaches the handler twice.
            AddHandler objeto.KeyPress, AddressOf Salir

        Next
    End Sub
    ''' <summary>
    ''' Closes the form when the key pressed in a control hooked by AsignarEventos is Escape
    ''' (character code 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Shows an auto-hiding popup. A text of exactly "0" is ignored, and the Validated handlers
    ''' pass the helper results straight in, relying on this filter to stay silent.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box and description label, refills the four combo boxes, puts today's
    ''' date in the "Hasta Fecha" box and clears the search key. Callers run texto afterwards,
    ''' because Label33 and Label34 hold captions that are blanked here.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label5.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label33.Text = ""
        Label34.Text = ""
        ' The items are cleared before the cargarcombobox calls, which only append; without this,
        ' each Limpiar would duplicate the entries.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox7.Items.Clear()
        ComboBox5.Items.Clear()
        ' The upper date bound defaults to today while the lower bound stays empty. This must
        ' happen before cargarcombobox2, whose selection change runs MonedaCotizacion with this
        ' date.
        TextBox13.Text = funFecha()
        ' Via ComboBox2_SelectedIndexChanged, cargarcombobox2 also refreshes the decimals and the
        ' exchange rate.
        cargarcombobox1()
        cargarcombobox2()
        cargarcombobox5()
        cargarcombobox7()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox5.Enabled = True
        ComboBox7.Enabled = True
        campo_clave_tablas = 0

        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the captions and tooltips and gives TxtMoneda1 CANDECIMALESIMPORTE decimal places. It
    ''' must run after Limpiar, which blanks Label33 and Label34.
    ''' </summary>
    Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label16.Text = "Estado "
        Label17.Text = "Desde Moneda"
        Label26.Text = "Hasta Moneda"
        Label18.Text = "Desde Número"
        Label28.Text = "Hasta Número"
        Label19.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label29.Text = "Desde Vendedor"
        Label24.Text = "Hasta Vendedor"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Cliente"
        Label27.Text = "Hasta Cliente"
        Label22.Text = "Moneda"
        Label23.Text = "Cotización"
        Label33.Text = "Tipo Venta"
        Label34.Text = "Tipo Precio"
        CheckBox3.Text = "Listar todos"
        Me.GroupBox3.Text = "Moneda del informe"
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Ver el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("Todos")

        ComboBox1.Items.Add("PENDIENTES")
        ComboBox1.Items.Add("ACEPTADOS")
        ComboBox1.Items.Add("RECHAZADOS")

        ComboBox1.SelectedIndex = 0
    End Sub
    Private Sub cargarcombobox7()
        ComboBox7.Items.Add("Todos")

        ComboBox7.Items.Add("MAYORISTA")
        ComboBox7.Items.Add("DETALLE")


        ComboBox7.SelectedIndex = 0
    End Sub

    Private Sub cargarcombobox5()
        ComboBox5.Items.Add("Todos")

        ComboBox5.Items.Add("IVA INCLUIDO")
        ComboBox5.Items.Add("IVA DESGLOSADO")


        ComboBox5.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds today's date as day/month/year, with day and month zero-padded to two digits. It
    ''' fills the upper date bound and, through "*", the lower one.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        funFecha = Fecha

    End Function


    ''' <summary>
    ''' Fills ComboBox2 with the currency descriptions returned by lista_moneda for EmpCodigo and
    ''' remembers the position of the row whose PRIORIDAD is 1. If several rows have it, the last
    ''' one wins; if none has it, the first currency is selected.
    ''' </summary>
    Private Sub cargarcombobox2()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ' Tag starts at "0", so a list with no priority row does not leave the previous code in
        ' place.
        ComboBox2.Tag = "0"
        Dim indicePrioridad As Integer = 0
        Do While dr.Read
            ' Items.Add returns the new item's position, so indicePrioridad matches the list order
            ' even when the reader is sorted differently from the combo.
            Dim indiceActual As Integer = ComboBox2.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox2.Tag = dr("CODMONEDA")
                indicePrioridad = indiceActual
            End If
        Loop
        dr.Close()
        ' Setting the index raises SelectedIndexChanged, which replaces the Tag set in the loop
        ' with the code found for the selected currency. It throws if lista_moneda returned no
        ' rows.
        ComboBox2.SelectedIndex = indicePrioridad
    End Sub

    ''' <summary>
    ''' Fetches the rate for the currency code in ComboBox2.Tag on the date in TextBox13 and copies
    ''' the Cotizacion1Venta column of the first row of table "Table" into TxtMoneda1. The binding
    ''' exists only for that copy; it is removed at once, so later edits to the box do not write
    ''' back to the dataset.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As DataSet = New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, CType(Me.ComboBox2.Tag, Long), Me.TextBox13.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            ' The conversion doubles as a check: text that is not a decimal throws, and the Catch
            ' shows the error.
            Dim precio_compra As Decimal = CType(Me.TxtMoneda1.Text, Decimal)
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" + vbCrLf + ex.Message)
        Finally
            ' Finally runs after an error too, so an empty rate box yields both the error box and
            ' this popup asking for a rate for that date.
            If Me.TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Me.TextBox13.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Load order: styling and Escape hooks first, then Limpiar (whose currency selection already
    ''' runs DecimalMoneda and MonedaCotizacion), the captions, the saved window settings, and then
    ''' the decimals and rate again for the selected currency.
    ''' </summary>
    Private Sub RangoMovimientoProductosPresupuestos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call AsignarEventos(Me.GroupBox1)
        Call AsignarEventos(Me.GroupBox2)
        Limpiar()
        texto()
        Configuraciones()
        DecimalMoneda()
        MonedaCotizacion()
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Opens the modal BuscarCodigo dialog for one table after putting the table and column names
    ''' in the shared search variables it is given. Only an OK result writes the chosen CodBuscar
    ''' into campo_clave_tablas; any other result leaves it at 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim frm As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion()
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        frm.Text = nombre_tabla
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.OK Then
            Dim respuesta As parametros
            respuesta = frm.ResultadoBusqueda()
            campo_clave_tablas = respuesta.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been read.
        frm.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdLimpiar.Click
        Limpiar()
        texto()
    End Sub

    ''' <summary>
    ''' The condition is built first because Informe passes the condiciones field to the report
    ''' query.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        Informe()
    End Sub

    Private Sub ArmarCondicion()
        condiciones = ""

        If CheckBox3.Checked = False Then
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox14, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "PV.NUMPRESUPUESTO", TextBox8, TextBox9, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "PV.FECHAPRESUPUESTO", TextBox2, TextBox13, 10, 1)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "VE.NUMVENDEDOR", TextBox6, TextBox5, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "CL.NUMCLIENTE", TextBox7, TextBox10, 10, 0)
            ' Barcodes are built inline as text comparisons: both bounds give two clauses, a
            ' single bound gives one, and none gives nothing. Single quotes are doubled for the
            ' SQL literal, so A'B becomes 'A''B'. Being text, "10" sorts before "9".
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' " & "AND P.CODIGOBARRA <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND P.CODIGOBARRA <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If
            ' Currency range by NUMMONEDA, added last.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "M.NUMMONEDA", TextBox4, TextBox11, 10, 0)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the "Hasta Sucursal" box. "*" opens the branch search; a confirmed pick fills
    ''' the box with the branch number and the label with its description, and a cancelled one
    ''' clears the box, its Tag and the label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox14.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            If campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label2.Text = ""
            Else
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label2.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                ' A description of "0" is shown as an empty label.
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        End If
        ' tecla is set to 0 for "*" so the asterisk is swallowed instead of being typed into the
        ' box.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same search pattern as TextBox1, for the upper branch bound; Enter moves on to the "Desde
    ''' Número" box.
    ''' </summary>
    Private Sub TextBox14_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox8.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            If campo_clave_tablas = 0 Then
                TextBox14.Tag = 0
                TextBox14.Text = ""
                Label9.Text = ""
            Else
                TextBox14.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date mask for the lower bound: only "/", digits, backspace, Enter and "*" get through. A
    ''' slash is appended when the text is 2 or 5 characters long before a digit goes in, so eight
    ''' digits give nn/nn/nnnn. "*" puts today's date, and Enter moves to the upper date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'formatear de tipo 99/99/9999
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        ' Unlike TextBox13, the allowed set includes "*" here for today's date.
        Dim Caracteres As Object = "/0123456789" & Chr(8) & Chr(13) + "*"
        If InStr(Caracteres, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla >= 48 And tecla <= 57 Then 'Borrar para atras
                ' The length test ignores the caret, so a digit typed in the middle of an existing
                ' date can still trigger an appended slash; a slash typed by hand at length 2
                ' makes the length 3, so no second one is added.
                If TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5 Then TextBox2.AppendText("/")
            End If
            If tecla = 13 Then
                Me.TextBox13.Focus()
            End If
            If tecla = 42 Then
                TextBox2.Text = funFecha()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same mask for the upper date, without "*"; Enter moves focus to the Mostrar button.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        'formatear de tipo 99/99/9999
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        Dim Caracteres As Object = "/0123456789" & Chr(8) & Chr(13)
        If InStr(Caracteres, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla >= 48 And tecla <= 57 Then 'Borrar para atras
                If TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5 Then TextBox13.AppendText("/")
            End If
            If tecla = 13 Then
                Me.cmdMostrar.Focus()
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product search for the lower barcode bound: the box gets CODIGOBARRA and the label
    ''' DESPRODUCTO; Enter moves to the upper bound.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox12.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA")
            If campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
            Else
                TextBox3.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                If Label4.Text = "0" Then
                    Label4.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox3, for the upper barcode bound; Enter moves to the lower currency box.
    ''' </summary>
    Private Sub TextBox12_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox4.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA")
            If campo_clave_tablas = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label12.Text = ""
            Else
                TextBox12.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label12.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                If Label12.Text = "0" Then
                    Label12.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency search for the lower NUMMONEDA bound; Enter moves to the upper bound.
    ''' </summary>
    Private Sub TextBox4_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox11.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            If campo_clave_tablas = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label5.Text = ""
            Else
                TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                Label5.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                If Label5.Text = "0" Then
                    Label5.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox4, for the upper currency bound; Enter moves to the lower date.
    ''' </summary>
    Private Sub TextBox11_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox2.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            If campo_clave_tablas = 0 Then
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label13.Text = ""
            Else
                TextBox11.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                If Label13.Text = "0" Then
                    Label13.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Customer search: the description is the SQL expression joining APELLIDO and NOMBRE with a
    ''' comma, and the box gets NUMCLIENTE. Enter moves to the upper customer box.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox10.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                If Label6.Text = "0" Then
                    Label6.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox7, for the upper customer bound; Enter moves to the lower barcode.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox3.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            Else
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Quote search. The dialog's code column is FECHAPRESUPUESTO converted with SQL Server style
    ''' 103 (dd/mm/yyyy), and its description joins the number with CONTADO or CREDITO from
    ''' MODALIDADPAGO; the box itself gets NUMPRESUPUESTO. Enter moves to the upper quote box.
    ''' </summary>
    Private Sub TextBox8_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox9.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)")
            If campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
                Label8.Text = ""
            Else
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", campo_clave_tablas, EmpCodigo)
                Label8.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", campo_clave_tablas, EmpCodigo)
                If Label8.Text = "0" Then
                    Label8.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox8, for the upper quote bound; Enter moves to the lower salesperson box.
    ''' </summary>
    Private Sub TextBox9_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox6.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)")
            If campo_clave_tablas = 0 Then
                TextBox9.Tag = 0
                TextBox9.Text = ""
                Label15.Text = ""
            Else
                TextBox9.Text = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", campo_clave_tablas, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", campo_clave_tablas, EmpCodigo)
                If Label15.Text = "0" Then
                    Label15.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys follow the same chain as Enter: branch, quote, salesperson, customer, barcode and
    ''' currency pairs, then the two dates. Up in the first box does nothing.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox14.Focus()
            Case Keys.Up
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox8.Focus()
            Case Keys.Up
                Me.TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox13.Focus()
            Case Keys.Up
                Me.TextBox11.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Last box in the chain, so Down does nothing here.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
            Case Keys.Up
                Me.TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
            Case Keys.Down
                Me.TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox14.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A non-empty branch number gets its description looked up into Label2, and the pair
    ''' TextBox1/TextBox14 is checked; both results go through Mensaje. Clearing the box clears its
    ''' label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If Me.TextBox1.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Me.Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox14))
        Else
            Label2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox1_Validated for the upper branch; it checks the same pair, so the range is
    ''' rechecked whichever end changes.
    ''' </summary>
    Private Sub TextBox14_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If Me.TextBox14.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox14, Me.Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox14))
        Else
            Label9.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' CDate parses with the current culture, and assigning the Date back to Text rewrites it in
    ''' that culture's short date format. The order check runs only when the upper date is filled,
    ''' and equal dates pass. Unparseable text shows a message and returns focus.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If Me.TextBox13.Text.Trim.Length <> 0 Then
                    If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        Me.TextBox2.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                Me.TextBox2.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Mirror of TextBox2_Validated for the upper date, with the comparison written from this side.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If Me.TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
                If Me.TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        Me.TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                Me.TextBox13.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Barcode pair: description from DESPRODUCTO, then the TextBox3/TextBox12 range check.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Me.TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox3, Me.Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox3, Me.TextBox12))
        Else
            Label4.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox3_Validated for the upper barcode.
    ''' </summary>
    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If Me.TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox12, Me.Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox3, Me.TextBox12))
        Else
            Label12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Currency pair: description from DESMONEDA, then the TextBox4/TextBox11 range check.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.TextBox4.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox4, Me.Label5, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox4, Me.TextBox11))
        Else
            Label5.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox4_Validated for the upper currency.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If Me.TextBox11.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox11, Me.Label13, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox4, Me.TextBox11))
        Else
            Label13.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Customer pair: description from the APELLIDO/NOMBRE expression, then the TextBox7/TextBox10
    ''' range check.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Me.TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox7, Me.Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox10))
        Else
            Label6.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox7_Validated for the upper customer.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If Me.TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox10, Me.Label14, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Quote pair: the description expression is the one used in the search, without the outer
    ''' parentheses.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If Me.TextBox8.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox8, Me.Label8, "NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox8, Me.TextBox9))
        Else
            Label8.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox8_Validated for the upper quote.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Me.TextBox9.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox9, Me.Label15, "NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox8, Me.TextBox9))
        Else
            Label15.Text = ""
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ComboBox2.SelectedIndex = -1
        Me.ComboBox2.Focus()
    End Sub


    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Down
                Me.TextBox10.Focus()
            Case Keys.Up
                Me.TxtMoneda1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Reads DECIMALES for the currency code in ComboBox2.Tag. A currency with 0 decimals gives 0,
    ''' and any other value gives CANDECIMALESIMPORTE: a currency with 2 or 4 decimals both get
    ''' CANDECIMALESIMPORTE. CInt throws if the lookup returns non-numeric text.
    ''' </summary>
    Sub DecimalMoneda()
        Me.decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.ComboBox2.Tag, EmpCodigo))
        If Me.decimales = 0 Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
        End If
    End Sub

    ''' <summary>
    ''' When the selection has text, resolves its code from DESMONEDA with Validar_Tabla, stores it
    ''' in Tag, and then refreshes the decimals and the rate, both of which read that Tag. An index
    ''' of -1 leaves the text empty, and nothing is refreshed.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Me.ComboBox2.Text.Trim.Length <> 0 Then
            Me.ComboBox2.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox2.Text, EmpCodigo)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click

    End Sub


    ''' <summary>
    ''' Salesperson search for the lower bound. Unlike the other boxes, it also stores the chosen
    ''' code in Tag; Enter moves to the upper salesperson box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox5.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label30.Text = ""
            Else
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label30.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                If Label30.Text = "0" Then
                    Label30.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox6, for the upper salesperson bound; Enter moves to the lower customer box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Int16 = CType(Asc(e.KeyChar), Int16)
        If tecla = 13 Then
            Me.TextBox7.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label31.Text = ""
            Else
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                If Label31.Text = "0" Then
                    Label31.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Salesperson pair: description from DESVENDEDOR, then the TextBox6/TextBox5 range check.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox6, Me.Label30, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox6, Me.TextBox5))
        Else
            Label30.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox6_Validated for the upper salesperson.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(Me.TextBox5, Me.Label31, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox6, Me.TextBox5))
        Else
            Label31.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Keeps the salesperson boxes in the arrow-key chain between the quote and customer pairs.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged

    End Sub

    ''' <summary>
    ''' The products of the quotes of the ranges (SentInformes.Informes.InfMovimientoPresupuesto) in
    ''' the quote report.
    ''' </summary>
    Private Sub Informe()
        ' A new viewer and report are created on every click, so several reports can be open at
        ' once.
        Ver = New VerInformes
        reporte = New Reportes.infPresupuestonuevo
        ' The date texts go in as typed, so the lower bound may be empty, together with the
        ' condition string built by ArmarCondicion.
        reporte.SetDataSource(Principal.informe.InfMovimientoPresupuesto(TextBox2.Text, TextBox13.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is not modal, so this form stays usable for another report while the viewer is
        ' open.
        Ver.Show()
    End Sub
End Class
End Namespace
