Partial Public Class Funcion

    ''' <summary>
    ''' The VAT breakdown of a voucher (frmmagicIVA and the debit screens): one row a rate, its code,
    ''' number and description, the amount and the tax as the screen shows them. The columns are
    ''' added to the table given, which is returned.
    ''' </summary>
    Public Function MakeTableMIVA(ByVal tabla As DataTable) As DataTable
        For Each columna As String In {"Codigo", "NumIVA", "Descripcion", "Importe", "Impuesto"}
            If Not tabla.Columns.Contains(columna) Then tabla.Columns.Add(columna, GetType(String))
        Next
        Return tabla
    End Function

End Class
