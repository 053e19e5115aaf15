' Lets the user bound a purchase cost report by ranges over several coded fields, a purchase date
' range and a payment mode, then builds and shows the matching report. ArmarCondicion turns the
' filled boxes into an SQL fragment stored in the shared field condiciones. infResumenIVA reads
' that field without rebuilding it, so ArmarCondicion has to run first for the current filters to
' apply. Per-box key handlers limit typed characters, move focus with Enter and the arrow keys,
' and open a lookup on '*'. Validated handlers check typed codes and fill the description labels
' that infResumenIVA later passes to the report methods, while f1/f2 route a calendar pick to one
' of the two date boxes.
Imports Stock.Reportes


Namespace Stock
Partial Public Class RangoCompraCuentaCosto
    Inherits Form

    ''' <summary>
    ''' Each filter pair gives one of three results: both bounds filled adds a &gt;= and a &lt;=
    ''' test, one bound adds only that test, neither adds nothing. Every fragment begins with AND so
    ''' it can be appended after an existing WHERE condition, and single quotes in values are
    ''' doubled so input stays inside its SQL literal.
    ''' </summary>
    Sub ArmarCondicion()
        Dim cond As String
        cond = ""
        ' For S.NUMSUCURSAL, TextBox2 is the lower bound and TextBox1 the upper; e.g. TextBox2 "3"
        ' and TextBox1 "7" give " AND S.NUMSUCURSAL >= '3' AND S.NUMSUCURSAL <= '7' ".
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            cond = cond & " AND S.NUMSUCURSAL >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox2.Text.Trim.Length <> 0 And TextBox1.Text.Trim.Length = 0 Then
            cond = cond & " AND S.NUMSUCURSAL >= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox1.Text.Trim.Length <> 0 Then
            cond = cond & " AND S.NUMSUCURSAL <= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If

        ' Here the order is the other way round: TextBox16 is the lower bound and TextBox17 the
        ' upper for D.NUMSUCURSAL.
        If TextBox16.Text.Trim.Length <> 0 And TextBox17.Text.Trim.Length <> 0 Then
            cond = cond & " AND D.NUMSUCURSAL >= '" & TextBox16.Text.Trim.Replace("'", "''") & "' AND D.NUMSUCURSAL <= '" & TextBox17.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox16.Text.Trim.Length <> 0 And TextBox17.Text.Trim.Length = 0 Then
            cond = cond & " AND D.NUMSUCURSAL >= '" & TextBox16.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox16.Text.Trim.Length = 0 And TextBox17.Text.Trim.Length <> 0 Then
            cond = cond & " AND D.NUMSUCURSAL <= '" & TextBox17.Text.Trim.Replace("'", "''") & "' "
        End If

        ' TextBox9 is the lower bound and TextBox8 the upper for CC.NUMCENTRO, matching the codes
        ' the lookup and Validated handlers below put in those boxes.
        If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length <> 0 Then
            cond = cond & " AND CC.NUMCENTRO >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' AND CC.NUMCENTRO <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            cond = cond & " AND CC.NUMCENTRO >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            cond = cond & " AND CC.NUMCENTRO <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If
        ' TextBox14 is the lower bound and TextBox15 the upper for R.NUMTIPORUBRO.
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            cond = cond & " AND R.NUMTIPORUBRO >= '" & TextBox14.Text.Trim.Replace("'", "''") & "' AND R.NUMTIPORUBRO <= '" & TextBox15.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length = 0 Then
            cond = cond & " AND R.NUMTIPORUBRO >= '" & TextBox14.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox14.Text.Trim.Length = 0 And TextBox15.Text.Trim.Length <> 0 Then
            cond = cond & " AND R.NUMTIPORUBRO <= '" & TextBox15.Text.Trim.Replace("'", "''") & "' "
        End If
        ' FechaCadena set to an empty string means that end of the date range is open. BETWEEN
        ' includes both end dates, and each string is cast to DATETIME on the server, so it has to
        ' be in a format the server can parse.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            cond = cond & " AND C.FECHACOMPRA BETWEEN CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            cond = cond & " AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            cond = cond & " AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        ' TextBox3 is the lower bound and TextBox4 the upper for PR.NUMPROVEEDOR.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            cond = cond & " AND PR.NUMPROVEEDOR >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND PR.NUMPROVEEDOR <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            cond = cond & " AND PR.NUMPROVEEDOR >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            cond = cond & " AND PR.NUMPROVEEDOR <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        ' TextBox12 is the lower bound and TextBox13 the upper for M.NUMMONEDA.
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            cond = cond & " AND M.NUMMONEDA >= '" & TextBox12.Text.Trim.Replace("'", "''") & "' AND M.NUMMONEDA <= '" & TextBox13.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            cond = cond & " AND M.NUMMONEDA >= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            cond = cond & " AND M.NUMMONEDA <= '" & TextBox13.Text.Trim.Replace("'", "''") & "' "
        End If
        ' TextBox11 is the lower bound and TextBox10 the upper for TC.NUMTIPOCOMPRO. The
        ' single-bound cases below are listed in the opposite order, but each still writes its own
        ' box as the correct bound.
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            cond = cond & " AND TC.NUMTIPOCOMPRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND TC.NUMTIPOCOMPRO <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox10.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length = 0 Then
            cond = cond & " AND TC.NUMTIPOCOMPRO <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox10.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length <> 0 Then
            cond = cond & " AND TC.NUMTIPOCOMPRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "
        End If
        ' Account bounds come from the Cuenta property of TxtConta1 (lower) and TxtConta2 (upper)
        ' and are used without trimming.
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta <> "" Then
            cond = cond & "AND PL.NUMPLANCUENTA >= '" & TxtConta1.Cuenta.Replace("'", "''") & "' AND PL.NUMPLANCUENTA <= '" & TxtConta2.Cuenta.Replace("'", "''") & "' "
        End If
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta = "" Then
            cond = cond & "AND PL.NUMPLANCUENTA >= '" & TxtConta1.Cuenta.Replace("'", "''") & "'"
        End If
        If TxtConta1.Cuenta = "" And TxtConta2.Cuenta <> "" Then
            cond = cond & "AND PL.NUMPLANCUENTA <= '" & TxtConta2.Cuenta.Replace("'", "''") & "' "
        End If

        ' Barcodes use Text without Trim, so a box holding only spaces still counts as a bound and
        ' is compared exactly as typed.
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            cond = cond & "AND P.CODIGOBARRA >= '" & TextBox5.Text.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            cond = cond & "AND P.CODIGOBARRA >= '" & TextBox5.Text.Replace("'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            cond = cond & "AND P.CODIGOBARRA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If

        ' FlatRadioButton1 means no payment-mode filter. A NULL MODALIDADPAGO counts as 0 (cash).
        If Not FlatRadioButton1.Checked Then
            ' ISNULL puts rows with no MODALIDADPAGO into the 0 case. If none of the three buttons
            ' is checked, no payment condition is added.
            If FlatRadioButton2.Checked Then
                cond = cond + " AND ISNULL(C.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked Then
                cond = cond + " AND ISNULL(C.MODALIDADPAGO, 0) = 1"
            End If
        End If

        ' The field is replaced, not appended to, on every call, so earlier filters never build
        ' up.
        condiciones = cond
    End Sub
    ''' <summary>
    ''' Maps the radio buttons to two integer flags, picks a report class and data method from the
    ''' period buttons and CheckBox1, and feeds both with the label texts and condiciones. The
    ''' branches for FlatRadioButton4/5 require 8 and 9 to be unchecked, so the annual buttons win;
    ''' if 8 and 9 are both checked, 8 wins because it is tested first. If no branch matches,
    ''' reporte is not reassigned and the viewer gets whatever the field already held.
    ''' </summary>
    Sub infResumenIVA()
        Dim var As Integer
        Ver = New VerInformes()

        ' var follows the same buttons as the payment condition in ArmarCondicion: 0 no filter, 1
        ' for FlatRadioButton2, 2 for FlatRadioButton3. With none checked it keeps the Integer
        ' default of 0.
        If FlatRadioButton1.Checked Then
            var = 0
        ElseIf FlatRadioButton2.Checked Then
            var = 1
        ElseIf FlatRadioButton3.Checked Then
            var = 2
        End If

        Dim val As Integer
        ' val is 0 only when FlatRadioButton6 is checked and 1 in every other case.
        If FlatRadioButton6.Checked Then
            val = 0
        Else
            val = 1
        End If

        ' CheckBox1 switches between the plain and the Import report classes and data methods; the
        ' other arguments are the same in all four daily/monthly branches.
        If FlatRadioButton4.Checked And Not FlatRadioButton8.Checked And Not FlatRadioButton9.Checked And CheckBox1.Checked = False Then
            reporte = New infComprasDiarioCostos
            ' The daily and monthly reports take the decimal count from canDecimales, while the
            ' annual reports below pass a fixed 2.
            reporte.SetDataSource(informe.infResumenComprasDiarioCosto(Label6.Text, Label5.Text, Label7.Text, Label17.Text, Label32.Text, _
                                                                      Label30.Text, Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, _
                                                                      TextBox7.Tag, TextBox7.Text, Label15.Text, TxtMoneda1.Text, _
                                                                      canDecimales, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))

        ElseIf FlatRadioButton4.Checked And Not FlatRadioButton8.Checked And Not FlatRadioButton9.Checked And CheckBox1.Checked = True Then
            reporte = New infComprasDiarioImportCosto
            reporte.SetDataSource(informe.infResumenComprasDiarioImportCosto(Label6.Text, Label5.Text, Label7.Text, Label17.Text, Label32.Text, _
                                                                      Label30.Text, Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, _
                                                                      TextBox7.Tag, TextBox7.Text, Label15.Text, TxtMoneda1.Text, _
                                                                      canDecimales, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))

        ElseIf FlatRadioButton5.Checked And Not FlatRadioButton8.Checked And Not FlatRadioButton9.Checked And CheckBox1.Checked = False Then
            reporte = New infComprasMensualCosto
            reporte.SetDataSource(informe.infResumenComprasMensualCosto(Label6.Text, Label5.Text, Label7.Text, Label17.Text, Label32.Text, _
                                                                      Label30.Text, Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, _
                                                                      TextBox7.Tag, TextBox7.Text, Label15.Text, TxtMoneda1.Text, _
                                                                      canDecimales, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))

        ElseIf FlatRadioButton5.Checked And Not FlatRadioButton8.Checked And Not FlatRadioButton9.Checked And CheckBox1.Checked = True Then
            reporte = New infComprasMensualImportCosto
            reporte.SetDataSource(informe.infResumenComprasMensualImportCosto(Label6.Text, Label5.Text, Label7.Text, Label17.Text, Label32.Text, _
                                                                      Label30.Text, Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, _
                                                                      TextBox7.Tag, TextBox7.Text, Label15.Text, TxtMoneda1.Text, _
                                                                      canDecimales, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))


        ElseIf FlatRadioButton8.Checked Then
            ' The annual detailed report uses one report class for both CheckBox1 states; only the
            ' method that fills its data source changes.
            reporte = New infComprasAnualDetalladoCosto
            If CheckBox1.Checked = False Then
                reporte.SetDataSource(informe.infCompraDetalleAnualCosto(Label6.Text, Label5.Text, Label7.Text, Label17.Text, _
                                                                  Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, TextBox7.Tag, TextBox7.Text, _
                                                                  Label15.Text, TxtMoneda1.Text, 2, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))
            Else
                reporte.SetDataSource(informe.infCompraDetalleAnualCostoImport(Label6.Text, Label5.Text, Label7.Text, Label17.Text, _
                                                                  Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, TextBox7.Tag, TextBox7.Text, _
                                                                  Label15.Text, TxtMoneda1.Text, 2, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))

            End If

        ElseIf FlatRadioButton9.Checked Then
            ' The annual summary works the same way: one report class, with CheckBox1 choosing
            ' between the plain and the Import data method.
            reporte = New infComprasAnualResumenCosto
            If CheckBox1.Checked = False Then
                reporte.SetDataSource(informe.infCompraResumenAnualCosto(Label6.Text, Label5.Text, Label7.Text, Label17.Text, _
                                                      Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, TextBox7.Tag, TextBox7.Text, _
                                                      Label15.Text, TxtMoneda1.Text, 2, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))
            Else
                reporte.SetDataSource(informe.infCompraResumenAnualCostoImport(Label6.Text, Label5.Text, Label7.Text, Label17.Text, _
                                                      Fecha1.Text, Fecha2.Text, Label21.Text, Label23.Text, TextBox7.Tag, TextBox7.Text, _
                                                      Label15.Text, TxtMoneda1.Text, 2, condiciones, Label24.Text, Label19.Text, var, val, Label8.Text, Label28.Text, Label10.Text, Label18.Text, Label40.Text, Label41.Text))

            End If
        End If
        ' A new VerInformes is created on each call, and Show opens it without blocking, so
        ' several reports can be open at once while this form stays usable.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' anualdetallado, not Checked, decides the outcome: a click when the flag is 0 checks the
    ''' button, and the next click clears it. The flag only changes here.
    ''' </summary>
    Private Sub FlatRadioButton8_Click(sender As Object, e As EventArgs) Handles FlatRadioButton8.Click
        If anualdetallado = 0 Then
            anualdetallado = 1
            FlatRadioButton8.Checked = True
        Else
            anualdetallado = 0
            FlatRadioButton8.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same toggle for FlatRadioButton9, tracked by anualresumen.
    ''' </summary>
    Private Sub FlatRadioButton9_Click(sender As Object, e As EventArgs) Handles FlatRadioButton9.Click
        If anualresumen = 0 Then
            anualresumen = 1
            FlatRadioButton9.Checked = True
        Else
            anualresumen = 0
            FlatRadioButton9.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared calendar beside the second date box. Setting f2 and clearing f1 makes
    ''' DateSelected write the pick into Fecha2.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        MonthCalendar1.Visible = True
        MonthCalendar1.Location = New Point(304, 88)
        f1 = 0
        f2 = 1
        MonthCalendar1.Focus()
    End Sub

    ''' <summary>
    ''' Opens the calendar at the first date box's height and sets f1, so the pick goes to Fecha1.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        MonthCalendar1.Visible = True
        MonthCalendar1.Location = New Point(304, 64)
        f1 = 1
        f2 = 0
        MonthCalendar1.Focus()
    End Sub

    ''' <summary>
    ''' Both picture boxes set exactly one of f1/f2, so only one date box is filled per pick. The
    ''' flag is reset after use so a later pick cannot fill the same box by mistake. CDate's result
    ''' is turned back into text in the current culture's date format.
    ''' </summary>
    Private Sub MonthCalendar1_DateSelected(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        Dim Fec As Object
        Fec = MonthCalendar1.SelectionStart
        ' After the first date is filled, focus moves to Fecha2 so the range can be completed in
        ' order.
        If f1 = 1 Then
            Fecha1.Text = CDate(Fec)
            MonthCalendar1.Visible = False
            f1 = 0
            Fecha2.Focus()
        End If
        ' After the second date, focus moves on to TextBox11, the lower voucher-type bound.
        If f2 = 1 Then
            Fecha2.Text = CDate(Fec)
            MonthCalendar1.Visible = False
            f2 = 0
            TextBox11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Key codes 38 and 40 are the Up and Down arrows; they move focus to TextBox6 above and
    ''' TextBox9 below.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox6.Focus()
            Case 40
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Only characters in the permitted list get through; anything else is reduced to 0 and
    ''' swallowed through e.Handled. Enter moves on to TextBox9. '*' opens the cost-centre lookup,
    ''' and the box, its Tag and Label32 are filled from the key it returns.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim permitidos As Object
        ' Chr(08) is Backspace and Chr(13) is Enter; both, plus space and '*', are listed so
        ' editing, moving on and the lookup trigger still work.
        permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(08) & Chr(13) & " *"
        ' InStr returns 0 when the character is not in the list.
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        ' 42 is '*'. After the lookup it is set to 0 so the asterisk itself is never typed into
        ' the box.
        If KeyAscii = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' A returned key of 0 clears the box, its Tag and its label. Otherwise the Tag keeps
            ' the CODCENTRO key, the box shows NUMCENTRO and Label32 shows DESCENTRO.
            If Campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
                Label32.Text = ""
            Else
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Campo_clave_tablas, EmpCodigo)
                Label32.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        ' Setting Handled stops both rejected characters and the consumed '*' from reaching the
        ' text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up arrow returns to TextBox8 and Down arrow moves to TextBox14.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox8.Focus()
            Case 40
                TextBox14.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Same filter and lookup as TextBox8, with Enter going to TextBox14 and the description shown
    ''' in Label30.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim permitidos As Object
        permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(08) & Chr(13) & " *"
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then
                TextBox9.Tag = 0
                TextBox9.Text = ""
                Label30.Text = ""
            Else
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Campo_clave_tablas, EmpCodigo)
                Label30.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A typed code is checked against NUMCENTRO in CENTROCOSTO. If it is unknown, a message is
    ''' shown and the box is cleared so it drops out of the filter; if it is known, Label32 gets the
    ''' right-trimmed description. The Tag is only set by the '*' lookup, not here.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox8.Text, EmpCodigo) = False Then
                Label32.Text = ""
                Mensaje("Centro de costo no esta definido")
                TextBox8.Text = ""
            Else
                Label32.Text = funcion.Descripcion_Tabla("RTRIM(DESCENTRO)", "CENTROCOSTO", "NUMCENTRO", TextBox8.Text, EmpCodigo)
            End If
        Else
            Label32.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check for TextBox9, keeping Label30 in step with the upper cost-centre code.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox9.Text, EmpCodigo) = False Then
                Label30.Text = ""
                Mensaje("Centro de costo no esta definido")
                TextBox9.Text = ""
            Else
                Label30.Text = funcion.Descripcion_Tabla("RTRIM(DESCENTRO)", "CENTROCOSTO", "NUMCENTRO", TextBox9.Text, EmpCodigo)
            End If
        Else
            Label30.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Up arrow returns to TextBox9 and Down arrow moves to TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                TextBox15.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same whitelist and '*' handling as the cost-centre boxes, but the lookup runs on TIPORUBRO,
    ''' with the NUMTIPORUBRO code going to the box and DESTIPORUBRO to Label36.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim permitidos As Object
        permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(08) & Chr(13) & " *"
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPORUBRO", "DESTIPORUBRO", "CODTIPORUBRO", "NUMTIPORUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then
                TextBox14.Tag = 0
                TextBox14.Text = ""
                Label36.Text = ""
            Else
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = funcion.Descripcion_Tabla("NUMTIPORUBRO", "TIPORUBRO", "CODTIPORUBRO", Campo_clave_tablas, EmpCodigo)
                Label36.Text = funcion.Descripcion_Tabla("DESTIPORUBRO", "TIPORUBRO", "CODTIPORUBRO", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks a typed code against NUMTIPORUBRO in TIPORUBRO. If it is unknown, a message is shown
    ''' and the box is cleared; otherwise Label36 gets the right-trimmed description.
    ''' </summary>
    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated
        If TextBox14.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODTIPORUBRO", "TIPORUBRO", "NUMTIPORUBRO", TextBox14.Text, EmpCodigo) = False Then
                Label36.Text = ""
                Mensaje("Rubro no esta definido")
                TextBox14.Text = ""
            Else
                Label36.Text = funcion.Descripcion_Tabla("RTRIM(DESTIPORUBRO)", "TIPORUBRO", "NUMTIPORUBRO", TextBox14.Text, EmpCodigo)
            End If
        Else
            Label36.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Up arrow returns to TextBox14 and Down arrow moves to TextBox7.
    ''' </summary>
    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox14.Focus()
            Case 40
                TextBox7.Focus()
        End Select
    End Sub
End Class
End Namespace
