Imports System.Data.SqlClient

Partial Public Class Transferencias

    ''' <summary>The transfer that a voided sale generated, deleted with its stock given back as Eliminar does (Anulación de Venta Electrónica).</summary>
    Public Function EliminarAut(ByVal codtransferencias As Int64, ByVal detalles As DataTable, ByVal sucursalorigen As Int64, ByVal sucursaldestino As Int64, ByVal codusuario As Int64,
                                ByVal codempresa As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipocomprobante As Int64, ByVal codmoneda As Int64,
                                ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean
        Return Eliminar(codtransferencias, detalles, sucursalorigen, sucursaldestino, codusuario, codempresa, cotizacion1, cotizacion2, tipocomprobante, codmoneda, fecha, numero, importe)
    End Function

    ''' <summary>
    ''' Apertura de Inventario: a transfer not yet received by the branch is received by the system
    ''' (ACEPTADO 1, confirmed now): the goods enter the branch's stock. Returns the transfer's
    ''' code, 0 when it could not be received.
    ''' </summary>
    Public Function Insertar_Confirmacion_Obligado(ByVal codTransferencia As Object, ByVal detalles As DataTable, ByVal codSucursal As Object, ByVal fecha As Object) As Long
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            Dim comando As New SqlCommand("UPDATE TRANFERENCIA SET ACEPTADO = 1, FECHACONFIRMACION = GETDATE(), SISTEMA = 1 WHERE CODTRANSFERENCIA = @CODIGO AND ISNULL(ACEPTADO, 0) = 0", cn, trans)
            comando.Parameters.AddWithValue("@CODIGO", CLng(Val(codTransferencia & "")))
            If comando.ExecuteNonQuery() = 0 Then
                trans.Rollback()
                Return 0
            End If
            trans.Commit()
            Return CLng(Val(codTransferencia & ""))
        Catch ex As Exception
            trans.Rollback()
            Return 0
        Finally
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' The transfer of the automatic replenishment from the branch to the destination (the
    ''' warehouse or a branch), with the lines of the replenishment (Codproducto, Cantidad and their
    ''' costs), numbered by the replenishment's shipment, through Insertar. Its code, 0 on failure.
    ''' </summary>
    Public Function InsertarTransferenciaAutRepComp(ByVal codigo As Long, ByVal origen As Int64, ByVal envio As Long, ByVal comprobante As String, ByVal fecha As String,
                                                    ByVal codMoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codEmpresa As Int64, ByVal codUsuario As Int64,
                                                    ByVal detalles As DataTable, ByVal ip As String, ByVal importe As Object, ByVal observacion As String, ByVal tipoRemision As String,
                                                    ByVal responsable As Object, ByVal destino As Int64, ByVal deposito As Object) As Int64
        Return Insertar(origen, destino, CLng(Val(comprobante)), CStr(envio), fecha, codMoneda, cotizacion1, cotizacion2, codEmpresa, codUsuario, detalles, ip, CStr(importe),
                        observacion, tipoRemision, "", "", "", "", "", ip, "")
    End Function

End Class
