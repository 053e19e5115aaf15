' Splits the combined payment-method rows in detFormaCobro into separate detail tables for
' cheques, deposits, cards, credit notes and free-text methods, then shows them and the totals on
' the form. TotalFP first calls the table builders, then routes each combined row by its TipoCobro
' code and copies the shared currency and amount columns along with the columns specific to that
' type. A target table joins the shared myDataSet only when the first row of its type appears, and
' only the cheque and deposit tables are bound to grids here. The loop totals are written to three
' money text boxes, with the value in TxtMoneda1 subtracted from the grand total.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form


#Region " FORMA COBRO "

    ''' <summary>
    ''' Reads detFormaCobro, which must already be filled. Writes into the detail tables, myDataSet,
    ''' the two grids and the TxtMoneda7, 8 and 10 boxes.
    ''' </summary>
    Private Sub TotalFP()
        ' The builders run before the loop because every branch below writes named columns such as
        ' Lin, Importe and CodTipoFP into these tables. The loop depends on those columns
        ' existing.
        MakeTablaCheque()
        MakeTablaDepositos()
        MakeTablaTarjeta()
        MakeTablaNCredito()
        MakeTablaDefinido()

        ' Sum of ImpRecibo over every combined row, whatever its type, including rows the Case
        ' Else branch skips.
        Dim ImporteOriginal As Decimal = 0
        ' Collects ImpRecibo from cheque rows ("CHE" and "2") and deposit rows ("DEP"). Card,
        ' credit-note and free-text rows are not added here.
        Dim ImporteCheque As Decimal = 0
        Dim ImporteAnticipoC As Decimal = 0

        ' Grand total minus the value typed in TxtMoneda1, computed after the loop.
        Dim ImporteAPagar As Decimal = 0
        Dim ImporteFP As Decimal = 0


        ' The loop runs once per combined row. An empty detFormaCobro leaves every detail table as
        ' the builders left it and all totals at zero.
        For i As Integer = 0 To detFormaCobro.Rows.Count - 1
            ' This is added before the type switch, so a row with an unrecognised code or an empty
            ' DesDefinido still counts toward the grand total.
            ImporteOriginal += detFormaCobro.Rows(i).Item("ImpRecibo")

            ' TipoCobro is compared as text, and both letter codes and digit codes appear. For
            ' example, a row with "CHE" and a row with "2" both end up in detCheque.
            Select Case detFormaCobro.Rows(i).Item("TipoCobro")

                ' A table is added to the DataSet only if the DataSet has no table of that name
                ' yet. Adding a second table under the same name throws, so this check lets many
                ' rows of one type share a single table.
                Case "CHE"
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If

                    ' Lin is one more than the table's current row count. It numbers rows 1, 2, 3…
                    ' and continues from any rows already in the table. With two cheques already
                    ' present, the new row gets Lin 3.
                    Dim Filas As Integer = detCheque.Rows.Count + 1
                    Dim dRow As DataRow = detCheque.NewRow

                    dRow.Item("Lin") = Filas
                    ' Rows.Add appends at the end, so index Filas - 1 refers to the row just
                    ' added. The assignments below rely on that.
                    detCheque.Rows.Add(dRow)

                    detCheque.Rows(Filas - 1).Item("NumBanco") = detFormaCobro.Rows(i).Item("NumBanco")
                    detCheque.Rows(Filas - 1).Item("CodBanco") = detFormaCobro.Rows(i).Item("CodBanco")
                    detCheque.Rows(Filas - 1).Item("DesBanco") = detFormaCobro.Rows(i).Item("DesBanco")

                    detCheque.Rows(Filas - 1).Item("NumeroCheque") = detFormaCobro.Rows(i).Item("NumeroCheque")
                    detCheque.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detCheque.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detCheque.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detCheque.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detCheque.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detCheque.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detCheque.Rows(Filas - 1).Item("Vencimiento") = detFormaCobro.Rows(i).Item("Vencimiento")
                    detCheque.Rows(Filas - 1).Item("Librador") = detFormaCobro.Rows(i).Item("Librador")

                    ' CodTipoFP keeps the original method code from the combined row. This lets
                    ' each detail row be traced back to its type.
                    detCheque.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                    ' The amount is read back from the detail row after it has been copied, so it
                    ' matches what the table now holds.
                    ImporteCheque += detCheque.Rows(Filas - 1).Item("ImpRecibo")

                ' Deposit rows reuse combined-row columns under different names. NumCuenta goes to
                ' CtaBancaria, Vencimiento to Emision and Librador to Responsable.
                Case "DEP"
                    If myDataSet.Tables.Contains("detDeposito") = False Then
                        myDataSet.Tables.Add(detDeposito)
                    End If

                    Dim Filas As Integer = detDeposito.Rows.Count + 1
                    Dim dRow As DataRow = detDeposito.NewRow

                    dRow.Item("Lin") = Filas
                    detDeposito.Rows.Add(dRow)

                    detDeposito.Rows(Filas - 1).Item("NumBanco") = detFormaCobro.Rows(i).Item("NumBanco")
                    detDeposito.Rows(Filas - 1).Item("CodBanco") = detFormaCobro.Rows(i).Item("CodBanco")
                    detDeposito.Rows(Filas - 1).Item("DesBanco") = detFormaCobro.Rows(i).Item("DesBanco")
                    detDeposito.Rows(Filas - 1).Item("CtaBancaria") = detFormaCobro.Rows(i).Item("NumCuenta")
                    detDeposito.Rows(Filas - 1).Item("NumeroDeposito") = detFormaCobro.Rows(i).Item("NumeroDeposito")
                    detDeposito.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detDeposito.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detDeposito.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detDeposito.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detDeposito.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detDeposito.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detDeposito.Rows(Filas - 1).Item("Emision") = detFormaCobro.Rows(i).Item("Vencimiento")
                    detDeposito.Rows(Filas - 1).Item("Responsable") = detFormaCobro.Rows(i).Item("Librador")
                    detDeposito.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                    ' CodCredito is copied only for deposits. No other branch reads this column.
                    detDeposito.Rows(Filas - 1).Item("CodCredito") = detFormaCobro.Rows(i).Item("CodCredito")
                    ' Deposit amounts go into the same accumulator as cheques. TxtMoneda10
                    ' therefore shows cheques plus deposits together.
                    ImporteCheque += detDeposito.Rows(Filas - 1).Item("ImpRecibo")

                ' Card rows fill detTarjeta but add to no total. Their amount only counts through
                ' ImporteOriginal.
                Case "TAR"
                    If myDataSet.Tables.Contains("detTarjeta") = False Then
                        myDataSet.Tables.Add(detTarjeta)
                    End If

                    Dim Filas As Integer = detTarjeta.Rows.Count + 1
                    Dim dRow As DataRow = detTarjeta.NewRow

                    dRow.Item("Lin") = Filas
                    detTarjeta.Rows.Add(dRow)

                    detTarjeta.Rows(Filas - 1).Item("NumTarjeta") = detFormaCobro.Rows(i).Item("NumTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("CodTarjeta") = detFormaCobro.Rows(i).Item("CodTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("DesTarjeta") = detFormaCobro.Rows(i).Item("DesTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("NumeroTarjeta") = detFormaCobro.Rows(i).Item("NumeroTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detTarjeta.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detTarjeta.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detTarjeta.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detTarjeta.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detTarjeta.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")

                    detTarjeta.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                ' Credit-note rows carry the voucher type (TipCom, CodTipCom) and the note number
                ' instead of bank data. Like cards, they add to no running total.
                Case "NC"
                    If myDataSet.Tables.Contains("detNCredito") = False Then
                        myDataSet.Tables.Add(detNCredito)
                    End If

                    Dim Filas As Integer = detNCredito.Rows.Count + 1
                    Dim dRow As DataRow = detNCredito.NewRow

                    dRow.Item("Lin") = Filas
                    detNCredito.Rows.Add(dRow)

                    detNCredito.Rows(Filas - 1).Item("TipCom") = detFormaCobro.Rows(i).Item("TipCom")
                    detNCredito.Rows(Filas - 1).Item("CodTipCom") = detFormaCobro.Rows(i).Item("CodTipCom")
                    detNCredito.Rows(Filas - 1).Item("NroCredito") = detFormaCobro.Rows(i).Item("NroCredito")
                    detNCredito.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detNCredito.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detNCredito.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detNCredito.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detNCredito.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detNCredito.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")

                    detNCredito.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                ' The digit code "2" is handled exactly like "CHE": it fills the same columns and
                ' adds to the cheque total. A row with either code lands in detCheque.
                Case "2"
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If

                    Dim Filas As Integer = detCheque.Rows.Count + 1
                    Dim dRow As DataRow = detCheque.NewRow

                    dRow.Item("Lin") = Filas
                    detCheque.Rows.Add(dRow)

                    detCheque.Rows(Filas - 1).Item("NumBanco") = detFormaCobro.Rows(i).Item("NumBanco")
                    detCheque.Rows(Filas - 1).Item("CodBanco") = detFormaCobro.Rows(i).Item("CodBanco")
                    detCheque.Rows(Filas - 1).Item("DesBanco") = detFormaCobro.Rows(i).Item("DesBanco")

                    detCheque.Rows(Filas - 1).Item("NumeroCheque") = detFormaCobro.Rows(i).Item("NumeroCheque")
                    detCheque.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detCheque.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detCheque.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detCheque.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detCheque.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detCheque.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                    detCheque.Rows(Filas - 1).Item("Vencimiento") = detFormaCobro.Rows(i).Item("Vencimiento")
                    detCheque.Rows(Filas - 1).Item("Librador") = detFormaCobro.Rows(i).Item("Librador")

                    detCheque.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                    ImporteCheque += detCheque.Rows(Filas - 1).Item("ImpRecibo")

                ' The digit code "4" is handled exactly like "TAR". It fills detTarjeta and adds
                ' to no total.
                Case "4"
                    If myDataSet.Tables.Contains("detTarjeta") = False Then
                        myDataSet.Tables.Add(detTarjeta)
                    End If

                    Dim Filas As Integer = detTarjeta.Rows.Count + 1
                    Dim dRow As DataRow = detTarjeta.NewRow

                    dRow.Item("Lin") = Filas
                    detTarjeta.Rows.Add(dRow)

                    detTarjeta.Rows(Filas - 1).Item("NumTarjeta") = detFormaCobro.Rows(i).Item("NumTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("CodTarjeta") = detFormaCobro.Rows(i).Item("CodTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("DesTarjeta") = detFormaCobro.Rows(i).Item("DesTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("NumeroTarjeta") = detFormaCobro.Rows(i).Item("NumeroTarjeta")
                    detTarjeta.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detTarjeta.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detTarjeta.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detTarjeta.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detTarjeta.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detTarjeta.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")

                    detTarjeta.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")


                ' The digit code "3" is handled exactly like "NC". It fills detNCredito.
                Case "3"
                    If myDataSet.Tables.Contains("detNCredito") = False Then
                        myDataSet.Tables.Add(detNCredito)
                    End If

                    Dim Filas As Integer = detNCredito.Rows.Count + 1
                    Dim dRow As DataRow = detNCredito.NewRow

                    dRow.Item("Lin") = Filas
                    detNCredito.Rows.Add(dRow)

                    detNCredito.Rows(Filas - 1).Item("TipCom") = detFormaCobro.Rows(i).Item("TipCom")
                    detNCredito.Rows(Filas - 1).Item("CodTipCom") = detFormaCobro.Rows(i).Item("CodTipCom")
                    detNCredito.Rows(Filas - 1).Item("NroCredito") = detFormaCobro.Rows(i).Item("NroCredito")
                    detNCredito.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                    detNCredito.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                    detNCredito.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                    detNCredito.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                    detNCredito.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                    detNCredito.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")

                    detNCredito.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")

                ' Any other code is treated as a free-text method. The row is kept only if it has
                ' a description.
                Case Else
                    ' A row whose DesDefinido is empty is dropped from detDefinido. Its ImpRecibo
                    ' is still counted in ImporteOriginal.
                    If detFormaCobro.Rows(i).Item("DesDefinido") <> "" Then
                        If myDataSet.Tables.Contains("detDefinido") = False Then
                            myDataSet.Tables.Add(detDefinido)
                        End If

                        ' Numbering and the Filas - 1 indexing follow the same append rule as the
                        ' other branches.
                        Dim Filas As Integer = detDefinido.Rows.Count + 1
                        Dim dRow As DataRow = detDefinido.NewRow

                        dRow.Item("Lin") = Filas
                        detDefinido.Rows.Add(dRow)

                        detDefinido.Rows(Filas - 1).Item("DesDefinido") = detFormaCobro.Rows(i).Item("Desdefinido")
                        detDefinido.Rows(Filas - 1).Item("Moneda") = detFormaCobro.Rows(i).Item("Moneda")
                        detDefinido.Rows(Filas - 1).Item("CodMoneda") = detFormaCobro.Rows(i).Item("CodMoneda")
                        detDefinido.Rows(Filas - 1).Item("Cotizacion1") = detFormaCobro.Rows(i).Item("Cotizacion1")
                        detDefinido.Rows(Filas - 1).Item("Cotizacion2") = detFormaCobro.Rows(i).Item("Cotizacion2")
                        detDefinido.Rows(Filas - 1).Item("Importe") = detFormaCobro.Rows(i).Item("Importe")
                        detDefinido.Rows(Filas - 1).Item("ImpRecibo") = detFormaCobro.Rows(i).Item("ImpRecibo")
                        detDefinido.Rows(Filas - 1).Item("CodTipoFP") = detFormaCobro.Rows(i).Item("CodTipocobro")
                    End If

            End Select

        Next

        ' The cheque grid style is applied after the loop, once the tables hold their final rows.
        MakeStyleCheque()

        ' If no cheque or deposit rows appeared, that table was never added to myDataSet. The
        ' lookup by name then returns Nothing and the grid is left without data.
        DgCheque.DataSource = myDataSet.tables("detCheque")
        DgDeposito.DataSource = myDataSet.tables("detDeposito")

        ' TxtMoneda1 is converted with CDbl, so it must hold numeric text. For example,
        ' ImporteOriginal 1500 with TxtMoneda1 "500" gives ImporteAPagar 1000.
        ImporteAPagar = ImporteOriginal - CDbl(TxtMoneda1.Text)
        ' The three boxes receive the grand total, the remaining amount and the
        ' cheque-plus-deposit total, in that order.
        TxtMoneda7.TextoText(ImporteOriginal)
        TxtMoneda8.TextoText(ImporteAPagar)
        TxtMoneda10.TextoText(ImporteCheque)

    End Sub

#End Region

End Class
End Namespace
