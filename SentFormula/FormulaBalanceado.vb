' Stores and reads feed-mix formulas in SQL Server, each made of a header row in PRODUCCIONFORMULA
' and numbered ingredient lines in PRODUCCIONFORMULADETALLE. Each write method opens the
' connection through ser, begins a named ReadCommitted transaction, binds cmd to it, runs its
' statements, writes an audit entry with that same command and commits, returning True. Any
' exception rolls back and returns False, and Finally closes the connection. The read methods
' refill class-level DataTables and return them. Connection, command, transaction and loop fields
' are shared by every method, so one instance must not run two calls at once.
Imports System.Data.SqlClient

Public Class FormulaBalanceado

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' The connection, command and transaction are kept per instance and reused by every method;
    ''' each call rebinds cmd.Connection and clears cmd.Parameters before use.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    Dim cmd As New SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Each query method clears its own table's rows and refills it, so the caller gets the same
    ''' DataTable instance every time and a later call replaces the rows of an earlier result.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' The loop counter and quantity text live at class level and are overwritten by each detail
    ''' loop.
    ''' </summary>
    Dim i As Integer
    Dim cantidad As String
    ''' <summary>
    ''' Creates a formula and its lines in one transaction and returns True only if all of it, audit
    ''' entry included, was committed.
    ''' </summary>
    Public Function Insertar(ByVal codProducto As Int64, ByVal fechaFormula As String, ByVal rendimiento As String, _
    ByVal estado As Byte, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal detalle As DataTable, ByVal codMoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim codFormula As Int64
        Try
            sql = ""
            ' The key is MAX(CODFORMULA)+1 read under UPDLOCK and HOLDLOCK, which hold the range
            ' until commit so a concurrent insert cannot take the same number; an empty table
            ' yields 1. The trailing SELECT hands the new key back to the reader.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM PRODUCCIONFORMULA WITH (UPDLOCK, HOLDLOCK)) " & _
            "INSERT INTO PRODUCCIONFORMULA(CODFORMULA, CODUSUARIO, CODEMPRESA, CODPRODUCTO, FECHAFORMULA, RENDIMIENTO, ESTADO, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2) " & _
            "VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", " & codProducto & ", @FECHAFORMULA, @RENDIMIENTO, " & estado & ", GETDATE(), " & codMoneda & ", @COTIZACION1, @COTIZACION2)" & _
            "SELECT @CODIGO AS CODFORMULA"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Date, yield and exchange rates arrive as strings and are sent as parameters, leaving
            ' their conversion to SQL Server.
            cmd.Parameters.AddWithValue("@FECHAFORMULA", fechaFormula)
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            dr = cmd.ExecuteReader
            ' The batch returns a single row, so the loop reads the new code once.
            While dr.Read
                codFormula = dr("CODFORMULA")
            End While
            ' The reader must be closed before cmd runs another statement on this connection.
            dr.Close()

            ' An empty detail table stores a header with no lines. CODLINEA is the row position
            ' plus one, so lines are numbered from 1 in the table's order.
            For i = 0 To detalle.Rows.Count - 1
                cantidad = detalle.Rows(i).Item("Cantidad")
                ' Turns a quantity written with dot thousands and comma decimals into dot-decimal
                ' text: "1.234,5" becomes "1234,5" and then "1234.5".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                "VALUES (" & codFormula & ", " & i + 1 & ", " & detalle.Rows(i).Item("CodProducto") & ", @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            ' Parameters are cleared so the command given to the audit call, which still carries
            ' the open transaction and so writes before the commit, has none left over; the 1, 0,
            ' 0 flags mark an insert, while Modificar passes 0, 1, 0 and Eliminar 0, 0, 1.
            cmd.Parameters.Clear()

            'Auditoria.
            auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, codProducto, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolling back by the name given to BeginTransaction undoes every statement of
                ' this call. If the rollback itself throws, both branches still return False.
                myTrans.Rollback("InsertarFormula")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and on failure, so the connection is closed after every return.
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the header of an existing formula and replaces all of its lines; CODEMPRESA is left
    ''' unchanged.
    ''' </summary>
    Public Function Modificar(ByVal codFormula As Int64, ByVal codProducto As Int64, ByVal fechaFormula As String, ByVal rendimiento As String, _
    ByVal estado As Byte, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal detalle As DataTable, ByVal codMoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' CODUSUARIO and FECGRA are overwritten, so they record who saved last and when. If
            ' codFormula matches no row, nothing is updated and the method carries on.
            sql = "UPDATE PRODUCCIONFORMULA SET CODPRODUCTO = " & codProducto & ", FECHAFORMULA = @FECHAFORMULA, RENDIMIENTO = @RENDIMIENTO," & _
            " ESTADO = " & estado & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAFORMULA", fechaFormula)
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' All existing lines are deleted and the table's rows reinserted, so lines are
            ' renumbered from 1 and a row missing from the table is gone after commit.
            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detalle.Rows.Count - 1
                cantidad = detalle.Rows(i).Item("Cantidad")
                ' Same dot and comma conversion as in Insertar.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                "VALUES (" & codFormula & ", " & i + 1 & ", " & detalle.Rows(i).Item("CodProducto") & ", @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            'Auditoria.
            auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, codProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Unlike the other write methods, this one shows the exception text in a message box
            ' before rolling back.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarFormula")
            Catch ex1 As Exception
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
    ''' Deletes a formula's lines and then its header in one transaction; codProducto is used only
    ''' for the audit entry.
    ''' </summary>
    Public Function Eliminar(ByVal codFormula As Int64, ByVal codProducto As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Lines go first so no detail row is left referring to a removed header.
            sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarFormula")
            Catch ex1 As Exception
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
    ''' Lists the formula codes whose CODEMPRESA equals the argument, in ascending order. A failed
    ''' query is swallowed and the table is returned with whatever rows were loaded, often none.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Int64) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODFORMULA FROM PRODUCCIONFORMULA WHERE CODEMPRESA = " & codigo & " ORDER BY CODFORMULA "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo As Int64) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Style 103 formats a date as dd/mm/yyyy, and style 108 cut to five characters keeps
        ' hh:mi, so FECHAGRABACION is the day, two spaces, then hours and minutes.
        sql = " SELECT PF.CODFORMULA, " & vbCrLf & _
              " PF.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & vbCrLf & _
              " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
              " CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103) AS FECHA, " & vbCrLf & _
              " PF.ESTADO, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, PF.COTIZACION1, PF.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & vbCrLf & _
              " CONVERT(VARCHAR(10), PF.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PF.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              " FROM PRODUCCIONFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO " & vbCrLf & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = PF.CODMONEDA " & vbCrLf & _
              " INNER JOIN USUARIO U ON PF.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              " WHERE PF.CODFORMULA = " & codigo

        ' The inner joins mean a formula whose product, currency or user row is missing returns no
        ' rows, the same as an unknown code.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    Public Function DsRecorrerDetalle(ByVal codigo As Int64) As DataTable
        ' This fills its own table, separate from the one that DsRecorrerDescripcion returns, so a
        ' table obtained from that call keeps its rows.
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Lines come back in CODLINEA order with each product's currency, last cost and average
        ' cost, a null average being read as 0.
        sql = "SELECT " & _
         "PFD.CODLINEA, " & _
         " PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
         " PFD.CANTIDAD, P.CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " & _
         " FROM PRODUCCIONFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
         " WHERE PFD.CODFORMULA = " & codigo & " " & _
         " ORDER BY PFD.CODLINEA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Returns one product's description, currency and costs, with a null COSTOPP read as 0; an
    ''' unknown code gives an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Int64) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function
    ''' <summary>
    ''' Makes the given formula the only active one among the formulas of its product.
    ''' </summary>
    Public Function Activar(ByVal codFormula As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            'Desactivar todas las formula de este producto.
            sql = ""
            ' The subquery finds the product of codFormula, so every formula of that product, this
            ' one included, is set to 0 before the next update sets this one to 1. If codFormula
            ' does not exist, the subquery yields NULL, neither update matches a row, and the call
            ' still audits and returns True.
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 0 WHERE CODPRODUCTO = " & _
            "(SELECT CODPRODUCTO FROM PRODUCCIONFORMULA WHERE CODFORMULA = " & codFormula & ")"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'Activar la formula seleccionada.
            sql = ""
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 1 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Here the audit call receives the text "Activar Fórmula" where Insertar, Modificar
            ' and Eliminar pass the product code.
            auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, "Activar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ActivarFormula")
            Catch ex1 As Exception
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
    ''' Sets only this formula to inactive, so its product can be left with no active formula; the
    ''' audit uses the same 1, 0, 0 flags as Activar.
    ''' </summary>
    Public Function Desactivar(ByVal codFormula As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            'Desactivar la formula seleccionada.
            sql = ""
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 0 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, "Desactivar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarFormula")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
