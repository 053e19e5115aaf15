' Collects the filters for a sales VAT summary report (branch, date, client, currency, voucher
' type and cash or credit sale) and opens the report in a viewer. Load fills in defaults: the
' user's own branch, today's date, and the default currency with its rate. It also reads the
' window state and gradient colours from ElriVo.xml, which closing writes back. Each code box
' filters keys, opens a lookup on '*', moves focus with Enter and the arrow keys, and checks its
' code against the table on Validated, showing the description in a label. Show runs Validaciones,
' then ArmarCondicion to build the SQL conditions kept in condiciones, then infResumenIVA, which
' passes them to the report's data source.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Namespace Stock
Partial Public Class RangoResumenIVA
    Inherits System.Windows.Forms.Form

    Dim SentInformes As New SentInformes.Informes
    Dim ann As New Funcion.Sistema
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Built by ArmarCondicion as a run of " AND ..." SQL fragments and read by infResumenIVA. It
    ''' is reset to empty on each build, so it reflects only the boxes as they stood when Show was
    ''' pressed.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Decimal places for amounts in the currency of TextBox7, set by DecimalMoneda: 0 when that
    ''' currency's DECIMALES is "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    Private orden As String = ""
    Private ordenforma As String
    ''' <summary>
    ''' Symbol of the currency whose code is in TextBox7.Tag, filled by SimboloMoneda.
    ''' </summary>
    Dim SimbolosMoneda As String
    Dim sentFuncion As New Funcion.Funcion

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints at once so OnPaintBackground draws the gradient with the new colour.
        Me.Refresh()
        ' Colors are kept by Name so that Configuraciones can turn them back into colors with
        ' Global.Funcion.Funcion.AColor.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linGrad As Brush
        ' When the form is minimized the client rectangle has zero size and LinearGradientBrush
        ' throws. The empty Catch then leaves the background unpainted, and linGrad stays Nothing,
        ' which the check in Finally allows for.
        Try

            linGrad = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linGrad, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not linGrad Is Nothing Then
                linGrad.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A gradient depends on the whole client size, so the form is repainted in full on every
    ''' resize, not only the strip that was newly exposed.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Load throws if the file or the
    ''' configuration/Usuario node is missing.
    ''' </summary>
    Sub Configuraciones()
        'Recuperamos las propiedades del formulario
        Dim objeto As XmlNode
        Dim objetos As System.Collections.IEnumerator
        Dim appPath As Assembly = Assembly.GetExecutingAssembly
        Dim strexepath As String = appPath.Location
        Dim strPath As String = strexepath
        strPath = Path.GetDirectoryName(strexepath)
        ' The file is looked for next to the executing assembly, so its location follows the
        ' program's install folder.
        Dim fXmlFile As New FileInfo(strPath & "\ElriVo.xml")
        Dim dXmlDoc As New XmlDocument()
        dXmlDoc.Load(fXmlFile.FullName)

        ' Only direct children of configuration/Usuario are read, and each add element holds one
        ' key/value pair. For a form named RangoResumenIVA, the keys matched are RangoResumenIVA
        ' (window state), RangoResumenIVAColor1 and RangoResumenIVAColor2.
        objetos = dXmlDoc("configuration")("Usuario").GetEnumerator
        While objetos.MoveNext
            objeto = CType(objetos.Current, XmlNode)
            If objeto.Name = "add" Then
                ' An add element without a key attribute makes GetNamedItem return Nothing, and
                ' reading Value then throws.
                If objeto.Attributes.GetNamedItem("key").Value = Me.Name Then
                    ' A value of "1" maximizes the window; any other value, such as "0", leaves it
                    ' Normal.
                    If objeto.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If objeto.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    ' The stored value is the Color.Name string that _Closing wrote, and AColor
                    ' turns it back into a Color.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(objeto.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objeto.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(objeto.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        End While
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Writes the window state and both gradient colours back into ElriVo.xml, as the counterpart
    ''' of Configuraciones. Only add elements that already exist are updated; a key missing from the
    ''' file is not created, so that setting is not kept. The file is loaded and saved inside
    ''' Closing, so a missing or unreadable file raises an error while the form is closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objeto As XmlNode
        Dim objetos As System.Collections.IEnumerator
        Dim appPath As Assembly = Assembly.GetExecutingAssembly
        Dim strexepath As String = appPath.Location
        Dim strPath As String = strexepath
        strPath = Path.GetDirectoryName(strexepath)
        Dim fXmlFile As New FileInfo(strPath & "\ElriVo.xml")
        Dim dXmlDoc As New XmlDocument()
        dXmlDoc.Load(fXmlFile.FullName)

        objetos = dXmlDoc("configuration")("Usuario").GetEnumerator
        While objetos.MoveNext
            objeto = CType(objetos.Current, XmlNode)
            If objeto.Name = "add" Then
                If objeto.Attributes.GetNamedItem("key").Value = Me.Name Then
                    ' A minimized window counts as not maximized and is saved as "0", so the form
                    ' next opens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        objeto.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objeto.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objeto.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    ' Color.Name gives a known colour's name, such as "Blue", and for any other
                    ' colour its ARGB value in hex, such as "ff336699". AColor in Configuraciones
                    ' receives whichever form was saved.
                    objeto.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If objeto.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    objeto.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        End While
        ' Save rewrites the whole document, keeping every other entry as it was loaded.
        dXmlDoc.Save(fXmlFile.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Esc (character 27). It is attached to the form's KeyPress in Texto, not
    ''' through Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips in code and hooks Salir. Load calls it once; each further call
    ''' would subscribe Salir again.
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
        GroupBox1.Text = "Venta"
        FlatRadioButton1.Text = "Todos"
        FlatRadioButton2.Text = "Contado"
        FlatRadioButton3.Text = "Crédito"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Resets every criterion to its starting value. SucCodigoPertenece "NULL" means the user is
    ''' not tied to a branch, so both branch boxes are cleared and stay editable. Otherwise both
    ''' boxes are set to that branch, and its number and description are looked up. Both are then
    ''' made read-only, which also turns off the '*' lookup in their KeyPress handlers.
    ''' </summary>
    Sub limpiar()
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else
            ' SucCodigoPertenece holds the branch code. The box shows the branch number and keeps
            ' the code in Tag, the same split every lookup box in this form uses.
            txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursalDesde.Tag = SucCodigoPertenece
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            ' With the branch fixed, focus skips to the first client box.
            TextBox3.Focus()
        End If
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        ' Both dates start as today, so by default the report covers only today's sales.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        textbox12.Text = ""
        textbox13.Text = ""
        textbox10.Text = ""
        textbox11.Text = ""
        TxtMoneda1.Text = ""
        textbox14.Clear()
        Label7.Text = ""
        Label17.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label15.Text = ""
        Label24.Text = ""
        Label19.Text = ""
        ' The default currency must be loaded before its rate, because MonedaCotizacion looks the
        ' rate up by TextBox7.Tag.
        MonedaPredeterminada()
        MonedaCotizacion()
        FlatRadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Loads the default currency through Predeterminado and binds its number to TextBox7.Text, its
    ''' code to TextBox7.Tag and its name to Label15, then fetches its rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dts As New DataSet
            dts = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are removed first, because adding a second binding to the same
            ' property throws, and this method runs many times: from Load, limpiar and the
            ' Validated handlers.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", dts, "Table.DESMONEDA")) 'relaciono cada columna con su control correspondiente para mostrar los datos
            TextBox7.DataBindings.Add(New Binding("Text", dts, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dts, "Table.CODMONEDA")) 'este es el enlace de datos que no aparece y lo guardamos en la propiedad TAG de los TextBox
            MonedaCotizacion()
        Catch ex As Exception
        Finally
            ' Any failure is swallowed. The Finally then reports a missing default when the bound
            ' text is still empty, for example when the DataSet has no rows.
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub SimboloMoneda()
        ' Looks up SIMBOLO for the currency whose code is in TextBox7.Tag and keeps it in
        ' SimbolosMoneda.
        Dim SimboloMoneda As String = funcion.Descripcion_Tabla("SIMBOLO", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
        SimbolosMoneda = SimboloMoneda
    End Sub

    ''' <summary>
    ''' Fetches the rate of the currency in TextBox7.Tag for today's date and leaves it as plain
    ''' text in TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dts As New DataSet
            dts = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox7.Tag, Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Venta from the first row of the DataSet into
            ' Text.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear() 'borro los enlaces de datos para que no me de error cuando modifique los datos del control TextBox2
            Dim valor As Decimal
            ' Converting the text to Decimal throws when no rate was found and Text is empty. The
            ' Catch swallows the error, and the Finally shows the missing-rate message for today's
            ' date.
            valor = TxtMoneda1.Text  'paso los datos del Textbox2 a mi variable valor
            TxtMoneda1.TextoSQL(TxtMoneda1.Text) 'le quito las comas que me puso el Textformat en la varibale valor y le paso valor al control textbox2 porque sino me da error por el formato.
        Catch ex As Exception
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Now.ToShortDateString & " , por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sets the number of decimals for amounts. If the currency in TextBox7.Tag has DECIMALES "0",
    ''' the result is 0; any other returned value, for example "2", gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim [DeCimal] As String = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
        If [DeCimal] = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Selects the whole text and focuses the box, so the next keystroke replaces the rejected
    ''' value.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal: A'B becomes
    ''' A''B.
    ''' </summary>
    Private Function ComillaSQL(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Order matters here. limpiar loads the default currency, and DecimalMoneda reads that
    ''' currency's code from TextBox7.Tag, so it must run after. Configuraciones runs after the
    ''' captions are set, applying the saved window state and colours.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada()
        DecimalMoneda()
        ' Focus goes to the first branch box even when limpiar has made it read-only.
        txtNumSucursalDesde.Focus()
    End Sub

    ''' <summary>
    ''' The report runs only when every range is in order. ArmarCondicion must come before
    ''' infResumenIVA, because the report reads the condiciones it leaves behind.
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

    'Seteo las teclas que sirven para buscar
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Filters keys for the lower client bound. Characters outside buscacodigo are dropped,
        ' Enter moves to textbox14, and '*' opens the client lookup.
        Dim buscacodigo As String
        'Defino las teclas que actuan como buscadas
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' The allowed set is letters (including ñ and accented vowels), digits, / & # @, Backspace
        ' (8), Enter (13), space and '*'. A key such as '-' or '.' is not in it, so keyascii
        ' becomes 0 and the key is dropped.
        buscacodigo = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"

        If InStr(buscacodigo, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                textbox14.Focus()
            End If
        End If
        ' The '*' (42) never reaches the box: after the lookup, keyascii is set to 0 so the
        ' asterisk is discarded.
        If keyascii = 42 Then
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            ' The chosen key comes back in the shared Campo_clave_tablas. A value of 0 is taken as
            ' no choice and clears the box, its Tag and the name label.
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label7.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                ' The box shows NUMCLIENTE while Tag keeps CODCLIENTE. The label shows first name
                ' then surname, while the lookup list shows surname first.
                TextBox3.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                Label7.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts the table and column names into the shared search variables, opens BuscarCodigo
    ''' modally, and on OK copies the selected code into Campo_clave_tablas. It sets
    ''' Campo_clave_tablas to 0 first, so a cancelled search leaves 0, which the callers treat as no
    ''' selection.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim busqueda As parametros
        Dim f2 As New BuscarCodigo
        Dim ofuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        f2.Text = nombre_tabla
        f2.ShowDialog()
        If f2.DialogResult = DialogResult.OK Then
            busqueda = f2.ResultadoBusqueda
            Campo_clave_tablas = busqueda.CodBuscar

        End If
        ' The dialog is disposed here because ShowDialog does not dispose a form when it closes.
        f2.Dispose()
    End Sub
    ''' <summary>
    ''' Same filtering as TextBox3_KeyPress, but for the upper client bound, with Enter moving to
    ''' textbox12. It also handles textbox14, yet the body reads and writes only TextBox4 and
    ''' Label17, whichever box raised the event.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress, textbox14.KeyPress
        Dim buscacodigo As String
        'Defino las teclas que actuan como buscadas
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        buscacodigo = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"

        If InStr(buscacodigo, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                textbox12.Focus()
            End If
        End If
        If keyascii = 42 Then
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label17.Text = ""
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                Label17.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The currency box has no character filter. Every key is typed as it is, except '*', which
    ''' opens the currency lookup, and Enter, which moves to the rate.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda1.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label15.Text = ""
            Else
                ' Tag takes the new CODMONEDA here; the rate and the decimals are refreshed when
                ' the box is validated.
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A '*' in a date box shows the control's own Mensaje instead of opening a lookup. e.Handled
    ''' is left unset, so the key still reaches the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Fecha2.Focus()
        End If
        If keyascii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            textbox11.Focus()
        End If
        If keyascii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Upper voucher-type bound, used with &lt;= in ArmarCondicion. There is no character filter;
    ''' Enter moves to TextBox3 and '*' looks up TIPOCOMPROBANTE.
    ''' </summary>
    Private Sub TEXTBOX10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox3.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                textbox10.Tag = 0
                textbox10.Text = ""
                Label19.Text = ""
            Else
                textbox10.Tag = Campo_clave_tablas
                textbox10.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower voucher-type bound, used with &gt;= in ArmarCondicion; Enter moves on to textbox10.
    ''' </summary>
    Private Sub TEXTBOX11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox11.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            textbox10.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                textbox11.Tag = 0
                textbox11.Text = ""
                Label24.Text = ""
            Else
                textbox11.Tag = Campo_clave_tablas
                textbox11.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower currency bound for the filter on M.NUMMONEDA. It is separate from TextBox7, whose
    ''' currency drives the rate and the decimals.
    ''' </summary>
    Private Sub TEXTBOX12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox12.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            textbox13.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                textbox12.Tag = 0
                textbox12.Text = ""
                Label21.Text = ""
            Else
                textbox12.Tag = Campo_clave_tablas
                textbox12.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper currency bound; Enter continues to TextBox7.
    ''' </summary>
    Private Sub TEXTBOX13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox13.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Me.TextBox7.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                textbox13.Tag = 0
                textbox13.Text = ""
                Label23.Text = ""
            Else
                textbox13.Tag = Campo_clave_tablas
                textbox13.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the Show button, so pressing Enter once more runs the report.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows walk the boxes in a ring. Going Down, the order is
    ''' txtNumSucursalDesde, txtNumSucursalHasta, Fecha1, Fecha2, textbox11, textbox10, TextBox3,
    ''' textbox14, textbox12, textbox13, TextBox7, TxtMoneda1, then back to txtNumSucursalDesde. Up
    ''' goes the other way. Each KeyDown handler holds its own two neighbours, so inserting a box
    ''' means changing the handlers on both sides.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox10.Focus()
            Case Keys.Down
                textbox14.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Shared by TextBox4 and textbox14, so both have TextBox3 above them and textbox12 below.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown, textbox14.KeyDown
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
                textbox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtNumSucursalHasta.Focus()
            Case Keys.Down
                Me.Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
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
                textbox14.Focus()
            Case Keys.Down
                textbox13.Focus()
        End Select
    End Sub

    Private Sub TEXTBOX13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox12.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                txtNumSucursalDesde.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs once focus has left the box. An unknown number (Validar_Tabla returns 0) clears the box
    ''' and the label, reports it and puts focus back; a known one shows the client's name. An empty
    ''' box is allowed and means no lower client bound.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo) = 0 Then
                Label7.Text = ""
                Mensaje("Cliente no esta definido")
                TextBox3.Text = ""
                TextBox3.Focus()
            Else
                Label7.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            End If
        Else
            Label7.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shared with textbox14, like the KeyPress handler, and likewise checks only TextBox4.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated, textbox14.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo) = 0 Then
                Label17.Text = ""
                Mensaje("Cliente no esta definido")
                TextBox4.Text = ""
                TextBox4.Focus()
            Else
                Label17.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
            End If
        Else
            Label17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The currency box never stays empty or unknown: both cases fall back to the default currency
    ''' and its rate. A valid number updates Tag to its CODMONEDA, because the rate lookup and
    ''' DecimalMoneda read the code from Tag, not the number from Text.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = 0 Then
                Label15.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox7.Text = ""
                TextBox7.Focus()
                Label15.Text = ""
                MonedaPredeterminada()
                MonedaCotizacion()
            Else
                TextBox7.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            MonedaPredeterminada()
            MonedaCotizacion()
        End If
        ' Runs on every path, because the decimal count depends on whichever currency ended up in
        ' the box.
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Shows the date control's Mensaje every time focus leaves the box.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TEXTBOX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox10.Validated
        If textbox10.Text.Trim.Length > 0 Then
            ' The third argument is a condition ending in CODEMPRESA = , with EmpCodigo passed as
            ' the next argument, and the number is quoted through ComillaSQL. Unlike the client
            ' and currency boxes, an unknown voucher type keeps its text, and focus moves on.
            If funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & ComillaSQL(textbox10.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = False Then
                Label19.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", textbox10.Text, EmpCodigo)
            End If
        Else
            Label19.Text = ""
        End If
    End Sub

    Private Sub TEXTBOX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox11.Validated
        If textbox11.Text.Trim.Length > 0 Then
            If funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & ComillaSQL(textbox11.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = False Then
                Label24.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", textbox11.Text, EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub

    Private Sub TEXTBOX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox12.Validated
        If textbox12.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", textbox12.Text, EmpCodigo) = 0 Then
                Label21.Text = ""
                Mensaje("Moneda no esta definida")
                textbox12.Text = ""
                textbox12.Focus()
            Else
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", textbox12.Text, EmpCodigo)
                ' The rate is fetched again only when the rate box is empty, and it is still the
                ' rate of TextBox7's currency, not of this bound.
                If TxtMoneda1.Text.Trim.Length = 0 Then MonedaCotizacion()
            End If
        Else
            Label21.Text = ""
        End If
    End Sub

    Private Sub TEXTBOX13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox13.Validated
        If textbox13.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", textbox13.Text, EmpCodigo) = 0 Then
                Label23.Text = ""
                Mensaje("Moneda no esta definida")
                textbox13.Text = ""
                textbox13.Focus()
            Else
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", textbox13.Text, EmpCodigo)
                If TxtMoneda1.Text.Trim.Length = 0 Then MonedaCotizacion()
            End If
        Else
            Label23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' An empty currency falls back to the default currency and its rate. An empty rate on its own
    ''' is fetched again for the current currency, and a rate the user typed is kept.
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

    ''' <summary>
    ''' Checks each from/to pair in turn and stops at the first one out of order, showing a message
    ''' and focusing the box concerned. A pair with one side empty is not checked. Branch, voucher,
    ''' client and currency numbers are compared as text, not as numbers, so "10" counts as lower
    ''' than "9". Only the dates are compared as dates, through FechaDate.
    ''' </summary>
    Function Validaciones()
        If txtNumSucursalHasta.Text.Trim.Length <> 0 And txtNumSucursalDesde.Text.Trim.Length <> 0 Then
            If txtNumSucursalHasta.Text.Trim < txtNumSucursalDesde.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique...")
                SeleccionaTexto(txtNumSucursalHasta)
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        If textbox11.Text.Trim.Length <> 0 And textbox10.Text.Trim.Length <> 0 Then
            ' textbox11 is the lower voucher bound here and in ArmarCondicion, so textbox11
            ' sorting above textbox10 is the error.
            If textbox11.Text.Trim > textbox10.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(textbox10)
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox4)
                Return False
            End If
        End If
        If textbox12.Text.Trim.Length <> 0 And textbox13.Text.Trim.Length <> 0 Then
            If textbox12.Text.Trim > textbox13.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(textbox13)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Turns the boxes into SQL conditions over the table aliases CL, M, S, SP, TC and V, each
    ''' beginning with AND, so the string can only follow an existing WHERE condition. Each range
    ''' adds both bounds, one bound or nothing, depending on which boxes are filled. For example,
    ''' TextBox3 = 100 with TextBox4 empty adds only CL.NUMCLIENTE &gt;= '100'.
    ''' </summary>
    Public Sub ArmarCondicion()
        condiciones = ""
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' Values go in as quoted strings, so the database orders them as text, the same way
            ' Validaciones compares them.
            condiciones &= " AND CL.NUMCLIENTE >= '" & ComillaSQL(TextBox3.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & ComillaSQL(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones &= " AND CL.NUMCLIENTE >= '" & ComillaSQL(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= " AND CL.NUMCLIENTE <= '" & ComillaSQL(TextBox4.Text.Trim) & "' "
        End If
        If textbox12.Text.Trim.Length <> 0 And textbox13.Text.Trim.Length <> 0 Then
            condiciones &= " AND M.NUMMONEDA >= '" & ComillaSQL(textbox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & ComillaSQL(textbox13.Text.Trim) & "' "
        End If
        If textbox12.Text.Trim.Length <> 0 And textbox13.Text.Trim.Length = 0 Then
            condiciones &= " AND M.NUMMONEDA >= '" & ComillaSQL(textbox12.Text.Trim) & "' "
        End If
        If textbox12.Text.Trim.Length = 0 And textbox13.Text.Trim.Length <> 0 Then
            condiciones &= " AND M.NUMMONEDA <= '" & ComillaSQL(textbox13.Text.Trim) & "' "
        End If
        If txtNumSucursalHasta.Text.Trim.Length <> 0 And txtNumSucursalDesde.Text.Trim.Length <> 0 Then
            ' A sale passes the branch filter when either S.NUMSUCURSAL or SP.NUMSUCURSAL lies in
            ' the range.
            condiciones &= " AND ((S.NUMSUCURSAL >= '" & ComillaSQL(txtNumSucursalDesde.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & ComillaSQL(txtNumSucursalHasta.Text.Trim) & "' )  OR (SP.NUMSUCURSAL >= '" & ComillaSQL(txtNumSucursalDesde.Text.Trim) & "' AND SP.NUMSUCURSAL <= '" & ComillaSQL(txtNumSucursalHasta.Text.Trim) & "' ) ) "
        End If
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length = 0 Then
            condiciones &= " AND (S.NUMSUCURSAL >= '" & ComillaSQL(txtNumSucursalDesde.Text.Trim) & "' OR SP.NUMSUCURSAL >= '" & ComillaSQL(txtNumSucursalDesde.Text.Trim) & "') "
        End If
        If txtNumSucursalDesde.Text.Trim.Length = 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            condiciones &= " AND (S.NUMSUCURSAL <= '" & ComillaSQL(txtNumSucursalHasta.Text.Trim) & "' OR SP.NUMSUCURSAL <= '" & ComillaSQL(txtNumSucursalHasta.Text.Trim) & "' )"
        End If
        If textbox11.Text.Trim.Length <> 0 And textbox10.Text.Trim.Length <> 0 Then
            condiciones &= " AND TC.NUMTIPOCOMPRO >= '" & ComillaSQL(textbox11.Text.Trim) & "' AND TC.NUMTIPOCOMPRO <= '" & ComillaSQL(textbox10.Text.Trim) & "' "
        End If
        If textbox10.Text.Trim.Length <> 0 And textbox11.Text.Trim.Length = 0 Then
            condiciones &= " AND TC.NUMTIPOCOMPRO <= '" & ComillaSQL(textbox10.Text.Trim) & "' "
        End If
        If textbox10.Text.Trim.Length = 0 And textbox11.Text.Trim.Length <> 0 Then
            condiciones &= " AND TC.NUMTIPOCOMPRO >= '" & ComillaSQL(textbox11.Text.Trim) & "' "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both ends, so equal dates select that one day; a FECHAVENTA later
            ' than midnight on the end date falls outside the range.
            condiciones &= " AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones &= " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones &= " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If FlatRadioButton1.Checked = False Then
            If FlatRadioButton2.Checked Then 'Si es CONTADO 
                condiciones &= " AND ISNULL(V.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked Then 'Si es CREDITO
                condiciones &= " AND ISNULL(V.MODALIDADPAGO, 0) = 1"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same character filter as the client boxes; Enter moves to txtNumSucursalHasta. The '*' opens
    ''' the branch lookup only while the box is editable. When limpiar has made it read-only, the
    ''' asterisk falls through unhandled, and the read-only box ignores it.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress
        Dim buscacodigo As String
        'Defino las teclas que actuan como buscadas
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        buscacodigo = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"

        If InStr(buscacodigo, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                txtNumSucursalHasta.Focus()
            End If
        End If
        If keyascii = 42 And txtNumSucursalDesde.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                txtNumSucursalDesde.Tag = 0
                txtNumSucursalDesde.Text = ""
                lblDescripSucursalDesde.Text = ""
            Else
                txtNumSucursalDesde.Tag = Campo_clave_tablas
                txtNumSucursalDesde.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                lblDescripSucursalDesde.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper branch bound, with the same filter and read-only guard; Enter moves on to Fecha1.
    ''' </summary>
    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress
        Dim buscacodigo As String
        'Defino las teclas que actuan como buscadas
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        buscacodigo = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"

        If InStr(buscacodigo, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.Fecha1.Focus()
            End If
        End If
        If keyascii = 42 And txtNumSucursalHasta.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                txtNumSucursalHasta.Tag = 0
                txtNumSucursalHasta.Text = ""
                lblDescripSucursalHasta.Text = ""
            Else
                txtNumSucursalHasta.Tag = Campo_clave_tablas
                txtNumSucursalHasta.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                lblDescripSucursalHasta.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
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
                Me.txtNumSucursalDesde.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Unlike the client boxes, an unknown branch only clears the text and the label; focus is not
    ''' pulled back.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        If Me.txtNumSucursalDesde.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo) = 0 Then
                lblDescripSucursalDesde.Text = ""
                Mensaje("Sucursal no esta definido")
                txtNumSucursalDesde.Text = ""
            Else
                lblDescripSucursalDesde.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo)
            End If
        Else
            lblDescripSucursalDesde.Text = ""
        End If
    End Sub
    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        If Me.txtNumSucursalHasta.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalHasta.Text, EmpCodigo) = 0 Then
                lblDescripSucursalHasta.Text = ""
                Mensaje("Sucursal no esta definido")
                txtNumSucursalHasta.Text = ""
            Else
                lblDescripSucursalHasta.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalHasta.Text, EmpCodigo)
            End If
        Else
            lblDescripSucursalHasta.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The VAT of the sales of the ranges (SentInformes.Informes.infResumenIVA) in the VAT report.
    ''' </summary>
    Private Sub infResumenIVA()
        ' A new viewer and a new report object are created on each Show, so every run opens its
        ' own window.
        Ver = New VerInformes
        reporte = New Reportes.infVentasIVA
        ' The description labels and date strings are passed along with condiciones, which
        ' ArmarCondicion must have filled just before.
        reporte.SetDataSource(informe.infResumenIVA(lblDescripSucursalDesde.Text, lblDescripSucursalHasta.Text, Label7.Text, Label17.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label15.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        ' The viewer opens maximized with Show, not ShowDialog, so the criteria form stays usable
        ' behind it for another run.
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
