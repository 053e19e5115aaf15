' Stores and reads derived-product formulas in SQL Server: a header row in
' PRODUCCIONDERIVADOFORMULA and numbered ingredient lines in PRODUCCIONDERIVADOFORMULADETALLE.
' Each write method opens the shared connection through ser and starts a named ReadCommitted
' transaction. It then runs its statements on the one shared command and logs an audit entry
' through auditoria with that same command. Finally it commits, or rolls back and returns False,
' and closes the connection in Finally. Read methods fill DataTables held in fields and return
' those same instances, so a later call clears rows a caller may still hold.
' ControlFormulaDetDerivado builds on DsRecorrerDetalle to check whether an ingredient list
' already exists under a formula number or its numbered variants.
Imports System.Data.SqlClient

Public Class FormulaDerivado

    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives cmd while it still carries the open transaction, so each audit call is made inside
    ''' the same unit of work as the formula change.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria

    Private ser As New BD.ABD
    ''' <summary>
    ''' Connection, command and transaction are shared by every method, so calls on one instance
    ''' must not overlap; each method resets CommandText and, where it uses them, Parameters before
    ''' running.
    ''' </summary>
    Private sqlc As New SqlClient.SqlConnection
    Private cmd As New SqlClient.SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' These tables are created once and reused, and each read method clears their rows before
    ''' filling; callers get the field itself, not a copy.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtListaMateriaPrima As New DataTable("dtListaMateriaPrima")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private i As Integer
    Private cantidad As String
    ''' <summary>
    ''' Set by DsRecorrerDetalle so ControlFormulaDetDerivado can tell a failed query from an empty
    ''' ingredient list.
    ''' </summary>
    Private errorDetalle As Boolean

    Public Function Insertar(ByVal numFormula As String, ByVal codProducto As Long, ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, _
                             ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        Dim codigo As Long

        ser.Abrir(sqlc)

        ' The transaction name is passed again to Rollback in the Catch block, so the two strings
        ' must stay identical.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            'CABECERA
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 " & _
                      "FROM PRODUCCIONDERIVADOFORMULA) " & _
                  "INSERT INTO PRODUCCIONDERIVADOFORMULA(CODFORMULA, NUMFORMULA, CODUSUARIO, CODEMPRESA, CODPRODUCTO, " & _
                      "FECHAFORMULA, RENDIMIENTO, ESTADO, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                        "VALUES(@CODIGO, @NUMFORMULA, " & codUsuario & ", " & codEmpresa & ", " & codProducto & ", @FECHAFORMULA, " & _
                        "@RENDIMIENTO, " & estado & ", GETDATE(), " & codMoneda & ", @COTIZACION1, @COTIZACION2)" & _
                    "SELECT @CODIGO AS CODFORMULA"
            ' The new code is MAX(CODFORMULA)+1 computed inside the transaction; on an empty table
            ' ISNULL gives 0, so the first formula gets 1. The trailing SELECT returns that code
            ' to the reader below.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing strings are replaced by empty strings before binding; numeric arguments are
            ' concatenated into the SQL text instead.
            cmd.Parameters.AddWithValue("@NUMFORMULA", If(numFormula, ""))
            cmd.Parameters.AddWithValue("@FECHAFORMULA", If(fechaFormula, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", If(rendimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            dr = cmd.ExecuteReader
            While dr.Read
                ' The batch returns a single row, so the loop leaves codigo holding the code just
                ' assigned; it is needed for every detail line.
                codigo = dr("CODFORMULA")
            End While
            ' The reader must be closed before the same command and connection run the detail
            ' inserts.
            dr.Close()
            cmd.Parameters.Clear()

            'DETALLE
            For i = 0 To detalle.Rows.Count - 1
                cantidad = detalle.Rows(i).Item("Cantidad")
                ' Converts a comma-decimal string to the dot form SQL accepts: "1.234,5" loses its
                ' thousands dot to "1234,5", then the comma becomes a dot giving "1234.5".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO PRODUCCIONDERIVADOFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                      "VALUES (" & codigo & ", " & i + 1 & ", @CODPRODUCTO, @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()


            Next
            cmd.Parameters.Clear()

            ' The three numeric flags after codProducto are 1, 0, 0 here, 0, 1, 0 in Modificar and
            ' 0, 0, 1 in Eliminar.
            auditoria.InsertarTabla("Fórmula de Derivados", codigo, codProducto, 1, 0, 0, codUsuario, codEmpresa, cmd)


            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarFormula")
            Catch
                ' Whether the rollback succeeds or throws, the method ends by returning False.
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' NUMFORMULA and CODEMPRESA are not touched; only the listed header columns and the whole
    ''' ingredient list are replaced.
    ''' </summary>
    Public Function Modificar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal fechaFormula As String, ByVal rendimiento As String, ByVal estado As Byte, _
                              ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable, _
                              ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            'CABECERA
            sql = "UPDATE PRODUCCIONDERIVADOFORMULA SET CODPRODUCTO = " & codProducto & ", " & _
                        "FECHAFORMULA = @FECHAFORMULA, RENDIMIENTO = @RENDIMIENTO, " & _
                        "ESTADO = " & estado & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), " & _
                        "CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, " & _
                        "COTIZACION2 = @COTIZACION2 " & _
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
            ' Rather than matching lines one by one, every existing line is removed and the list
            ' is reinserted from detalle, renumbering CODLINEA from 1.
            sql = "DELETE FROM PRODUCCIONDERIVADOFORMULADETALLE WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detalle.Rows.Count - 1
                cantidad = detalle.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO PRODUCCIONDERIVADOFORMULADETALLE(CODFORMULA, CODLINEA, CODPRODUCTO, CANTIDAD) " & _
                      "VALUES (" & codFormula & ", " & i + 1 & ", @CODPRODUCTO, @CANTIDAD)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Fórmula de Derivados", codFormula, codProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Unlike the other write methods, this one shows the exception text to the user before
            ' rolling back.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Eliminar(ByVal codFormula As Long, ByVal codProducto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""

            'DETALLE
            sql = "DELETE FROM PRODUCCIONDERIVADOFORMULADETALLE WHERE CODFORMULA = " & codFormula & " "
            ' Detail lines go first so no ingredient rows remain pointing to a header that no
            ' longer exists; both deletes undo together on failure.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'CABECERA
            sql = ""
            sql = "DELETE FROM PRODUCCIONDERIVADOFORMULA WHERE CODFORMULA = " & codFormula & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de Derivados", codFormula, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Despite the name of its parameter, codigo is compared with CODEMPRESA, so this returns every
    ''' formula code of one company in ascending order.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODFORMULA " & _
              "FROM PRODUCCIONDERIVADOFORMULA " & _
              "WHERE CODEMPRESA = " & codigo & " " & _
              "ORDER BY CODFORMULA"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Any error is swallowed, so on failure the caller receives the table with whatever
            ' rows were filled, possibly none.
            da.Fill(dtCodigo)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function

    Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' Style 103 gives dd/mm/yyyy; style 108 cut to five characters gives hh:mm, joined by two
        ' spaces. A null RENDIMIENTO comes back as 0. The inner joins drop the header if its
        ' product, currency or user row is missing.
        sql = " SELECT PF.CODFORMULA, " & _
              " PF.NUMFORMULA, " & _
              " PF.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103) AS FECHA, " & _
              " PF.ESTADO, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, PF.COTIZACION1, PF.COTIZACION2, ISNULL(PF.RENDIMIENTO,0) AS RENDIMIENTO, " & _
              " RTRIM(U.DESUSUARIO) AS DESUSUARIO, CONVERT(VARCHAR(10), PF.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PF.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              " FROM PRODUCCIONDERIVADOFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO  INNER JOIN MONEDA M ON M.CODMONEDA = PF.CODMONEDA " & _
                    " INNER JOIN USUARIO U ON PF.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              " WHERE PF.CODFORMULA = " & codigo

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

    ''' <summary>
    ''' Fills dtDescripcion, the same table DsRecorrerDescripcion returns, so calling either one
    ''' clears the rows the other produced.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PFD.CODLINEA, " & _
              " PFD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " PFD.CANTIDAD, P.CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " & _
              " FROM PRODUCCIONDERIVADOFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODFORMULA = " & codigo & " " & _
              " ORDER BY PFD.CODLINEA"

        errorDetalle = False
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            errorDetalle = True
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function

    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable

        ser.Abrir(sqlc)

        dtProducto.Rows.Clear()

        sql = ""
        ' A null COSTOPP is returned as 0; an unknown product code yields an empty table, and
        ' errors are swallowed.
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & _
                "FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "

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

    Public Function Activar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans


        Try

            sql = ""
            ' First every formula of the same product is set inactive, then the chosen one is set
            ' active, leaving it the only active formula for that product. Reversing the two
            ' updates would deactivate the chosen formula as well.
            sql = "UPDATE PRODUCCIONDERIVADOFORMULA SET ESTADO = 0 WHERE CODPRODUCTO = (SELECT CODPRODUCTO FROM PRODUCCIONDERIVADOFORMULA WHERE CODFORMULA = " & codFormula & ")"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCCIONDERIVADOFORMULA SET ESTADO = 1 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            ' The text "Activar Fórmula" is passed where the other audit calls pass a product
            ' code.
            auditoria.InsertarTabla("Fórmula de Derivados", codFormula, "Activar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)


            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ActivarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Desactivar(ByVal codFormula As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarFormula")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Only this formula changes; other formulas of the same product keep their ESTADO.
            sql = "UPDATE PRODUCCIONDERIVADOFORMULA SET ESTADO = 0 WHERE CODFORMULA = " & codFormula
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Fórmula de Derivados", codFormula, "Desactivar Fórmula", 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarFormula")
            Catch
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Function CargarDetalle(ByVal codigo As Long) As DataTable
        dtListaMateriaPrima.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""

        ' CODFORMULA is returned under the alias CODIGO; errors are shown in a message box and an
        ' empty or partial table is returned.
        sql = "SELECT CODFORMULA AS CODIGO, RTRIM(LTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, RTRIM(LTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & _
                " PFD.CANTIDAD as CANTIDAD " & _
                "FROM PRODUCCIONDERIVADOFORMULADETALLE PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
                " WHERE PFD.CODFORMULA = " & codigo & " " & _
                " ORDER BY PFD.CODLINEA"


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtListaMateriaPrima)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtListaMateriaPrima
    End Function

    ''' <summary>
    ''' Returns True when no stored formula with this number, or with any of its numbered variants,
    ''' has the same product sequence as dtdetalle; it returns False on a match or on any error.
    ''' </summary>
    Function ControlFormulaDetDerivado(ByVal nroFormula As String, ByVal dtdetalle As DataTable, ByVal CodEmpresa As Integer) As Boolean
        Try
            Dim controlIdentico As String = 0
            Dim codigoFormula As String
            Dim coincidencia1 As String = nroFormula
            Dim coincidencia2 As String = 0

            ' A number such as "12/3" is split at its first slash into "12" and "3". Without a
            ' slash the base is the whole text and the suffix stays 0, so the variant loop below
            ' does not run.
            If Not nroFormula = "" Then

                For i As Integer = 1 To nroFormula.Length
                    If Mid(nroFormula, i, 1) = "/" Then
                        coincidencia1 = Mid(nroFormula, 1, i - 1)
                        coincidencia2 = Mid(nroFormula, i + 1)
                        Exit For
                    End If
                Next

            End If

            ' The lookup result "0" is treated as not found.
            codigoFormula = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONDERIVADOFORMULA", "NUMFORMULA", coincidencia1, CodEmpresa)

            If codigoFormula <> "0" Then

                DsRecorrerDetalle(codigoFormula)
                If errorDetalle Then Return False

                ' A match needs the same row count and the same CodProducto at every position;
                ' quantities are not compared. Two empty lists leave controlIdentico at 0, so they
                ' count as no match.
                If dtdetalle.Rows.Count = dtDescripcion.Rows.Count Then

                    For i As Integer = 0 To dtdetalle.Rows.Count - 1
                        If dtdetalle.Rows(i).Item("CodProducto") <> dtDescripcion.Rows(i).Item("CODPRODUCTO") Then
                            controlIdentico = 0
                            Exit For
                        Else
                            controlIdentico = 1
                        End If

                    Next
                End If
            End If

            If controlIdentico = 0 Then
                ' The suffix string is converted to the loop limit, so "12/3" checks "12/1",
                ' "12/2" and "12/3"; a non-numeric suffix throws and the Catch returns False.
                For i As Integer = 1 To coincidencia2
                    codigoFormula = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONDERIVADOFORMULA", "NUMFORMULA", coincidencia1 & "/" & i, CodEmpresa)
                    If codigoFormula <> "0" Then
                        DsRecorrerDetalle(codigoFormula)
                        If errorDetalle Then Return False
                        If dtdetalle.Rows.Count = dtDescripcion.Rows.Count Then

                            For j As Integer = 0 To dtdetalle.Rows.Count - 1
                                If dtdetalle.Rows(j).Item("CodProducto") <> dtDescripcion.Rows(j).Item("CODPRODUCTO") Then
                                    controlIdentico = 0
                                    Exit For
                                Else
                                    controlIdentico = 1
                                End If
                            Next
                        End If
                    End If
                    ' The search stops at the first variant with an identical ingredient list.
                    If controlIdentico = 1 Then Exit For
                Next
            End If

            If controlIdentico = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
