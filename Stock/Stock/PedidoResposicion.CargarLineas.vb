' Loads one product line of a replenishment order into the form's detail fields, along with that
' product's sales and stock figures. CargarLinea reads the row of detConci picked by the 1-based
' Linea into editable boxes and stores the product code in TextBox3.Tag. CargarVenta and
' CargarStockActual read that tag, together with TextBox1.Tag, to fetch per-column figures and
' totals through SentEstadistico and Principal.funcion. CargarLinea passes each editable box the
' current text of its paired sales box, so those calls receive whatever CargarVenta last loaded.
Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    Private Sub CargarLinea()
        ' Linea counts from 1, so the row index is Linea - 1. If Linea is 0 or greater than
        ' detConci.Rows.Count, the indexing throws before any field changes. The product code kept
        ' in Tag is the key that the two loaders below rely on.
        TextBox3.Tag = detConci.Rows(Linea - 1).Item("CODPRODUCTO")
        TextBox3.Text = detConci.Rows(Linea - 1).Item("CODIGOBARRA")
        TextBox4.Text = detConci.Rows(Linea - 1).Item("DESPRODUCTO")
        TxtMoneda4.Text = detConci.Rows(Linea - 1).Item("SUC1")
        TxtMoneda5.Text = detConci.Rows(Linea - 1).Item("SUC2")
        TxtMoneda6.Text = detConci.Rows(Linea - 1).Item("SUC3")
        TxtMoneda7.Text = detConci.Rows(Linea - 1).Item("SUC4")
        TxtMoneda8.Text = detConci.Rows(Linea - 1).Item("SUC5")
        TxtMoneda9.Text = detConci.Rows(Linea - 1).Item("SUC6")
        TxtMoneda10.Text = detConci.Rows(Linea - 1).Item("SUC7")
        TxtMoneda11.Text = detConci.Rows(Linea - 1).Item("SUC8")
        TxtMoneda12.Text = detConci.Rows(Linea - 1).Item("SUC9")
        TxtMoneda13.Text = detConci.Rows(Linea - 1).Item("SUC10")
        ' The SUC columns are not contiguous: SUC31, SUC32 and SUC34 follow SUC10, and the same
        ' pattern recurs in the "31", "32" and "34" columns of the sales and stock tables.
        TxtMoneda14.Text = detConci.Rows(Linea - 1).Item("SUC31")
        TxtMoneda15.Text = detConci.Rows(Linea - 1).Item("SUC32")
        TxtMoneda61.Text = detConci.Rows(Linea - 1).Item("SUC34")
        TxtMoneda16.Text = detConci.Rows(Linea - 1).Item("TOTAL")
        ' Pairs each editable box with the sales box holding the same column: 4 with 29, 5 with
        ' 28, down to 15 with 18, then the total 16 with 17 and 61 with 60. The sales box is read
        ' as it stands, so an empty box passes an empty string.
        TxtMoneda4.TextoSQL(TxtMoneda29.Text)
        TxtMoneda5.TextoSQL(TxtMoneda28.Text)
        TxtMoneda6.TextoSQL(TxtMoneda27.Text)
        TxtMoneda7.TextoSQL(TxtMoneda26.Text)
        TxtMoneda8.TextoSQL(TxtMoneda25.Text)
        TxtMoneda9.TextoSQL(TxtMoneda24.Text)
        TxtMoneda10.TextoSQL(TxtMoneda23.Text)
        TxtMoneda11.TextoSQL(TxtMoneda22.Text)
        TxtMoneda12.TextoSQL(TxtMoneda21.Text)
        TxtMoneda13.TextoSQL(TxtMoneda20.Text)
        TxtMoneda14.TextoSQL(TxtMoneda19.Text)
        TxtMoneda15.TextoSQL(TxtMoneda18.Text)
        TxtMoneda16.TextoSQL(TxtMoneda17.Text)
        TxtMoneda61.TextoSQL(TxtMoneda60.Text)

        TxtMoneda4.Focus()
        ' Set after all fields are filled and focus has moved, so an exception in any earlier step
        ' leaves the previous value in place.
        EstadoDetalle = 2
    End Sub

    Private Sub CargarVenta()
        dtVenta = New DataTable
        dtVenta.Clear()
        ' Rows are selected by product code and TextBox1.Tag. If no row comes back, the loop body
        ' never runs and the sales boxes keep the values of the previous product.
        dtVenta = SentEstadistico.DsRecorrerVenta(TextBox3.Tag, TextBox1.Tag)

        ' Each pass writes to the same boxes, so with several rows only the last row's values
        ' remain visible.
        For i As Integer = 0 To dtVenta.Rows.Count - 1
            TxtMoneda29.Text = CDec(dtVenta.Rows(i).Item("1"))
            TxtMoneda28.Text = CDec(dtVenta.Rows(i).Item("2"))
            TxtMoneda27.Text = CDec(dtVenta.Rows(i).Item("3"))
            TxtMoneda26.Text = CDec(dtVenta.Rows(i).Item("4"))
            TxtMoneda25.Text = CDec(dtVenta.Rows(i).Item("5"))
            TxtMoneda24.Text = CDec(dtVenta.Rows(i).Item("6"))
            TxtMoneda23.Text = CDec(dtVenta.Rows(i).Item("7"))
            TxtMoneda22.Text = CDec(dtVenta.Rows(i).Item("8"))
            TxtMoneda21.Text = CDec(dtVenta.Rows(i).Item("9"))
            TxtMoneda20.Text = CDec(dtVenta.Rows(i).Item("10"))
            TxtMoneda19.Text = CDec(dtVenta.Rows(i).Item("31"))
            TxtMoneda18.Text = CDec(dtVenta.Rows(i).Item("32"))
            TxtMoneda60.Text = CDec(dtVenta.Rows(i).Item("34"))
            ' The total covers exactly the thirteen columns shown above. For example, if columns 1
            ' to 10 each hold 2 and 31, 32 and 34 hold 0, the total is 20. A DBNull in any column
            ' makes CDec throw.
            ventaacumulado = CDec(dtVenta.Rows(i).Item("1")) + CDec(dtVenta.Rows(i).Item("2")) + CDec(dtVenta.Rows(i).Item("3")) + CDec(dtVenta.Rows(i).Item("4")) + CDec(dtVenta.Rows(i).Item("5")) + CDec(dtVenta.Rows(i).Item("6")) + CDec(dtVenta.Rows(i).Item("7")) + CDec(dtVenta.Rows(i).Item("8")) + CDec(dtVenta.Rows(i).Item("9")) + CDec(dtVenta.Rows(i).Item("10")) + CDec(dtVenta.Rows(i).Item("31")) + CDec(dtVenta.Rows(i).Item("32")) + CDec(dtVenta.Rows(i).Item("34"))
            TxtMoneda17.Text = ventaacumulado

            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
            TxtMoneda28.TextoSQL(TxtMoneda28.Text)
            TxtMoneda27.TextoSQL(TxtMoneda27.Text)
            TxtMoneda26.TextoSQL(TxtMoneda26.Text)
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            TxtMoneda24.TextoSQL(TxtMoneda24.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda21.TextoSQL(TxtMoneda21.Text)
            TxtMoneda20.TextoSQL(TxtMoneda20.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda17.TextoSQL(TxtMoneda17.Text)
            TxtMoneda60.TextoSQL(TxtMoneda60.Text)
        Next
    End Sub


    Private Sub CargarStockActual()
        dtStock = New DataTable
        dtStock.Clear()
        ' Keyed only by product code, unlike the sales query, which also uses TextBox1.Tag.
        dtStock = SentEstadistico.DsRecorrerStockActual(TextBox3.Tag)

        For i As Integer = 0 To dtStock.Rows.Count - 1
            TxtMoneda42.Text = CDec(dtStock.Rows(i).Item("1"))
            TxtMoneda41.Text = CDec(dtStock.Rows(i).Item("2"))
            TxtMoneda40.Text = CDec(dtStock.Rows(i).Item("3"))
            TxtMoneda39.Text = CDec(dtStock.Rows(i).Item("4"))
            TxtMoneda38.Text = CDec(dtStock.Rows(i).Item("5"))
            TxtMoneda37.Text = CDec(dtStock.Rows(i).Item("6"))
            TxtMoneda36.Text = CDec(dtStock.Rows(i).Item("7"))
            TxtMoneda35.Text = CDec(dtStock.Rows(i).Item("8"))
            TxtMoneda34.Text = CDec(dtStock.Rows(i).Item("9"))
            TxtMoneda33.Text = CDec(dtStock.Rows(i).Item("10"))
            TxtMoneda32.Text = CDec(dtStock.Rows(i).Item("31"))
            TxtMoneda31.Text = CDec(dtStock.Rows(i).Item("32"))
            TxtMoneda59.Text = CDec(dtStock.Rows(i).Item("34"))
            ' Column "13" has its own box and, unlike in the sales total, is included in the stock
            ' total.
            TxtMoneda3.Text = CDec(dtStock.Rows(i).Item("13"))
            ' The fourteen columns from the boxes above are summed. For example, 1 in each of
            ' columns 1 to 10 plus 5 in column "13" gives 15.
            stockacumulado = CDec(dtStock.Rows(i).Item("1")) + CDec(dtStock.Rows(i).Item("2")) + CDec(dtStock.Rows(i).Item("3")) + CDec(dtStock.Rows(i).Item("4")) + CDec(dtStock.Rows(i).Item("5")) + CDec(dtStock.Rows(i).Item("6")) + CDec(dtStock.Rows(i).Item("7")) + CDec(dtStock.Rows(i).Item("8")) + CDec(dtStock.Rows(i).Item("9")) + CDec(dtStock.Rows(i).Item("10")) + CDec(dtStock.Rows(i).Item("31")) + CDec(dtStock.Rows(i).Item("32")) + CDec(dtStock.Rows(i).Item("34")) + CDec(dtStock.Rows(i).Item("13"))
            TxtMoneda30.Text = stockacumulado
            TxtMoneda42.TextoSQL(TxtMoneda42.Text)
            TxtMoneda41.TextoSQL(TxtMoneda41.Text)
            TxtMoneda40.TextoSQL(TxtMoneda40.Text)
            TxtMoneda39.TextoSQL(TxtMoneda39.Text)
            TxtMoneda38.TextoSQL(TxtMoneda38.Text)
            TxtMoneda37.TextoSQL(TxtMoneda37.Text)
            TxtMoneda36.TextoSQL(TxtMoneda36.Text)
            TxtMoneda35.TextoSQL(TxtMoneda35.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)
            TxtMoneda33.TextoSQL(TxtMoneda33.Text)
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda59.TextoSQL(TxtMoneda59.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Next

        ' Three single-value lookups for the same product and TextBox1.Tag, differing only in the
        ' fixed CODSUCURSAL and the column read. ISNULL maps a null column to 0. CLng throws if
        ' either Tag is not numeric.
        cantcompra = Principal.funcion.ExecuteScalar("SELECT ISNULL(CANTCOMPRAS,0) FROM ESTADISTICODETALLES WHERE CODSUCURSAL = 13 AND CODPRODUCTO = " & CLng(TextBox3.Tag) & " AND CODESTADISTICO = " & CLng(TextBox1.Tag) & "")
        cantcanje = Principal.funcion.ExecuteScalar("SELECT ISNULL(CANTSTOCK,0) FROM ESTADISTICODETALLES WHERE CODSUCURSAL =  20 AND CODPRODUCTO = " & CLng(TextBox3.Tag) & " AND CODESTADISTICO = " & CLng(TextBox1.Tag) & "")
        cantenviocanje = Principal.funcion.ExecuteScalar("SELECT ISNULL(CANTSTOCK,0) FROM ESTADISTICODETALLES WHERE CODSUCURSAL = 19 AND CODPRODUCTO = " & CLng(TextBox3.Tag) & " AND CODESTADISTICO = " & CLng(TextBox1.Tag) & "")

        ' These run after the loop, so they overwrite any value the loop left in TxtMoneda1.
        TxtMoneda1.Text = CDec(cantcompra)
        TxtMoneda44.Text = CDec(cantcanje)
        TxtMoneda43.Text = CDec(cantenviocanje)

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda44.TextoSQL(TxtMoneda44.Text)
        TxtMoneda43.TextoSQL(TxtMoneda43.Text)

    End Sub

End Class
End Namespace
