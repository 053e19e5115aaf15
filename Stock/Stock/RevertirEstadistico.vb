' Builds the date, code-range and sort pieces of SQL text for a report form. ArmarCondicion turns
' the two date pickers and the from/to code boxes into AND fragments held in condicionesVentas,
' condicionesCompras and _Cond, and ArmarOrden appends an ORDER BY built from up to four criteria
' combo boxes to condiciones. Validaciones checks the ranges, currency and exchange rate, stopping
' at the first problem. MonedaPredeterminada loads the default currency and only then calls
' DecimalMoneda and MonedaCotizacion, which both read the currency code from TextBox19.Tag. The
' combo box handlers keep the criteria filled in order and free of repeats.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class RevertirEstadistico
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Resets all three strings and rebuilds them on each call, so nothing from an earlier call
    ''' carries over. Every fragment begins with "AND ". Dates are written as text inside CAST(...
    ''' AS DATETIME). The range values come from the Tag of the from/to boxes, not their visible
    ''' Text.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesVentas = ""
        condicionesCompras = ""
        _Cond = ""
        ' At most one of the three date branches applies: both dates give BETWEEN, only the start
        ' gives >=, and only the end gives <=. With no dates, no date filter is added. Date
        ' filters go into the sales and purchase strings only, never into _Cond.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesVentas = condicionesVentas & "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            condicionesCompras = condicionesCompras & "AND C.FECHACOMPRA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesVentas = condicionesVentas & "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
            condicionesCompras = condicionesCompras & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesVentas = condicionesVentas & "AND V.FECHAVENTA   <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            condicionesCompras = condicionesCompras & "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If

        ' With CheckBox1 unchecked the code range filters on CODPROVEEDOR; with it checked, on
        ' CODLABORATORIO. Emptiness is tested on each box's Text but the value written is its Tag.
        ' For example, a From box with text and Tag 15 and an empty To box add ">= '15'" to all
        ' three strings.
        If CheckBox1.Checked = False Then
            If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length <> 0 Then
                condicionesVentas = condicionesVentas & "AND PR.CODPROVEEDOR >= '" & txtNumSucursalDesde.Tag & "' AND PR.CODPROVEEDOR <= '" & txtNumSucursalHasta.Tag & "' "
                condicionesCompras = condicionesCompras & "AND PR.CODPROVEEDOR >= '" & txtNumSucursalDesde.Tag & "' AND P.CODPROVEEDOR <= '" & txtNumSucursalHasta.Tag & "' "
                _Cond = _Cond & "AND PR.CODPROVEEDOR >= '" & txtNumSucursalDesde.Tag & "' AND PR.CODPROVEEDOR <= '" & txtNumSucursalHasta.Tag & "' "
            End If

            If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length = 0 Then
                condicionesVentas &= "AND P.CODPROVEEDOR >= '" & txtNumSucursalDesde.Tag & "'"
                condicionesCompras &= "AND P.CODPROVEEDOR >= '" & txtNumSucursalDesde.Tag & "'"
                _Cond &= "AND P.CODPROVEEDOR >= '" & txtNumSucursalDesde.Tag & "'"
            End If

            If txtNumSucursalDesde.Text.Length = 0 And txtNumSucursalHasta.Text.Length <> 0 Then
                condicionesVentas &= "AND P.CODPROVEEDOR <= '" & txtNumSucursalHasta.Tag & "' "
                condicionesCompras &= "AND P.CODPROVEEDOR <= '" & txtNumSucursalHasta.Tag & "' "
                _Cond &= "AND P.CODPROVEEDOR <= '" & txtNumSucursalHasta.Tag & "' "
            End If
        Else
            ' These are the same three cases as above (both bounds, lower only, upper only),
            ' applied to the laboratory code and writing identical text into all three strings.
            If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length <> 0 Then
                condicionesVentas = condicionesVentas & "AND PR.CODLABORATORIO >= '" & txtNumSucursalDesde.Tag & "' AND PR.CODLABORATORIO <= '" & txtNumSucursalHasta.Tag & "' "
                condicionesCompras = condicionesCompras & "AND PR.CODLABORATORIO >= '" & txtNumSucursalDesde.Tag & "' AND PR.CODLABORATORIO <= '" & txtNumSucursalHasta.Tag & "' "
                _Cond = _Cond & "AND PR.CODLABORATORIO >= '" & txtNumSucursalDesde.Tag & "' AND PR.CODLABORATORIO <= '" & txtNumSucursalHasta.Tag & "' "
            End If

            If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length = 0 Then
                condicionesVentas &= "AND L.CODLABORATORIO >= '" & txtNumSucursalDesde.Tag & "'"
                condicionesCompras &= "AND L.CODLABORATORIO >= '" & txtNumSucursalDesde.Tag & "'"
                _Cond &= "AND L.CODLABORATORIO >= '" & txtNumSucursalDesde.Tag & "'"
            End If

            If txtNumSucursalDesde.Text.Length = 0 And txtNumSucursalHasta.Text.Length <> 0 Then
                condicionesVentas &= "AND L.CODLABORATORIO <= '" & txtNumSucursalHasta.Tag & "' "
                condicionesCompras &= "AND L.CODLABORATORIO <= '" & txtNumSucursalHasta.Tag & "' "
                _Cond &= "AND L.CODLABORATORIO <= '" & txtNumSucursalHasta.Tag & "' "
            End If

        End If

    End Sub
    ''' <summary>
    ''' Returns False at the first failed check, after showing a message and focusing the field to
    ''' correct. It returns True only if every check passes. Each from/to pair is checked only when
    ''' both boxes have text. The comparison is between strings, so it is alphabetical: "9" against
    ''' "10" counts as from greater than to and is rejected.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.txtNumSucursalHasta.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox10.Focus()
                Return False
            End If
        End If

        ' Currency and exchange rate are both mandatory. They are checked after the ranges, so a
        ' range error is reported first.
        If TextBox19.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una moneda para el informe")
            Me.TextBox19.Focus()
            Return False
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una cotizacion")
            Me.TxtMoneda1.Focus()
            Return False
        End If

        ' Date order is checked only when both dates are set, and it compares the FechaDate values
        ' rather than the text.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' Fills TextBox19 (code in Tag, number in Text) and Label12 from the first row that
    ''' funcion.Predeterminado returns for the company. Any exception, including an empty result
    ''' where Rows(0) fails, is swallowed and skips DecimalMoneda and MonedaCotizacion. The Finally
    ''' block then warns if TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim dtCodMonedaPredeterminada As New DataTable
            dtCodMonedaPredeterminada = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD").Tables("Table")

            TextBox19.Tag = dtCodMonedaPredeterminada.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dtCodMonedaPredeterminada.Rows(0).Item("NUMMONEDA")
            Label12.Text = dtCodMonedaPredeterminada.Rows(0).Item("DESMONEDA")

            DecimalMoneda()
            MonedaCotizacion()

        Catch
        Finally
            If TextBox19.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Loads the COTIZACION1VENTA rate for the currency in TextBox19.Tag at the end date Fecha2, so
    ''' the currency must be set first. Errors are ignored, and the Finally block warns when the box
    ''' ends up empty or zero.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dtCodMonedaPredeterminada As New DataTable
            dtCodMonedaPredeterminada = funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dtCodMonedaPredeterminada.Rows(0).Item("COTIZACION1VENTA"))

        Catch ex As Exception

        Finally
            ' OrElse keeps empty text from reaching the comparison with the number 0, where
            ' converting "" would fail.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Sets two decimal counts independently. The rate box gets 0 or CANDECIMALESIMPORTE depending
    ''' on the company-wide flag from funcion.DecimalPrincipal. canDecimales gets 0 only when the
    ''' currency's DECIMALES column reads "0", and CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, Principal.EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If
    End Sub

    ''' <summary>
    ''' Each of the four loaders adds the same four criteria and sets Sorted, so every list shows
    ''' COMPROBANTE, FECHA, PRODUCTO, PROVEEDOR. The handlers call these loaders after Items.Clear
    ''' to reset a list.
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
    ''' Enforces filling the criteria in order. Choosing criterion 2 while criterion 1 is empty
    ''' reloads list 2, which drops the choice, and moves focus to criterion 1. Choosing the same
    ''' value as criterion 1 deselects it.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ComboBox1.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe empezar en el Criterio 1")
            Me.ComboBox2.Items.Clear()
            Me.cargarcombobox2()
            Me.ComboBox1.Focus()
        Else
            If Me.ComboBox2.Text = ComboBox1.Text Then
                Me.ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criterion 3 follows the same rule: it needs criterion 2 set and must differ from criteria 1
    ''' and 2.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ComboBox2.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe empezar por el Criterio 1, 2,...")
            Me.ComboBox3.Items.Clear()
            Me.cargarcombobox3()
            Me.ComboBox2.Focus()
        Else
            If Me.ComboBox3.Text = ComboBox1.Text Or Me.ComboBox3.Text = ComboBox2.Text Then
                Me.ComboBox3.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criterion 4 needs criterion 3 set and must differ from all three earlier criteria.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ComboBox3.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe empezar por el Criterio 1, 2,...")
            Me.ComboBox4.Items.Clear()
            Me.cargarcombobox4()
            Me.ComboBox3.Focus()
        Else
            If Me.ComboBox4.Text = ComboBox1.Text Or Me.ComboBox4.Text = ComboBox2.Text _
            Or Me.ComboBox4.Text = ComboBox3.Text Then
                Me.ComboBox4.SelectedIndex = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears criterion 1 without checking whether later criteria are still set, unlike
    ''' cmdLimpiar2.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Criterion 2 can be cleared only once criterion 3 is empty. Otherwise a message is shown and
    ''' focus moves to criterion 3 if it is enabled.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.ComboBox3.Text.Trim.Length = 0 Then
            Me.ComboBox2.SelectedIndex = -1
            Me.ComboBox2.Focus()
        Else
            Principal.Mensaje("Debe eliminar primero el Criterio 3")
            If Me.ComboBox3.Enabled = True Then
                Me.ComboBox3.Focus()
            End If
        End If
    End Sub

    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ComboBox3.SelectedIndex = -1
        Me.ComboBox3.Focus()
    End Sub
    Private Sub cmdLimpiar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ComboBox4.SelectedIndex = -1
        Me.ComboBox4.Focus()
    End Sub

    ''' <summary>
    ''' Maps each selected criterion to a column name and blanks any column an earlier criterion
    ''' already uses. It then appends to condiciones, without resetting it, an ORDER BY that always
    ''' starts with NUMSUCURSAL. Nothing is appended unless criterion 1 maps to a column. For
    ''' example, FECHA with CheckBox4 unchecked and PRODUCTO with CheckBox5 checked give " ORDER BY
    ''' NUMSUCURSAL,  FECHACOMPRA DESC, DESPRODUCTO ".
    ''' </summary>
    Public Sub ArmarOrden()
        Dim OrdenacionUno As String
        Dim OrdenacionDos As String
        Dim OrdenacionTres As String
        Dim OrdenacionCuatro As String
        ' An unselected combo has no SelectedItem, so no case matches and the variable stays
        ' Nothing. Trim of Nothing returns an empty string, so the checks below skip it.
        Select Case Me.ComboBox1.SelectedItem
            Case "FECHA" : OrdenacionUno = "FECHACOMPRA"
            Case "PROVEEDOR" : OrdenacionUno = "APELLIDO"
            Case "COMPROBANTE" : OrdenacionUno = "NUMTIPOCOMPRO"
            Case "PRODUCTO" : OrdenacionUno = "DESPRODUCTO"
        End Select
        Select Case Me.ComboBox2.SelectedItem
            Case "FECHA" : OrdenacionDos = "FECHACOMPRA"
            Case "PROVEEDOR" : OrdenacionDos = "APELLIDO"
            Case "COMPROBANTE" : OrdenacionDos = "NUMTIPOCOMPRO"
            Case "PRODUCTO" : OrdenacionDos = "DESPRODUCTO"
        End Select
        Select Case Me.ComboBox3.SelectedItem
            Case "FECHA" : OrdenacionTres = "FECHACOMPRA"
            Case "PROVEEDOR" : OrdenacionTres = "APELLIDO"
            Case "COMPROBANTE" : OrdenacionTres = "NUMTIPOCOMPRO"
            Case "PRODUCTO" : OrdenacionTres = "DESPRODUCTO"
        End Select
        Select Case Me.ComboBox4.SelectedItem
            Case "FECHA" : OrdenacionCuatro = "FECHACOMPRA"
            Case "PROVEEDOR" : OrdenacionCuatro = "APELLIDO"
            Case "COMPROBANTE" : OrdenacionCuatro = "NUMTIPOCOMPRO"
            Case "PRODUCTO" : OrdenacionCuatro = "DESPRODUCTO"
        End Select
        ' The cases here compare against variables, not constants: a criterion that maps to the
        ' same column as an earlier one becomes empty and is left out of the ORDER BY.
        Select Case OrdenacionDos
            Case OrdenacionUno : OrdenacionDos = ""
        End Select
        Select Case OrdenacionTres
            Case OrdenacionUno : OrdenacionTres = ""
            Case OrdenacionDos : OrdenacionTres = ""
        End Select
        Select Case OrdenacionCuatro
            Case OrdenacionUno : OrdenacionCuatro = ""
            Case OrdenacionDos : OrdenacionCuatro = ""
            Case OrdenacionTres : OrdenacionCuatro = ""
        End Select
        Dim valores As Boolean
        valores = False

        If Trim(OrdenacionUno).Length <> 0 Then
            condiciones &= " ORDER BY NUMSUCURSAL, "
            If (Trim(OrdenacionUno).Length <> 0) Then
                'ORDENACION ASCENDENTE Y DESCENDENTE
                condiciones = condiciones & " " & (OrdenacionUno) & ""
                ' Each column sorts descending unless its matching checkbox (CheckBox4 to
                ' CheckBox7 for criteria 1 to 4) is checked, which leaves the default ascending
                ' order.
                If CheckBox4.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If
            If (Trim(OrdenacionDos).Length <> 0) Then
                condiciones = condiciones & ", " & (OrdenacionDos) & " "
                If CheckBox5.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If
            If (Trim(OrdenacionTres).Length <> 0) Then
                condiciones = condiciones & ", " & (OrdenacionTres) & " "
                If CheckBox6.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If
            If (Trim(OrdenacionCuatro).Length <> 0) Then
                condiciones = condiciones & ", " & (OrdenacionCuatro) & " "
                If CheckBox7.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If
        End If


    End Sub

#End Region

End Class
End Namespace
