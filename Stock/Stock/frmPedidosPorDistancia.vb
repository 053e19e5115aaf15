' Shows, for a date-time range and an optional salesperson and customer, three figures: how many
' sales quotes with a GPS latitude and a send date were recorded, how many quote notifications
' were recorded, and the net amount of those quotes. The range is kept in _desde and _hasta as
' day-first text, rebuilt by Limpiar and by each picker's ValueChanged handler. The filters are
' kept in the Tag of lblVendedor and lblCliente, set by the Validated handlers or the '*' search.
' These paths call ActualizarInformacion, which substitutes range and filters into three SQL texts
' matched on FECGRA and writes the scalar results to labels.
Namespace Stock
Partial Public Class frmPedidosPorDistancia

    Private _desde As String = ""
    Private _hasta As String = ""
    Private _queryEnvio As String = "select substring(cast(FECHAPRESUPUESTO as varchar), 0, 13) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, COUNT(FECHAPRESUPUESTO) as Cantidad, cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Total from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR where GPS_LATITUD is not null and FECHAENVIO is not null AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by FECHAPRESUPUESTO "
    Private _queryRecorrido As String = "select max(p.FECGRA) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, max(rtrim(c.NUMCLIENTE) + ' | ' + rtrim(c.APELLIDO)) as Cliente, cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Importe from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE where p.GPS_LATITUD is not null and FECHAENVIO is not null AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by p.FECGRA order by VENDEDOR, p.fecgra"
    Private intOpcion As Integer

    Public Sub New()
        InitializeComponent()
        ' btnMostrar_Click carries no Handles clause, so this AddHandler is its only wiring;
        ' adding a Handles clause as well would run the refresh twice per click.
        AddHandler btnMostrar.Click, AddressOf btnMostrar_Click
    End Sub

    ''' <summary>
    ''' Limpiar must run first so the Tags are empty and _desde and _hasta hold today's range before
    ''' the first totals are queried.
    ''' </summary>
    Private Sub frmPedidosPorEnvio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpiar()
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Resets both filters and sets the range to midnight today through now. ActualizarInformacion
    ''' reads an empty Tag as no filter, so clearing only the Text would leave the old filter
    ''' active.
    ''' </summary>
    Private Sub Limpiar()
        txtVendedor.Text = ""
        txtCliente.Text = ""
        lblVendedor.Text = ""
        lblCliente.Text = ""

        lblVendedor.Tag = ""
        lblCliente.Tag = ""
        lblVendedor.Text = ""
        lblCliente.Text = ""
        ' Setting a picker can raise its ValueChanged handler, which rebuilds _desde or _hasta
        ' from both pickers of its pair and reruns ActualizarInformacion. The partner picker may
        ' still hold its old value at that moment, so both bounds are built again below once all
        ' four pickers are set.
        dtpDesdeFecha.Value = DateTime.Now
        ' The from-time is reset to midnight today, from today's date written as dd/MM/yyyy.
        dtpDesdeHora.Value = CDate(DateTime.Now.ToString("dd/MM/yyyy") & " 00:00:00")
        dtpHastaFecha.Value = DateTime.Now
        dtpHastaHora.Value = DateTime.Now

        ' Date is taken from the date picker and time from the time picker. The server must read
        ' this text day first, as dd/MM/yyyy writes it.
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        ' The end gets :59.997 so the whole last minute is included; for example, 14:30 becomes
        ' 14:30:59.997. SQL Server datetime stores time in steps of about 3 ms, so .999 would
        ' round up to the next second, while .997 is the last value below it.
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"

        lblCantidad.Text = ""
        lblTotal.Text = ""
        txtVendedor.Focus()
    End Sub

    Private Sub ActualizarInformacion()
        Dim _querypre As String = "select count(p.FECGRA) as Fecha " & _
                                  "from presupuestoventas p " & _
                                  "join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " & _
                                  "join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " & _
                                  "where p.GPS_LATITUD is not null and FECHAENVIO is not null AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " & _
                                  "/*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        ' Counts notification rows in the same range with the same filters; unlike the other two
        ' queries, it has no GPS_LATITUD or FECHAENVIO condition.
        Dim _querynot As String = "select count(p.FECGRA) as Fecha " & _
                                  "from notificacionpresupuestoventa p " & _
                                  "join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " & _
                                  "join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " & _
                                  "where p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " & _
                                  "/*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        ' Net amount of the matching quotes: exempt plus taxed plus tax minus discount, each
        ' summed over all rows. For example, sums of 100, 200, 20 and 10 give 310.
        Dim _query As String = "select cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Importe " & _
                               "from presupuestoventas p " & _
                               "join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " & _
                               "join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " & _
                               "where p.GPS_LATITUD is not null and FECHAENVIO is not null AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " & _
                               "/*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        ' BETWEEN is inclusive at both ends, so a row stamped exactly at _desde or _hasta is
        ' counted.
        _querypre = _querypre.Replace("@1", _desde)
        _querypre = _querypre.Replace("@2", _hasta)

        _querynot = _querynot.Replace("@1", _desde)
        _querynot = _querynot.Replace("@2", _hasta)

        _query = _query.Replace("@1", _desde)
        _query = _query.Replace("@2", _hasta)

        ' An empty Tag means no salesperson filter. The Tag holds CODVENDEDOR, or NULL for an
        ' unknown number, and is appended without quotes.
        If lblVendedor.Tag <> "" Then
            ' A Tag of NULL produces the clause p.CODVENDEDOR = NULL, which under default SQL null
            ' comparison matches no row. An unknown number therefore yields zero figures instead
            ' of dropping the filter.
            _querypre = _querypre.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            _querynot = _querynot.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            _query = _query.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
        Else
            ' Removing the token leaves only extra spaces before the next slot, which the server
            ' ignores.
            _querypre = _querypre.Replace("@3", "")
            _querynot = _querynot.Replace("@3", "")
            _query = _query.Replace("@3", "")
        End If

        ' The customer filter follows the same rule, through @4 and p.CODCLIENTE.
        If lblCliente.Tag <> "" Then
            _querypre = _querypre.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            _querynot = _querynot.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            _query = _query.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
        Else
            _querypre = _querypre.Replace("@4", "")
            _querynot = _querynot.Replace("@4", "")
            _query = _query.Replace("@4", "")
        End If

        ' The three results pass through funcion.Ponerpuntos before display; the first query's
        ' alias Fecha holds a count, not a date.
        lblCantidad.Text = funcion.Ponerpuntos(funcion.ExecuteScalar(_querypre))
        lblCantidadNotificaciones.Text = funcion.Ponerpuntos(funcion.ExecuteScalar(_querynot))
        lblTotal.Text = funcion.Ponerpuntos(funcion.ExecuteScalar(_query))

    End Sub

    ''' <summary>Mostrar lists the orders of the range again (Sub New wires it).</summary>
    Private Sub btnMostrar_Click(sender As Object, e As EventArgs)
        ' Recomputes the three labels with the current range and filters.
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Clearing must come before the refresh so the queries see the emptied Tags and the reset
    ''' range.
    ''' </summary>
    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click
        Limpiar()
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Each bound is rebuilt from both pickers of its pair, so the date part comes from the date
    ''' picker and the time part from the time picker, whichever of the two changed. _desde carries
    ''' no seconds, so it starts at :00.
    ''' </summary>
    Private Sub dtpDesdeFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpDesdeFecha.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    Private Sub dtpDesdeHora_ValueChanged(sender As Object, e As EventArgs) Handles dtpDesdeHora.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Keeps the :59.997 suffix that Limpiar also appends, so the end bound is built the same way
    ''' on every path.
    ''' </summary>
    Private Sub dtpHastaFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpHastaFecha.ValueChanged
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"
        ActualizarInformacion()
    End Sub

    Private Sub dtpHastaHora_ValueChanged(sender As Object, e As EventArgs) Handles dtpHastaHora.ValueChanged
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Looks up the typed number in NUMVENDEDOR, showing the name in lblVendedor.Text and storing
    ''' the code in its Tag. Doubling single quotes keeps a number such as O'B inside the string
    ''' literal. A blank box clears the filter.
    ''' </summary>
    Private Sub txtVendedor_Validated(sender As Object, e As EventArgs) Handles txtVendedor.Validated
        If txtVendedor.Text.Trim = "" Then
            lblVendedor.Text = ""
            lblVendedor.Tag = ""
        Else
            lblVendedor.Text = funcion.ExecuteScalar("select rtrim(isnull(DESVENDEDOR, '')) from VENDEDOR where NUMVENDEDOR = '" & txtVendedor.Text.Replace("'", "''") & "' ")
            lblVendedor.Tag = funcion.ExecuteScalar("select CODVENDEDOR from VENDEDOR where NUMVENDEDOR = '" & txtVendedor.Text.Replace("'", "''") & "' ")
            ' A number with no match leaves the Tag empty, which would mean no filter. NULL is
            ' stored instead, so the figures drop to zero for an unknown salesperson.
            If String.IsNullOrEmpty(Convert.ToString(lblVendedor.Tag)) Then lblVendedor.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Works like the salesperson lookup, against CLIENTES by NUMCLIENTE, filling lblCliente.
    ''' </summary>
    Private Sub txtCliente_Validated(sender As Object, e As EventArgs) Handles txtCliente.Validated
        If txtCliente.Text.Trim = "" Then
            lblCliente.Text = ""
            lblCliente.Tag = ""
        Else
            lblCliente.Text = funcion.ExecuteScalar("select rtrim(isnull(APELLIDO, '')) from CLIENTES where NUMCLIENTE = '" & txtCliente.Text.Replace("'", "''") & "' ")
            lblCliente.Tag = funcion.ExecuteScalar("select CODCLIENTE from CLIENTES where NUMCLIENTE = '" & txtCliente.Text.Replace("'", "''") & "' ")
            If String.IsNullOrEmpty(Convert.ToString(lblCliente.Tag)) Then lblCliente.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub

    Private Sub txtVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtVendedor.TextChanged

    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus along the ring btnMostrar, txtVendedor, txtCliente,
    ''' dtpDesdeFecha, dtpDesdeHora, dtpHastaFecha, dtpHastaHora and back to btnMostrar; each
    ''' KeyDown handler below is one link of it.
    ''' </summary>
    Private Sub txtVendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btnMostrar.Focus()
            Case Keys.Down
                txtCliente.Focus()
        End Select
    End Sub

    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged

    End Sub

    Private Sub txtCliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtVendedor.Focus()
            Case Keys.Down
                dtpDesdeFecha.Focus()
        End Select
    End Sub

    Private Sub dtpDesdeFecha_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpDesdeFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCliente.Focus()
            Case Keys.Down
                dtpDesdeHora.Focus()
        End Select
    End Sub

    Private Sub dtpDesdeHora_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpDesdeHora.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                dtpDesdeFecha.Focus()
            Case Keys.Down
                dtpHastaFecha.Focus()
        End Select
    End Sub

    Private Sub dtpHastaFecha_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpHastaFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                dtpDesdeHora.Focus()
            Case Keys.Down
                dtpHastaHora.Focus()
        End Select
    End Sub

    Private Sub dtpHastaHora_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpHastaHora.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                dtpHastaFecha.Focus()
            Case Keys.Down
                btnMostrar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Filters typed characters against StringCadena, and a character not found there gets Handled
    ''' set so it never reaches the box. Within the allowed set, code 13 (Enter) moves focus to
    ''' txtCliente and code 42 ('*') opens the salesperson search.
    ''' </summary>
    Private Sub txtVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            ' Keyascii is a local copy, so zeroing it has no effect by itself; it only flags the
            ' check below that sets Handled.
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtCliente.Focus()
            End If
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("VENDEDOR",
                                        "RTRIM(DESVENDEDOR)",
                                        "CODVENDEDOR",
                                        "NUMVENDEDOR",
                                        "Buscar Vendedores",
                                        "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 from the search clears the filter and both texts. Otherwise the
                ' chosen CODVENDEDOR becomes the Tag, and NUMVENDEDOR and the name are fetched
                ' through funcion.Descripcion_Tabla, passing EmpCodigo.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    lblVendedor.Tag = ""
                    txtVendedor.Text = ""
                    lblVendedor.Text = ""
                Else
                    lblVendedor.Tag = MdBuscador.Campo_clave_tablas
                    txtVendedor.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    lblVendedor.Text = funcion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "CODVENDEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                ' Handled keeps the asterisk out of the box. The figures are not refreshed here;
                ' txtVendedor_Validated refreshes them and rebuilds the Tag from the number
                ' written into the box.
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filtering as txtVendedor_KeyPress; Enter moves focus to dtpDesdeFecha, and '*'
    ''' searches CLIENTES, showing surname and first name.
    ''' </summary>
    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                dtpDesdeFecha.Focus()
            End If
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("CLIENTES",
                                        "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))",
                                        "CODCLIENTE",
                                        "NUMCLIENTE",
                                        "Buscar Clientes",
                                        "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    lblCliente.Tag = ""
                    txtCliente.Text = ""
                    lblCliente.Text = ""
                Else
                    lblCliente.Tag = MdBuscador.Campo_clave_tablas
                    txtCliente.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    lblCliente.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date and time pickers apply the same StringCadena filter, and Enter advances in the same
    ''' order as the Down arrow.
    ''' </summary>
    Private Sub dtpDesdeFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdeFecha.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                dtpDesdeHora.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpDesdeHora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdeHora.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                dtpHastaFecha.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpHastaFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHastaFecha.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                dtpHastaHora.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpHastaHora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHastaHora.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                ' Enter on the last picker hands focus to btnMostrar, ending the chain.
                btnMostrar.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
End Namespace
