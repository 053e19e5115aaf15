' Handles the line grid and credit-note side of a return form. Lines are added, selected and
' deleted in the detDevolucion table bound to dgDetalle, and the currency and decimals can be
' loaded from a linked sale. The form also prints the voucher and turns the return total into
' credit notes. Aplicacion is the decision point: it reads the sale's payment mode and invoice
' balance, then calls one or two of the three note generators. Each generator prefills a
' collection form from this form's fields. Linea is set by a grid click and consumed by
' EliminarDetalle, and the row count decides which header fields stay editable.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class DevolucionFE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the entry fields before the line is stored. A product is required, the quantity
    ''' must be positive and the price must be non-zero. A negative price passes the check.
    ''' </summary>
    Public Sub AgregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' Empty amount boxes are set to 0 first, so the CDec calls below never get an empty
        ' string.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' txtFocus is set to "nolimpia" before focus moves back, so the input the user typed
            ' is kept.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' MakeDataSet and MakeDataStyle are called before the grid is rebound to detDevolucion.
        ' LimpiarDetalle then clears the entry fields.
        MakeDataSet()
        MakeDataStyle()

        dgDetalle.DataSource = detDevolucion
        LimpiarDetalle()

        ' Once at least one line exists, the last row is made current and TextBox6 and TxtMoneda1
        ' are locked. With rows = 3, row index 2 is selected.
        If detDevolucion.Rows.Count > 0 Then
            Dim row As Integer = detDevolucion.Rows.Count - 1
            Dim MyCell As New DataGridCell(row, 0)
            dgDetalle.CurrentCell = MyCell
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' TextBox8 and TextBox7 stay editable only while the detail is empty.
        If detDevolucion.Rows.Count = 0 Then
            TextBox8.ReadOnly = False
            TextBox7.ReadOnly = False
        Else
            TextBox8.ReadOnly = True
            TextBox7.ReadOnly = True
        End If
    End Sub
    ''' <summary>
    ''' Linea holds the 1-based line number read from grid column 0 on a click; 0 means no line is
    ''' selected. With a line selected, only that row is removed and Linea is reset. With nothing
    ''' selected, the user is offered a delete of the whole detail.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim e As Integer
        If Linea <> 0 Then
            If VB.MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                ' The 1-based line is converted to a row index. Linea is cleared before the
                ' delete, so a later call does not reuse a stale selection.
                e = Linea - 1
                Linea = 0
                Try
                    detDevolucion.Rows(e).Delete()
                Catch ex As Exception
                    VB.MsgBox(ex.ToString)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For e = 0 To detDevolucion.Rows.Count - 1
                    detDevolucion.Rows(e).Item("Lin") = e + 1
                Next
                EstadoDetalle = 0
                MakeTotales()

                ' TextBox6 is re-enabled only when the last line has been removed.
                If detDevolucion.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' agregarNuevoDetalle runs whether the single-line delete was confirmed or declined.
            agregarNuevoDetalle()
        Else
            ' A confirmed full delete empties the table, unbinds the grid and returns early.
            ' Declining falls through to the rebinding below.
            If VB.MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
                detDevolucion.Rows.Clear()
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                TextBox2.Focus()
                Exit Sub
            End If
        End If
        ' The grid is rebound and the last row selected when lines remain. Otherwise the grid is
        ' unbound and its styles cleared.
        If detDevolucion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDevolucion
            Dim row As Integer = detDevolucion.Rows.Count - 1
            Dim MyCell As New DataGridCell(row, 0)
            dgDetalle.CurrentCell = MyCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        If detDevolucion.Rows.Count = 0 Then
            TextBox8.ReadOnly = False
            TextBox7.ReadOnly = False
        Else
            TextBox8.ReadOnly = True
            TextBox7.ReadOnly = True
        End If

        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Loads the detail of the sale whose code is in TextBox7.Tag. The sale's currency code and
    ''' description come from the first detail row's CODVENTA. The decimal settings are then loaded
    ''' before anything is copied. If the sale has no rows, Rows(0) throws, and the exception is
    ''' shown by the Catch.
    ''' </summary>
    Public Sub CargarDetalleVenta()
        Try
            dtVenta = sentVentas.DsRecorrerDetalle(Val(TextBox7.Tag), 0)
            TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", dtVenta.Rows(0).Item("CODVENTA"), EmpCodigo)
            TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)

            'carga variables decimales 
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
            DecimalPrecio(TextBox6.Tag)

            Dim opc As Integer
            opc = VB.MsgBox("¿Desea agregar todo el detalle de la Factura?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución")

            ' CargarDetalle(1) copies the invoice lines only if the user answers Yes.
            If opc = vbYes Then CargarDetalle(1)

        Catch ex As Exception
            VB.MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Keeps focus off the grid while scrolling: it goes to the product box when editing, or to
    ''' cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Only while editing, the hit-tested row's column 0 value becomes Linea and that line is
    ''' loaded by CargarLinea. A click outside any row gives a negative row index, and the resulting
    ''' error is swallowed by the empty Catch.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = True Then
            Try
                With CType(sender, DataGrid)
                    Dim hti As DataGrid.HitTestInfo = .HitTest(e.X, e.Y)
                    Linea = dgDetalle.Item(hti.Row, 0)
                    dgDetalle.Select(hti.Row)
                    CargarLinea()
                End With
            Catch
            Finally

            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Volcar1/Volcar2 and Borrar1/Borrar2 are image pairs swapped on hover: moving over the first
    ''' shows the second, and leaving the second restores the first.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Prints only after confirmation and only when nomImpresora is set. Otherwise the user is told
    ''' the voucher was not printed. The report prints one uncollated copy, and start and end pages
    ''' of 0 mean all pages. It is closed and disposed right after.
    ''' </summary>
    Private Sub Imprimir()
        Dim opc As Integer
        Dim numero
        opc = VB.MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución")
        If opc = vbYes Then
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                reporte = New Reportes.impNotaCredito
                reporte.SetDataSource(informe.ImpDevolucion(numero, Candecimales))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
                reporte.Close()
                reporte.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when a note generator fails. Declining any prompt returns True. With a
    ''' sale linked, MODALIDADPAGO = 0 gets a plain note. Any other mode offers to apply the note
    ''' against the invoice's outstanding balance.
    ''' </summary>
    Public Function Aplicacion() As Boolean
        Dim Importe As Decimal = TxtMoneda12.Text
        If TextBox7.Text <> "" Then
            Dim ModalidadPago As Integer = funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo)
            If ModalidadPago = 0 Then
                If VB.MsgBox("¿Desea generar una Nota de Crédito por esta Devolución?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
                    Return GenerarNotaCredito(Importe)
                End If
            Else
                If VB.MsgBox("¿Desea generar una Nota de Crédito por esta Devolución" & _
                             vbNewLine & " y aplicar el saldo a la Factura correspondiente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
                    totalSaldoFactura = sentDevolucion.SaldoFactura(TextBox7.Tag)

                    ' Balance cases: a zero balance gives a plain note for the whole amount. A
                    ' smaller amount is applied directly. A larger amount is split into a plain
                    ' note for the excess plus an applied note for the balance. Both split parts
                    ' are divided by TxtMoneda1 and rounded to Candecimales. For example, with 150
                    ' returned, a balance of 100 and TxtMoneda1 = 1, this gives a plain note of 50
                    ' and an applied note of 100.
                    If totalSaldoFactura = 0 Then
                        Return GenerarNotaCredito(Importe)
                    ElseIf Importe < totalSaldoFactura Then
                        Return GeneraNotaCreditoAplicandoFactura(Importe)
                    ElseIf Importe > totalSaldoFactura Then
                        Importe = Math.Round(((Importe - totalSaldoFactura) / CDec(TxtMoneda1.Text)), Candecimales) 'esta linea guarda la NC por lo que queda del saldo
                        If Not GenerarNotaCredito(Importe) Then Return False
                    End If
                    ' An amount equal to the balance reaches here directly and produces a single
                    ' applied note for the balance divided by TxtMoneda1.
                    Importe = Math.Round(((totalSaldoFactura) / CDec(TxtMoneda1.Text)), Candecimales)
                    Return GeneraNotaCreditoAplicandoFactura(Importe)
                End If
            End If
        Else '=> Sin Venta
            If VB.MsgBox("¿Desea generar una Nota de Crédito por esta Devolución?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
                ' Without a linked sale, totalSaldo is reset to 0, so the plain note for the full
                ' amount is generated.
                totalSaldo = 0
                If totalSaldo = 0 Then
                    Return GenerarNotaCredito(Importe)
                ElseIf Importe > totalSaldo Then
                    Importe = Math.Round(((Importe - totalSaldo) / CDec(TxtMoneda1.Text)), Candecimales)
                    If Not GenerarNotaCredito(Importe) Then Return False
                    Importe = totalSaldo 'esta linea guarda la NC por el total+
                    Return GeneraNotaCreditoAplicandoFacturaAutomatica(Importe)
                Else
                    Return GeneraNotaCreditoAplicandoFacturaAutomatica(Importe)
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Opens a CobroCliente form prefilled from this form: branch, client, document fields, date,
    ''' currency and both exchange values. The amount goes into the collection and payment amount
    ''' boxes, and the collector is looked up from the client. The form is shown modally. Success is
    ''' judged by a positive value in its TextBox1 after the dialog closes.
    ''' </summary>
    Public Function GenerarNotaCredito(ByVal importe As Decimal) As Boolean
        Dim f As CobroCliente
        f = New CobroCliente
        With f
            .Texto()
            .Nuevo()

            .TextBox2.Tag = TextBox11.Tag
            .TextBox2.Text = TextBox11.Text

            .TextBox3.Tag = TextBox2.Tag
            .TextBox3.Text = TextBox2.Text

            .TextBox4.Tag = TextBox3.Tag
            .TextBox4.Text = TextBox3.Text

            .TextBox5.Text = TextBox4.Text

            .TextBox9.Text = Fecha1.FechaCadena
            .TextBox30.Text = Fecha1.FechaCadena

            .TextBox6.Tag = TextBox6.Tag
            .TextBox6.Text = TextBox6.Text

            .TxtMoneda25.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda26.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda1.TextoSQL(importe)
            .TxtMoneda3.TextoSQL(importe)

            ' The code for the "NC" payment form is looked up. A zero code is treated as missing,
            ' so the form is disposed without being shown.
            .TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", "NC", EmpCodigo)
            If .TextBox51.Tag = 0 Then
                Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito", WinPopup1)
                .Dispose()
                Return False
            End If
            .TextBox51.Text = "NC"

            .TextBox50.Tag = TextBox6.Tag
            .TextBox50.Text = TextBox6.Text
            .TxtMoneda5.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda6.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda4.TextoSQL(importe)

            .TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "CODCLIENTE", .TextBox3.Tag, EmpCodigo)
            .TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", .TextBox10.Tag, EmpCodigo)

            .TextBox26.Visible = True
            .TextBox27.Visible = True
            .TextBox28.Visible = True
            .TextBox26.Tag = TextBox3.Tag
            .TextBox26.Text = TextBox3.Text
            .TextBox28.Text = TextBox4.Text

            ' Both list items are cleared and then only item 1 is checked and selected, so the
            ' option at index 1 is the one in effect.
            .CheckedListBox1.SetItemChecked(0, False)
            .CheckedListBox1.SetItemChecked(1, False)
            .CheckedListBox1.SetItemChecked(1, True)
            .CheckedListBox1.SelectedIndex = 1

            .TextBox12.Text = "0"
            .cargaFormaPago()
            .ShowDialog()
            If Val(.TextBox1.Text) > 0 Then
                .Dispose()
                Return True
            End If
        End With
        f.Dispose()
        Return False
    End Function
    ''' <summary>
    ''' Same prefill as GenerarNotaCredito, but on a CobroAutomaticoCliente form that is saved
    ''' without being shown. TextBox12 is "1" here instead of "0". TextBox1.Tag receives the sale
    ''' code before cargaFacturasAplicadas and Grabar are called, which ties the note to the
    ''' invoice. The result is read from TextBox1 after the save.
    ''' </summary>
    Public Function GeneraNotaCreditoAplicandoFactura(ByVal importe As Decimal) As Boolean
        Dim f As CobroAutomaticoCliente
        f = New CobroAutomaticoCliente
        With f
            .Texto()
            .Nuevo()

            .TextBox2.Tag = TextBox11.Tag
            .TextBox2.Text = TextBox11.Text

            .TextBox3.Tag = TextBox2.Tag
            .TextBox3.Text = TextBox2.Text

            .TextBox4.Tag = TextBox3.Tag
            .TextBox4.Text = TextBox3.Text

            .TextBox5.Text = TextBox4.Text

            .TextBox9.Text = Fecha1.FechaCadena
            .TextBox30.Text = Fecha1.FechaCadena

            .TextBox6.Tag = TextBox6.Tag
            .TextBox6.Text = TextBox6.Text


            .TxtMoneda25.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda26.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda1.TextoSQL(importe)
            .TxtMoneda3.TextoSQL(importe)

            .TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", "NC", EmpCodigo)
            If .TextBox51.Tag = 0 Then
                Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito", WinPopup1)
                .Dispose()
                Return False
            End If
            .TextBox51.Text = "NC"

            .TextBox50.Tag = TextBox6.Tag
            .TextBox50.Text = TextBox6.Text
            .TxtMoneda5.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda6.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda4.TextoSQL(importe)

            .TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "CODCLIENTE", .TextBox3.Tag, EmpCodigo)
            .TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", .TextBox10.Tag, EmpCodigo)

            .TextBox26.Visible = True
            .TextBox27.Visible = True
            .TextBox28.Visible = True
            .TextBox26.Tag = TextBox3.Tag
            .TextBox26.Text = TextBox3.Text
            .TextBox28.Text = TextBox4.Text

            .TextBox12.Text = "1"
            .cargaFormaPago()
            .TextBox1.Tag = TextBox7.Tag
            .cargaFacturasAplicadas()
            .Grabar()

            If Val(.TextBox1.Text) > 0 Then
                .Dispose()
                Return True
            End If
        End With
        f.Dispose()
        Return False
    End Function
    ''' <summary>
    ''' Identical to GeneraNotaCreditoAplicandoFactura except that no sale code is placed in
    ''' TextBox1.Tag before cargaFacturasAplicadas.
    ''' </summary>
    Public Function GeneraNotaCreditoAplicandoFacturaAutomatica(ByVal importe As Decimal) As Boolean
        Dim f As CobroAutomaticoCliente
        f = New CobroAutomaticoCliente
        With f
            .Texto()
            .Nuevo()

            .TextBox2.Tag = TextBox11.Tag
            .TextBox2.Text = TextBox11.Text

            .TextBox3.Tag = TextBox2.Tag
            .TextBox3.Text = TextBox2.Text

            .TextBox4.Tag = TextBox3.Tag
            .TextBox4.Text = TextBox3.Text

            .TextBox5.Text = TextBox4.Text

            .TextBox9.Text = Fecha1.FechaCadena
            .TextBox30.Text = Fecha1.FechaCadena

            .TextBox6.Tag = TextBox6.Tag
            .TextBox6.Text = TextBox6.Text

            .TxtMoneda25.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda26.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda1.TextoSQL(importe)
            .TxtMoneda3.TextoSQL(importe)

            .TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", "NC", EmpCodigo)
            If .TextBox51.Tag = 0 Then
                Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito", WinPopup1)
                .Dispose()
                Return False
            End If
            .TextBox51.Text = "NC"

            .TextBox50.Tag = TextBox6.Tag
            .TextBox50.Text = TextBox6.Text
            .TxtMoneda5.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda6.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda4.TextoSQL(importe)

            .TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "CODCLIENTE", .TextBox3.Tag, EmpCodigo)
            .TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", .TextBox10.Tag, EmpCodigo)

            .TextBox26.Visible = True
            .TextBox27.Visible = True
            .TextBox28.Visible = True
            .TextBox26.Tag = TextBox3.Tag
            .TextBox26.Text = TextBox3.Text
            .TextBox28.Text = TextBox4.Text

            .TextBox12.Text = "1"
            .cargaFormaPago()
            .cargaFacturasAplicadas() 'automatica
            .Grabar()

            If Val(.TextBox1.Text) > 0 Then
                .Dispose()
                Return True
            End If
        End With
        f.Dispose()
        Return False
    End Function
    ''' <summary>
    ''' Printing requires a saved voucher, meaning a non-empty TextBox1. TextBox3_Validated is
    ''' invoked first, and the print goes ahead only when TextBox5 then reads "0". Any other value
    ''' is reported as an annulled voucher.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If Me.TextBox1.Text.Length = 0 Then
            VB.MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Control de Acceso")
        Else
            TextBox3_Validated(Me, Nothing)
            If Me.TextBox5.Text = "0" Then
                Imprimir(TextBox1.Text)
            Else
                Mensaje("Este comprobante no se puede imprimir porque se encuentra anulado", WinPopup1)
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' F9 opens the product finder over PRODUCTOS by description, code and barcode. It adds the
    ''' original code and the entry date, formatted with SQL Server CONVERT style 103, as extra
    ''' columns.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            ' busca el producto
            MdBuscador.Buscar_TablaF9("PRODUCTOS", _
                                     "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
                                     "Buscar Productos", _
                                     "", _
                                     "", "", _
                                     "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", _
                                     "", "", _
                                     "", "", "", 1)
        End If
    End Sub

End Class
End Namespace
