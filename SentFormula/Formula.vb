' Stores production formulas in SQL Server, each a header row in PRODUCCIONFORMULA plus numbered
' component lines in PRODUCCIONFORMULADETALLE, and reads them back as DataTables. Each write
' method calls ser.Abrir, starts a named ReadCommitted transaction on sqlc, runs its statements
' through the shared cmd, and writes an audit entry through that same cmd. It then commits, rolls
' back on any exception, and calls ser.Cerrar in Finally. The read methods fill a DataTable and
' swallow errors. The connection, command, transaction, sql text, loop index and quantity are
' instance fields, so calls on one instance must not overlap.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlException

Public Class Formula
    'Variables '
    Private funcion As New Funcion.Funcion
    Dim Auditoria As New SentAuditoria.Auditoria

    Private ser As New BD.ABD
    ''' <summary>
    ''' One connection is shared by every method; each call opens and closes it around its own work.
    ''' </summary>
    Private sqlc As New SqlConnection
    ''' <summary>
    ''' Reused by every statement; its Transaction property is reassigned at the start of each write
    ''' method, and its parameters are cleared before each new statement.
    ''' </summary>
    Private cmd As New SqlCommand
    ''' <summary>
    ''' Holds the transaction of whichever write method ran last; the Catch blocks roll back through
    ''' it.
    ''' </summary>
    Private myTrans As SqlClient.SqlTransaction

    Private sql As String
    ''' <summary>
    ''' Named tables that are cleared and refilled on each call, so a reference returned earlier
    ''' changes when the method runs again.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Private i As Integer
    Private cantidad As String

    '0. Insertar '
    Public Function Insertar(ByVal codProducto As Long, ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean
        Call ser.Abrir(sqlc)

        ' BeginTransaction requires sqlc to be open, so this must follow ser.Abrir; the name lets
        ' Rollback target this transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' MAX+1 under UPDLOCK and HOLDLOCK keeps the range lock until commit, so two
            ' concurrent inserts cannot compute the same CODFORMULA. On an empty table ISNULL
            ' yields 0, so the first formula gets 1. The trailing SELECT returns the new code to
            ' the reader below.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM PRODUCCIONFORMULA WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO PRODUCCIONFORMULA(CODFORMULA, CODUSUARIO, CODEMPRESA, CODPRODUCTO, FECHAFORMULA, RENDIMIENTO, ESTADO, " & _
                  "FECGRA, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                  "VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", " & codProducto & ", @FECHAFORMULA, @RENDIMIENTO, " & estado & ", " & _
                  "GETDATE(), " & codMoneda & ", @COTIZACION1, @COTIZACION2)" & _
                  "SELECT @CODIGO AS CODFORMULA"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing argument becomes an empty string, so a parameter value is always supplied.
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", If(rendimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            dr = cmd.ExecuteReader()
            Dim CodFormula As Long
            ' The batch yields one row; the loop simply keeps its CODFORMULA value.
            While dr.Read()
                CodFormula = dr("CODFORMULA")
            End While
            ' The reader must be closed before cmd runs another statement on the same connection.
            dr.Close()

            For i = 0 To detalle.Rows.Count - 1 Step 1
                cantidad = detalle.Rows(i).Item("Cantidad")
                ' Converts a quantity with dot thousands separators and a comma decimal into
                ' invariant form: "1.234,5" loses its dot to give "1234,5", then the comma becomes
                ' a dot to give "1234.5". Every dot is treated as a thousands separator.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                ' CODLINEA is the row position plus one, so lines are numbered 1..n in the order
                ' of detalle.
                sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                      "VALUES (" & CodFormula & ", " & i + 1 & ", @CODPRODUCTO, @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next

            ' Clears the last line's parameters so they are not carried into the audit call.
            cmd.Parameters.Clear()
            ' The audit receives cmd, which still carries the open transaction. Whatever it runs
            ' through cmd commits or rolls back together with the formula. The flags 1,0,0 mark
            ' the insert, against 0,1,0 in Modificar and 0,0,1 in Eliminar.
            Call Auditoria.InsertarTabla("Fórmula de Balanceados", CodFormula, codProducto, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                ' Whether Rollback succeeds or throws, the method ends returning False.
                myTrans.Rollback("InsertarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    'Actualizar
    Public Function Modificar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean
        Call ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the header fields are rewritten; CODFORMULA and CODEMPRESA stay as stored.
            sql = "UPDATE PRODUCCIONFORMULA SET CODPRODUCTO = " & codProducto & ", FECHAFORMULA = @FECHAFORMULA, RENDIMIENTO = @RENDIMIENTO, ESTADO = " & estado & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2" & _
                  " WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", If(rendimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.ExecuteNonQuery()

            sql = ""
            ' Removes every existing line before reinserting, so the stored lines end up exactly
            ' matching detalle, renumbered from 1. An empty detalle leaves the formula with no
            ' lines.
            sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()

            For i = 0 To detalle.Rows.Count - 1 Step 1
                cantidad = detalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                      "VALUES (" & codFormula & ", " & i + 1 & ", @CODPRODUCTO, @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next

            cmd.Parameters.Clear()
            Call Auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, codProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            ' Shows the exception text to the user before rolling back; the other write methods do
            ' not.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    'Eliminar '
    Public Function Eliminar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Call ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Detail lines are removed before the header so no line is left referring to a deleted
            ' formula.
            sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' cmd still holds the last DELETE text here; the audit call is passed cmd as it
            ' stands.
            Call Auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    'Recorrer el grid con la columna CODIGO '
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Emptied first so the result holds only this call's rows, even when Fill fails.
        dtCodigo.Rows.Clear()

        Call ser.Abrir(sqlc)

        sql = ""
        ' Lists every formula code of one company, in ascending order.
        sql = "SELECT CODFORMULA FROM PRODUCCIONFORMULA WHERE CODEMPRESA = " & codigo & " ORDER BY CODFORMULA"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    'Recorrer el grid con la columna DESCRIPCION '
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        Call ser.Abrir(sqlc)

        sql = ""
        ' Reads one formula header with its product and currency. Style 103 formats FECHAFORMULA
        ' as dd/mm/yyyy. Inner joins drop the formula if its product or currency row is absent.
        sql = " SELECT PF.CODFORMULA, " & _
              " PF.CODPRODUCTO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103) AS FECHA, " & _
              " PF.ESTADO, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, PF.COTIZACION1, PF.COTIZACION2 " & _
              " FROM PRODUCCIONFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO " & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = PF.CODMONEDA " & _
              " WHERE PF.CODFORMULA = " & codigo

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        ' This fills a new table on every call, separate from the one DsRecorrerDescripcion
        ' returns.
        Dim dtDetalle As New DataTable("DETALLE")

        Call ser.Abrir(sqlc)

        sql = ""
        ' COSTOPP is reported as 0 when null; lines come back in CODLINEA order, matching the
        ' numbering written by Insertar and Modificar.
        sql = "SELECT PFD.CODLINEA, " & _
              " PFD.CODPRODUCTO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " PFD.CANTIDAD, P.CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " & _
              " FROM PRODUCCIONFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODFORMULA = " & codigo & " " & _
              " ORDER BY PFD.CODLINEA"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns the description, currency and cost columns of one product. An unknown code yields an
    ''' empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        Call ser.Abrir(sqlc)

        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try

        Return dtProducto
    End Function

    Public Function Activar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Call ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Sets ESTADO to 0 on every formula of the same product first, so only the target is
            ' active after the next step. For example, if product 7 has formulas 3 and 5,
            ' activating 5 leaves 3 at 0 and 5 at 1. If codFormula does not exist, neither update
            ' matches a row, and the method still commits and returns True.
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 0 WHERE CODPRODUCTO = (SELECT CODPRODUCTO FROM PRODUCCIONFORMULA WHERE CODFORMULA = " & codFormula & ")"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 1 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The product argument carries a fixed text here instead of a product code, with the
            ' same 1,0,0 flags as Insertar.
            Call Auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, "Activar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ActivarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Desactivar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Call ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the given formula changes; other formulas of the same product keep their state.
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 0 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Call Auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, "Desactivar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

End Class
