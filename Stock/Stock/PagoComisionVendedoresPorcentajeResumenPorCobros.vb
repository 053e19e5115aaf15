' Collects a seller-number range, a date range, a report currency with its rate and a day count,
' then builds seller filter fragments and runs the commission-by-collections report. On load it
' styles the controls, resets the fields, reads window state and gradient colours from an XML
' settings file, and looks up the currency's decimals and rate. On closing it writes the window
' state and colours back to that file. Key handlers move focus in a fixed order, restrict date
' keys and open a seller lookup on '*'. ComboBox5.Tag carries the currency code and must be set
' before DecimalMoneda and MonedaCotizacion run.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.Control
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Configuration
Imports System.Data.OleDb
Imports System.Xml
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class PagoComisionVendedoresPorcentajeResumenPorCobros
    Dim SentInformes As New SentInformes.Informes
    ReadOnly sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Reset by ArmarCondicion before each report: condiciones is either empty or a " WHERE ..."
    ''' clause on VN.NUMVENDEDOR, and condicionVendedor holds the same range as " AND ..." so it can
    ''' be appended to a query that already has a WHERE.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionVendedor As String = ""
    Dim recalcostopromedio As Boolean
    ''' <summary>
    ''' DECIMALES value of the selected currency, set by DecimalMoneda.
    ''' </summary>
    Dim decimales As Integer
    ''' <summary>
    ''' 0 when the currency has no decimals, otherwise CANDECIMALESIMPORTE (see DecimalMoneda).
    ''' </summary>
    Dim canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Shared reader, opened and closed inside cargarcombobox5.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Colour names captured in ColorChanged; Configuraciones and the closing handler read the
    ''' colour controls directly.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True

#Region "Controles"
#End Region

#Region "Colores y demás configuraciones"
    ''' <summary>
    ''' Refresh repaints the gradient, and OnPaintBackground reads the colour controls directly, so
    ''' it does not matter that the names are stored after the repaint.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. Errors are swallowed so a failed paint does not
    ''' raise. For example, a zero-sized client area while minimized makes the LinearGradientBrush
    ''' constructor throw.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush = Nothing
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Disposing in Finally releases the GDI brush even when FillRectangle fails. The
            ' Nothing check covers the case where the constructor itself threw.
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try
    End Sub



    ''' <summary>
    ''' The gradient is stretched over the whole ClientRectangle, so every size change needs a full
    ''' repaint, not only the newly exposed strip.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#End Region

#Region "Configuraciones del Form"
    ''' <summary>
    ''' Reads the XML file that sits beside the running assembly and walks the "add" children of
    ''' configuration/Usuario by their key attribute. A value of "1" for this form's key maximizes
    ''' the window, and any other value leaves it normal. The two colour keys are turned into
    ''' colours with Color.FromName. There is no Try here, so a missing file, a missing Usuario node
    ''' or an "add" node without key/value throws straight out to the Load handler.
    ''' </summary>
    Sub Configuraciones()

        Dim Ensamblado As System.Reflection.Assembly
        Dim rutaAplicacion As String
        Dim DirApp As String
        Dim ArchivoConfig As IO.FileInfo
        Dim ArchivoXML As XmlDocument
        Dim NodoPrincipal, nodoItem As XmlNode

        Ensamblado = Reflection.Assembly.GetExecutingAssembly
        rutaAplicacion = Ensamblado.Location
        DirApp = rutaAplicacion
        DirApp = IO.Path.GetDirectoryName(rutaAplicacion)
        ArchivoConfig = New IO.FileInfo(DirApp & "\ElriVo.xml")
        ArchivoXML = New XmlDocument
        ArchivoXML.Load(ArchivoConfig.FullName)
        ' The XmlNode string indexers return the first child element with that name, or Nothing
        ' when there is none.
        NodoPrincipal = ArchivoXML("configuration")("Usuario")

        For Each nodoItem In NodoPrincipal
            If nodoItem.Name = "add" Then

                If nodoItem.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobros" Then
                    If nodoItem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodoItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodoItem.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodoItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodoItem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

#End Region

#Region "Codigos Generador"

#End Region

