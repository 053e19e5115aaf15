Namespace Stock
Partial Public Class Transacciones

    ''' <summary>The lines of the transaction shown (TextBox8) into the grid, with their total.</summary>
    Private Sub CargarDetalle()
        MakeTable()
        For Each linea As DataRow In SentTransferencias.DsRecorrerDetalleTransaccion(CLng(Val(TextBox8.Text))).Rows
            detTransferencias.Rows.Add(detTransferencias.Rows.Count + 1, linea("DESPRODUCTO"), linea("CODPRODUCTO"), linea("CODIGOBARRA"), CDec(linea("CANTIDAD")).ToString(),
                                       linea("CUENTACONTABLE"), CDec(linea("TOTAL")).ToString())
        Next
        MakeDataStyle()
        dgDetalle.DataSource = If(detTransferencias.Rows.Count > 0, detTransferencias, Nothing)
        MakeTotales()
    End Sub

    ''' <summary>The transaction shown, with its lines, in the report viewer.</summary>
    Private Sub ImprimirRemision()
        MostrarInforme(New ImpTransaccion, informe.ImpTransaccion(CLng(Val(TextBox8.Text))))
    End Sub

End Class
End Namespace
