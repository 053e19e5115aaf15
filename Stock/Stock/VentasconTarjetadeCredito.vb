' Runs a filter form for a credit-card sales report. The user enters a date range, branch range,
' client range, currency and rate, a cash register and a shift range. Mostrar validates the dates,
' builds SQL filter fragments from those inputs and passes them, with the raw inputs, to
' informe.infVentaTarjetaCredito. The result fills a detailed or summary Crystal report shown in a
' maximised viewer. Load resets the inputs, loads the default currency with its decimals and rate,
' and applies the window state and gradient colours from ElriVo.xml; Closing writes them back.
' Enter and arrow keys move focus between fields, '*' opens a lookup, and Validated handlers
' refresh the description labels.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports Funcion
Namespace Stock
Partial Public Class VentasconTarjetadeCredito
    ''' <summary>
    ''' Colour names of the two gradient pickers. Only ColorChanged assigns them, and the Closing
    ''' handler saves them to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' WHERE fragment on V.FECHAVENTA and the other criteria. ArmarCondicion rebuilds it, and
    ''' infVentasTarjetasCredito passes it to the report data call.
    ''' </summary>
    Dim condiciones As String = ""
    Dim tipoFecha As String
    Dim modalidadPago As String

    Dim tipo As String
    Dim tipop As String
    ''' <summary>
    ''' Decimal places passed to the report. DecimalMoneda sets it to 0 or CANDECIMALESIMPORTE from
    ''' the selected currency's DECIMALES column.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Holds the same filters as condiciones but on V.FECHAEXPEDICION for the date. ArmarCondicion
    ''' appends to it.
    ''' </summary>
    Dim condicionesExp As String = ""
    Dim tipoProducto As Integer
    Dim tipopago As Integer
    ''' <summary>
    ''' Holds the same filters as condiciones but on V.FECHADEVOLUCION for the date. ArmarCondicion
    ''' appends to it.
    ''' </summary>
    Dim condicionesDev As String = ""

    ''' <summary>
    ''' Both colour pickers share this handler. Refresh repaints the form through OnPaintBackground
    ''' with the new gradient, and the colour names are kept for the Closing handler. A known colour
    ''' such as Red is stored as "Red", which Color.FromName in Configuraciones reads back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        '
        ' Call Refresh which will cause form's background to be repainted
        '
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient across the client area, from the
    ''' top-left picker colour to the bottom-right one. Any exception while building or filling is
    ''' caught and dropped, so painting never raises out of this override.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim backgroundBrush As Brush

        Try

            ' To paint the form's background with a gradient, a LinearGradientBrush is 
            ' created using the ColorPicker selected background colors. 
            ' The form's background will be painted with the gradient brush.     

            backgroundBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' With background brush created, go ahead and paint form's 
            ' background. 

            e.Graphics.FillRectangle(backgroundBrush, Me.ClientRectangle)

        Catch

        Finally
            ' The check covers the case where the brush constructor threw, for example on an empty
            ' client rectangle while the form is minimised. The brush is disposed whether or not
            ' the fill succeeded.
            If Not backgroundBrush Is Nothing Then
                backgroundBrush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder and applies the entries under
    ''' configuration/Usuario whose key matches this form. A value of "1" maximises the window; any
    ''' other value gives Normal. A missing configuration or Usuario element makes the loop fail. An
    ''' add node without a key or value attribute fails too.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As System.Reflection.Assembly
        ' The file is looked up beside the running assembly, and the Closing handler builds the
        ' same path to save.
        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As System.IO.FileInfo
        ruta = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(asm.Location) & "\ElriVo.xml")

        Dim xmlDoc As New System.Xml.XmlDocument
        ' With no resolver, the loader does not fetch external resources referenced inside the
        ' file.
        xmlDoc.XmlResolver = Nothing

        xmlDoc.Load(ruta.FullName)
        Dim nodos As System.Xml.XmlNode


        ' Walks every child of configuration/Usuario. The Name test below skips comments and
        ' elements other than add, so entries for other forms pass untouched.
        For Each nodos In xmlDoc("configuration")("Usuario")
            If nodos.Name = "add" Then
                ' The three key tests are independent, so each add node is checked against all of
                ' them.
                If nodos.Attributes.GetNamedItem("key").Value = "VentasconTarjetadeCredito" Then
                    If nodos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "VentasconTarjetadeCreditoColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "VentasconTarjetadeCreditoColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next nodos
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 is Escape, so pressing Escape
    ''' closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim intKey As Short = Asc(e.KeyChar)
        If intKey = 27 Then
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, then attaches Salir. Load calls this once; calling it again
    ''' would attach Salir a second time and run it twice per key.
    ''' </summary>
    Private Sub Texto()

        Me.Label1.Text = "Desde Fecha"
        Me.Label2.Text = "Hasta Fecha"
        Me.Label3.Text = "Desde Sucursal"
        Me.Label4.Text = "Hasta Sucursal"
        Me.label5.Text = "Moneda"
        Me.Label6.Text = "Cotización"
        Me.Label17.Text = "Desde Cliente"
        Me.Label16.Text = "Hasta Cliente"
        Me.ToolTip1.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.ToolTip1.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Empties every criterion box and description label and unticks resumen. It then sets both
    ''' dates to today and reloads the default currency.
    ''' </summary>
    Private Sub Limpiar()
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.TextBox3.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.Label11.Text = ""
        Me.Label12.Text = ""
        Me.Label7.Text = ""
        Me.Label8.Text = ""
        Me.Label9.Text = ""
        Me.Label19.Text = ""
        Me.Label18.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.resumen.Checked = False
        ' Dates are set before MonedaPredeterminada because MonedaCotizacion reads Fecha2 as the
        ' rate date.
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        MonedaPredeterminada()


    End Sub

    ''' <summary>
    ''' Fetches the highest-priority currency and binds its description, number and code (as Tag) to
    ''' the first row of the returned Table. It then derives decimals and the rate from those bound
    ''' values, which is why DecimalMoneda and MonedaCotizacion come after the bindings.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dstTMP As DataSet = New DataSet
            dstTMP = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Old bindings are removed first because WinForms refuses a second binding on an
            ' already bound property. Limpiar and TextBox5_Validated both call this repeatedly.
            Me.TextBox5.DataBindings.Clear()
            Me.Label7.DataBindings.Clear()
            Me.Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstTMP, "Table.DESMONEDA"))
            Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstTMP, "Table.NUMMONEDA"))
            Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dstTMP, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()

        Catch ex As Exception
        Finally
            ' The Finally runs even when the lookup threw. Any failure therefore shows up as the
            ' missing-default-currency message.
            If Me.TextBox5.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the purchase rate of the currency in TextBox5.Tag for the Fecha2 date into TxtMoneda1.
    ''' It needs the Tag set by MonedaPredeterminada or by the currency lookup.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dstTMP As DataSet = New DataSet
            dstTMP = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox5.Tag, Fecha2.FechaCadena)

            Me.TxtMoneda1.DataBindings.Clear()
            ' Binding and then clearing at once leaves the rate text in the box with no lasting
            ' link to dstTMP, so the user can overwrite it freely.
            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dstTMP, "Table.Cotizacion1Compra"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text())
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' An empty box after the load means no rate exists for that date. The message names
            ' the Fecha2 date that was used.
            If Me.TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha2.Text & " , por favor ingrese una", Nothing)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Makes two separate decisions. The rate box's decimal count follows the company-wide
    ''' DecimalPrincipal flag. canDecimales follows the selected currency: if its DECIMALES value is
    ''' "0", the report gets 0 places; any other result, including no match, gives
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()


        ' Verificamos si el sistema Permite Decimales, si es True obtenemos la cantidad de decimales para la moneda, de lo contrario completamos cero
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        End If
        ' Looks up by TextBox5.Text, so the currency number must already be in the box.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox5.Text, EmpCodigo) = "0" Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub
    ''' <summary>
    ''' Only the upper date is required. When both dates are given, an upper date earlier than the
    ''' lower one fails, and equal dates pass. Example: Fecha1 on the 10th and Fecha2 on the 5th
    ''' shows the message, focuses Fecha2 and returns False. Fecha1 left empty passes.
    ''' </summary>
    Private Function Validaciones() As Boolean

        'VALIDAMOS QUE ESPECIFIQUE POR LO MENOS LA FECHA HASTA
        If Me.Fecha2.FechaCadena = "" Then
            Mensaje("Ingrese una fecha", Nothing)
            Me.Fecha2.Focus()
            Return False
        ElseIf Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            'VALIDAMOS QUE LA FECHA DESDE Y LA FECHA HASTA NO SE INVIERTAN
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Each fragment starts with "AND " so it can follow an existing condition in the caller's
    ''' WHERE clause. Each range pair follows one rule: both bounds give an inclusive range, only
    ''' the lower bound gives &gt;=, only the upper gives &lt;=, and neither adds nothing. Example:
    ''' branch from "2" with no upper bound appends "AND S.NUMSUCURSAL &gt;= '2' ".
    ''' </summary>
    Public Sub ArmarCondicion()

        ' Starting condiciones empty means repeated Mostrar clicks do not stack filters in the
        ' report's condition.
        Me.condiciones = ""

        ' Emptiness is tested on the visible Text, but the SQL uses FechaCadena, the control's
        ' date string.
        If Me.Fecha1.Text.Trim.Length <> 0 And Me.Fecha2.Text.Trim.Length <> 0 Then
            ' BETWEEN includes both end dates. The three strings differ only in which date column
            ' they filter.
            Me.condiciones &= "AND V.FECHAVENTA BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
            Me.condicionesExp &= "AND V.FECHAEXPEDICION BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
            Me.condicionesDev &= "AND V.FECHADEVOLUCION BETWEEN CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.Text.Trim.Length <> 0 And Me.Fecha2.Text.Trim.Length = 0 Then
            Me.condiciones &= "AND V.FECHAVENTA >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) "
            Me.condicionesExp &= "AND V.FECHAEXPEDICION >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) "
            Me.condicionesDev &= "AND V.FECHADEVOLUCION >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.Text.Trim.Length = 0 And Me.Fecha2.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND V.FECHAVENTA <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
            Me.condicionesExp &= "AND V.FECHAEXPEDICION <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
            Me.condicionesDev &= "AND V.FECHADEVOLUCION <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' Branch numbers are doubled-quote escaped by Comillas and compared as quoted string
        ' literals.
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox3.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
            Me.condicionesExp &= "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox3.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
            Me.condicionesDev &= "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox3.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
        End If
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
            Me.condiciones &= "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox3.Text.Trim) & "' "
            Me.condicionesExp &= "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox3.Text.Trim) & "' "
            Me.condicionesDev &= "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox3.Text.Trim) & "' "
        End If
        If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
            Me.condicionesExp &= "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
            Me.condicionesDev &= "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox4.Text.Trim) & "' "
        End If
        ' The cash register is an exact match on C.NUMEROCAJA, not a range.
        If Me.TextBox6.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND C.NUMEROCAJA = '" & Comillas(Me.TextBox6.Text.Trim) & "' "
            Me.condicionesExp &= "AND C.NUMEROCAJA = '" & Comillas(Me.TextBox6.Text.Trim) & "' "
            Me.condicionesDev &= "AND C.NUMEROCAJA = '" & Comillas(Me.TextBox6.Text.Trim) & "' "
        End If
        ' Shift range on TU.NUMTURNO, using TextBox7 as the lower bound and TextBox8 as the upper.
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND TU.NUMTURNO >= '" & Comillas(Me.TextBox7.Text.Trim) & "' AND TU.NUMTURNO <= '" & Comillas(Me.TextBox8.Text.Trim) & "' "
            Me.condicionesExp &= "AND TU.NUMTURNO >= '" & Comillas(Me.TextBox7.Text.Trim) & "' AND TU.NUMTURNO <= '" & Comillas(Me.TextBox8.Text.Trim) & "' "
            Me.condicionesDev &= "AND TU.NUMTURNO >= '" & Comillas(Me.TextBox7.Text.Trim) & "' AND TU.NUMTURNO <= '" & Comillas(Me.TextBox8.Text.Trim) & "' "
        End If
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length = 0 Then
            Me.condiciones &= "AND TU.NUMTURNO >= '" & Comillas(Me.TextBox7.Text.Trim) & "' "
            Me.condicionesExp &= "AND TU.NUMTURNO >= '" & Comillas(Me.TextBox7.Text.Trim) & "' "
            Me.condicionesDev &= "AND TU.NUMTURNO >= '" & Comillas(Me.TextBox7.Text.Trim) & "' "
        End If
        If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND TU.NUMTURNO <= '" & Comillas(Me.TextBox8.Text.Trim) & "' "
            Me.condicionesExp &= "AND TU.NUMTURNO <= '" & Comillas(Me.TextBox8.Text.Trim) & "' "
            Me.condicionesDev &= "AND TU.NUMTURNO <= '" & Comillas(Me.TextBox8.Text.Trim) & "' "
        End If
        ' Client range on CL.NUMCLIENTE, using TextBox9 as the lower bound and TextBox2 as the
        ' upper.
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox9.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox2.Text.Trim) & "' "
            Me.condicionesExp &= "AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox9.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox2.Text.Trim) & "' "
            Me.condicionesDev &= "AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox9.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox2.Text.Trim) & "' "
        End If
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
            Me.condiciones &= "AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox9.Text.Trim) & "' "
            Me.condicionesExp &= "AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox9.Text.Trim) & "' "
            Me.condicionesDev &= "AND CL.NUMCLIENTE >= '" & Comillas(Me.TextBox9.Text.Trim) & "' "
        End If
        If Me.TextBox9.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            Me.condiciones &= "AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox2.Text.Trim) & "' "
            Me.condicionesExp &= "AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox2.Text.Trim) & "' "
            Me.condicionesDev &= "AND CL.NUMCLIENTE <= '" & Comillas(Me.TextBox2.Text.Trim) & "' "
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a SQL string literal; for example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds and shows the report. The resumen checkbox only chooses the report class; both
    ''' branches make the same data call. That call receives the raw inputs, the currency code and
    ''' description, the base rate, canDecimales, the shift descriptions in Label11 and Label12,
    ''' condiciones and EmpCodigo. Each call creates a new viewer, so every click opens its own
    ''' window.
    ''' </summary>
    Private Sub infVentasTarjetasCredito()

        Ver = New VerInformes
        If Me.resumen.Checked = False Then
            reporte = New Reportes.infVentasTarjetaCreditos
            reporte.SetDataSource(informe.infVentaTarjetaCredito(Me.TextBox3.Text, Me.TextBox4.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox5.Tag, Me.Label7.Text, Me.TxtMoneda1.TxtMonedaBase, canDecimales, Me.TextBox6.Text, Me.Label11.Text, Me.Label12.Text, Me.condiciones, EmpCodigo))

            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        Else
            reporte = New Reportes.infVentasTarjetaCreditosresumen
            reporte.SetDataSource(informe.infVentaTarjetaCredito(Me.TextBox3.Text, Me.TextBox4.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox5.Tag, Me.Label7.Text, Me.TxtMoneda1.TxtMonedaBase, canDecimales, Me.TextBox6.Text, Me.Label11.Text, Me.Label12.Text, Me.condiciones, EmpCodigo))

            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub
    ''' <summary>
    ''' Order matters: Limpiar loads the default currency and rate before Texto sets captions.
    ''' Configuraciones runs last so the saved window state and colours win over the designer
    ''' values.
    ''' </summary>
    Private Sub VentasconTarjetadeCredito_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        Me.cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to Fecha2. An asterisk (42) shows the date control's message and is
    ''' swallowed so it never reaches the field.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then

            Me.Fecha2.Focus()

        End If
        If KeyAscii = 42 Then

            Mensaje(Me.Fecha1.Mensaje, Nothing)
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the lower branch box, and an asterisk shows Fecha2's message without being
    ''' typed.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then

            Me.TextBox3.Focus()

        End If
        If KeyAscii = 42 Then

            Mensaje(Me.Fecha2.Mensaje, Nothing)
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Any character not in StringCadena is rejected by zeroing KeyAscii, which marks the key
    ''' handled. The '*' lookup sits inside the accepted branch, so it works only if StringCadena
    ''' contains '*'. A non-zero key from the lookup fills the number, the Tag and Label8.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then


                Me.TextBox4.Focus()

            End If
            If KeyAscii = 42 Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox3.Tag = Campo_clave_tablas
                    Me.TextBox3.Text = Campo_numero_tablas
                    Me.Label8.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter and branch lookup as TextBox3, for the upper bound. Enter moves on to the lower
    ''' client box, and the description goes to Label9.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then


                Me.TextBox9.Focus()

            End If
            If KeyAscii = 42 Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox4.Tag = Campo_clave_tablas
                    Me.TextBox4.Text = Campo_numero_tablas
                    Me.Label9.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No character filter here. After a currency lookup, the decimals and rate are not recomputed
    ''' until TextBox5_Validated runs when focus leaves the box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the cash register box. Other keys pass through to the rate field.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The '*' test runs after the filter and sees the zeroed value, so a lookup happens only when
    ''' StringCadena allows '*'. A chosen client fills the number, the Tag and Label19.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then

                Me.TextBox2.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            buscar_tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper-bound client box. Enter moves on to the currency box, and a chosen client's name goes
    ''' to Label18.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then

                Me.TextBox5.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            buscar_tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The lookup lists registers joined to their cashier, keyed by C.NUMCAJA. The visible text is
    ''' then fetched as NUMEROCAJA for that key, because ArmarCondicion matches on C.NUMEROCAJA. No
    ''' description label is set.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then

                Me.TextBox7.Focus()

            End If
            If KeyAscii = 42 Then
                buscar_tabla("CAJA C INNER JOIN COBRADOR J ON C.CODCOBRADOR = J.CODCOBRADOR", "RTRIM(J.NUMCOBRADOR)+ ' ' +RTRIM(J.DESCOBRADOR)", "C.NUMCAJA", "C.NUMEROCAJA", "Buscar Caja", "C.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox6.Tag = Campo_clave_tablas
                    Me.TextBox6.Text = funcion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower shift bound. Label11 holds the shift description, which is also passed to the report
    ''' data call.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then

                Me.TextBox8.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            buscar_tabla("TURNO", "DESTURNO", "CODTURNO", "NUMTURNO", "Buscar TURNO", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper shift bound. Enter moves to Mostrar, and Label12 holds the description that goes to
    ''' the report.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                Me.cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            buscar_tabla("TURNO", "DESTURNO", "CODTURNO", "NUMTURNO", "Buscar TURNO", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move focus without marking the key handled. Up from the first date wraps to the
    ''' rate box.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda1.Focus()

            Case Keys.Down

                Me.Fecha2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up returns to the lower date, and Down moves to the lower branch box.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.Fecha1.Focus()

            Case Keys.Down

                Me.TextBox3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up goes to the upper date, and Down goes to the upper branch box.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.Fecha2.Focus()

            Case Keys.Down

                Me.TextBox4.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Down skips to the lower client box, matching the Enter order.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox3.Focus()

            Case Keys.Down

                Me.TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the upper branch box, skipping the client boxes, and Down goes to the rate
    ''' box.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox4.Focus()

            Case Keys.Down

                Me.TxtMoneda1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up returns to the currency box, and Down moves to the cash register box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox5.Focus()

            Case Keys.Down

                Me.TextBox6.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' After focus leaves, the date control's own message is shown through Mensaje.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje, Nothing)

    End Sub

    ''' <summary>
    ''' Same as for Fecha1, using Fecha2's message.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Refreshes Label8 for the typed branch number through descripcion_rango and passes its result
    ''' to Mensaje.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label8, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Same as TextBox3_Validated, for the upper branch and Label9.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Keeps the currency, canDecimales and the rate in step. An empty box after validation reloads
    ''' the default currency; otherwise the decimals and the rate are recomputed for the entered
    ''' currency.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox5, Me.Label7, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If Me.TextBox5.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' The client description shown in Label19 is the trimmed surname and first name joined by two
    ''' spaces.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox9, Me.Label19, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Same as TextBox9_Validated, for the upper client and Label18.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label18, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Up returns to the rate box, and Down moves to the lower shift box.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda1.Focus()

            Case Keys.Down

                Me.TextBox7.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Refreshes the shift description in Label11, which the report call also receives.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox7, Me.Label11, "NUMTURNO", "TURNO", "RTRIM(DESTURNO)", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Refreshes Label12 for the upper shift.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox8, Me.Label12, "NUMTURNO", "TURNO", "RTRIM(DESTURNO)", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before the report, because infVentasTarjetasCredito reads
    ''' condiciones. Nothing runs when Validaciones fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infVentasTarjetasCredito()
        End If
    End Sub

    ''' <summary>
    ''' Resets every criterion, including today's dates and the default currency.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Reloads ElriVo.xml and overwrites only the value attributes of this form's three keys.
    ''' Maximised is stored as "1", and Normal or Minimized as "0". The two colours are stored as
    ''' the names held in Color1 and Color2.
    ''' </summary>
    Private Sub VentasconTarjetadeCredito_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As System.IO.FileInfo
        ruta = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(asm.Location) & "\ElriVo.xml")

        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing

        xmlDoc.Load(ruta.FullName)
        Dim nodos As System.Xml.XmlNode


        For Each nodos In xmlDoc("configuration")("Usuario")
            If nodos.Name = "add" Then
                If nodos.Attributes.GetNamedItem("key").Value = "VentasconTarjetadeCredito" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodos.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If nodos.Attributes.GetNamedItem("key").Value = "VentasconTarjetadeCreditoColor1" Then
                    nodos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "VentasconTarjetadeCreditoColor2" Then
                    nodos.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next nodos

        ' Saves the whole document back to the same path, so entries for other forms are kept as
        ' loaded.
        xmlDoc.Save(ruta.FullName)

    End Sub


End Class
End Namespace
