' A Windows Forms filter screen for a per-salesperson accumulated report. The user enters from/to
' ranges for branch, salesperson, line, category and sale date, then picks detail or summary mode
' and a report currency. cmdMostrar turns the filled ranges into an SQL condition fragment before
' calling the report routine. Range boxes take a typed number or, on '*', a value chosen in the
' BuscarCodigo lookup dialog, whose chosen key comes back through the shared campo_clave_tablas
' field. On load the form styles its controls, clears the fields, sets captions, restores window
' state and gradient colors from ElriVo.xml beside the assembly, and loads the currency's decimals
' and exchange rate; closing writes window state and colors back to that file.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.IO
Imports System.Reflection
Namespace stock
Partial Public Class RangoAcumuladosPorVendedor
    Inherits System.Windows.Forms.Form

    ' variables de uso general en la clase
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Helper used for the table lookups (Descripcion_Tabla, Validar_Tabla, the range checks), the
    ''' currency list and the exchange-rate query.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private condiciones As String = ""
    Private recalcostopromedio As Boolean     'determina si se debe recalcularcosto promedio
    ''' <summary>
    ''' Key returned by buscar_tabla. It is reset to 0 before each lookup, so a cancelled dialog
    ''' leaves 0, which the KeyPress handlers read as nothing chosen. The field is a String, so the
    ''' 0 is stored as "0" and compared numerically under Option Strict Off.
    ''' </summary>
    Private campo_clave_tablas As String
    ''' <summary>
    ''' Decimal count of the selected currency as read by DecimalMoneda; only whether it is zero
    ''' decides canDecimales.
    ''' </summary>
    Private decimales As Integer
    ''' <summary>
    ''' Decimals to use for amounts: 0 for a currency without decimals, otherwise
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Reader for the currency list, opened and closed within cargarcombobox5.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader


    ''' <summary>
    ''' Names of the gradient colors as last changed, written back to ElriVo.xml when the form
    ''' closes.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String


    Private mostrar As Boolean = True


    ''' <summary>
    ''' Repaints so the new gradient shows at once, and records both color names for the save on
    ''' closing.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    'Asignarle Colores al Form
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Fills the whole client area with a diagonal gradient from TopLeftColor to
        ' BottomRightColor. Any exception is swallowed, for example an empty client rectangle
        ' while minimized, which LinearGradientBrush rejects. The Finally disposes the brush
        ' whether or not painting succeeded.
        Dim pincel As Brush
        Try
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not (pincel Is Nothing) Then
                pincel.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Forces a full repaint because the gradient is computed from the current client rectangle.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly, not in the working directory. A missing
    ''' file, a missing configuration/Usuario element, or an add element without key or value raises
    ''' here uncaught.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly()

        Dim Ruta As String = asm.Location

        Dim assemblyFolder As String = Ruta

        assemblyFolder = System.IO.Path.GetDirectoryName(Ruta)

        Dim fileInfo2 As New FileInfo(assemblyFolder + "\ElriVo.xml")

        Dim xmld2 As XmlDocument

        Dim xNode2 As XmlNode

        xmld2 = New XmlDocument()

        xmld2.Load(fileInfo2.FullName)

        xNode2 = xmld2("configuration")("Usuario")

        ' The loop variable is the same variable that holds the Usuario element. The enumerator is
        ' taken from that element before the first assignment, so every child of Usuario is
        ' visited.
        For Each xNode2 In xNode2

            If xNode2.Name = "add" Then
                ' Value "1" maximizes the form; any other value, including the "0" written on
                ' closing, opens it in Normal state.
                If xNode2.Attributes.GetNamedItem("key").Value = "RangoAcumuladosPorVendedor" Then

                    If xNode2.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If

                If xNode2.Attributes.GetNamedItem("key").Value = "RangoAcumuladosPorVendedorColor1" Then

                    ' Funcion.AColor converts the stored text into the color. The key names match
                    ' the ones the closing handler writes.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNode2.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode2.Attributes.GetNamedItem("key").Value = "RangoAcumuladosPorVendedorColor2" Then

                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNode2.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it opens the same ElriVo.xml, updates the same three keys and
    ''' saves the whole document, so the settings are there for the next Load. The same file and
    ''' element requirements apply, and a failure here raises while the form is closing.
    ''' </summary>
    Private Sub RangoAcumuladosPorVendedor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As [Assembly] = [Assembly].GetExecutingAssembly()

        Dim Ruta As String = asm.Location

        Dim assemblyFolder As String = Ruta

        assemblyFolder = System.IO.Path.GetDirectoryName(Ruta)

        Dim fileInfo2 As New FileInfo(assemblyFolder + "\ElriVo.xml")

        Dim xmld2 As XmlDocument

        Dim xNode2 As XmlNode

        xmld2 = New XmlDocument()

        xmld2.Load(fileInfo2.FullName)

        xNode2 = xmld2("configuration")("Usuario")

        For Each xNode2 In xNode2

            If xNode2.Name = "add" Then
                If xNode2.Attributes.GetNamedItem("key").Value = "RangoAcumuladosPorVendedor" Then
                    ' Only Maximized stores "1"; a minimized form is saved as "0" and so reopens
                    ' as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode2.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode2.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xNode2.Attributes.GetNamedItem("key").Value = "RangoAcumuladosPorVendedorColor1" Then

                    ' Color1 and Color2 hold the names captured in ColorChanged, the text that
                    ' Configuraciones hands to AColor on the next load.
                    xNode2.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode2.Attributes.GetNamedItem("key").Value = "RangoAcumuladosPorVendedorColor2" Then

                    xNode2.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If

        Next

        ' Only existing attribute values are changed. A key absent from the file is not added, so
        ' its setting is not persisted.
        xmld2.Save(fileInfo2.FullName)

    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl and hooks Esc-to-close on each of them. It does not
    ''' recurse, which is why Load calls it separately for the form and for each group box. Types
    ''' are matched by class name text, so "TxtConta" is picked up by name, and a subclass with
    ''' another name gets no styling, though it still gets the Esc handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim con As Control
        Dim objFuncion As New Funcion.Funcion
        ' Each font size is the shared TAMANO setting plus a quarter point; for example TAMANO1 =
        ' 8 gives 8.25.
        Dim TamanoText As Single = CSng(TAMANO1 + 0.25)
        Dim TamanoLabel As Single = CSng(TAMANO2 + 0.25)
        Dim TamanoBtn As Single = CSng(TAMANO3 + 0.25)
        Dim TamanoCh As Single = CSng(TAMANO4 + 0.25)

        For Each con In elControl.Controls

            If con.GetType.Name = "TextBox" Or con.GetType.Name = "RadioButton" Or con.GetType.Name = "TxtConta" Or con.GetType.Name = "ComboBox" Then
                con.Font = New Font("Microsoft Sans Serif", TamanoText, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The fore color is rebuilt from the red, green and blue parts of the shared
                ' CONCOLOR value, each cast to Byte.
                con.ForeColor = (Drawing.Color.FromArgb(CType(objFuncion.ColorRed(CONCOLOR1), Byte), CType(objFuncion.ColorGreen(CONCOLOR1), Byte), CType(objFuncion.ColorBlue(CONCOLOR1), Byte)))
            End If
            If con.GetType.Name = "Label" Or con.GetType.Name = "GroupBox" Then
                con.Font = New Font("Microsoft Sans Serif", TamanoLabel, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = (Drawing.Color.FromArgb(CType(objFuncion.ColorRed(CONCOLOR2), Byte), CType(objFuncion.ColorGreen(CONCOLOR2), Byte), CType(objFuncion.ColorBlue(CONCOLOR2), Byte)))
            End If
            ' Check boxes take the text-box font size but their own color, CONCOLOR4.
            If con.GetType.Name = "CheckBox" Then
                con.Font = New Font("Microsoft Sans Serif", TamanoText, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = (Drawing.Color.FromArgb(CType(objFuncion.ColorRed(CONCOLOR4), Byte), CType(objFuncion.ColorGreen(CONCOLOR4), Byte), CType(objFuncion.ColorBlue(CONCOLOR4), Byte)))
            End If
            If con.GetType.Name = "Button" Then
                con.Font = New Font("Microsoft Sans Serif", TamanoBtn, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = (Drawing.Color.FromArgb(CType(objFuncion.ColorRed(CONCOLOR3), Byte), CType(objFuncion.ColorGreen(CONCOLOR3), Byte), CType(objFuncion.ColorBlue(CONCOLOR3), Byte)))
            End If

            ' The handler is added once per call that reaches this control. Load passes each group
            ' box's children through only once.
            AddHandler con.KeyPress, AddressOf Salir

        Next

    End Sub
    ''' <summary>
    ''' Key code 27 is Esc, so Esc in any control styled by AsignarEventos closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 27 Then Me.Close()

    End Sub
    ''' <summary>
    ''' A text of "0" means nothing to report and returns early; the validation handlers pass
    ''' function results straight through and rely on this. Any other text configures the popup to
    ''' show itself with the message and fade away on its own at ghost speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        If mensaje_desplegar = "0" Then
            Exit Sub
        End If
        WinPopup1.WinPopupTitulo = "ElriVo"

        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    ''' <summary>
    ''' Resets every range box to empty text and Tag "0", clears the description labels and sets the
    ''' upper date to today. It then rebuilds both combo lists and reloads the exchange rate for the
    ''' default currency. Clearing the items first keeps the lists from doubling on each call.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox1.Tag = "0"
        TextBox14.Tag = "0"
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox3.Tag = "0"
        TextBox12.Tag = "0"
        TextBox4.Tag = "0"
        TextBox11.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TxtMoneda1.Text = ""
        ' TextBox13 is the upper sale-date bound. Starting it at today means ArmarCondicion adds
        ' an upper date limit unless the user clears the box.
        TextBox13.Text = funFecha()
        TextBox14.Text = ""

        Label2.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label9.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label5.Text = ""
        Label14.Text = ""
        CheckBox4.Checked = False

        ComboBox1.Items.Clear()
        ComboBox5.Items.Clear()

        ' Refilling ComboBox5 selects the priority currency, which runs
        ' ComboBox5_SelectedIndexChanged and its own rate query before the explicit
        ' MonedaCotizacion call below.
        cargarcombobox1()
        cargarcombobox5()
        ComboBox1.Enabled = True
        ComboBox5.Enabled = True
        ' Assigning 0 to the String field stores "0", the no-selection value.
        campo_clave_tablas = 0
        TextBox13.Text = funFecha()
        MonedaCotizacion()
        ' The caret starts in the lower branch box, the first stop of the Enter and arrow chain.
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and the number of decimals shown in the rate box; it does not touch
    ''' data.
    ''' </summary>
    Public Sub texto()
        'Titulos del grupo CONDICION
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label16.Text = "Listar en modo"
        Label17.Text = "Desde Rubro"
        Label26.Text = "Hasta Rubro"
        Label19.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label20.Text = "Desde Linea"
        Label25.Text = "Hasta Linea"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"

        Label30.Text = "Moneda"
        Label29.Text = "Cotización"
        CheckBox3.Text = "Listar Todos"
        CheckBox4.Text = "Recalcular Costo Promedio"
        GroupBox3.Text = "Moneda del informe"
        ' The rate box takes the global amount-decimals setting, independent of the selected
        ' currency's own decimals.
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' Index 0 is "DETALLE", so detail mode is the default after each clear.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("DETALLE")
        ComboBox1.Items.Add("RESUMEN")
        ComboBox1.SelectedIndex = 0
    End Sub
    Private Sub cargarcombobox5()

        ' Lists the currencies of company EmpCodigo. Tag starts at "0". If several rows have
        ' PRIORIDAD 1, the last one read wins, both for Tag and for the index selected below.
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        Dim indicePrioridad As Integer = 0
        Do While dr.Read
            ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr("CODMONEDA")
                indicePrioridad = ComboBox5.Items.Count - 1
            End If
        Loop
        ' The reader is closed before the selection below triggers the lookups in the
        ' SelectedIndexChanged handler.
        dr.Close()

        ' With no currencies returned, index 0 does not exist and this raises. If this raises
        ' SelectedIndexChanged, that handler replaces Tag with the code looked up from the shown
        ' description, so the priority currency is the one shown.
        ComboBox5.SelectedIndex = indicePrioridad
    End Sub
    ''' <summary>
    ''' Builds today as day/month/year with two-digit day and month and a four-digit year. This is
    ''' the same slash layout the date boxes insert while typing.
    ''' </summary>
    Private Function funFecha() As String
        ' funcion para obtener la fecha actual y devolverla como string
        Dim dia, mes, año As String
        dia = Format(Now, "dd")
        mes = Format(Now, "MM")
        año = Format(Now, "yyyy")
        Return dia & "/" & mes & "/" & año
    End Function
    ''' <summary>
    ''' Looks up the exchange rate of currency ComboBox5.Tag for the date in TextBox13. It copies
    ''' the Cotizacion1Venta column of "Table" into the rate box.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim ds As New DataSet

            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox5.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()

            ' Adding the binding pushes the current value into Text. Clearing it straight after
            ' keeps that text but detaches the box, so later user edits do not write into the
            ' DataSet and the next call can bind again.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' The conversion makes an empty or non-numeric rate raise, which sends control to the
            ' Catch.
            Dim importeTemp As Decimal = CDec(TxtMoneda1.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception

            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Runs after both success and failure. An empty box means no rate was found for that
            ' date, and the user is asked to type one.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The form's direct children are styled first, then each group box's children, because
    ''' AsignarEventos does not descend. Limpiar fills the fields and combos before texto and
    ''' Configuraciones run. DecimalMoneda and MonedaCotizacion then work with the currency code
    ''' that Limpiar left in ComboBox5.Tag.
    ''' </summary>
    Private Sub RangoAcumuladosPorVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)

        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox3)

        Limpiar()
        texto()
        Configuraciones()
        DecimalMoneda()
        MonedaCotizacion()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Opens the BuscarCodigo dialog for one table. The table name and the description, code and
    ''' number column names are placed in the shared CodigoBus, NumCodigoBus, DescripcionBus and
    ''' NombretablaBus fields before ShowDialog. Only an OK result copies CodBuscar into
    ''' campo_clave_tablas; any other result leaves the 0 set at the start. The dialog is disposed
    ''' here, because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)

        Dim buscadorcod As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscadorcod.Text = nombre_tabla

        buscadorcod.ShowDialog()

        If buscadorcod.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim objetoResultado As parametros = buscadorcod.ResultadoBusqueda
            campo_clave_tablas = objetoResultado.CodBuscar

        End If
        buscadorcod.Dispose()
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion runs first, so condiciones matches the fields at the moment of the click when
    ''' the report routine is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        'CREA LA CONDICION PARA EL SELECT
        ArmarCondicion()
        InformeAcumuladosPorVendedor()
    End Sub
    ''' <summary>
    ''' Each from/to pair adds a closed range when both boxes have text, a single &gt;= or &lt;=
    ''' bound when only one has text, and nothing when both are empty. Values are trimmed and
    ''' quoted, with single quotes doubled, so they compare as text. For example, branch from "3"
    ''' with an empty upper box adds "AND S.NUMSUCURSAL &gt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        'CREA LA CONDICION PARA EL SELECT

        condiciones = ""
        If CheckBox3.Checked = False Then

            If TextBox1.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox14.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox14.Text.Trim.Replace("'", "''") & "' "
            End If
            'Vendedor
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then

                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "

            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox4.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextBox4.Text.Trim.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox4.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox4.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "
            End If

            'fecha
            If TextBox2.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
                ' Dates go in as the box text, which the Validated handlers rewrite into the
                ' current culture's short date format.
                condiciones = condiciones & "AND V.FECHAVENTA >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' AND V.FECHAVENTA <= '" & TextBox13.Text.Trim.Replace("'", "''") & "' "

            End If
            If TextBox2.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "

            End If
            If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA <= '" & TextBox13.Text.Trim.Replace("'", "''") & "' "

            End If

        End If

    End Sub
    ''' <summary>
    ''' Enter moves on to the upper branch box. '*' opens the branch lookup: a chosen key fills the
    ''' box with the branch number and Label2 with its description, while a cancel clears both.
    ''' Setting tecla to 0 marks the '*' as consumed, so it is not typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox14.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")

            ' Zero means the dialog was cancelled or returned no key.
            If campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label2.Text = ""
            Else
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label2.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                ' A description of "0" is treated as not found and shown blank.
                If Label2.Text = "0" Then Label2.Text = ""
            End If
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Same lookup pattern for the upper branch bound, with the description shown in Label9; Enter
    ''' moves to the lower salesperson box.
    ''' </summary>
    Private Sub TextBox14_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox7.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")

            If campo_clave_tablas = 0 Then
                TextBox14.Tag = 0
                TextBox14.Text = ""
                Label9.Text = ""
            Else
                TextBox14.Tag = campo_clave_tablas
                TextBox14.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label9.Text = "0" Then Label9.Text = ""
            End If
        End If

        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower date box. Only slashes, digits, backspace, Enter, space and '*' get through. '*'
    ''' replaces the text with today from funFecha, and Enter moves to the upper date box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim tecla As Short = CShort(Asc(e.KeyChar))

        Dim teclavalida As Object = "/0123456789" & vbBack & vbCr & " *"

        If InStr(teclavalida, Chr(tecla)) = 0 Then
            tecla = 0

        Else
            ' A digit typed when the text is 2 or 5 characters long gets a '/' appended first, so
            ' typing 1, 2, 3 gives "12/3". Only the length is checked, so the slash always goes at
            ' the end of the text, wherever the caret is.
            If tecla >= 48 And tecla <= 57 Then
                If TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5 Then
                    TextBox2.AppendText("/")
                End If
            End If

            If tecla = 13 Then TextBox13.Focus()
            If tecla = 42 Then TextBox2.Text = funFecha() : tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper date box: same digit filter and auto-slash as TextBox2, but without space or '*'.
    ''' Enter moves focus to the show button.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))

        Dim teclavalida As Object = "/0123456789" & vbBack & vbCr
        If InStr(teclavalida, Chr(tecla)) = 0 Then
            tecla = 0

        Else
            If tecla >= 48 And tecla <= 57 Then
                If TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5 Then

                    TextBox13.AppendText("/")
                End If
            End If
            If tecla = 13 Then cmdMostrar.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk the same order as Enter: branch from/to, salesperson from/to, line
    ''' from/to, category from/to, then date from/to.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Down
                TextBox14.Focus()
        End Select

    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox11.Focus()
            Case Windows.Forms.Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case Windows.Forms.Keys.Down
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox10.Focus()
            Case Windows.Forms.Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox12.Focus()
            Case Windows.Forms.Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox14.Focus()
            Case Windows.Forms.Keys.Down
                TextBox10.Focus()
        End Select

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox7.Focus()
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Once the box holds text, descripcion_rango fills Label2 with the branch description and
    ''' codigo_rango is called with the code, table and number columns.
    ''' validacion_rango_informe_por_COD then checks the from/to pair. Each returns a message for
    ''' Mensaje, where "0" shows nothing. An empty box just clears its label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If TextBox1.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox1, "CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox1, TextBox14))

        Else
            Label2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same three calls for the upper bound; the range check always receives the pair in from/to
    ''' order.
    ''' </summary>
    Private Sub TextBox14_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If TextBox14.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox14, Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox14, "CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox1, TextBox14))

        Else
            Label9.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' CDate accepts the typed text and rewrites it in the current culture's short date format. If
    ''' the upper date is earlier, the user is told and focus returns here. Text that is not a date
    ''' lands in the Catch with its own message.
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
    ''' Mirror check from the upper side: a lower date later than this one is reported, and focus
    ''' returns to this box.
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
    ''' Line range, with descriptions in Label4 for the lower bound and Label12 for the upper bound.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox3, "CODLINEA", "LINEA", "NUMLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox3, TextBox12))

        Else
            Label4.Text = ""
        End If
    End Sub

    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox12, "CODLINEA", "LINEA", "NUMLINEA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox3, TextBox12))

        Else
            Label12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Category range, with descriptions in Label5 and Label13.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox4, "CODRUBRO", "RUBRO", "NUMRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox4, TextBox11))

        Else
            Label5.Text = ""
        End If
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox11, Label13, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox11, "CODRUBRO", "RUBRO", "NUMRUBRO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox4, TextBox11))

        Else
            Label13.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Salesperson range, with descriptions in Label6 and Label14.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox13.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down leads from the rate box to the mode combo.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
            Case Windows.Forms.Keys.Down
                ComboBox1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Enter leaves the rate box for the mode combo without consuming the key.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then ComboBox1.Focus()

    End Sub
    ''' <summary>
    ''' Line lookup on '*', with the same pattern as the branch boxes; Enter goes to the upper line
    ''' box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox12.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            If campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
            Else
                TextBox3.Tag = campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                If Label4.Text = "0" Then Label4.Text = ""
            End If
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Upper line bound on '*'; Enter goes to the lower category box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox4.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            If campo_clave_tablas = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label12.Text = ""
            Else
                TextBox12.Tag = campo_clave_tablas
                TextBox12.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                Label12.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                If Label12.Text = "0" Then Label12.Text = ""
            End If
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Category lookup on '*'; Enter goes to the upper category box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox11.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If campo_clave_tablas = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label5.Text = ""
            Else
                TextBox4.Tag = campo_clave_tablas
                TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                Label5.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                If Label5.Text = "0" Then Label5.Text = ""
            End If
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Upper category box; Enter goes to the lower date box.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox2.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If campo_clave_tablas = 0 Then
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label13.Text = ""
            Else
                TextBox11.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                If Label13.Text = "0" Then Label13.Text = ""
            End If
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Salesperson lookup on '*'; the key is consumed inside the branch as well as by the final
    ''' check.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox10.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else
                TextBox7.Tag = campo_clave_tablas
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                If Label6.Text = "0" Then Label6.Text = ""
            End If
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox3.Focus()

        If tecla = 42 Then
            tecla = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            Else
                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then Label14.Text = ""
            End If
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' An empty text, such as when no item is selected, is ignored. Otherwise the code is looked up
    ''' from the shown description, then DecimalMoneda and MonedaCotizacion run in that order, both
    ''' reading the new Tag.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo)

        DecimalMoneda()
        MonedaCotizacion()

    End Sub

    ''' <summary>
    ''' Reads DECIMALES for the currency in ComboBox5.Tag. A currency with 0 decimals gives
    ''' canDecimales 0; any other count, such as 2 or 3, gives CANDECIMALESIMPORTE rather than the
    ''' count itself.
    ''' </summary>
    Public Sub DecimalMoneda()
        'OBTENER LA CANTIDAD DE DECIMALES QUE TIENE SELECCIONADA LA MONEDA 1
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox5.Tag, EmpCodigo)

        If decimales = 0 Then
            'ESTABLECER LOS DECIMALES QUE SE USARAN EN EL CALCULO DEL SALDO
            canDecimales = 0

        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub
End Class
End Namespace
