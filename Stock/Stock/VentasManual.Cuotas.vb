' Handles the instalment plan of a manual sale and the keyboard flow and checks of the form's
' header fields. GeneraCuotas splits the invoice total in TxtMoneda12 into NumericUpDown1
' instalments, starting at the due date in TextBox22 and spaced TextBox26 days apart. For each
' instalment it fills TxtMoneda16, TxtMoneda13 and TextBox25 before calling MakeDataSetCobranza,
' then corrects any rounding difference in the detCobranza rows. cuotas opens Panel1 and disables
' the other panels, and btAceptar or btCancelar close it again; CargarFormaPago ends at 3 when the
' panel closes and at 2 when a check fails. Clicking a grid row loads that instalment back into
' the edit fields through Linea_2 and EstadoDetalle2.
Imports System.Data.SqlClient
Imports Funcion.cFunciones
Namespace Stock
Partial Public Class VentasManual
    Inherits Form

    ''' <summary>
    ''' Needs an amount in TxtMoneda13 and a due date in TextBox25 first. It then calls
    ''' MakeDataSetCobranza with those fields, restyles and rebinds the grid, and recomputes the
    ''' totals. The Function has no return statement, so its result is Nothing.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        Else
            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                TextBox25.Focus()

            Else


                MakeDataSetCobranza()
                MakeDataStyleCobranza()
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                MakeTotalesCobranza()

            End If
        End If
    End Function
    ''' <summary>
    ''' Builds a whole new instalment plan from the total, the count, the first due date and the
    ''' interval in days, and leaves the plan's sum in TxtMoneda14 for btAceptar to compare. Every
    ''' run starts from a fresh DataSet, so any earlier plan is dropped.
    ''' </summary>
    Private Function GeneraCuotas()
        Dim myImporte, myCantidad2, Importetotal2, SumImporte2 As Decimal
        Dim i2, cuentac As Integer
        Dim FechaSuma2 As Date
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()
        cuentac = CInt(NumericUpDown1.Value)
        ' CType and CDec throw on text that is not a date or a number. TextBox22_Validated only
        ' calls this method after IsDate succeeds, but TextBox26 is not checked here.
        FechaSuma2 = CType(TextBox22.Text, Date)
        Linea_2 = 0
        EstadoDetalle2 = 0
        frecuencia = CDec(TextBox26.Text)

        ' A count of 0 still means one payment. The loop 0 To 0 runs once, with instalment number
        ' 0 and the full total. cuentacuota is then stored as 1, which cuotas maps back to a count
        ' of 0.
        If cuentac = 0 Then


            myCantidad2 = CDec(TxtMoneda12.Text)

            myImporte = myCantidad2

            For i2 = 0 To cuentac
                TxtMoneda16.Text = CStr(i2)

                TxtMoneda13.Text = CStr(myImporte)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(FechaSuma2)
                FechaSuma2 = FechaSuma2.AddDays(CDbl(frecuencia))

                Importetotal2 += myImporte
                MakeDataSetCobranza()
                Limpiardetallepago()

            Next
            cuentacuota = 1
        Else


            myCantidad2 = CDec(TxtMoneda12.Text)

            myImporte = myCantidad2
            ' Each share is rounded to canDecimales places. With a total of 100, a count of 3 and
            ' 2 decimals, each row gets 33.33, so the rows add up to 99.99.
            myImporte = Math.Round(Decimal.Divide(myImporte, cuentac), canDecimales)

            For i2 = 1 To cuentac

                TxtMoneda16.Text = CStr(i2)

                TxtMoneda13.Text = CStr(myImporte)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(FechaSuma2)
                FechaSuma2 = FechaSuma2.AddDays(CDbl(frecuencia))

                Importetotal2 += myImporte
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = cuentac


        End If
        ' The total is corrected only when the rounded shares do not add up to the invoice total.
        ' With a count of 0 the single row equals the total, so this block is skipped and the
        ' index cuentac - 1 is never evaluated as -1.
        If Importetotal2 > 0 Then
            SumImporte2 = CDec(TxtMoneda12.Text)
            If Importetotal2 <> SumImporte2 Then
                ' Over-total case: the difference is subtracted from the last row. With 200 split
                ' 3 ways at 0 decimals, each share is 67 and the sum is 201, so the last row
                ' becomes 66.
                If Importetotal2 > SumImporte2 Then
                    myCantidad2 = CDec(detCobranza.Rows(cuentac - 1)("Importe"))
                    TxtMoneda13.Text = CStr(myCantidad2 - (Importetotal2 - SumImporte2))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(cuentac - 1)("Importe") = TxtMoneda13.Text
                Else
                    ' Under-total case: the last row's amount plus the shortfall is written into
                    ' the first row. Since all rows hold the same share, 99.99 out of 100 makes
                    ' the first row 33.34.
                    myCantidad2 = CDec(detCobranza.Rows(cuentac - 1)("Importe"))
                    TxtMoneda13.Text = CStr(myCantidad2 + (SumImporte2 - Importetotal2))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                ' Assigning Nothing to a Decimal sets it to 0. The sum is then rebuilt from the
                ' stored rows, so TxtMoneda14 shows the corrected figures and not the
                ' pre-adjustment sum.
                Importetotal2 = Nothing
                For i2 = 1 To cuentac
                    myCantidad2 = CDec(detCobranza.Rows(i2 - 1)("Importe"))

                    Importetotal2 += myCantidad2
                Next
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        TxtMoneda14.Text = CStr(Importetotal2)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter marks textfocus2 with "linea" and moves focus to it. The KeyAscii = 0 test that
        ' follows only suppresses a null character, because nothing here sets the code to 0.
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            btAceptar.Focus()


        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        ' Only digits, Enter and Backspace pass. Any other key is turned into code 0, and the
        ' check at the end then marks the event handled so it is dropped.
        Const cad As Object = "0123456789" & vbCr & vbBack
        If InStr(cad, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        Else
            If KeyAscii = 13 Then
                ' Enter on the count goes to the interval field, TextBox26, which GeneraCuotas
                ' reads as a number of days.
                TextBox26.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        Dim dg As DataGrid
        Dim hti As DataGrid.HitTestInfo
        Try
            dg = CType(sender, DataGrid)
            ' Column 0 of the clicked row is taken as the instalment's line number. A click off
            ' any row makes Item throw, and the empty Catch ignores it, so nothing is loaded.
            hti = dg.HitTest(e.X, e.Y)
            Linea_2 = CInt(DgCuotas.Item(hti.Row, 0))
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CargarLinea2()

        ' Linea_2 is 1-based, so row Linea_2 - 1 is read. This relies on column 0 holding the
        ' row's position plus one. EstadoDetalle2 = 2 marks an existing line as being edited;
        ' GeneraCuotas and btCancelar reset it to 0.
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        ' An empty plan sets the state to 2, but the sum check below still runs and may show its
        ' own message.
        Dim cant As Integer = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        ' TxtMoneda14 is the text written by GeneraCuotas or MakeTotalesCobranza. CDec throws if
        ' it or TxtMoneda12 is not numeric.
        Dim ImporteCobra = CDec(TxtMoneda14.Text)
        Dim TotalFactura = CDec(TxtMoneda12.Text)
        ' Each click starts from 3, and either failed check sets CargarFormaPago to 2. The panel
        ' closes only when it is 3.
        If ImporteCobra <> TotalFactura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        If CargarFormaPago = 3 Then

            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If

    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        ' Cancel always closes the panel and re-enables the others. Only in new-record mode
        ' ("&Grabar") is the plan discarded.
        CargarFormaPago = 3
        Panel1.Visible = False

        HabilitarPaneles()
        If Me.cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            ' A DataSet created with just a name has no tables, so Tables("detCobranza") returns
            ' Nothing and the grid is left unbound.
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")

        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        cuotas()

    End Sub
    Private Sub cuotas()
        ' Runs only while the instalment option is checked.
        If RadioButton2.Checked = True Then

            If ControlLimite = 1 Then
                Dim TotalLimite As Decimal = 0
                Dim TotalFactura, Total1 As Decimal
                Dim SaldoActual As Decimal
                SaldoActual = totalsaldo


                Total1 = CDec(TxtMoneda1.Text)
                TotalFactura = CDec(TxtMoneda12.Text)
                ' The projected balance is the current balance plus the invoice total times the
                ' exchange rate in TxtMoneda1. For example, 500 + 100 × 2 = 700 goes above a limit
                ' of 600. This only warns and does not stop the panel from opening.
                TotalLimite = SaldoActual + (TotalFactura * Total1)
                If TotalLimite > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If

            DehabilitarPaneles()


            PrimerVencimiento()
            ' cuentacuota > 0 means a plan already exists. Its totals are shown and the count is
            ' restored, with 1 shown as 0 because a stored count of 1 came from the single-payment
            ' case in GeneraCuotas.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0

                Else
                    NumericUpDown1.Value = cuentacuota
                End If

                btAceptar.Focus()
            Else


                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)

            End If
            ' A count of 0 for a new plan is replaced by one instalment with a 30-day interval.
            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If
            Panel1.Visible = True


        End If
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            ' F10 and F11 on the comprobante field load an order or a budget, and mark the key
            ' handled.
            CargarPedido()
        End If
        If e.KeyCode = Keys.F11 Then
            e.Handled = True
            CargarPresupuesto()
        End If

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim Timbrado2 As String = ""

        ' The checks run only while the form is editable.
        If cmdGrabar.Enabled = True Then
            ' A blank date only warns here. Because IsDate("") is False, the next test also
            ' reports an invalid date and exits.
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()

            End If

            If IsDate(TextBox5.Text) = True Then
                ' Converting through CDate and back rewrites the text in the standard date format
                ' used by later CDate calls.
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
                Exit Sub

            End If
            'CONTROLAR TIMBRADO
            If TextBox3.Tag > 0 Then
                Try
                    ' The reader gives the last number used, which is incremented, plus the
                    ' printer and the timbrado for this comprobante, machine, company and branch
                    ' on the given date. Errors from the query and from reading are swallowed, and
                    ' Finally always closes the reader.
                    dr = sentdetpc.UltimoNuevo(CLng(TextBox3.Tag), Principal.IpMaquina, EmpCodigo, CLng(txtNumSucursal.Tag), TextBox5.Text)

                    Try
                        Do While dr.Read

                            numero = CStr(dr("ultimo") + 1)
                            nomImpresora = CStr(dr("impresora"))
                            Timbrado = CStr(dr("TIMBRADO"))

                            If cmdGrabar.Text = "&Grabar" Then

                            End If
                        Loop
                    Catch
                    Finally
                        dr.Close()
                    End Try

                Catch

                End Try
                ' TextBox4_Validated is called directly with Nothing arguments, so it must not use
                ' sender or e.
                Me.TextBox4_Validated(Nothing, Nothing)
                ' The condition string ends in "and CODCOMPROBANTE", and TextBox3.Tag is passed as
                ' the value it is compared with. SQL Server style 103 returns the validity date as
                ' dd/mm/yyyy.
                Timbrado2 = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & txtNumSucursal.Tag & " and CODCOMPROBANTE" _
                                                      , TextBox3.Tag, EmpCodigo)
                ' A result of "0" is treated as meaning no validity date is defined.
                If Timbrado2 <> "0" Then
                    Dim Campovalidez As Date = CDate(TextBox5.Text.Trim)
                    Dim Timbradovalido As Date = CDate(Timbrado2)
                    ' A sale dated after the timbrado's validity clears the number in TextBox4 and
                    ' sends focus back there.
                    If Campovalidez > Timbradovalido And Timbrado2 <> "" Then

                        MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", vbCritical, "ATENCIÓN")
                        TextBox4.Text = ""
                        TextBox4.Focus()

                    End If
                Else
                    Mensaje("Debe definir una fecha de validez del Timbrado")
                End If
            End If
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            ' Choosing the buy or sell rate copies that rate from the radio button's Tag into the
            ' rate box, but only while the form is editable.
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If

    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        ' As in TextBox5_Validated, a blank date gives two messages: a blank warning, then an
        ' invalid-date message.
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()

        End If

        If IsDate(TextBox22.Text) = True Then
            ' A date before the invoice date stops here. The count check only warns and moves
            ' focus; GeneraCuotas runs for any other valid date.
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()


            End If

            GeneraCuotas()


        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()


        End If

    End Sub

    Private Sub MakeTotalesCobranza()
        Dim myImporte As Decimal
        Dim i As Integer
        Dim ImporteCobra, TotalFactura As Decimal
        For i = 1 To detCobranza.Rows.Count
            ' Adds up the Importe column of every instalment row. An empty table gives 0.
            myImporte = CDec(detCobranza.Rows(i - 1)("Importe"))
            ImporteCobra += myImporte

        Next i

        TxtMoneda14.Text = CStr(ImporteCobra)
        ' The sum is formatted with TextoSQL and read back. The comparison then uses the same text
        ' that btAceptar will read from TxtMoneda14.
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        ImporteCobra = CDec(TxtMoneda14.Text)
        TotalFactura = CDec(TxtMoneda12.Text)
        If ImporteCobra <> TotalFactura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but formatted with TextoText and without comparing it to
    ''' the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim myImporte As Decimal
        Dim i As Integer
        For i = 1 To detCobranza.Rows.Count
            myImporte = myImporte + detCobranza.Rows(i - 1)("Importe")
        Next i

        TxtMoneda14.Text = CStr(myImporte)
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged
    End Sub

    Private Sub DehabilitarPaneles()
        '' DEshabilitar Paneles 
        GroupBox1.Enabled = False


        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False

        Panel2.Enabled = False
        Panel3.Enabled = False



    End Sub

    Private Sub HabilitarPaneles()
        '' Habilitar Paneles 
        GroupBox1.Enabled = True


        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox8.Enabled = True
        GroupBox9.Enabled = True


        Panel2.Enabled = True
        Panel3.Enabled = True
    End Sub


    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox28.Focus()

        End If
        ' An asterisk opens the seller search unless the box is read-only. A key of 0 means
        ' nothing was picked, so the fields are left as they were. Marking the event handled keeps
        ' the asterisk out of the box.
        If KeyAscii = 42 And Not TextBox7.ReadOnly Then
            'BUSCADOR DE VENDEDOR
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "ESTADOVENDEDOR <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            'BUSCADOR DE VENDEDOR
            If Not MdBuscador.Campo_clave_tablas = 0 Then

                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox7.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Vendedor")
            Else
                ' The code is upper-cased before the lookup, and the label is cleared so a failed
                ' lookup leaves no old description.
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                'validar si existe la descripcion
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                ' A key of 0 means no seller has this number.
                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    Exit Sub
                Else
                    ' An inactive seller only warns. The description and the commission percentage
                    ' are still loaded.
                    If sentFuncion.Validar_Tabla("ESTADOVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo) <> 0 Then
                        Mensaje("Vendedor Inactivo. Favor Verifique")
                        TextBox7.Focus()

                    End If
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)

                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)

                End If
            End If
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            ' CheckBox1 and TextBox8 mirror each other as 1 or 0. Setting the text fires
            ' TextBox8_TextChanged, which sets Checked to the value it already has, so the updates
            ' do not loop.
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Val reads leading digits and returns 0 for non-numeric text, so anything other than 1
        ' unchecks the box.
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox18.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' TextBox11 becomes 1 when RadioButton3 is checked and 0 otherwise. It can change only
        ' while editing and before any detail rows exist.
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else


            ' Once detail rows exist in either save mode, a change only shows a warning and
            ' TextBox11 is left as it was.
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then

                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")

                End If
            End If

        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' This mirrors RadioButton3. When the two buttons swap, both handlers run and set
        ' TextBox11 to the same value.
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then

                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else


            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then

                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")

                End If
            End If

        End If

    End Sub



    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            ' TextBox13 is 0 while RadioButton1 is checked and 1 otherwise, and is set only while
            ' the form is editable.
            If RadioButton1.Checked = False Then

                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If


        End If

    End Sub

End Class
End Namespace
