Imports System.Data.SqlClient

Namespace Global.SentLibroVentas

    ''' <summary>
    ''' The accounting sales book (CONVENTAS) as the integration uses it: the next registration
    ''' number and the removal of an entry.
    ''' </summary>
    Public Class LibroVenta

        ''' <summary>
        ''' The company's highest NUMVENTA in CONVENTAS plus one; 1 for the first.
        ''' </summary>
        Public Function NuevaVenta(ByVal codEmpresa As Long) As Long
            Return Numerador.Siguiente("SELECT ISNULL(MAX(NUMVENTA), 0) + 1 FROM CONVENTAS WHERE CODEMPRESA = @EMPRESA", codEmpresa)
        End Function

        ''' <summary>
        ''' Deletes the entry's lines (DETASIENTO) and the entry (ASIENTOS) in one transaction.
        ''' </summary>
        Public Sub EliminarAsiento(ByVal codAsiento As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal tipoAsiento As Integer)
            Dim ser As New BD.ABD
            Dim cnn As SqlConnection = ser.Abrir()
            Dim tr As SqlTransaction = cnn.BeginTransaction()
            Try
                For Each tabla As String In {"DETASIENTO", "ASIENTOS"}
                    Dim cmd As New SqlCommand("DELETE FROM " & tabla & " WHERE CODASIENTO = @CODASIENTO", cnn, tr)
                    cmd.Parameters.AddWithValue("@CODASIENTO", codAsiento)
                    cmd.ExecuteNonQuery()
                Next
                tr.Commit()
            Catch
                tr.Rollback()
                Throw
            Finally
                ser.Cerrar(cnn)
            End Try
        End Sub

    End Class

End Namespace

Namespace Global.SentLibroCompra

    ''' <summary>
    ''' The accounting purchases book (CONCOMPRAS): the next registration number.
    ''' </summary>
    Public Class LibroCompra

        ''' <summary>
        ''' The company's highest NUMCOMPRA in CONCOMPRAS plus one; 1 for the first.
        ''' </summary>
        Public Function NuevaCompra(ByVal codEmpresa As Long) As Long
            Return Global.SentLibroVentas.Numerador.Siguiente("SELECT ISNULL(MAX(NUMCOMPRA), 0) + 1 FROM CONCOMPRAS WHERE CODEMPRESA = @EMPRESA", codEmpresa)
        End Function

    End Class

End Namespace

Namespace Global.SentLibroVentas

    Friend Module Numerador
        Function Siguiente(ByVal consulta As String, ByVal codEmpresa As Long) As Long
            Dim ser As New BD.ABD
            Dim cnn As SqlConnection = ser.Abrir()
            Try
                Dim cmd As New SqlCommand(consulta, cnn)
                cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
                Return CLng(cmd.ExecuteScalar())
            Finally
                ser.Cerrar(cnn)
            End Try
        End Function
    End Module

End Namespace
