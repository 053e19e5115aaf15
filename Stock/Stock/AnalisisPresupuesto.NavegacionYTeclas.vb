' Loads one sales quote into the form and builds its detail grid, with keyboard focus handlers for
' the form's fields. Either loader fills the header controls through temporary data bindings on a
' descriptive dataset. It then sets currency precision, removes the bindings and calls
' CargarDetalle. CargarDetalle reads the detail rows and uses a fixed set of amount controls as
' scratch space for each line, computing values, costs, margin and a cost-variation flag before
' MakeDataSet stores the line. Because `Option Compare Text` is set, every string comparison in
' this file ignores case.
Option Compare Text

#Region " Explicación "
'-----------------------------------------------------------------------------------
' Esta formulario es el encargada de manejar totas las transacciones relacionadas 
' con los presupuestos, desde la creación, modificación y baja. También esta 
' incluido la autorización, noautorización y desautorización del presupuesto.
'-----------------------------------------------------------------------------------
#End Region

#Region " Imports "
Imports BD.Datos
Imports BD.Seguridad
Imports System.Data
Imports System.Data.SqlClient
Imports MetroFramework
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared

#End Region

Namespace stock
    Partial Public Class AnalisisPresupuesto
        Inherits System.Windows.Forms.Form

#Region " Funciones "

        ' Asigna los datasets(tablas virtuales) a los DataBinds del formulario
        Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

            ' Muestro los datos en los controles
            LimpiarDatabinds()
            ' The Text and Tag bindings added below target the same properties on every load, and
            ' WinForms rejects a second binding on a property that is already bound, so any
            ' earlier bindings must be gone before this point.
            LimpiarDatabindsMoneda()

            ' TextBox1 takes the quote code from the current row of dslocal, and the next query
            ' reads that text, so this binding has to be added first.
            TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

            ' The dataset from the previous quote is released here and then replaced by a freshly
            ' queried one.
            dsMoverAutorizacion.Dispose()
            dsMoverAutorizacion.Clear()

            ' `Val` turns empty or non-numeric text into 0, so a blank TextBox1 queries quote code
            ' 0.
            dsMoverAutorizacion = sentAnalisisPresupuesto.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), Principal.EmpCodigo)

            ' In these header bindings Text carries the number shown to the user and Tag carries
            ' the internal code; the rest of this file reads the Tag values, never the displayed
            ' numbers.
            TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
            TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
            Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMCLIENTE"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCLIENTE"))
            Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NOMBRECLIENTE"))
            TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMPRESUPUESTO"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAPRESUPUESTO"))
            ' Label7.Tag becomes the quote's currency code, which DecimalMoneda uses to choose
            ' decimals and CargarDetalle uses to decide whether a line's cost needs converting.
            Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
            Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))
            TxtMoneda4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
            ' TxtMoneda4.Tag holds the second exchange rate, and it is the multiplier applied to
            ' costs recorded in a currency other than the quote's.
            TxtMoneda4.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))
            Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODVENDEDOR"))
            Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESVENDEDOR"))
            TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
            TextBox10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
            TextBox14.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAAUTORIZACION"))

            TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALDESCUENTO"))
            TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALIVA"))
            TxtMoneda19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALEXENTA"))
            TxtMoneda18.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALGRAVADA"))
            TextBox9.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TIPOVENTA"))
            TextBox13.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
            TxtMoneda5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PORCENTAJEDESCUENTO"))

            ' This runs while the bindings are live, so Label7.Tag already holds the loaded
            ' currency when the decimal count is looked up.
            DecimalMoneda()

            ' Removing the bindings leaves the loaded values in the controls but detaches them
            ' from the dataset, so later edits and reformatting do not write back into it.
            LimpiarDatabinds()
            LimpiarDatabindsMoneda()

            'cargar los campos de moneda en un auxiliar
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            ' Each amount control reprocesses its own text through TextoSQL after DecimalMoneda
            ' has set its decimals, so the value is handled with the quote currency's precision.
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda9.TextoSQL(TxtMoneda9.Text)
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            TxtMoneda26.TextoSQL(TxtMoneda26.Text)
            ' TxtMonedaTmp is loaded from TxtMoneda26's text, not from its own.
            TxtMonedaTmp.TextoSQL(TxtMoneda26.Text)

            ' CargarDetalle reads the quote code from TextBox1 and leaves contadorCosto holding
            ' the number of lines whose cost changed.
            CargarDetalle()

            '''''''''''''''''''''''''''''''''''''''
            If contadorCosto <> 0 Then MsgBox("Este presupuesto sufrio variacion en los costos")

        End Sub

        ' Asigna los datasets(tablas virtuales) a los DataBinds del formulario
        Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Int64)

            ' Muestro los datos en los controles
            LimpiarDatabinds()
            ' This follows the same steps as AsignarDataBinds, but the key comes from the
            ' parameter, and TextBox1 is not rebound, so CargarDetalle later loads lines for
            ' whatever code TextBox1 already shows.
            LimpiarDatabindsMoneda()


            dsMoverAutorizacion.Dispose()
            dsMoverAutorizacion.Clear()

            'Consulta que devuelve el ajuste o descuento global
            Dim consulta As Decimal = sentFuncion.ExecuteScalar("SELECT ISNULL(CONSULTA,0)" & _
            "FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & parametro_busqueda & " ")


            ' The scalar read just above is the quote's CONSULTA value, with NULL turned into 0,
            ' and it is applied to the vendor label after the bindings are removed.
            dsMoverAutorizacion = sentAnalisisPresupuesto.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)

            TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
            TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
            Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMCLIENTE"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCLIENTE"))
            Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NOMBRECLIENTE"))
            TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMPRESUPUESTO"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAPRESUPUESTO"))
            Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
            Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))
            TxtMoneda4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
            TxtMoneda4.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))
            Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODVENDEDOR"))
            Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESVENDEDOR"))
            TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
            TextBox10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
            TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALDESCUENTO"))
            TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALIVA"))
            TxtMoneda19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALEXENTA"))
            TxtMoneda18.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALGRAVADA"))
            TextBox9.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TIPOVENTA"))
            TextBox13.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
            TxtMoneda5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PORCENTAJEDESCUENTO"))

            DecimalMoneda()

            LimpiarDatabinds()
            LimpiarDatabindsMoneda()

            'cargar los campos de moneda en un auxiliar
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda9.TextoSQL(TxtMoneda9.Text)
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            TxtMoneda26.TextoSQL(TxtMoneda26.Text)
            TxtMonedaTmp.TextoSQL(TxtMoneda26.Text)

            ' A standalone TxtMoneda is used only to format the consulta value with two decimals.
            Dim txtConsulta As New TxtMoneda.TxtMoneda
            txtConsulta.TxtMonedaDecimales = 2
            txtConsulta.TextoSQL(consulta)

            ' The text is converted to a number for the comparison; for a nonzero value such as 5,
            ' the vendor label becomes "5,00-" followed by the vendor name, depending on
            ' formatting. On zero, CONSULTADESC keeps whatever value it held before.
            If txtConsulta.Text <> 0 Then
                Label5.Text = txtConsulta.Text & "-" & Label5.Text
                CONSULTADESC = txtConsulta.Text
            End If

            CargarDetalle()

            '''''''''''''''''''''''''''''''''''''''
            If contadorCosto <> 0 Then MsgBox("Este presupuesto sufrio variacion en los costos")

        End Sub

        ''' <summary>
        ''' Clears the per-line scratch controls that CargarDetalle fills for each detail row, and
        ''' resets the variation counter and flag.
        ''' </summary>
        Private Sub limpiar_auxiliar()
            TextBox6.Text = ""
            TextBox6.Tag = ""
            TextBox7.Text = ""
            TxtMoneda7.Text = ""
            TxtMoneda6.Text = ""
            TxtMoneda8.Text = ""
            TxtMoneda13.Text = ""
            TxtMoneda15.Text = ""
            TxtMoneda14.Text = ""
            TxtMoneda16.Text = ""
            TxtMoneda17.Text = ""

            TxtMonedaTmp.Text = ""
            contadorCosto = 0
            banVar = ""
        End Sub

        ' Se cargar el detalle de las tareas a partir de la consulta sql
        Public Sub CargarDetalle()

            ' Clearing at the start resets contadorCosto to 0, so the count covers only this
            ' quote's lines.
            limpiar_auxiliar()

            ' A new DataSet on each call keeps lines from a previously shown quote out of
            ' myDataSet.
            myDataSet = New DataSet

            ' dr is a reader that stays open during the loop; the Finally block closes it even
            ' when a row throws.
            dr = sentAnalisisPresupuesto.drDetalle(TextBox1.Text, Principal.EmpCodigo)

            MakeTable()

            Try

                Do While dr.Read

                    ' `CStr` on a DBNull column throws, which ends the loop; the Finally block
                    ' still closes the reader and shows the lines added so far.
                    TextBox6.Text = CStr(dr("CODIGOBARRA"))
                    TextBox7.Text = CStr(dr("DESPRODUCTO"))
                    TxtMoneda8.TextoSQL(CStr(dr("CANTIDAD")))
                    ' The quantity is taken as TxtMoneda8 displays it, after its own rounding, and
                    ' it is converted back to a number in the multiplications below.
                    Dim cantidad = TxtMoneda8.Text

                    Dim preciobruto As Decimal = CDec(dr("PRECIOVENTABRUTO"))
                    ' Line value is unit price times quantity, rounded to the currency decimals;
                    ' for example, 10.5 × 3 = 31.5, which becomes 32 when canDecimales is 0.
                    Dim valorbruto = sentFuncion.Ajuste(preciobruto * cantidad, canDecimales)
                    TxtMoneda6.TextoSQL(CStr(valorbruto))

                    Dim precioneto As Decimal = CDec(dr("PRECIOVENTANETO"))
                    Dim valorneto = sentFuncion.Ajuste(precioneto * cantidad, canDecimales)
                    TxtMoneda7.TextoSQL(CStr(valorneto))

                    'Calculo los costos con las cotizaciones de las monedas
                    Dim costopp As Decimal = CDec(dr("CostoPP"))
                    Dim cos1, cos2, cos3 As Decimal

                    ' A cost recorded in the quote's currency is used as is; otherwise it is
                    ' multiplied by the rate, so CostoPP 2 at rate 3 gives 6.
                    If Label7.Tag = dr("CODMONEDA") Then
                        cos1 = costopp
                    Else
                        cos1 = costopp * TxtMoneda4.Tag
                    End If

                    ' The last cost is converted against the quote currency in the same way and
                    ' comes back already rounded.
                    cos2 = ConsultaCostoUltimo(CDec(dr("CostoUltimo")), CDec(dr("CODMONEDAPRESU")))

                    ' cos3 is built from the converted cos1, so it uses the currency rate applied
                    ' above.
                    cos3 = cos1 * cantidad

                    ' Both costs are compared after rounding. For example, cos1 of 10.004 becomes
                    ' 10.00, and against a cos2 of 10.20 it counts as a variation flagged "SI-"; a
                    ' higher cos1 gives "SI+".
                    If sentFuncion.Ajuste(cos1, canDecimales) <> cos2 Then
                        contadorCosto = contadorCosto + 1
                        If sentFuncion.Ajuste(cos1, canDecimales) > cos2 Then
                            banVar = "SI+"
                        Else
                            banVar = "SI-"
                        End If
                    Else
                        banVar = "NO"
                    End If

                    ' TxtMoneda15 holds the line's total cost, rounded to the currency decimals.
                    TxtMoneda15.TextoSQL(sentFuncion.Ajuste(cos3, canDecimales))

                    ' Lines with a positive iva put the gross value in TxtMoneda14 and zero in
                    ' TxtMoneda13; all other lines do the reverse. A NULL iva column makes this
                    ' comparison throw.
                    If dr("iva") > 0 Then
                        TxtMoneda13.Text = 0
                        TxtMoneda14.TextoSQL(valorbruto)
                    Else
                        TxtMoneda13.TextoSQL(valorbruto)
                        TxtMoneda14.Text = 0
                    End If

                    ' ivaitem is the net value minus total cost, not a tax amount; for example,
                    ' 120 − 80 = 40.
                    Dim ivaitem = valorneto - cos3

                    TxtMoneda16.Text = ivaitem
                    ' The value is assigned first and then passed through TextoSQL so it is shown
                    ' with the control's decimals.
                    TxtMoneda16.TextoSQL(TxtMoneda16.Text)

                    ' The margin is a percentage of the net value; for example, (120 - 80) * 100 /
                    ' 120 = 33.33, shown with 2 decimals. A line with zero net value shows 0.
                    If valorneto <> 0 Then
                        TxtMoneda17.TextoSQL((((valorneto - cos3) * 100) / valorneto))
                    Else
                        TxtMoneda17.TextoSQL(0)
                    End If

                    ' TextBox7.Tag keeps the line's own currency code for the row being stored.
                    TextBox7.Tag = dr("codmoneda")

                    ' Called once per detail row, after all of that line's scratch controls and
                    ' banVar have been set.
                    MakeDataSet()

                    ' limpiar_auxiliar resets contadorCosto, so the count is saved and restored
                    ' around it; without this, only the last line's variation would be counted.
                    Dim contadorTmp = contadorCosto
                    limpiar_auxiliar()
                    contadorCosto = contadorTmp

                Loop

            Finally

                ' The Finally block runs even when a row fails, so the reader is closed and the
                ' grid reflects the rows added before the failure. The original exception still
                ' propagates after this block.
                dr.Close()
                MakeDataStyle()
                Try
                    ' With rows present, the grid is bound and the cursor moves to the last row;
                    ' with none, styles and source are cleared so no stale lines stay visible.
                    If detAutorizacion.Rows.Count <> 0 Then
                        dgDetalle.DataSource = myDataSet.tables("detAutorizacion")
                        ' The last row index is Count − 1, so five lines select row 4, column 0.
                        Dim m_row As Integer = detAutorizacion.Rows.Count - 1
                        Dim m_cell As New DataGridCell(m_row, 0)
                        dgDetalle.CurrentCell = m_cell
                    Else
                        dgDetalle.TableStyles.Clear()
                        dgDetalle.DataSource = Nothing
                    End If
                Catch ex As Exception
                    ' Errors while setting up the grid are shown in a message box instead of
                    ' propagating.
                    MsgBox(ex.ToString)
                End Try
            End Try


        End Sub

        ' The line's last cost in the quote's currency (Label7.Tag), converted by the rate in
        ' TxtMoneda4.Tag when the line was costed in another, rounded as cos1 is.
        Private Function ConsultaCostoUltimo(ByVal costo As Decimal, ByVal moneda As Decimal) As Decimal
            ' For example, a cost of 4 at a rate of 2.5 becomes 10. Rounding here matches the
            ' rounding the caller applies to cos1, so the two are compared at the same precision.
            If Label7.Tag <> moneda Then costo = costo * TxtMoneda4.Tag
            Return sentFuncion.Ajuste(costo, canDecimales)
        End Function

