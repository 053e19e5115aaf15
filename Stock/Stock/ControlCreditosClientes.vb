' Collects range filters (branch, supplier, voucher type, purchase number, currency, client), a
' date window, and a report currency with its exchange rate, then shows a customer-credit report
' in a Crystal Reports viewer. Arrow keys move focus along a fixed chain of fields. Each Validated
' handler looks up the description for the typed code and passes any returned text to Mensaje.
' ArmarCondicion or ArmarCondicion2 fills the shared condiciones string with SQL "AND ..."
' fragments, and ControlCargaCompras hands that string and the two dates to
' informe.infConsutaCreditosClientes. TextBox19 shows the currency number and keeps its code in
' Tag, which DecimalMoneda and MonedaCotizacion read, so Tag must be set before either runs.
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Stock
Partial Public Class ControlCreditosClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down walk focus along the chain TextBox9, TextBox10, Fecha1, Fecha2, txtClienteDesde.
    ''' Setting Handled keeps the focused control from also acting on the arrow key, such as moving
    ''' the caret.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same chain step: Fecha1 sits between TextBox10 above and Fecha2 below.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the date pair for the client range, not for TextBox19, so this part of the chain
    ''' is one-way.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtClienteDesde.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' TextBox19 goes up to Fecha2 and down to the rate box, but Fecha2's Down goes to
    ''' txtClienteDesde, so these two links are not mirrored.
    ''' </summary>
    Private Sub textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The rate box leads down to the branch range, closing the currency part of the chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtNumSucursalDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        ' Passes the box, its description label, the key column, the table, the description
        ' expression and the company to descripcion_rango, and shows whatever text it returns.
        Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The description expression is SQL that joins the trimmed surname and name with a comma,
        ' so the label reads "surname, name".
        Mensaje(funcion.descripcion_rango(TextBox3, Label19, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' For purchases, the description shown is the purchase date, formatted by CONVERT style
        ' 103 as dd/mm/yyyy.
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", EmpCodigo))
    End Sub

    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub textbox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control supplies its own validation message.
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        ' An empty end date becomes today's short date. MonedaCotizacion looks up the rate for
        ' Fecha2, so this gives the lookup a date.
        If Fecha2.FechaCadena = "" Then Fecha2.Text = Now.ToShortDateString
    End Sub
    Private Sub textbox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' Checks the typed currency number against MONEDA and fills Label12. An empty box falls
        ' back to the default currency. Otherwise decimals and rate are reloaded for the entered
        ' currency, both keyed on TextBox19.Tag.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Expects condiciones to be filled already by ArmarCondicion or ArmarCondicion2. The dates are
    ''' passed separately from that string.
    ''' </summary>
    Public Sub ControlCargaCompras()
        Dim RadioChequeado As Byte
        Dim RadioClientes As Byte
        Dim RadioFecha As Byte

        If FlatCheckBox1.Checked = True Then
            RadioChequeado = 1
        Else
            RadioChequeado = 0
        End If
        Dim RadioAgrupadoxCliente As Byte = 0


        If RadioButton1.Checked = True Then
            RadioClientes = 0
        Else
            RadioClientes = 1
        End If

        If RadioButton5.Checked = True Then
            RadioFecha = 0
        Else
            RadioFecha = 1
        End If
        ' A new viewer is created on every call, so each run opens its own maximized window.
        Ver = New VerInformes
        reporte = New Reportes.infConsultaCreditosClientes
        ' Empty strings go in the third and fourth positions, between the date strings and the
        ' condition string.
        reporte.SetDataSource(informe.infConsutaCreditosClientes(Fecha1.FechaCadena(), Fecha2.FechaCadena, "", "", condiciones))


        ' The group tree is hidden, so the report fills the viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Doubling single quotes lets a value sit inside a '...' SQL literal: a'b becomes a''b.
    ''' Nothing yields an empty string.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each desde/hasta pair adds a fragment. Both filled gives &gt;= and &lt;=, only desde gives
    ''' &gt;=, only hasta gives &lt;=, and neither adds nothing. Values are quoted as text. Example:
    ''' branch desde 3 and hasta empty give "AND S.NUMSUCURSAL &gt;= '3'". Every fragment starts
    ''' with AND, so the string can only follow an existing condition.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Reset first so a second run does not append to the previous filters.
        condiciones = ""
        If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length <> 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + SqlTexto(txtNumSucursalDesde.Text) + "' AND S.NUMSUCURSAL <= '" + SqlTexto(txtNumSucursalHasta.Text) + "' "
        If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length = 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + SqlTexto(txtNumSucursalDesde.Text) + "'"
        If txtNumSucursalDesde.Text.Length = 0 And txtNumSucursalHasta.Text.Length <> 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + SqlTexto(txtNumSucursalHasta.Text) + "' "

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR >= '" + SqlTexto(TextBox3.Text) + "' AND PRO.NUMPROVEEDOR <= '" + SqlTexto(TextBox4.Text) + "' "
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR >= '" + SqlTexto(TextBox3.Text) + "'"
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR <= '" + SqlTexto(TextBox4.Text) + "' "

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then condiciones = condiciones + "AND C.NUMCOMPRA >= '" + SqlTexto(TextBox7.Text) + "' AND C.NUMCOMPRA <= '" + SqlTexto(TextBox8.Text) + "' "
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then condiciones = condiciones + "AND C.NUMCOMPRA >= '" + SqlTexto(TextBox7.Text) + "'"
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then condiciones = condiciones + "AND C.NUMCOMPRA <= '" + SqlTexto(TextBox8.Text) + "' "

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + SqlTexto(TextBox5.Text) + "' AND T.NUMTIPOCOMPRO <= '" + SqlTexto(TextBox6.Text) + "' "
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + SqlTexto(TextBox5.Text) + "'"
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then condiciones = condiciones + "AND T.NUMTIPOCOMPRO <= '" + SqlTexto(TextBox6.Text) + "' "

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then condiciones = condiciones + "AND M.NUMMONEDA >= '" + SqlTexto(TextBox9.Text) + "' AND M.NUMMONEDA <= '" + SqlTexto(TextBox10.Text) + "' "
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then condiciones = condiciones + "AND M.NUMMONEDA >= '" + SqlTexto(TextBox9.Text) + "'"
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then condiciones = condiciones + "AND M.NUMMONEDA <= '" + SqlTexto(TextBox10.Text) + "' "

        ' RadioButton3 filters on FECHACOMPRA as stored. Otherwise FECGRA is cut to its day
        ' through CONVERT style 103 and cast back, so a record stamped late on the hasta day still
        ' passes BETWEEN.
        If RadioButton3.Checked = True Then
            If Fecha1.FechaCadena() <> "" And Fecha2.FechaCadena() <> "" Then condiciones = condiciones + " AND C.FECHACOMPRA BETWEEN CAST('" + Fecha1.FechaCadena() + "' AS DATETIME ) AND CAST('" + Fecha2.FechaCadena() + "' AS DATETIME ) "
            If Fecha1.FechaCadena() <> "" And Fecha2.FechaCadena() = "" Then condiciones = condiciones + " AND  C.FECHACOMPRA  >= CAST('" + Fecha1.FechaCadena() + "' AS DATETIME ) "
            If Fecha1.FechaCadena() = "" And Fecha2.FechaCadena() <> "" Then condiciones = condiciones + " AND C.FECHACOMPRA   <= CAST('" + Fecha2.FechaCadena() + "' AS DATETIME ) "
        Else
            If Fecha1.FechaCadena() <> "" And Fecha2.FechaCadena() <> "" Then condiciones = condiciones + " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) BETWEEN CAST('" + Fecha1.FechaCadena() + "' AS DATETIME ) AND CAST('" + Fecha2.FechaCadena() + "' AS DATETIME ) "
            If Fecha1.FechaCadena() <> "" And Fecha2.FechaCadena() = "" Then condiciones = condiciones + " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) >= CAST('" + Fecha1.FechaCadena() + "' AS DATETIME ) "
            If Fecha1.FechaCadena() = "" And Fecha2.FechaCadena() <> "" Then condiciones = condiciones + " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) <= CAST('" + Fecha2.FechaCadena() + "' AS DATETIME ) "
        End If
        ' FlatRadioButton1 means no payment mode filter. A NULL MODALIDADPAGO counts as 0.
        If Not FlatRadioButton1.Checked Then
            ' FlatRadioButton2 keeps mode 0 and FlatRadioButton3 keeps mode 1. If neither is
            ' checked, no mode filter is added.
            If FlatRadioButton2.Checked Then
                condiciones += " AND ISNULL(C.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked Then
                condiciones += " AND ISNULL(C.MODALIDADPAGO, 0) = 1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces condiciones with a client and collection-date filter. Text length decides which
    ''' bounds apply, but the value written is the box's Tag, unquoted, so Tag must hold the client
    ''' code. Collection dates are cut to the day as in ArmarCondicion.
    ''' </summary>
    Private Sub ArmarCondicion2()
        condiciones = ""

        If txtClienteDesde.Text.Length <> 0 And txtClienteHasta.Text.Length <> 0 Then condiciones = condiciones + " AND C.CODCLIENTE >= " & txtClienteDesde.Tag & " AND C.CODCLIENTE <= " & txtClienteHasta.Tag & " "
        If txtClienteDesde.Text.Length <> 0 And txtClienteHasta.Text.Length = 0 Then condiciones = condiciones + " AND C.CODCLIENTE >= " & txtClienteDesde.Tag & ""
        If txtClienteDesde.Text.Length = 0 And txtClienteHasta.Text.Length <> 0 Then condiciones = condiciones + " AND C.CODCLIENTE <= " & txtClienteHasta.Tag & " "

        If Fecha1.FechaCadena() <> "" And Fecha2.FechaCadena() <> "" Then condiciones = condiciones + " AND CAST(CONVERT(VARCHAR(10), CO.FECHACOBRO, 103) AS DATETIME) BETWEEN CAST('" + Fecha1.FechaCadena() + "' AS DATETIME ) AND CAST('" + Fecha2.FechaCadena() + "' AS DATETIME ) "
        If Fecha1.FechaCadena() <> "" And Fecha2.FechaCadena() = "" Then condiciones = condiciones + " AND CAST(CONVERT(VARCHAR(10), CO.FECHACOBRO, 103) AS DATETIME) >= CAST('" + Fecha1.FechaCadena() + "' AS DATETIME ) "
        If Fecha1.FechaCadena() = "" And Fecha2.FechaCadena() <> "" Then condiciones = condiciones + " AND CAST(CONVERT(VARCHAR(10), CO.FECHACOBRO, 103) AS DATETIME) <= CAST('" + Fecha2.FechaCadena() + "' AS DATETIME ) "
    End Sub

    ''' <summary>
    ''' Stops at the first failing check and focuses that field. Ranges are compared as text, as
    ''' ArmarCondicion's filter compares these VARCHAR columns: "9" &gt; "10", so desde 9 with
    ''' hasta 10 is refused.
    ''' </summary>
    Public Function Validaciones() As Boolean

        ' Emptiness is tested on trimmed text, but the comparison itself uses the untrimmed text.
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                txtNumSucursalHasta.Focus()
                Validaciones = False
                Exit Function
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Validaciones = False
                Exit Function
            End If
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Validaciones = False
                Exit Function
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Validaciones = False
                Exit Function
            End If
        End If

        ' Both the currency and its rate are required. The rate is checked only once a currency is
        ' present.
        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Validaciones = False
            Exit Function
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Validaciones = False
            Exit Function
        End If

        ' Unlike the ranges above, dates are compared as dates through FechaDate, and only when
        ' both are filled.
        If Fecha1.FechaCadena() <> "" And Fecha2.FechaCadena() <> "" Then
            If Fecha2.FechaDate() < Fecha1.FechaDate() Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Validaciones = False
                Exit Function
            End If
        End If


        Validaciones = True

    End Function
    Private Sub MonedaPredeterminada()
        Try
            'INFORMACION SOBRE MONEDA PREDETERMINADA
            Dim dtDato As New DataTable
            ' Asks for the currency ranked by PRIORIDAD for the company and uses the first row
            ' returned.
            dtDato = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' Tag takes the code before DecimalMoneda and MonedaCotizacion run, because both read
            ' Tag.
            TextBox19.Tag = dtDato.Rows(0).Item("CODMONEDA")
            TextBox19.Text = CStr(dtDato.Rows(0).Item("NUMMONEDA"))
            Label12.Text = CStr(dtDato.Rows(0).Item("DESMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The rate is looked up for Fecha2's date. A missing row throws and empties the box. Finally
    ''' warns when the box is empty or zero.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim tabla_moneda As New DataTable
            ' The rate is fetched for the currency code in Tag and the date text of Fecha2.
            tabla_moneda = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            ' Rows(0) throws on an empty table, which sends control to the Catch that clears the
            ' box.
            TxtMoneda1.TextoSQL(tabla_moneda.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            ' OrElse short-circuits, so an empty box is never converted to a number for the zero
            ' test. A box holding 0 also triggers the warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub DecimalMoneda()
        ' The rate box's decimals follow the company-wide DecimalPrincipal setting: 0 when it is
        ' off, otherwise CANDECIMALESIMPORTE.
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' canDecimales follows the chosen currency's DECIMALES column instead. A value of "0"
        ' gives 0, and anything else gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' All four combo loaders add the same four criteria. Setting Sorted afterwards reorders them
    ''' as COMPROBANTE, FECHA, PRODUCTO, PROVEEDOR. The handlers below call these to refill a list
    ''' after clearing it.
    ''' </summary>
    Private Sub cargarcombobox1()
        Me.ComboBox1.Items.Add("FECHA")
        Me.ComboBox1.Items.Add("PROVEEDOR")
        Me.ComboBox1.Items.Add("COMPROBANTE")
        Me.ComboBox1.Items.Add("PRODUCTO")
        Me.ComboBox1.Sorted = True
    End Sub
    Private Sub cargarcombobox2()
        Me.ComboBox2.Items.Add("FECHA")
        Me.ComboBox2.Items.Add("PROVEEDOR")
        Me.ComboBox2.Items.Add("COMPROBANTE")
        Me.ComboBox2.Items.Add("PRODUCTO")
        Me.ComboBox2.Sorted = True
    End Sub
    Private Sub cargarcombobox3()
        Me.ComboBox3.Items.Add("FECHA")
        Me.ComboBox3.Items.Add("PROVEEDOR")
        Me.ComboBox3.Items.Add("COMPROBANTE")
        Me.ComboBox3.Items.Add("PRODUCTO")
        Me.ComboBox3.Sorted = True
    End Sub
    Private Sub cargarcombobox4()
        Me.ComboBox4.Items.Add("FECHA")
        Me.ComboBox4.Items.Add("PROVEEDOR")
        Me.ComboBox4.Items.Add("COMPROBANTE")
        Me.ComboBox4.Items.Add("PRODUCTO")
        Me.ComboBox4.Sorted = True
    End Sub

    ''' <summary>
    ''' Criteria must be picked in order. Choosing criterion 2 while criterion 1 is empty warns,
    ''' rebuilds list 2 (which drops the selection) and moves focus to criterion 1. Choosing the
    ''' same value as criterion 1 clears the selection.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If (Me.ComboBox1.Text.Trim.Length = 0) Then
            Mensaje("Debe empezar en el Criterio 1")
            Me.ComboBox2.Items.Clear()
            cargarcombobox2()
            Me.ComboBox1.Focus()
        Else
            If (Me.ComboBox2.Text = Me.ComboBox1.Text) Then
                ' Setting SelectedIndex to -1 raises this handler again with empty text. That text
                ' differs from the non-empty criterion 1, so nothing more happens.
                Me.ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criterion 3 needs criterion 2 filled, and only criterion 2 is checked here. A value equal to
    ''' either earlier criterion is deselected.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If (Me.ComboBox2.Text.Trim.Length = 0) Then
            Mensaje("Debe empezar por el Criterio 1, 2,...")
            Me.ComboBox3.Items.Clear()
            cargarcombobox3()
            Me.ComboBox2.Focus()
        Else
            If (Me.ComboBox3.Text = Me.ComboBox1.Text Or Me.ComboBox3.Text = Me.ComboBox2.Text) Then
                Me.ComboBox3.SelectedIndex = -1
            End If
        End If
    End Sub
End Class
End Namespace
