' Saves, edits, deletes, activates and reads premix formulas for derivatives. Each formula is a
' header row in PRODUCCIONPREMEZCLAFORMULA plus numbered lines in
' PRODUCCIONPREMEZCLAFORMULADETALLE. Every method reuses the same connection, command and
' transaction fields, so one instance handles one call at a time. The write methods change the
' header, rebuild or remove the lines, and then call auditoria.InsertarTabla on the same command,
' so the audit row commits or rolls back with the data. The read methods clear and refill
' class-level DataTables, so a table a caller got earlier changes when the same method runs again.
Imports System.Data.SqlClient

Public Class FormulaPreMezclaDerivados

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' Every method calls ser.Abrir(sqlc) before its database work and ser.Cerrar(sqlc) in its
    ''' Finally block.
    ''' </summary>
    Dim ser As New BD.ABD

    Dim sqlc As SqlConnection

    Dim cmd As SqlCommand
    ''' <summary>
    ''' Set anew by each write method, and used only within that call's Try block for Commit or a
    ''' named Rollback.
    ''' </summary>
    Private myTrans As SqlTransaction
    Dim sql As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtDetalleFormula As New DataTable("DETALLEFORMULA")
    ''' <summary>
    ''' Set by DsRecorrerDetalle. That method swallows fill errors, so this flag is the only way
    ''' ControlFormulaDetPreMezcla can tell a failed read from an empty formula.
    ''' </summary>
    Private errorDetalle As Boolean

    Dim dtListaMateriaPrima As New DataTable("dtListaMateriaPrima")

    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Both fields are shared by the line loops in Insertar and Modificar, which overwrite them on
    ''' each row.
    ''' </summary>
    Dim i As Integer
    Dim cantidad As String

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns True only when the header, every line and the audit entry commit together. Any
    ''' exception rolls everything back and returns False. A null numFormula or fechaFormula is
    ''' bound as an empty string.
    ''' </summary>
    Public Function Insertar(ByVal numFormula As String, ByVal codProducto As Long, ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, _
        codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        Dim resultado As Boolean = True
        Dim codigoFormula As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            ' The new code is computed inside the insert batch itself. An empty table gives
            ' ISNULL(NULL,0)+1 = 1, and an existing maximum of 41 gives 42. UPDLOCK, HOLDLOCK keep
            ' the read locked until this transaction ends, so a second insert running the same
            ' batch waits instead of taking the same code. The trailing SELECT returns the code to
            ' the reader below.
            sql = "" : sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM PRODUCCIONPREMEZCLAFORMULA WITH (UPDLOCK, HOLDLOCK)) " & _
            "INSERT INTO PRODUCCIONPREMEZCLAFORMULA(CODFORMULA, NUMFORMULA, CODUSUARIO, CODEMPRESA, CODPRODUCTO, FECHAFORMULA, RENDIMIENTO, ESTADO, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2) " & _
            "VALUES(@CODIGO, @NUMFORMULA, " & codUsuario & ", " & codEmpresa & ", " & codProducto & ", @FECHAFORMULA, @RENDIMIENTO, " & estado & ", GETDATE(), " & codMoneda & ", @COTIZACION1, @COTIZACION2)SELECT @CODIGO AS CODFORMULA"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMFORMULA", If(numFormula, ""))
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)

            ' The reader must be closed before the shared command runs again on this connection.
            ' The loop keeps the value from the single returned row.
            dr = cmd.ExecuteReader()
            While dr.Read
                codigoFormula = dr("CODFORMULA")
            End While
            dr.Close()

            For i = 0 To detalle.Rows.Count - 1
                ' Assigning the cell to a String raises an exception on a null quantity, and that
                ' rolls back the whole insert.
                cantidad = detalle.Rows(i)("Cantidad")
                ' Converts text that uses "." for thousands and "," for decimals: "1.234,5"
                ' becomes "1234,5" and then "1234.5". The order matters. Replacing the comma first
                ' would give "1.234.5" and then "12345".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' CODLINEA is the 1-based position of the row in detalle. The read methods sort by
                ' it, so lines come back in the order they were given.
                sql = "" : sql = "INSERT INTO PRODUCCIONPREMEZCLAFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                "VALUES (" & codigoFormula & ", " & (i + 1) & ", @CODPRODUCTO, @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)

                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()


            ' Passing cmd runs the audit insert inside this transaction. The three flags are 1,0,0
            ' here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Fórmula de PreMezcla para Derivados", codigoFormula, codProducto, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            resultado = True

        Catch ex As Exception
            ' Whatever the rollback does, even if it throws, the method ends up returning False.
            Try
                myTrans.Rollback("InsertarFormula")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    resultado = False
                End If
            End Try
            resultado = False
        Finally
            ' Clearing parameters in Finally keeps stale parameters off the shared command for the
            ' next call.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Rewrites the header fields except NUMFORMULA and CODEMPRESA, then replaces every line. It
    ''' deletes the existing lines and re-inserts detalle numbered from 1. Lines dropped by the
    ''' caller disappear, and the order is reset to that of detalle.
    ''' </summary>
    Public Function Modificar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, _
        codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        Dim resultado As Boolean = True
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = "" : sql = "UPDATE PRODUCCIONPREMEZCLAFORMULA SET " & _
            "CODPRODUCTO = " & codProducto & ", FECHAFORMULA = @FECHAFORMULA, RENDIMIENTO = @RENDIMIENTO, ESTADO = " & estado & ", " & _
            "CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, " & _
            "COTIZACION2 = @COTIZACION2 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)


            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = "" : sql = "DELETE FROM PRODUCCIONPREMEZCLAFORMULADETALLE WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            For i = 0 To detalle.Rows.Count - 1
                cantidad = detalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = "" : sql = "INSERT INTO PRODUCCIONPREMEZCLAFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                "VALUES (" & codFormula & ", " & (i + 1) & ", @CODPRODUCTO, @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()


            auditoria.InsertarTabla("Fórmula de PreMezcla para Derivados", codFormula, codProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            resultado = True

        Catch ex As Exception
            ' Unlike Insertar, this shows the exception text in a message box before rolling back,
            ' and waits until it is closed.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarFormula")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    resultado = False
                End If
            End Try
            resultado = False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return resultado
    End Function


    ''' <summary>
    ''' Lines are deleted before the header inside one transaction, so either both go or neither
    ''' does. The product code is used only for the audit entry.
    ''' </summary>
    Public Function Eliminar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim resultado As Boolean = True
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = "" : sql = "DELETE FROM PRODUCCIONPREMEZCLAFORMULADETALLE WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" : sql = "DELETE FROM PRODUCCIONPREMEZCLAFORMULA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de PreMezcla para Derivados", codFormula, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            resultado = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarFormula")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    resultado = False
                End If
            End Try
            resultado = False
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' The parameter is matched against CODEMPRESA. The result is the codes of all formulas for
    ''' that company in ascending order. Errors are swallowed and leave the table as filled so far,
    ''' usually empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = "" : sql = "SELECT CODFORMULA FROM PRODUCCIONPREMEZCLAFORMULA " & _
        "WHERE CODEMPRESA = " & codigo & " " & _
        "ORDER BY CODFORMULA"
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
    ''' Returns the header for one formula code. The inner joins mean a formula whose product,
    ''' currency or user row is missing yields no row. Style 103 formats day/month/year. Style 108
    ''' cut to five characters keeps hours:minutes, giving a recording stamp like date, two spaces,
    ''' time. A null RENDIMIENTO comes back as 0.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = "" : sql = " SELECT PF.CODFORMULA, " & _
        " PF.NUMFORMULA, " & _
        " PF.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
        " CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103) AS FECHA, " & _
        " PF.ESTADO, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, PF.COTIZACION1, PF.COTIZACION2, " & _
        " ISNULL(PF.RENDIMIENTO,0) AS RENDIMIENTO, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & _
        " CONVERT(VARCHAR(10), PF.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PF.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
        " FROM PRODUCCIONPREMEZCLAFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO " & _
        " INNER JOIN MONEDA M ON M.CODMONEDA = PF.CODMONEDA " & _
        " INNER JOIN USUARIO U ON PF.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
        " WHERE PF.CODFORMULA = " & codigo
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

    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        ' This fills its own dtDetalleFormula table, so the table that DsRecorrerDescripcion
        ' returns keeps its rows.
        dtDetalleFormula.Rows.Clear()
        ser.Abrir(sqlc)

        ' Sorting by CODLINEA lets ControlFormulaDetPreMezcla compare lines by position. The inner
        ' join drops lines whose product no longer exists, which lowers the row count that method
        ' compares.
        sql = "" : sql = "SELECT PFD.CODLINEA, " & _
        " PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
        " PFD.CANTIDAD, P.CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " & _
        " FROM PRODUCCIONPREMEZCLAFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
        " WHERE PFD.CODFORMULA = " & codigo & " " & _
        " ORDER BY PFD.CODLINEA"
        ' Reset before each fill so an earlier failure does not mark this read as failed.
        errorDetalle = False
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalleFormula)

        Catch ex As Exception
            errorDetalle = True
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalleFormula
    End Function

    ''' <summary>
    ''' Returns description, currency and three cost columns for one product, with a null COSTOPP
    ''' read as 0. An unknown product or a swallowed error gives an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()

        sql = "" : sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & _
        "FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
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
    ''' First sets ESTADO 0 on every formula for the same product as codFormula, then sets ESTADO 1
    ''' on codFormula. After commit, it is the only active formula for that product. For an unknown
    ''' code the subquery yields NULL, neither update matches a row, and the audit entry still
    ''' commits.
    ''' </summary>
    Public Function Activar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim resultado As Boolean = True
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = "" : sql = "UPDATE PRODUCCIONPREMEZCLAFORMULA SET ESTADO = 0 " & _
            "WHERE CODPRODUCTO = (SELECT CODPRODUCTO FROM PRODUCCIONPREMEZCLAFORMULA WHERE CODFORMULA = " & codFormula & ")"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" : sql = "UPDATE PRODUCCIONPREMEZCLAFORMULA SET ESTADO = 1 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The text "Activar Fórmula" takes the place of the product code here, with the flags
            ' 1,0,0.
            auditoria.InsertarTabla("Fórmula de PreMezcla para Derivados", codFormula, "Activar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            resultado = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ActivarFormula")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    resultado = False
                End If
            End Try
            resultado = False
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return resultado
    End Function

    ''' <summary>
    ''' Clears ESTADO only on this formula. Other formulas for the product are untouched, so the
    ''' product can be left with no active formula.
    ''' </summary>
    Public Function Desactivar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim resultado As Boolean = True
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = "" : sql = "UPDATE PRODUCCIONPREMEZCLAFORMULA SET ESTADO = 0 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de PreMezcla para Derivados", codFormula, "Desactivar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            resultado = True
        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarFormula")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    resultado = False
                End If
            End Try
            resultado = False
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return resultado
    End Function

    ''' <summary>
    ''' Returns the lines of one formula with trimmed barcode and description, without costs. CODIGO
    ''' repeats the formula code on each row. Errors are shown in a message box and do not set
    ''' errorDetalle.
    ''' </summary>
    Public Function CargarDetalle(ByVal codigo As Long) As DataTable
        dtListaMateriaPrima.Rows.Clear()
        ser.Abrir(sqlc)

        sql = "" : sql = "SELECT CODFORMULA AS CODIGO, RTRIM(LTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, RTRIM(LTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & _
        " PFD.CANTIDAD as CANTIDAD " & _
        "FROM PRODUCCIONPREMEZCLAFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
        " WHERE PFD.CODFORMULA = " & codigo & " " & _
        " ORDER BY PFD.CODLINEA"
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
    ''' Returns True when no stored version of the formula number has the same product sequence as
    ''' dtdetalle. It returns False when one matches or anything throws. Only product codes and
    ''' their order are compared; quantities are ignored.
    ''' </summary>
    Public Function ControlFormulaDetPreMezcla(ByVal nroFormula As String, ByVal dtdetalle As DataTable, ByVal CodEmpresa As Integer) As Boolean
        Try
            Dim respuesta As Boolean
            Dim Result As String
            Dim Result2 As String
            ' "0" means no match has been found yet. It becomes 1 only after every position
            ' matches.
            Dim respuesta2 As String = 0

            Dim nro_Formula As String = nroFormula
            Dim nro_Formula_Ver As String = 0


            ' Splits at the first "/": "15/3" gives the base "15" and the version count "3".
            ' Without a "/", the count stays "0" and only the base number is checked.
            If nroFormula <> "" Then
                For j As Integer = 1 To nroFormula.Length
                    If Mid(nroFormula, j, 1) = "/" Then
                        nro_Formula = Mid(nroFormula, 1, j - 1)
                        nro_Formula_Ver = Mid(nroFormula, j + 1)
                        Exit For
                    End If
                Next
            End If

            Result = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONPREMEZCLAFORMULA", "NUMFORMULA", nro_Formula, CodEmpresa)

            ' A lookup result of "0" skips the comparison for that number.
            If Result <> "0" Then
                ' DsRecorrerDetalle fills dtDetalleFormula, which is why the comparison below reads
                ' that table.
                DsRecorrerDetalle(Result)
                If errorDetalle Then Return False

                ' A match needs equal row counts and equal CodProducto at every position. If the
                ' counts differ, respuesta2 keeps its previous value. Two empty lists never count
                ' as a match, because the loop does not run.
                If dtdetalle.Rows.Count = dtDetalleFormula.Rows.Count Then
                    For Y As Integer = 0 To dtdetalle.Rows.Count - 1
                        If dtdetalle.Rows(Y)("CodProducto") <> dtDetalleFormula.Rows(Y)("CODPRODUCTO") Then
                            respuesta2 = 0
                            Exit For
                        Else
                            respuesta2 = 1
                        End If
                    Next
                End If
            End If
            If respuesta2 = 0 Then
                ' With the base "15" and the count "3", this tries "15/1", "15/2" and "15/3" in
                ' turn and stops at the first match. Text after "/" that is not numeric throws
                ' here, and the method returns False.
                For Z As Integer = 1 To nro_Formula_Ver
                    Result2 = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONPREMEZCLAFORMULA", "NUMFORMULA", nro_Formula & "/" & CStr(Z), CodEmpresa)
                    If Result2 <> "0" Then
                        DsRecorrerDetalle(Result2)
                        If errorDetalle Then Return False

                        If dtdetalle.Rows.Count = dtDetalleFormula.Rows.Count Then
                            For Y As Integer = 0 To dtdetalle.Rows.Count - 1
                                If dtdetalle.Rows(Y)("CodProducto") <> dtDetalleFormula.Rows(Y)("CODPRODUCTO") Then
                                    respuesta2 = 0
                                    Exit For
                                Else
                                    respuesta2 = 1
                                End If
                            Next
                        End If
                    End If
                    If respuesta2 = 1 Then Exit For
                Next
            End If


            ' Inverts the match flag: a match found means the sequence is not new, so the method
            ' returns False.
            If respuesta2 = 0 Then
                respuesta = True
            Else
                respuesta = False
            End If

            Return respuesta
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
