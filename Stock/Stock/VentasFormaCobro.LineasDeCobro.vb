Namespace Stock
''' <summary>
''' What the sales' payment-forms dialog is handed and hands back, and what its files call and none
''' holds, as the purchases' dialog (ComprasFormaPago) does it: its start (the caller's lines,
''' cheques, cards and credit notes loaded), and a payment line kept, cleared and deleted.
''' </summary>
Partial Public Class VentasFormaCobro

    ''' <summary>The caller's sale (0 while it is new), its number, and the decimals of its amounts.</summary>
    Public CodigoVenta As Long
    Public NumeroVenta As String
    Public canDecimales As Integer
    ''' <summary>The payment form (its number: EFE, CHE, TAR, NC) the dialog starts on.</summary>
    Public FormaDePagoPredeterminada As String
    ''' <summary>The caller's payment lines, cheques, cards, credit notes, deposits and withholdings, loaded on opening.</summary>
    Public detFormaCobroDatos, detChequeDatos, detTarjetaDatos, detNotaCreditoDatos, detDepositoDatos, detRetencionDatos As DataTable
    ''' <summary>The cheques, deposits and withholdings handed back with detFormaCobro, dtTarjeta and dtNotaCredito.</summary>
    Public dtCheque, dtDeposito, dtRetencion As DataTable
    ' The cheque, card and amount of the line being entered.
    Private codBanco, CodEstado As Long
    Private NumEstado, DesEstado, Librador, Fecha, TipoTarjeta As String
    Private importeCobro As Decimal

    ''' <summary>
    ''' The dialog opens with the caller's payment lines and their cheques, cards and credit notes;
    ''' the deposits and withholdings, which it has no tab for, go back as they came.
    ''' </summary>
    Private Sub VentasFormaCobro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        dtDeposito = detDepositoDatos
        dtRetencion = detRetencionDatos
        TxtImporteIngresado.TxtMonedaDecimales = canDecimales
        TxtMonedaVuelto.TxtMonedaDecimales = canDecimales
        CargarFormaCobro(detFormaCobroDatos)
        CalcularVuelto()
        If detChequeDatos IsNot Nothing Then CargarCheque(detChequeDatos)
        If detTarjetaDatos IsNot Nothing Then CargarTarjeta(detTarjetaDatos)
        If detNotaCreditoDatos IsNot Nothing Then CargarNotaCredito(detNotaCreditoDatos)
        If TextBox5.Text = "" Then TextBox5.Text = FormaDePagoPredeterminada
        MakeDataStyleFormaPago()
        MostrarDataGridFormaPago()
    End Sub

    ''' <summary>The payment lines: what the sale's data class saves (Linea, CodForCobro, CodMoneda, the rates, Importe) and what the dialog shows.</summary>
    Private Sub MakeTableFormaCobro()
        detFormaCobro = New DataTable("dtFormaCobro")
        detFormaCobro.Columns.Add("Linea", GetType(Integer))
        detFormaCobro.PrimaryKey = {detFormaCobro.Columns("Linea")}
        For Each columna As String In {"CodForCobro", "CodMoneda", "NumCaja"}
            detFormaCobro.Columns.Add(columna, GetType(Long))
        Next
        For Each columna As String In {"NumForCobro", "FormaCobro", "NumMoneda", "Moneda", "Cotizacion1", "Cotizacion2", "Importe", "NumeroCaja"}
            detFormaCobro.Columns.Add(columna, GetType(String))
        Next
    End Sub

    ''' <summary>The caller's lines, in the columns both tables have, and their total in the sale's currency.</summary>
    Private Sub CargarFormaCobro(ByVal datos As DataTable)
        importeIngresado = 0
        If datos Is Nothing Then Exit Sub
        For Each fila As DataRow In datos.Select()
            Dim nueva As DataRow = detFormaCobro.NewRow
            For Each columna As DataColumn In datos.Columns
                If detFormaCobro.Columns.Contains(columna.ColumnName) Then nueva(columna.ColumnName) = fila(columna)
            Next
            If IsDBNull(nueva("NumForCobro")) Then nueva("NumForCobro") = sentFuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", nueva("CodForCobro"), EmpCodigo)
            If IsDBNull(nueva("NumMoneda")) Then nueva("NumMoneda") = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", nueva("CodMoneda"), EmpCodigo)
            detFormaCobro.Rows.Add(nueva)
            importeIngresado += EnMonedaVenta(nueva)
        Next
    End Sub

    ''' <summary>
    ''' A line's amount in the sale's currency: as it is in that currency, else at the line's rate
    ''' over the sale's (TxtMonedaC1), rounded as AgregarDetalleFormaPago rounds it.
    ''' </summary>
    Private Function EnMonedaVenta(ByVal fila As DataRow) As Decimal
        Dim importe As Decimal = CDec(fila("Importe"))
        If fila("NumMoneda").ToString.Trim = NumMoneda Then Return importe
        Dim decimales As Integer = If(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, EmpCodigo) = 0, 0, CANDECIMALESIMPORTE)
        Return Math.Round(importe * CDec(fila("Cotizacion1")) / CDec(TxtMonedaC1.Text), decimales)
    End Function

    ''' <summary>The line entered (or the one chosen in the grid, when it is being changed), from the values AgregarDetalleFormaPago kept.</summary>
    Private Sub MakeDataSetFormaCobro()
        Dim fila As DataRow
        If modificarFormaCobro Then
            fila = detFormaCobro.Rows(lineaCobro)
        Else
            fila = detFormaCobro.NewRow
            fila("Linea") = lineaCobro
            detFormaCobro.Rows.Add(fila)
        End If
        fila("CodForCobro") = CodTipoCobro
        fila("NumForCobro") = TipoCobro
        fila("FormaCobro") = TipoCobro
        fila("CodMoneda") = codmoneda
        fila("NumMoneda") = Moneda
        fila("Moneda") = Moneda
        fila("Cotizacion1") = cotizacion1.Text
        fila("Cotizacion2") = cotizacion2.Text
        fila("Importe") = TxtImporteFormaCobro.Text
        fila("NumCaja") = NumCaja
        fila("NumeroCaja") = NumeroCaja
        modificarFormaCobro = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False
    End Sub

    Private Sub MakeDataStyleFormaPago()
        Dim estilo As New DataGridTableStyle With {.MappingName = detFormaCobro.TableName, .AlternatingBackColor = Color.LightGray, .SelectionBackColor = Color.PaleGreen, .AllowSorting = False}
        For Each columna As String In {"Linea|N°|0", "NumForCobro|Forma de Cobro|100", "NumMoneda|Moneda|80", "Importe|Importe|120", "NumeroCaja|Nº Caja|80"}
            Dim partes As String() = columna.Split("|"c)
            estilo.GridColumnStyles.Add(New DataGridTextBoxColumn With {.MappingName = partes(0), .HeaderText = partes(1), .Width = CInt(partes(2))})
        Next
        dgFormaPago.ReadOnly = True
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.TableStyles.Add(estilo)
    End Sub

    ''' <summary>The boxes of the payment line; the cash box stays.</summary>
    Private Sub limpiarFormaDePago()
        Vaciar(TextBox5, TextBox24, Label55, Label60, TxtMoneda36, TxtMoneda34, TxtMoneda32)
    End Sub

    ''' <summary>
    ''' Deletes the line chosen in the grid, once confirmed, with its cheque, card or credit note; the
    ''' lines left are numbered again from 1 (their cheques, cards and notes with them) and the total
    ''' paid is worked out again from them.
    ''' </summary>
    Private Sub EliminarDetalleFormaPago()
        If modificarFormaCobro AndAlso MsgBox("¿Está seguro de eliminar esta Forma de Cobro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.Yes Then
            Select Case detFormaCobro.Rows(lineaCobro)("NumForCobro").ToString.Trim
                Case "CHE" : EliminaCheque()
                Case "TAR" : EliminaTarjeta()
                Case "NC" : EliminaNotaCredito()
            End Select
            detFormaCobro.Rows(lineaCobro).Delete()
        End If
        importeIngresado = 0
        For i As Integer = 0 To detFormaCobro.Rows.Count - 1
            Dim anterior As String = detFormaCobro.Rows(i)("Linea").ToString
            For Each detalle As DataTable In {dtCheque, dtTarjeta, dtNotaCredito}
                For Each fila As DataRow In detalle.Select("Linea = " & anterior)
                    fila("Linea") = i + 1
                Next
            Next
            detFormaCobro.Rows(i)("Linea") = i + 1
            importeIngresado += EnMonedaVenta(detFormaCobro.Rows(i))
        Next
        CalcularVuelto()
        modificarFormaCobro = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False
        limpiarFormaDePago()
        LimpiarCheque()
        LimpiarTarjeta()
        LimpiarNotaCredito()
        cmdEliminaFormaPago.Enabled = False
        MostrarDataGridFormaPago()
    End Sub

End Class
End Namespace
