' Collects the criteria for a cash-box report: a date, a cash box, a currency with its exchange
' rate and an optional range of opening codes. On load, Limpiar fills today's date and the default
' currency and rate, then Configuraciones applies the window state and two gradient colors from an
' XML settings file next to the assembly. The Closing handler writes those settings back to the
' same file. The show button runs Validaciones, then ArmarCondicion, then
' infPlanillaRendicionCaja. The last two share the three condition fields, so the report always
' uses the filters built on that same click. Arrow keys and Enter move focus between the fields in
' a fixed cycle, and '*' opens lookup windows.
Imports System.IO
Namespace Stock
Partial Public Class RangoPlanillaRendicionCaja
    ''' <summary>
    ''' Color names as read from the settings file. Nothing else in the class changes them, so
    ''' Closing writes back the same names it loaded.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' SQL filter fragments for income, expense and sales rows. Each clause starts with "AND" so it
    ''' can be appended to an existing WHERE. They are rebuilt by ArmarCondicion before every
    ''' report.
    ''' </summary>
    Private condicionesIngreso As String = ""
    Private condicionesEgreso As String = ""
    Private condicionesVenta As String = ""
    Private tipoFecha As String
    ''' <summary>
    ''' Decimals for report amounts: 0 when the selected currency's DECIMALES column is "0",
    ''' otherwise Principal.CANDECIMALESIMPORTE. It is set by DecimalMoneda and passed to the
    ''' report.
    ''' </summary>
    Private canDecimales As Integer

    ''' <summary>
    ''' Repaints the whole form on every resize so anything drawn from the form's size is redrawn at
    ''' the new size.
    ''' </summary>
    Private Sub RangoDiarioCaja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Walks the add nodes under configuration/Usuario. Each node is tested against all three keys
    ''' independently, so their order in the file does not matter. A key that is absent leaves the
    ''' form's current state untouched. A missing file or section is not caught here.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        ' esta variable contiene la ruta de la aplicacion
        Dim Ruta As String = Ensamblado.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)
        Dim ArchivoXML As New FileInfo(Directorio & "\" & "ElriVo.xml")
        ' esta variable se usa para leer el archivo
        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, external DTDs and entities are not fetched while the file loads.
        doc.XmlResolver = Nothing
        ' cargamos el archivo
        doc.Load(ArchivoXML.FullName)
        ' por cada nodo del documento xml
        Dim Nodo As Xml.XmlNode
        ' The default indexer of XmlDocument and XmlNode returns the first child element with that
        ' name.
        For Each Nodo In doc("configuration")("Usuario")
            ' si el nombre del nodo es add
            If Nodo.Name = "add" Then
                ' y la clave es RangoDiarioCaja
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoDiarioCaja" Then
                    ' y el valor 1
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        ' maximizamos el formulario
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        ' Any value other than "1", including "0", restores the normal window
                        ' size.
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' si la clave es RangoDiarioCajaColor1
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoDiarioCajaColor1" Then
                    ' obtiene el color
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                    ' The name is kept as text so Closing can store exactly what was read, rather
                    ' than a converted Color.
                    Color1 = Nodo.Attributes.GetNamedItem("value").Value.ToString
                End If
                ' si la clave es RangoDiarioCajaColor2
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoDiarioCajaColor2" Then
                    ' obtiene el color
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = Nodo.Attributes.GetNamedItem("value").Value.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones, so the default currency and today's rate, plus any
    ''' "missing" messages, are loaded before the saved window state is applied.
    ''' </summary>
    Private Sub RangoDiarioCaja_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'llenamos nuestro arreglo de control
        Principal.AsignarEventos(Me)
        Limpiar()
        Texto()
        'leemos los archivos de configuracion
        Configuraciones()
        'le ponemos foco al formulario
        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reopens the file, updates only the nodes that already exist and
    ''' saves. No new key is ever added.
    ''' </summary>
    Private Sub RangoDiarioCaja_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        ' esta variable contiene la ruta de la aplicacion
        Dim Ruta As String = Ensamblado.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)
        Dim ArchivoXML As New FileInfo(Directorio & "\" & "ElriVo.xml")
        ' esta variable se usa para leer el archivo
        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        ' cargamos el archivo
        doc.Load(ArchivoXML.FullName)
        ' por cada nodo del documento xml
        Dim Nodo As Xml.XmlNode
        For Each Nodo In doc("configuration")("Usuario")
            ' si el nombre del nodo es add
            If Nodo.Name = "add" Then
                ' y la clave es RangoDiarioCaja
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoDiarioCaja" Then
                    ' segun el estado del formulario
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' el formulario esta maximizado
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ' Anything other than maximized, including minimized, is stored as "0" and
                        ' reopens as normal.
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' si la clave es RangoDiarioCajaColor1
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoDiarioCajaColor1" Then
                    ' guarda el color
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                ' si la clave es RangoDiarioCajaColor2
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoDiarioCajaColor2" Then
                    ' guarda el color
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' guardamos el documento
        doc.Save(ArchivoXML.FullName)
    End Sub

    ''' <summary>
    ''' Escape (character 27) closes the form. The handler is attached in Texto.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    Private Sub Texto()
        Me.Label1.Text = "Fecha"
        Me.Label3.Text = "Caja"
        Me.label5.Text = "Moneda"
        Me.Label6.Text = "Cotización"
        Me.ToolTip1.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.ToolTip1.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Texto runs once per Load, so Salir is attached once.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Resets every criterion and sets the date to today before MonedaPredeterminada. The rate
    ''' lookup reads Fecha1.FechaCadena, so this order makes the rate today's.
    ''' </summary>
    Private Sub Limpiar()

        Me.Fecha1.ResetText()
        Me.TextBox3.Text = ""
        Me.TextBox5.Text = ""
        Me.Label7.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.Fecha1.Text = Now.ToShortDateString
        txtDesdeApertura.Text = ""
        txtHastaApertura.Text = ""
        lblDesdeApertura.Text = ""
        lblHastaApertura.Text = ""
        MonedaPredeterminada()

    End Sub
    ''' <summary>
    ''' Binds the currency fields to the first row of "Table" returned for the company's default
    ''' currency. Text shows NUMMONEDA while Tag holds CODMONEDA, the code later passed to the rate
    ''' lookup and the report. Exceptions are swallowed, and the Finally block reports an empty
    ''' currency field instead.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim ds As DataSet = New DataSet()
            ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because WinForms rejects a second binding to the same
            ' property, which would happen on every Limpiar after the first.
            Me.TextBox5.DataBindings.Clear()
            Me.Label7.DataBindings.Clear()
            Me.Label7.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            Me.TextBox5.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            Me.TextBox5.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' DecimalMoneda runs first so the rate field's decimal setting is already in place
            ' when MonedaCotizacion fills it.
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception

        Finally

            If Me.TextBox5.Text = "" Then Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try

    End Sub


    ''' <summary>
    ''' Loads the purchase rate for the currency code in TextBox5.Tag on the date in Fecha1. An
    ''' empty result shows a message naming that date.
    ''' </summary>
    Private Sub MonedaCotizacion()


        Try
            Dim ds As DataSet = New DataSet()
            ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox5.Tag, Me.Fecha1.FechaCadena)
            Me.TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Compra from the first row into Text. Clearing
            ' it right away leaves the copied value as plain editable text that is no longer tied
            ' to the dataset.
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

            If Me.TxtMoneda1.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha1.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts. The rate field follows the company-wide DecimalPrincipal
    ''' flag, while canDecimales follows the currency. For example, a currency whose DECIMALES is
    ''' "0" gives canDecimales 0 even when the company uses decimals. Any other value, including an
    ''' empty one, gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()

        If Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
        Dim var As String
        var = Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox5.Text, Principal.EmpCodigo)
        If var = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the cash box. '*' (42) shows the date control's message and swallows the
    ''' key so it is not typed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then Me.TextBox3.Focus()
        If keyAscii = 42 Then
            Principal.Mensaje(Me.Fecha1.Mensaje)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Characters missing from Principal.StringCadena are rejected first, so Enter and '*' only
    ''' work if that string contains them. Setting keyAscii to 0 is just a flag that marks the key
    ''' as handled at the end.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Compruebe el rango de claves
        If InStr(Principal.StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then Me.txtDesdeApertura.Focus()
            ' Llamar un formulario buscador
            If keyAscii = 42 Then
                ' The lookup lists cash boxes joined to their collector and is filtered by
                ' company.
                MdBuscador.Buscar_Tabla("CAJA C INNER JOIN COBRADOR J ON C.CODCOBRADOR = J.CODCOBRADOR", "RTRIM(J.NUMCOBRADOR)+ ' ' +RTRIM(J.DESCOBRADOR)", "C.NUMCAJA", "C.NUMEROCAJA", "Buscar Caja", "C.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                ' si existe el código en la tabla asignado al control
                ' y visualizado en la misma descripción de la Caja
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    Me.TextBox3.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                keyAscii = 0
            End If
        End If

        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Unlike the cash box, this field has no character filter. A lookup selection fills Tag, Text
    ''' and description but does not reload the rate; that happens when the field is validated.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then Me.TxtMoneda1.Focus()
        ' Llamar un formulario buscador
        If keyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            ' si existe el código en la tabla asignado al control
            ' y visualizado en la misma descripción de la Moneda
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If

        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the show button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then Me.cmdMostrar.Focus()
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up/Down arrows cycle Fecha1, TextBox3, txtDesdeApertura, txtHastaApertura and back to
    ''' Fecha1. The currency and rate fields form a side branch that returns to TextBox3 and Fecha1.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                txtHastaApertura.Focus()
            Case Windows.Forms.Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
            Case Windows.Forms.Keys.Down
                txtDesdeApertura.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
            Case Windows.Forms.Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox5.Focus()
            Case Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        'Si la fecha no es valida mostramos el mensaje
        Principal.Mensaje(Me.Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' descripcion_rango needs a label to write into. A throwaway label is passed because only the
    ''' returned message is used here.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' creamos un label temporal
        Dim templabel As New Label
        ' escribimos la descripcion en el label temporal
        Principal.Mensaje(Principal.funcion.descripcion_rango(Me.TextBox3, templabel, "NUMEROCAJA", "CAJA", "NUMCAJA", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Validates the typed currency against MONEDA. If the field is left empty, it falls back to
    ''' the default currency, which reloads decimals and rate. Otherwise it recomputes both for the
    ''' entered currency.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox5, Me.Label7, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If Me.TextBox5.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before the report because infPlanillaRendicionCaja reads the
    ''' condition fields it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infPlanillaRendicionCaja()

        End If

    End Sub

    ''' <summary>
    ''' Only the date and the cash box are required. The currency and the opening range may be
    ''' empty. An empty FechaCadena is taken to mean no usable date.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If Me.Fecha1.FechaCadena = "" Then
            Principal.Mensaje("Ingrese una fecha")
            Me.Fecha1.Focus()
            Return False
        End If
        If Me.TextBox3.Text = "" Then
            Principal.Mensaje("Ingrese una caja")
            Me.TextBox3.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each call creates a new viewer and report and replaces the ones held in Principal. The cash
    ''' box goes in as its typed text, and the currency goes in as its code (Tag) plus its
    ''' description.
    ''' </summary>
    Private Sub infPlanillaRendicionCaja()
        Principal.Ver = New VerInformes()
        Principal.reporte = New Reportes.infPlanillaControlCaja
        Principal.reporte.SetDataSource(Principal.informe.infPlanillaRendicionCaja(TextBox3.Text, Fecha1.FechaCadena, TextBox5.Tag, Label7.Text, TxtMoneda1.TxtMonedaBase, canDecimales, condicionesIngreso, condicionesEgreso, condicionesVenta))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    Private Sub txtDesdeApertura_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeApertura.TextChanged

    End Sub

    ''' <summary>
    ''' For example, 12'3 becomes 12''3, so the quote stays inside the SQL literal.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        ' duplica las comillas simples para usar el valor dentro de la condicion
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Builds the three fragments with the same date, cash box and opening range, each on its own
    ''' table alias (CI, CE, V). Example: with desde "5" and hasta empty, the income fragment ends
    ''' "AND C.NUMEROCAJA = '&lt;caja&gt;' AND CI.CODAPERTURA &gt;= '5' ". When both are empty, no
    ''' opening filter is added.
    ''' </summary>
    Public Sub ArmarCondicion()
        ' The fields persist between clicks, so they are reset to stop filters from piling up
        ' across reports.
        Me.condicionesIngreso = ""
        Me.condicionesEgreso = ""
        Me.condicionesVenta = ""

        Me.condicionesIngreso = Me.condicionesIngreso + "AND CI.FECINGRESO = CAST('" + SqlTexto(Me.Fecha1.FechaCadena) + "' AS DATETIME) "
        Me.condicionesEgreso = Me.condicionesEgreso + "AND CE.FECHAMOVIMIENTO = CAST('" + SqlTexto(Me.Fecha1.FechaCadena) + "' AS DATETIME) "
        Me.condicionesVenta = Me.condicionesVenta + "AND V.FECHAVENTA = CAST('" + SqlTexto(Me.Fecha1.FechaCadena) + "' AS DATETIME) "

        ' The cash box is matched on its trimmed typed number, not on a lookup key.
        Me.condicionesIngreso = Me.condicionesIngreso + "AND C.NUMEROCAJA = '" + SqlTexto(Me.TextBox3.Text.Trim()) + "' "
        Me.condicionesEgreso = Me.condicionesEgreso + "AND C.NUMEROCAJA = '" + SqlTexto(Me.TextBox3.Text.Trim()) + "' "
        Me.condicionesVenta = Me.condicionesVenta + "AND C.NUMEROCAJA = '" + SqlTexto(Me.TextBox3.Text.Trim()) + "' "

        ' The three blocks are mutually exclusive. Both bounds give an inclusive range, one bound
        ' gives a one-sided limit, and neither adds nothing.
        If ((Me.txtDesdeApertura.Text.Trim().Length <> 0) And (Me.txtHastaApertura.Text.Trim().Length <> 0)) Then

            Me.condicionesIngreso = Me.condicionesIngreso + "AND CI.CODAPERTURA >= '" + SqlTexto(Me.txtDesdeApertura.Text.Trim()) + "' AND CI.CODAPERTURA <= '" + SqlTexto(Me.txtHastaApertura.Text.Trim()) + "' "
            Me.condicionesEgreso = Me.condicionesEgreso + "AND CE.CODAPERTURA >= '" + SqlTexto(Me.txtDesdeApertura.Text.Trim()) + "' AND CE.CODAPERTURA <= '" + SqlTexto(Me.txtHastaApertura.Text.Trim()) + "' "
            Me.condicionesVenta = Me.condicionesVenta + "AND V.CODAPERTURA >= '" + SqlTexto(Me.txtDesdeApertura.Text.Trim()) + "'    AND V.CODAPERTURA <= '" + SqlTexto(Me.txtHastaApertura.Text.Trim()) + "' "
        End If

        If ((Me.txtDesdeApertura.Text.Trim().Length <> 0) And (Me.txtHastaApertura.Text.Trim().Length = 0)) Then
            Me.condicionesIngreso = Me.condicionesIngreso + "AND CI.CODAPERTURA >= '" + SqlTexto(Me.txtDesdeApertura.Text.Trim()) + "' "
            Me.condicionesEgreso = Me.condicionesEgreso + "AND CE.CODAPERTURA >= '" + SqlTexto(Me.txtDesdeApertura.Text.Trim()) + "' "
            Me.condicionesVenta = Me.condicionesVenta + "AND V.CODAPERTURA >= '" + SqlTexto(Me.txtDesdeApertura.Text.Trim()) + "'  "
        End If

        If ((Me.txtDesdeApertura.Text.Trim().Length = 0) And (Me.txtHastaApertura.Text.Trim().Length <> 0)) Then
            Me.condicionesIngreso = Me.condicionesIngreso + "AND CI.CODAPERTURA <= '" + SqlTexto(Me.txtHastaApertura.Text.Trim()) + "' "
            Me.condicionesEgreso = Me.condicionesEgreso + "AND CE.CODAPERTURA <= '" + SqlTexto(Me.txtHastaApertura.Text.Trim()) + "' "
            Me.condicionesVenta = Me.condicionesVenta + "AND V.CODAPERTURA <= '" + SqlTexto(Me.txtHastaApertura.Text.Trim()) + "'  "
        End If


    End Sub

    Private Sub txtHastaApertura_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaApertura.TextChanged

    End Sub

    ''' <summary>
    ''' Writes the opening's date, formatted by SQL Server's CONVERT with style 103, into the label
    ''' next to the field.
    ''' </summary>
    Private Sub txtDesdeApertura_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeApertura.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(Me.txtDesdeApertura, Me.lblDesdeApertura, "CODAPERTURA", "APERTURACAJA", "CONVERT(VARCHAR(10),FECHAAPERTURA,103)", Principal.EmpCodigo))
    End Sub

    Private Sub txtHastaApertura_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaApertura.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(Me.txtHastaApertura, Me.lblHastaApertura, "CODAPERTURA", "APERTURACAJA", "CONVERT(VARCHAR(10),FECHAAPERTURA,103)", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Only characters in Principal.StringNumero get through. Enter moves on only if that string
    ''' contains it.
    ''' </summary>
    Private Sub txtDesdeApertura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeApertura.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringNumero, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then Me.txtHastaApertura.Focus()
        End If

        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtDesdeApertura_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeApertura.KeyUp

    End Sub

    Private Sub txtDesdeApertura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeApertura.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
            Case Windows.Forms.Keys.Down
                Me.txtHastaApertura.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same filter as txtDesdeApertura. Here Enter jumps straight to the show button.
    ''' </summary>
    Private Sub txtHastaApertura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaApertura.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringNumero, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then Me.cmdMostrar.Focus()
        End If

        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Down wraps around to the date, closing the arrow-key cycle.
    ''' </summary>
    Private Sub txtHastaApertura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaApertura.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.txtDesdeApertura.Focus()
            Case Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

End Class
End Namespace
