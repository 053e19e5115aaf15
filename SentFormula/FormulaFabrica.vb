' Reads and writes production formulas in two table families: the plain PRODUCCIONFORMULA tables,
' which hold a header plus ingredient lines, and the PRODUCCIONFORMULAFABRICA tables, which hold a
' header, a list of output products with yields, and ingredient lines. Every write method follows
' the same steps. It opens the shared connection through ser, starts a named ReadCommitted
' transaction, binds the shared command to it, runs its statements, writes an audit entry through
' that same command and commits, returning True. On an exception it attempts a rollback and
' returns False, and Finally closes the connection on every path. Read methods fill DataTables
' held in instance fields and return those same objects. Because one connection, command,
' transaction and set of loop fields serve every method, one instance must not run two calls at
' once.
Imports System.Data.SqlClient
Public Class FormulaFabrica

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' The single connection and command are shared by all methods; each method reassigns
    ''' cmd.Connection before use, and the write methods also replace myTrans and set
    ''' cmd.Transaction.
    ''' </summary>
    Dim sqlc As New Data.SqlClient.SqlConnection
    Dim cmd As New Data.SqlClient.SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Filled by both DsRecorrerCodigo and DsRecorrerCodigofabrica, so a table returned by one is
    ''' emptied and refilled by the next call to either.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Shared by four readers: the plain and fabrica headers and the plain and fabrica ingredient
    ''' lines. Rows.Clear keeps the columns and Fill adds any missing ones, so after several
    ''' different queries the table carries the union of their columns, with DBNull in those the
    ''' latest query did not return.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Backs both product-list readers and is cleared at the start of each.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Loop index and converted quantity are fields, not locals; they are set before each use and
    ''' carry no meaning between calls.
    ''' </summary>
    Dim i As Integer
    Dim cantidad As String

    ''' <summary>
    ''' Creates a fabrica formula in one transaction: the header row first, then one product row per
    ''' detalleProducto row, then one ingredient row per detalle row. detalleProducto must have
    ''' Rendimiento and CodProducto columns, and detalle must have Cantidad and CodProducto. Returns
    ''' True only after the commit.
    ''' </summary>
    Public Function Insertar(ByVal desformula As String, ByVal fechaFormula As String, ByVal rendimiento As String, _
        ByVal estado As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
        ByVal detalle As DataTable, ByVal detalleProducto As DataTable, _
        ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        ser.Abrir(sqlc)
        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless cmd.Transaction is set, so this binding must precede every Execute call below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFormulaFabrica")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim codigo As Long
            sql = ""
            ' The batch computes the new code as the highest existing CODFORMULA plus one, with
            ' ISNULL making the first code 1; for example, existing codes up to 7 give 8. The
            ' trailing SELECT hands that code back so the child inserts can use it.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                "SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM PRODUCCIONFORMULAFABRICA) " & _
                "INSERT INTO PRODUCCIONFORMULAFABRICA(CODFORMULA, CODUSUARIO, CODEMPRESA, DESFORMULA, FECHAFORMULA, RENDIMIENTO, ESTADO, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                "VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", @DESFORMULA, " & _
                "@FECHAFORMULA, @RENDIMIENTO, " & estado & ", GETDATE(), " & codMoneda & ", @COTIZACION1, @COTIZACION2)" & _
                "SELECT @CODIGO AS CODFORMULA"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") sends an empty string when the caller passes Nothing, because AddWithValue
            ' with Nothing leaves the parameter without a value.
            cmd.Parameters.AddWithValue("@DESFORMULA", If(desformula, ""))
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            ' The header yield goes to the database exactly as the caller passed it; only the
            ' per-product yields in the loop below are converted, and that loop also reuses this
            ' variable.
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            ' The batch returns a single row, so codigo ends up holding the new code; it stays 0
            ' if no row comes back.
            dr = cmd.ExecuteReader
            Do While dr.Read
                codigo = dr("CODFORMULA")
            Loop
            ' The reader has to be closed before cmd executes again, since the connection cannot
            ' run another command while a reader is open on it.
            dr.Close()
            cmd.Parameters.Clear()

            ' Lines are numbered in table row order starting at 1, so rows 0, 1 and 2 are stored
            ' as LINEA 1, 2 and 3.
            For i = 0 To detalleProducto.Rows.Count - 1

                rendimiento = detalleProducto.Rows(i)("Rendimiento")
                ' Turns comma-decimal text into period-decimal text. For example, "1.234,5" first
                ' loses the thousands period to give "1234,5", and then the comma becomes a
                ' period, giving "1234.5". The input must use a comma as its decimal separator,
                ' because a period is always removed: "2.5" becomes "25".
                rendimiento = rendimiento.Replace(".", "")
                rendimiento = rendimiento.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULAPRODUCTOFABRICA(CODFORMULA, LINEA, CODPRODUCTO, RENDIMIENTO) VALUES (" & codigo & ", " & i + 1 & ", " & _
                "@CODPRODUCTO, @RENDIMIENTO)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalleProducto.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            ' Ingredient lines get their own CODLINEA numbering from 1, independent of the product
            ' lines above.
            For i = 0 To detalle.Rows.Count - 1

                ' Cantidad goes through the same two replacements, so "0,250" is stored as
                ' "0.250".
                cantidad = detalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULADETALLEFABRICA(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) VALUES (" & codigo & ", " & i + 1 & ", " & _
                "@CODPRODUCTO, @CANTIDAD)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            ' cmd is still bound to myTrans when it is handed to the audit, and Commit follows the
            ' audit call, so an exception raised by the audit rolls back the whole insert. The
            ' flags here are 1, 0, 0, against 0, 1, 0 in the modify methods and 0, 0, 1 in the
            ' delete methods.
            auditoria.InsertarTabla("Fórmula de Balanceados Fabrica", codigo, desformula, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True


        Catch ex As Exception
            ' Shows the full exception text to the user before rolling back; the delete and
            ' activation methods roll back without showing anything.
            MsgBox(ex.ToString)
            Try
                ' Rolls back by the name given at BeginTransaction. Whichever branch the nested
                ' Catch takes, the method ends by returning False.
                myTrans.Rollback("InsertarFormulaFabrica")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally runs after either Return, so the connection is closed whether the insert
            ' succeeded or not.
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal fechaFormula As String, _
        ByVal rendimiento As String, ByVal estado As Byte, ByVal codUsuario As Long, _
        ByVal codEmpresa As Long, ByVal detalle As DataTable, ByVal codMoneda As Long, _
        ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' CODUSUARIO is replaced by the editing user and FECGRA by the server clock, so both
            ' record the last edit, not the creation.
            sql = "UPDATE PRODUCCIONFORMULA SET CODPRODUCTO = " & codProducto & _
                ", FECHAFORMULA = @FECHAFORMULA, RENDIMIENTO = @RENDIMIENTO" & _
                ", ESTADO = " & estado & ", CODUSUARIO = " & _
                codUsuario & ", FECGRA = GETDATE(), CODMONEDA = " & codMoneda & _
                ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            ' The delete and the reinserts share one transaction, so if any insert fails the
            ' rollback restores the previous lines.
            sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detalle.Rows.Count - 1

                ' The same comma-to-period conversion as in Insertar; "12,5" is sent as "12.5".
                cantidad = detalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) VALUES (" & codFormula & ", " & i + 1 & ", " & _
                "@CODPRODUCTO, @CANTIDAD)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            ' Audit flags 0, 1, 0, with codProducto as the third argument, where ModificarFabrica
            ' passes the description.
            auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, codProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True


        Catch ex As Exception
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
    ''' Fabrica counterpart of Modificar. It updates the header, which carries a description instead
    ''' of a product, then rebuilds both child lists (products with yields, ingredients with
    ''' quantities) by deleting each list and reinserting it from the tables passed in. An empty
    ''' DataTable leaves that list empty after the call.
    ''' </summary>
    Public Function ModificarFabrica(ByVal codFormula As Long, ByVal desformula As String, ByVal fechaFormula As String, _
        ByVal rendimiento As String, ByVal estado As Byte, ByVal codUsuario As Long, _
        ByVal codEmpresa As Long, ByVal detalle As DataTable, ByVal detalleProducto As DataTable, _
        ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        ser.Abrir(sqlc)
        ' Uses the same transaction name as Modificar; the name is only referenced again by the
        ' Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONFORMULAFABRICA SET " & _
                "DESFORMULA = @DESFORMULA, " & _
                "FECHAFORMULA = @FECHAFORMULA, RENDIMIENTO = @RENDIMIENTO" & _
                ", ESTADO = " & estado & ", CODUSUARIO = " & _
                codUsuario & ", FECGRA = GETDATE(), CODMONEDA = " & codMoneda & _
                ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESFORMULA", If(desformula, ""))
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            ' The header yield is sent unconverted; the loop that follows overwrites this
            ' parameter variable with each converted per-product yield.
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            ' Each child list is deleted right before its own insert loop, products first and then
            ' ingredients, all inside the one transaction.
            sql = "DELETE FROM PRODUCCIONFORMULAPRODUCTOFABRICA WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detalleProducto.Rows.Count - 1

                ' The same conversion as in Insertar: "0,75" becomes "0.75" and "10.000" becomes
                ' "10000".
                rendimiento = detalleProducto.Rows(i)("Rendimiento")
                rendimiento = rendimiento.Replace(".", "")
                rendimiento = rendimiento.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULAPRODUCTOFABRICA(CODFORMULA, LINEA, CODPRODUCTO, RENDIMIENTO) VALUES (" & codFormula & ", " & i + 1 & ", " & _
                "@CODPRODUCTO, @RENDIMIENTO)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalleProducto.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            sql = ""
            ' The ingredient lines are cleared only after the product lines have been rebuilt; a
            ' failure in either part rolls back both.
            sql = "DELETE FROM PRODUCCIONFORMULADETALLEFABRICA WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detalle.Rows.Count - 1

                ' Quantities are converted the same way before being sent as the @CANTIDAD
                ' parameter.
                cantidad = detalle.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONFORMULADETALLEFABRICA(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) VALUES (" & codFormula & ", " & i + 1 & ", " & _
                "@CODPRODUCTO, @CANTIDAD)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            ' The audit entry carries the description and the 0, 1, 0 flags, through the command
            ' still bound to this transaction.
            auditoria.InsertarTabla("Fórmula de Balanceados", codFormula, desformula, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True


        Catch ex As Exception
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
    ''' Deletes a plain formula: its ingredient lines, then its header, then an audit entry, all in
    ''' one transaction. codProducto is used only for the audit. A code that does not exist affects
    ''' no rows, and the method still returns True.
    ''' </summary>
    Public Function Eliminar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Child rows are removed before the header so no ingredient rows are left referring to
            ' a code that no longer has a header.
            sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Envase", codFormula, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Nothing is shown to the user here; the caller only sees False.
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
    ''' Deletes a fabrica formula from child to parent: ingredient lines, then product lines, then
    ''' the header, in one transaction.
    ''' </summary>
    Public Function EliminarFabrica(ByVal codFormula As Long, ByVal codProducto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULADETALLEFABRICA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULAPRODUCTOFABRICA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULAFABRICA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Audit flags 0, 0, 1; codProducto is used only here.
            auditoria.InsertarTabla("Envase", codFormula, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)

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
    ''' Returns the formula codes of the company given in codigo, in ascending order. ser.Abrir runs
    ''' before the Try, so an exception from it reaches the caller, while a query error is swallowed
    ''' by the empty Catch and yields a table with no rows.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODFORMULA FROM PRODUCCIONFORMULA WHERE CODEMPRESA = " & codigo & " ORDER BY CODFORMULA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' A new adapter wraps the shared cmd on each call; Fill appends to dtCodigo, which was
            ' emptied above.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Same as DsRecorrerCodigo but for the fabrica header table, filling the same dtCodigo object.
    ''' </summary>
    Public Function DsRecorrerCodigofabrica(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODFORMULA FROM PRODUCCIONFORMULAFABRICA WHERE CODEMPRESA = " & codigo & " ORDER BY CODFORMULA"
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
    ''' Loads one plain formula header joined with its product and currency. The inner joins drop
    ''' the row when either is missing, giving an empty table. FECHA is text in style 103, that is
    ''' dd/mm/yyyy.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT PF.CODFORMULA, " & _
              " PF.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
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
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Fabrica header reader. The description comes back under the column name CODIGOBARRA, the
    ''' name DsRecorrerDescripcion uses. FECHAGRABACION is the save time as dd/mm/yyyy, two spaces,
    ''' then hh:mi, because style 108 is cut to five characters. The join on USUARIO means a header
    ''' whose user row is missing is not returned.
    ''' </summary>
    Public Function DsRecorrerDescripcionFabrica(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT PF.CODFORMULA, " & _
              " RTRIM(PF.DESFORMULA) AS CODIGOBARRA, " & _
              " CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103) AS FECHA, " & _
              " PF.ESTADO, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, PF.COTIZACION1, PF.COTIZACION2," & _
              " RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & _
              " CONVERT(VARCHAR(10), PF.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PF.FECGRA, 108) AS FECHAGRABACION " & vbNewLine & _
              " FROM PRODUCCIONFORMULAFABRICA PF  " & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = PF.CODMONEDA " & _
              " INNER JOIN USUARIO U ON PF.CODUSUARIO = U.CODUSUARIO " & vbNewLine & _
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
    ''' <summary>
    ''' Ingredient lines of a plain formula in CODLINEA order, each with the product's currency,
    ''' last cost and average cost, where ISNULL turns a missing average into 0. This fills
    ''' dtDescripcion, so it empties whatever a header reader returned earlier on this instance.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PFD.CODLINEA, " & _
              " PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " PFD.CANTIDAD, P.CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " & _
              " FROM PRODUCCIONFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODFORMULA = " & codigo & _
              "  ORDER BY PFD.CODLINEA"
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
    ''' Same as DsRecorrerDetalle, reading the fabrica ingredient table instead.
    ''' </summary>
    Public Function DsRecorrerDetalleFabrica(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PFD.CODLINEA, " & _
              " PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " PFD.CANTIDAD, P.CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " & _
              " FROM PRODUCCIONFORMULADETALLEFABRICA PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODFORMULA = " & codigo & _
              "  ORDER BY PFD.CODLINEA"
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
    ''' Returns the output products and their yields for a formula code, in LINEA order, in
    ''' dtDetalle.
    ''' </summary>
    Public Function DsRecorrerDetalleProductos(ByVal codigo As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PFD.LINEA, " & _
              " PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " PFD.RENDIMIENTO " & _
              " FROM PRODUCCIONFORMULAPRODUCTOFABRICA PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODFORMULA = " & codigo & _
              "  ORDER BY PFD.LINEA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Runs the same query into the same dtDetalle as DsRecorrerDetalleProductos, so callers of
    ''' either get identical rows.
    ''' </summary>
    Public Function DsRecorrerDetalleProductosFabrica(ByVal codigo As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PFD.LINEA, " & _
              " PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " PFD.RENDIMIENTO " & _
              " FROM PRODUCCIONFORMULAPRODUCTOFABRICA PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODFORMULA = " & codigo & _
              "  ORDER BY PFD.LINEA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function


    ''' <summary>
    ''' Looks up one product's description, currency, and previous, last and average cost, with the
    ''' average defaulting to 0. An unknown code or a failed query returns an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, " & _
              "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & _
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
    ''' Makes one plain formula the active one for its product. First every formula sharing its
    ''' CODPRODUCTO is set to ESTADO 0, then this one is set to 1. For example, with formulas 4 and
    ''' 9 for the same product, activating 9 leaves 4 at 0 and 9 at 1. Reversing the two updates
    ''' would leave the target at 0.
    ''' </summary>
    Public Function Activar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' When codFormula does not exist, the subquery yields NULL, the comparison matches no
            ' rows, and the next update changes nothing either.
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 0 WHERE CODPRODUCTO = " & _
                "(SELECT CODPRODUCTO FROM PRODUCCIONFORMULA WHERE CODFORMULA = " & codFormula & ")"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 1 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit uses a fixed text and the 1, 0, 0 flags; it joins the transaction before
            ' Commit.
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
    ''' Sets ESTADO to 1 for a single formula code only; unlike Activar, other formulas of the same
    ''' product are not reset.
    ''' </summary>
    Public Function ActivarFabrica(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONFORMULAFABRICA SET ESTADO = 1 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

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
    ''' Sets ESTADO to 0 for one formula code inside a transaction and records a "Desactivar
    ''' Fórmula" audit entry.
    ''' </summary>
    Public Function DesactivarFabrica(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONFORMULA SET ESTADO = 0 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Deactivation uses the same 1, 0, 0 flags as activation; only the audit text tells
            ' the two apart.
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

    ''' <summary>
    ''' Same steps as DesactivarFabrica: a single ESTADO = 0 update, an audit entry and the commit,
    ''' returning False after any failure.
    ''' </summary>
    Public Function Desactivar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONFORMULAFABRICA SET ESTADO = 0 WHERE CODFORMULA = " & codFormula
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
