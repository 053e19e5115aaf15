' Handles the purchase form's card-range, payment-method and retention work. It opens the range
' and serial panels, and checks a typed card-number range against saved stock. It links a payment
' order and computes the retention amount. The in-memory tables detFormaPago, dtCheque, dtTarjeta,
' dtNotaCredito and dtRetencion are built or loaded here, passed to the ComprasFormaPago dialog
' and taken back from it when it returns OK. Those tables must exist before cmdFormaPago_Click
' runs. The payment-order lookup checks RadioButton1, and VerificaRetencion only computes a
' retention while RadioButton1 is checked.
Imports System.Data
Imports SentCompras
Imports Reportes
Imports Funcion


Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each panel button runs DeshabilitarPaneles, shows its own panel on top and moves focus to
    ''' the panel's exit or action button.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click

        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        cmdSalirRango.Focus()
    End Sub
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click

        DeshabilitarPaneles()
        Panel7.Visible = True
        Panel7.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub
    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox22.Enabled = False
        Button6.Focus()
    End Sub
    Private Sub pbEliminarTarjetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub
    ''' <summary>
    ''' Closes the range panel opened by cmdMostrarTPY_Click, runs HabilitarPaneles and moves focus
    ''' to TextBox9.
    ''' </summary>
    Private Sub _Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Fills the range end from the range start, then trims the range at the first number already
    ''' in stock. It runs only when a start is typed and the end box is still empty, so an end the
    ''' user typed is never recomputed.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim Cantidad As Decimal = 0
        If TextBox5.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 Then
            If TextBox5.Text.Trim.Length > 0 Then
                ' Rejects the start number when the lookup counts it as already loaded, still in
                ' state 0, for the product held in TextBox9.Tag.
                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", TextBox5.Text.Trim.Replace("'", "''") & "' AND  CODPRODUCTO = " & TextBox9.Tag & " AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Mensajes("Número de Tpy ya se encuentra cargado en el Stock de Tpy...")
                    TextBox5.Focus()
                    Exit Sub
                Else
                    If IsNumeric(TextBox5.Text.Trim) Then
                        ' Adds up the quantities already assigned in detTarjeta to the same
                        ' product. The filter is cleared right after so later readers of the
                        ' shared view see every row.
                        detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                        For i As Long = 0 To detTarjeta.DefaultView.Count - 1
                            Cantidad += detTarjeta.DefaultView.Item(i).Item("Cantidad")
                        Next
                        detTarjeta.DefaultView.RowFilter = ""

                        ' The end is start + CantidadAux - 1 - already assigned. Example: start
                        ' "00100", CantidadAux 50, assigned 20 gives 100 + 29 = 129.
                        TextBox20.Text = Val(TextBox5.Text) + (CantidadAux - 1 - Cantidad)
                        ' Val drops leading zeros, so the end is left-padded to the start's
                        ' length. For example "129" becomes "00129" to match "00100". An end
                        ' longer than the start is left as it is.
                        If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                            For i As Long = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                                TextBox20.Text = "0" & TextBox20.Text
                            Next i
                        End If
                    End If
                End If

            End If
            If TextBox20.Text.Length > 0 Then
                Dim ECT As String = ""
                Dim numerodesde As Long = Val(TextBox5.Text) ' Tomamos el numero desde en el que comienza para hacer el recorrido FOR
                Dim numerofin As Long = Convert.ToInt64(CDec(TextBox20.Text))
                ' Realizara la busqueda y confimacion  de rango si es que hay thigos duplicado 
                For numerodesde = numerodesde To numerofin
                    ECT = funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & numerodesde & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                    If ECT <> "0" Then
                        Dim Texto As String = "El número de TPY " & ECT & " ya existe en su stock"
                        Dim TextoFin As Long = numerodesde - 1
                        Mensaje(Texto, Nothing)

                        ' If the number just before the conflict is free, the end is cut back to
                        ' it. Otherwise the end is cleared and the user must type a new start.
                        If funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & TextoFin & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo) = "0" Then 'validamos si tenemos una cadena atras que el numero de desde sea menor
                            TextBox20.Text = TextoFin
                        Else
                            TextBox20.Text = ""
                            TextBox5.Focus()
                        End If
                        Exit For
                    End If
                Next numerodesde
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the card ranges of each detCompra product into its Rangos column, as "desde / hasta
    ''' --  " pieces joined together. Example: ranges 100-129 and 200-210 give "100 / 129  --  200 /
    ''' 210  --  ". The text lives in those columns, because rango is reset after each row.
    ''' </summary>
    Public Function CapturarRangos() As String
        Dim rango As String
        rango = ""
        If detTarjeta.Rows.Count = 0 Then
            rango = "0"
        End If
        rango = ""

        For i As Long = 0 To detCompra.Rows.Count - 1
            ' The filter only tests whether the product has any card rows. It is cleared before
            ' the full Rows scan, so the view is left unfiltered on both branches.
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows(i).Item("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""
                For j As Long = 0 To detTarjeta.Rows.Count - 1
                    If detCompra.Rows(i).Item("CodProducto") = detTarjeta.Rows(j).Item("CodProducto") Then
                        rango = rango & detTarjeta.Rows(j).Item("DesdeCodigo") & " / " & detTarjeta.Rows(j).Item("HastaCodigo") & Space(2) & " -- " & Space(2)
                    End If
                Next
            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If
            detCompra.Rows(i).Item("Rangos") = rango
            rango = ""
        Next
        Return rango
    End Function

    ''' <summary>
    ''' Links a payment order only while saving is enabled and the caption is "&amp;Grabar". The
    ''' order must match the purchase currency, have a balance above zero, be in state 1 and not be
    ''' tied to any purchase.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        If cmdGrabar.Enabled Then
            If TextBox23.Text.Trim.Length <> 0 And cmdGrabar.Text = "&Grabar" Then
                TextBox23.Text = funcion.Descripcion_Tabla("NROORDEN", "ORDENPAGO", "CODMONEDA = " & Val(TextBox6.Tag) & " AND SALDO > 0 AND NROORDEN = " & Val(TextBox23.Text.Trim) & " AND CODEMPRESA = " & EmpCodigo & " AND ESTADO = 1 AND CODCOMPRA IS NULL ----", "", EmpCodigo)
                ' The lookup returns "0" when no order matches, and then the order number and
                ' amount are cleared.
                If TextBox23.Text = "0" Then
                    Mensaje("Número Orden Pago no Existe...", WinPopup1)
                    TextBox23.Text = ""
                    TxtMoneda29.Text = 0
                    TextBox23.Focus()
                Else
                    TxtMoneda29.Text = funcion.Descripcion_Tabla("''), LTRIM(STR(IMPORTE,18,2)", "ORDENPAGO", "NROORDEN", TextBox23.Text.Trim, EmpCodigo)
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    ' Checking RadioButton1 is what later lets VerificaRetencion compute a
                    ' retention.
                    RadioButton2.Checked = False
                    RadioButton1.Checked = True
                End If
            Else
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
    ''' Callers may pass a lookup result directly, so "0" shows nothing. Any other text is shown in
    ''' a popup that appears and hides on its own.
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
    ''' Opens the payment dialog, but only for a purchase total that is not empty and not zero.
    ''' </summary>
    Private Sub cmdFormaPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFormaPago.Click

        COD_SUCURSAL = CLng(TextBox8.Tag)

        If TxtMoneda12.Text = "" Then
            TextBox9.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda12.Text) = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If

        TipoComprobante = 0

        Dim CompraFormaPago As New ComprasFormaPago

        ' The dialog receives the current payment, cheque, credit-note, card and retention tables
        ' and shows the purchase total and supplier. It may replace those tables when it returns
        ' OK.
        CompraFormaPago.canDecimales = candecimales
        CompraFormaPago.CodigoCompra = Val(TextBox1.Text)
        CompraFormaPago.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
        CompraFormaPago.importeTotal = CDec(TxtMoneda12.Text)
        CompraFormaPago.NumMoneda = TextBox6.Text.Trim
        CompraFormaPago.detFormaPagoDatos = detFormaPago
        CompraFormaPago.detChequeDatos = dtCheque
        CompraFormaPago.detNotaCreditoDatos = dtNotaCredito
        CompraFormaPago.detTarjetaDatos = dtTarjeta
        CompraFormaPago.detRetencionDatos = dtRetencion
        CompraFormaPago.Label75.Text = TxtMoneda12.Text
        CompraFormaPago.Fecha3.Text = Fecha1.Text
        CompraFormaPago.DesProveedor = Label19.Text.Trim
        CompraFormaPago.CodProveedor = Val(TextBox2.Tag)
        CompraFormaPago.TipoComprobante = TipoComprobante
        ' The "&GrabarMod." caption marks an edit of a saved purchase, and the dialog gets that as
        ' grabar = 1.
        If cmdGrabar.Text = "&GrabarMod." Then CompraFormaPago.grabar = 1 Else CompraFormaPago.grabar = 0
        ' An empty retention total is set to 0 first, because CDec on an empty string would throw
        ' on the next step.
        If TxtMoneda33.Text = "" Then
            TxtMoneda33.TextoSQL(0)
        End If

        CompraFormaPago.TxtTotalImporteRetencion.Text = CDec(TxtMoneda33.Text)
        ' With saving enabled the dialog is editable. On OK the form takes back all five tables,
        ' the retention stamp and the dialog's date, and sets modificaPagos to 1. Cancel restores
        ' the form's own date and sets modificaPagos to 0.
        If cmdGrabar.Enabled Then
            CompraFormaPago.modificar = 1

            If CompraFormaPago.ShowDialog = Windows.Forms.DialogResult.OK Then
                detFormaPago = CompraFormaPago.detFormaPago
                dtCheque = CompraFormaPago.dtCheque
                dtTarjeta = CompraFormaPago.dtTarjeta
                dtNotaCredito = CompraFormaPago.dtNotaCredito
                dtRetencion = CompraFormaPago.dtRetencion
                timbradoRetencion = CompraFormaPago.timbradoRetencion

                cmdFormaPago.Tag = CompraFormaPago.Fecha2.FechaCadena
                modificaPagos = 1
            Else
                cmdFormaPago.Tag = Fecha1.FechaCadena
                modificaPagos = 0
            End If

            CompraFormaPago.Dispose()
            cmdGrabar.Focus()
        Else
            modificaPagos = 0
            CompraFormaPago.modificar = 0
            CompraFormaPago.ShowDialog()
            CompraFormaPago.Dispose()
            cmdNuevo.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Builds the empty payment-line table keyed on LIN, so a duplicate line number is rejected.
    ''' Rates and amounts are stored as text, which is why TotalFormaPago converts them with CDec.
    ''' </summary>
    Private Sub MakeTableFormaPago()
        detFormaPago = New DataTable("detFormaPago")

        Dim PrimaryKeyCol(1) As DataColumn
        'aqui se crean las columnas para la forma de pago
        Dim codigo As New DataColumn("LIN", GetType(System.Int64))
        Dim Fuente As New DataColumn("CODTIPOPAGO", GetType(System.Int64))
        Dim DesFuente As New DataColumn("NUMTIPOPAGO", GetType(System.String))
        Dim codCliente As New DataColumn("CODMONEDA", GetType(System.Int64))
        Dim desCliente As New DataColumn("NUMMONEDA", GetType(System.String))
        Dim cot As New DataColumn("COTIZACION1", GetType(System.String))
        Dim cot2 As New DataColumn("COTIZACION2", GetType(System.String))
        Dim monto As New DataColumn("IMPORTE", GetType(System.String))
        Dim num As New DataColumn("NUMCAJA", GetType(System.String))
        Dim numerocaja As New DataColumn("NUMEROCAJA", GetType(System.String))
        Dim CodConcepto As New DataColumn("CODCONCEPTO", GetType(System.Int64))
        Dim NumConcepto As New DataColumn("NUMCONCEPTO", GetType(System.String))
        Dim DesConcepto As New DataColumn("DESCONCEPTO", GetType(System.String))
        Dim numeroegreso As New DataColumn("NUMEROEGRESO", GetType(System.String))

        'Agrega las columnas
        detFormaPago.Columns.Add(codigo)
        PrimaryKeyCol(0) = codigo
        detFormaPago.PrimaryKey = PrimaryKeyCol
        detFormaPago.Columns.Add(Fuente)
        detFormaPago.Columns.Add(DesFuente)
        detFormaPago.Columns.Add(codCliente)
        detFormaPago.Columns.Add(desCliente)
        detFormaPago.Columns.Add(cot)
        detFormaPago.Columns.Add(cot2)
        detFormaPago.Columns.Add(monto)
        detFormaPago.Columns.Add(num)
        detFormaPago.Columns.Add(numerocaja)
        detFormaPago.Columns.Add(CodConcepto)
        detFormaPago.Columns.Add(NumConcepto)
        detFormaPago.Columns.Add(DesConcepto)
        detFormaPago.Columns.Add(numeroegreso)

    End Sub

    ''' <summary>
    ''' Cheque lines, keyed on Linea.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim PrimaryKeyCol(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim cod As New DataColumn("CodBanco", GetType(System.Int32))
        Dim Des As New DataColumn("Banco", GetType(System.String))
        Dim Cue As New DataColumn("Cuenta", GetType(System.String))
        Dim NumCheque As New DataColumn("Numero", GetType(System.String))
        Dim Bene As New DataColumn("Beneficiario", GetType(System.String))
        Dim Ven As New DataColumn("Vencimiento", GetType(System.String))
        Dim CodDeb As New DataColumn("CodDebito", GetType(System.Int32))
        dtCheque.Columns.Add(Linea)
        PrimaryKeyCol(0) = Linea
        dtCheque.PrimaryKey = PrimaryKeyCol
        dtCheque.Columns.Add(cod)
        dtCheque.Columns.Add(Des)
        dtCheque.Columns.Add(Cue)
        dtCheque.Columns.Add(NumCheque)
        dtCheque.Columns.Add(Bene)
        dtCheque.Columns.Add(Ven)
        dtCheque.Columns.Add(CodDeb)
    End Sub
    ''' <summary>
    ''' Card payment lines, keyed on Linea.
    ''' </summary>
    Private Sub MakeTableTarjetaFormaPago()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim PrimaryKeyCol(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim cod As New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim tipo As New DataColumn("TipoTarjeta", GetType(System.String))
        Dim Num As New DataColumn("Numero", GetType(System.String))
        dtTarjeta.Columns.Add(Linea)
        PrimaryKeyCol(0) = Linea
        dtTarjeta.PrimaryKey = PrimaryKeyCol
        dtTarjeta.Columns.Add(cod)
        dtTarjeta.Columns.Add(tipo)
        dtTarjeta.Columns.Add(Num)
    End Sub
    ''' <summary>
    ''' Credit-note lines hold only a line number and a note number.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim PrimaryKeyCol(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim Num As New DataColumn("Numero", GetType(System.String))
        dtNotaCredito.Columns.Add(Linea)
        PrimaryKeyCol(0) = Linea
        dtNotaCredito.PrimaryKey = PrimaryKeyCol
        dtNotaCredito.Columns.Add(Num)
    End Sub
    ''' <summary>
    ''' Retention voucher lines, with the voucher, retention code, number, date and stamp all kept
    ''' as text.
    ''' </summary>
    Private Sub MakeTableRetencion()
        dtRetencion = New DataTable("dtRetencion")
        dtRetencion.Clear()
        Dim PrimaryKeyCol(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodCom As New DataColumn("CODCOMPROBANTERET", GetType(System.Int32))
        Dim NumCom As New DataColumn("NUMCOMPROBANTERET", GetType(System.String))
        Dim DesCom As New DataColumn("DESCOMPROBANTERET", GetType(System.String))
        Dim codRet As New DataColumn("CODIGORET", GetType(System.String))
        Dim numRet As New DataColumn("NUMERORET", GetType(System.String))
        Dim FechaRet As New DataColumn("FECHARET", GetType(System.String))
        Dim TimbradoRet As New DataColumn("TIMBRADORET", GetType(System.String))
        dtRetencion.Columns.Add(Linea)
        PrimaryKeyCol(0) = Linea
        dtRetencion.PrimaryKey = PrimaryKeyCol
        dtRetencion.Columns.Add(CodCom)
        dtRetencion.Columns.Add(NumCom)
        dtRetencion.Columns.Add(DesCom)
        dtRetencion.Columns.Add(codRet)
        dtRetencion.Columns.Add(numRet)
        dtRetencion.Columns.Add(FechaRet)
        dtRetencion.Columns.Add(TimbradoRet)
    End Sub

    ''busca las formas de pago para mostrar en la modificacion de las facturas
    Private Sub CargarFormaDePago()
        ' Fresh empty tables are assigned first. Each one is then replaced by the saved rows
        ' loaded for the purchase code in TextBox1.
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
    Private Sub CargarTipoGasto()
        MakeTableTipoGasto()
        dtTipoGasto = sentCompras.DsRecorrerDetalleTipoGasto(Val(TextBox1.Text))
    End Sub
    ''' <summary>
    ''' Converts every payment line into the purchase currency and compares the sum with the
    ''' purchase total in TxtMoneda12. It returns True on a match, and also when the sum is zero, as
    ''' with no lines.
    ''' </summary>
    Private Function TotalFormaPago() As Boolean
        Dim decimales As Integer
        Dim total As Decimal = 0
        Dim cot As Decimal = 0
        Dim imp As Decimal = 0
        Dim impAux As Decimal = 0
        For num As Integer = 0 To detFormaPago.Rows.Count - 1
            impAux = CDec(detFormaPago.Rows(num).Item("IMPORTE"))
            If TextBox6.Text = detFormaPago.Rows(num).Item("NUMMONEDA") Then
                total = total + CDec(detFormaPago.Rows(num).Item("IMPORTE"))
            Else
                ' A line in another currency is amount * COTIZACION1 / COTIZACION2. Example:
                ' amount 100, COTIZACION1 7000, COTIZACION2 1 gives 700000.
                cot = detFormaPago.Rows(num).Item("COTIZACION1")
                imp = impAux * cot
                cot = detFormaPago.Rows(num).Item("COTIZACION2")
                ' The converted line is rounded to 0 places when the purchase currency has
                ' DECIMALES 0. Otherwise it is rounded to CANDECIMALESIMPORTE places.
                If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)) = 0 Then
                    decimales = 0
                Else
                    decimales = CANDECIMALESIMPORTE
                End If
                total = total + Math.Round(CDec(imp / cot), decimales)

            End If
        Next
        If total <> CDec(TxtMoneda12.Text) And total <> 0 Then Return False Else Return True
    End Function

    ''' <summary>
    ''' Sums the exempt and taxed amounts of the rows whose MOVIMIENTO is 1 and compares the sum
    ''' with TxtMoneda9. A zero sum also passes.
    ''' </summary>
    Private Function TotalTipoGasto() As Boolean
        Dim total As Decimal = 0

        For num As Integer = 0 To dtTipoGasto.Rows.Count - 1
            If dtTipoGasto.Rows(num).Item("MOVIMIENTO") = 1 Then
                total = total + CDec(dtTipoGasto.Rows(num).Item("IMPORTEEXENTA")) + CDec(dtTipoGasto.Rows(num).Item("IMPORTEGRAVADA"))
            End If
        Next
        If total <> CDec(TxtMoneda9.Text) And total <> 0 Then Return False Else Return True
    End Function

    ''' <summary>
    ''' Sets GenerarRetencion and the retention amount in TxtMoneda33. Both are reset to 0 unless
    ''' saving is enabled and RadioButton1 is checked.
    ''' </summary>
    Private Sub VerificaRetencion()
        If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
            Dim dt2 As DataTable
            dt2 = New DataTable
            dt2.Rows.Clear()
            TxtMoneda33.Text = 0
            ' An empty date is filled with today.
            If Fecha1.FechaCadena = "" Then
                Fecha1.Text = Today.ToShortDateString()
            End If
            If TxtMoneda9.Text <> "" And TxtMoneda11.Text <> "" Then
                ' A retention is generated only when TxtMoneda8 minus TxtMoneda11 reaches the
                ' limit in TxtMoneda31.
                If (CDec(TxtMoneda8.Text) - CDec(TxtMoneda11.Text)) >= CDec(TxtMoneda31.Text) Then

                    GenerarRetencion = 1
                    ' The retention is TxtMoneda11 times the percentage in TxtMoneda30, rounded to
                    ' candecimales places. Example: 1000 at 30 gives 300.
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
End Class
End Namespace
