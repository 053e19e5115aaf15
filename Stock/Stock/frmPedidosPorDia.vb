' Drives a filter screen for order counts and totals. The user picks a seller and a customer by
' number or through a '*' search, and picks two circuit days the same way. The chosen seller and
' customer codes are kept in the labels' Tag properties. ActualizarInformacion reads those Tags,
' plus _desde and _hasta, and fills the @1–@4 tokens in three SQL templates; the class-level
' templates use the same token scheme. Validating the seller or customer box refreshes the lookups
' and then rebuilds the templates, while Up, Down and Enter move focus around a fixed ring of
' boxes.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Funcion.ModFunciones
Imports System.Data.OleDb
Namespace Stock
Partial Public Class frmPedidosPorDia

    Dim _desde As String = "", _hasta As String = ""

    ''' <summary>
    ''' Groups sent orders that carry GPS data per FECHAPRESUPUESTO. SUBSTRING with start 0 and
    ''' length 13 returns only the first 12 characters of the varchar form, which is the date part
    ''' of the default conversion. CAST to plain numeric rounds to a whole number: for example
    ''' 100.40 + 50 + 10.60 - 20.25 = 140.75 becomes 141.
    ''' </summary>
    Private _queryEnvio As String = "select substring(cast(FECHAPRESUPUESTO as varchar), 0, 13) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, COUNT(FECHAPRESUPUESTO) as Cantidad, cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Total from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR where GPS_LATITUD is not null and FECHAENVIO is not null AND FECHAENVIO BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by FECHAPRESUPUESTO "
    ''' <summary>
    ''' Each distinct FECGRA timestamp forms its own group, so every row is one saved order. The MAX
    ''' calls only pick the seller and customer labels inside that group. Rows come back sorted by
    ''' seller and then by time.
    ''' </summary>
    Private _queryRecorrido As String = "select max(p.FECGRA) as Fecha, max(rtrim(v.DESVENDEDOR)) as Vendedor, max(rtrim(c.NUMCLIENTE) + ' | ' + rtrim(c.APELLIDO)) as Cliente, cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Importe from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE where p.GPS_LATITUD is not null and FECHAENVIO is not null AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 group by p.FECGRA order by VENDEDOR, p.fecgra"

    Dim intOpcion As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmPedidosPorEnvio_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Limpiar()
    End Sub
    ''' <summary>
    ''' Resets both filters: an empty Tag is what ActualizarInformacion treats as "no seller" or "no
    ''' customer". The day boxes' Tag values are not touched here, so they keep their last looked-up
    ''' codes. Focus returns to the seller box, the first box in the navigation ring.
    ''' </summary>
    Private Sub Limpiar()
        txtVendedor.Text = ""
        txtCliente.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        lblVendedor.Text = ""
        lblCliente.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        lblVendedor.Tag = ""
        lblCliente.Tag = ""
        txtVendedor.Focus()
    End Sub


    ''' <summary>
    ''' Builds three queries over the same filters: the count of sent orders with GPS data, the
    ''' count of rows in notificacionpresupuestoventa, and the summed amount. The notification query
    ''' has no GPS or FECHAENVIO condition. The commented-out GROUP BY keeps each query to a single
    ''' aggregate row.
    ''' </summary>
    Private Sub ActualizarInformacion()

        Dim _queryCantidad As String = "select count(p.FECGRA) as Fecha from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE where p.GPS_LATITUD is not null and FECHAENVIO is not null AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 /*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        Dim _queryNoHaEntregado As String = "select count(p.FECGRA) as Fecha from notificacionpresupuestoventa p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE where p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 /*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        Dim _queryImporte As String = "select cast(SUM(TOTALEXENTA)+SUM(TOTALGRAVADA)+SUM(TOTALIVA) - SUM(TOTALDESCUENTO) as numeric) as Importe from presupuestoventas p join VENDEDOR v on v.CODVENDEDOR = p.CODVENDEDOR join CLIENTES c on c.CODCLIENTE = p.CODCLIENTE where p.GPS_LATITUD is not null and FECHAENVIO is not null AND p.FECGRA BETWEEN CAST('@1' AS DATETIME) AND CAST('@2' AS DATETIME) @3 @4 /*group by p.FECGRA order by VENDEDOR, p.fecgra*/"

        ' Dates are substituted first; @3 and @4 are handled below as optional AND clauses.
        _queryCantidad = _queryCantidad.Replace("@1", _desde).Replace("@2", _hasta)
        _queryNoHaEntregado = _queryNoHaEntregado.Replace("@1", _desde).Replace("@2", _hasta)
        _queryImporte = _queryImporte.Replace("@1", _desde).Replace("@2", _hasta)

        ' A non-empty Tag holds the CODVENDEDOR returned by the lookup. It is appended as a bare
        ' number, so it must be numeric text.
        If Not lblVendedor.Tag = "" Then
            _queryCantidad = _queryCantidad.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            _queryNoHaEntregado = _queryNoHaEntregado.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
            _queryImporte = _queryImporte.Replace("@3", "AND p.CODVENDEDOR = " & lblVendedor.Tag)
        Else
            ' The token has to be removed when no seller is chosen; otherwise the literal "@3"
            ' would stay in the SQL text.
            _queryCantidad = _queryCantidad.Replace("@3", "")
            _queryNoHaEntregado = _queryNoHaEntregado.Replace("@3", "")
            _queryImporte = _queryImporte.Replace("@3", "")
        End If

        ' Same rule for the customer filter, using the CODCLIENTE stored in lblCliente.Tag.
        If Not lblCliente.Tag = "" Then
            _queryCantidad = _queryCantidad.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            _queryNoHaEntregado = _queryNoHaEntregado.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
            _queryImporte = _queryImporte.Replace("@4", "AND p.CODCLIENTE = " & lblCliente.Tag)
        Else
            _queryCantidad = _queryCantidad.Replace("@4", "")
            _queryNoHaEntregado = _queryNoHaEntregado.Replace("@4", "")
            _queryImporte = _queryImporte.Replace("@4", "")
        End If

    End Sub

    Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click
        ActualizarInformacion()
    End Sub

    Private Sub btnLimpiar_Click(sender As System.Object, e As System.EventArgs) Handles btnLimpiar.Click
        Limpiar()
    End Sub

    Private Sub txtVendedor_Validated(sender As Object, e As System.EventArgs) Handles txtVendedor.Validated
        If txtVendedor.Text.Trim = "" Then
            lblVendedor.Text = ""
            lblVendedor.Tag = ""
        Else
            ' Val reads the leading number and ignores the rest: "12abc" gives 12 and "abc" gives
            ' 0. The invariant culture keeps a dot as the decimal separator inside the SQL.
            Dim numVendedor As String = Val(txtVendedor.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ' Two separate scalar queries fill the name for display and the code for filtering.
            ' The code is what ActualizarInformacion reads.
            lblVendedor.Text = funcion.ExecuteScalar("select rtrim(isnull(DESVENDEDOR, '')) from VENDEDOR where NUMVENDEDOR = " & numVendedor & " ")
            lblVendedor.Tag = funcion.ExecuteScalar("select CODVENDEDOR from VENDEDOR where NUMVENDEDOR = " & numVendedor & " ")
        End If

        ' Runs after every validation, so the templates always reflect the current Tags.
        ActualizarInformacion()
    End Sub

    Private Sub txtCliente_Validated(sender As Object, e As System.EventArgs) Handles txtCliente.Validated
        If txtCliente.Text.Trim = "" Then
            lblCliente.Text = ""
            lblCliente.Tag = ""
        Else
            Dim numCliente As String = Val(txtCliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            lblCliente.Text = funcion.ExecuteScalar("select rtrim(isnull(APELLIDO, '')) from CLIENTES where NUMCLIENTE = " & numCliente & " ")
            lblCliente.Tag = funcion.ExecuteScalar("select CODCLIENTE from CLIENTES where NUMCLIENTE = " & numCliente & " ")
        End If

        ActualizarInformacion()
    End Sub

    Private Sub txtVendedor_TextChanged(sender As Object, e As System.EventArgs) Handles txtVendedor.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down walk a ring: btnMostrar, txtVendedor, txtCliente, TextBox1, TextBox2,
    ''' btnMostrar.
    ''' </summary>
    Private Sub txtVendedor_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btnMostrar.Focus()
            Case Keys.Down
                txtCliente.Focus()
        End Select
    End Sub

    Private Sub txtCliente_TextChanged(sender As Object, e As System.EventArgs) Handles txtCliente.TextChanged

    End Sub

    Private Sub txtCliente_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtVendedor.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena gets KeyAscii 0 and is suppressed at the end. Enter
    ''' (13) and '*' (42) must therefore be in that set to reach the branches below.
    ''' </summary>
    Private Sub txtVendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVendedor.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            ' Enter moves forward like the Down arrow, but the keystroke is not marked handled.
            If KeyAscii = 13 Then
                txtCliente.Focus()
            End If


            ' '*' opens the search dialog instead of being typed. Campo_clave_tablas is read right
            ' after Buscar_Tabla returns.
            If KeyAscii = 42 Then
                Buscar_Tabla("VENDEDOR", "RTRIM(DESVENDEDOR)", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 clears the box, the label and the Tag, which removes the seller
                ' filter. Any other key fills the Tag directly and shows the number and the
                ' trimmed name.
                If Campo_clave_tablas = 0 Then
                    lblVendedor.Tag = ""
                    txtVendedor.Text = ""
                    lblVendedor.Text = ""
                Else
                    lblVendedor.Tag = Campo_clave_tablas
                    txtVendedor.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
                    lblVendedor.Text = funcion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        ' Marking the event handled keeps the rejected character out of the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtCliente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If


            ' Same search flow for customers; the display name joins the trimmed surname and first
            ' name.
            If KeyAscii = 42 Then
                Buscar_Tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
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
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCliente.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If


            If KeyAscii = 42 Then
                ' Day boxes store CODDIAS in their own Tag and show DESDIAS in Label7.
                ' ActualizarInformacion does not read them.
                Buscar_Tabla("CIRCUITODIAS", "RTRIM(DESDIAS)", "CODDIAS", "NUMDIAS", "Buscar Días", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox1.Tag = ""
                    TextBox1.Text = ""
                    Label7.Text = ""
                Else
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = funcion.Descripcion_Tabla("NUMDIAS", "CIRCUITODIAS", "CODDIAS", Campo_clave_tablas, EmpCodigo)
                    Label7.Text = funcion.Descripcion_Tabla("RTRIM(DESDIAS)", "CIRCUITODIAS", "CODDIAS", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                btnMostrar.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                btnMostrar.Focus()
            End If


            If KeyAscii = 42 Then
                Buscar_Tabla("CIRCUITODIAS", "RTRIM(DESDIAS)", "CODDIAS", "NUMDIAS", "Buscar Días", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = ""
                    TextBox2.Text = ""
                    Label9.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = funcion.Descripcion_Tabla("NUMDIAS", "CIRCUITODIAS", "CODDIAS", Campo_clave_tablas, EmpCodigo)
                    Label9.Text = funcion.Descripcion_Tabla("RTRIM(DESDIAS)", "CIRCUITODIAS", "CODDIAS", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Turns the typed NUMDIAS into CODDIAS. A result of 0 shows a message and puts focus back so
    ''' the user can correct the value.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text <> "" Then
            TextBox2.Tag = funcion.Descripcion_Tabla("CODDIAS", "CIRCUITODIAS", "NUMDIAS", TextBox2.Text, EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Debe ingresar el Día correcto!!", Nothing)
                TextBox2.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("RTRIM(DESDIAS)", "CIRCUITODIAS", "CODDIAS", TextBox2.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As System.EventArgs) Handles TextBox1.Validated
        ' With an empty box nothing is looked up, so the Tag and Label7 keep whatever they held
        ' before.
        If TextBox1.Text <> "" Then
            ' The typed text is matched against NUMDIAS. A Tag of 0 is taken as "day not found".
            TextBox1.Tag = funcion.Descripcion_Tabla("CODDIAS", "CIRCUITODIAS", "NUMDIAS", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Debe ingresar el Día correcto!!", Nothing)
                TextBox1.Focus()
            Else
                Label7.Text = funcion.Descripcion_Tabla("RTRIM(DESDIAS)", "CIRCUITODIAS", "CODDIAS", TextBox1.Tag, EmpCodigo)
            End If
        End If
    End Sub
End Class
End Namespace
