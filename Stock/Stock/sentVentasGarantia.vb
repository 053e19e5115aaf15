' Inserts, updates and deletes warranty records for sold items in VENTASGARANTIA and reads them
' back as DataTables. Each write method opens the shared connection and starts a named
' ReadCommitted transaction. It then runs its statement and an audit entry through the same
' SqlCommand, so both commit or roll back together, and it closes the connection in Finally. The
' read methods fill DataTable fields that last as long as the instance, so each call clears and
' refills the same object the previous call returned.
Imports System.Data.SqlClient

Namespace Stock
Public Class sentVentasGarantia
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' The connection, command and transaction are held in fields and reused by every method, so
    ''' each call overwrites what the previous call left on them.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' The read methods return these instances themselves. A caller still holding an earlier result
    ''' sees it cleared and refilled on the next call, and DsRecorrerDescripcion and
    ''' DsObtenerPorSerie share dtDescripcion.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Maps Nothing, or the text NULL in any case and with surrounding spaces, to DBNull.Value, and
    ''' otherwise returns the trimmed text. For example, " 15 " becomes "15" and " null " becomes a
    ''' database NULL.
    ''' </summary>
    Private Shared Function ValorCodigo(ByVal valor As String) As Object
        If valor Is Nothing OrElse String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor.Trim()
    End Function

    Public Function Insertar(ByVal codVenta As String, ByVal codProducto As Long, ByVal codEmpresa As Long, ByVal serie As String, _
                             ByVal garantia As Integer, ByVal tipoGarantia As String, ByVal fecIniGarantia As String, _
                             ByVal fecFinGarantia As String, ByVal codUsuario As Long, ByVal codClienteMayorista As String, ByVal codClienteFinal As String) As Boolean
        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so Abrir must leave sqlc open. The name given
        ' here is the one Rollback uses below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVentaGarantia")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new key is MAX + 1 computed inside the same statement: on an empty table ISNULL
            ' yields 0, so the first key is 1, and if the highest key is 41 the new row gets 42.
            ' The numeric arguments are joined in as digits, while every text value goes through a
            ' parameter.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODVTAGARANTIA), 0) + 1 FROM VENTASGARANTIA) " & _
                  "INSERT INTO VENTASGARANTIA(CODVTAGARANTIA, CODVENTA, CODPRODUCTO, CODEMPRESA, " & _
                  "SERIE, GARANTIA, TIPOGARANTIA, FECINIGARANTIA, FECFINGARANTIA, CODUSUARIO, FECGRA, " & _
                  "CODCLIENTEMAYORISTA, CODCLIENTEFINAL)" & _
                  "VALUES(@CODIGO, @CODVENTA, " & codProducto & ", " & codEmpresa & ", " & _
                  "@SERIE, " & garantia & ", @TIPOGARANTIA, @FECINIGARANTIA, " & _
                  "@FECFINGARANTIA, " & codUsuario & ", GETDATE(), @CODCLIENTEMAYORISTA, " & _
                  "@CODCLIENTEFINAL)"
            cmd.CommandText = sql
            ' cmd is a shared field and would otherwise still carry the parameters of an earlier
            ' call.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODVENTA", ValorCodigo(codVenta))
            ' A Nothing string is sent as an empty string, so these columns receive '' instead of
            ' NULL. Only the code columns go through ValorCodigo and can become NULL.
            cmd.Parameters.AddWithValue("@SERIE", If(serie, ""))
            cmd.Parameters.AddWithValue("@TIPOGARANTIA", If(tipoGarantia, ""))
            cmd.Parameters.AddWithValue("@FECINIGARANTIA", If(fecIniGarantia, ""))
            cmd.Parameters.AddWithValue("@FECFINGARANTIA", If(fecFinGarantia, ""))
            cmd.Parameters.AddWithValue("@CODCLIENTEMAYORISTA", ValorCodigo(codClienteMayorista))
            cmd.Parameters.AddWithValue("@CODCLIENTEFINAL", ValorCodigo(codClienteFinal))
            cmd.ExecuteNonQuery()

            ' Passing cmd puts the audit write on the same connection and transaction. The three
            ' flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Ventas Garantía", _
                                    "Factura Nro =" & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codVenta, codEmpresa), _
                                    "Producto = " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, codEmpresa), _
                                    1, 0, 0, codUsuario, codEmpresa, cmd)
            ' The commit happens only after both the insert and the audit entry succeed.
            myTrans.Commit()
            Return True
        Catch ex As SqlException
            Try
                myTrans.Rollback("InsertarVentaGarantia")
            Catch ex_1 As Exception
                ' If rolling back throws while the transaction still has a connection, the method
                ' returns False without showing any message.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' 2627 is SQL Server's error number for a primary key or unique constraint violation,
            ' which the message reports as a duplicate serial number.
            If ex.Number = 2627 Then
                MsgBox("Ya existe un registro con Nro. de Serie '" & serie & "'. Verifique", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
            Return False
        Finally
            ' Runs on every exit, including the Return statements inside Try and Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same transaction, parameter and audit sequence as Insertar. If codigo matches no
    ''' row, the update affects zero rows, yet the audit entry is still written and the method
    ''' returns True.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal codVenta As String, ByVal codProducto As Long, ByVal codEmpresa As Long, ByVal serie As String, _
                             ByVal garantia As Integer, ByVal tipoGarantia As String, ByVal fecIniGarantia As String, _
                             ByVal fecFinGarantia As String, ByVal codUsuario As Long, ByVal codClienteMayorista As String, ByVal codClienteFinal As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVentaGarantia")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE VENTASGARANTIA SET CODVENTA = @CODVENTA, CODPRODUCTO= " & codProducto & ", " & _
                  "CODEMPRESA = " & codEmpresa & ", SERIE = @SERIE, " & _
                  "GARANTIA = " & garantia & ", TIPOGARANTIA = @TIPOGARANTIA, " & _
                  "FECINIGARANTIA = @FECINIGARANTIA, FECFINGARANTIA= @FECFINGARANTIA, " & _
                  "CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), CODCLIENTEMAYORISTA = @CODCLIENTEMAYORISTA, " & _
                  "CODCLIENTEFINAL = @CODCLIENTEFINAL " & _
                  "WHERE CODVTAGARANTIA = " & codigo
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODVENTA", ValorCodigo(codVenta))
            cmd.Parameters.AddWithValue("@SERIE", If(serie, ""))
            cmd.Parameters.AddWithValue("@TIPOGARANTIA", If(tipoGarantia, ""))
            cmd.Parameters.AddWithValue("@FECINIGARANTIA", If(fecIniGarantia, ""))
            cmd.Parameters.AddWithValue("@FECFINGARANTIA", If(fecFinGarantia, ""))
            cmd.Parameters.AddWithValue("@CODCLIENTEMAYORISTA", ValorCodigo(codClienteMayorista))
            cmd.Parameters.AddWithValue("@CODCLIENTEFINAL", ValorCodigo(codClienteFinal))
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Ventas Garantía", _
                                    "Factura Nro =" & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codVenta, codEmpresa), _
                                    "Producto = " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, codEmpresa), _
                                    0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As SqlException
            Try
                myTrans.Rollback("ModificarVentaGarantia")
            Catch ex_1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            If ex.Number = 2627 Then
                MsgBox("Ya existe un registro con Nro. de Serie '" & serie & "'. Verifique", MsgBoxStyle.Critical)
            Else
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other writes, this one catches every exception type and returns False without
    ''' showing a message. The only exception is when the rollback itself throws.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal codVenta As Long, ByVal codProducto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarVentaGarantia")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM VENTASGARANTIA WHERE CODVTAGARANTIA = " & codigo & " "
            cmd.CommandText = sql
            ' The command has no placeholders, so it does not matter that parameters from an
            ' earlier call are still on cmd.
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Ventas Garantía", _
                                    "Factura Nro =" & funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codVenta, codEmpresa), _
                                    "Producto = " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, codEmpresa), _
                                    0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarVentaGarantia")
            Catch ex_1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the warranty keys whose CODEMPRESA equals codigo. Any error is swallowed, so a
    ''' failure looks the same as an empty result.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODVTAGARANTIA FROM VENTASGARANTIA WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCodigo)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The INNER JOIN drops warranties whose product row is missing. The LEFT JOIN keeps
        ' warranties without a sale, and for those NUMVENTA and FECHAVENTA come back NULL. Style
        ' 103 formats the dates as dd/mm/yyyy, and ISNULL turns missing codes into 0.
        sql = "SELECT VG.CODVTAGARANTIA, ISNULL(VG.CODVENTA, 0) AS CODVENTA, " & _
              "RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " & _
              "VG.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO,P.GARANTIA AS PROGARANTIA, VG.CODEMPRESA, " & _
              "RTRIM(VG.SERIE) AS SERIE, VG.GARANTIA AS VTAGARANTIA, VG.TIPOGARANTIA, " & _
              "CONVERT(VARCHAR(10), VG.FECINIGARANTIA, 103) AS FECINIGARANTIA, " & _
              "CONVERT(VARCHAR(10), VG.FECFINGARANTIA, 103) AS FECFINGARANTIA, " & _
              "ISNULL(VG.CODCLIENTEMAYORISTA, 0) AS CODCLIENTEMAYORISTA, " & _
              "ISNULL(VG.CODCLIENTEFINAL, 0) AS CODCLIENTEFINAL " & _
              "FROM VENTASGARANTIA VG " & _
              "INNER JOIN  PRODUCTOS P ON VG.CODPRODUCTO = P.CODPRODUCTO " & _
              "LEFT OUTER JOIN VENTAS V ON VG.CODVENTA = V.CODVENTA " & _
              "WHERE VG.CODVTAGARANTIA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Rethrowing still runs Finally first, so the connection is closed before the caller
            ' sees the error.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtDescripcion)
    End Function

    Public Function DsObtenerPorSerie(ByVal serie As String) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The select is the same as in DsRecorrerDescripcion but is filtered on the trimmed stored
        ' serial. It can return several rows if more than one warranty has the same serial.
        sql = "SELECT VG.CODVTAGARANTIA, ISNULL(VG.CODVENTA, 0) AS CODVENTA, " & _
              "RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " & _
              "VG.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO,P.GARANTIA AS PROGARANTIA, VG.CODEMPRESA, " & _
              "RTRIM(VG.SERIE) AS SERIE, VG.GARANTIA AS VTAGARANTIA, VG.TIPOGARANTIA, " & _
              "CONVERT(VARCHAR(10), VG.FECINIGARANTIA, 103) AS FECINIGARANTIA, " & _
              "CONVERT(VARCHAR(10), VG.FECFINGARANTIA, 103) AS FECFINGARANTIA, " & _
              "ISNULL(VG.CODCLIENTEMAYORISTA, 0) AS CODCLIENTEMAYORISTA, " & _
              "ISNULL(VG.CODCLIENTEFINAL, 0) AS CODCLIENTEFINAL " & _
              "FROM VENTASGARANTIA VG " & _
              "INNER JOIN  PRODUCTOS P ON VG.CODPRODUCTO = P.CODPRODUCTO " & _
              "LEFT OUTER JOIN VENTAS V ON VG.CODVENTA = V.CODVENTA " & _
              "WHERE RTRIM(VG.SERIE) = @SERIE"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing serial is sent as an empty string and so matches only rows whose trimmed
            ' SERIE is empty.
            cmd.Parameters.AddWithValue("@SERIE", If(serie, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtDescripcion)
    End Function

End Class
End Namespace
