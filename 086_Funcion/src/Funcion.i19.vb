Partial Public Class Funcion

    ''' <summary>
    ''' The customer's mail addresses (EMAIL, EMAIL2, EMAILSET), one row a filled address; no rows
    ''' when the customer has none.
    ''' </summary>
    Public Function GetCorreos(ByVal codCliente As Object) As DataTable
        Return Tabla_Parametros("SELECT RTRIM(CORREO) AS CORREO FROM (SELECT EMAIL AS CORREO FROM CLIENTES WHERE CODCLIENTE = @CLIENTE " &
            "UNION ALL SELECT EMAIL2 FROM CLIENTES WHERE CODCLIENTE = @CLIENTE UNION ALL SELECT EMAILSET FROM CLIENTES WHERE CODCLIENTE = @CLIENTE) C " &
            "WHERE ISNULL(RTRIM(CORREO), '') <> ''", "@CLIENTE", codCliente)
    End Function

    ''' <summary>
    ''' The values of a column of the rows as the list of an IN condition: separated by a comma and
    ''' the separator, each quoted when tipo is 1 (text), as they are when it is 2 (numbers).
    ''' </summary>
    Public Function CrearCondicionIn(ByVal tabla As DataTable, ByVal columna As String, ByVal separador As String, ByVal tipo As Integer) As String
        Return String.Join("," & separador, tabla.Rows.Cast(Of DataRow).Select(Function(fila) If(tipo = 1, "'" & CStr(fila(columna)).Trim.Replace("'", "''") & "'", CStr(fila(columna)).Trim)))
    End Function

End Class
