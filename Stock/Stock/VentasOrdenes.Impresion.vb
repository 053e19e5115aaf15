' Partial code for the VentasOrdenes form. It prints the current voucher, either through a Crystal
' report or through a ticket routine, depending on the voucher tag in TextBox3. It decodes scanned
' barcodes into a product and a quantity, and recalculates the quantity from an amount typed in
' TxtMoneda5 or TxtMoneda6. The MARCA column of dtPresupuestoVenta is the shared state for marking
' rows: the select-all checkbox sets it, and it drives the grid selection and the summed total.
' Date filters, row reloads and a ticket-number search act on that same table and its grid,
' dgPresupuestoVenta.
Imports BD.Sql
Imports Funcion.Cadenas

Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation first, and only a Yes answer (DialogResult value 6) leads to printing.
    ''' The frmMensaje instance is disposed at the end whichever path is taken.
    ''' </summary>
    Private Sub Imprimir()
        Dim d As New frmMensaje
        d.lblMensaje.Text = "Desea imprimir este Comprobante"
        d.ShowDialog()

        If d.DialogResult = 6 Then
            ' Loops until a valid printer name is found or the user cancels. Each OK looks the
            ' name up again using the branch and voucher tags, IpMaquina and EmpCodigo. Clearing a
            ' name that fails validation is what keeps the loop running.
            While nomImpresora = ""
                Call Principal.Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", CStr("CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP"), IpMaquina, EmpCodigo)
                    ' A throwaway PrintDocument is used only to check that the name is valid
                    ' through PrinterSettings.IsValid, and it is disposed on every pass.
                    Dim pd As New System.Drawing.Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If Not pd.PrinterSettings.IsValid Then
                        Call Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While

            ' An empty name can only remain here if the user cancelled the prompt.
            If nomImpresora = "" Then
                Call Principal.Mensaje("Comprobante no impreso", WinPopup1)
            Else
                'impresion Facturacion
                Dim NomComprobante As String
                ' Both voucher checks are separate If blocks. A tag that matches neither range
                ' prints nothing, and no message is shown in that case.
                If TextBox3.Tag = RANGOCOMPROBANTE Then
                    reporte = New Reportes.impFACTURACION
                    reporte.SetDataSource(informe.ImpFactura2(CLng(TextBox1.Text), canDecimales, Label63.Text, True, 1))
                    reporte.PrintOptions.PrinterName = nomImpresora
                    Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)

                    Dim pm As CrystalDecisions.Shared.PageMargins
                    ' Custom margins from l, t, r and b are applied only when predeterminado is 0.
                    ' Otherwise the report keeps its own margins.
                    If predeterminado = 0 Then
                        pm = New CrystalDecisions.Shared.PageMargins(l, t, r, b)
                        reporte.PrintOptions.ApplyPageMargins(pm)
                    End If
                    ' Prints one copy, not collated; a start and end page of 0 prints all pages.
                    reporte.PrintToPrinter(1, False, 0, 0)
                    reporte.Close()
                    reporte.Dispose()
                End If

                ' Impresion de tickeados
                If TextBox3.Tag = RANGOTICKET Then
                    ' The name passed to the ticket routine is the description of the current
                    ' NumCobrador, not of the voucher.
                    NomComprobante = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)

                    'FACTURA TICKET
                    puerto = puertoTicket
                    ' Val turns a non-numeric TextBox1 into 0 rather than raising an error.
                    informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, NomComprobante, canDecimales, EmpCodigo, 0, puerto, NroTimbrado, FechaValidez, IpMaquina, TextBox3.Tag, "")
                End If
            End If
        End If

        d.Dispose()
    End Sub
    ''' <summary>
    ''' Reads a fixed-position barcode, which needs at least 12 characters or Substring throws.
    ''' Characters 2 to 6 give the product code with its leading zeros trimmed. Characters 7 and 8
    ''' give the integer part, and characters 9 to 11 plus a padded zero give the decimals. Example:
    ''' "2100123015005" gives product "123" and the value "01,5000", which is 1.5.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim codigoBarraProd As String
        Dim numCodigoBarraProduc As String
        Dim predecimal As String
        Dim postdecimal As String
        Dim precioProd As Decimal

        codigoBarraProd = TextBox9.Text
        numCodigoBarraProduc = codigoBarraProd.Substring(2, 5).TrimStart("0")
        predecimal = codigoBarraProd.Substring(7, 2)
        postdecimal = codigoBarraProd.Substring(9, 3) & "0"
        ' The comma separator means CDec only parses this under a culture that uses a comma for
        ' decimals. The result goes into TxtMoneda3, the field the amount handlers treat as the
        ' quantity.
        precioProd = CDec(predecimal & "," & postdecimal)

        ' The product is matched on the numeric value of CODIGOBARRA, so leading zeros stored in
        ' the table do not matter. TextBox9 is overwritten with the stored code, or left empty
        ' when no product matches.
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "ISNUMERIC(CODIGOBARRA) = 1 AND CAST(CODIGOBARRA AS NUMERIC)", numCodigoBarraProduc, EmpCodigo)
        ' Runs the field's normal validation so the product details load as if the user had left
        ' the field.
        TextBox9_Validated(Nothing, Nothing)

        If TextBox9.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If

        TxtMoneda3.TextoSQL(precioProd)
        TxtMoneda3_Validated(Nothing, Nothing)

        If TxtMoneda3.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If

        ' When MODIFICAPRECIO is 0 the price cannot be edited, so a missing or non-positive price
        ' aborts with a message. In the other case focus moves to TxtMoneda4 so the user can type
        ' a price before the line is added.
        If MODIFICAPRECIO = 0 Then
            If Not IsNumeric(TxtMoneda4.Text) Then
                Call Principal.Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
            If CDec(TxtMoneda4.Text) <= 0 Then
                Call Principal.Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If

            agregarDetalle()
            TextBox9.Focus()
        Else
            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.Focus()
                Exit Sub
            End If
            If CDec(TxtMoneda4.Text) <= 0 Then
                TxtMoneda4.Focus()
                Exit Sub
            End If
            agregarDetalle()
            TextBox9.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The budget is added when the button receives focus, not only when it is clicked.
    ''' </summary>
    Private Sub pbActualizarPresupuestoVenta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarPresupuestoVenta.GotFocus
        AgregarPresupuestoVenta()
    End Sub
    ''' <summary>
    ''' Shared highlight handler. The sender is cast to TextBox, so every control listed, including
    ''' Fecha1 and the TxtMoneda fields, must derive from TextBox or the cast throws.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus, TextBox7.GotFocus, TextBox9.GotFocus, TextBox2.GotFocus, TextBox17.GotFocus, TextBox18.GotFocus, Fecha1.GotFocus, TxtMoneda3.GotFocus, TxtMoneda4.GotFocus
        CType(sender, TextBox).BackColor = System.Drawing.Color.LightYellow
    End Sub
    Private Sub _LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus, TextBox7.LostFocus, TextBox9.LostFocus, TextBox2.LostFocus, TextBox17.LostFocus, TextBox18.LostFocus, Fecha1.LostFocus, TxtMoneda3.LostFocus, TxtMoneda4.LostFocus
        CType(sender, System.Windows.Forms.TextBox).BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Works only in the two save modes, which are told apart by the button caption. Quantity is
    ''' the amount divided by the unit price, rounded to canDecimalesCant places. Example: 150 / 12
    ''' with 2 places gives 12.5. Blank fields are set to 0 first so CDec does not fail, and a zero
    ''' price skips the calculation.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        If Me.cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If Val(TxtMoneda5.Text) > 0 Then
                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    If TxtMoneda4.Text.Length = 0 Then
                        TxtMoneda4.Text = 0
                    End If

                    Dim cant As Decimal = CDec(TxtMoneda3.Text)
                    Dim importe As Decimal = CDec(TxtMoneda5.Text)
                    Dim precioUnitario As Decimal = CDec(TxtMoneda4.Text)

                    If (TxtMoneda5.Text.Length > 0) And precioUnitario <> 0 Then
                        Dim ImporteCalculo As Decimal = Math.Round(importe / precioUnitario, canDecimalesCant)

                        TxtMoneda3.Text = ImporteCalculo
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same quantity recalculation as TxtMoneda5, taking the amount from TxtMoneda6 instead.
    ''' </summary>
    Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.Validated
        If Me.cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If Val(TxtMoneda6.Text) > 0 Then

                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    If TxtMoneda4.Text.Length = 0 Then
                        TxtMoneda4.Text = 0
                    End If

                    Dim cant As Decimal = CDec(TxtMoneda3.Text)
                    Dim importe As Decimal = CDec(TxtMoneda6.Text)
                    Dim precioUnitario As Decimal = CDec(TxtMoneda4.Text)

                    If (TxtMoneda6.Text.Length > 0) And precioUnitario <> 0 Then
                        Dim ImporteCalculo As Decimal = Math.Round(importe / precioUnitario, canDecimalesCant)

                        TxtMoneda3.Text = ImporteCalculo
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter hands focus to txtFocus after tagging it with "linea". A null character is
        ' swallowed.
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fecha2 is the start date and Fecha3 the end date. When both are filled they must be in
    ''' order, and when both are empty the search is refused. If only one is filled it passes
    ''' straight to the filtered load. The select-all box is then cleared because the rows have been
    ''' replaced.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Fecha2.FechaCadena <> "" And Fecha3.FechaCadena <> "" Then
            If Fecha3.FechaDate < Fecha2.FechaDate Then
                Call Principal.Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha3.Focus()
                Exit Sub
            End If
        ElseIf Fecha2.FechaCadena = "" And Fecha3.FechaCadena = "" Then
            Call Principal.Mensaje("Debe ingresar la fecha!", Nothing)
            Exit Sub
        End If


        CargarExpedicionConFiltFEC()

        FlatCheckBox2.Checked = False
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Discards any key not found in StringCadena. Enter therefore moves focus on only if
        ' StringCadena contains it.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha3.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            ' The arrow keys move between the two date fields.
            Case Keys.Down
                Fecha3.Focus()
        End Select
    End Sub
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Same key filter as Fecha2; Enter here goes to the search button.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Button1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Marks every row (MARCA = 1) and rebuilds the detail lines, or unmarks every row and clears
    ''' detVentas. The loop afterwards brings the grid selection in line with MARCA and sums IMPORTE
    ''' over the marked rows. Example: marked rows of 10, 20 and 30 give 60 in TxtMoneda32 and
    ''' Label9.
    ''' </summary>
    Private Sub FlatCheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.Click
        Dim Total As Decimal
        Dim Importe As Decimal
        Dim j, k As Integer

        If FlatCheckBox2.Checked = True Then
            For j = 0 To dtPresupuestoVenta.Rows.Count - 1
                dtPresupuestoVenta.Rows(j).Item("MARCA") = 1
            Next
            generarDetalleVenta()
        Else
            For k = 0 To dtPresupuestoVenta.Rows.Count - 1
                dtPresupuestoVenta.Rows(k).Item("MARCA") = 0
            Next
            detVentas.Rows.Clear()
        End If

        Total = 0
        For i = 0 To dtPresupuestoVenta.Rows.Count - 1
            If dtPresupuestoVenta.Rows(i).Item("MARCA") = 1 Then
                dgPresupuestoVenta.Select(i)
                Importe = dtPresupuestoVenta.Rows(i).Item("IMPORTE")
                Total = Total + Importe
            Else
                dgPresupuestoVenta.UnSelect(i)
            End If
        Next
        TxtMoneda32.Text = Total
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        Label9.Text = TxtMoneda32.Text.Trim
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Unchecks select-all and clears the start date before reloading every row without a
        ' filter.
        FlatCheckBox2.Checked = False
        Fecha2.Text = ""
        CargarTodasExpedicion()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub
    Private Sub dgPresupuestoVenta_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgPresupuestoVenta.Navigate

    End Sub

    ''' <summary>
    ''' Linear search comparing each trimmed NROTICKET with the untrimmed text of TextBox13. The
    ''' loop counts from 1, so the matching row is i - 1. Exit For keeps i at the match, and the
    ''' grid then selects that row with column 1 as the current cell. The box is cleared and
    ''' refocused whether or not the ticket was found.
    ''' </summary>
    Private Sub buscar_ticket()
        Dim valor As Integer = 0 'cambio el valor a 1 cuando se encuentra el # de ticket
        Dim intFila As Integer
        Dim i As Integer
        'COMPRUEBA QUE EL NRO DE TICKET EXISTA
        If TextBox13.Text.Trim <> "" Then
            If dtPresupuestoVenta.Rows.Count > 0 Then
                Dim ticket As String
                For i = 1 To dtPresupuestoVenta.Rows.Count
                    ticket = AllTrim(dtPresupuestoVenta.Rows(i - 1)("NROTICKET"))
                    If ticket = TextBox13.Text Then
                        valor = 1
                        Exit For
                    End If
                Next

            End If
            If valor = 0 Then
                MsgBox("Nro. de Ticket Inexistente!")
            Else
                intFila = i
                Dim C As New DataGridCell(intFila - 1, 1)
                dgPresupuestoVenta.Select(intFila - 1)
                dgPresupuestoVenta.CurrentCell = C
            End If
            TextBox13.Text = ""
            TextBox13.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Both Enter and leaving the box call the search. After an Enter search the box is already
    ''' empty, so the later Validated call does nothing.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        buscar_ticket()
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter starts the search at once; a null character is swallowed.
        If KeyAscii = 13 Then
            buscar_ticket()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
