' Builds a two-table DataSet for a remission note by filling a CABECERA table and a DETALLE table
' from database views that share one BigInt code. Each function runs the header query first on a
' new command carrying @codigo, then reuses that command field for the detail query, so the detail
' step depends on the header step having run.
Imports BD
Imports System.Data.SqlClient
Public Class sentNotaRemision
    Dim ser As ABD
    Dim cmd As SqlCommand
    Dim sql As String = ""
    Public Sub New()

    End Sub
    Public Function DsDocumentoElectronicoNotaRemisionSinFac(codigo As Long) As DataSet
        Dim ds As New DataSet
        Dim dtCabecera As New DataTable("CABECERA")
        Dim dtDetalle As New DataTable("DETALLE")
        ser = New ABD
        Dim cn As SqlConnection = ser.Abrir
        sql = ""
        sql = "SELECT * FROM [dbo].[VISTA_CABECERA_NOTAREMISION_SINFAC_DE]
WHERE CODREMISION = @codigo"
        Try
            cmd = New SqlCommand(sql, cn)
            cmd.Connection = cn
            cmd.CommandText = sql
            ' The parameter is added only here; the detail query below runs on this same command
            ' object, so it keeps this @codigo value.
            cmd.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dtCabecera)
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' On any error the message is shown and Nothing is returned instead of a partial
            ' DataSet, while Finally still calls Cerrar.
            Return Nothing
        Finally
            ser.Cerrar(cn)
        End Try
        sql = ""
        sql = "SELECT * FROM [dbo].[VISTA_DETALLE_NOTAREMISION_SINFAC_DE] 
WHERE CODREMISION = @codigo"
        Try
            ' No parameter is added again, because the header step already set @codigo on this
            ' command.
            cmd.Connection = cn
            cmd.CommandText = sql
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        Finally
            ser.Cerrar(cn)
        End Try
        ' Header is added before detail, so CABECERA is table 0 and DETALLE is table 1.
        ds.Tables.Add(dtCabecera)
        ds.Tables.Add(dtDetalle)
        Return ds
    End Function
    ''' <summary>
    ''' Same steps as the function above, but both views are filtered on CODENTREGA instead of
    ''' CODREMISION.
    ''' </summary>
    Public Function DsDocumentoElectronicoNotaRemision(codigo As Long) As DataSet
        Dim ds As New DataSet
        Dim dtCabecera As New DataTable("CABECERA")
        Dim dtDetalle As New DataTable("DETALLE")
        ser = New ABD
        Dim cn As SqlConnection = ser.Abrir
        sql = ""
        sql = "SELECT * FROM [dbo].[VISTA_CABECERA_NOTAREMISION_DE] 
WHERE  CODENTREGA = @codigo"
        Try
            cmd = New SqlCommand(sql, cn)
            cmd.Connection = cn
            cmd.CommandText = sql
            cmd.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dtCabecera)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        Finally
            ser.Cerrar(cn)
        End Try
        sql = ""
        sql = "SELECT * FROM [dbo].[VISTA_DETALLE_NOTAREMISION_DE] 
WHERE CODENTREGA = @codigo"
        Try
            cmd.Connection = cn
            cmd.CommandText = sql
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return Nothing
        Finally
            ser.Cerrar(cn)
        End Try
        ds.Tables.Add(dtCabecera)
        ds.Tables.Add(dtDetalle)
        Return ds
    End Function

End Class