#Region "Funciones Solo para este Formulario"

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the same file, overwrites the value of the three
    ''' existing keys with the current state and colour names, then saves the whole document. Keys
    ''' that are not already present are not created. A form closed while minimized is stored as
    ''' "0", like a normal one.
    ''' </summary>
    Private Sub RangoComisionVendedoresPorcentajeResumenPorCobros_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Ensamblado As System.Reflection.Assembly
        Dim rutaAplicacion As String
        Dim DirApp As String
        Dim ArchivoConfig As IO.FileInfo
        Dim ArchivoXML As XmlDocument
        Dim NodoPrincipal, nodoItem As XmlNode

        Ensamblado = Reflection.Assembly.GetExecutingAssembly
        rutaAplicacion = Ensamblado.Location
        DirApp = rutaAplicacion
        DirApp = IO.Path.GetDirectoryName(rutaAplicacion)
        ArchivoConfig = New IO.FileInfo(DirApp & "\ElriVo.xml")
        ArchivoXML = New XmlDocument
        ArchivoXML.Load(ArchivoConfig.FullName)

        NodoPrincipal = ArchivoXML("configuration")("Usuario")
        For Each nodoItem In NodoPrincipal

            If nodoItem.Name = "add" Then

                If nodoItem.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobros" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodoItem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoItem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodoItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    nodoItem.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If nodoItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    nodoItem.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If

        Next
        ArchivoXML.Save(ArchivoConfig.FullName)

    End Sub

    ''' <summary>
    ''' Styles only the direct children of the given container and does not recurse, which is why
    ''' Load calls it for the form and for each of the three group boxes. Matching is on the runtime
    ''' type name string, so a subclass with another name keeps its font and colour. Text inputs get
    ''' size 1 and colour 1, labels and group boxes get size 2 and colour 2, checkboxes get size 1
    ''' and colour 4, and buttons get size 3 and colour 3, each size being the global value plus
    ''' 0.25 point.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim sentFuncion As New Funcion.Funcion

        Dim Tamano1Local As Single = TAMANO1 + 0.25
        Dim Tamano2Local As Single = TAMANO2 + 0.25
        Dim Tamano3Local As Single = TAMANO3 + 0.25
        Dim Tamano4Local As Single = TAMANO4 + 0.25

        Dim control As System.Windows.Forms.Control
        For Each control In elControl.Controls

            If control.GetType.Name = "TextBox" Or _
            control.GetType.Name = "RadioButton" Or _
            control.GetType.Name = "TxtConta" Or control.GetType.Name = "ComboBox" Then
                control.Font = New Font("Microsoft Sans Serif", Tamano1Local, FontStyle.Regular, GraphicsUnit.Point, 0)
                control.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If control.GetType.Name = "Label" Or control.GetType.Name = "GroupBox" Then
                control.Font = New Font("Microsoft Sans Serif", Tamano2Local, FontStyle.Regular, GraphicsUnit.Point, 0)
                control.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If control.GetType.Name = "CheckBox" Then
                control.Font = New Font("Microsoft Sans Serif", Tamano1Local, FontStyle.Regular, GraphicsUnit.Point, 0)
                control.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))

            End If
            If control.GetType.Name = "Button" Then
                control.Font = New Font("Microsoft Sans Serif", Tamano3Local, FontStyle.Regular, GraphicsUnit.Point, 0)
                control.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))

            End If
            ' Every child, styled or not, gets the Escape handler. Calling this twice on the same
            ' container would attach Salir twice.
            AddHandler control.KeyPress, AddressOf Salir
        Next

    End Sub

    ''' <summary>
    ''' Character code 27 is Escape, so Escape in any wired control closes the form, which in turn
    ''' triggers the settings save in the Closing handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Helper results are passed here unchanged, so a result of "0" shows no popup and any other
    ''' text is shown as an auto-hiding message.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25 ' Velocidad Desprendimiento
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets the selected codes held in the Tags to "0", clears texts and restores the default of
    ''' 90 days. Reloading the currency list raises SelectedIndexChanged while TextBox13 is still
    ''' empty, so that first rate lookup runs without a date. The explicit MonedaCotizacion after
    ''' TextBox13 is set to today is the one that leaves today's rate in TxtMoneda1.
    ''' </summary>
    Public Sub Limpiar()

        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"

        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        TxtMoneda2.Text = "90"
        Label3.Text = ""
        Label6.Text = ""
        Label11.Text = ""
        Label14.Text = ""
        ComboBox5.Items.Clear()
        cargarcombobox5()
        ComboBox5.Enabled = True
        ' Cleared so a key left over from an earlier lookup is not mistaken for a new selection.
        Campo_clave_tablas = 0

        TextBox13.Text = funFecha()
        MonedaCotizacion()

        ' Level 1 users see the day count read-only and can unlock it through TxtMoneda2_Click.
        ' Other users do not see it or its labels, but it still holds 90.
        If UsuNivel <> 1 Then
            Label1.Visible = False
            Label2.Visible = False
            TxtMoneda2.Visible = False
        Else
            TxtMoneda2.ReadOnly = True
        End If
    End Sub

    Public Sub texto()

        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label30.Text = "Moneda"
        Label29.Text = "Cotización"
        CheckBox3.Text = "Listar Todos"

        GroupBox3.Text = "Moneda del informe"

        ' The rate box shows CANDECIMALESIMPORTE decimal places regardless of the selected
        ' currency.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Lists every currency description and preselects the row whose PRIORIDAD is 1, storing its
    ''' CODMONEDA in Tag. If several rows have priority 1, the last one read wins. If none does,
    ''' index 0 is selected and Tag starts as "0". At least one currency row is required, because
    ''' setting index 0 on an empty list throws.
    ''' </summary>
    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(EmpCodigo)


        ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        While dr.Read
            Dim pos As Integer = ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr("CODMONEDA")
                indice = pos
            End If
        End While
        dr.Close()
        ' Changing SelectedIndex raises SelectedIndexChanged, which resolves the code again and
        ' reloads decimals and rate.
        ComboBox5.SelectedIndex = indice
    End Sub

    ''' <summary>
    ''' Builds today as zero-padded dd/MM/yyyy from three separate Format calls. For example, day 5
    ''' of month 3 gives "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fechahoy As String
        Fechahoy = Format(Now, "dd")
        Fechahoy = Fechahoy & "/" & Format(Now, "MM")
        Fechahoy = Fechahoy & "/" & Format(Now, "yyyy")
        Return Fechahoy
    End Function

    ''' <summary>
    ''' Looks up the rate for the currency in ComboBox5.Tag on the date in TextBox13. When
    ''' TxtMoneda1 ends up empty, the Decimal conversion throws, so the error box appears first and
    ''' the Finally block then adds the missing-rate popup.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCoti As New DataSet

            dsCoti = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox5.Tag, TextBox13.Text)


            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies the first row's Cotizacion1Venta into Text. Clearing it
            ' straight away keeps that value while detaching the box from dsCoti, so later edits
            ' do not write back into the dataset.
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsCoti, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()

            Dim Cotiza As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

