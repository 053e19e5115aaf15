' A criteria form collects from/to ranges for branch, date, voucher type, client, currency, ledger
' account, product, seller and product state, plus a sale mode, a daily or monthly period, a
' detail level and a grouping, and opens an IVA sales report built by Principal.informe in a
' viewer window. On load it resets the fields to defaults, binds the default currency and today's
' rate, and restores window state and gradient colours from ElriVo.xml, which the closing handler
' writes back. Each box offers an asterisk search through Buscar_Tabla, Enter and arrow-key moves
' around a fixed ring, and a Validated handler that checks the typed number against its table and
' shows the description. The Mostrar button runs Validaciones, then ArmarCondicion, which turns
' the ranges into SQL fragments in condiciones, then infResumenIVA, which hands those fragments
' and the visible texts to the report. TextBox7.Tag carries the report currency code that
' MonedaCotizacion and DecimalMoneda read.
Namespace Stock
Partial Public Class RangoResumenIVAVentaNvo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Colour names assigned only in ColorChanged and written back to ElriVo.xml by the closing
    ''' handler.
    ''' </summary>
    Private Color1, Color2 As String
    ''' <summary>
    ''' SQL fragment rebuilt from scratch by ArmarCondicion on each Mostrar click and passed
    ''' unchanged to the report method in infResumenIVA; it starts empty, so no filter text exists
    ''' until ArmarCondicion has run.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal places handed to the report, set by DecimalMoneda from the report currency: 0 when
    ''' that currency's DECIMALES is "0", otherwise Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Separate Funcion.Funcion instance, used only by limpiar to read the user's branch; every
    ''' other lookup in this form goes through Principal.funcion.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' Handles both colour pickers. Refresh repaints the gradient with the new colours at once, and
    ''' the colour names are kept as text so the closing handler can save them and Configuraciones
    ''' can read them back with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right one; the base method is not called, so the gradient replaces the plain
    ''' BackColor fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' window is minimized; the empty Catch then skips painting for that pass and b stays
            ' Nothing.
            b = New _
                  System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                                                               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch
        Finally
            ' The check keeps Dispose from running on a brush that the constructor never returned.
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the current client size, so a resize repaints the whole form;
    ''' otherwise only the newly exposed strips would be painted and the old gradient would show
    ''' seams against the new one.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores window state and gradient colours from ElriVo.xml beside the executable. The file
    ''' must exist and contain configuration/Usuario, and every add element there needs key and
    ''' value attributes. Otherwise Load, the For Each or GetNamedItem(...).Value throws, and the
    ''' exception escapes from the form's Load.
    ''' </summary>
    Public Sub Configuraciones()

        ' The settings keys are built from Name, so fixing it here makes them
        ' RangoResumenIVAVenta, RangoResumenIVAVentaColor1 and RangoResumenIVAVentaColor2 whatever
        ' the designer set. The closing handler builds its keys from Name as well, so it finds the
        ' same entries only after this method has run.
        Me.Name = "RangoResumenIVAVenta"

        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String = thisExe.Location
        Dim DirectorioBase As String = file
        ' ElriVo.xml is looked up in the folder of the running assembly, not in the current
        ' directory: an assembly in folder X gives X\ElriVo.xml.
        DirectorioBase = System.IO.Path.GetDirectoryName(file)
        Dim XmlDoc As System.Xml.XmlDocument
        Dim XmlNodeLista As System.Xml.XmlNode
        XmlDoc = New System.Xml.XmlDocument()
        Dim ArchivoXML As New System.IO.FileInfo(DirectorioBase & "\ElriVo.xml")
        XmlDoc.Load(ArchivoXML.FullName)
        ' Walks the child nodes of configuration/Usuario; nodes that are not add elements, such as
        ' comments, are passed over by the Name test. If a key appears twice, the later entry wins
        ' because each match overwrites the value set by the earlier one.
        For Each XmlNodeLista In XmlDoc("configuration")("Usuario")

            If XmlNodeLista.Name = "add" Then
                If XmlNodeLista.Attributes.GetNamedItem("key").Value = Name Then
                    ' Only the exact text "1" maximizes; "0" or any other value gives the normal
                    ' window state.
                    If XmlNodeLista.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If XmlNodeLista.Attributes.GetNamedItem("key").Value = Name & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(XmlNodeLista.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If XmlNodeLista.Attributes.GetNamedItem("key").Value = Name & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(XmlNodeLista.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub
    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
    ''' <summary>
    ''' Rewrites the entries Configuraciones reads: window state as "1" when maximized and "0" for
    ''' anything else, so a window closed while minimized reopens normal, and the two colour names
    ''' from Color1 and Color2. Only add elements already present are changed; a key missing from
    ''' the file is not created. The file is reloaded from disk and saved whole, so other entries
    ''' keep what is stored there. Like Configuraciones, it throws when the file or its Usuario
    ''' section is absent.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String = thisExe.Location
        Dim DirectorioBase As String = file
        DirectorioBase = System.IO.Path.GetDirectoryName(file)
        Dim XmlDoc As System.Xml.XmlDocument
        Dim XmlNodeLista As System.Xml.XmlNode
        XmlDoc = New System.Xml.XmlDocument()
        Dim ArchivoXML As New System.IO.FileInfo(DirectorioBase & "\ElriVo.xml")
        XmlDoc.Load(ArchivoXML.FullName)
        For Each XmlNodeLista In XmlDoc("configuration")("Usuario")

            If XmlNodeLista.Name = "add" Then
                If XmlNodeLista.Attributes.GetNamedItem("key").Value = Name Then
                    If WindowState = FormWindowState.Maximized Then
                        XmlNodeLista.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        XmlNodeLista.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If XmlNodeLista.Attributes.GetNamedItem("key").Value = Name & "Color1" Then
                    XmlNodeLista.Attributes.GetNamedItem("value").Value = Color1
                End If
                If XmlNodeLista.Attributes.GetNamedItem("key").Value = Name & "Color2" Then
                    XmlNodeLista.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save overwrites ElriVo.xml in place; an exception from it is not caught and leaves the
        ' closing event.
        XmlDoc.Save(ArchivoXML.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Escape, character 27. It is attached to the form's KeyPress by AddHandler
    ''' in Texto rather than by a Handles clause, so it works only after Texto has run, and each
    ''' further call to Texto would attach it once more.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        Select Case key
            Case 27
                Close()
        End Select
    End Sub

    ''' <summary>
    ''' Sets the captions of labels, group boxes and radio buttons and the tooltips of both buttons
    ''' in code; Load calls it once, right after limpiar.
    ''' </summary>
    Sub Texto()


        Label2.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label16.Text = "Desde Fecha"
        Label14.Text = "Hasta Fecha "
        Label3.Text = "Desde Cliente"
        Label4.Text = "Hasta Cliente"
        Label20.Text = "Desde Moneda"
        Label22.Text = "Hasta Moneda"
        Label11.Text = "Moneda"
        Label12.Text = "Cotización"
        Label26.Text = "Desde Comprobante"
        Label25.Text = "Hasta Comprobante"
        Label27.Text = "Desde Cuenta"
        Label29.Text = "Hasta Cuenta"
        Label9.Text = "Desde Producto"
        Label13.Text = "Hasta Producto"
        Label30.Text = "Desde Vendedor"
        Label32.Text = "Hasta Vendedor"
        Label34.Text = "Desde Estado"
        Label36.Text = "Hasta Estado"

        GroupBox1.Text = "Venta"
        FlatRadioButton1.Text = "Todos"
        FlatRadioButton2.Text = "Contado"
        FlatRadioButton3.Text = "Crédito"

        GroupBox2.Text = "Tipo"
        FlatRadioButton4.Text = "Diario"
        FlatRadioButton5.Text = "Mensual"

        GroupBox3.Text = "Formato"
        FlatRadioButton6.Text = "Detallado"
        FlatRadioButton7.Text = "Resumido"

        GroupBox4.Text = "Agrupar por"
        FlatRadioButton8.Text = "Vendedor"
        FlatRadioButton9.Text = "Cuenta"
        FlatRadioButton10.Text = "Cliente"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' The Escape handler is attached here so it exists once per form, as long as Texto runs
        ' only from Load.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Resets every criterion to its start state; Load and the Limpiar button both use it. When
    ''' Principal.SucCodigoPertenece is "NULL" both branch boxes are left blank and editable;
    ''' otherwise both hold the user's branch and become read-only, which also blocks their asterisk
    ''' search, so the report stays limited to that branch.
    ''' </summary>
    Sub limpiar()
        Dim strEmp As String
        Dim descripucursal As String
        ' sucursal inicio desde 
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else
            strEmp = Principal.SucCodigoPertenece
            ' The branch code is turned into its visible number (NUMSUCURSAL) for the box, the
            ' code itself goes to Tag, and the description is then fetched by that number.
            descripucursal = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", strEmp, Principal.EmpCodigo)
            txtNumSucursalDesde.Text = descripucursal
            txtNumSucursalDesde.Tag = Principal.SucCodigoPertenece
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, Principal.EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            ' Focus goes to the first client box because the branch boxes can no longer be edited.
            TextBox3.Focus()
        End If
        'cliente desde hasta
        TextBox3.Text = ""
        TextBox4.Text = ""
        'moneda inicio hasta 
        TextBox7.Text = ""
        ' Both dates default to today, so an unchanged form reports a single day.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        textbox12.Text = ""
        textbox13.Text = ""
        textbox10.Text = ""
        textbox11.Text = ""
        TxtMoneda1.Text = ""
        Label7.Text = ""
        Label17.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label15.Text = ""
        Label24.Text = ""
        Label19.Text = ""
        ' The account boxes are cleared through their Reset property rather than Text;
        ' ArmarCondicion and Validaciones read their Cuenta value and treat "0" as no bound.
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label8.Text = ""
        Label28.Text = ""
        Label10.Text = ""
        Label18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        textbox14.Text = ""
        textbox15.Text = ""
        Label31.Text = ""
        Label33.Text = ""
        Label35.Text = ""
        Label37.Text = ""
        ' Refills TextBox7, its Tag and Label15 with the default currency, which in turn reloads
        ' today's rate into TxtMoneda1.
        MonedaPredeterminada()
        MonedaCotizacion()
        ' Default options: all sale modes, daily report, summarized format, grouping by seller.
        ' infResumenIVA falls back to 0 for orden and agrupar when no button of their group is
        ' checked.
        FlatRadioButton1.Checked = True
        FlatRadioButton4.Checked = True
        FlatRadioButton7.Checked = True
        FlatRadioButton8.Checked = True

    End Sub

    ''' <summary>
    ''' Binds TextBox7's Text to NUMMONEDA and its Tag to CODMONEDA, and Label15 to DESMONEDA, from
    ''' the Table that Principal.funcion.Predeterminado returns for the company with PRIORIDAD as
    ''' its last argument. These bindings stay attached, unlike the rate binding in
    ''' MonedaCotizacion. Any exception is swallowed, and the Finally shows a message whenever
    ''' TextBox7 is still empty, whether no currency came back or the query failed.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim valor As String
        Try
            Dim ds As New DataSet
            ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Old bindings are removed first because binding the same property a second time
            ' throws, and this method runs several times during the life of the form.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            ' The rate is reloaded here because it depends on the code just bound to TextBox7.Tag;
            ' an exception before this line leaves the previous rate in place.
            MonedaCotizacion()
        Catch

        Finally
            ' The message is shown on every call that leaves TextBox7 empty, including calls from
            ' the Validated handlers.
            If TextBox7.Text = "" Then
                valor = "No existe una moneda predeterminada, por favor ingrese una"
                Principal.Mensaje(valor)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the sale rate Cotizacion1Venta of the currency in TextBox7.Tag into TxtMoneda1. Adding
    ''' the binding copies the first row's value into Text, and clearing it right away keeps that
    ''' text while detaching the box from the data set, so later typing is not written back. The
    ''' CType to Decimal throws when the text is empty or not a number; the Catch swallows it, and
    ''' the Finally reports a missing rate only when the box is empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim valor As String
        Dim coti As Decimal
        Try

            Dim ds As New DataSet
            ' The date passed is today, not Fecha1 or Fecha2, so the rate shown is the current one
            ' even when the report covers a past period.
            ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox7.Tag, Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            coti = CType(TxtMoneda1.Text, Decimal)
            ' Reached only when the conversion above succeeded, since a throw jumps straight to
            ' the Catch.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception

        Finally
            If TxtMoneda1.Text.Length = 0 Then
                valor = "No existe una cotización cargada para la fecha " + Now.ToShortDateString + " , por favor ingrese una"
                Principal.Mensaje(valor)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Must run after TextBox7.Tag holds the report currency code: Load calls it after
    ''' MonedaPredeterminada, and the currency and rate Validated handlers call it as their last
    ''' step.
    ''' </summary>
    Private Sub DecimalMoneda()

        ' For a currency whose DECIMALES is "0" the report gets 0 decimals; for any other stored
        ' value the decimals come from Principal.CANDECIMALESIMPORTE.
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, Principal.EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole text and focuses the box so a rejected upper bound can be retyped at once;
    ''' Validaciones uses it for the trimmed text ranges.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As Windows.Forms.TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value stays inside its SQL string literal: O'Brien becomes
    ''' O''Brien, which the database reads back as O'Brien. The text ranges in ArmarCondicion and
    ''' the voucher-type checks pass their values through it.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Accepts digits with optional surrounding spaces only, since these styles allow no sign,
    ''' decimal point or thousands separator: " 1105 " is numeric, while "11.05" and "-5" are not.
    ''' Validaciones calls it before any account is parsed.
    ''' </summary>
    Private Function EsCuentaNumerica(ByVal valor As String) As Boolean
        Dim numero As Decimal
        Return Decimal.TryParse(valor, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite, Globalization.CultureInfo.InvariantCulture, numero)
    End Function

    ''' <summary>
    ''' Normalizes an account text to plain digits in the invariant culture, dropping spaces and
    ''' leading zeros: " 0011050 " gives "11050". Decimal.Parse throws on anything EsCuentaNumerica
    ''' rejects, so callers reach it only after that check has passed; the result goes into SQL
    ''' unquoted, which relies on it being digits only.
    ''' </summary>
    Private Function CuentaNumero(ByVal valor As String) As String
        Return Decimal.Parse(valor, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Order matters: limpiar sets the defaults, Texto the captions and the Escape handler,
    ''' Configuraciones the window state and colours, and DecimalMoneda needs the currency code that
    ''' MonedaPredeterminada binds to TextBox7.Tag. Focus finally goes to the first branch box.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada()
        DecimalMoneda()
        txtNumSucursalDesde.Focus()

    End Sub

    ''' <summary>
    ''' Validaciones stops at the first invalid range; only after it returns True is condiciones
    ''' rebuilt and the report opened, so ArmarCondicion can rely on numeric account texts. Each
    ''' click opens another viewer window.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infResumenIVA()
        End If
    End Sub
    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub

    ''' <summary>
    ''' Only letters including ñ and accented vowels, digits, / &amp; # @, space, backspace, Enter
    ''' and the asterisk get through; any other character is turned into 0 and swallowed through
    ''' Handled. Enter moves to the upper client bound, and the asterisk opens the client search.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        Dim cadena As Object

        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(13) & Chr(42) & " "
        If InStr(cadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox4.Focus()
            End If
        End If

        If key = 42 Then
            'CLIENTE
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            ' A key of 0 means the search chose no client, so the box, its Tag and Label7 are
            ' cleared; otherwise the Tag keeps the client code and the box shows the client number
            ' looked up by that code.
            If campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label7.Text = ""
            Else
                TextBox3.Tag = campo_clave_tablas
                TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                Label7.Text = Principal.funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
            End If
            ' The asterisk is consumed so it never lands in the box.
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows BuscadoresGrilla modally after placing the table and column names in Principal's
    ''' shared search fields. campo_clave_tablas is reset to 0 first, so a dialog closed without OK
    ''' leaves 0, the value the lookup code in this form treats as nothing chosen.
    ''' </summary>
    Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim f As New BuscadoresGrilla
        Dim h As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        f.Text = nombre_tabla
        f.ShowDialog()
        If f.DialogResult = DialogResult.OK Then
            Dim z As parametros
            z = f.ResultadoBusqueda
            campo_clave_tablas = z.CodBuscar
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Same character filter as the lower client box; Enter continues to the first currency range
    ''' box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim cadena As Object

        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(13) & Chr(42) & " "

        If InStr(cadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                textbox12.Focus()
            End If
        End If

        If key = 42 Then
            'CLIENTE
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label17.Text = ""
            Else
                TextBox4.Tag = campo_clave_tablas
                TextBox4.Text = Principal.funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                Label17.Text = Principal.funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' No character filter here: every key is accepted, Enter moves to the rate box, and only the
    ''' asterisk is swallowed after the currency search.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            TxtMoneda1.Focus()
        End If
        If key = 42 Then
            'MONEDA
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label15.Text = ""
            Else
                ' The Tag must hold the currency code because MonedaCotizacion and DecimalMoneda
                ' read it; the rate itself is reloaded by TextBox7_Validated when the box is
                ' validated.
                TextBox7.Tag = campo_clave_tablas
                TextBox7.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                Label15.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the upper date; the asterisk shows the control's Mensaje text and is not
    ''' marked as handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            Fecha2.Focus()
        End If
        If key = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            textbox11.Focus()
        End If
        If key = 42 Then
            Principal.Mensaje(fecha2.Mensaje)
        End If
    End Sub


    ''' <summary>
    ''' textbox10 holds the upper voucher-type bound and textbox11 the lower one, as Validaciones
    ''' and ArmarCondicion use them; Enter therefore goes from textbox11 to textbox10 and then on to
    ''' the first client box.
    ''' </summary>
    Private Sub TEXTBOX10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            TextBox3.Focus()
        End If
        If key = 42 Then
            'COMPROBANTENUMERA
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                textbox10.Tag = 0
                textbox10.Text = ""
                Label19.Text = ""
            Else
                textbox10.Tag = campo_clave_tablas
                textbox10.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
                Label19.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TEXTBOX11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox11.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            textbox10.Focus()
        End If
        If key = 42 Then
            'COMPROBANTENUMERA
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                textbox11.Tag = 0
                textbox11.Text = ""
                Label24.Text = ""
            Else
                textbox11.Tag = campo_clave_tablas
                textbox11.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
                Label24.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TEXTBOX12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TEXTBOX12.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            textbox13.Focus()
        End If
        If key = 42 Then

            'MONEDA
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                textbox12.Tag = 0
                textbox12.Text = ""
                Label21.Text = ""

            Else
                textbox12.Tag = campo_clave_tablas
                textbox12.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)

            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TEXTBOX13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TEXTBOX13.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            TxtConta1.Focus()
        End If
        If key = 42 Then

            'MONEDA
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                textbox13.Tag = 0
                textbox13.Text = ""
                Label23.Text = ""

            Else
                textbox13.Tag = campo_clave_tablas
                textbox13.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                Label23.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)

            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Handled is set only for a NUL character, so every other key reaches the rate box unchanged;
    ''' Enter jumps to the Mostrar button, where the Enter chain ends.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            cmdMostrar.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same character filter as the client boxes. The asterisk opens the branch search only while
    ''' the box is editable; when limpiar has locked it to the user's branch, the key falls through
    ''' and the read-only box does not take it.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        Dim cadena As Object

        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(13) & Chr(42) & " "

        If InStr(cadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                txtNumSucursalHasta.Focus()
            End If
        End If

        If key = 42 And Me.txtNumSucursalDesde.ReadOnly = False Then
            'SUCURSAL
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                txtNumSucursalDesde.Tag = 0
                txtNumSucursalDesde.Text = ""
                lblDescripSucursalDesde.Text = ""

            Else
                txtNumSucursalDesde.Tag = campo_clave_tablas
                txtNumSucursalDesde.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
                lblDescripSucursalDesde.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            End If
            key = 0
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        Dim cadena As Object

        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(13) & Chr(42) & " "

        If InStr(cadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                Fecha1.Focus()
            End If
        End If

        If key = 42 And Me.txtNumSucursalHasta.ReadOnly = False Then
            'SUCURSAL
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                txtNumSucursalHasta.Tag = 0
                txtNumSucursalHasta.Text = ""
                lblDescripSucursalHasta.Text = ""

            Else
                txtNumSucursalHasta.Tag = campo_clave_tablas
                txtNumSucursalHasta.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
                lblDescripSucursalHasta.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            End If
            key = 0
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The allowed characters come from Principal.StringCadena instead of a local list. The account
    ''' search passes ASENTABLE = 1 AND CODEMPRESA = as its extra filter, matching the asentable = 1
    ''' rule in TxtConta1_Validated. A search that returns 0 leaves the previous account in place,
    ''' unlike the client and branch searches, which clear the box.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TxtConta2.Focus()
            End If
            If key = 42 Then
                'CONTABLE
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If campo_clave_tablas <> 0 Then
                    TxtConta1.Tag = campo_clave_tablas
                    ' SetText is used on this box instead of Text; the number and description come
                    ' from campo_numero_tablas and campo_descripcion_tablas, so no second query is
                    ' made.
                    TxtConta1.SetText(campo_numero_tablas)
                    Label8.Text = campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox5.Focus()
            End If
            If key = 42 Then
                'CONTABLE
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If campo_clave_tablas <> 0 Then
                    TxtConta2.Tag = campo_clave_tablas
                    TxtConta2.SetText(campo_numero_tablas)
                    Label28.Text = campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The product search shows CODIGOORIGINAL and the entry date as extra columns. The box holds
    ''' the product's CODIGOBARRA, the same column that descripcion_rango checks and that
    ''' ArmarCondicion filters on through P.CODIGOBARRA.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox6.Focus()
            End If
        End If
        If key = 42 Then
            'PRODUCTOS
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = campo_numero_tablas
                Label10.Text = campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox8.Focus()
            End If
        End If
        If key = 42 Then
            'PRODUCTOS
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = campo_numero_tablas
                Label18.Text = campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Seller range; a search that returns 0 keeps the previous seller.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox9.Focus()
            End If
        End If
        If key = 42 Then
            'VENDEDOR
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox8.Tag = campo_clave_tablas
                TextBox8.Text = campo_numero_tablas
                Label31.Text = campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                textbox14.Focus()
            End If
        End If
        If key = 42 Then
            'VENDEDOR
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox9.Tag = campo_clave_tablas
                TextBox9.Text = campo_numero_tablas
                Label33.Text = campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product-state range; Enter from the upper bound wraps round to the report currency box.
    ''' </summary>
    Private Sub TEXTBOX14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox14.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                textbox15.Focus()
            End If
        End If
        If key = 42 Then
            'ESTADO PRODUCTO
            Buscar_Tabla("ESTADOPRODUCTO", "DESESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", "Buscar Estado", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                textbox14.Tag = campo_clave_tablas
                textbox14.Text = campo_numero_tablas
                Label35.Text = campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TEXTBOX15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox15.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox7.Focus()
            End If
        End If
        If key = 42 Then
            'ESTADO PRODUCTO
            Buscar_Tabla("ESTADOPRODUCTO", "DESESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", "Buscar Estado", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                textbox15.Tag = campo_clave_tablas
                textbox15.Text = campo_numero_tablas
                Label37.Text = campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down follow one ring through all boxes: branch from and to, both dates, voucher types
    ''' textbox11 then textbox10, clients, currencies, accounts, products, sellers, states, report
    ''' currency, rate and back to the first branch box. Enter walks the same order but stops at
    ''' Mostrar after the rate. A new box has to be linked into both neighbours' KeyDown and
    ''' KeyPress handlers to keep the ring closed.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                textbox10.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                textbox12.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                textbox15.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                txtNumSucursalHasta.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                textbox11.Focus()
        End Select
    End Sub

    Private Sub TEXTBOX10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox10.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                textbox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TEXTBOX11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox11.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                textbox10.Focus()
        End Select
    End Sub

    Private Sub TEXTBOX12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox12.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                textbox13.Focus()
        End Select
    End Sub

    Private Sub TEXTBOX13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox13.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                textbox12.Focus()
            Case Keys.Down
                TxtConta1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the rate wraps to the first branch box, closing the arrow ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                txtNumSucursalDesde.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                txtNumSucursalHasta.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                txtNumSucursalDesde.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TEXTBOX13.Focus()
            Case Keys.Down
                TxtConta2.Focus()
        End Select
    End Sub

    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtConta1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtConta2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                textbox14.Focus()
        End Select
    End Sub

    Private Sub TEXTBOX14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox14.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                textbox15.Focus()
        End Select
    End Sub

    Private Sub TEXTBOX15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox15.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                textbox14.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An unknown client number clears the box and label, shows a message and returns focus; a
    ''' result of 0 from Validar_Tabla is treated as not found. The Tag is left as it is because the
    ''' report filter in ArmarCondicion uses the typed number, not the code.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'clientes
        If TextBox3.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, "" & Principal.EmpCodigo) = 0 Then
                Label7.Text = ""
                Principal.Mensaje("Cliente no esta definido")
                TextBox3.Text = ""
                TextBox3.Focus()
            Else
                Label7.Text = Principal.funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox3.Text, Principal.EmpCodigo)
            End If
        Else
            Label7.Text = ""
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        'clientes
        If TextBox4.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, "" & Principal.EmpCodigo) = 0 Then
                Label17.Text = ""
                Principal.Mensaje("Cliente no esta definido")
                TextBox4.Text = ""
                TextBox4.Focus()
            Else
                Label17.Text = Principal.funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, Principal.EmpCodigo)
            End If
        Else
            Label17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Every path ends with a currency code in TextBox7.Tag and today's rate reloaded, so a rate
    ''' typed by hand is replaced whenever this box is validated. An unknown or empty currency falls
    ''' back to the default one; a known one gets its code from its NUMMONEDA. DecimalMoneda runs
    ''' last because it reads the Tag set here.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, "" & Principal.EmpCodigo) = 0 Then
                Label15.Text = ""
                Principal.Mensaje("Moneda no esta definida")
                TextBox7.Text = ""
                TextBox7.Focus()
                Label15.Text = ""
                MonedaPredeterminada()
                MonedaCotizacion()
            Else
                ' The code is fetched from the typed number so that the rate query and the
                ' decimals lookup use the new currency and not the one bound earlier.
                TextBox7.Tag = Principal.funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo)
                Label15.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            MonedaPredeterminada()
            MonedaCotizacion()
        End If
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Each date control shows its own Mensaje text every time it is validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Unlike the client and currency boxes, an unknown voucher type only clears the description
    ''' and shows a message; the typed text stays and focus is not forced back. Validar_NumCodigo
    ''' gets a WHERE fragment with the number quoted through Comillas, ending in CODEMPRESA =, and
    ''' the company code as a separate argument.
    ''' </summary>
    Private Sub TEXTBOX10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbox10.Validated
        'tipo de comprobante
        If textbox10.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & Comillas(textbox10.Text.Trim) & "' AND CODEMPRESA = ", Principal.EmpCodigo) = False Then
                Label19.Text = ""
                Principal.Mensaje("Comprobante no esta definido")
            Else
                Label19.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", textbox10.Text, Principal.EmpCodigo)
            End If
        Else
            Label19.Text = ""
        End If
    End Sub

    Private Sub TEXTBOX11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbox11.Validated
        'tipo de comprobante
        If textbox11.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & Comillas(textbox11.Text.Trim) & "' AND CODEMPRESA = ", Principal.EmpCodigo) = False Then
                Label24.Text = ""
                Principal.Mensaje("Comprobante no esta definido")
            Else
                Label24.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", textbox11.Text, Principal.EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub

    Private Sub TEXTBOX12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TEXTBOX12.Validated
        If TEXTBOX12.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TEXTBOX12.Text, "" & Principal.EmpCodigo) = 0 Then
                Label21.Text = ""
                Principal.Mensaje("Moneda no esta definida")
                TEXTBOX12.Text = ""
                TEXTBOX12.Focus()
            Else
                Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TEXTBOX12.Text, Principal.EmpCodigo)
                ' MonedaCotizacion reads TextBox7.Tag, so it reloads the rate of the report
                ' currency only when no rate has been entered.
                If TxtMoneda1.Text.Trim.Length = 0 Then
                    MonedaCotizacion()
                End If
            End If
        Else
            Label21.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' TEXTBOX13 is the upper currency bound; an unknown value clears the box and refocuses it, and
    ''' a valid one reloads the report rate only when none is entered, as the lower bound does.
    ''' </summary>
    Private Sub TEXTBOX13_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TEXTBOX13.Validated
        If TEXTBOX13.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TEXTBOX13.Text, "" & Principal.EmpCodigo) = 0 Then
                Label23.Text = ""
                Principal.Mensaje("Moneda no esta definida")
                TEXTBOX13.Text = ""
                TEXTBOX13.Focus()
            Else
                Label23.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TEXTBOX13.Text, Principal.EmpCodigo)
                If TxtMoneda1.Text.Trim.Length = 0 Then
                    MonedaCotizacion()
                End If
            End If
        Else
            Label23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Leaving the rate box restores the default currency when none is set, and reloads the rate
    ''' only when the box is empty, so a typed rate survives here. Example: with currency 2 set and
    ''' 1250 typed, 1250 stays; with the rate cleared, today's rate for currency 2 is fetched.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            MonedaPredeterminada()
            MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then
                MonedaCotizacion()
            End If
        End If
        DecimalMoneda()
    End Sub
    'sucursal
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        ' An unknown branch clears the number and description but, unlike the client boxes, leaves
        ' focus where the user moved it. The description query trims DESSUCURSAL in SQL.
        If txtNumSucursalDesde.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, "" & Principal.EmpCodigo) = 0 Then
                lblDescripSucursalDesde.Text = ""
                Principal.Mensaje("Sucursal no esta definido")
                txtNumSucursalDesde.Text = ""
            Else
                lblDescripSucursalDesde.Text = Principal.funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, Principal.EmpCodigo)

            End If
        Else
            lblDescripSucursalDesde.Text = ""
        End If
    End Sub
    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        If txtNumSucursalHasta.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalHasta.Text, "" & Principal.EmpCodigo) = 0 Then
                lblDescripSucursalHasta.Text = ""
                Principal.Mensaje("Sucursal no esta definido")
                txtNumSucursalHasta.Text = ""
            Else
                lblDescripSucursalHasta.Text = Principal.funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalHasta.Text, Principal.EmpCodigo)

            End If
        Else
            lblDescripSucursalHasta.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' descripcion_rango receives the box, its label and the lookup columns, and whatever text it
    ''' returns is handed to Principal.Mensaje; the product range is looked up by CODIGOBARRA.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox5, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", "" & Principal.EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label18, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", "" & Principal.EmpCodigo))
    End Sub

    'rango cuentas contables
    Private Sub TxtConta1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' A Cuenta of "0" stands for an empty account and clears the code and label. Otherwise the
        ' account must exist for the company with asentable = 1; its code goes to Tag and the
        ' description is read by that code. A failed lookup resets Cuenta to "0", empties the
        ' text, assigns Mask to itself and returns focus so the account can be retyped.
        If TxtConta1.Cuenta <> "0" Then
            Dim cod As Long
            ' The extra condition rides on the company argument: with company 3 the filter text
            ' becomes "3  and asentable = 1".
            cod = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, "" & Principal.EmpCodigo & "  and asentable = 1")
            If cod <> 0 Then
                TxtConta1.Tag = cod
                Label8.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", cod.ToString, Principal.EmpCodigo)
            Else
                Principal.Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
            Label8.Text = ""
        End If
    End Sub

    Private Sub TxtConta2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "0" Then
            Dim cod As Long
            cod = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, "" & Principal.EmpCodigo & "  and asentable = 1")
            If cod <> 0 Then
                TxtConta2.Tag = cod
                Label28.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", cod.ToString, Principal.EmpCodigo)
            Else
                Principal.Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
            Label28.Text = ""
        End If
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox8, Label31, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", "" & Principal.EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox9, Label33, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", "" & Principal.EmpCodigo))
    End Sub

    Private Sub TEXTBOX14_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TEXTBOX14.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TEXTBOX14, Label35, "NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", "" & Principal.EmpCodigo))
    End Sub
    Private Sub TEXTBOX15_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TEXTBOX15.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TEXTBOX15, Label37, "NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", "" & Principal.EmpCodigo))
    End Sub
    ''' <summary>
    ''' Ranges other than accounts are compared as text, character by character, so "10" sorts
    ''' before "9"; accounts are compared as numbers. Each failure
    ''' shows a message, moves focus and stops at the first problem found.
    ''' </summary>
    Function Validaciones()
        ' A check runs only when both bounds are filled; a single bound, or none, passes.
        If Me.txtNumSucursalHasta.Text.Trim.Length <> 0 And Me.txtNumSucursalDesde.Text.Trim.Length <> 0 Then
            If Me.txtNumSucursalHasta.Text.Trim < Me.txtNumSucursalDesde.Text.Trim Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique...")
                SeleccionaTexto(txtNumSucursalHasta)
                Return False
            End If
        End If
        ' Dates compare as date values, not as text, once both controls have a FechaCadena.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Principal.Mensaje("La fecha desde debe ser Menor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        'comprobante
        If Me.textbox11.Text.Trim.Length <> 0 And Me.textbox10.Text.Trim.Length <> 0 Then
            ' textbox11 is the lower voucher-type bound, so it is the one that must not exceed
            ' textbox10; the upper box is selected for retyping.
            If Me.textbox11.Text.Trim > Me.textbox10.Text.Trim Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(textbox10)
                Return False
            End If
        End If
        'cliente
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            If Me.TextBox3.Text.Trim > Me.TextBox4.Text.Trim Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox4)
                Return False
            End If
        End If
        'Moneda
        If Me.TEXTBOX12.Text.Trim.Length <> 0 And Me.TEXTBOX13.Text.Trim.Length <> 0 Then
            If Me.TEXTBOX12.Text.Trim > Me.TEXTBOX13.Text.Trim Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TEXTBOX13)
                Return False
            End If
        End If
        'Producto
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            ' The product, seller and state checks compare the untrimmed Text, so surrounding
            ' spaces take part in the comparison, unlike the trimmed checks above; ArmarCondicion
            ' uses these texts untrimmed as well.
            If TextBox6.Text < TextBox5.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        'cuenta contable 
        If TxtConta1.Cuenta <> "0" And Not EsCuentaNumerica(TxtConta1.Cuenta) Then
            Principal.Mensaje("La cuenta contable no existe, ingrese otra")
            TxtConta1.Focus()
            Return False
        End If
        If TxtConta2.Cuenta <> "0" And Not EsCuentaNumerica(TxtConta2.Cuenta) Then
            Principal.Mensaje("La cuenta contable no existe, ingrese otra")
            TxtConta2.Focus()
            Return False
        End If
        ' Both Text lengths decide whether the range is checked, while the values come from
        ' Cuenta. Example: from 900 to 1000 passes because 1000 is not below 900, even though
        ' "1000" sorts before "900" as text.
        If TxtConta1.Text.Length <> 0 And TxtConta2.Text.Length <> 0 Then
            If Decimal.Parse(CuentaNumero(TxtConta2.Cuenta), Globalization.CultureInfo.InvariantCulture) < Decimal.Parse(CuentaNumero(TxtConta1.Cuenta), Globalization.CultureInfo.InvariantCulture) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TxtConta2.Focus()
                Return False
            End If
        End If
        'vendedor
        If TextBox8.Text.Length <> 0 And TextBox9.Text.Length <> 0 Then
            If TextBox9.Text < TextBox8.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        'ESTADO PRODUCTO
        If TEXTBOX14.Text.Length <> 0 And TEXTBOX15.Text.Length <> 0 Then
            If TEXTBOX15.Text < TEXTBOX14.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TEXTBOX15.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds condiciones from scratch as a chain of fragments that each begin with AND, so the
    ''' whole string can follow an existing condition. Each range adds both bounds, only &gt;= or
    ''' only &lt;=, depending on which box is filled, and nothing when both are empty. Text values
    ''' are quoted through Comillas; accounts go in unquoted as numbers. The aliases CL, M, S, TC,
    ''' V, PL, P, VE and EP have to match the query of the report method that receives the string.
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""
        'cliente
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox3.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
        End If
        ' Example: a lower client bound C001 with an empty upper bound adds AND CL.NUMCLIENTE >=
        ' 'C001'; with C001 and C050 the pair above adds both the >= and the <= test instead.
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones + " AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox3.Text.Trim) & "' "
        End If
        If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
        End If

        'moneda
        If Me.textbox12.Text.Trim.Length <> 0 And Me.textbox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND M.NUMMONEDA >= '" & Comillas(Me.textbox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & Comillas(Me.textbox13.Text.Trim) & "' "
        End If
        If Me.textbox12.Text.Trim.Length <> 0 And Me.textbox13.Text.Trim.Length = 0 Then
            condiciones = condiciones + " AND M.NUMMONEDA >= '" & Comillas(Me.textbox12.Text.Trim) & "' "
        End If
        If Me.textbox12.Text.Trim.Length = 0 And Me.textbox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND M.NUMMONEDA <= '" & Comillas(Me.textbox13.Text.Trim) & "' "
        End If
        'sucursal
        If Me.txtNumSucursalHasta.Text.Trim.Length <> 0 And Me.txtNumSucursalDesde.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND S.NUMSUCURSAL >= '" & Comillas(Me.txtNumSucursalDesde.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.txtNumSucursalHasta.Text.Trim) & "' "
        End If
        If Me.txtNumSucursalDesde.Text.Trim.Length <> 0 And Me.txtNumSucursalHasta.Text.Trim.Length = 0 Then
            condiciones = condiciones + " AND S.NUMSUCURSAL >= '" & Comillas(Me.txtNumSucursalDesde.Text.Trim) & "' "
        End If
        If Me.txtNumSucursalDesde.Text.Trim.Length = 0 And Me.txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND S.NUMSUCURSAL <= '" & Comillas(Me.txtNumSucursalHasta.Text.Trim) & "' "
        End If
        ' comprobante numeracion
        If Me.textbox11.Text.Trim.Length <> 0 And Me.textbox10.Text.Trim.Length <> 0 Then
            ' textbox11 gives the lower and textbox10 the upper voucher-type bound.
            condiciones = condiciones + " AND TC.NUMTIPOCOMPRO >= '" & Comillas(Me.textbox11.Text.Trim) & "' AND TC.NUMTIPOCOMPRO <= '" & Comillas(Me.textbox10.Text.Trim) & "' "
        End If
        If Me.textbox11.Text.Trim.Length <> 0 And Me.textbox10.Text.Trim.Length = 0 Then
            condiciones = condiciones + " AND TC.NUMTIPOCOMPRO >= '" & Comillas(Me.textbox11.Text.Trim) & "' "
        End If
        If Me.textbox11.Text.Trim.Length = 0 And Me.textbox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND TC.NUMTIPOCOMPRO <= '" & Comillas(Me.textbox10.Text.Trim) & "' "
        End If
        'fechas 
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both ends; the dates go in as the controls' FechaCadena text cast
            ' to DATETIME, so that text must be in a form the database can convert.
            condiciones = condiciones & " AND V.FECHAVENTA" & " BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND V.FECHAVENTA" & " >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND V.FECHAVENTA" & " <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' cuenta contable 
        If TxtConta1.Cuenta <> "0" And TxtConta2.Cuenta <> "0" Then
            ' CuentaNumero cannot throw here because Validaciones has already rejected non-numeric
            ' accounts. Example: accounts 0011050 and 11100 give AND PL.NUMPLANCUENTA >= 11050 AND
            ' PL.NUMPLANCUENTA <= 11100.
            condiciones += "AND PL.NUMPLANCUENTA >= " & CuentaNumero(TxtConta1.Cuenta) & " AND PL.NUMPLANCUENTA <= " & CuentaNumero(TxtConta2.Cuenta) & " "
        End If
        If TxtConta1.Cuenta <> "0" And TxtConta2.Cuenta = "0" Then
            condiciones += "AND PL.NUMPLANCUENTA >= " & CuentaNumero(TxtConta1.Cuenta) & ""
        End If
        If TxtConta1.Cuenta = "0" And TxtConta2.Cuenta <> "0" Then
            condiciones += "AND PL.NUMPLANCUENTA <= " & CuentaNumero(TxtConta2.Cuenta) & " "
        End If
        'productos
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            ' Product, seller and state bounds use the text as typed, untrimmed, matching the
            ' comparisons in Validaciones.
            condiciones += "AND P.CODIGOBARRA >= '" & Comillas(TextBox5.Text) & "' AND P.CODIGOBARRA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones += "AND P.CODIGOBARRA >= '" & Comillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones += "AND P.CODIGOBARRA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        'vendedor
        If TextBox8.Text.Length <> 0 And TextBox9.Text.Length <> 0 Then
            condiciones += "AND VE.NUMVENDEDOR >= '" & Comillas(TextBox8.Text) & "' AND VE.NUMVENDEDOR  <= '" & Comillas(TextBox9.Text) & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox9.Text.Length = 0 Then
            condiciones += "AND VE.NUMVENDEDOR  >= '" & Comillas(TextBox8.Text) & "'"
        End If
        If TextBox8.Text.Length = 0 And TextBox9.Text.Length <> 0 Then
            condiciones += "AND VE.NUMVENDEDOR  <= '" & Comillas(TextBox9.Text) & "' "
        End If
        'estado producto
        If TEXTBOX14.Text.Length <> 0 And TEXTBOX15.Text.Length <> 0 Then
            condiciones += "and EP.NUMESTADOPRODUCTO >= '" & Comillas(TEXTBOX14.Text) & "' and EP.NUMESTADOPRODUCTO <= '" & Comillas(TEXTBOX15.Text) & "' "
        End If
        If TEXTBOX14.Text.Length <> 0 And TEXTBOX15.Text.Length = 0 Then
            condiciones += "and EP.NUMESTADOPRODUCTO >= '" & Comillas(TEXTBOX14.Text) & "'"
        End If
        If TEXTBOX14.Text.Length = 0 And TEXTBOX15.Text.Length <> 0 Then
            condiciones += "and EP.NUMESTADOPRODUCTO <= '" & Comillas(TEXTBOX15.Text) & "' "
        End If
        If Not FlatRadioButton1.Checked Then
            If FlatRadioButton2.Checked Then
                condiciones += " AND ISNULL(V.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked Then
                condiciones += " AND ISNULL(V.MODALIDADPAGO, 0) = 1"
            End If
        End If
    End Sub

    Sub infResumenIVA()
        Principal.Ver = New VerInformes
        Dim orden As Integer
        Dim orden1 As Integer
        Dim tipo As Integer
        Dim agrupar As Integer

        If FlatRadioButton1.Checked = True Then
            orden = 0
        ElseIf FlatRadioButton2.Checked = True Then
            orden = 1
        ElseIf FlatRadioButton3.Checked = True Then
            orden = 2
        End If
        If FlatRadioButton6.Checked = True Then
            orden1 = 0
        Else
            orden1 = 1
        End If
        If FlatRadioButton8.Checked = True Then
            agrupar = 0
        ElseIf FlatRadioButton9.Checked = True Then
            agrupar = 1
        ElseIf FlatRadioButton10.Checked = True Then
            agrupar = 2
        End If

        ' Diario picks the daily report class and Mensual the monthly one; both report methods get
        ' the same arguments: the descriptions shown in the labels, both date texts, the report
        ' currency code, number, description and rate, canDecimales, condiciones and the three
        ' option codes.
        If FlatRadioButton4.Checked = True Then
            Principal.reporte = New Reportes.infVentasIVADiarioNvo
            Principal.reporte.SetDataSource(Principal.informe.infResumenVentasIVADiario(lblDescripSucursalDesde.Text, lblDescripSucursalHasta.Text, Label7.Text, _
            Label17.Text, Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, TextBox7.Tag, _
            TextBox7.Text, Label15.Text, TxtMoneda1.Text, canDecimales, condiciones, Label24.Text, Label19.Text, orden, orden1, Label8.Text, Label28.Text, _
            Label10.Text, Label18.Text, agrupar))

        ElseIf FlatRadioButton5.Checked = True Then

            Principal.reporte = New Reportes.infVentasIVAMensualNvo
            Principal.reporte.SetDataSource(Principal.informe.infResumenVentasIVAMensual(lblDescripSucursalDesde.Text, lblDescripSucursalHasta.Text, Label7.Text, _
            Label17.Text, Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, TextBox7.Tag, _
            TextBox7.Text, Label15.Text, TxtMoneda1.Text, canDecimales, condiciones, Label24.Text, Label19.Text, orden, orden1, Label8.Text, Label28.Text, _
            Label10.Text, Label18.Text, agrupar))

        End If
        ' The viewer hides its group tree, shows Principal.reporte and opens maximized with Show,
        ' which does not block this form, so the criteria can be changed and another report opened
        ' alongside.
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()

    End Sub


End Class
End Namespace
