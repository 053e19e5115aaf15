' Builds a report of loaded purchases, filtered by ranges over the columns NUMSUCURSAL,
' NUMPROVEEDOR, NUMCOMPRA, NUMTIPOCOMPRO, NUMMONEDA, NUMTIPOGASTODET and NUMCIUDAD and by a date
' range, and shows it in a Crystal Reports viewer. Arrow keys move focus between the fields.
' Leaving a code box sends a lookup message to Principal.Mensaje. The report currency box sets the
' default currency, its decimals and its exchange rate for the upper date. Pressing cmdMostrar
' runs Validaciones, then ArmarCondicion, which fills the shared fields condiciones and
' condiciones2, then ControlCargaCompras, which reads them to feed the report; Limpiar resets the
' form on load and on cmdLimpiar.
Imports BD.Datos
Imports System.Data.SqlClient


Namespace Stock
Partial Public Class ControlCargaCompras2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down walk a fixed focus chain (TextBox8, TextBox9, TextBox10, Fecha1, Fecha2,
    ''' TextBox1); setting e.Handled keeps the box from also acting on the arrow key itself.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down

                TextBox10.Focus()
                e.Handled = True
        End Select


    End Sub

    Private Sub textbox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select


    End Sub

    ''' <summary>
    ''' Fecha1 sits between TextBox10 and Fecha2 in the arrow-key chain.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True

            Case Keys.Down

                Fecha2.Focus()
                e.Handled = True

        End Select


    End Sub

    ''' <summary>
    ''' Down leaves the date block for TextBox1, the start of the NUMTIPOGASTODET range.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True

        End Select


    End Sub


    ''' <summary>
    ''' A second chain runs Fecha2, TextBox19, TxtMoneda1, txtNumSucursalDesde, so Up from the
    ''' currency box returns to the upper date.
    ''' </summary>
    Private Sub textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Down from the rate box wraps to the first branch box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up

                TextBox19.Focus()
                e.Handled = True

            Case Keys.Down

                txtNumSucursalDesde.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Each range box hands its box, the label beside it, the key column, the table, a SQL
    ''' description expression and the company code to funcion.descripcion_rango, and shows whatever
    ''' message comes back.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Principal.Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Principal.Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' The description is a SQL expression joining the trimmed APELLIDO and NOMBRE with a comma,
    ''' not a single column.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox14, Label28, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' For purchase numbers the description is the purchase date, formatted by SQL Server style 103
    ''' as dd/mm/yyyy.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", Principal.EmpCodigo))
    End Sub

    Private Sub textbox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Fecha controls carry their own validation message, which is passed on unchanged.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' A blank upper date is replaced by today, so the date range and the exchange-rate lookup,
    ''' which reads Fecha2, always have an end date after the user leaves this box.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If

    End Sub

    ''' <summary>
    ''' cmdMostrar is passed along with the currency box. An empty box afterwards falls back to the
    ''' default currency. Otherwise the decimals are set before the rate is written into TxtMoneda1.
    ''' </summary>
    Private Sub textbox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If TextBox19.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalMoneda()

            Call MonedaCotizacion()
        End If

    End Sub

    ''' <summary>
    ''' Reads condiciones and condiciones2, so ArmarCondicion must run first; each call opens a new
    ''' maximized viewer window.
    ''' </summary>
    Sub ControlCargaCompras()
        Dim orden1 As Byte
        Dim orden2 As Byte = 0


        If FlatCheckBox1.Checked = True Then
            orden1 = 1
        Else
            orden1 = 0
        End If

        Dim orden3 As Byte
        If RadioButton1.Checked = True Then
            orden3 = 0
        Else
            orden3 = 1
        End If

        Dim orden4 As Byte
        If RadioButton5.Checked = True Then
            orden4 = 0
        Else
            orden4 = 1
        End If

        ' A fresh viewer and report object are built on every call; earlier viewers stay open.
        Ver = New VerInformes

        reporte = New Reportes.infControlCargaComprasSinOrden2

        ' The raw date strings and both condition strings go to informe.infControlCargaCompras2,
        ' whose result becomes the report's data source.
        reporte.SetDataSource(informe.infControlCargaCompras2(Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condiciones2))
        ' The group tree pane is hidden; the report fills the viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Doubles every single quote so a typed value stays inside its quoted SQL literal, e.g.
    ''' O'Brien becomes O''Brien; Nothing passes through as Nothing.
    ''' </summary>
    Private Function SinComillas(ByVal texto As String) As String
        If texto Is Nothing Then Return texto
        Return texto.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds SQL fragments that each begin with AND, so they can follow other conditions. For each
    ''' desde/hasta pair: both filled gives &gt;= and &lt;=, only desde gives &gt;=, only hasta
    ''' gives &lt;=, neither adds nothing. Example: branch desde "3" and hasta "" yields "AND
    ''' S.NUMSUCURSAL &gt;= '3'". Values are compared as quoted strings.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Cleared first so a second report run does not carry fragments from the previous one.
        condiciones = ""
        If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(txtNumSucursalDesde.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(txtNumSucursalHasta.Text) & "' "
        End If
        If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(txtNumSucursalDesde.Text) & "'"
        End If
        If txtNumSucursalDesde.Text.Length = 0 And txtNumSucursalHasta.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & SinComillas(txtNumSucursalHasta.Text) & "' "
        End If

        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & SinComillas(TextBox13.Text) & "' AND P.NUMPROVEEDOR <= '" & SinComillas(TextBox14.Text) & "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & SinComillas(TextBox13.Text) & "'"
        End If
        If TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condiciones = condiciones & "AND P.NUMPROVEEDOR <= '" & SinComillas(TextBox14.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND C.NUMCOMPRA >= '" & SinComillas(TextBox7.Text) & "' AND C.NUMCOMPRA <= '" & SinComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND C.NUMCOMPRA >= '" & SinComillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND C.NUMCOMPRA <= '" & SinComillas(TextBox8.Text) & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SinComillas(TextBox5.Text) & "' AND T.NUMTIPOCOMPRO <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SinComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & SinComillas(TextBox6.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & SinComillas(TextBox9.Text) & "' AND M.NUMMONEDA <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & SinComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA <= '" & SinComillas(TextBox10.Text) & "' "
        End If

        ' RadioButton3 filters on C.FECHACOMPRA; otherwise the filter uses C.FECGRA.
        If RadioButton3.Checked = True Then

            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                ' BETWEEN includes both ends, so a purchase dated exactly on Fecha2 is kept.
                condiciones = condiciones & " AND C.FECHACOMPRA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condiciones = condiciones & " AND  C.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condiciones = condiciones & " AND C.FECHACOMPRA   <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "

            End If
        Else

            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                ' FECGRA goes through a style-103 text of ten characters and back to DATETIME,
                ' which drops the time of day; a record stamped late on the end date then still
                ' equals that date and passes the BETWEEN.
                condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            End If

        End If

        ' FlatRadioButton1 means any payment mode. A null MODALIDADPAGO counts as 0 (cash).
        If FlatRadioButton1.Checked = False Then
            If FlatRadioButton2.Checked = True Then
                condiciones = condiciones & " AND ISNULL(C.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked = True Then
                condiciones = condiciones & " AND ISNULL(C.MODALIDADPAGO, 0) = 1"
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMTIPOGASTODET >= '" & SinComillas(TextBox1.Text) & "' AND R.NUMTIPOGASTODET <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND R.NUMTIPOGASTODET >= '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMTIPOGASTODET <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        ' Everything built so far is copied into condiciones2, and condiciones is emptied to build
        ' a separate second string.
        condiciones2 = condiciones

        condiciones = ""
        ' The NUMCIUDAD range from TextBox11/TextBox12 goes only into condiciones2.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condiciones2 = condiciones2 & "AND CU.NUMCIUDAD >= '" & SinComillas(TextBox11.Text) & "' AND CU.NUMCIUDAD <= '" & SinComillas(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condiciones2 = condiciones2 & "AND CU.NUMCIUDAD >= '" & SinComillas(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condiciones2 = condiciones2 & "AND CU.NUMCIUDAD <= '" & SinComillas(TextBox12.Text) & "' "
        End If

        ' The second string starts by assignment, not concatenation, with a C.NUMCLIENTE range
        ' taken from the same TextBox13/TextBox14 used above for NUMPROVEEDOR.
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            condiciones = "AND C.NUMCLIENTE >= '" & SinComillas(TextBox13.Text) & "' AND C.NUMCLIENTE <= '" & SinComillas(TextBox14.Text) & "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condiciones = "AND C.NUMCLIENTE >= '" & SinComillas(TextBox13.Text) & "'"
        End If
        If TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condiciones = "AND C.NUMCLIENTE <= '" & SinComillas(TextBox14.Text) & "' "
        End If
        ' These fragments compare the constant 28, not a column, with the TextBox1/TextBox2 range,
        ' so each one evaluates the same way for every row.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND 28 >= '" & SinComillas(TextBox1.Text) & "' AND 28 <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND 28 >= '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND 28 <= '" & SinComillas(TextBox2.Text) & "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, moves focus to the offending box
    ''' and returns False. Ranges are compared as text, not numbers: "9" &gt; "10" is True, so desde
    ''' "9" with hasta "10" is refused.
    ''' </summary>
    Function Validaciones() As Boolean

        ' Trim applies only to the emptiness test; the comparison uses the untrimmed text.
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            If (txtNumSucursalDesde.Text > txtNumSucursalHasta.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                txtNumSucursalHasta.Focus()
                Return False
            End If
        End If

        If TextBox13.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
            If (TextBox13.Text > TextBox14.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox14.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If (TextBox5.Text > TextBox6.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If (TextBox9.Text > TextBox10.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        ' A report currency and a rate are required, unlike the ranges, which may stay empty.
        If TextBox19.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If

        ' Dates are compared as dates through FechaDate, not as strings, so dd/mm text order does
        ' not matter here.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If CDate(Fecha2.FechaDate) < CDate(Fecha1.FechaDate) Then
                Principal.Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        ' For these two ranges, focus returns to the desde box rather than the hasta box.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If (TextBox1.Text > TextBox2.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox1.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If (TextBox11.Text > TextBox12.Text) Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox11.Focus()
                Return False
            End If
        End If


        Return True
    End Function

    ''' <summary>
    ''' Takes the first row that funcion.Predeterminado returns for MONEDA, ranked by the PRIORIDAD
    ''' argument. It stores CODMONEDA in TextBox19.Tag, which DecimalMoneda and MonedaCotizacion
    ''' later read, shows NUMMONEDA and DESMONEDA, then loads decimals and rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            ' With no rows, Rows(0) throws; the empty Catch swallows that and the boxes keep their
            ' old contents.
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dt.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dt.Rows(0).Item("NUMMONEDA")
            Label12.Text = dt.Rows(0).Item("DESMONEDA")
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch ex As Exception

        Finally
            ' Finally runs on both paths, so the warning appears whenever TextBox19 is still
            ' empty, whether the lookup failed or returned a blank number.
            If TextBox19.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the rate for the currency code in TextBox19.Tag on the date in Fecha2 and writes
    ''' COTIZACION1VENTA of the first row. Any failure, such as no row for that date, clears the
    ''' box.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            ' OrElse stops at an empty text, so the numeric comparison with 0 only runs on a
            ' non-empty value. An empty or zero rate both raise the same prompt.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate things. The rate box's decimals come from the company-wide
    ''' DecimalPrincipal flag. canDecimales comes from the chosen currency's DECIMALES column: "0"
    ''' gives 0, and any other value gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not Principal.funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Uses the code held in TextBox19.Tag, so the Tag must already hold the selected currency.
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' The four order criteria get the same four entries. Sorted = True shows them alphabetically:
    ''' COMPROBANTE, FECHA, PRODUCTO, PROVEEDOR. Each call adds the items again, so a refill needs
    ''' Items.Clear first.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("FECHA")
        ComboBox1.Items.Add("PROVEEDOR")
        ComboBox1.Items.Add("COMPROBANTE")
        ComboBox1.Items.Add("PRODUCTO")
        ComboBox1.Sorted = True
    End Sub

    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("FECHA")
        ComboBox2.Items.Add("PROVEEDOR")
        ComboBox2.Items.Add("COMPROBANTE")
        ComboBox2.Items.Add("PRODUCTO")
        ComboBox2.Sorted = True
    End Sub

    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("FECHA")
        ComboBox3.Items.Add("PROVEEDOR")
        ComboBox3.Items.Add("COMPROBANTE")
        ComboBox3.Items.Add("PRODUCTO")
        ComboBox3.Sorted = True
    End Sub

    Private Sub cargarcombobox4()
        ComboBox4.Items.Add("FECHA")
        ComboBox4.Items.Add("PROVEEDOR")
        ComboBox4.Items.Add("COMPROBANTE")
        ComboBox4.Items.Add("PRODUCTO")
        ComboBox4.Sorted = True
    End Sub

    ''' <summary>
    ''' Criterion 2 requires criterion 1. Without it, the list is cleared and refilled, which drops
    ''' the choice, and focus goes to ComboBox1.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length() = 0 Then
            Principal.Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
            Exit Sub
        End If
        ' Picking the same criterion as ComboBox1 undoes the choice. The reset fires this handler
        ' again, but the now-empty text no longer matches, so it stops.
        If (ComboBox2.Text = ComboBox1.Text) Then
            ComboBox2.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Shared between ArmarCondicion, which writes both strings, and ControlCargaCompras, which
    ''' reads them; each holds a run of AND fragments or "".
    ''' </summary>
    Private condiciones As String = ""
    Private condiciones2 As String = ""
    ''' <summary>
    ''' Decimal count from the selected currency's DECIMALES column, set by DecimalMoneda.
    ''' </summary>
    Private canDecimales As Integer

    ''' <summary>
    ''' The combos are filled before Limpiar, which loads the default currency as the form opens.
    ''' </summary>
    Private Sub ControlCargaCompras2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        cargarcombobox1()
        cargarcombobox2()
        cargarcombobox3()
        cargarcombobox4()
        Limpiar()
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>Empties the ranges, dates the report today and loads the default currency and its rate.</summary>
    Private Sub Limpiar()
        ' Fecha1 is cleared through Control.Text along with the boxes and their description
        ' labels, which leaves the lower date open.
        For Each caja As Control In {txtNumSucursalDesde, txtNumSucursalHasta, TextBox13, TextBox14, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10,
                                     TextBox1, TextBox2, TextBox11, TextBox12, lblDescripSucursalDesde, lblDescripSucursalHasta, Label29, Label28, Label20, Label32,
                                     Label16, Label15, Label22, Label34, Fecha1}
            caja.Text = ""
        Next
        ' Fecha2 must be set before MonedaPredeterminada, because the rate lookup reads Fecha2;
        ' here it finds today's rate.
        Fecha2.Text = Today.ToShortDateString
        ' Defaults: filter on FECHACOMPRA, any payment mode, and RadioButton1/RadioButton5
        ' checked.
        RadioButton3.Checked = True
        FlatRadioButton1.Checked = True
        RadioButton1.Checked = True
        RadioButton5.Checked = True
        MonedaPredeterminada()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validation runs before the conditions are built, and the conditions are built before the
    ''' report reads them; a failed check stops with nothing shown.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ControlCargaCompras()
        End If
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses above can bind to these controls' events.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
End Class
End Namespace
