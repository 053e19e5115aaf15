' Covers the purchase form's number-range entry, payment-order lookup, payment-method dialog and
' withholding calculation. The detFormaPago, dtCheque, dtTarjeta, dtNotaCredito and dtRetencion
' fields hold the payment state: the Make* methods give them columns, CargarFormaDePago loads them
' from sentCompras, and cmdFormaPago_Click hands them to ComprasFormaPago and takes back the
' dialog's tables when it returns OK. PorcentajePredeterminado must run before VerificaRetencion,
' because it fills the percentage (TxtMoneda30) and minimum base (TxtMoneda31) that
' VerificaRetencion reads. VerificaRetencion in turn sets GenerarRetencion and the withholding
' amount in TxtMoneda33, which cmdFormaPago_Click passes to the dialog.
Imports Stock.SentCompras
Imports Stock.Funcion
Imports BasesParaWindows.BD
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms
Imports Stock.Reportes
Imports sentLimiteCredito

Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the end of a TPY range (TextBox20) from its start (TextBox5), then walks the range
    ''' against stock and cuts it short at the first number already held.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Dim unVal As Decimal = 0
        ' Runs only while the end box is empty, so once a range end has been filled in, validating
        ' the start again does nothing.
        If TextBox5.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 Then


            If TextBox5.Text.Trim.Length > 0 Then
                ' The value closes its own quote and adds product and state filters, and the
                ' trailing dashes start an SQL line comment. A result above zero means the start
                ' number is already in TPY stock for this product.
                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", TextBox5.Text.Trim.Replace("'", "''") & "' AND  CODPRODUCTO = " & TextBox9.Tag & " AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Mensajes("Número de Tpy ya se encuentra cargado en el Stock de Tpy...")
                    TextBox5.Focus()
                    Exit Sub
                End If
                If IsNumeric(TextBox5.Text.Trim) Then


                    ' Sums the quantities already loaded in detTarjeta for this product, so the
                    ' new range only covers what is still pending.
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    For I As Long = 0 To detTarjeta.DefaultView.Count() - 1

                        unVal += detTarjeta.DefaultView.Item(I).Item("Cantidad")

                    Next
                    ' Clears the filter so other code that reads detTarjeta.DefaultView sees all
                    ' rows again.
                    detTarjeta.DefaultView.RowFilter = ""

                    ' End = start + remaining quantity - 1. For example, start "000120" with
                    ' CantidadAux 10 and 4 already loaded gives 120 + (10 - 1 - 4) = 125.
                    TextBox20.Text = Val(TextBox5.Text) + (CantidadAux - 1 - unVal)
                    ' Val drops leading zeros, so "000120" became 125. Zeros are prefixed until
                    ' the lengths match, giving "000125". If the end is longer than the start, the
                    ' loop runs zero times.
                    If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                        'se agrega para completar con 0 que falta que es parte del número de tpy
                        For I As Long = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                            TextBox20.Text = "0" + TextBox20.Text
                        Next


                    End If
                End If


            End If

            If TextBox20.Text.Length > 0 Then
                Dim tpy_ As String = ""
                ' CDec is used because the end text may carry leading zeros from the padding
                ' above.
                Dim tpy_desde As Long = CLng(Val(TextBox5.Text))
                Dim tpy_hasta As Long = CLng(CDec(TextBox20.Text))

                For I As Long = tpy_desde To tpy_hasta

                    ' Checks each number in the range against stock for this branch (TextBox2.Tag)
                    ' and product with ESTADO 0. "0" comes back when no row matches.
                    tpy_ = funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & I & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                    If tpy_ <> "0" Then

                        Dim mensaje_ As String = "El número de TPY " & tpy_ & " ya existe en su stock"
                        Mensaje(mensaje_)
                        ' On the first clash the previous number is tried as the new end. With
                        ' range 120–129 and 125 in stock, 124 is checked and, if free, becomes the
                        ' end.
                        Dim S As Long = I - 1
                        If funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & S & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo) = "0" Then
                            TextBox20.Text = CStr(S)
                            Exit For
                        End If
                        ' The previous number is also in stock, so the end is cleared and focus
                        ' goes back to the start box for a new entry.
                        TextBox20.Text = ""
                        TextBox5.Focus()
                        Exit For
                    End If

                Next


            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds, for each purchase line, a text listing every card range loaded for its product, and
    ''' stores it in that line's Rangos column.
    ''' </summary>
    Public Function CapturarRangos() As String
        Dim rango As String = ""
        If detTarjeta.Rows.Count = 0 Then
            rango = "0"
        End If

        rango = ""
        For i As Long = 0 To detCompra.Rows.Count - 1

            ' The filter only tests whether the product has any rows and is cleared right away.
            ' The inner loop then scans all of detTarjeta, comparing product codes itself.
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows(i).Item("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""
                For j As Long = 0 To detTarjeta.Rows.Count - 1

                    If detCompra.Rows(i).Item("CodProducto") = detTarjeta.Rows(j).Item("CodProducto") Then

                        ' For example, product 5 with ranges 100–109 and 200–204 yields "100 / 109
                        ' --  200 / 204  --  ", with a trailing separator.
                        rango = rango & detTarjeta.Rows(j).Item("DesdeCodigo") & " / " & detTarjeta.Rows(j).Item("HastaCodigo") & Space(2) & " -- " & Space(2)

                    End If

                Next

            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If

            detCompra.Rows(i).Item("Rangos") = rango

            ' Reset so the next purchase line starts with an empty list.
            rango = ""
        Next

        ' rango has been reset after the last line, so callers get the per-line text only through
        ' the Rangos column.
        Return rango
    End Function

    ''' <summary>
    ''' In new-record mode ("&amp;Grabar"), accepts a payment order number only if it is active
    ''' (ESTADO 1), has a balance, uses the purchase currency and is not yet tied to a purchase.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox23.Text.Trim.Length <> 0 And cmdGrabar.Text = "&Grabar" Then
                TextBox23.Text = funcion.Descripcion_Tabla("NROORDEN", "ORDENPAGO", "CODMONEDA = " & Val(TextBox6.Tag) & " AND SALDO > 0 AND NROORDEN = " & Val(TextBox23.Text.Trim) & " AND CODEMPRESA = " & EmpCodigo & " AND ESTADO = 1 AND CODCOMPRA IS NULL ----", "", EmpCodigo)

                ' The lookup returns "0" when no order matches. The amount box is then zeroed so
                ' no stale amount from an earlier order stays.
                If TextBox23.Text = "0" Then
                    Mensaje("Número Orden Pago no Existe...", WinPopup1)
                    TextBox23.Text = ""
                    TxtMoneda29.Text = 0
                    TextBox23.Focus()
                Else
                    ' The order amount is read as text formatted with two decimals by
                    ' STR(IMPORTE,18,2).
                    TxtMoneda29.Text = funcion.Descripcion_Tabla("''), LTRIM(STR(IMPORTE,18,2)", "ORDENPAGO", "NROORDEN", TextBox23.Text.Trim.Replace("'", "''"), EmpCodigo)
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    ' Selecting RadioButton1 here matters later: VerificaRetencion only calculates
                    ' a withholding while RadioButton1 is checked.
                    RadioButton2.Checked = False
                    RadioButton1.Checked = True
                End If
            Else
                ' An emptied order number in new-record mode also clears the order amount.
                If cmdGrabar.Text = "&Grabar" Then
                    TxtMoneda29.Text = 0
                End If
            End If
        End If
    End Sub

    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ImprimirComprobante()
    End Sub
    ''' <summary>
    ''' Shows a message in WinPopup1, which appears and then hides itself. The text "0" is ignored,
    ''' so lookup results that mean "not found" can be passed straight in.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Mensajes_desplegar = "0" Then Exit Sub

        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = Mensajes_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True


    End Sub

    ''' <summary>
    ''' Opens the payment-method dialog with the purchase total and the current payment tables.
    ''' Changes are kept only when the form is editable and the dialog returns OK.
    ''' </summary>
    Private Sub cmdFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFormaPago.Click
        COD_SUCURSAL = TextBox8.Tag
        ' A purchase with an empty or zero total (TxtMoneda12) has nothing to pay, so focus goes
        ' back to the product box and the dialog is not opened.
        If TxtMoneda12.Text = "" Then
            TextBox9.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda12.Text) = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If

        TipoComprobante = 0
        Dim fp As New ComprasFormaPago
        fp.canDecimales = candecimales
        fp.CodigoCompra = Val(TextBox1.Text)
        fp.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
        fp.importeTotal = CType(TxtMoneda12.Text, Decimal)
        fp.NumMoneda = TextBox6.Text.Trim
        fp.detFormaPagoDatos = detFormaPago
        fp.detChequeDatos = dtCheque
        fp.detNotaCreditoDatos = dtNotaCredito
        fp.detTarjetaDatos = dtTarjeta
        fp.detRetencionDatos = dtRetencion
        fp.Label75.Text = TxtMoneda12.Text
        fp.Fecha1.Text = Fecha2.Text
        fp.DesProveedor = Label19.Text.Trim
        fp.CodProveedor = Val(TextBox2.Tag)
        fp.TipoComprobante = TipoComprobante
        fp.Fecha3.Text = cmdFormaPago.Tag
        ' grabar tells the dialog whether the purchase is being modified ("&GrabarMod.") or
        ' entered new.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            fp.grabar = 1
        Else
            fp.grabar = 0
        End If
        ' Sets an empty withholding box to zero first, because CDec throws on an empty string.
        If TxtMoneda33.Text = "" Then
            TxtMoneda33.TextoSQL(0)
        End If
        fp.TxtTotalImporteRetencion.Text = CDec(TxtMoneda33.Text)

        If cmdGrabar.Enabled = True Then


            fp.modificar = 1
            ' On OK the form takes the dialog's tables, stamp and date. modificaPagos = 1 marks
            ' that the payments were edited.
            If fp.ShowDialog = DialogResult.OK Then
                detFormaPago = fp.detFormaPago
                dtCheque = fp.dtCheque
                dtTarjeta = fp.dtTarjeta
                dtNotaCredito = fp.dtNotaCredito
                dtRetencion = fp.dtRetencion
                timbradoRetencion = fp.timbradoRetencion
                cmdFormaPago.Tag = fp.Fecha2.FechaCadena

                modificaPagos = 1


            Else
                ' On cancel, the payment date goes back to the form's own date and modificaPagos
                ' is cleared.
                cmdFormaPago.Tag = Fecha1.FechaCadena
                modificaPagos = 0


            End If
            fp.Dispose()
            Me.cmdGrabar.Focus()


        Else

            ' Read-only view: the dialog opens with modificar = 0 and its result is ignored.
            modificaPagos = 0

            fp.modificar = 0
            fp.ShowDialog()
            fp.Dispose()
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Gives detFormaPago its columns, keyed on LIN, so each payment line needs a distinct LIN.
    ''' Rates and amounts are strings that TotalFormaPago converts.
    ''' </summary>
    Private Sub MakeTableFormaPago()
        detFormaPago = New DataTable("detFormaPago")
        Dim PrimaryKeyColumn(1) As DataColumn
        Dim LIN As New DataColumn("LIN", Type.GetType("System.Int64"))
        Dim CODTIPOPAGO As New DataColumn("CODTIPOPAGO", Type.GetType("System.Int64"))
        Dim NUMTIPOPAGO As New DataColumn("NUMTIPOPAGO", Type.GetType("System.String"))
        Dim CODMONEDA As New DataColumn("CODMONEDA", Type.GetType("System.Int64"))
        Dim NUMMONEDA As New DataColumn("NUMMONEDA", Type.GetType("System.String"))
        Dim COTIZACION1 As New DataColumn("COTIZACION1", Type.GetType("System.String"))
        Dim COTIZACION2 As New DataColumn("COTIZACION2", Type.GetType("System.String"))
        Dim IMPORTE As New DataColumn("IMPORTE", Type.GetType("System.String"))
        Dim NUMCAJA As New DataColumn("NUMCAJA", Type.GetType("System.String"))
        Dim NUMEROCAJA As New DataColumn("NUMEROCAJA", Type.GetType("System.String"))
        Dim CODCONCEPTO As New DataColumn("CODCONCEPTO", Type.GetType("System.Int64"))
        Dim NUMCONCEPTO As New DataColumn("NUMCONCEPTO", Type.GetType("System.String"))
        Dim DESCONCEPTO As New DataColumn("DESCONCEPTO", Type.GetType("System.String"))
        Dim NUMEROEGRESO As New DataColumn("NUMEROEGRESO", Type.GetType("System.String"))

        detFormaPago.Columns.Add(LIN)
        PrimaryKeyColumn(0) = LIN
        detFormaPago.PrimaryKey = PrimaryKeyColumn
        detFormaPago.Columns.Add(CODTIPOPAGO)
        detFormaPago.Columns.Add(NUMTIPOPAGO)
        detFormaPago.Columns.Add(CODMONEDA)
        detFormaPago.Columns.Add(NUMMONEDA)
        detFormaPago.Columns.Add(COTIZACION1)
        detFormaPago.Columns.Add(COTIZACION2)
        detFormaPago.Columns.Add(IMPORTE)
        detFormaPago.Columns.Add(NUMCAJA)
        detFormaPago.Columns.Add(NUMEROCAJA)
        detFormaPago.Columns.Add(CODCONCEPTO)
        detFormaPago.Columns.Add(NUMCONCEPTO)
        detFormaPago.Columns.Add(DESCONCEPTO)
        detFormaPago.Columns.Add(NUMEROEGRESO)

    End Sub

    ''' <summary>
    ''' Check details for the payment dialog, keyed on Linea.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim pk(1) As DataColumn


        Dim Linea As New DataColumn("Linea", Type.GetType("System.Int32"))
        Dim CodBanco As New DataColumn("CodBanco", Type.GetType("System.Int32"))
        Dim Banco As New DataColumn("Banco", Type.GetType("System.String"))
        Dim Cuenta As New DataColumn("Cuenta", Type.GetType("System.String"))
        Dim Numero As New DataColumn("Numero", Type.GetType("System.String"))
        Dim Beneficiario As New DataColumn("Beneficiario", Type.GetType("System.String"))
        Dim Vencimiento As New DataColumn("Vencimiento", Type.GetType("System.String"))
        Dim CodDebito As New DataColumn("CodDebito", Type.GetType("System.Int32"))

        dtCheque.Columns.Add(Linea)
        pk(0) = Linea
        dtCheque.PrimaryKey = pk
        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Cuenta)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(Beneficiario)
        dtCheque.Columns.Add(Vencimiento)
        dtCheque.Columns.Add(CodDebito)

    End Sub

    ''' <summary>
    ''' Card payment details, keyed on Linea.
    ''' </summary>
    Private Sub MakeTableTarjetaFormaPago()


        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim pk(1) As DataColumn


        Dim Linea As New DataColumn("Linea", Type.GetType("System.Int32"))
        Dim CodTarjeta As New DataColumn("CodTarjeta", Type.GetType("System.Int32"))
        Dim TipoTarjeta As New DataColumn("TipoTarjeta", Type.GetType("System.String"))
        Dim Numero As New DataColumn("Numero", Type.GetType("System.String"))

        dtTarjeta.Columns.Add(Linea)
        pk(0) = Linea
        dtTarjeta.PrimaryKey = pk
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)


    End Sub
    ''' <summary>
    ''' Credit notes used as payment, keyed on Linea.
    ''' </summary>
    Private Sub MakeTableNotaCredito()


        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim pk(1) As DataColumn


        Dim Linea As New DataColumn("Linea", Type.GetType("System.Int32"))
        Dim Numero As New DataColumn("Numero", Type.GetType("System.String"))

        dtNotaCredito.Columns.Add(Linea)
        pk(0) = Linea
        dtNotaCredito.PrimaryKey = pk
        dtNotaCredito.Columns.Add(Numero)

    End Sub
    ''' <summary>
    ''' Withholding voucher data, keyed on Linea, with number, date and stamp kept as text.
    ''' </summary>
    Private Sub MakeTableRetencion()


        dtRetencion = New DataTable("dtRetencion")
        dtRetencion.Clear()
        Dim pk(1) As DataColumn


        Dim Linea As New DataColumn("Linea", Type.GetType("System.Int32"))
        Dim CODCOMPROBANTERET As New DataColumn("CODCOMPROBANTERET", Type.GetType("System.Int32"))
        Dim NUMCOMPROBANTERET As New DataColumn("NUMCOMPROBANTERET", Type.GetType("System.String"))
        Dim DESCOMPROBANTERET As New DataColumn("DESCOMPROBANTERET", Type.GetType("System.String"))


        Dim CODIGORET As New DataColumn("CODIGORET", Type.GetType("System.String"))
        Dim NUMERORET As New DataColumn("NUMERORET", Type.GetType("System.String"))
        Dim FECHARET As New DataColumn("FECHARET", Type.GetType("System.String"))
        Dim TIMBRADORET As New DataColumn("TIMBRADORET", Type.GetType("System.String"))

        dtRetencion.Columns.Add(Linea)
        pk(0) = Linea
        dtRetencion.PrimaryKey = pk
        dtRetencion.Columns.Add(CODCOMPROBANTERET)
        dtRetencion.Columns.Add(NUMCOMPROBANTERET)
        dtRetencion.Columns.Add(DESCOMPROBANTERET)

        dtRetencion.Columns.Add(CODIGORET)
        dtRetencion.Columns.Add(NUMERORET)
        dtRetencion.Columns.Add(FECHARET)
        dtRetencion.Columns.Add(TIMBRADORET)

    End Sub

    ''' <summary>
    ''' Each table is first given its columns and then replaced with the table that sentCompras
    ''' returns for purchase TextBox1. The fields end up holding the loaded tables.
    ''' </summary>
    Private Sub CargarFormaDePago()
        MakeTableFormaPago()
        MakeTableCheque()
        MakeTableTarjetaFormaPago()
        MakeTableNotaCredito()
        MakeTableRetencion()

        detFormaPago = sentCompras.DsRecorrerFormasPago(Val(TextBox1.Text))
        dtCheque = sentCompras.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentCompras.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentCompras.DsRecorrerNotaCredito(Val(TextBox1.Text))
        dtRetencion = sentCompras.DsRecorrerRetencion(Val(TextBox1.Text))

    End Sub
    ''' <summary>
    ''' Same load pattern for the expense-type detail of the purchase.
    ''' </summary>
    Private Sub CargarTipoGasto()
        MakeTableTipoGasto()
        dtTipoGasto = sentCompras.DsRecorrerDetalleTipoGasto(Val(TextBox1.Text))

    End Sub

    ''' <summary>
    ''' Adds up all payment lines in the purchase currency (TextBox6) and checks the sum against the
    ''' purchase total.
    ''' </summary>
    Private Function TotalFormaPago() As Boolean
        Dim Decimales As Integer
        Dim Importe_ As Decimal = 0
        Dim importe_mas As Decimal = 0
        Dim importe As Decimal = 0
        Dim cotizacion As Decimal
        Dim I As Integer
        For I = 0 To detFormaPago.Rows.Count - 1
            importe = detFormaPago.Rows(I).Item("IMPORTE")
            If TextBox6.Text = detFormaPago.Rows(I).Item("NUMMONEDA") Then
                Importe_ = Importe_ + CDec(detFormaPago.Rows(I).Item("IMPORTE"))
            Else
                ' A foreign-currency line is converted as amount × COTIZACION1 / COTIZACION2. For
                ' example, 100 × 7000 / 1 = 700000.
                cotizacion = detFormaPago.Rows(I).Item("COTIZACION1")
                importe_mas = importe * cotizacion
                cotizacion = detFormaPago.Rows(I).Item("COTIZACION2")
                ' The result is rounded to whole units when the purchase currency has zero
                ' DECIMALES, and otherwise to CANDECIMALESIMPORTE places. This lookup is repeated
                ' for each foreign line.
                If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Replace("'", "''"), EmpCodigo) = 0 Then
                    Decimales = 0
                Else
                    Decimales = CANDECIMALESIMPORTE

                End If
                Importe_ = Importe_ + Math.Round(importe_mas / cotizacion, Decimales)


            End If
        Next
        ' Fails only when some amount was entered and it differs from the total. A zero sum, for
        ' example with no payment lines, passes.
        If Importe_ <> CDec(TxtMoneda12.Text) And Importe_ <> 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Works out the withholding amount into TxtMoneda33 and sets GenerarRetencion. Both are zero
    ''' unless the form is editable, RadioButton1 is checked and the amounts allow it.
    ''' </summary>
    Private Sub VerificaRetencion()
        If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
            Dim tablaAux As New DataTable
            tablaAux.Rows.Clear()

            TxtMoneda33.Text = 0
            ' An empty date is set to today.
            If Fecha1.FechaCadena = "" Then
                Fecha1.Text = Today.ToShortDateString
            End If
            If TxtMoneda9.Text <> "" And TxtMoneda11.Text <> "" Then
                If CDec(TxtMoneda8.Text) - CDec(TxtMoneda11.Text) >= CDec(TxtMoneda31.Text) Then ' base imponible menor de total = hace retenecion
                    GenerarRetencion = 1
                    ' Withholding = TxtMoneda11 × percentage / 100, rounded to candecimales. For
                    ' example, 1000 at 30 gives 300.
                    TxtMoneda33.Text = Math.Round((CDec(TxtMoneda11.Text) * CDec(TxtMoneda30.Text)) / 100, candecimales)
                    TxtMoneda33.TextoSQL(TxtMoneda33.Text)

                Else
                    GenerarRetencion = 0
                    TxtMoneda33.TextoSQL(0)
                End If
            Else
                GenerarRetencion = 0
                TxtMoneda33.TextoSQL(0)
            End If
        Else
            GenerarRetencion = 0
            TxtMoneda33.TextoSQL(0)
        End If

    End Sub
    ''' <summary>
    ''' Loads the default withholding type's percentage and minimum base into TxtMoneda30 and
    ''' TxtMoneda31, using PRIORIDAD to pick the default.
    ''' </summary>
    Private Sub PorcentajePredeterminado()
        Try
            Dim dsPor As New DataSet

            TxtMoneda30.Text = ""


            dsPor = funcion.Predeterminado("CODTIPORETEN", "PORCENTAJE", "BASEMINIMA", "TIPORETENCION", EmpCodigo, "PRIORIDAD")
            ' Old bindings are removed first, because adding a second binding to the same Text
            ' property throws, and this method can run again.
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda31.DataBindings.Clear()


            TxtMoneda30.TxtMonedaDecimales = 2
            TxtMoneda31.TxtMonedaDecimales = candecimales


            ' Binds the boxes to the first row of the returned table named "Table".
            TxtMoneda30.DataBindings.Add(New Binding("Text", dsPor, "Table.PORCENTAJE"))
            TxtMoneda31.DataBindings.Add(New Binding("Text", dsPor, "Table.BASEMINIMA"))

            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            ' The minimum base is divided by TxtMoneda1 and rounded. For example, 500000 / 5000 =
            ' 100. A zero in TxtMoneda1 throws, and the catch shows the error.
            TxtMoneda31.Text = Math.Round(CDec(TxtMoneda31.Text) / CDec(TxtMoneda1.Text), candecimales)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error. An empty percentage means no default row was bound, so the
            ' user is asked to enter one.
            If TxtMoneda30.Text = "" Then
                Mensaje("No existe un porcentaje predeterminado, por favor ingrese uno")
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Recalculates the withholding on every change while the form is editable. Suppliers whose
    ''' EXENTO lookup is not 0 get both the withholding-related amounts set to zero instead.
    ''' </summary>
    Private Sub TxtMoneda11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda11.TextChanged
        If cmdGrabar.Enabled = True Then
            If funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text.Replace("'", "''"), EmpCodigo) = 0 Then
                VerificaRetencion()
            Else
                TxtMoneda32.Text = 0
                TxtMoneda33.Text = 0

            End If
        End If
    End Sub

End Class
End Namespace
