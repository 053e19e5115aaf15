' Maintains the PRODUCCIONCONFIGHUEVOS table, which stores four product codes per configuration,
' each joined to PRODUCTOS when read back. Every write runs inside a named transaction on one
' shared connection and command. Each write also passes that same command to auditoria for an
' audit entry before it commits. Insertar replaces the whole table from a detail table whose
' expected columns are the aliases DsRecorrerDescripcion returns, so a table read there can be
' edited and passed back. Because cmd, sqlc, myTrans and the result tables are fields, all calls
' on one instance share and overwrite them.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria
Public Class ProduccionConfigHuevo

    Dim ser As New BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria


    ''' <summary>
    ''' Shared by every method, so each one sets Connection, and for writes Transaction, again
    ''' before use. Writes that add parameters clear them before and after, so none carry over
    ''' between statements.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim sqlc As New SqlConnection
    Dim myTrans As SqlTransaction
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim sql As String
    ''' <summary>
    ''' Kept as fields: each read method clears and refills its table, so every call hands back the
    ''' same instance and earlier references see the new rows.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtCargarCiudad As DataTable
    Dim CodVentasConfig As String

    ''' <summary>
    ''' Replaces the whole table in one transaction: deletes every row with no company filter, then
    ''' inserts one row per dtDetalle row using LIN as CODCONFIGURACION. With three detail rows this
    ''' runs one DELETE, three INSERTs and three audit calls. With none it empties the table and
    ''' still returns True.
    ''' </summary>
    Public Function Insertar(ByVal dtDetalle As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ' Opening the connection and starting the transaction happen before the Try, so a failure
        ' there reaches the caller instead of returning False.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProduccionConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRODUCCIONCONFIGHUEVOS "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i As Integer = 0 To dtDetalle.Rows.Count - 1
                sql = ""
                ' codUsuario and codEmpresa are Long, so they enter the text as numeric literals;
                ' the per-row values go in as parameters.
                sql = "INSERT INTO PRODUCCIONCONFIGHUEVOS(CODCONFIGURACION, " & _
                                                        "CODUSUARIO, " & _
                                                        "CODEMPRESA, " & _
                                                        "CODHUEVO, " & _
                                                        "CODPOLLITOBB, " & _
                                                        "CODDESCARTE, " & _
                                                        "CODHUEVODESCARTE , " & _
                                                        "FECGRA) " & _
                                                        "VALUES (@LIN, " & _
                                                                    codUsuario & ", " & _
                                                                    codEmpresa & ", " & _
                                                                    "" & _
                                                                    "@CODHUEVO, " & _
                                                                    "@CODPOLLITOBB,  " & _
                                                                    "@CODDESCARTE, " & _
                                                                    "@CODHUEVODESCARTE,  GETDATE())"
                cmd.CommandText = sql
                ' cmd is shared, so parameters left by an earlier statement are removed before
                ' this row's are added.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@LIN", dtDetalle.Rows(i).Item("LIN"))
                cmd.Parameters.AddWithValue("@CODHUEVO", dtDetalle.Rows(i).Item("CODHUEVO"))
                cmd.Parameters.AddWithValue("@CODPOLLITOBB", dtDetalle.Rows(i).Item("CODPOLLITOBB"))
                cmd.Parameters.AddWithValue("@CODDESCARTE", dtDetalle.Rows(i).Item("CODDESCARTE"))
                cmd.Parameters.AddWithValue("@CODHUEVODESCARTE", dtDetalle.Rows(i).Item("CODHUEVODESCARTE"))
                cmd.ExecuteNonQuery()
                ' Cleared again so the command handed to the audit call carries no parameters from
                ' this insert.
                cmd.Parameters.Clear()

                ' The audit call gets cmd with this transaction still attached. Its three numeric
                ' arguments are 1, 0, 0 here, 0, 1, 0 in Modificar and 0, 0, 1 in both delete
                ' methods.
                auditoria.InsertarTabla("CONFIGURAR PRODUCCION HUEVOS", dtDetalle.Rows(i).Item("LIN"), _
                                             ("HUEVO: " & dtDetalle.Rows(i).Item("NUMHUEVO") & " " & dtDetalle.Rows(i).Item("DESCHUEVO") & " POLLITO: " & dtDetalle.Rows(i).Item("NUMPOLLITO") & " " & dtDetalle.Rows(i).Item("DESCPOLLITO") & "DESCARTE: " & dtDetalle.Rows(i).Item("NUMDESCARTE") & " " & dtDetalle.Rows(i).Item("DESCDESCARTE") & " DESCARTE HUEVO: " & dtDetalle.Rows(i).Item("NUMHUEVODESCARTE") & " " & dtDetalle.Rows(i).Item("DESCHUEVODESCARTE")), 1, 0, 0, codUsuario, codEmpresa, cmd)

            Next
 
            myTrans.Commit()
            Return True
        Catch ex As Exception

            ' If the rollback raises a SqlException while the transaction still has a connection,
            ' False is returned without the message. A rollback exception of any other type
            ' propagates to the caller once Finally has closed the connection.
            Try
                myTrans.Rollback("InsertarProduccionConfig")
            Catch exRollback As System.Data.SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Updates one configuration by CODCONFIGURACION with every value concatenated as a numeric
    ''' literal. For codConfig 5 and codPollito 12 the text holds CODPOLLITOBB = 12 and WHERE
    ''' CODCONFIGURACION = 5. The affected-row count is not checked, so an unknown codConfig still
    ''' commits, logs and returns True.
    ''' </summary>
    Public Function Modificar(ByVal codConfig As Long, ByVal codPollito As Long, ByVal codPollo As Long, ByVal codSubProducto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProduccionConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONCONFIGHUEVOS SET " & _
                                                "CODPOLLITOBB = " & codPollito & ", " & _
                                                      "CODPOLLO = " & codPollo & ", " & _
                                                "CODSUBPRODUCTO = " & codSubProducto & ",  " & _
                                                "CODUSUARIO = " & codUsuario & ", " & _
                                                "CODEMPRESA = " & codEmpresa & ", " & _
                                                "FECGRA = GETDATE() " & _
                    "WHERE CODCONFIGURACION = " & codConfig

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("PRODUCCIONCONFIGHUEVOS", codConfig, _
                                        "codpollito: " & codPollito & _
                                        " cod polllo: " & codPollo & _
                                        " cod sub producto: " & codSubProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Here the error is shown before the rollback is tried. Eliminar and EliminarTodo show
            ' it after the rollback.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarProduccionConfig")
            Catch exRollback As System.Data.SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Deletes one configuration, taking codConfig as a String sent as a parameter. As in
    ''' Modificar, a delete that matches no row still commits, logs and returns True.
    ''' </summary>
    Public Function Eliminar(ByVal codConfig As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProduccionConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRODUCCIONCONFIGHUEVOS WHERE CODCONFIGURACION = @CODCONFIGURACION "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCONFIGURACION", codConfig)
            cmd.ExecuteNonQuery()
            ' Cleared so the audit call receives cmd without @CODCONFIGURACION.
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("PRODUCCIONCONFIGHUEVOS", codConfig, "EliminarProduccionConfig", 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarProduccionConfig")
            Catch exRollback As System.Data.SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function EliminarTodo(ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProduccionConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRODUCCIONCONFIGHUEVOS "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("PRODUCCIONCONFIGHUEVOS", "TODOS", "EliminarProduccionConfigHuevos", 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarProduccionConfig")
            Catch exRollback As System.Data.SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns one company's configuration codes in ascending order as a single-column table,
    ''' reading without a transaction.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCONFIGURACION FROM PRODUCCIONCONFIGHUEVOS " & _
              "WHERE CODEMPRESA = " & codEmpresa & " " & _
              "ORDER BY CODCONFIGURACION"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' On error the message is shown and the emptied table is returned.
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Reads each configuration with the code, barcode and description of its four linked products,
    ''' under the column names Insertar reads from dtDetalle.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codConfig As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The WHERE clause follows --, so SQL Server treats it and codConfig as a comment and rows
        ' of every company come back. The inner joins drop any configuration whose four product
        ' codes do not all exist in PRODUCTOS. RTRIM strips trailing spaces from barcodes and
        ' descriptions.
        sql = "SELECT PC.CODCONFIGURACION AS LIN, " & _
                    "PB.CODPRODUCTO AS CODPOLLITOBB, " & _
                    "RTRIM(PB.CODIGOBARRA) AS NUMPOLLITO, " & _
                    "RTRIM(PB.DESPRODUCTO) AS DESCPOLLITO, " & _
                    "PH.CODPRODUCTO AS CODHUEVO, " & _
                    "RTRIM(PH.CODIGOBARRA) AS NUMHUEVO, " & _
                    "RTRIM(PH.DESPRODUCTO) AS DESCHUEVO, " & _
                    "PD.CODPRODUCTO AS CODDESCARTE, " & _
                    "RTRIM(PD.CODIGOBARRA) AS NUMDESCARTE,  " & _
                     "RTRIM(PD.DESPRODUCTO) AS DESCDESCARTE, " & _
                    "PHD.CODPRODUCTO AS CODHUEVODESCARTE, " & _
                    "RTRIM(PHD.CODIGOBARRA) AS NUMHUEVODESCARTE,  " & _
                     "RTRIM(PHD.DESPRODUCTO) AS DESCHUEVODESCARTE " & _
                    "FROM PRODUCCIONCONFIGHUEVOS PC  " & _
                    "INNER JOIN PRODUCTOS PB ON PB.CODPRODUCTO = PC.CODPOLLITOBB  " & _
                    "INNER JOIN PRODUCTOS PH ON PH.CODPRODUCTO = PC.CODHUEVO  " & _
                    "INNER JOIN PRODUCTOS PD ON PD.CODPRODUCTO = PC.CODDESCARTE   " & _
                    "INNER JOIN PRODUCTOS PHD ON PHD.CODPRODUCTO = PC.CODHUEVODESCARTE   " & _
                    "--WHERE PC.CODCONFIGURACION = " & codConfig
      
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class
