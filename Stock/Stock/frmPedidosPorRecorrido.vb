' Shows, for a date-time range and an optional seller and client, how many GPS-tagged, sent
' documents from the table named in tabla were recorded, how many rows
' notificacionpresupuestoventa holds, and the documents' net total. _desde and _hasta hold the
' range as text. Limpiar sets the defaults, each picker's ValueChanged handler rebuilds one end of
' the range, and the two Validated handlers turn a typed number into a code kept in a label's Tag.
' Each of these paths ends in ActualizarInformacion, which splices the range and the Tags into
' three SQL strings and shows each scalar result. KeyDown and KeyPress handlers move focus through
' the fields in a fixed order and drop disallowed characters.
Namespace Stock
Partial Public Class frmPedidosPorRecorrido

    Dim _desde As String = ""
    Dim _hasta As String = ""

    ''' <summary>
    ''' Limpiar runs first so the range fields and the empty filters exist before the three totals
    ''' are queried.
    ''' </summary>
    Private Sub frmPedidosPorEnvio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpiar()
        ActualizarInformacion()
    End Sub

    Private Sub Limpiar()
        txtVendedor.Text = ""
        txtCliente.Text = ""
        lblVendedor.Text = ""
        lblCliente.Text = ""
        lblVendedor.Tag = ""
        lblCliente.Tag = ""

        dtpDesdeFecha.Value = Date.Now
        ' The start-hour picker gets midnight of today and the end pickers get the current moment,
        ' so the default range is today up to now. For example, opened at 14:37, the range runs
        ' from 00:00 to 14:37:59.997.
        dtpDesdeHora.Value = Date.Now.ToString("dd/MM/yyyy") & " 00:00:00"
        dtpHastaFecha.Value = Date.Now
        dtpHastaHora.Value = Date.Now

        ' The date part is the date picker's day as dd/MM/yyyy. The time part comes from the
        ' matching hour picker.
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"

        lblCantidad.Text = ""
        lblTotal.Text = ""

        txtVendedor.Focus()
    End Sub

    ''' <summary>
    ''' Builds one row per distinct FECHAPRESUPUESTO within a FECHAENVIO range. SUBSTRING with start
    ''' 0 and length 13 returns the first 12 characters of the cast text. MAX picks a single seller
    ''' name per group. The total is exempt plus taxed plus VAT minus discount, cast to numeric with
    ''' no decimals.
    ''' </summary>
    Dim _queryEnvio As String = "select substring(cast(FECHAPRESUPUESTO as varchar), 0, 13) as " &
            "Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, " &
            "COUNT(FECHAPRESUPUESTO) as Cantidad, cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Total " &
            "from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " &
            "where GPS_LATITUD is not null and FECHAENVIO is not null " &
            "AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " &
            "group by FECHAPRESUPUESTO "

    Dim _queryRecorrido As String = "select max(p.FECGRA) as " &
            "Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, max(rtrim(c.NUMCLIENTE) + ' | ' + rtrim(c.APELLIDO)) as Cliente, " &
            "cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Importe " &
            "from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " &
            "where p.GPS_LATITUD is not null and FECHAENVIO is not null " &
            "AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " &
            "group by p.FECGRA " &
            "order by VENDEDOR, p.fecgra"

    Dim intOpcion As Integer
    ''' <summary>The documents counted: the orders here, the sales in frmVentasPorRecorrido.</summary>
    Protected tabla As String = "presupuestoventas"

    Private Sub ActualizarInformacion()
        Dim qVenta As String = "select count(p.FECGRA) as " &
            "Fecha from " & tabla & " p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " &
            "where p.GPS_LATITUD is not null and FECHAENVIO is not null " &
            "AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " &
            "/*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        ' Unlike the other two queries, this one reads a fixed table rather than tabla and has no
        ' GPS_LATITUD or FECHAENVIO condition. It filters only on FECGRA and the optional seller
        ' and client.
        Dim qNotificacion As String = "select count(p.FECGRA) as " &
            "Fecha from notificacionpresupuestoventa p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " &
            "where p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " &
            "/*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        Dim qImporteTotal As String = "select cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as " &
            "Importe from " & tabla & " p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " &
            "where p.GPS_LATITUD is not null and FECHAENVIO is not null " &
            "AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " &
            "/*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        ' The dates go in as quoted text inside CAST(... AS DATETIME), so the server must parse
        ' the dd/MM/yyyy HH:mm form built by the picker handlers.
        qVenta = qVenta.Replace("@1", _desde).Replace("@2", _hasta)
        qNotificacion = qNotificacion.Replace("@1", _desde).Replace("@2", _hasta)
        qImporteTotal = qImporteTotal.Replace("@1", _desde).Replace("@2", _hasta)

        ' Concatenating with "" turns a Tag of Nothing into "", so a Tag that was never set or was
        ' cleared means no seller filter. For example, with Tag 5 and no client, "@3 @4" becomes
        ' "AND p.CODVENDEDOR = 5 ".
        If lblVendedor.Tag & "" <> "" Then
            qVenta = qVenta.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            qNotificacion = qNotificacion.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            qImporteTotal = qImporteTotal.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
        Else
            ' A placeholder with no filter is replaced by an empty string so the text "@3" never
            ' reaches the server.
            qVenta = qVenta.Replace("@3", "")
            qNotificacion = qNotificacion.Replace("@3", "")
            qImporteTotal = qImporteTotal.Replace("@3", "")
        End If

        If lblCliente.Tag & "" <> "" Then
            qVenta = qVenta.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            qNotificacion = qNotificacion.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            qImporteTotal = qImporteTotal.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
        Else
            qVenta = qVenta.Replace("@4", "")
            qNotificacion = qNotificacion.Replace("@4", "")
            qImporteTotal = qImporteTotal.Replace("@4", "")
        End If

        ' Each scalar result passes through funcion.Ponerpuntos before it is shown.
        lblCantidad.Text = funcion.Ponerpuntos(funcion.ExecuteScalar(qVenta))
        lblCantidadNotificaciones.Text = funcion.Ponerpuntos(funcion.ExecuteScalar(qNotificacion))
        lblTotal.Text = funcion.Ponerpuntos(funcion.ExecuteScalar(qImporteTotal))

    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Each picker handler rebuilds only its own end of the range, joining the date picker's date
    ''' with the hour picker's time. Seconds are dropped, so a "desde" of 14:37:59 becomes 14:37,
    ''' and a "hasta" of 14:37 runs to 14:37:59.997 so the rows of its last minute stay in.
    ''' </summary>
    Private Sub dtpDesdeFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpDesdeFecha.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    Private Sub dtpDesdeHora_ValueChanged(sender As Object, e As EventArgs) Handles dtpDesdeHora.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    Private Sub dtpHastaFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpHastaFecha.ValueChanged
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"
        ActualizarInformacion()
    End Sub

    Private Sub dtpHastaHora_ValueChanged(sender As Object, e As EventArgs) Handles dtpHastaHora.ValueChanged
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"
        ActualizarInformacion()
    End Sub

    Private Sub txtVendedor_Validated(sender As Object, e As EventArgs) Handles txtVendedor.Validated
        ' A blank box clears both the name and the Tag, which removes the seller filter on the
        ' next refresh.
        If txtVendedor.Text.Trim = "" Then
            lblVendedor.Text = ""
            lblVendedor.Tag = ""
        Else
            Dim numVendedor As String = txtVendedor.Text.Trim
            ' Only all-digit input is used as typed, so the value spliced into the SQL is always
            ' digits. For example, "12a" looks up NUMVENDEDOR = 0.
            If Not numVendedor.All(AddressOf Char.IsDigit) Then numVendedor = "0"

            lblVendedor.Text = funcion.ExecuteScalar("select rtrim(isnull(DESVENDEDOR, '')) from " &
                    "VENDEDOR where NUMVENDEDOR = " & numVendedor & " ")

            ' The name and the internal code are fetched by two separate lookups on the same
            ' NUMVENDEDOR.
            lblVendedor.Tag = funcion.ExecuteScalar("select CODVENDEDOR from " &
                    "VENDEDOR where NUMVENDEDOR = " & numVendedor & " ")
            ' An unknown number leaves an empty Tag. Setting it to "NULL" keeps the Tag non-empty,
            ' so ActualizarInformacion still adds "AND p.CODVENDEDOR = NULL" instead of dropping
            ' the seller filter.
            If String.IsNullOrEmpty(Convert.ToString(lblVendedor.Tag)) Then lblVendedor.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub

    Private Sub txtCliente_Validated(sender As Object, e As EventArgs) Handles txtCliente.Validated
        If txtCliente.Text.Trim = "" Then
            lblCliente.Text = ""
            lblCliente.Tag = ""
        Else
            Dim numCliente As String = txtCliente.Text.Trim
            ' Same digit rule as the seller box: any non-digit input becomes a lookup of
            ' NUMCLIENTE = 0.
            If Not numCliente.All(AddressOf Char.IsDigit) Then numCliente = "0"

            lblCliente.Text = funcion.ExecuteScalar("select rtrim(isnull(APELLIDO, '')) from " &
                    "CLIENTES where NUMCLIENTE = " & numCliente & " ")
            lblCliente.Tag = funcion.ExecuteScalar("select CODCLIENTE from " &
                    "CLIENTES where NUMCLIENTE = " & numCliente & " ")
            ' As with the seller, a client number that is not found still leaves a filter,
            ' comparing CODCLIENTE with NULL.
            If String.IsNullOrEmpty(Convert.ToString(lblCliente.Tag)) Then lblCliente.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub


    Private Sub txtVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtVendedor.TextChanged
    End Sub

    ''' <summary>
    ''' Up and Down walk a fixed chain: txtVendedor, txtCliente, dtpDesdeFecha, dtpDesdeHora,
    ''' dtpHastaFecha, dtpHastaHora, btnMostrar. Up from the first field wraps to btnMostrar.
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

    Private Sub txtVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        ' Any character not found in StringCadena ends with key 0 and is swallowed through
        ' e.Handled, so it never reaches the box.
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            ' Enter compares equal to Keys.Enter (13), so Enter moves on to the client box much as
            ' the Down arrow does.
            If key = Keys.Enter Then
                txtCliente.Focus()
            End If

            ' Code 42 is "*", which opens the seller search. A Campo_clave_tablas of 0 means
            ' nothing was chosen, and the filter is cleared.
            If key = 42 Then
                Buscar_Tabla_Nuevo("VENDEDOR", "RTRIM(DESVENDEDOR)", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    lblVendedor.Tag = ""
                    txtVendedor.Text = ""
                    lblVendedor.Text = ""
                Else
                    ' The chosen code goes into the Tag directly. The box shows NUMVENDEDOR and
                    ' the label shows the name. The totals are refreshed by txtVendedor_Validated
                    ' when focus leaves the box, and that handler looks the seller up again from
                    ' the number now in the text.
                    lblVendedor.Tag = Campo_clave_tablas
                    txtVendedor.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
                    lblVendedor.Text = funcion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                ' Marking the key handled keeps the "*" itself out of the text box.
                e.Handled = True
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                dtpDesdeFecha.Focus()
            End If

            ' Same search as for sellers. Here the label text joins APELLIDO and NOMBRE.
            If key = 42 Then
                Buscar_Tabla_Nuevo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    lblCliente.Tag = ""
                    txtCliente.Text = ""
                    lblCliente.Text = ""
                Else
                    lblCliente.Tag = Campo_clave_tablas
                    txtCliente.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    lblCliente.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date and hour pickers only filter characters and treat Enter as a step down the same
    ''' focus chain. Their range update comes from the ValueChanged handlers.
    ''' </summary>
    Private Sub dtpDesdeFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdeFecha.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                dtpDesdeHora.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpDesdeHora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdeHora.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                dtpHastaFecha.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpHastaFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHastaFecha.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                dtpHastaHora.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpHastaHora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHastaHora.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                ' From the last picker, Enter moves focus to btnMostrar, as the Down arrow does.
                btnMostrar.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
