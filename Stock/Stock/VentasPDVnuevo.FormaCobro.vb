' Supports a sales entry form. It suggests a product price from the chosen list, checks requested
' quantities against branch stock, opens the new-customer and payment dialogs, and builds or
' reloads the tables that hold the sale's payments. dtFormaCobro, dtCheque, dtTarjeta and
' dtNotaCredito are shared form state. The MakeTable routines create them empty, CargarFormacobro
' replaces them with stored rows for the sale in TextBox1, and MostrarDataGridCaja passes them to
' VentasFormaCobro and takes edited ones back. Package quantities typed in TxtMoneda32 become unit
' quantities in TxtMoneda3 through chained Validated handlers.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Funcion
Imports Stock.MensajesGenericoDesicion

Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Looks for the best price of the product in list CODIGO_LISTA in up to five passes over its
    ''' price rows, each pass looser than the last. It stores the result in precioventalistaActual,
    ''' which stays 0 when no row of that list exists. Passes 3 to 5 convert the stored price as
    ''' price * TxtMoneda24 / TxtMoneda1, then round it with Ajuste to canDecimales; for example, 10
    ''' * 7000 / 1 gives 70000 before rounding.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i As Integer
        Dim orden As Integer
        Dim PrecioCodProveedor As Decimal
        Dim precioventa As Decimal
        Dim precioMonedaActual As Decimal


        Dim PrecioCodMoneda As Long
        Dim PrecioCodPrioridad As Integer
        Dim PrecioCodLista As Long = CODIGO_LISTA

        Dim k As Decimal
        Dim m As Decimal

        ' detPrecio is a form field, so the rows loaded here stay available to other code after
        ' this method returns.
        Dim dsPrecio As DataSet = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = dsPrecio.Tables("Table")
        precioventa = 0
        orden = 1

        ' A match sets orden to 5, and the increment at the bottom makes it 6, which ends the loop
        ' after the current pass.
        Do While orden <= 5
            For i = 0 To detPrecio.Rows.Count - 1
                PrecioCodMoneda = detPrecio.Rows(i).Item("codmoneda")
                ' These calls run for every row before the match test, so decimals and rates
                ' follow each row's currency while scanning.
                Me.DecimalPrecio(PrecioCodMoneda)
                Me.CotizacionMonedaPrecio(PrecioCodMoneda)
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                ' The price comes back from the text box as a Decimal through VB's implicit string
                ' conversion, which follows the current culture.
                precioMonedaActual = txtPrecio.Text
                PrecioCodProveedor = detPrecio.Rows(i).Item("codlista")

                Select Case orden
                    'LISTA SELECCIONADA S/[IMPORTE] 
                    Case Is = 1
                        ' Pass 1 needs the list, the currency in TextBox6.Tag and the priority in
                        ' TextBox14.Tag to match exactly. The stored price is used unconverted.
                        If (detPrecio.Rows(i).Item("codlista") = PrecioCodLista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag) Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioventa = txtPrecio.Text
                            orden = 5
                            Exit For
                        End If
                    Case Is = 2
                        ' Pass 2 drops the priority test but still requires the currency in
                        ' TextBox6.Tag.
                        If (detPrecio.Rows(i).Item("CODLISTA") = PrecioCodLista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag) Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioventa = txtPrecio.Text
                            orden = 5
                            Exit For
                        End If
                    Case Is = 3
                        ' Pass 3 accepts the currency in TextBox15.Tag and converts its price with
                        ' the rate formula.
                        If (detPrecio.Rows(i).Item("CODLISTA") = PrecioCodLista And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag) Then
                            k = TxtMoneda1.Text
                            m = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((precioMonedaActual * m) / k), canDecimales)
                            precioventa = txtPrecio.Text
                            orden = 5
                            Exit For
                        End If
                    Case Is = 4
                        ' Pass 4 does the same for the currency in TextBox16.Tag.
                        If (detPrecio.Rows(i).Item("CODLISTA") = PrecioCodLista And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag) Then
                            k = TxtMoneda1.Text
                            m = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((precioMonedaActual * m) / k), canDecimales)
                            precioventa = txtPrecio.Text
                            orden = 5
                            Exit For
                        End If
                    Case Is = 5
                        ' Pass 5 accepts any row of the list and has no Exit For, so the last
                        ' matching row in table order sets the price.
                        If detPrecio.Rows(i).Item("CODLISTA") = PrecioCodLista Then
                            k = TxtMoneda1.Text
                            m = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((precioMonedaActual * m) / k), canDecimales)
                            precioventa = txtPrecio.Text
                            orden = 5
                        End If
                End Select
            Next i
            orden = orden + 1
        Loop
        Me.precioventalistaActual = precioventa

    End Sub


    ''' <summary>
    ''' Makes the order header fields read-only. It undoes only part of what
    ''' DesBloquearDatosDePedido enables.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        Me.txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True

        TextBox2.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox18.ReadOnly = True
    End Sub

    Private Sub TxtMoneda32_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda32.TextChanged

    End Sub

    ''' <summary>
    ''' Reopens the header fields. It also enables the product and quantity boxes, which
    ''' BloquearDatosDePedido leaves alone.
    ''' </summary>
    Private Sub DesBloquearDatosDePedido()
        Me.txtNumSucursal.ReadOnly = False
        TextBox6.ReadOnly = False

        TextBox2.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox18.ReadOnly = False
        TextBox9.ReadOnly = False
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda32.Enabled = True

    End Sub
    ''' <summary>
    ''' Returns the quantity that may be sold from the branch's stock row, or 0 when the branch has
    ''' no row for the product. The shared reader dr is closed on every return path.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        dr = Me.sentVentas.Producto_Sucursal(codProducto, codSucursal)
        If dr.HasRows = False Then
            dr.Close()
            ValidarCantidad = 0
        Else
            dr.Read()
            Dim cantProductoSucursal As Decimal
            cantProductoSucursal = dr.Item("cantidad")
            ' With StockNegativo at 0, sales cannot exceed stock. A request of 5 against a stock
            ' of 3 returns 3, and stock at or below zero returns 0.
            If StockNegativo = 0 Then
                If cantProductoSucursal > 0 Then
                    If cantidad > cantProductoSucursal Then
                        dr.Close()
                        Return cantProductoSucursal
                    End If
                Else
                    dr.Close()
                    Return 0
                End If
            Else
                ' When sales are allowed past stock, the user is asked to confirm. An answer of
                ' "NO", or no answer, returns 0.
                If cantidad > cantProductoSucursal Then
                    confirmarVentaMercaderiaSinStock()
                    If ((sino = "NO") Or (sino = "")) Then
                        dr.Close()
                        Return 0
                    End If
                End If
            End If

            dr.Close()
            ' Reached in the remaining cases, and it returns the branch stock rather than the
            ' requested quantity. A request of 2 against a stock of 3 returns 3.
            Return cantProductoSucursal

        End If
    End Function
    ''' <summary>
    ''' Opens the quick customer dialog with the typed code in both of its code boxes. On OK it
    ''' copies the new customer's code and name back into the form; on cancel it clears the
    ''' customer.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")
        Mensaje("Ingrese datos del Nuevo Cliente")
        Dim frm As New ClienteRapido

        frm.codSucursal = Me.txtNumSucursal.Tag
        frm.win = Me.WinPopup1
        frm.TextBox1.Text = codigo
        frm.TextBox5.Text = codigo

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.TextBox2.Text = frm.TextBox1.Text
            Me.Label19.Text = frm.TextBox3.Text & " " & frm.TextBox2.Text
        Else
            Me.TextBox2.Tag = 0
            Me.TextBox2.Text = ""
            Me.Label19.Text = ""
        End If

        frm.Dispose()
        Me.Enabled = True
        ' Runs the customer validation again so that the rest of the form reacts to the new or
        ' cleared customer.
        TextBox2_Validated(Nothing, Nothing)
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' With no detail lines, focus goes back to the product box; otherwise the payment dialog
    ''' opens.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
        Else
            'Chequeamos que tenga Detalle
            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
                Exit Sub
            Else
                MostrarDataGridCaja()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the payment dialog for the current total. It returns early, focusing the product box,
    ''' when the total in TxtMoneda12 is empty or zero.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Dim frm As VentasFormaCobro
        Try


            If Me.TxtMoneda12.Text = "" Then
                Me.TextBox9.Focus()
                Exit Sub
            End If
            If CDec(Me.TxtMoneda12.Text) = 0 Then
                Me.TextBox9.Focus()
                Exit Sub
            End If
            totalventa = Me.TxtMoneda12.TxtMonedaBase
            frm = New VentasFormaCobro
            frm.Label40.Text = NumeroCaja
            frm.Label41.Text = DesCobrador
            frm.canDecimales = canDecimales
            frm.CodigoVenta = Val(TextBox1.Text)

            ' CDec throws on non-numeric text; the Catch below reports such failures in a message
            ' box.
            frm.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)

            frm.importeTotal = TxtMoneda12.Text
            frm.NumMoneda = TextBox6.Text.Trim
            frm.Label75.Text = TxtMoneda12.Text
            frm.Fecha1.Text = TextBox5.Text.Trim
            frm.DesProveedor = Label19.Text.Trim
            frm.CodProveedor = Val(TextBox2.Tag)
            frm.TextBox1.Text = NumeroCaja
            frm.TextBox1.Tag = NumCaja

            ' Reads the customer's credit limit, rounded to a whole number, with a null limit read
            ' as 0.
            totalLineaCredito = Principal.funcion.Descripcion_Tabla("CAST(ROUND(ISNULL(LIMCREDITO,0),0) AS INTEGER)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            ImporteDiferido = saldoclienteCopia1()


            'for debug
            Dim kkk As Object = dtFormaCobro.Rows.Count

            frm.detFormaCobro = dtFormaCobro
            frm.detFormaCobroDatos = dtFormaCobro
            frm.detChequeDatos = dtCheque
            frm.detNotaCreditoDatos = dtNotaCredito
            frm.detTarjetaDatos = dtTarjeta

            ' Payments can be edited only while saving is enabled (modificar = 1). Only then, and
            ' only on OK, are the edited tables and the change and total-paid labels copied back.
            If Me.cmdGrabar.Enabled = True Then
                frm.modificar = 1
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    dtFormaCobro = frm.detFormaCobro

                    'for debug
                    Dim kk As Object = dtFormaCobro.Rows.Count


                    dtCheque = frm.dtCheque
                    dtTarjeta = frm.dtTarjeta
                    dtNotaCredito = frm.dtNotaCredito
                    vuelto = frm.Label73.Text.Trim
                    totalcobrado = frm.Label74.Text.Trim
                End If
                frm.Dispose()
                Me.cmdGrabar.Focus()
            Else
                ' Otherwise the dialog opens in view mode (modificar = 0) and its results are
                ' discarded.
                frm.modificar = 0
                frm.ShowDialog()
                frm.Dispose()
                Me.cmdNuevo.Focus()
            End If


        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Builds an empty payment-lines table keyed on Linea, so adding two rows with the same Linea
    ''' raises a constraint error. Rates and amounts are stored as strings.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        Dim PrimaryKey(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CodForCobro As DataColumn = New DataColumn("CodForCobro", GetType(Integer))
        Dim FormaCobro As DataColumn = New DataColumn("FormaCobro", GetType(String))
        Dim CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(Integer))
        Dim Moneda As DataColumn = New DataColumn("Moneda", GetType(String))
        Dim Cotizacion1 As DataColumn = New DataColumn("Cotizacion1", GetType(String))
        Dim Cotizacion2 As DataColumn = New DataColumn("Cotizacion2", GetType(String))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(String))

        dtFormaCobro.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtFormaCobro.PrimaryKey = PrimaryKey

        dtFormaCobro.Columns.Add(CodForCobro)
        dtFormaCobro.Columns.Add(FormaCobro)
        dtFormaCobro.Columns.Add(CodMoneda)
        dtFormaCobro.Columns.Add(Moneda)
        dtFormaCobro.Columns.Add(Cotizacion1)
        dtFormaCobro.Columns.Add(Cotizacion2)
        dtFormaCobro.Columns.Add(Importe)
    End Sub

    ''' <summary>
    ''' Builds the empty cheque table, keyed on Linea like the payment table.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Dim PrimaryKey(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CodBanco As DataColumn = New DataColumn("CodBanco", GetType(Integer))
        Dim Banco As DataColumn = New DataColumn("Banco", GetType(String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(String))
        Dim CodEstado As DataColumn = New DataColumn("CodEstado", GetType(Integer))
        Dim Librador As DataColumn = New DataColumn("Librador", GetType(String))
        Dim Vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(String))

        dtCheque.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtCheque.PrimaryKey = PrimaryKey

        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(CodEstado)
        dtCheque.Columns.Add(Librador)
        dtCheque.Columns.Add(Vencimiento)
    End Sub

    ''' <summary>
    ''' Builds the empty card table, keyed on Linea.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim PrimaryKey(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CodTarjeta As DataColumn = New DataColumn("CodTarjeta", GetType(Integer))
        Dim NumTarjeta As DataColumn = New DataColumn("NumTarjeta", GetType(String))
        Dim TipoTarjeta As DataColumn = New DataColumn("TipoTarjeta", GetType(String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(String))
        dtTarjeta.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtTarjeta.PrimaryKey = PrimaryKey
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(NumTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' Builds the empty credit-note table, keyed on Linea with only a number column.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim PrimaryKey(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(String))

        dtNotaCredito.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtNotaCredito.PrimaryKey = PrimaryKey
        dtNotaCredito.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' Replaces all four payment tables with the stored data of the sale numbered in TextBox1. Val
    ''' turns non-numeric text into 0.
    ''' </summary>
    Private Sub CargarFormacobro()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
    End Sub

    ''' <summary>
    ''' Runs the product, quantity and line validations in that order, as if the user had tabbed
    ''' through them. If no quantity results, the line is cleared and focus returns to the product
    ''' box.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim codigoBarraIngresado As String = TextBox9.Text
        Me.TextBox9_Validated(Nothing, Nothing)
        Me.TxtMoneda3_Validated(Nothing, Nothing)
        Me.txtmoneda4_Validated(Nothing, Nothing)
        If TxtMoneda3.Text.Equals("") Then
            Me.limpiarDetalle()
            TextBox9.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' An empty package count is taken as 0. When the product has a package size, units = packages
    ''' * CantidadPaquete rounded to canDecimales; for example, 3 packages of 12 give 36. The unit
    ''' quantity is then validated.
    ''' </summary>
    Private Sub TxtMoneda32_Validated(sender As Object, e As EventArgs) Handles TxtMoneda32.Validated
        If TxtMoneda32.Text = "" Then TxtMoneda32.Text = 0

        Dim cantidadCompra As Decimal = 0
        If CantidadPaquete > 0 Then
            TxtMoneda3.Text = Math.Round((CDbl(Me.TxtMoneda32.Text)) * CantidadPaquete, canDecimales)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        End If

        TxtMoneda3_Validated(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Enter moves focus to the unit quantity box, and a null character is discarded.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim COD_KEY As Short = Asc(e.KeyChar)
        If COD_KEY = 13 Then
            Me.TxtMoneda3.Focus()
        End If
        If COD_KEY = 0 Then e.Handled = True

    End Sub
End Class
End Namespace
