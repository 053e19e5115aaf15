Namespace Stock
''' <summary>
''' What the collection dialog (Cobro de Facturas Contado) lacked around its own parts: its texts,
''' the tables of its collections made with the form (a caller may hand in its own), a collection
''' added with its card or credit note, the cards' lines and grid, the deletes of a card or credit
''' note with their collection line, the grids shown, the change and the rates' decimals.
''' </summary>
Partial Public Class Cobro

    Private Sub Texto()
        For Each texto As KeyValuePair(Of Label, String) In New Dictionary(Of Label, String) From {
                {Label59, "Tipo*"}, {Label56, "Moneda*"}, {Label53, "Cotización"}, {Label52, "Importe"}, {Label66, "Banco*"}, {Label65, "Número"},
                {Label2, "Estado*"}, {Label62, "Librador"}, {Label61, "Vencimiento"}, {Label70, "Tipo*"}, {Label69, "Número"}, {Label71, "Número"}}
            texto.Key.Text = texto.Value
        Next
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>The collections' tables, empty, before a caller hands in its own.</summary>
    Private Sub MakeTables()
        MakeTableFormaPago()
        MakeTableCheque()
        MakeTableTarjeta()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.PrimaryKey = {dtNotaCredito.Columns.Add("Linea", GetType(Integer))}
        dtNotaCredito.Columns.Add("Numero", GetType(String))
    End Sub

    Private Sub limpiarFormaDeCobro()
        Vaciar(TextBox5, TextBox24, Label60, Label55, TxtMoneda36, TxtMoneda34, TxtMoneda32)
    End Sub

    Private Sub DecimalCotizacion()
        DecimalesCotizacion(TxtMoneda36, TxtMoneda34)
    End Sub

    ''' <summary>
    ''' The collection typed (type TextBox5, currency TextBox24, rates, amount TxtMoneda32)
    ''' becomes a line, or changes the line chosen, with its cheque, card or credit note; the
    ''' collected total and the change follow.
    ''' </summary>
    Private Sub AgregarFormaCobro()
        If Falta(Val(TextBox5.Tag) = 0 OrElse Val(TextBox24.Tag) = 0 OrElse TxtMoneda32.ValorDecimal = 0, "Ingrese la Forma de Cobro, la Moneda y el Importe", TextBox5) Then Exit Sub
        CodTipoPago = CLng(TextBox5.Tag)
        TipoPago = TextBox5.Text.Trim
        codmoneda = CLng(TextBox24.Tag)
        Moneda = TextBox24.Text.Trim
        cotizacion1.TextoSQL(TxtMoneda36.TxtMonedaBase)
        cotizacion2.TextoSQL(TxtMoneda34.TxtMonedaBase)
        importeFormaCobro.TextoSQL(TxtMoneda32.TxtMonedaBase)
        If Not modificarFormaCobro Then lineaCobro = SiguienteLin()
        aceptar = True
        Select Case TipoPago
            Case "CHE"
                AgregarCheque()
            Case "TAR"
                CodTarjeta = CLng(Val(TextBox32.Tag))
                NumTarjeta = TextBox32.Text.Trim
                TipoTarjeta = Label68.Text.Trim
                Tarjeta = TextBox31.Text.Trim
                MakeDatasetTarjeta()
            Case "NC"
                If Not modificarFormaCobro Then dtNotaCredito.Rows.Add(lineaCobro, TextBox33.Text.Trim)
        End Select
        If Not aceptar Then Exit Sub
        MakeDataSetFormaPago()
        importeIngresado = 0
        For Each fila As DataRow In dtFormaCobro.Rows
            importeIngresado += Math.Round(CDec(fila("IMPORTE")) * CDec(fila("COTIZACION1")) / Math.Max(TxtMoneda1.ValorDecimal, 1), canDecimalesRedondeo)
        Next
        TxtMoneda33.TextoSQL(CStr(importeIngresado))
        CalcularVuelto()
        limpiarFormaDeCobro()
        LimpiarTarjeta()
        LimpiarNotaCredito()
        MakeDataStyle()
        MostrarDataGridCaja()
    End Sub

    ''' <summary>The card of the collection line (lineaCobro), added or changed.</summary>
    Private Sub MakeDatasetTarjeta()
        Dim fila As DataRow = If(modificarTarjeta, dtTarjeta.Rows.Find(lineaCobro), Nothing)
        If fila Is Nothing Then
            fila = dtTarjeta.NewRow
            fila("Linea") = lineaCobro
            dtTarjeta.Rows.Add(fila)
        End If
        fila("CodTarjeta") = CodTarjeta
        fila("NumTarjeta") = NumTarjeta
        fila("TipoTarjeta") = TipoTarjeta
        fila("Numero") = Tarjeta
    End Sub

    Private Sub MakeStyleTarjeta()
        Dim estilo As New DataGridTableStyle With {.MappingName = "dtTarjeta", .AlternatingBackColor = Color.LightGray, .SelectionBackColor = Color.PaleGreen}
        For Each columna As String() In {New String() {"TipoTarjeta", "Tarjeta", "300"}, New String() {"Numero", "Numero", "300"}}
            estilo.GridColumnStyles.Add(New DataGridTextBoxColumn With {.MappingName = columna(0), .HeaderText = columna(1), .Width = CInt(columna(2))})
        Next
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(estilo)
    End Sub

    ''' <summary>The grids' styles, made again (on a resize).</summary>
    Private Sub MakeDataStyle()
        MakeDataStyleFormaPago()
        MakeStyleCheque()
        MakeStyleTarjeta()
    End Sub

    Private Sub EliminaTarjeta()
        Quitar(dtTarjeta)
        modificarTarjeta = False
    End Sub

    Private Sub EliminaNotaCredito()
        Quitar(dtNotaCredito)
        modificarNotaCredito = False
    End Sub

    ''' <summary>The detail of the collection line chosen (lineaCobro) leaves its table.</summary>
    Private Sub Quitar(ByVal tabla As DataTable)
        Dim lin As Long = CLng(dtFormaCobro.Rows(lineaCobro)("LIN"))
        For i As Integer = tabla.Rows.Count - 1 To 0 Step -1
            If CLng(tabla.Rows(i)("Linea")) = lin Then tabla.Rows.RemoveAt(i)
        Next
    End Sub

    Private Sub VisualizarFormasCobros()
        MakeDataStyleFormaPago()
    End Sub

    Private Sub VisualizarCheques()
        MakeStyleCheque()
    End Sub

    Private Sub VisualizarTarjetas()
        MakeStyleTarjeta()
    End Sub

    Private Sub VisualizarNotasCredito()
        dgNotaCredito.ReadOnly = True
    End Sub

    ''' <summary>The grid of the tab shown.</summary>
    Private Sub MostrarDataGridCaja()
        MostrarDataGridFormaPago()
    End Sub

    ''' <summary>The change (collected beyond the total) in TxtMoneda37, and what is still to collect.</summary>
    Private Sub CalcularVuelto()
        vuelto = importeIngresado - importeTotal
        diferencia = If(vuelto >= 0, 0, importeTotal - importeIngresado)
        TxtMoneda37.TextoSQL(CStr(Math.Max(vuelto, 0)))
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridCaja()
    End Sub

    Private Sub btAceptarFp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAceptarFp.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdSalirFormaCobro_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSalirFormaCobro.Click
        Close()
    End Sub

End Class
End Namespace
