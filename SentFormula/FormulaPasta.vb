' Reads and writes pasta production formulas: a header row in PRODUCCIONPASTAFORMULA and numbered
' ingredient lines in PRODUCCIONPASTAFORMULADETALLE. Every write method opens sqlc, starts a named
' transaction, runs its statements through the shared cmd, writes an audit row with that same
' command, then commits, or rolls back on any exception, and closes the connection in Finally.
' Read methods refill one DataTable field per query and return that same instance.
' ControlFormulaDetPASTA uses DsRecorrerDetalle and the errorDetalle flag to check whether an
' ingredient list already exists under a formula number or its "/n" versions.
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports SentAuditoria
Public Class FormulaPasta
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New Auditoria
    Dim ser As New ABD
    ''' <summary>
    ''' One connection and one command are reused by every method, so calls on one instance must not
    ''' overlap; each method sets cmd.Connection and, for writes, cmd.Transaction before use.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Each query method clears its table's rows and then fills it again, so callers get the same
    ''' object back on every call and see its contents change on the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtListaMateriaPrima As New DataTable("dtListaMateriaPrima")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim i As Integer
    Dim cantidad As String
    ''' <summary>
    ''' Set by DsRecorrerDetalle and read by ControlFormulaDetPASTA to tell a failed query from an
    ''' empty result.
    ''' </summary>
    Dim errorDetalle As Boolean
    ''' <summary>
    ''' Returns True only when the header, every detail line and the audit row are all committed.
    ''' </summary>
    Public Function Insertar(ByVal numFormula As String, ByVal codProducto As Long, _
        ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, _
        ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, _
        ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so ser.Abrir must run first; the name given
        ' here is the one passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim codFormula As Long
        Try
            sql = ""
            ' The new key is computed as MAX(CODFORMULA)+1 inside the same batch and transaction,
            ' and the trailing SELECT returns it. For example, with existing codes 1 to 7 the new
            ' formula gets 8, or 1 when the table is empty.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                "SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM PRODUCCIONPASTAFORMULA) " & _
                "INSERT INTO PRODUCCIONPASTAFORMULA(CODFORMULA, NUMFORMULA, CODUSUARIO, " & _
                        "CODEMPRESA, CODPRODUCTO, FECHAFORMULA, RENDIMIENTO, ESTADO, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                "VALUES(@CODIGO, @NUMFORMULA, " & codUsuario & ", " & codEmpresa & ", " & codProducto & ", " & _
                    "@FECHAFORMULA, @RENDIMIENTO, " & estado & ", GETDATE(), " & codMoneda & ", @COTIZACION1, @COTIZACION2)" & _
                "SELECT @CODIGO AS CODFORMULA"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing is replaced by an empty string so each parameter carries a value when the
            ' command runs.
            cmd.Parameters.AddWithValue("@NUMFORMULA", If(numFormula, ""))
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", If(rendimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            dr = cmd.ExecuteReader
            ' The batch returns a single row; the loop keeps the last CODFORMULA it reads, and
            ' codFormula stays 0 if no row comes back.
            While dr.Read
                codFormula = CLng(dr("CODFORMULA"))
            End While
            ' The reader must be closed before the same connection can run the detail inserts.
            dr.Close()
            cmd.Parameters.Clear()

            For i = 0 To detalle.Rows.Count - 1
                ' Turns a comma-decimal text into dot-decimal for SQL: "1.234,5" loses its dots to
                ' become "1234,5", then the comma becomes a dot, giving "1234.5". A value already
                ' written as "1234.5" would become "12345".
                cantidad = CStr(detalle.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                ' CODLINEA is the row position plus one, so lines are numbered 1 to n in the
                ' DataTable's order; an empty detail table inserts only the header.
                sql = ("INSERT INTO PRODUCCIONPASTAFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, " & _
                    "CANTIDAD) VALUES (" & codFormula & ", " & (i + 1) & ", @CODPRODUCTODET" & _
                        ", @CANTIDAD)")
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTODET", detalle.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            ' Parameters are cleared because the audit call receives this same command, already
            ' enlisted in the transaction.
            cmd.Parameters.Clear()

            ' The flags 1, 0, 0 mark an insert; Modificar passes 0, 1, 0 and Eliminar 0, 0, 1.
            auditoria.InsertarTabla("Fórmula de PASTA ", codFormula, codProducto, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                ' Rolling back by the transaction's own name undoes the header, the lines and the
                ' audit row together.
                myTrans.Rollback("InsertarFormula")
            Catch ex2 As Exception
                ' Both branches end in False; a failed rollback is not rethrown.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally runs after the Return statements too, so the connection is closed on success
            ' and on failure alike.
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Updates the header but leaves NUMFORMULA and CODEMPRESA as they were, then replaces the
    ''' whole ingredient list.
    ''' </summary>
    Public Function Modificar(ByVal codFormula As Long, ByVal codProducto As Long, _
        ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, _
        ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, _
        ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE PRODUCCIONPASTAFORMULA SET CODPRODUCTO = " & codProducto & ", " & _
                "FECHAFORMULA = @FECHAFORMULA, RENDIMIENTO = @RENDIMIENTO, " & _
                "ESTADO = " & estado & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), " & _
                "CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2 " & _
                    "WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", If(rendimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            ' Old lines are deleted before the new ones are inserted, so line numbers restart at 1
            ' and removed ingredients do not remain.
            sql = "DELETE FROM PRODUCCIONPASTAFORMULADETALLE WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detalle.Rows.Count - 1
                cantidad = CStr(detalle.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = ("INSERT INTO PRODUCCIONPASTAFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, " & _
                    "CANTIDAD) VALUES (" & codFormula & ", " & (i + 1) & ", @CODPRODUCTODET" & _
                        ", @CANTIDAD)")
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTODET", detalle.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Fórmula de PASTA ", codFormula, codProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The message box is shown before Rollback, so the transaction stays open until the
            ' dialog is closed.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarFormula")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Eliminar(ByVal codFormula As Long, ByVal codProducto As Long, _
        ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Detail lines are removed before the header so no line is left pointing at a deleted
            ' formula.
            sql = "DELETE FROM PRODUCCIONPASTAFORMULADETALLE WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONPASTAFORMULA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de PASTA ", codFormula, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarFormula")
            Catch ex2 As Exception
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
    ''' The argument is compared with CODEMPRESA and returns that company's formula codes in
    ''' ascending order; errors are swallowed and leave the table empty or partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = ("SELECT CODFORMULA FROM PRODUCCIONPASTAFORMULA WHERE CODEMPRESA = " & codigo & " ORDER BY CODFORMULA")
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns at most one header row joined to product, currency and user. Because these are inner
    ''' joins, a formula whose product, currency or user row is missing returns no row.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Style 103 gives dd/mm/yyyy, and style 108 cut to five characters gives hh:mm, so
        ' FECHAGRABACION looks like "05/03/2024  14:30".
        sql = (" SELECT PF.CODFORMULA, " & vbCrLf & _
                " PF.NUMFORMULA, " & vbCrLf & _
                " PF.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & vbCrLf & _
                " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
                " CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103) AS FECHA, " & vbCrLf & _
                " PF.ESTADO, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, PF.COTIZACION1, PF.COTIZACION2, " & vbCrLf & _
                " ISNULL(PF.RENDIMIENTO,0) AS RENDIMIENTO, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & vbCrLf & _
                " CONVERT(VARCHAR(10), PF.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PF.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
                " FROM PRODUCCIONPASTAFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO " & vbCrLf & _
                " INNER JOIN MONEDA M ON M.CODMONEDA = PF.CODMONEDA " & vbCrLf & _
                " INNER JOIN USUARIO U ON PF.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
                " WHERE PF.CODFORMULA = " & codigo)

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Fills dtDescripcion, the same table DsRecorrerDescripcion returns, so a caller needing both
    ''' results must copy the first before calling the other.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PFD.CODLINEA,  PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO,  PFD.CANTIDAD, P.CODMONEDA, " & _
            "P.ULTIMOCOSTO AS COSTOULTIMO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO  " & _
            "FROM PRODUCCIONPASTAFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO  " & _
            "WHERE PFD.CODFORMULA = " & codigo & "  ORDER BY PFD.CODLINEA"

        ' Reset before each query so ControlFormulaDetPASTA sees only the outcome of this call.
        errorDetalle = False
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            errorDetalle = True
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Returns the product's description, currency and cost fields; an unknown product code gives
    ''' an empty table.
    ''' </summary>
    Public Function ProductoDatos(codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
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
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Makes the given formula the only active one for its product.
    ''' </summary>
    Public Function Activar(ByVal codFormula As Long, _
        ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' All formulas of the same product are switched off first; running the two updates the
            ' other way round would switch the target off again. If codFormula does not exist,
            ' neither update matches any row and the method still commits and returns True.
            sql = "UPDATE PRODUCCIONPASTAFORMULA SET ESTADO = 0 WHERE CODPRODUCTO = " & _
                "(SELECT CODPRODUCTO FROM PRODUCCIONPASTAFORMULA WHERE CODFORMULA = " & codFormula & ")"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCCIONPASTAFORMULA SET ESTADO = 1 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Here the action text goes where Insertar passes the product code, and the flags are
            ' 1, 0, 0, the same as an insert.
            auditoria.InsertarTabla("Fórmula de PASTA ", codFormula, "Activar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ActivarFormula")
            Catch ex2 As Exception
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
    ''' Switches off only this formula; other formulas of the same product keep their ESTADO.
    ''' </summary>
    Public Function Desactivar(ByVal codFormula As Long, _
        ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE PRODUCCIONPASTAFORMULA SET ESTADO = 0 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de PASTA ", codFormula, "Desactivar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarFormula")
            Catch ex2 As Exception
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
    ''' Returns the ingredient lines for display, ordered by CODLINEA; on error a message box shows
    ''' the exception and the table comes back empty or partly filled.
    ''' </summary>
    Public Function CargarDetalle(ByVal codigo As Long) As DataTable

        dtListaMateriaPrima.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODFORMULA AS CODIGO, " & _
                "RTRIM(LTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, " & _
                "RTRIM(LTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & _
                " PFD.CANTIDAD as CANTIDAD " & _
                "FROM PRODUCCIONPASTAFORMULADETALLE PFD " & _
                "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO  " & _
                "WHERE PFD.CODFORMULA = " & codigo & "  ORDER BY PFD.CODLINEA"


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtListaMateriaPrima)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtListaMateriaPrima

    End Function

    ''' <summary>
    ''' Returns True when no stored formula with this base number, or any of its versions up to the
    ''' given one, has the same products in the same order as dtdetalle. Quantities are not
    ''' compared. Any exception returns False, the same result as a found match.
    ''' </summary>
    Public Function ControlFormulaDetPASTA(ByVal nroFormula As String, ByVal dtdetalle As DataTable, CodEmpresa As Integer) As Boolean
        Try
            Dim bandera1, bandera2, existe As String
            existe = "0"
            Dim numformula1 As String = nroFormula
            Dim numformula2 As String = "0"
            'control formula base
            If nroFormula <> "" Then
                ' Splits at the first "/": "120/3" gives base "120" and version "3"; a number
                ' without "/" keeps version "0", so only the base is checked.
                For j As Integer = 1 To nroFormula.Length
                    If Mid(nroFormula, j, 1) = "/" Then
                        numformula1 = Mid(nroFormula, 1, (j - 1))
                        numformula2 = Mid(nroFormula, (j + 1))
                        Exit For
                    End If
                Next
            End If
            ' A result of "0" from Descripcion_Tabla is treated as no formula with that number for
            ' the company.
            bandera1 = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONPASTAFORMULA", "NUMFORMULA", numformula1, CodEmpresa)
            If bandera1 <> "0" Then
                DsRecorrerDetalle(CLng(bandera1))
                If errorDetalle Then Return False
                ' Lists of different length never match. Two empty lists are equal in count, but
                ' the loop does not run, so existe stays "0" and they are not treated as a match.
                If dtdetalle.Rows.Count = dtDescripcion.Rows.Count Then
                    For i As Integer = 0 To dtdetalle.Rows.Count - 1
                        ' Products are compared position by position through late-bound Object
                        ' comparison; the first difference stops the loop with existe "0".
                        If dtdetalle.Rows(i)("CodProducto") <> dtDescripcion.Rows(i)("CODPRODUCTO") Then
                            existe = "0"
                            Exit For
                        Else
                            existe = "1"
                        End If
                    Next
                End If
            End If
            'control formula versiones
            If CDbl(existe) = 0 Then
                ' Checks "120/1", "120/2" and "120/3" for input "120/3". A non-numeric version
                ' part makes CInt throw, which ends in the Catch and returns False.
                For k As Integer = 1 To CInt(numformula2)
                    bandera2 = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONPASTAFORMULA", "NUMFORMULA", numformula1 & "/" & k, CodEmpresa)
                    If bandera2 <> "0" Then
                        DsRecorrerDetalle(CLng(bandera2))
                        If errorDetalle Then Return False
                        If dtdetalle.Rows.Count = dtDescripcion.Rows.Count Then
                            For i As Integer = 0 To dtdetalle.Rows.Count - 1
                                If dtdetalle.Rows(i)("CodProducto") <> dtDescripcion.Rows(i)("CODPRODUCTO") Then
                                    existe = "0"
                                    Exit For
                                Else
                                    existe = "1"
                                End If
                            Next
                        End If
                    End If
                    ' Stops at the first version whose products match, leaving existe at "1".
                    If CDbl(existe) = 1 Then
                        Exit For
                    End If
                Next
            End If
            If CDbl(existe) = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
