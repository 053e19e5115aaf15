' Shows how many rows of presupuestoventas that have a GPS_LATITUD and a FECHAENVIO fall in a
' chosen FECHAENVIO range, and their summed amount, optionally limited to one VENDEDOR and one
' CLIENTES row. The range is held as text in _desde and _hasta, rebuilt from the date and time
' pickers whenever one changes. The two filters are held in the Tag of lblVendedor and lblCliente,
' set either by typing a number, which the Validated handlers look up, or by the '*' lookup
' dialog. Every change ends in ActualizarInformacion, which fills the placeholders of two SQL
' templates and shows the two sums.
Namespace Stock
Partial Public Class frmPedidosPorEnvio
    Private _desde As String = ""
    ''' <summary>
    ''' To-bound in the same form with ":59.997" appended, so the whole last minute is inside
    ''' BETWEEN.
    ''' </summary>
    Private _hasta As String = ""

    Private _queryEnvio As String = "select substring(cast(FECHAPRESUPUESTO as varchar), 0, 13) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, COUNT(FECHAPRESUPUESTO) as Cantidad, cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Total from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR where GPS_LATITUD is not null and FECHAENVIO is not null AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by FECHAPRESUPUESTO "
    Private _queryRecorrido As String = "select max(p.FECGRA) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, max(rtrim(c.NUMCLIENTE) + ' | ' + rtrim(c.APELLIDO)) as Cliente, cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Importe from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE where p.GPS_LATITUD is not null and FECHAENVIO is not null AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by p.FECGRA order by VENDEDOR, p.fecgra"
    Private intOpcion As Integer

    Private Sub frmPedidosPorEnvio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Limpiar must come first so the bounds and tags hold values before the first query runs.
        Limpiar()
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Each picker assignment that changes a value fires that picker's ValueChanged handler, which
    ''' rebuilds one bound and runs ActualizarInformacion. Because the tags are cleared before that,
    ''' those runs are unfiltered. The figures are blanked again at the end.
    ''' </summary>
    Private Sub Limpiar()
        txtVendedor.Text = ""
        txtCliente.Text = ""
        lblVendedor.Text = ""
        lblCliente.Text = ""
        lblVendedor.Tag = ""
        lblCliente.Tag = ""

        ' The range defaults to today from 00:00 up to the current time, since the hour picker is
        ' given midnight as a string that converts to a Date.
        dtpDesdeFecha.Value = Date.Now
        dtpDesdeHora.Value = Date.Now.ToString("dd/MM/yyyy") + " 00:00:00"

        dtpHastaFecha.Value = Date.Now
        dtpHastaHora.Value = Date.Now

        ' Rebuilt here because ValueChanged fires only when a value really changes. On first load
        ' the fields would otherwise keep their initial "". The date, written as
        ' dd/MM/yyyy, forms the date part. The seconds are dropped, so the from-bound
        ' 14:30:45 becomes 14:30 and the to-bound 14:30:59.997, the end of its minute.
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") + " " + dtpDesdeHora.Value.ToString("HH:mm")
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") + " " + dtpHastaHora.Value.ToString("HH:mm") + ":59.997"

        lblCantidad.Text = ""
        lblTotal.Text = ""

        txtVendedor.Focus()
    End Sub

    ''' <summary>
    ''' Both templates group by FECHAPRESUPUESTO, and the outer select sums the per-group rows.
    ''' Groups with counts 3 and 2 show 5. Each group's total is cast to numeric, which has no
    ''' decimals, before it is summed, so two groups of 10.4 show 20, not 20.8.
    ''' </summary>
    Private Sub ActualizarInformacion()
        Dim sqlCantidad As String = "select COUNT(FECHAPRESUPUESTO) as Cantidad from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR where GPS_LATITUD is not null and FECHAENVIO is not null AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by FECHAPRESUPUESTO "
        Dim sqlTotal As String = "select cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Total from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR where GPS_LATITUD is not null and FECHAENVIO is not null AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by FECHAPRESUPUESTO "

        sqlCantidad = sqlCantidad.Replace("@1", _desde).Replace("@2", _hasta)
        sqlTotal = sqlTotal.Replace("@1", _desde).Replace("@2", _hasta)

        ' Appending "" turns a Nothing Tag into "", so a tag that was never set means no filter. A
        ' tag of "NULL" gives "AND p.CODVENDEDOR = NULL", which no row satisfies, so an unknown
        ' number yields no rows instead of dropping the filter.
        If lblVendedor.Tag & "" <> "" Then
            sqlCantidad = sqlCantidad.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            sqlTotal = sqlTotal.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
        Else
            sqlCantidad = sqlCantidad.Replace("@3", "")
            sqlTotal = sqlTotal.Replace("@3", "")
        End If

        ' Same rule for the client filter on p.CODCLIENTE.
        If lblCliente.Tag & "" <> "" Then
            sqlCantidad = sqlCantidad.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            sqlTotal = sqlTotal.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
        Else
            sqlCantidad = sqlCantidad.Replace("@4", "")
            sqlTotal = sqlTotal.Replace("@4", "")
        End If

        ' The placeholders must all be replaced before this point. Any that were left would reach
        ' the server as literal text.
        lblCantidad.Text = funcion.Ponerpuntos(funcion.ExecuteScalar("select sum(Cantidad) from (" & sqlCantidad & ") t"))
        lblTotal.Text = funcion.Ponerpuntos(funcion.ExecuteScalar("select sum(Total) from (" & sqlTotal & ") t"))
    End Sub

    ''' <summary>
    ''' Only resets. The figures stay blank until a later change triggers ActualizarInformacion.
    ''' </summary>
    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Both pickers of the bound are read, so changing only the date keeps the chosen time, and the
    ''' reverse.
    ''' </summary>
    Private Sub dtpDesdeFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpDesdeFecha.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") + " " + dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    Private Sub dtpDesdeHora_ValueChanged(sender As Object, e As EventArgs) Handles dtpDesdeHora.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") + " " + dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    Private Sub dtpHastaFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpHastaFecha.ValueChanged
        ' The to-bound always ends at :59.997 of the chosen minute, whichever of its two pickers
        ' changed.
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") + " " + dtpHastaHora.Value.ToString("HH:mm") + ":59.997"
        ActualizarInformacion()
    End Sub

    Private Sub dtpHastaHora_ValueChanged(sender As Object, e As EventArgs) Handles dtpHastaHora.ValueChanged
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") + " " + dtpHastaHora.Value.ToString("HH:mm") + ":59.997"
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Fires when focus leaves the box. A blank box removes the filter, and any other text is
    ''' looked up by NUMVENDEDOR.
    ''' </summary>
    Private Sub txtVendedor_Validated(sender As Object, e As EventArgs) Handles txtVendedor.Validated
        If txtVendedor.Text.Trim = "" Then
            lblVendedor.Text = ""
            lblVendedor.Tag = ""
        Else
            ' Val reads only the leading number and yields 0 when there is none: "12abc" becomes
            ' 12 and "abc" becomes 0. Invariant culture keeps any decimal point as "." in the SQL.
            Dim numVendedor As String = Val(txtVendedor.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            lblVendedor.Text = funcion.ExecuteScalar("select rtrim(isnull(DESVENDEDOR, '')) from VENDEDOR where NUMVENDEDOR = " & numVendedor & " ")
            ' Name and code come from two separate queries. The Tag gets CODVENDEDOR, which is
            ' what the filter compares.
            lblVendedor.Tag = funcion.ExecuteScalar("select CODVENDEDOR from VENDEDOR where NUMVENDEDOR = " & numVendedor & " ")
            ' With no matching row the lookup comes back empty. "NULL" marks the filter as set but
            ' unmatched, so the figures show no rows rather than every VENDEDOR.
            If String.IsNullOrEmpty(Convert.ToString(lblVendedor.Tag)) Then lblVendedor.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Same steps as txtVendedor_Validated against CLIENTES. Here the label shows only APELLIDO,
    ''' while the '*' lookup shows APELLIDO and NOMBRE.
    ''' </summary>
    Private Sub txtCliente_Validated(sender As Object, e As EventArgs) Handles txtCliente.Validated
        If txtCliente.Text.Trim = "" Then
            lblCliente.Text = ""
            lblCliente.Tag = ""
        Else
            Dim numCliente As String = Val(txtCliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            lblCliente.Text = funcion.ExecuteScalar("select rtrim(isnull(APELLIDO, '')) from CLIENTES where NUMCLIENTE = " & numCliente & " ")
            lblCliente.Tag = funcion.ExecuteScalar("select CODCLIENTE from CLIENTES where NUMCLIENTE = " & numCliente & " ")
            If String.IsNullOrEmpty(Convert.ToString(lblCliente.Tag)) Then lblCliente.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub

    Private Sub txtVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtVendedor.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down move focus along the chain btnMostrar, txtVendedor, txtCliente, dtpDesdeFecha,
    ''' dtpDesdeHora, dtpHastaFecha, dtpHastaHora, btnMostrar. Each KeyDown handler below takes its
    ''' place in it.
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
    ''' Characters that are absent from StringCadena are swallowed by setting KeyAscii to 0 and then
    ''' e.Handled. Enter and '*' act only if StringCadena contains them.
    ''' </summary>
    Private Sub txtVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves focus forward. Leaving the box then fires Validated, which looks up the
            ' typed number.
            If KeyAscii = 13 Then
                txtCliente.Focus()
            End If

            If KeyAscii = 42 Then
                ' Opens the VENDEDOR search dialog. The chosen CODVENDEDOR comes back in
                ' Campo_clave_tablas.
                Buscar_Tabla_Nuevo("VENDEDOR", "RTRIM(DESVENDEDOR)", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
                ' 0 means nothing was chosen, so the filter and both displays are cleared.
                If Campo_clave_tablas = 0 Then
                    lblVendedor.Tag = ""
                    txtVendedor.Text = ""
                    lblVendedor.Text = ""
                Else
                    ' The Tag is set directly to the chosen code. No refresh happens here; the
                    ' figures update when Validated runs as focus leaves the box.
                    lblVendedor.Tag = Campo_clave_tablas
                    txtVendedor.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
                    lblVendedor.Text = funcion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                ' Keeps the '*' itself out of the text box.
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key handling as txtVendedor_KeyPress, with Enter leading on to dtpDesdeFecha and '*'
    ''' searching CLIENTES.
    ''' </summary>
    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                dtpDesdeFecha.Focus()
            End If

            If KeyAscii = 42 Then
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

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The picker KeyPress handlers only filter characters through StringCadena and move focus
    ''' forward on Enter. The range itself is rebuilt by ValueChanged.
    ''' </summary>
    Private Sub dtpDesdeFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdeFecha.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                dtpDesdeHora.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpDesdeHora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdeHora.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                dtpHastaFecha.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dtpHastaFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHastaFecha.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                dtpHastaHora.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last picker moves focus to btnMostrar, which closes the forward chain.
    ''' </summary>
    Private Sub dtpHastaHora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHastaHora.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Microsoft.VisualBasic.Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                btnMostrar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