#End Region

#Region "Botones"
#End Region

#Region "Llamadas a otros Form"
#End Region

#Region "Funciones para el uso del Formulario"
#End Region

#Region "Procedimientos Load"
    ''' <summary>
    ''' Styling runs before the fields are filled. Limpiar needs the currency list and date before
    ''' any rate lookup. Configuraciones can throw, in which case the later steps are skipped.
    ''' DecimalMoneda and MonedaCotizacion run once more against the final currency code in
    ''' ComboBox5.Tag.
    ''' </summary>
    Private Sub RangoComisionVendedoresPorcentajeResumenPorCobros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox3)
        Me.Limpiar()
        Me.texto()
        Configuraciones()
        DecimalMoneda()
        MonedaCotizacion()
        TextBox7.Focus()
    End Sub
#End Region

#Region "Navegar entre Rangos"
#End Region

#Region "Procedimientos Buscador"
    ''' <summary>
    ''' Hands the table and field names to the modal BuscarCodigo dialog through the shared
    ''' CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus variables. Campo_clave_tablas is
    ''' zeroed first and only set from CodBuscar when the dialog returns OK, so a cancelled search
    ''' leaves 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim Buscador As New BuscarCodigo
        Dim Funciones As New Funcion.Funcion
        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        Buscador.Text = nombre_tabla
        Buscador.ShowDialog()
        If Buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = Buscador.ResultadoBusqueda

            Campo_clave_tablas = resultado.CodBuscar

        End If
        Buscador.Dispose()
    End Sub
#End Region

#Region "Procedimientos Abm"
#End Region

#Region "Mantenimientos"
#End Region

#Region "Cmd Botones"
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion runs first so condiciones and condicionVendedor match the current range boxes
    ''' when the report routine is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        InformeComisionCobrosModificado()
    End Sub

    Private Sub ArmarCondicion()
        Dim desdeVendedor As String = TextBox7.Text.Trim.Replace("'", "''")
        Dim hastaVendedor As String = TextBox10.Text.Trim.Replace("'", "''")
        condiciones = ""
        condicionVendedor = ""
        If CheckBox3.Checked = False Then
            'Si no selecciono la opcion listar todos
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                'Si se cargo Desde y Hasta Vendedor
                condiciones = " WHERE VN.NUMVENDEDOR >= '" & desdeVendedor & "' AND VN.NUMVENDEDOR <= '" & hastaVendedor & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & desdeVendedor & "' AND VN.NUMVENDEDOR <= '" & hastaVendedor & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                'Si se cargo solo Desde Vendedor
                condiciones = " WHERE VN.NUMVENDEDOR >= '" & desdeVendedor & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & desdeVendedor & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                'Si se cargo solo Hasta Vendedor
                condiciones = " WHERE VN.NUMVENDEDOR <= '" & hastaVendedor & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR <= '" & hastaVendedor & "' "
            End If

        End If
    End Sub


