Imports System.Data.SqlClient
Imports System.Windows.Forms

' The members of the other version of Clientes (Clientes.SinClienteVendedor.vb) that the built one lacks, moved here:
' the customer screens Cambio de Zona and Eliminar Clientes call them.
Partial Public Class Clientes

    ''' <summary>
    ''' The new number is trimmed before saving. True is returned even when no row has that
    ''' CODCLIENTE.
    ''' </summary>
    Public Function UpdateClientes(codcliente As Integer, numclienteNuevo As String) As Boolean

        Dim cnn As SqlConnection = New BD.ABD().Abrir()
        Dim cmd As SqlCommand = New SqlCommand
        Dim myTrans As SqlTransaction = Nothing
        Try
            myTrans = cnn.BeginTransaction
            cmd.Transaction = myTrans
            cmd.Connection = cnn
            cmd.CommandText = "UPDATE CLIENTES SET NUMCLIENTE = @NUMCLIENTE " & _
                              "WHERE CODCLIENTE =" & codcliente
            cmd.Parameters.AddWithValue("@NUMCLIENTE", numclienteNuevo.Trim())
            cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            Try
                myTrans.Rollback()
            Catch ex1 As Exception
            End Try
            Return False
        Finally
            Try
                cnn.Close()
                cmd.Dispose()
            Catch ex As Exception
            End Try
        End Try
        Return True
    End Function

    Public Function EliminarClientesSinMovimientosEnCascada(dtClientes As DataTable, CodEmpresa As Short, CodUsuario As Integer, DesdeFecha As String, HastaFecha As String, ByRef progressbar As ProgressBar) As Boolean

        Dim cnn As SqlConnection = ser.Abrir
        Try
            progressbar.Visible = True
            progressbar.Value = 0
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCliente")
            ' Replaces the shared cmd field, so later calls on this instance use this new command
            ' object.
            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.Transaction = myTrans


            ' All deletes share one transaction, so one failing customer undoes every earlier
            ' deletion in the batch. An empty table writes only the audit entry.
            For Each fila As DataRow In dtClientes.Rows
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCLIENTE", fila("CODCLIENTE"))
                ' Runs once per row with that row's CODCLIENTE, so dtClientes must have a
                ' CODCLIENTE column.
                cmd.CommandText = "EXEC SP_ELIMINARCLIENTES @CODCLIENTE"
                ' The bar's Maximum must be at least the number of rows. Otherwise setting Value
                ' throws, and the catch rolls back every deletion already made.
                progressbar.Value += 1
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            ' One audit entry covers the whole batch. Its text holds the date strings as given,
            ' e.g. "Eliminacion Masiva de Clientes desde X hasta Y".
            auditoria.InsertarTabla("Clientes", "Eliminacion Masiva de Clientes desde " & DesdeFecha & " hasta " & HastaFecha, "", 0, 0, 1, CodUsuario, CodEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCliente")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
