' Stores and reads rows of METAS_BI, in which each row holds an amount and three values VERDE,
' AMARILLO and ROJO for a year, branch and month, and also rows of TIPOGASTODET, all on SQL Server
' through ADO.NET. Each writing method follows the same path. It gets a connection from ABD.Abrir
' and starts a named ReadCommitted transaction. It runs one reused command inside that
' transaction, and the METAS_BI writes also record an audit row. It then commits, or rolls back on
' any exception and returns a failure value, and its Finally passes the connection to Cerrar.
' Input rows arrive as DataTables in which CodSucursal is the branch number (NUMSUCURSAL) and
' amounts are text with dot thousands and comma decimals. Connection, transaction, reader, adapter
' and SQL text live in shared fields that every call overwrites.
Imports BD
Imports Funcion
Imports SentAuditoria
Public Class MetasBI
    Dim sql As String
    Dim sql2 As String
    Dim sql3 As String
    Dim sentFuncion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' Every method reassigns cnn, myTrans, dr, da, ds and sql, so these fields only hold the state
    ''' of the most recent call on this instance; write methods declare their own local cmd, while
    ''' DescripcionDet and ExisteDetalleMeta use this field.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim myTrans As SqlClient.SqlTransaction
    Dim dtMetasBI As DataTable
    Dim ser As ABD
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date

    ''' <summary>
    ''' Inserts one METAS_BI row per table row and then one audit entry for the whole batch. It
    ''' returns 1 on commit and 0 after a rollback, because Auxiliar starts at 0 and the check below
    ''' lifts it to 1.
    ''' </summary>
    Public Function Insertar(ByVal detalles As DataTable, ByVal codSucursal As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long) As Long
        Dim CodAnho, MesTexto, Importe As String
        Dim Verde As String
        Dim Amarillo As String
        Dim Rojo As String
        Dim Sucursal As String
        Dim Mes As Integer
        Dim CodSucursal_Texto As String
        Dim Resultado As Long
        Dim Auxiliar As Long

        cnn = New SqlClient.SqlConnection
        ' This local ser hides the field of the same name, so the Cerrar in Finally closes the
        ' connection through this instance.
        Dim ser As New ABD
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand()

        ' The transaction name must match the one passed to Rollback in the Catch block; the
        ' command must carry the transaction or SqlClient refuses to run it on this connection.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "MetasBIInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        If Auxiliar = 0 Then
            Auxiliar = 1
        End If

        Try
            For i = 0 To detalles.Rows.Count - 1
                CodAnho = detalles.Rows(i).Item("CodAnho")
                CodSucursal_Texto = detalles.Rows(i).Item("CodSucursal")
                ' The branch number from the row is looked up twice: once for its name, which is
                ' used only in the audit text, and once for the internal CODSUCURSAL, which is
                ' stored. The second lookup overwrites the codSucursal argument on every row.
                ' Doubling apostrophes keeps a branch number containing a quote inside the SQL
                ' literal.
                Sucursal = sentFuncion.ExecuteScalar("SELECT DESSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(CodSucursal_Texto, "'", "''") & "' ")
                codSucursal = sentFuncion.ExecuteScalar("SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(CodSucursal_Texto, "'", "''") & "' ")
                MesTexto = sentFuncion.textomes(detalles.Rows(i).Item("Mes"))
                Importe = detalles.Rows(i).Item("IMPORTE")
                ' Converts local number text to invariant form: "1.234.567,50" loses its dots to
                ' give "1234567,50", and the comma then becomes a dot to give "1234567.50". The
                ' same two steps are applied to VERDE, AMARILLO and ROJO.
                Importe = Importe.Replace(".", "")
                Importe = Importe.Replace(",", ".")
                Verde = detalles.Rows(i).Item("VERDE")
                Verde = Verde.Replace(".", "")
                Verde = Verde.Replace(",", ".")
                Amarillo = detalles.Rows(i).Item("AMARILLO")
                Amarillo = Amarillo.Replace(".", "")
                Amarillo = Amarillo.Replace(",", ".")
                Rojo = detalles.Rows(i).Item("ROJO")
                Rojo = Rojo.Replace(".", "")
                Rojo = Rojo.Replace(",", ".")
                sql = ""
                sql = " INSERT INTO METAS_BI (CODANHO, CODEMPRESA, CODSUCURSAL, MES, DESMES, IMPORTE, VERDE, AMARILLO, ROJO, FECGRA) " & vbCrLf & _
                      " VALUES (@CODANHO, " & CodEmpresa & ", @CODSUCURSAL, @MES, @DESMES, @IMPORTE, @VERDE, @AMARILLO, @ROJO, GETDATE() ) "
                cmd.CommandText = sql
                ' The command is reused for every row, so its parameters must be cleared first;
                ' otherwise the names would be added twice and the execution would fail.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODANHO", detalles.Rows(i).Item("CodAnho"))
                cmd.Parameters.AddWithValue("@CODSUCURSAL", codSucursal)
                cmd.Parameters.AddWithValue("@MES", detalles.Rows(i).Item("Mes"))
                cmd.Parameters.AddWithValue("@DESMES", detalles.Rows(i).Item("DesMEs"))
                cmd.Parameters.AddWithValue("@IMPORTE", Importe)
                cmd.Parameters.AddWithValue("@VERDE", Verde)
                cmd.Parameters.AddWithValue("@AMARILLO", Amarillo)
                cmd.Parameters.AddWithValue("@ROJO", Rojo)
                cmd.ExecuteNonQuery()
            Next

            cmd.Parameters.Clear()
            ' The single audit entry uses CodAnho, the branch and the month text left over from
            ' the last row, with flags 1,0,0. With an empty table the loop never runs,
            ' CodSucursal_Texto stays Nothing, Trim throws, and the Catch rolls back and returns
            ' 0.
            auditoria.InsertarTabla("Metas BI", CodAnho, CodSucursal_Texto.Trim & " - " & Sucursal.Trim & " - " & MesTexto, 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()
            Return Auxiliar
        Catch ex As Exception
            Try
                myTrans.Rollback("MetasBIInsertar")
            Catch exRollback As SqlClient.SqlException
                If (Not myTrans.Connection Is Nothing) Then
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Upserts each row in a single T-SQL batch that also writes its own audit row, so an audit
    ''' entry is recorded per row rather than per batch. It returns -1 on commit and 0 after a
    ''' rollback.
    ''' </summary>
    Public Function Modificar(ByVal detalles As DataTable, ByVal codSucursal As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long) As Long
        Dim CodAnho, MesTexto, Importe As String
        Dim Verde As String
        Dim Amarillo As String
        Dim Rojo As String
        Dim Sucursal As String
        Dim Mes As String
        Dim CodSucursal_Texto As String
        Dim Resultado As Long
        Dim Auxiliar As Long

        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand()

        b = Date.Parse(Now, formato)
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "MetasBIModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            For i = 0 To detalles.Rows.Count - 1
                CodAnho = detalles.Rows(i).Item("CodAnho")
                CodSucursal_Texto = detalles.Rows(i).Item("CodSucursal")
                Sucursal = sentFuncion.ExecuteScalar("SELECT DESSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(CodSucursal_Texto, "'", "''") & "' ")
                codSucursal = sentFuncion.ExecuteScalar("SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(CodSucursal_Texto, "'", "''") & "' ")
                ' Mes keeps the row's month as text for @MESTEXTO, which is used only in the
                ' existence test; the UPDATE and INSERT take @MES straight from the row item.
                Mes = detalles.Rows(i).Item("Mes")
                MesTexto = sentFuncion.textomes(detalles.Rows(i).Item("Mes"))
                Importe = detalles.Rows(i).Item("IMPORTE")
                Importe = Importe.Replace(".", "")
                Importe = Importe.Replace(",", ".")
                Verde = detalles.Rows(i).Item("VERDE")
                Verde = Verde.Replace(".", "")
                Verde = Verde.Replace(",", ".")
                Amarillo = detalles.Rows(i).Item("AMARILLO")
                Amarillo = Amarillo.Replace(".", "")
                Amarillo = Amarillo.Replace(",", ".")
                Rojo = detalles.Rows(i).Item("ROJO")
                Rojo = Rojo.Replace(".", "")
                Rojo = Rojo.Replace(",", ".")
                ' The batch branches on whether a row exists for this company, branch, month and
                ' year. If one does, it updates that row and audits with the flags INSERTAR 0,
                ' MODIFICAR 1, ELIMINAR 0. If not, it inserts a new row and audits with 1, 0, 0.
                sql = ""
                ' The audit key is MAX(CODIGO)+1, or 1 when AUDITORIATABLAS is empty. NIVELCUENTA
                ' is mapped 1 to 'Administrador', 2 to 'Supervisor' and 3 to 'Operador', and any
                ' other level stays as its digit text. A missing user yields '0' for both name and
                ' level. The ELSE branch reuses the variables declared in the first branch, since
                ' a T-SQL variable is visible from its DECLARE to the end of the batch whichever
                ' branch runs.
                sql = " IF EXISTS (SELECT CODSUCURSAL FROM METAS_BI " & vbCrLf & _
                      "            WHERE CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = @CODSUCURSAL AND MES = @MESTEXTO AND CODANHO = @CODANHO) " & vbCrLf & _
                      "    BEGIN " & vbCrLf & _
                      "      /*MODIFICAR*/" & vbCrLf & _
                      "      UPDATE METAS_BI " & vbCrLf & _
                      "      SET CODSUCURSAL = @CODSUCURSAL, MES =  @MES, " & vbCrLf & _
                      "          DESMES = @DESMES, IMPORTE = @IMPORTE, " & vbCrLf & _
                      "          VERDE = @VERDE, AMARILLO = @AMARILLO, " & vbCrLf & _
                      "          ROJO = @ROJO, FECGRA = GETDATE () " & vbCrLf & _
                      "      WHERE CODANHO = @CODANHO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                      "      AND MES =  @MES " & vbCrLf & _
                      " " & vbCrLf & _
                      "      /*AUDITORIA */" & vbCrLf & _
                      "      DECLARE @CODIGO AS NUMERIC(25), @NIVEL VARCHAR(100), @USUARIO VARCHAR(100)" & vbCrLf & _
                      "      SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM AUDITORIATABLAS)" & vbCrLf & _
                      "      SET @NIVEL = ISNULL((SELECT MAX(NIVELCUENTA)" & vbCrLf & _
                      "                           FROM USUARIO WHERE CODUSUARIO = " & CodUsuario & " AND CODEMPRESA = " & CodEmpresa & "),0)" & vbCrLf & _
                      "      SET @USUARIO = ISNULL((SELECT MAX(DESUSUARIO) " & vbCrLf & _
                      "                             FROM USUARIO WHERE CODUSUARIO = " & CodUsuario & " AND CODEMPRESA = " & CodEmpresa & "),0) " & vbCrLf & _
                      "      IF @NIVEL = 1 " & vbCrLf & _
                      "         BEGIN " & vbCrLf & _
                      "          SET @NIVEL = 'Administrador' " & vbCrLf & _
                      "         END " & vbCrLf & _
                      "      ELSE IF @NIVEL = 2 " & vbCrLf & _
                      "         BEGIN " & vbCrLf & _
                      "          SET @NIVEL = 'Supervisor' " & vbCrLf & _
                      "         END " & vbCrLf & _
                      "       ELSE IF @NIVEL = 3 " & vbCrLf & _
                      "         BEGIN " & vbCrLf & _
                      "          SET @NIVEL = 'Operador' " & vbCrLf & _
                      "         END " & vbCrLf & _
                      "     INSERT INTO AUDITORIATABLAS(CODIGO, EMPRESA, TABLA, NUMCODIGO, DESCRIPCION, " & vbCrLf & _
                      "                                 USUARIO, NIVEL, INSERTAR, MODIFICAR, ELIMINAR) " & vbCrLf & _
                      "     VALUES(@CODIGO, " & CodEmpresa & ", 'Metas BI', @NUMCODIGO, " & vbCrLf & _
                      "            @DESCRIPCION, " & vbCrLf & _
                      "            @USUARIO, @NIVEL, 0, 1, 0) " & vbCrLf & _
                      "    END " & vbCrLf & _
                      " ELSE " & vbCrLf & _
                      "    BEGIN " & vbCrLf & _
                      "      INSERT INTO METAS_BI (CODANHO, CODEMPRESA, CODSUCURSAL, MES, DESMES, IMPORTE, VERDE, AMARILLO, ROJO, FECGRA) " & vbCrLf & _
                      "      VALUES (@CODANHO, " & CodEmpresa & ", @CODSUCURSAL, " & vbCrLf & _
                      "              @MES, @DESMES, @IMPORTE, " & vbCrLf & _
                      "              @VERDE, @AMARILLO, @ROJO, GETDATE() ) " & vbCrLf & _
                      "      /*AUDITORIA */" & vbCrLf & _
                      "      --DECLARE @CODIGO AS NUMERIC(25), @NIVEL VARCHAR(100)" & vbCrLf & _
                      "      SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM AUDITORIATABLAS)" & vbCrLf & _
                      "      SET @NIVEL = ISNULL((SELECT MAX(NIVELCUENTA)" & vbCrLf & _
                      "                           FROM USUARIO WHERE CODUSUARIO = " & CodUsuario & " AND CODEMPRESA = " & CodEmpresa & "),0)" & vbCrLf & _
                      "      SET @USUARIO = ISNULL((SELECT MAX(DESUSUARIO) " & vbCrLf & _
                      "                             FROM USUARIO WHERE CODUSUARIO = " & CodUsuario & " AND CODEMPRESA = " & CodEmpresa & "),0) " & vbCrLf & _
                      "      IF @NIVEL = 1 " & vbCrLf & _
                      "         BEGIN " & vbCrLf & _
                      "          SET @NIVEL = 'Administrador' " & vbCrLf & _
                      "         END " & vbCrLf & _
                      "      ELSE IF @NIVEL = 2 " & vbCrLf & _
                      "         BEGIN " & vbCrLf & _
                      "          SET @NIVEL = 'Supervisor' " & vbCrLf & _
                      "         END " & vbCrLf & _
                      "       ELSE IF @NIVEL = 3 " & vbCrLf & _
                      "         BEGIN " & vbCrLf & _
                      "          SET @NIVEL = 'Operador' " & vbCrLf & _
                      "         END " & vbCrLf & _
                      "     INSERT INTO AUDITORIATABLAS(CODIGO, EMPRESA, TABLA, NUMCODIGO, DESCRIPCION, " & vbCrLf & _
                      "                                 USUARIO, NIVEL, INSERTAR, MODIFICAR, ELIMINAR) " & vbCrLf & _
                      "     VALUES(@CODIGO, " & CodEmpresa & ", 'Metas BI', @NUMCODIGO, " & vbCrLf & _
                      "            @DESCRIPCION, " & vbCrLf & _
                      "            @USUARIO, @NIVEL, 1, 0, 0) " & vbCrLf & _
                      "    END "

                cmd.CommandText = sql
                ' Clearing is needed before each row because the same command carries eleven
                ' parameters per pass.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODANHO", detalles.Rows(i).Item("CodAnho"))
                cmd.Parameters.AddWithValue("@CODSUCURSAL", codSucursal)
                cmd.Parameters.AddWithValue("@MESTEXTO", Mes)
                cmd.Parameters.AddWithValue("@MES", detalles.Rows(i).Item("Mes"))
                cmd.Parameters.AddWithValue("@DESMES", detalles.Rows(i).Item("DesMes"))
                cmd.Parameters.AddWithValue("@IMPORTE", Importe)
                cmd.Parameters.AddWithValue("@VERDE", Verde)
                cmd.Parameters.AddWithValue("@AMARILLO", Amarillo)
                cmd.Parameters.AddWithValue("@ROJO", Rojo)
                cmd.Parameters.AddWithValue("@NUMCODIGO", CodAnho)
                ' The audit description joins the trimmed branch number, the branch name and the
                ' month text with two spaces; @NUMCODIGO receives the year.
                cmd.Parameters.AddWithValue("@DESCRIPCION", CodSucursal_Texto.Trim & "  " & Sucursal.Trim & "  " & MesTexto)
                cmd.ExecuteNonQuery()
            Next
            myTrans.Commit()
            Return -1
        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback is attempted.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("MetasBIModificar")
            Catch exRollback As SqlClient.SqlException
                If (Not myTrans.Connection Is Nothing) Then
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes METAS_BI rows for the given year and internal branch code and records one deletion
    ''' audit entry. It returns True on commit and False after a rollback.
    ''' </summary>
    Public Function Eliminar(ByVal detalles As DataTable, ByVal codAnho As String, ByVal CodSucursal As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long) As Boolean
        Dim Sucursal_Texto As String
        Dim Descripcion As String

        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand()

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "MetasBIEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            ' Every pass runs the same DELETE with codAnho and CodSucursal taken from the
            ' arguments; each row only supplies the branch number used to look up the audit
            ' description, and the last row's value is the one kept.
            For i = 0 To detalles.Rows.Count - 1
                Sucursal_Texto = detalles.Rows(i).Item("CodSucursal")
                Descripcion = sentFuncion.ExecuteScalar("SELECT DESSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(Sucursal_Texto, "'", "''") & "' ")
                sql = ""
                sql = "DELETE FROM METAS_BI WHERE CODANHO = @CODANHO AND CODSUCURSAL = @CODSUCURSAL "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODANHO", codAnho)
                cmd.Parameters.AddWithValue("@CODSUCURSAL", CodSucursal)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' The audit flags 0,0,1 mark a deletion. With an empty table, Sucursal_Texto stays
            ' Nothing and Trim throws, so the transaction is rolled back and False is returned.
            auditoria.InsertarTabla("Metas BI", codAnho, Sucursal_Texto.Trim & " - " & Descripcion.Trim, 0, 0, 1, CodUsuario, CodEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("MetasBIEliminar")
            Catch exRollback As SqlClient.SqlException
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Lists each distinct year and branch pair that has goals for the company. GROUP BY collapses
    ''' the month rows, so twelve monthly rows for one year and branch come back as a single row.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal CodEmpresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter(" SELECT CODANHO AS CODANHO, CODSUCURSAL AS CODSUCURSAL " & vbCrLf & _
                                          " FROM METAS_BI " & vbCrLf & _
                                          " WHERE CODEMPRESA = " & CodEmpresa & " " & vbCrLf & _
                                          " GROUP BY CODANHO, CODSUCURSAL", cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    ''' <summary>
    ''' Returns every month row for one year and internal branch code, with the branch number and
    ''' name joined from SUCURSAL. The inner join leaves out any row whose branch has no SUCURSAL
    ''' entry.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_sucursal As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = " SELECT " & vbCrLf & _
              " MBI.CODANHO AS CODANHO, " & vbCrLf & _
              " MBI.CODSUCURSAL AS CODSUCURSAL, S.NUMSUCURSAL AS NUMSUCURSAL, S.DESSUCURSAL AS DESSUCURSAL, " & vbCrLf & _
              " MBI.MES AS MES, MBI.DESMES AS DESMES, " & vbCrLf & _
              " MBI.IMPORTE AS IMPORTE, MBI.VERDE AS VERDE, MBI.AMARILLO AS AMARILLO, MBI.ROJO AS ROJO " & vbCrLf & _
              " FROM METAS_BI MBI " & vbCrLf & _
              " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MBI.CODSUCURSAL " & vbCrLf & _
              " WHERE MBI.CODANHO = " & codigo_de_busqueda & " AND MBI.CODSUCURSAL = " & codigo_sucursal & " "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Inserts one TIPOGASTODET row whose key is one above the current maximum. On success it
    ''' returns CodTipoGasto, not the new key; it returns 0 after a rollback.
    ''' </summary>
    Public Function InsertarDet(ByVal CodTipoGasto As Long, ByVal NumTipoGastoDet As String, ByVal DesTipoGastoDet As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal CodPlanCuenta As String) As Long
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand()

        Dim Auxiliar As Long
        ' The key comes from Maximo before the transaction begins; for example, a maximum of 41
        ' gives a new CODTIPOGASTODET of 42.
        Auxiliar = sentFuncion.Maximo("CODTIPOGASTODET", "TIPOGASTODET") + 1

        If Auxiliar = 0 Then
            Auxiliar = 1
        End If

        ' CodPlanCuenta is text compared with a number, so "0" counts as zero and is replaced by
        ' the marker "NULL". The parameter step below turns that marker into DBNull, and any other
        ' value is sent as its text.
        If CodPlanCuenta = 0 Then
            CodPlanCuenta = "NULL"
        End If

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoGastoDetInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key, the type, the user and the company are concatenated as numbers; the
            ' code, the description and the account go as parameters.
            sql = "INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODTIPOGASTO,  NUMTIPOGASTODET, DESTIPOGASTODET, CODUSUARIO, CODEMPRESA, FECGRA, CODPLANCUENTA) " & _
                  " VALUES (" & Auxiliar & ", " & CodTipoGasto & ", @NUMTIPOGASTODET, @DESTIPOGASTODET," & CodUsuario & "," & CodEmpresa & ", GETDATE(),@CODPLANCUENTA)"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMTIPOGASTODET", NumTipoGastoDet)
            cmd.Parameters.AddWithValue("@DESTIPOGASTODET", DesTipoGastoDet)
            If CodPlanCuenta = "NULL" Then
                cmd.Parameters.AddWithValue("@CODPLANCUENTA", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@CODPLANCUENTA", CodPlanCuenta)
            End If
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return CodTipoGasto
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoGastoDetInsertar")
            Catch exRollback As SqlClient.SqlException
                If (Not myTrans.Connection Is Nothing) Then
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes a single month of one year and internal branch code, then records a deletion audit
    ''' entry. It returns True on commit and False after a rollback.
    ''' </summary>
    Public Function EliminarDet(ByVal codAnho As Long, ByVal codSucursal As String, ByVal mes As String, ByVal CodUsuario As String, ByVal Codigo_de_Empresa As Long) As Boolean
        Dim descripcionSucursal As String
        Dim descripcionMes As String

        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand()

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "MetasBIDetEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            Dim Auxiliar As String
            Dim textoSucursal As String
            ' Both lookups go from the internal CODSUCURSAL back to the branch number and name,
            ' which are needed only for the audit description.
            Auxiliar = sentFuncion.ExecuteScalar("SELECT NUMSUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = '" & Replace(codSucursal, "'", "''") & "' ")
            textoSucursal = sentFuncion.ExecuteScalar("SELECT DESSUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = '" & Replace(codSucursal, "'", "''") & "' ")
            descripcionMes = sentFuncion.textomes(mes)
            sql = ""
            sql = "DELETE FROM METAS_BI WHERE CODANHO = " & codAnho & " AND CODSUCURSAL = @CODSUCURSAL AND MES = @MES "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODSUCURSAL", codSucursal)
            cmd.Parameters.AddWithValue("@MES", mes)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The description has the form "number - name - month text", and the flags 0,0,1 mark
            ' a deletion.
            auditoria.InsertarTabla("Metas BI", codAnho, Auxiliar.Trim & " - " & textoSucursal.Trim & " - " & descripcionMes, 0, 0, 1, CodUsuario, Codigo_de_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("MetasBIDetEliminar")
            Catch exRollback As SqlClient.SqlException
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' For each row of Detalle, updates the TIPOGASTODET entry whose NUMTIPOGASTODET equals the
    ''' row's Codigo, or inserts one if none exists. All rows share one transaction, so any failure
    ''' rolls every row back and returns False.
    ''' </summary>
    Public Function GrabarColumnas(ByVal Codigo_De_TipoGasto As Integer, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal Detalle As DataTable) As Boolean
        Dim Auxiliar As Long
        Dim Resultado As Long

        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand
        Dim cmdConsulta As SqlClient.SqlCommand
        cmd = cnn.CreateCommand()

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "MetasBIModificarDetColumnas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            For i = 0 To Detalle.Rows.Count - 1
                sql = ""
                sql = " SELECT MAX(CODTIPOGASTODET) AS maximo " & vbCrLf & _
                      " FROM TIPOGASTODET " & vbCrLf & _
                      " WHERE NUMTIPOGASTODET = @NUMTIPOGASTODET AND CODEMPRESA = " & Codigo_De_Empresa & " AND CODTIPOGASTO = " & Codigo_De_TipoGasto & " "

                Try
                    ' The lookup command is enlisted in myTrans; that is required on a connection
                    ' with a pending transaction, and it lets the lookup see rows inserted earlier
                    ' in this same loop.
                    cmdConsulta = New SqlClient.SqlCommand(sql, cnn, myTrans)
                    cmdConsulta.Parameters.AddWithValue("@NUMTIPOGASTODET", Detalle.Rows(i).Item("Codigo"))
                    dr = cmdConsulta.ExecuteReader
                    ' MAX without GROUP BY always yields one row, and its value is NULL when
                    ' nothing matches. Assigning that DBNull to the Long throws, and the Catch
                    ' below turns it into 0. So code "A1" with no match gives 0 and is inserted,
                    ' while a match with key 17 gives 17 and is updated.
                    While dr.Read
                        Resultado = dr.Item("maximo")
                    End While
                Catch ex As Exception
                    Resultado = 0
                Finally
                    Try
                        ' The reader must be closed before cmd runs on the same connection, which
                        ' allows only one open reader at a time here. A failing Close is ignored.
                        dr.Close()
                    Catch ex3 As Exception
                    End Try
                End Try

                ' A code that is found only gets its description updated. Only a code with no
                ' TIPOGASTODET row in this company and expense type is inserted, with the next CODTIPOGASTODET.
                If Resultado = 0 Then
                    ' The next key is taken over the whole TIPOGASTODET table, not per company or
                    ' type.
                    Auxiliar = sentFuncion.Maximo("CODTIPOGASTODET", "TIPOGASTODET") + 1
                    sql = ""
                    sql = "INSERT INTO TIPOGASTODET(CODTIPOGASTODET, CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                          "VALUES       (" & Auxiliar & ", " & CInt(Codigo_De_TipoGasto) & ", @NUMTIPOGASTODET, @DESTIPOGASTODET, " & Codigo_De_Usuario & ", " & Codigo_De_Empresa & ", GETDATE())"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@NUMTIPOGASTODET", Detalle.Rows(i).Item("Codigo"))
                    cmd.Parameters.AddWithValue("@DESTIPOGASTODET", Detalle.Rows(i).Item("Descripcion"))
                    cmd.ExecuteNonQuery()
                Else
                    sql = ""
                    ' The update rewrites the description, the save date and the user of the
                    ' matching code for this expense type.
                    sql = " UPDATE TIPOGASTODET " & vbCrLf & _
                          " SET DESTIPOGASTODET = @DESTIPOGASTODET, FECGRA = GETDATE(), CODUSUARIO = " & Codigo_De_Usuario & " " & vbCrLf & _
                          " WHERE NUMTIPOGASTODET = @NUMTIPOGASTODET AND CODTIPOGASTO = " & Codigo_De_TipoGasto & " "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@DESTIPOGASTODET", Detalle.Rows(i).Item("Descripcion"))
                    cmd.Parameters.AddWithValue("@NUMTIPOGASTODET", Detalle.Rows(i).Item("Codigo"))
                    cmd.ExecuteNonQuery()
                End If

            Next
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("MetasBIModificarDetColumnas")
            Catch exRollback As SqlClient.SqlException
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the description, user, company, date and plan account of a detail matched by code,
    ''' company and type. CodPlanCuenta is concatenated as a number, so 0 is stored as 0, not as
    ''' NULL as in InsertarDet. It returns True after commit whether or not a row matched.
    ''' </summary>
    Public Function ModificarDet(ByVal CodTipoGasto As Long, ByVal NumTipoGastoDet As String, ByVal DesTipoGastoDet As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal CodPlanCuenta As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand()

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "MetasBIDetModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = " UPDATE TIPOGASTODET " & vbCrLf & _
                  " SET DESTIPOGASTODET = @DESTIPOGASTODET, CODUSUARIO = " & CodUsuario & ", CODEMPRESA = " & CodEmpresa & ", " & vbCrLf & _
                  " FECGRA = GETDATE (), CODPLANCUENTA = " & CodPlanCuenta & " " & vbCrLf & _
                  " WHERE NUMTIPOGASTODET = @NUMTIPOGASTODET AND CODEMPRESA = " & CodEmpresa & " AND CODTIPOGASTO = " & CodTipoGasto & " "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESTIPOGASTODET", DesTipoGastoDet)
            cmd.Parameters.AddWithValue("@NUMTIPOGASTODET", NumTipoGastoDet)
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("MetasBIDetModificar")
            Catch exRollback As SqlClient.SqlException
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Returns only the CODTIPOGASTODET keys of the company's details for one expense type.
    ''' </summary>
    Public Function DsRecorrerCodigoDet(ByVal CodEmpresa As Long, ByVal CodTipoGasto As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter("SELECT CODTIPOGASTODET FROM TIPOGASTODET WHERE CODEMPRESA = " & CodEmpresa & " AND CODTIPOGASTO = " & CodTipoGasto & " ", cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    ''' <summary>
    ''' RTRIM strips the trailing padding from the code and description, and a NULL PREDETERMINADO
    ''' is returned as 0.
    ''' </summary>
    Public Function DsRecorrerDescripcionDet(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = " SELECT " & vbCrLf & _
              " RTRIM(NUMTIPOGASTODET) AS NUMTIPOGASTODET, RTRIM(DESTIPOGASTODET) AS DESTIPOGASTODET, ISNULL(PREDETERMINADO, 0) AS PREDETERMINADO " & vbCrLf & _
              " FROM TIPOGASTODET " & vbCrLf & _
              "WHERE CODTIPOGASTODET = " & codigo_de_busqueda & " AND CODEMPRESA = " & codigo_empresa & " "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    ''' <summary>
    ''' The reader is returned open on the field cnn, and the caller must close it. Closing it
    ''' also closes cnn, since the command runs with CommandBehavior.CloseConnection.
    ''' </summary>
    Public Function DescripcionDet(ByVal Codigo_Anho As Integer, ByVal codigo_sucursal As Integer) As SqlClient.SqlDataReader
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        sql = ""
        ' STR(x,18,0) rounds to a whole number in an 18-character right-aligned field, and LTRIM
        ' removes the leading spaces, so 1234.56 comes back as "1235". The "--" line disables only
        ' its own line because each fragment ends with vbCrLf.
        sql = " SELECT " & vbCrLf & _
              " MBI.CODANHO AS CODANHO, " & vbCrLf & _
              " MBI.CODSUCURSAL AS CODSUCURSAL, S.NUMSUCURSAL AS NUMSUCURSAL, S.DESSUCURSAL AS DESSUCURSAL, " & vbCrLf & _
              " MBI.MES AS MES, MBI.DESMES AS DESMES, " & vbCrLf & _
              " --MBI.IMPORTE AS IMPORTE, MBI.VERDE AS VERDE, MBI.AMARILLO AS AMARILLO, MBI.ROJO AS ROJO " & vbCrLf & _
              " LTRIM(STR(MBI.IMPORTE,18,0)) AS IMPORTE, LTRIM(STR(MBI.VERDE,18,0)) AS VERDE, " & vbCrLf & _
              " LTRIM(STR(MBI.AMARILLO,18,0)) AS AMARILLO, LTRIM(STR(MBI.ROJO,18,0)) AS ROJO " & vbCrLf & _
              " FROM METAS_BI MBI " & vbCrLf & _
              " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MBI.CODSUCURSAL " & vbCrLf & _
              " WHERE MBI.CODANHO = " & Codigo_Anho & " AND MBI.CODSUCURSAL = " & codigo_sucursal & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns every branch and month row for one year and company with the raw numeric values. On
    ''' error it shows the exception text and returns Nothing.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codAnho As Long, ByVal codigo_empresa As Integer) As DataTable
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir

        sql = ""
        sql = " SELECT " & vbCrLf & _
              " CODANHO AS CODANHO, CODSUCURSAL AS CODSUCURSAL, MES AS MES, DESMES AS DESMES, " & vbCrLf & _
              " IMPORTE AS IMPORTE, VERDE AS VERDE, AMARILLO AS AMARILLO, ROJO AS ROJO" & vbCrLf & _
              " FROM METAS_BI " & vbCrLf & _
              " WHERE CODANHO = " & codAnho & " AND CODEMPRESA = " & codigo_empresa & " "


        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ' Assigning to the function name sets the return value; if Fill throws, this line is
            ' skipped and the result stays Nothing.
            DsRecorrerDetalle = ds.Tables(0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Checks whether a goal exists for one month, taking the branch and the year from the first
    ''' row of detalles. i is never assigned, so it stays 0.
    ''' </summary>
    Public Function ExisteDetalleMeta(ByVal detalles As DataTable, ByVal mes As String, ByVal Codigo_Empresa As Long) As Boolean
        Dim i As Integer
        cnn = New SqlClient.SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir
        cmd = cnn.CreateCommand()

        Dim resultado As String
        ' Converts the first row's branch number into the internal CODSUCURSAL that METAS_BI
        ' stores.
        resultado = sentFuncion.ExecuteScalar("SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(detalles.Rows(i)("CodSucursal").ToString, "'", "''") & "' ")

        sql = ""
        ' The match takes the year from the same first row, so only a goal for this company,
        ' branch, month and year gives 'True'. The result comes back as the text 'True' or 'False'.
        sql = " SELECT CASE " & vbCrLf & _
              " WHEN (SELECT COUNT(*) AS CANTIDAD FROM METAS_BI WHERE CODEMPRESA =  " & Codigo_Empresa & " AND CODSUCURSAL = @CODSUCURSAL AND MES = @MES AND CODANHO = @CODANHO) <= 0  THEN 'False' " & vbCrLf & _
              " WHEN (SELECT COUNT(*) AS CANTIDAD FROM METAS_BI WHERE CODEMPRESA =  " & Codigo_Empresa & " AND CODSUCURSAL = @CODSUCURSAL AND MES = @MES AND CODANHO = @CODANHO) > 0  THEN 'True' " & vbCrLf & _
              " END AS EXISTE "

        Try
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODSUCURSAL", resultado)
            cmd.Parameters.AddWithValue("@MES", mes)
            cmd.Parameters.AddWithValue("@CODANHO", detalles.Rows(i)("CodAnho"))
            ' ExecuteNonQuery runs the SELECT once and discards its result; the reader then runs
            ' it again so that EXISTE can be read.
            cmd.ExecuteNonQuery()
            dr = cmd.ExecuteReader
            ' Any error while reading is swallowed, and the function then ends with the Boolean
            ' default, False. Finally closes the reader and passes the connection to Cerrar.
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally

        End Try
    End Function
End Class
