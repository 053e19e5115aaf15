' Shows how many sales have a GPS latitude and a send date within a chosen time range, optionally
' for one seller and one customer, together with their net total. The date pickers and the seller
' and customer boxes each update shared state (_desde, _hasta and the Tag of lblVendedor and
' lblCliente) and then call ActualizarInformacion. That method fills the placeholders @1 to @4 in
' two SQL texts and writes the results to lblCantidad and lblTotal. Limpiar must run before the
' first query so that both bounds hold dates. Up, Down and Enter move focus along a fixed chain of
' controls, and '*' in either text box opens a search for picking a code.
Namespace Stock
Partial Public Class frmVentasPorEnvio

    Public Sub New()
        InitializeComponent()
        ' btnMostrar_Click has no Handles clause, so this is its only wiring; adding Handles
        ' btnMostrar.Click as well would run the refresh twice per click.
        AddHandler btnMostrar.Click, AddressOf btnMostrar_Click
    End Sub

    ''' <summary>
    ''' Limpiar runs first because _desde and _hasta start as empty strings, which would put '' into
    ''' both CAST calls in place of dates.
    ''' </summary>
    Private Sub frmPedidosPorEnvio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Resets every filter to none and the range to today from midnight to now. Setting a picker's
    ''' Value raises its ValueChanged handler when the value differs, and that handler may rebuild
    ''' one bound and query with half-updated fields. The explicit assignments to _desde and _hasta
    ''' below leave both bounds consistent at the end.
    ''' </summary>
    Private Sub Limpiar()
        txtVendedor.Text = ""
        txtCliente.Text = ""
        lblVendedor.Text = ""
        lblCliente.Text = ""
        ' An empty Tag means "no filter" to ActualizarInformacion, while a Tag of "NULL" means a
        ' code was typed but not found.
        lblVendedor.Tag = ""
        lblCliente.Tag = ""

        dtpDesdeFecha.Value = Date.Now
        ' Takes today's date as dd/MM/yyyy for the date part. For example,
        ' "25/03/2024 14:05:09" becomes "25/03/2024 00:00:00".
        dtpDesdeHora.Value = Date.Now.ToString("dd/MM/yyyy") & " 00:00:00"
        dtpHastaFecha.Value = Date.Now
        dtpHastaHora.Value = Date.Now

        ' Built as date plus short time, for example "25/03/2024 00:00" and "25/03/2024 14:05:59.997",
        ' the end of the last minute. SQL Server must be able to CAST this text to DATETIME in the same
        ' date order.
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"

        lblCantidad.Text = ""
        lblTotal.Text = ""
        txtVendedor.Focus()
    End Sub
    Private _desde As String = ""
    Private _hasta As String = ""

    ''' <summary>
    ''' Groups sends with a GPS latitude by sale time and reports each group's seller, row count and
    ''' net total. The date column is the first 12 characters of FECHAVENTA's default varchar text,
    ''' because SQL Server's SUBSTRING with start 0 counts one position before the string. The net
    ''' total is exempt plus taxed plus VAT minus discount, cast to numeric with no scale, so 100.40
    ''' + 20.20 + 0 - 0 = 120.60 becomes 121.
    ''' </summary>
    Private _queryEnvio As String = "select substring(cast(FECHAVENTA as varchar), 0, 13) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, " & _
                                    "COUNT(FECHAVENTA) as Cantidad, " & _
                                    "cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Total " & _
                                    "from VENTAS p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " & _
                                    "where GPS_LATITUD is not null and FECHAENVIO is not null " & _
                                    "AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " & _
                                    "group by FECHAVENTA "
    ''' <summary>
    ''' Same filters as the query above, but the range applies to FECGRA. It groups per FECGRA and
    ''' adds the customer as "number | surname", ordered by seller and then by time.
    ''' </summary>
    Private _queryRecorrido As String = "select max(p.FECGRA) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, max(rtrim(c.NUMCLIENTE) + ' | ' + rtrim(c.APELLIDO)) as Cliente" & _
                                    ", cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Importe " & _
                                    "from VENTAS p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " & _
                                    "join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE " & _
                                    "where p.GPS_LATITUD is not null and FECHAENVIO is not null " & _
                                    "AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " & _
                                    "group by p.FECGRA " & _
                                    "order by VENDEDOR, p.fecgra"
    Private intOpcion As Integer
    ''' <summary>
    ''' Builds a count query and a total query with the same placeholders and runs each as a scalar
    ''' over a wrapping SUM.
    ''' </summary>
    Private Sub ActualizarInformacion()
        Dim qc As String = "select COUNT(FECHAVENTA) as Cantidad from VENTAS p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " & _
                                   "where GPS_LATITUD is not null and FECHAENVIO is not null " & _
                                   "AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " & _
                                   "group by FECHAVENTA "
        ' The total's range is tested on FECHAVENTA, whereas the count's range is tested on
        ' FECHAENVIO, so the two figures can cover different rows for the same bounds.
        Dim qm As String = "select cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Total from VENTAS p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR " & _
                                   "where GPS_LATITUD is not null and FECHAENVIO is not null " & _
                                   "AND FECHAVENTA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 " & _
                                   "group by FECHAVENTA "

        qc = qc.Replace("@1", _desde).Replace("@2", _hasta)
        qm = qm.Replace("@1", _desde).Replace("@2", _hasta)

        ' Concatenating "" turns a Nothing Tag into "", so an unset Tag is treated like a cleared
        ' one.
        If lblVendedor.Tag & "" <> "" Then
            ' The code goes in unquoted. A Tag of "NULL" yields "= NULL", which under standard
            ' NULL comparison matches no rows, so an unknown seller gives empty results instead of
            ' an unfiltered one.
            qc = qc.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            qm = qm.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
        Else
            qc = qc.Replace("@3", "")
            qm = qm.Replace("@3", "")
        End If

        ' Same rule as the seller filter, applied through @4 to the customer code.
        If lblCliente.Tag & "" <> "" Then
            qc = qc.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            qm = qm.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
        Else
            qc = qc.Replace("@4", "")
            qm = qm.Replace("@4", "")
        End If


        ' The inner queries return one row per FECHAVENTA group and the outer SUM adds them up;
        ' groups counting 3 and 2 give 5.
        lblCantidad.Text = funcion.Ponerpuntos(funcion.ExecuteScalar("select sum(Cantidad) from (" & qc & ") t"))
        lblTotal.Text = funcion.Ponerpuntos(funcion.ExecuteScalar("select sum(Total) from (" & qm & ") t"))
    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Rebuilds only the start bound from both start pickers; a date of 25/03/2024 and an hour of
    ''' 08:30 give "25/03/2024 08:30".
    ''' </summary>
    Private Sub dtpDesdeFecha_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDesdeFecha.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    Private Sub dtpDesdeHora_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDesdeHora.ValueChanged
        _desde = dtpDesdeFecha.Value.ToString("dd/MM/yyyy") & " " & dtpDesdeHora.Value.ToString("HH:mm")
        ActualizarInformacion()
    End Sub

    Private Sub dtpHastaFecha_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles dtpHastaFecha.ValueChanged

        ' The end bound always closes at second 59.997 of the chosen minute, so rows in that
        ' minute stay inside BETWEEN.
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"
        ActualizarInformacion()
    End Sub

    Private Sub dtpHastaHora_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpHastaHora.ValueChanged
        _hasta = dtpHastaFecha.Value.ToString("dd/MM/yyyy") & " " & dtpHastaHora.Value.ToString("HH:mm") & ":59.997"
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box with the entered seller number; it fills the name label and
    ''' the code Tag, then refreshes the totals.
    ''' </summary>
    Private Sub txtVendedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVendedor.Validated
        If txtVendedor.Text.Trim() = "" Then
            lblVendedor.Text = ""
            lblVendedor.Tag = ""
        Else
            ' Val reads the leading number, so "12abc" queries NUMVENDEDOR = 12 and "abc" queries
            ' 0. Invariant formatting keeps the decimal separator a dot.
            lblVendedor.Text = funcion.ExecuteScalar("select rtrim(isnull(DESVENDEDOR, '')) from VENDEDOR where NUMVENDEDOR = " & Val(txtVendedor.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ")
            lblVendedor.Tag = funcion.ExecuteScalar("select CODVENDEDOR from VENDEDOR where NUMVENDEDOR = " & Val(txtVendedor.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ")
            ' No matching seller returns an empty value, which is replaced by "NULL" so the filter
            ' still applies and matches nothing.
            If String.IsNullOrEmpty(Convert.ToString(lblVendedor.Tag)) Then lblVendedor.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub

    Private Sub txtCliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Validated
        If txtCliente.Text.Trim() = "" Then
            lblCliente.Text = ""
            lblCliente.Tag = ""
        Else
            lblCliente.Text = funcion.ExecuteScalar("select rtrim(isnull(APELLIDO, '')) from CLIENTES where NUMCLIENTE = " & Val(txtCliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ")
            ' Mirrors the seller lookup: the label shows only the surname, and the Tag gets
            ' CODCLIENTE or "NULL" when no customer has that number.
            lblCliente.Tag = funcion.ExecuteScalar("select CODCLIENTE from CLIENTES where NUMCLIENTE = " & Val(txtCliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ")
            If String.IsNullOrEmpty(Convert.ToString(lblCliente.Tag)) Then lblCliente.Tag = "NULL"
        End If
        ActualizarInformacion()
    End Sub

    Private Sub txtVendedor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVendedor.TextChanged
    End Sub
    ''' <summary>
    ''' Up and Down walk a ring: txtVendedor, txtCliente, dtpDesdeFecha, dtpDesdeHora,
    ''' dtpHastaFecha, dtpHastaHora, btnMostrar, and Up from txtVendedor wraps to btnMostrar.
    ''' </summary>
    Private Sub txtVendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btnMostrar.Focus()
            Case Keys.Down
                txtCliente.Focus()
        End Select
    End Sub
    Private Sub txtCliente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.TextChanged
    End Sub
    Private Sub txtCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtVendedor.Focus()
            Case Keys.Down
                dtpDesdeFecha.Focus()
        End Select
    End Sub

    Private Sub dtpDesdeFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpDesdeFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCliente.Focus()
            Case Keys.Down
                dtpDesdeHora.Focus()
        End Select
    End Sub

    Private Sub dtpDesdeHora_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpDesdeHora.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                dtpDesdeFecha.Focus()
            Case Keys.Down
                dtpHastaFecha.Focus()
        End Select
    End Sub

    Private Sub dtpHastaFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpHastaFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                dtpDesdeHora.Focus()
            Case Keys.Down
                dtpHastaHora.Focus()
        End Select
    End Sub

    Private Sub dtpHastaHora_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpHastaHora.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                dtpHastaFecha.Focus()
            Case Keys.Down
                btnMostrar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are swallowed. Enter (13) moves on to the customer box,
    ''' and '*' (42) opens the seller search.
    ''' </summary>
    Private Sub txtVendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVendedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtCliente.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla_Nuevo("VENDEDOR", "RTRIM(DESVENDEDOR)", "CODVENDEDOR", "NUMVENDEDOR",
                                    "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 is taken as "nothing picked", which clears the filter rather than
                ' keeping the old one.
                If Campo_clave_tablas = 0 Then
                    lblVendedor.Tag = ""
                    txtVendedor.Text = ""
                    lblVendedor.Text = ""
                Else
                    ' The picked code is set directly, and the box gets its NUMVENDEDOR, so a
                    ' later Validated lookup by that number lands on the same seller.
                    lblVendedor.Tag = Campo_clave_tablas
                    txtVendedor.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR",
                                                               Campo_clave_tablas, EmpCodigo)
                    lblVendedor.Text = funcion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "CODVENDEDOR",
                                                               Campo_clave_tablas, EmpCodigo)
                End If
                ' Marks the '*' as handled so it is not typed into the box after the search
                ' closes.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key handling as the seller box, but Enter goes to the start date and the search lists
    ''' customers as surname plus first name.
    ''' </summary>
    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                dtpDesdeFecha.Focus()
            End If

            If KeyAscii = 42 Then

                Buscar_Tabla_Nuevo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE",
                                   "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas = 0 Then
                    lblCliente.Tag = ""
                    txtCliente.Text = ""
                    lblCliente.Text = ""
                Else
                    lblCliente.Tag = Campo_clave_tablas
                    txtCliente.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE",
                                                                Campo_clave_tablas, EmpCodigo)
                    lblCliente.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))",
                                                                "CLIENTES", "CODCLIENTE", Campo_clave_tablas,
                                                                EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The date pickers use the same character filter; Enter here only advances focus, and a
    ''' rejected key is dropped.
    ''' </summary>
    Private Sub dtpDesdeFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpDesdeFecha.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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

    Private Sub dtpDesdeHora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpDesdeHora.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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

    Private Sub dtpHastaFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpHastaFecha.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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

    Private Sub dtpHastaHora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpHastaHora.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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

    ''' <summary>Mostrar counts again with the filters as they stand.</summary>
    Private Sub btnMostrar_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' No bounds are read here; the query uses _desde and _hasta as last set by Limpiar or the
        ' pickers' ValueChanged handlers.
        ActualizarInformacion()
    End Sub
End Class
End Namespace
