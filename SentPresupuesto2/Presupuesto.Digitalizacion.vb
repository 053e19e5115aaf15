Imports System.Data.SqlClient

''' <summary>
''' The scanned images of the digitizing screens (DigCompra_Ultimo, DigCompra_Nuevo_Completo) on the
''' image database: an image linked to the purchase it belongs to (MOVIIMAGENMOVI), the link undone,
''' and an image deleted with its link.
''' </summary>
Partial Public Class Presupuesto

    Public Function insertarDigitalizacionFact_Nuevo(ByVal codCompra As Long, ByVal codImagen As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long,
                                                     ByVal numTipoComprobante As String, ByVal codCompraComprobante As Long, ByVal numCompra As String, ByVal fechaCompra As String) As Boolean
        Return EjecutarDig("INSERT INTO MOVIIMAGENMOVI (CODIMAGEN, CODCOMPRA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, FECGRA) VALUES (@IMAGEN, @COMPRA, @USUARIO, @EMPRESA, @SUCURSAL, GETDATE())",
                           "@IMAGEN", codImagen, "@COMPRA", codCompra, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal)
    End Function

    Public Function EliminarRelacion(ByVal codImagen As Long, ByVal nombreImagen As String, ByVal codCompra As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long) As Boolean
        Return EjecutarDig("DELETE FROM MOVIIMAGENMOVI WHERE CODIMAGEN = @IMAGEN AND CODCOMPRA = @COMPRA", "@IMAGEN", codImagen, "@COMPRA", codCompra)
    End Function

    Public Function EliminarDigitalizacion_NUEVO(ByVal codImagen As Long, ByVal nombreImagen As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long) As Boolean
        Return EjecutarDig("DELETE FROM MOVIIMAGENMOVI WHERE CODIMAGEN = @IMAGEN DELETE FROM MOVIIMAGENDET WHERE CODIMAGEN = @IMAGEN DELETE FROM MOVIIMAGEN WHERE CODIMAGEN = @IMAGEN",
                           "@IMAGEN", codImagen)
    End Function

    ''' <summary>A statement on the image database (BD.BDDIG); False, with the error shown, when it fails.</summary>
    Private Function EjecutarDig(ByVal consulta As String, ByVal ParamArray valores() As Object) As Boolean
        Dim cn As New SqlConnection
        Try
            dig.Abrir(cn)
            Dim comando As New SqlCommand(consulta, cn)
            For i As Integer = 0 To valores.Length - 2 Step 2
                comando.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
            Next
            comando.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
            cn.Close()
        End Try
    End Function

End Class
