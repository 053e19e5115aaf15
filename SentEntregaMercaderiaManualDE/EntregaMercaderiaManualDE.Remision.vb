Imports System.Data.SqlClient

Partial Public Class EntregaMercaderiaManualDE

    ''' <summary>
    ''' The note of that code, as the two-argument form reads it; the voucher type that
    ''' EntregaMercaderiaRemisionCOPIA22 hands in (blank) adds nothing: the code names one note.
    ''' </summary>
    Public Function DsRecorrerDescripcion_Remision(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal tipo As String) As DataSet
        Return DsRecorrerDescripcion_Remision(codigo_de_busqueda, codigo_empresa)
    End Function

    ''' <summary>
    ''' The codes of the notes of that voucher, as the two-argument form reads them; the inventory code
    ''' that EntregaMercaderiaRemisionCOPIA22 hands in (blank) adds nothing.
    ''' </summary>
    Public Function DsRecorrerCodigo_Remision(ByVal codigo_empresa As Long, ByVal codigo_comprobante As Long, ByVal codigo_inventario As String) As DataSet
        Return DsRecorrerCodigo_Remision(codigo_empresa, codigo_comprobante)
    End Function

    ''' <summary>
    ''' The lines of a sale (VENTASDETALLE) that a sample note takes whole: barcode, description and
    ''' quantity, in the sale's order, read on that connection string.
    ''' </summary>
    Public Function cargarDetalleVentaRem(ByVal codVenta As Long, ByVal conexion As String) As DataTable
        Dim tabla As New DataTable
        Using cn As New SqlConnection(conexion)
            Dim da As New SqlDataAdapter("SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, VD.CANTIDADVENTA AS CANTIDAD " &
                                         "FROM VENTASDETALLE VD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO WHERE VD.CODVENTA = @CODVENTA ORDER BY VD.LINEANUMERO", cn)
            da.SelectCommand.Parameters.AddWithValue("@CODVENTA", codVenta)
            da.Fill(tabla)
        End Using
        Return tabla
    End Function

End Class
