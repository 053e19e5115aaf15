' Lets the user pick a date range, a currency with its exchange rate and an optional branch range,
' then turns them into SQL filter fragments and opens a sales-and-returns report with them. On
' load the form styles its controls, resets the fields to defaults (today as the end date, the
' default currency and its rate), and reads its window state and gradient colours from ElriVo.xml
' next to the assembly; on closing it writes those three settings back. The three condition
' strings are form fields: ArmarCondicion fills them only after Validaciones passes, and
' InformeMovimientoVentas reads them, so cmdMostrar_Click must keep that order. Lookups return
' their choice through shared globals (Campo_clave_tablas, Campo_numero_tablas,
' Campo_descripcion_tablas), where a key of 0 means nothing was chosen. Option Compare Text makes
' every string comparison in this file case-insensitive, including the XML key checks and the
' comparisons of type names.
Option Compare Text

Imports Funcion
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports BD.Conexion
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports SentInformes.Informes

Namespace stock
Partial Public Class MovimientoVentasHechauka
    Inherits System.Windows.Forms.Form

    Dim SentInformes As New Global.SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragments that each start with AND: sales filters use alias V, return filters use alias
    ''' D, and both use S for the branch. ArmarCondicion rebuilds them on every report request.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesDevoluciones As String = ""
    Dim condicioneshechauka As String = ""
    Private decimales As Integer
    ''' <summary>
    ''' Number of decimals passed to the report: either 0 or CANDECIMALESIMPORTE, as DecimalMoneda
    ''' decides from the chosen currency.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' Colour names recorded by ColorChanged and written to the XML file on closing.
    ''' </summary>
    Dim Color1, Color2 As String

    Private Sub MovimientoVentasHechauka_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AsignarEventos only walks direct children, so the group box's own controls need a second
        ' call.
        Call AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        Call Limpiar()
        Call texto()
        ' DecimalMoneda and MonedaCotizacion run again after texto, so the decimals DecimalMoneda
        ' picks replace the default texto set, and the rate is reloaded with them.
        Call Configuraciones()
        Call DecimalMoneda()
        Call MonedaCotizacion()
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Color.Name gives the name that
    ''' Color.FromName reads back in Configuraciones.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two picker colours in place
    ''' of the default background. Errors from building the brush, such as from a zero-size client
    ''' area, are swallowed, so nothing is painted, and Finally still disposes any brush that was
    ''' created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bg As Brush = Nothing
        Try
            bg = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bg, Me.ClientRectangle)
        Catch
        Finally
            If bg IsNot Nothing Then bg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Expects ElriVo.xml in the assembly's folder with a configuration/Usuario element holding add
    ''' entries with key and value attributes; it throws if either is missing. Only the three
    ''' RangoMovimientoVentas keys are read. A value of "1" maximises the window and any other value
    ''' restores it, and the colour values are colour names.
    ''' </summary>
    Sub Configuraciones()
        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim _RutaConAssembly As String = _Assembly.Location
        Dim _RutaSinAssembly As String = _RutaConAssembly
        _RutaSinAssembly = Path.GetDirectoryName(_RutaConAssembly)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(_RutaSinAssembly & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(infoReader.FullName)
        Dim EachXMLNode As XmlNode
        For Each EachXMLNode In doc("configuration")("Usuario")
            If EachXMLNode.Name = "add" Then
                If EachXMLNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentas" Then
                    If EachXMLNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If EachXMLNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(EachXMLNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If EachXMLNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(EachXMLNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Styles controls by their exact runtime type name, so a control whose class has another name
    ''' keeps its designer font and colour. Font sizes are the shared TAMANO sizes plus a quarter
    ''' point: if TAMANO1 were 8, text boxes would get 8.25 pt. Every child gets the Salir KeyPress
    ''' handler, whether or not it was styled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fg As New Funcion.Funcion
        Dim f1, f2, f3, f4 As Single
        f1 = TAMANO1 + 0.25
        f2 = TAMANO2 + 0.25
        f3 = TAMANO3 + 0.25
        f4 = TAMANO4 + 0.25
        For Each ctm As Control In elControl.Controls
            If ctm.GetType.Name = "TextBox" Or ctm.GetType.Name = "RadioButton" Or ctm.GetType.Name = "TxtConta" Or ctm.GetType.Name = "ComboBox" Then
                ctm.Font = New Font("Microsoft Sans Serif", f1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctm.ForeColor = Color.FromArgb(fg.ColorRed(CONCOLOR1), fg.ColorGreen(CONCOLOR1), fg.ColorBlue(CONCOLOR1))
            End If
            If ctm.GetType.Name = "Label" Or ctm.GetType.Name = "GroupBox" Then
                ctm.Font = New Font("Microsoft Sans Serif", f2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctm.ForeColor = Color.FromArgb(fg.ColorRed(CONCOLOR2), fg.ColorGreen(CONCOLOR2), fg.ColorBlue(CONCOLOR2))
            End If
            If ctm.GetType.Name = "CheckBox" Then
                ctm.Font = New Font("Microsoft Sans Serif", f1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctm.ForeColor = Color.FromArgb(fg.ColorRed(CONCOLOR4), fg.ColorGreen(CONCOLOR4), fg.ColorBlue(CONCOLOR4))
            End If
            If ctm.GetType.Name = "Button" Then
                ctm.Font = New Font("Microsoft Sans Serif", f3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctm.ForeColor = Color.FromArgb(fg.ColorRed(CONCOLOR3), fg.ColorGreen(CONCOLOR3), fg.ColorBlue(CONCOLOR3))
            End If
            ' Each call adds another handler, so running this twice on the same container would
            ' attach Salir twice.
            AddHandler ctm.KeyPress, AddressOf Me.Salir
        Next
    End Sub

    ''' <summary>
    ''' The Escape character's code, 27, equals Keys.Escape, so Esc in any wired control closes the
    ''' form, which also fires the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A message of exactly "0" is ignored. Lookups here can return the text "0" when nothing
        ' is found.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Sub Limpiar()
        TextBox1.Text = ""
        ' A Tag of 0 marks that no table row is selected.
        TextBox2.Tag = 0
        TextBox13.Tag = 0
        TextBox2.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0
        TextBox4.Tag = 0
        TextBox4.Text = ""
        Label3.Text = ""
        Label1.Text = ""
        CheckBox1.Checked = True
        CheckBox3.Checked = False
        CheckBox2.Checked = True
        ' Selecting index 3 fires CheckedListBox1_SelectedIndexChanged, which leaves that one item
        ' checked. The list must hold at least four items.
        CheckedListBox1.SelectedIndex = 3
        ' The end date defaults to today, and the start date is left empty for the user to fill.
        TextBox13.Text = funFecha()
        ' Binds the default currency and loads its rate for the end date set just above, so it
        ' must come after that line.
        Call MonedaPredeterminada()
        Campo_clave_tablas = 0
        TextBox2.Focus()
    End Sub

    Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label30.Text = "Moneda"
        Label29.Text = "Cotización"
        CheckBox3.Text = "Listar todos"
        CheckBox1.Text = "Hechauka"
        CheckBox2.Text = "Cotización 3"
        Label2.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        ' Default rate decimals. DecimalMoneda may change this to 0 later in the load sequence.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub


    ''' <summary>
    ''' Builds today's date as a two-digit day and month and a four-digit year. The slashes are
    ''' concatenated as literals, so the separator is always "/" whatever the regional settings are.
    ''' </summary>
    Private Function funFecha() As String
        Dim FechaActual As String
        FechaActual = Format(Now, "dd")
        FechaActual = FechaActual & "/" & Format(Now, "MM")
        FechaActual = FechaActual & "/" & Format(Now, "yyyy")
        Return FechaActual
    End Function

    ''' <summary>
    ''' Loads the selling rate for the currency code in TextBox1.Tag on the end date in TextBox13.
    ''' DecimalMoneda runs first so the rate box has its decimal count before the value arrives.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            DecimalMoneda()
            Dim Moneda_Cotizacion As DataSet
            Moneda_Cotizacion = New DataSet
            Moneda_Cotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox1.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Venta from the first row into Text. Clearing it
            ' right away detaches the box, so the user can edit the rate without writing back to
            ' the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", Moneda_Cotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' This check runs in Finally, so an empty rate prompts the user even after an
            ' exception was shown.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts the table and field names in shared globals, then shows BuscarCodigo modally.
    ''' Campo_clave_tablas is reset to 0 first, so a cancelled dialog leaves 0, meaning no
    ''' selection. The dialog is disposed explicitly because a form shown with ShowDialog is not
    ''' disposed when it closes.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim SentCodigly As New BuscarCodigo
        Dim f As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        SentCodigly.Text = nombre_tabla
        SentCodigly.ShowDialog()
        If SentCodigly.DialogResult = DialogResult.OK Then
            Dim Resultado As parametros = SentCodigly.ResultadoBusqueda

            Campo_clave_tablas = Resultado.CodBuscar
        End If

        SentCodigly.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The conditions must be rebuilt before the report reads them, and only from inputs that
        ' passed validation.
        If Validaciones() = True Then
            ArmarCondicion()
            InformeMovimientoVentas()
        End If
    End Sub

    ''' <summary>
    ''' Checks the inputs in screen order and stops at the first failure, showing a message and
    ''' moving focus there. Branches are optional. Whether the start date comes before the end date
    ''' is checked in the Validated handlers, not here.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If Not IsDate(TextBox2.Text.Trim) Then
            Mensaje("Fecha Desde no Válida")
            TextBox2.Text = ""
            TextBox2.Focus()
            Return False
        End If

        If Not IsDate(TextBox13.Text.Trim) Then
            Mensaje("Fecha Hasta no Válida")
            TextBox13.Text = ""
            TextBox13.Focus()
            Return False
        End If

        If Not TextBox1.Text.Trim.Length > 0 Then
            Mensaje("Especifique moneda del Informe")
            TextBox1.Focus()
            Return False
        End If

        If TxtMoneda1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Cotización para la Moneda " & Label23.Text & " ")
            TxtMoneda1.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Clears all three fragments first, so repeated clicks never stack old filters. Quotes in the
    ''' branch numbers are doubled before they are spliced into SQL literals.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesDevoluciones = ""
        condicioneshechauka = ""
        Dim desdeSucursal As String = TextBox3.Text.Trim.Replace("'", "''")
        Dim hastaSucursal As String = TextBox4.Text.Trim.Replace("'", "''")

        ' Validaciones has already proved both dates, so this block always runs on the report
        ' path, and the voucher exclusion is always present.
        If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & TextBox2.Text.Trim & "' AS DATETIME) AND CAST('" & TextBox13.Text.Trim & "' AS DATETIME) "
            condicionesDevoluciones = condicionesDevoluciones & " AND D.FECHADEVOLUCION BETWEEN CAST('" & TextBox2.Text.Trim & "' AS DATETIME) AND CAST('" & TextBox13.Text.Trim & "' AS DATETIME) "
            ' The same NOT IN clause is appended again by whichever branch case below matches.
            ' Repeating it does not change which rows match.
            condicioneshechauka = condicioneshechauka & " AND V.CODCOMPROBANTE NOT IN('18','19','43','44','50') "
        End If

        ' Four branch cases: both bounds, only a lower bound, only an upper bound, or neither,
        ' which adds no branch filter. For example, a from-branch of 1 with an empty to-branch
        ' adds only "S.NUMSUCURSAL >= '1'" to the sales and return filters.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & desdeSucursal & "' AND S.NUMSUCURSAL <= '" & hastaSucursal & "' "
            condicionesDevoluciones = condicionesDevoluciones & "AND S.NUMSUCURSAL >= '" & desdeSucursal & "' AND S.NUMSUCURSAL <= '" & hastaSucursal & "' "
            condicioneshechauka = condicioneshechauka & " AND V.CODCOMPROBANTE NOT IN('18','19','43','44','50') "
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & desdeSucursal & "' "
            condicionesDevoluciones = condicionesDevoluciones & "AND S.NUMSUCURSAL >= '" & desdeSucursal & "' "
            condicioneshechauka = condicioneshechauka & " AND V.CODCOMPROBANTE NOT IN('18','19','43','44','50') "
        End If

        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & hastaSucursal & "' "
            condicionesDevoluciones = condicionesDevoluciones & "AND S.NUMSUCURSAL <= '" & hastaSucursal & "' "
            condicioneshechauka = condicioneshechauka & " AND V.CODCOMPROBANTE NOT IN('18','19','43','44','50') "
        End If

    End Sub

    ''' <summary>
    ''' Allows only slash, digits, Backspace, Enter, space and "*". Any other key is turned into 0
    ''' and swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Tecla As Object
        Tecla = "/0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Tecla, Chr(Key), CompareMethod.Text) = 0 Then
            Key = 0
        End If

        ' A slash is inserted when the box already holds 2 or 5 characters, before the digit
        ' itself is added, so typing 1, 2, 3 shows "12/3".
        If Key >= 48 And Key <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
            TextBox2.AppendText("/")
        End If

        If Key = Keys.Enter Then
            TextBox13.Focus()
        End If

        ' "*" fills in today's date, and the key is swallowed so the asterisk never appears.
        If Key = 42 Then
            TextBox2.Text = funFecha()
            Mensaje("Fecha de Hoy")
            e.Handled = True
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the start date, except that space is not allowed and Enter moves on to the
    ''' currency box.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Tecla As Object
        Tecla = "/0123456789" & "*" & Chr(8) & Chr(13)
        If InStr(Tecla, Chr(Key), CompareMethod.Text) = 0 Then
            Key = 0
        End If

        If Key >= 48 And Key <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
            TextBox13.AppendText("/")
        End If

        If Key = Keys.Enter Then
            TextBox1.Focus()
        End If

        If Key = 42 Then
            TextBox13.Text = funFecha()
            Mensaje("Fecha de Hoy")
            e.Handled = True
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows cycle focus through start date, end date, currency, rate, from-branch
    ''' and to-branch, then back to the start date.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Assigning the CDate result back to Text turns the date into the current culture's short date
    ''' text. If the start date falls after the end date, a message is shown and focus returns here,
    ''' but the text is kept. Text that cannot be parsed falls into Catch.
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
    ''' Mirrors the start-date check from the other side. It only compares when the start box is
    ''' non-empty.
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
    ''' Makes two separate choices. The rate box's decimals follow the company's main-currency
    ''' setting, while canDecimales follows the chosen currency's DECIMALES column, where "0" means
    ''' no decimals. It reads TextBox1.Text, so the currency must be set before this runs.
    ''' </summary>
    Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Binds the currency number, its description and its code (in Tag) to the first row of the
    ''' default-currency query. These bindings stay attached, unlike the rate's, and the rate is
    ''' then reloaded for that currency.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim Predeterminado As DataSet
            Predeterminado = New DataSet
            Predeterminado = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox1.DataBindings.Clear()
            Label23.DataBindings.Clear()
            Label23.DataBindings.Add(New Binding("Text", Predeterminado, "Table.DESMONEDA"))
            TextBox1.DataBindings.Add(New Binding("Text", Predeterminado, "Table.NUMMONEDA"))
            TextBox1.DataBindings.Add(New Binding("Tag", Predeterminado, "Table.CODMONEDA"))
            Call MonedaCotizacion()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an exception, so an empty currency always prompts the user.
            If TextBox1.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validar_Tabla returns the currency's code, and 0 means the number is unknown, in which case
    ''' the default currency is restored. A "0" description from Descripcion_Tabla is shown as
    ''' blank. Clearing the box clears the label but leaves the old Tag.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo, True)
            If TextBox1.Tag = 0 Then
                Mensaje("Moneda no esta definida")
                Call MonedaPredeterminada()
            Else
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo, True)
                Call MonedaCotizacion()
                If Label23.Text = "0" Then Label23.Text = ""
            End If
        Else
            Label23.Text = ""
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            TxtMoneda1.Focus()
        End If

        If Key = 42 Then
            ' "*" opens the currency lookup. A nonzero key fills the code, number and description.
            ' The rate is not reloaded here; that happens in TextBox1_Validated.
            Call Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            Key = 0
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        ' Only Enter is acted on, and every other key reaches the rate box unfiltered.
        If Asc(e.KeyChar) = Keys.Enter Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Makes the list behave like a single choice: every item is unchecked, then only the selected
    ''' one is checked again.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim i, c As Integer
        c = CheckedListBox1.SelectedIndex
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
        CheckedListBox1.SetItemChecked(c, True)
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Only characters found in the shared StringCadena are accepted. Because filtered keys become
    ''' 0, "*" opens the branch lookup only if StringCadena contains it, and Enter moves to the
    ''' to-branch only if it contains Enter.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key), CompareMethod.Text) = 0 Then
            Key = 0
        Else
            If Key = Keys.Enter Then
                TextBox4.Focus()
            End If
        End If
        If Key = 42 Then
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            Key = 0
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering as the from-branch, but Enter moves to the show-report button, and a lookup
    ''' fills TextBox4 and Label3.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Key), CompareMethod.Text) = 0 Then
            Key = 0
        Else
            If Key = Keys.Enter Then
                Me.cmdMostrar.Focus()
            End If
        End If
        If Key = 42 Then
            Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            Key = 0
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' An empty box is left as an open range, and any branch number that is not found is cleared
        ' along with its label.
        If TextBox3.Text.Trim.Length = 0 Then
            TextBox3.Tag = 0
            Label1.Text = ""
            Exit Sub
        End If
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox3.Text, EmpCodigo, True)
        If TextBox3.Tag = 0 Then
            Mensaje("Sucursal no esta definida")
            TextBox3.Text = ""
            Label1.Text = ""
        Else
            Label1.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox3.Text, EmpCodigo, True)
        End If
    End Sub
    ''' <summary>
    ''' Same rules as the from-branch's Validated handler: empty means no upper bound, and an
    ''' unknown number is cleared.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length = 0 Then
            TextBox4.Tag = 0
            Label3.Text = ""
            Exit Sub
        End If
        TextBox4.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox4.Text, EmpCodigo, True)
        If TextBox4.Tag = 0 Then
            Mensaje("Sucursal no esta definida")
            TextBox4.Text = ""
            Label3.Text = ""
        Else
            Label3.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox4.Text, EmpCodigo, True)

        End If
    End Sub
    ''' <summary>
    ''' Repaints so the gradient is redrawn across the new client size.
    ''' </summary>
    Private Sub MovimientoVentasHechauka_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the same three keys that Configuraciones reads back into ElriVo.xml: 1 for maximised,
    ''' 0 otherwise, and the colour names ColorChanged recorded. It rewrites the file in place.
    ''' </summary>
    Private Sub MovimientoVentasHechauka_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim _RutaConAssembly As String = _Assembly.Location
        Dim _RutaSinAssembly As String = _RutaConAssembly
        _RutaSinAssembly = Path.GetDirectoryName(_RutaConAssembly)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(_RutaSinAssembly & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(infoReader.FullName)
        Dim EachXMLNode As XmlNode

        For Each EachXMLNode In doc("configuration")("Usuario")
            If EachXMLNode.Name = "add" Then
                If EachXMLNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        EachXMLNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        EachXMLNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If EachXMLNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor1" Then
                    EachXMLNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If EachXMLNode.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor2" Then
                    EachXMLNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        doc.Save(infoReader.FullName)
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    ''' <summary>The sales and returns of the dates and branches (ArmarCondicion) in the currency and rate typed.</summary>
    Private Sub InformeMovimientoVentas()
        ' Passes the currency code and description, the rate text, canDecimales, both date texts
        ' and the three fragments in that order. ArmarCondicion must have run first, or the
        ' fragments from the previous request would be used.
        MostrarInforme(New Reportes.infMovimientoVentados, informe.InfMovimientoVentasHechauka(TextBox1.Tag, Label23.Text, TxtMoneda1.Text, canDecimales, TextBox2.Text, TextBox13.Text,
                                                                                        condiciones, condicioneshechauka, condicionesDevoluciones))
    End Sub
End Class
End Namespace
