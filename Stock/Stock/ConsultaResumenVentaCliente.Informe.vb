Namespace stock
Partial Public Class ConsultaResumenVentaCliente

    ''' <summary>
    ''' The report of the totals that Mostrar shows: the same sums of the customer's sales, with the
    ''' customer and the dates of the range as its header.
    ''' </summary>
    Private Sub InformeResumenVentaCliente()
        ArmarCondicion()
        Dim totales As DataTable = sentCliente.ConsultaResumenVentaCliente(txtCliente.Tag, condiciones, EmpCodigo, cotizacion)
        totales.TableName = "ResumenVentaCliente"
        For Each columna As String() In {New String() {"CLIENTE", txtCliente.Text.Trim & " " & lblCliente.Text}, New String() {"FECHADESDE", txtDesdeFecha.Text}, New String() {"FECHAHASTA", txtHastaFecha.Text}}
            totales.Columns.Add(columna(0)).DefaultValue = columna(1)
            For Each fila As DataRow In totales.Rows
                fila(columna(0)) = columna(1)
            Next
        Next
        Dim ds As New DataSet
        ds.Tables.Add(totales)
        MostrarInforme(New infResumenVentaCliente, ds)
    End Sub

End Class
End Namespace