#End Region

    'VALIDAR FECHA
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Allows slash, digits, Backspace (8), Enter (13), space and '*'; any other key is
        ' swallowed through e.Handled. When a digit is typed at length 2 or 5, a slash is appended
        ' first. For example, with "12" typed, the next digit "0" turns the text into "12/0".
        ' Enter moves to TextBox13, and '*' fills in today.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Dim BuscarTexto As Object

        BuscarTexto = "/0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"

        If InStr(BuscarTexto, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If

            If KeyAscii = Keys.Enter Then
                TextBox13.Focus()
            End If

            If KeyAscii = 42 Then
                TextBox2.Text = funFecha()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter and slash insertion as TextBox2, but without space or '*'. Enter moves to
    ''' cmdMostrar.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Dim BuscarTexto As Object

        BuscarTexto = "/0123456789" & Chr(Keys.Back) & Chr(Keys.Enter)

        If InStr(BuscarTexto, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then

                TextBox13.AppendText("/")

            End If
            If KeyAscii = Keys.Enter Then
                cmdMostrar.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow navigation runs TextBox7, TextBox10, TextBox2, TextBox13, with Up stepping back
    ''' through the same chain.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()

            Case Keys.Down
                TextBox13.Focus()

        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down


        End Select
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TextBox10.Focus()

        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' CDate both checks the text and rewrites it in the current culture's date format. A Desde
    ''' later than Hasta shows a popup and refocuses; equal dates are accepted. Text that cannot be
    ''' parsed lands in the Catch.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        TextBox2.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally

            End Try
        End If
    End Sub


    ''' <summary>
    ''' Mirror of TextBox2_Validated from the Hasta side, so the order is checked whichever date is
    ''' edited last.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Runs three lookups on the seller number: description into Label6, code resolution, and the
    ''' Desde/Hasta range check. Each result goes through Mensaje, where "0" stays silent. Emptying
    ''' the box also clears the description.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))

        Else
            Label6.Text = ""
        End If
    End Sub
    'EN RANGO HASTA SE DEBERA USAR ESTE BLOQUE
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Same three lookups for the Hasta seller, writing the description into Label14.
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down

        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox10. '*' opens the seller lookup; a nonzero Campo_clave_tablas
    ''' afterwards fills Tag with the code, Text with the number and Label6 with the description.
    ''' Zeroing KeyAscii keeps the '*' itself out of the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = Keys.Enter Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hasta counterpart of TextBox7_KeyPress: Enter moves to TextBox2, and lookup results go to
    ''' TextBox10 and Label14.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = Keys.Enter Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A blank text is ignored. Otherwise the code is resolved again from the description into Tag,
    ''' before DecimalMoneda and MonedaCotizacion read that Tag.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo, True)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
#Region " Función que devuelve la Cantidad de Ceros del Campo Decimales "
    ''' <summary>
    ''' Only zero versus nonzero matters: a currency with 2 or with 4 stored decimals both give
    ''' canDecimales = CANDECIMALESIMPORTE, while 0 gives 0.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox5.Tag, EmpCodigo, True)


        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Only level 1 users may proceed, and only while the day count is read-only. The
    ''' AccesoModificar dialog sets Tag True on accepted credentials, and its TextBox2.Tag supplies
    ''' the user code. New Button and TextBox objects fill the button and text slots, so only
    ''' TxtMoneda2, Label1 and Label2 from this form go to the permission check for
    ''' "RangoDiasComision". Exit Sub inside Using still disposes the dialog.
    ''' </summary>
    Private Sub TxtMoneda2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Click
        If UsuNivel = 1 Then
            If TxtMoneda2.ReadOnly = True Then
                Using Buscador As New AccesoModificar
                Buscador.ShowDialog()
                If Buscador.Tag = True Then
                    Dim CodUsu As Long
                    CodUsu = Buscador.TextBox2.Tag
                    Dim cmdNuevo As New Button
                    Dim cmdGrabar As New Button
                    Dim cmdBorrar As New Button
                    Dim cmdCargar As New Button
                    Dim texto As New TextBox

                    If Not sentFuncion.Otorgarpermisos_sin_AlgunControl("RangoDiasComision", NumSistemas, CodUsu, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cmdNuevo, cmdGrabar, cmdBorrar, cmdCargar, Me.TxtMoneda2, texto, Label1, Label2, EmpCodigo) Then
                        Exit Sub
                    End If
                Else
                    MsgBox("Clave incorrecta." & vbNewLine & "No puede modificar la cantidad de días.", MsgBoxStyle.Critical, "Control de Modificación")
                End If
                End Using
            End If
        Else
            Mensaje("No tiene el nivel requerido para utilizar este campo.")
        End If
    End Sub

    ''' <summary>
    ''' Only characters contained in the shared StringCadena are accepted; everything else is
    ''' swallowed. Enter moves to cmdMostrar.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If (InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Links the day count into the arrow chain between TextBox13 and the Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                cmdMostrar.Focus()
        End Select
    End Sub

    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged

    End Sub
End Class
End Namespace