#End Region

#Region " Botón Primero (|<) "

        ''' <summary>
        ''' Moves to the first quote. There is no Handles clause, so this runs only when attached
        ''' elsewhere; the three navigation handlers below work the same way.
        ''' </summary>
        Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Primero()
        End Sub

#End Region

#Region " Botón Anterior (<) "
        Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Anterior()
        End Sub

#End Region

#Region " Botón Siguiente (>) "
        Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Siguiente()
        End Sub

#End Region

#Region " Botón Último (>|) "
        Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Call Ultimo()
        End Sub

#End Region

#Region " Solo Números "
        Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
            Dim KeyAscii As Int16 = Asc(e.KeyChar)
        End Sub
        Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        End Sub
        Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
            Dim KeyAscii As Int16 = Asc(e.KeyChar)
            ' Enter (ASCII 13) moves focus to the date field; a null character is marked handled
            ' so it never reaches the box.
            If KeyAscii = 13 Then TextBox5.Focus()
            If KeyAscii = 0 Then e.Handled = True
        End Sub
        Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
            Dim KeyAscii As Int16 = Asc(e.KeyChar)
            ' Enter moves from the date field to TextBox6.
            If KeyAscii = 13 Then TextBox6.Focus()
            If KeyAscii = 0 Then e.Handled = True
        End Sub

        Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim KeyAscii As Int16 = Asc(e.KeyChar)
        End Sub


        Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim ascii As Int16 = Asc(e.KeyChar)
            ' Enter moves from TextBox10 to TxtMoneda3, matching the Down-arrow order below.
            If ascii = 13 Then TxtMoneda3.Focus()
            If ascii = 0 Then e.Handled = True
        End Sub
        ''' <summary>
        ''' The arrow keys walk the chain TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5
        ''' and TxtMoneda6, then back to TextBox9.
        ''' </summary>
        Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox9.Focus()
                Case Keys.Down
                    TxtMoneda3.Focus()
            End Select
        End Sub
        Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim ascii As Int16 = Asc(e.KeyChar)
            ' Enter moves from the rate field to TxtMoneda5.
            If ascii = 13 Then TxtMoneda5.Focus()
            If ascii = 0 Then e.Handled = True
        End Sub
        Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda3.Focus()
                Case Keys.Down
                    TxtMoneda5.Focus()
            End Select
        End Sub
        Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim ascii As Int16 = Asc(e.KeyChar)
            ' Enter moves from TxtMoneda5 to TxtMoneda6.
            If ascii = 13 Then TxtMoneda6.Focus()
            If ascii = 0 Then e.Handled = True
        End Sub

        Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda5.Focus()
                Case Keys.Down
                    TextBox9.Focus()
            End Select
        End Sub


        Sub DecimalMoneda() 'ok
            ' The DECIMALES column is read for the currency in Label7.Tag, so Label7.Tag must hold
            ' the loaded currency before this call.
            decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Label7.Tag, Principal.EmpCodigo, True)

            ' A currency with 0 decimals makes every amount whole; any other value uses the
            ' company-wide amount decimals, not the currency's own count. canDecimales also drives
            ' rounding in CargarDetalle, so this must run before it.
            If decimales = 0 Then canDecimales = 0 Else canDecimales = Principal.CANDECIMALESIMPORTE

            TxtMoneda1.TxtMonedaDecimales = canDecimales
            TxtMoneda2.TxtMonedaDecimales = canDecimales
            ' TxtMoneda3 and TxtMoneda17 are fixed at 2 decimals whatever the currency, and
            ' TxtMoneda17 shows the margin percentage. TxtMoneda26 uses the quantity decimals.
            TxtMoneda3.TxtMonedaDecimales = 2
            TxtMoneda4.TxtMonedaDecimales = canDecimales
            TxtMoneda5.TxtMonedaDecimales = canDecimales
            TxtMoneda6.TxtMonedaDecimales = canDecimales
            TxtMoneda7.TxtMonedaDecimales = canDecimales
            TxtMoneda9.TxtMonedaDecimales = canDecimales
            TxtMoneda10.TxtMonedaDecimales = canDecimales
            TxtMoneda11.TxtMonedaDecimales = canDecimales
            TxtMoneda12.TxtMonedaDecimales = canDecimales
            TxtMoneda13.TxtMonedaDecimales = canDecimales
            TxtMoneda14.TxtMonedaDecimales = canDecimales
            TxtMoneda15.TxtMonedaDecimales = canDecimales
            TxtMoneda16.TxtMonedaDecimales = canDecimales
            TxtMoneda17.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = canDecimales
            TxtMoneda19.TxtMonedaDecimales = canDecimales
            TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
            txtPrecio.TxtMonedaDecimales = canDecimales
        End Sub  ' OK REVISADO 18/01/08'

        Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim ascii As Int16 = Asc(e.KeyChar)
            ' Enter moves from TxtMoneda10 to TxtMoneda11.
            If ascii = 13 Then TxtMoneda11.Focus()
            If ascii = 0 Then e.Handled = True
        End Sub


        ''' <summary>
        ''' Up keeps focus on TextBox2, so it is the top of the header chain; Down continues to
        ''' TextBox3.
        ''' </summary>
        Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox2.Focus()
                Case Keys.Down
                    TextBox3.Focus()
            End Select
        End Sub
        ''' <summary>
        ''' The header arrow chain runs TextBox2, TextBox3, TextBox4 and TextBox5.
        ''' </summary>
        Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox2.Focus()
                Case Keys.Down
                    TextBox4.Focus()
            End Select
        End Sub
        Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox3.Focus()
                Case Keys.Down
                    TextBox5.Focus()
            End Select
        End Sub

        ''' <summary>
        ''' An empty date fails both checks, so the user sees both messages. A valid date is
        ''' rewritten in the standard date text the conversion produces.
        ''' </summary>
        Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
            'Funcion validar la fecha'
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) = True Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End Sub

        ''' <summary>
        ''' TextBox6 links the header chain to the amounts: Up returns to the date field, and Down
        ''' goes to TxtMoneda1.
        ''' </summary>
        Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox5.Focus()

                Case Keys.Down
                    TxtMoneda1.Focus()

            End Select

        End Sub
#End Region

    End Class
End Namespace
