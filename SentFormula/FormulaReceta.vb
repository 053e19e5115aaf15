' Reads and writes production recipes: a header row in PRODUCCIONRECETA with its ingredient lines
' in PRODUCCIONRECETADET. Each write method opens the connection through ser, runs its statements
' in one named transaction, logs the change through auditoria on the same command, and then
' commits; on error it rolls back and returns False. The read methods fill a reused DataTable
' field and return it. ControlRecetaDet reuses DsRecorrerDetalle to check whether a recipe number,
' or one of its "/n" versions, already has the same ingredient list.
Imports System.Data.SqlClient

Public Class FormulaReceta
    Dim objFuncion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD

    ''' <summary>
    ''' Every method reassigns this connection, command and transaction before use, so all calls on
    ''' one instance share them.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlClient.SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String

    ''' <summary>
    ''' Each call clears and refills these tables, and the same object is returned each time, so a
    ''' later call empties rows a caller still holds. dtDescripcion is filled by both
    ''' DsRecorrerDescripcion and DsRecorrerDetalle.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtListaMateriaPrima As New DataTable("MateriaPrima")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim i As Integer
    Dim cantidad As String

    ''' <summary>
    ''' Returns True once the header, all DET lines and the audit row are committed together. DET
    ''' must have "Cantidad" and "CodProducto" columns.
    ''' </summary>
    Public Function Insertar(ByVal NroReceta As String, ByVal codProducto As Long, ByVal fechaRECETA As String, ByVal rendimiento As String, ByVal estado As Byte, _
                                ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal DET As DataTable, ByVal codMoneda As Long, _
                                ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean
        Dim codRecetaIns As Long

        ser.Abrir(sqlc)
        ' The transaction name is reused in Rollback so the rollback targets this transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarRECETA")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try


            sql = ""
            ' MAX+1 under UPDLOCK and HOLDLOCK keeps the lock until commit, so two concurrent
            ' inserts cannot read the same MAX and get the same key. The final SELECT returns the
            ' new key to the reader below.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODRECETA), 0) + 1 FROM PRODUCCIONRECETA WITH (UPDLOCK, HOLDLOCK)) " & _
            "INSERT INTO PRODUCCIONRECETA(CODRECETA, NUMRECETA, CODUSUARIO, CODEMPRESA, " & _
            "CODPRODUCTO, FECHARECETA, RENDIMIENTO, ESTADO, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2) " & _
            "VALUES(@CODIGO, @NUMRECETA, " & codUsuario & ", " & codEmpresa & ", " & codProducto & ", @FECHARECETA, " & _
            "@RENDIMIENTO, " & estado & ", GETDATE(), " & codMoneda & ", @COTIZACION1, @COTIZACION2)" & _
            "SELECT @CODIGO AS CODRECETA"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing recipe number or date is sent as an empty string.
            cmd.Parameters.AddWithValue("@NUMRECETA", If(NroReceta, ""))
            cmd.Parameters.AddWithValue("@FECHARECETA", If(fechaRECETA, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)

            dr = cmd.ExecuteReader
            ' The batch yields one row, so the loop leaves codRecetaIns holding the new key. The
            ' reader must be closed before the same command runs again.
            While dr.Read
                codRecetaIns = dr("CODRECETA")
            End While
            dr.Close()

            ' Detail lines are numbered from 1 in DET row order, so CODLINEA 1 is DET row 0.
            For i = 0 To DET.Rows.Count - 1
                cantidad = DET.Rows(i).Item("Cantidad")

                ' Turns a quantity in comma-decimal form into dot-decimal form. For example,
                ' "1.234,5" loses its thousands dot to give "1234,5", and then the comma becomes a
                ' dot: "1234.5".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONRECETADET(CODRECETA, CODLINEA, " & _
                "CODPRODUCTO, CANTIDAD) " & _
                "VALUES (" & codRecetaIns & ", " & i + 1 & ", @CODPRODUCTO, @CANTIDAD)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", DET.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            ' Parameters are cleared so the audit call starts with an empty parameter list on the
            ' shared command.
            cmd.Parameters.Clear()

            ' Runs inside the open transaction via cmd, so a failure in the audit insert also
            ' rolls back the recipe. The flags 1,0,0 mark an insert.
            auditoria.InsertarTabla("Recetas cocinados", codRecetaIns, codProducto, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If the rollback itself throws, both branches still end in False. The connection
                ' is closed in Finally either way.
                myTrans.Rollback("InsertarRECETA")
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
    ''' Replaces the header fields and the whole ingredient list of an existing recipe. NUMRECETA
    ''' and CODEMPRESA are left unchanged.
    ''' </summary>
    Public Function Modificar(ByVal codRECETA As Long, ByVal codProducto As Long, ByVal fechaRECETA As String, _
                        ByVal rendimiento As String, ByVal estado As Byte, _
                        ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                        ByVal DET As DataTable, ByVal codMoneda As Long, _
                        ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarRECETA")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONRECETA SET CODPRODUCTO = " & codProducto & ", FECHARECETA = @FECHARECETA, " & _
           "RENDIMIENTO = @RENDIMIENTO, ESTADO = " & estado & ", " & _
           "CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), " & _
           "CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2 " & _
           "WHERE CODRECETA = " & codRECETA
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHARECETA", If(fechaRECETA, ""))
            cmd.Parameters.AddWithValue("@RENDIMIENTO", rendimiento)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            ' All old lines are deleted and DET is reinserted, so line numbers are rebuilt from 1
            ' in the new order instead of being matched to old lines.
            sql = "DELETE FROM PRODUCCIONRECETADET WHERE CODRECETA = " & codRECETA
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To DET.Rows.Count - 1
                cantidad = DET.Rows(i).Item("Cantidad")

                ' Same comma-decimal conversion as in Insertar: "0,25" becomes "0.25".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRODUCCIONRECETADET(CODRECETA, CODLINEA, " & _
                "CODPRODUCTO, CANTIDAD) " & _
                "VALUES (" & codRECETA & ", " & i + 1 & ", @CODPRODUCTO, @CANTIDAD)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", DET.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            ' The flags 0,1,0 mark a modification.
            auditoria.InsertarTabla("Recetas cocinados", codRECETA, codProducto, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The error text is shown to the user before the rollback.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarRECETA")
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
    ''' Detail lines are deleted before the header, so no line is left pointing at a removed header.
    ''' Both deletes and the audit row commit together.
    ''' </summary>
    Public Function Eliminar(ByVal codRECETA As Long, ByVal codProducto As Long, ByVal codUsuario As Long, _
                        ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarRECETA")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRODUCCIONRECETADET WHERE CODRECETA = " & codRECETA & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONRECETA WHERE CODRECETA = " & codRECETA & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The flags 0,0,1 mark a deletion.
            auditoria.InsertarTabla("Recetas cocinados", codRECETA, codProducto, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarRECETA")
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
    ''' Returns the recipe keys of the company given in codigo, in ascending order. On error the
    ''' table comes back empty because it was cleared first.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODRECETA FROM PRODUCCIONRECETA WHERE CODEMPRESA = " & codigo & " " & _
              "ORDER BY CODRECETA"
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
    ''' Returns the header row of one recipe joined to its product, currency and user. Any recipe
    ''' without a matching row in all three joined tables yields an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""

        ' Style 103 formats dates as dd/mm/yyyy. Style 108 is hh:mm:ss cut to 5 characters, so
        ' FECHAGRABACION reads like "05/03/2024  14:07".
        sql = " SELECT" & _
              " LTRIM(RTRIM(PF.NUMRECETA)) AS NUMRECETA, " & _
              " PF.CODPRODUCTO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " RTRIM(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & _
              " CONVERT(VARCHAR(10), PF.FECHARECETA, 103) AS FECHA, " & _
              " PF.ESTADO, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, " & _
              "PF.COTIZACION1, PF.COTIZACION2, " & _
              "RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & _
              " CONVERT(VARCHAR(10), PF.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PF.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              " FROM PRODUCCIONRECETA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO " & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = PF.CODMONEDA " & _
              " INNER JOIN USUARIO U ON PF.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              " WHERE PF.CODRECETA = " & codigo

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
    ''' Fills dtDescripcion with the recipe's ingredient lines in CODLINEA order, along with current
    ''' product costs. This replaces any header data that DsRecorrerDescripcion left in that table.
    ''' ControlRecetaDet reads the result from dtDescripcion directly.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""

        sql = "SELECT " & _
              "PFD.CODLINEA,  " & _
              "PFD.CODPRODUCTO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " PFD.CANTIDAD, P.CODMONEDA, P.ULTIMOCOSTO AS COSTOULTIMO, " & _
              "ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " & _
              " FROM PRODUCCIONRECETADET PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODRECETA = " & codigo & " " & _
              " ORDER BY PFD.CODLINEA"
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
    ''' Returns the description, currency and cost columns of one product. The table is empty when
    ''' the code does not exist or the query fails.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, " & _
                "ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS " & _
                "WHERE CODPRODUCTO = " & codigoProducto & " "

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
    ''' Sets ESTADO to 1 and records an audit row in one transaction. Unlike the other writes, it
    ''' passes a text in the product-code slot of the audit call.
    ''' </summary>
    Public Function Activar(ByVal codRECETA As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActivarRECETA")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONRECETA SET ESTADO = 1 WHERE CODRECETA = " & codRECETA
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Recetas cocinados", codRECETA, "Activar Receta", 1, 0, 0, _
                                     codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ActivarRECETA")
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
    ''' Mirror of Activar: sets ESTADO to 0, audits with the text "Desactivar Receta" and the same
    ''' 1,0,0 flags.
    ''' </summary>
    Public Function Desactivar(ByVal codRECETA As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarRECETA")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PRODUCCIONRECETA SET ESTADO = 0 WHERE CODRECETA = " & codRECETA
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Recetas cocinados", codRECETA, "Desactivar Receta", 1, 0, 0, _
                                     codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarRECETA")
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
    ''' Returns the ingredient lines of one recipe in CODLINEA order, with trimmed barcode and
    ''' description. Errors are shown in a message box and the table is returned empty.
    ''' </summary>
    Function CargarDetalle(ByVal codigo As Long) As DataTable
        dtListaMateriaPrima.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODRECETA AS CODIGO, RTRIM(LTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, " & _
              "RTRIM(LTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & _
              " PFD.CANTIDAD as CANTIDAD " & _
              "FROM PRODUCCIONRECETADET PFD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PFD.CODPRODUCTO " & _
              " WHERE PFD.CODRECETA = " & codigo & " " & _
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
    ''' Returns True when no stored recipe under the base number, or under any version up to the one
    ''' given, has the same ordered product list as dtdetalle. It returns False on a match or on any
    ''' error.
    ''' </summary>
    Function ControlRecetaDet(ByVal nroReceta As String, ByVal dtdetalle As DataTable, _
                                ByVal CodEmpresa As Integer) As Boolean
        Try
            ' codRecetaOBD works as a flag: 0 means no identical recipe has been found so far, and
            ' 1 means one matches.
            Dim codRecetaOBD As String = 0
            Dim numRecetaOBD As String = nroReceta
            Dim cantVersionOBD As String = 0
            Dim codRecetaBD As String
            Dim codRecetaBDCV As String
            ' Splits at the first "/": "120/3" gives base "120" and version count "3". Without a
            ' slash, the base is the whole text and the count stays 0, so the version loop below
            ' does not run.
            If nroReceta <> "" Then
                Dim b, cont As Integer
                Dim cad = nroReceta
                b = cad.Length
                For cont = 1 To b
                    If Mid(cad, cont, 1) = "/" Then
                        numRecetaOBD = Mid(cad, 1, cont - 1)
                        cantVersionOBD = Mid(cad, cont + 1)
                        Exit For
                    End If
                Next
            End If
            ' A result of "0" is treated as no recipe with that number in the company.
            codRecetaBD = objFuncion.Descripcion_Tabla("CODRECETA", "PRODUCCIONRECETA", "NUMRECETA", numRecetaOBD, CodEmpresa)
            If codRecetaBD <> "0" Then
                DsRecorrerDetalle(codRecetaBD)
                ' Lists match only if both have the same length and each row has the same product
                ' code in the same position. Quantities are not compared.
                If dtdetalle.Rows.Count = dtDescripcion.Rows.Count Then
                    For fila As Integer = 0 To dtdetalle.Rows.Count - 1
                        If dtdetalle.Rows(fila).Item("CodProducto") <> dtDescripcion.Rows(fila).Item("CODPRODUCTO") Then
                            codRecetaOBD = 0
                            Exit For
                        Else
                            codRecetaOBD = 1
                        End If
                    Next
                End If
            End If
            If codRecetaOBD = 0 Then
                ' Tries "base/1" up to "base/n" in turn. cantVersionOBD is converted to Integer
                ' here, so text after the slash that is not a number throws and the method returns
                ' False.
                For version As Integer = 1 To cantVersionOBD
                    codRecetaBDCV = objFuncion.Descripcion_Tabla("CODRECETA", "PRODUCCIONRECETA", "NUMRECETA", numRecetaOBD & "/" & version, CodEmpresa)
                    If codRecetaBDCV <> "0" Then
                        DsRecorrerDetalle(codRecetaBDCV)
                        If dtdetalle.Rows.Count = dtDescripcion.Rows.Count Then
                            For fila As Integer = 0 To dtdetalle.Rows.Count - 1
                                If dtdetalle.Rows(fila).Item("CodProducto") <> dtDescripcion.Rows(fila).Item("CODPRODUCTO") Then
                                    codRecetaOBD = 0
                                    Exit For
                                Else
                                    codRecetaOBD = 1
                                End If
                            Next
                        End If
                    End If
                    ' Stops at the first matching version. Otherwise the next version resets the
                    ' flag through its own comparison.
                    If codRecetaOBD = 1 Then
                        Exit For
                    End If
                Next
            End If

            ' An empty dtdetalle compared with an empty stored list leaves the flag at 0, so that
            ' case returns True.
            If codRecetaOBD = 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
