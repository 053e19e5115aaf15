' Reads and writes advance batches, each kept as one header row in ADELANTOS and numbered line
' rows in ADELANTOSDETALLE, and adds lookups on other tables, a client credit check and an Excel
' sheet reader. Every database method runs its SQL through the one shared cmd on the shared sqlc,
' opened by ser.Abrir and closed by ser.Cerrar in a Finally block, so one instance must never
' serve two calls at once. Write methods work inside a named ReadCommitted transaction: they
' return True after Commit, and they roll back and return False on any exception. Read methods
' clear, refill and return DataTable fields owned by the instance, so a later call changes a table
' an earlier caller may still hold. Amount text reaches SQL through ValorNumerico.
Imports BD.ABD
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria

''' <summary>
''' Holds one connection, one command and one transaction reference that every method shares, so
''' state left by one call (parameters, timeout, transaction, statement text) is still there when
''' the next call starts.
''' </summary>
Public Class OrdenAdelantos

#Region "ATRIBUTOS"
    ''' <summary>
    ''' Its lookup helpers are used by VerificarSaldoCliente to fetch the client code and the credit
    ''' limit from CLIENTES.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Each method calls Abrir before and Cerrar after its work; the write methods call
    ''' BeginTransaction right after Abrir, which only works if Abrir leaves sqlc open.
    ''' </summary>
    Dim ser As New BD.ABD

    ''' <summary>
    ''' Built in New without a connection string, so it has to be configured by ser.Abrir before any
    ''' command can run on it.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    ''' <summary>
    ''' The single command reused by all queries; its Connection, Transaction, CommandTimeout and
    ''' Parameters keep their values from one call to the next unless a method resets them.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Transaction of the most recent write method; each rollback passes the same name that the
    ''' method gave to BeginTransaction.
    ''' </summary>
    Dim myTrans As SqlClient.SqlTransaction

    ''' <summary>
    ''' Text of the most recently built statement; DsRecorrerConsulta executes whatever this holds
    ''' when it is called.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' Filled by DsRecorrerCodigo and returned by reference; each call clears its rows first.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Shared result table of DsRecorrerDescripcion, DsRecorrerFilas and DsValidarparaEliminar;
    ''' calling any of them clears and refills the same object the others returned, and because Fill
    ''' adds missing columns to an existing schema, the table can keep columns from an earlier,
    ''' different query.
    ''' </summary>
    Dim dtCarga As New DataTable("CARGA")
    ''' <summary>
    ''' Result of DsVerificaAdelanto, cleared and refilled on each call.
    ''' </summary>
    Dim dtverifica As New DataTable("VERIFICA")
    ''' <summary>
    ''' Created on first use by DsRecorrerDetalle, but InsertarSubPlanilla and InsertarSubDetalle
    ''' point it at the caller's table, after which a later DsRecorrerDetalle call clears and
    ''' refills that caller table.
    ''' </summary>
    Dim dt As DataTable
    ''' <summary>
    ''' Result of DsRecorrerDetalleDuplicados, cleared and refilled on each call.
    ''' </summary>
    Dim dtaux As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Result of DsFormaPago, cleared and refilled on each call.
    ''' </summary>
    Dim dtFormaPago As New DataTable("FORMAPAGO")
    ''' <summary>
    ''' Holds the single aggregated balance row read by VerificarSaldoCliente.
    ''' </summary>
    Dim dtSaldoCliente As New DataTable("SALDOCLIENTE")
    Dim dtCierre As DataTable
    Dim dtConsulta As DataTable
    ''' <summary>
    ''' Reader used by InsertarSubDetalle to read the line count; it is closed before the next
    ''' command runs on the same connection.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Adapter recreated by each read method around the shared cmd, so it picks up cmd's current
    ''' connection, transaction and parameters.
    ''' </summary>
    Dim da As SqlClient.SqlDataAdapter


    Dim NomCliente As String
    Dim NroCuenta As String
    Dim Estado As String
    Dim FechaReclamo As String
    Dim NROZONA As String
    Dim agente As String

    Dim observacion As String
    Dim NroContrato As String
    Dim IPCliente As String
    Dim NroOrden As String
    Dim Direccion As String
    Dim Vlan As String
    Dim Ciudad As String
    Dim codTiposerv As String
    Dim codsegmento As String
    Dim codPlanCliente As String
    Dim Codcelda As String
    Dim NroCliente As String
    Dim codTipoReclamo As String
    Dim Contacto As String
    Dim fechaContacto As Date
    Dim fecha_mov As Date
    Dim segmento, PLANCLIENTE, TipoReclamo As String
    Dim CELDA As String
    Dim tipo_mov As String
    Dim comprobantenro As String
    Dim importeC As String
    Dim importeD As String
    Dim i As Integer
    ''' <summary>
    ''' The For loops in Insertar, ModificarSoloMarcados, InsertarSubPlanilla and InsertarSubDetalle
    ''' use this field as their counter, so after a full loop it equals the row count, and after a
    ''' failure it holds the index of the row that failed; InsertarUnoAdelanto declares its own
    ''' local x instead.
    ''' </summary>
    Dim x As Integer


#End Region

    ''' <summary>
    ''' Only creates the objects; nothing connects until ser.Abrir runs inside a method.
    ''' </summary>
    Sub New()
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

    ''' <summary>
    ''' Creates a new batch: one ADELANTOS header and one ADELANTOSDETALLE line per row of
    ''' dtDetalle, all under the same new CODOPERACION and in one transaction. For a table with 3
    ''' rows the result is 1 header and 3 lines, or nothing at all if any statement fails.
    ''' </summary>
    Public Function Insertar(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable, ByVal FechaAdelanto As String) As Boolean

        Dim codigo As Long

        ser.Abrir(sqlc)
        ' The name passed here is the one Rollback uses below; cmd must be bound to this
        ' transaction, because SQL Server rejects a command on a connection with a pending local
        ' transaction unless the command carries it.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            cmd.Parameters.Clear()
            ' The next code is the current maximum plus one: an empty table gives ISNULL(NULL,0)+1
            ' = 1, a maximum of 41 gives 42. UPDLOCK with HOLDLOCK keeps the lock until commit, so
            ' a second concurrent batch waits instead of reading the same maximum.
            cmd.CommandText = "SELECT ISNULL(MAX(CODOPERACION), 0) + 1 FROM ADELANTOS WITH (UPDLOCK, HOLDLOCK)"
            codigo = Convert.ToInt64(cmd.ExecuteScalar())

            sql = ""
            ' Numeric values (codigo, codUsuario, codEmpresa) are Long and are written into the
            ' text; text values go in as parameters, and a Nothing month, year or date is sent as
            ' an empty string.
            sql = "INSERT INTO ADELANTOS(CODOPERACION,MES,ANHO, FECGRA, CODUSUARIO, CODEMPRESA,  FECHAADELANTO) " & _
                  " VALUES ( " & codigo & ", @mes, @anho, GETDATE(), " & codUsuario & ", " & codEmpresa & ", @FechaAdelanto )"

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@mes", If(mes, ""))
            cmd.Parameters.AddWithValue("@anho", If(anho, ""))
            cmd.Parameters.AddWithValue("@FechaAdelanto", If(FechaAdelanto, ""))

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim LineaID As Integer

            Dim agecod As String
            Dim cedula As String
            Dim interb As String
            Dim zona As String
            Dim deszona As String
            Dim agente As String
            Dim adelanto As String
            Dim fechaAdelantoDetalle As String


            ' Every row must carry the columns agecod, cedula, interb, zona, deszona, agente,
            ' adelanto, fechaAdelanto and LIN; a missing column or a DBNull assigned to a String
            ' throws, which rolls back the whole batch including the header.
            For x = 0 To dtDetalle.Rows.Count - 1
                agecod = dtDetalle.Rows(x)("agecod")
                cedula = dtDetalle.Rows(x)("cedula")
                interb = dtDetalle.Rows(x)("interb")
                zona = dtDetalle.Rows(x)("zona")
                deszona = dtDetalle.Rows(x)("deszona")
                agente = dtDetalle.Rows(x)("agente")
                adelanto = dtDetalle.Rows(x)("adelanto")
                fechaAdelantoDetalle = dtDetalle.Rows(x)("fechaAdelanto")
                sql = ""
                ' New lines start with ACTIVO = 1, ESTADO, ESTADOMINI and ESTADOGIROS = 0 and
                ' CODSECUENCIA = 0; LINEANUMERO comes from the row's LIN column, and MES and ANHO
                ' come from the method arguments, not from the row.
                sql = " INSERT INTO ADELANTOSDETALLE(CODOPERACION, " & _
                        " AGECOD , " & _
                        " CEDULA , " & _
                        " INTERB , " & _
                        " NROZONA , " & _
                        " DESZONA , " & _
                        " AGENTE , " & _
                        " ADELANTO , " & _
                        " ANHO , " & _
                        " MES , " & _
                        " ACTIVO , " & _
                        " ESTADO , " & _
                        " ESTADOMINI , " & _
                        " ESTADOGIROS, " & _
                        " FECHAADELANTO, " & _
                        " CODUSUARIO," & _
                        " CODSECUENCIA," & _
                        " LINEANUMERO) " & _
                        " VALUES(" & codigo & ", @agecod, " & _
                        "@cedula, " & _
                        "@interb, " & _
                        "@zona, " & _
                        "@deszona, " & _
                        "@agente, " & _
                        "@adelanto, " & _
                        "@anho, " & _
                        "@mes, " & _
                        "1, 0, 0, 0, " & _
                        " @fechaAdelanto , " & _
                        "" & codUsuario & ", 0, @lin )"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@agecod", agecod)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@zona", zona)
                cmd.Parameters.AddWithValue("@deszona", deszona)
                cmd.Parameters.AddWithValue("@agente", agente)
                ' The amount text is passed unchanged to ValorNumerico, so it must already use a
                ' period as decimal mark and no thousands separator; "1500.50" gives 1500.5, while
                ' "1.500,50" throws and rolls back the batch.
                cmd.Parameters.AddWithValue("@adelanto", ValorNumerico(adelanto))
                cmd.Parameters.AddWithValue("@anho", If(anho, ""))
                cmd.Parameters.AddWithValue("@mes", If(mes, ""))
                cmd.Parameters.AddWithValue("@fechaAdelanto", fechaAdelantoDetalle)
                cmd.Parameters.AddWithValue("@lin", dtDetalle.Rows(x)("LIN"))

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next
            ' Commit is reached only after every line was inserted; an empty dtDetalle still
            ' commits a header with no lines.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch ex2 As Exception
                ' If Rollback itself throws, the second error is shown only while the transaction
                ' is still attached to a connection; the method returns False either way.
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every exit path, including the Return statements, so parameters never leak
            ' into the next call and the connection is always handed back to ser.Cerrar.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Writes back only the rows of dtDetalle whose ModificoUsuario column is "SI", updating the
    ''' amount, document fields and the three status flags in one transaction. Rows are matched by
    ''' codOperacion, AGECOD, FECHAADELANTO and CODSECUENCIA = 0.
    ''' </summary>
    Public Function ModificarSoloMarcados(ByVal codOperacion As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim strParts1 As String = "0"
        Dim strParts2 As String = "0"
        Dim strParts3 As String = "0"
        Dim strParts4 As String = "0"
        Dim strParts5 As String = "0"

        Dim agecod As String = "0"
        Dim cedula As String = "0"
        Dim interb As String = "0"
        Dim zona As String = "0"
        Dim deszona As String = "0"
        Dim agente As String = "0"
        Dim adelanto As String = "0"
        Dim fechaAdelanto As String = "0"

        ' Keeps the LIN of the row being processed so the error messages can show which line
        ' failed; it stays 0 if the failure happens before the first marked row.
        Dim LineaID As Long

        Try

            Dim Evento As String
            Dim Activo As String
            Dim Conciliar As Integer
            Dim giros As Integer
            Dim Minicarga As Integer

            '---------------------------
            For x = 0 To dtDetalle.Rows.Count - 1
                ' Rows without the "SI" mark are skipped entirely, so an unchanged grid row costs
                ' no database round trip.
                If dtDetalle.Rows(x)("ModificoUsuario") = "SI" Then
                    agecod = dtDetalle.Rows(x)("agecod")
                    cedula = dtDetalle.Rows(x)("cedula")
                    interb = dtDetalle.Rows(x)("interb")
                    zona = dtDetalle.Rows(x)("zona")
                    deszona = dtDetalle.Rows(x)("deszona")
                    adelanto = dtDetalle.Rows(x)("adelanto")

                    ' The grid shows amounts with a period for thousands and a comma for decimals;
                    ' removing periods and then turning the comma into a period makes "1.234,56"
                    ' become "1234.56", which ValorNumerico reads as 1234.56.
                    adelanto = adelanto.Replace(".", "")
                    adelanto = adelanto.Replace(",", ".")

                    ' Month and year are taken from each row, replacing the arguments; since they
                    ' are ByVal, the caller's values do not change.
                    anho = dtDetalle.Rows(x)("anho")
                    mes = dtDetalle.Rows(x)("mes")
                    Activo = dtDetalle.Rows(x)("activo")
                    fechaAdelanto = dtDetalle.Rows(x)("fechaAdelanto")

                    ' Each checkbox column becomes 1 or 0: CONCILIAR feeds ESTADO, giros feeds
                    ' ESTADOGIROS and minicarga feeds ESTADOMINI.
                    If (dtDetalle.Rows(x)("CONCILIAR") = True) Then
                        Conciliar = 1
                    Else
                        Conciliar = 0
                    End If

                    If (dtDetalle.Rows(x)("giros") = True) Then
                        giros = 1
                    Else
                        giros = 0
                    End If


                    If (dtDetalle.Rows(x)("minicarga") = True) Then
                        Minicarga = 1
                    Else
                        Minicarga = 0
                    End If

                    '---------------------------

                    sql = ""
                    ' The flags and codUsuario are integers written into the text; the amount,
                    ' document fields and match keys go in as parameters.
                    sql = " UPDATE ADELANTOSDETALLE SET " & _
                          " ADELANTO = @adelanto, " & _
                          " ESTADO = " & Conciliar & ", " & _
                          " CODUSUARIO = " & codUsuario & ", " & _
                          " CEDULA = @cedula, " & _
                          " INTERB = @interb, " & _
                          " ESTADOGIROS = " & giros & ", " & _
                          " ESTADOMINI = " & Minicarga & " " & _
                          " WHERE CODOPERACION = @codOperacion  " & _
                          " AND CODSECUENCIA = 0 AND AGECOD = @agecod AND FECHAADELANTO = @fechaAdelanto "

                    LineaID = dtDetalle.Rows(x)("LIN")

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@adelanto", ValorNumerico(adelanto))
                    cmd.Parameters.AddWithValue("@cedula", cedula)
                    cmd.Parameters.AddWithValue("@interb", interb)
                    cmd.Parameters.AddWithValue("@codOperacion", codOperacion)
                    cmd.Parameters.AddWithValue("@agecod", agecod)
                    cmd.Parameters.AddWithValue("@fechaAdelanto", fechaAdelanto)

                    cmd.CommandText = sql
                    ' A row that matches nothing updates zero rows without an error, so the batch
                    ' still commits and returns True.
                    cmd.ExecuteNonQuery()

                End If
            Next

            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Shows the failing LIN before and after the rollback attempt, then returns False with
            ' every earlier update of this call undone.
            MsgBox(LineaID.ToString)
            MsgBox(ex.ToString & LineaID.ToString)
            Try
                myTrans.Rollback("ModificarImportarDatos")
                MsgBox(ex.ToString & LineaID.ToString)

            Catch exx As Exception

                If Not myTrans.Connection Is Nothing Then
                    MsgBox(exx.ToString & LineaID.ToString)
                    Return False
                End If

            End Try
            Return False

        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Removes a batch: first all its lines, then its header, both in one transaction so they are
    ''' deleted together or not at all. Unlike the other write methods, a failure here shows no
    ''' message and only returns False.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As String, ByVal detalle As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.Parameters.Clear()
            ' Added once and used by both DELETE statements, since the parameter list is not
            ' cleared between them.
            cmd.Parameters.AddWithValue("@codigo", codigo)

            sql = ""
            ' Lines go first so the header is never removed while lines for its code still exist.
            sql = "DELETE FROM ADELANTOSDETALLE WHERE CODOPERACION = @codigo "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ADELANTOS WHERE CODOPERACION = @codigo "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                ' A failed delete undoes both statements; the caller only sees the False result.
                myTrans.Rollback("EliminarImportarDatos")
            Catch exx As Exception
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
    ''' The query has no WHERE clause, so the result lists every CODOPERACION in ADELANTOS whatever
    ''' the argument is.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()
        sql = ""
        sql = "SELECT CODOPERACION AS CODOPERACION FROM ADELANTOS "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' The empty Catch hides any database error, so an error and a table without batches
            ' both come back as an empty dtCodigo.
            da.Fill(dtCodigo)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try


        Return dtCodigo

    End Function

    ''' <summary>
    ''' Returns the AGECOD of every line for the given month, year and advance date; the agecod
    ''' argument is not part of the filter, so the caller has to look for its agent in the returned
    ''' rows.
    ''' </summary>
    Public Function DsVerificaAdelanto(ByVal mes As String, ByVal ano As String, ByVal fechaAdelanto As String, ByVal agecod As String) As DataTable
        dtverifica.Rows.Clear()

        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()
        sql = ""
        ' All three filters are parameters, with Nothing sent as an empty string.
        sql = " SELECT AGECOD FROM ADELANTOSDETALLE " & _
              " WHERE  MES = @mes AND ANHO = @ano AND FECHAADELANTO = @fechaAdelanto "

        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@mes", If(mes, ""))
        cmd.Parameters.AddWithValue("@ano", If(ano, ""))
        cmd.Parameters.AddWithValue("@fechaAdelanto", If(fechaAdelanto, ""))

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Errors are swallowed, so a failed query also returns an empty table.
            da.Fill(dtverifica)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try


        Return dtverifica

    End Function

    ''' <summary>
    ''' Reads the header of one batch into the shared dtCarga: year, month and the advance date as
    ''' text in dd/mm/yyyy form (CONVERT style 103).
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtCarga.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = " SELECT  ANHO, MES, CONVERT(VARCHAR(10),FECHAADELANTO,103) as fechaAdelanto   " & _
        " FROM ADELANTOS I " & _
        " WHERE I.CODOPERACION = " & codigo & ""


        Try
            cmd.Connection = sqlc
            ' The timeout is set on the shared command and is not reset, so every later query on
            ' this instance inherits it.
            cmd.CommandTimeout = 300000
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCarga)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCarga
    End Function

    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        ' The table is created only once; after InsertarSubPlanilla or InsertarSubDetalle it is
        ' the table those callers passed in, and it is cleared here.
        If dt Is Nothing Then dt = New DataTable("DETALLE")
        dt.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' Reads from IMPORTARDATOSDETALLE joined to IMPORTARDATOS, not from the advance tables;
        ' dates come back as dd/mm/yyyy text, the movement type is trimmed, and missing credit or
        ' debit amounts come back as 0.
        sql = " SELECT CONVERT(VARCHAR(10),ID.FECHA_MOV,103) AS FECHA_MOV ," & _
              " RTRIM(ID.TIPO_MOV) AS TIPO_MOV,  ID.COMPROBANTENRO AS COMPROBANTE," & _
              "ISNULL(ID.IMPORTEC,0) AS IMPORTEC ,ISNULL(ID.IMPORTED,0) AS IMPORTED " & _
              " FROM IMPORTARDATOSDETALLE ID" & _
              " INNER JOIN IMPORTARDATOS I ON I.CODOPERACION = ID.CODOPERACION " & _
              " WHERE ID.CODOPERACION = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    '-------------------ESTA FUNCION SOLO SE CREADA PARA BUSCAR DUPLICADOS EN LA BASE QUE SE HALLAN INGRESADO HASTA AHORA POR PLANILLA --------------------
    Public Function DsRecorrerDetalleDuplicados(ByVal codigo As Long) As DataTable
        ' Returns the lines of one import operation whose comprobantenro appears more than once in
        ' that operation. For voucher numbers 10, 10 and 11 the subquery counts 2, 2 and 1, so
        ' both rows with 10 are returned and the row with 11 is not, sorted by voucher number.
        dtaux.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = " SELECT * FROM IMPORTARDATOSDETALLE af " & _
              " WHERE (SELECT COUNT(a.comprobantenro) FROM importardatosdetalle a " & _
              " where af.comprobantenro=a.comprobantenro and af.codoperacion=a.codoperacion ) > 1 " & _
              " AND af.codoperacion = " & codigo & "  order by comprobantenro "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtaux)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtaux
    End Function

    Public Function DsRecorrerConsulta(ByVal condicion As String, ByVal codEmpresa As Long) As DataTable

        ' Runs whatever statement the sql field holds from the previous call into dtConsulta;
        ' neither argument enters the query, and since the connection is not opened here, Fill
        ' opens and closes it on its own when it is closed.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtConsulta)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtConsulta
    End Function


    ''' <summary>
    ''' Reads one worksheet of an .xlsx workbook through the ACE OLE DB provider and returns it as a
    ''' DataTable. The whole sheet is read; the Rango argument does not enter the query.
    ''' </summary>
    Public Function Importar(ByVal Libro As String, ByVal Hoja As String, ByVal Rango As String) As DataTable
        ' HDR=YES makes the first sheet row supply the column names, so later code can read cells
        ' by header, for example Rows(x)("agecod").
        Dim text As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Libro & ";Extended Properties=""Excel 12.0 Xml;HDR=YES;"""

        Dim xls As New System.Data.OleDb.OleDbConnection(text)

        Try
            ' A missing file shows a message and exits without a Return, so the function gives
            ' back Nothing, not an empty table; callers must check for Nothing.
            If Not System.IO.File.Exists(Libro) Then
                MsgBox("No se encontró el Libro: " & Libro, MsgBoxStyle.Critical, "Ruta no válida")
                Exit Function
            End If
        Catch ex As Exception
        End Try

        ' The sheet name is bracketed with a $ suffix, so a Hoja of "Hoja1" gives the query Select
        ' * From [Hoja1$].
        Dim Sq As New System.Data.OleDb.OleDbDataAdapter("Select *  From [" & Hoja & "$]", xls)
        Dim Aux As New DataTable

        Try
            ' Fill opens and closes the OLE DB connection itself; on error a message names the
            ' file path and sheet name as the likely cause, and an empty table is returned.
            Sq.Fill(Aux)

        Catch ex As Exception
            MsgBox("Error.... Verifique el Ubicación del Archivo y el Nombre de la Hoja... " & vbCrLf & "De lo Contrario comuniquese con el Administrador del Sistema..", MsgBoxStyle.Critical, "Ingreso Producto por Planilla")

        End Try
        Return Aux


    End Function

    '-------------- ESTA FUNCION ES PARA RECUPERAR LAS FILAS DE LOS COMPROBANTES INSERTADOS---------------------
    Public Function DsRecorrerFilas(ByVal codigo As String, ByVal fechaAdelanto As String) As DataTable
        ' Returns every line of one batch into the shared dtCarga, with missing status values read
        ' as 0 and ESTADOGIROS exposed under the name ESTADOGIRO. The fechaAdelanto argument is
        ' not part of the filter.
        dtCarga.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' WITH (NOLOCK) reads without waiting on locks, so lines still inside another open
        ' transaction can appear in the result.
        sql = " SELECT CODOPERACION, agecod , cedula , interb , NROZONA , " & _
              "DESZONA, agente , ADELANTO , FECHAADELANTO , anho , mes , activo , " & _
              " isnull(codsecuencia,0) as codsecuencia, " & _
              " LINEANUMERO, ISNULL(ESTADO,0) AS ESTADO, ISNULL(ESTADOMINI,0) AS ESTADOMINI," & _
              " ISNULL(ESTADOGIROS,0) AS ESTADOGIRO " & _
              " FROM ADELANTOSDETALLE CD with (nolock ) " & _
              " WHERE CODOPERACION = @codigo "

        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@codigo", codigo)

        Try
            cmd.Connection = sqlc
            ' Same long timeout as DsRecorrerDescripcion, again left on the shared command for
            ' later calls.
            cmd.CommandTimeout = 300000
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCarga)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCarga
    End Function

    Public Function DsValidarparaEliminar(ByVal codigo As Long) As DataTable
        ' Fills the shared dtCarga with one row per line of the import operation that has
        ' REALIZADO = 1, so any row in the result means at least one line is already done; errors
        ' are swallowed and also produce an empty result.
        dtCarga.Rows.Clear()

        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()
        sql = ""
        sql = "SELECT CODOPERACION AS CODOPERACION FROM IMPORTARDATOSDETALLE " & _
              " WHERE CODOPERACION = " & codigo & " AND REALIZADO = 1 "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCarga)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try


        Return dtCarga
    End Function

    Public Function Desactivar(ByVal codOperacion As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Marks every line of the batch inactive instead of deleting it; a batch with no lines
            ' updates nothing and still returns True. Only codOperacion is used.
            sql = "UPDATE ADELANTOSDETALLE SET ACTIVO = 0 WHERE CODOPERACION = @codOperacion "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codOperacion", codOperacion)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarImportarDatos")
                MsgBox(ex.ToString)
            Catch exx As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(exx.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try


    End Function

    ' ---- ESTA FUNCION SIRVE PARA INSERTAR LOS AGENTES QUE SE GENERARON DE UN RANGO----
    Public Function InsertarSubPlanilla(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codOperacionPadre As Long, ByVal mes As String, ByVal anho As String, ByVal dtdetalle As DataTable, ByVal FECHA1 As String, ByVal FECHA2 As String, ByVal codigo_agente As String) As Boolean

        ' From here on the caller's table is the shared dt field, and the Clear below empties the
        ' caller's own rows before refilling them with the parent batch's lines.
        dt = dtdetalle
        Dim codigo As Long

        ser.Abrir(sqlc)
        ' Creates a new batch that copies every line of codOperacionPadre belonging to
        ' codigo_agente; the header carries the FECHA1 to FECHA2 range, and the new lines are
        ' numbered 1, 2, 3 in the order read.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            cmd.Parameters.Clear()
            ' Same locked max-plus-one code as in Insertar, so two concurrent sub-batches cannot
            ' get the same number.
            cmd.CommandText = "SELECT ISNULL(MAX(CODOPERACION), 0) + 1 FROM ADELANTOS WITH (UPDLOCK, HOLDLOCK)"
            codigo = Convert.ToInt64(cmd.ExecuteScalar())

            sql = ""
            ' Unlike Insertar, this header stores a date range in the two FECHACOMPROBANTES
            ' columns and no FECHAADELANTO.
            sql = "INSERT INTO ADELANTOS(CODOPERACION,MES,ANHO, FECGRA, CODUSUARIO, CODEMPRESA, FECHACOMPROBANTESDESDE, FECHACOMPROBANTESHASTA) " & _
                  " VALUES ( " & codigo & ", @mes, @anho, GETDATE(), " & codUsuario & ", " & codEmpresa & ", @FECHA1, @FECHA2)"

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@mes", If(mes, ""))
            cmd.Parameters.AddWithValue("@anho", If(anho, ""))
            cmd.Parameters.AddWithValue("@FECHA1", If(FECHA1, ""))
            cmd.Parameters.AddWithValue("@FECHA2", If(FECHA2, ""))

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Removing the rows keeps the schema, and Fill adds whatever columns SELECT * returns.
            dt.Rows.Clear()

            da = New SqlClient.SqlDataAdapter()
            sql = ""
            sql = "SELECT * FROM ADELANTOSDETALLE " & _
                  " WHERE CODOPERACION = " & codOperacionPadre & " AND agecod = @codigo_agente "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codigo_agente", If(codigo_agente, ""))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' The adapter runs on cmd, which still carries myTrans; this read is required to be
            ' part of the open transaction on the same connection.
            da.Fill(dt)

            Dim supcod As String
            Dim supervisor As String
            Dim agecod As String
            Dim cedula As String
            Dim interb As String
            Dim NROZONA As String
            Dim agente As String
            Dim nombre As String
            Dim nombres As String
            Dim nombreb As String
            Dim facant As String
            Dim descant As String
            Dim saldoant As String
            Dim comision As String
            Dim factura As String
            Dim descuento As String
            Dim pago As String
            Dim pagoban As String
            Dim pagoche As String
            Dim pagoefe As String
            Dim tcash As String
            Dim deposito As String
            Dim retencion As String
            Dim apagar As String
            Dim arecuperar As String
            Dim nopag As String
            Dim activo As String
            Dim nroremision As String
            Dim ESTADO As Integer

            For x = 0 To dt.Rows.Count - 1
                ' Any DBNull in these columns throws when assigned to a String, which rolls back
                ' the new header too.
                supcod = dt.Rows(x)("supcod")
                supervisor = dt.Rows(x)("supervisor")
                agecod = dt.Rows(x)("agecod")
                cedula = dt.Rows(x)("cedula")
                interb = dt.Rows(x)("interb")
                NROZONA = dt.Rows(x)("NROZONA")
                agente = dt.Rows(x)("agente")

                nombre = dt.Rows(x)("nombre")
                nombres = dt.Rows(x)("nombres")
                nombreb = dt.Rows(x)("nombreb")

                facant = dt.Rows(x)("facant")
                descant = dt.Rows(x)("descant")
                saldoant = dt.Rows(x)("saldoant")

                comision = dt.Rows(x)("comision")
                factura = dt.Rows(x)("factura")
                descuento = dt.Rows(x)("descuento")
                pago = dt.Rows(x)("pago")

                pagoban = dt.Rows(x)("pagoban")
                pagoche = dt.Rows(x)("pagoche")
                pagoefe = dt.Rows(x)("pagoefe")
                tcash = dt.Rows(x)("tcash")

                deposito = dt.Rows(x)("deposito")
                retencion = dt.Rows(x)("retencion")
                apagar = dt.Rows(x)("apagar")
                arecuperar = dt.Rows(x)("arecuperar")

                nopag = dt.Rows(x)("nopag")

                ' Month and year are taken from the parent line, so the copied lines keep the
                ' parent's period even when the header was written with different mes and anho
                ' arguments.
                anho = dt.Rows(x)("anho")
                mes = dt.Rows(x)("mes")
                activo = dt.Rows(x)("activo")
                nroremision = dt.Rows(x)("nroremision")

                ESTADO = 0


                ' REEMPLAZAR EL PUNTO DE LOS MILES Y LA COMA--------------------
                facant = dt.Rows(x)("facant")
                ' Each amount is read again and converted from grid form to invariant form:
                ' "12.345,6" loses the period and gets a period for the comma, giving "12345.6",
                ' which ValorNumerico reads as 12345.6.
                facant = facant.Replace(".", "")
                facant = facant.Replace(",", ".")
                descant = dt.Rows(x)("descant")
                descant = descant.Replace(".", "")
                descant = descant.Replace(",", ".")
                saldoant = dt.Rows(x)("saldoant")
                saldoant = saldoant.Replace(".", "")
                saldoant = saldoant.Replace(",", ".")
                comision = dt.Rows(x)("comision")
                comision = comision.Replace(".", "")
                comision = comision.Replace(",", ".")
                factura = dt.Rows(x)("factura")
                factura = factura.Replace(".", "")
                factura = factura.Replace(",", ".")
                descuento = dt.Rows(x)("descuento")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")
                pago = dt.Rows(x)("pago")
                pago = pago.Replace(".", "")
                pago = pago.Replace(",", ".")
                pagoban = dt.Rows(x)("pagoban")
                pagoban = pagoban.Replace(".", "")
                pagoban = pagoban.Replace(",", ".")
                pagoche = dt.Rows(x)("pagoche")
                pagoche = pagoche.Replace(".", "")
                pagoche = pagoche.Replace(",", ".")
                pagoefe = dt.Rows(x)("pagoefe")
                pagoefe = pagoefe.Replace(".", "")
                pagoefe = pagoefe.Replace(",", ".")
                tcash = dt.Rows(x)("tcash")
                tcash = tcash.Replace(".", "")
                tcash = tcash.Replace(",", ".")
                deposito = dt.Rows(x)("deposito")
                deposito = deposito.Replace(".", "")
                deposito = deposito.Replace(",", ".")
                retencion = dt.Rows(x)("retencion")
                retencion = retencion.Replace(".", "")
                retencion = retencion.Replace(",", ".")
                apagar = dt.Rows(x)("apagar")
                apagar = apagar.Replace(".", "")
                apagar = apagar.Replace(",", ".")
                arecuperar = dt.Rows(x)("arecuperar")
                arecuperar = arecuperar.Replace(".", "")
                arecuperar = arecuperar.Replace(",", ".")
                nopag = dt.Rows(x)("nopag")
                nopag = nopag.Replace(".", "")
                nopag = nopag.Replace(",", ".")
                '--- fin ----------------------------------------------------
                sql = ""
                ' LINEANUMERO is x + 1, so the copies are numbered from 1; estado is always 0 and
                ' codsecuencia 0 for copied lines.
                sql = " INSERT INTO ADELANTOSDETALLE(CODOPERACION, " & _
                "supcod , " & _
                "supervisor, " & _
                "agecod , " & _
                "cedula , " & _
                "interb , " & _
                "NROZONA , " & _
                "agente , " & _
                "nombre , " & _
                "nombres, " & _
                "nombreb , " & _
                "facant , " & _
                "descant , " & _
                "saldoant , " & _
                "comision , " & _
                "factura , " & _
                "descuento , " & _
                "pago , " & _
                "pagoban , " & _
                "pagoche , " & _
                "pagoefe , " & _
                "tcash , " & _
                "deposito , " & _
                "retencion , " & _
                "apagar , " & _
                "arecuperar , " & _
                "nopag , " & _
                "anho , " & _
                "mes , " & _
                "activo , " & _
                "nroremision , " & _
                " LINEANUMERO, " & _
                "estado, " & _
                "codusuario, " & _
                "codsecuencia)  " & _
                    "    VALUES(" & codigo & ", @supcod, @supervisor, @agecod, @cedula, @interb, @NROZONA, @agente, @nombre, @nombres, @nombreb, @facant, @descant, @saldoant, @comision, @factura, @descuento, @pago, @pagoban, @pagoche, @pagoefe, @tcash, @deposito, @retencion, @apagar, @arecuperar, @nopag, @anho, @mes, @activo, @nroremision, " & (x + 1) & ", " & ESTADO & ", " & codUsuario & ", 0)"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@supcod", supcod)
                cmd.Parameters.AddWithValue("@supervisor", supervisor)
                cmd.Parameters.AddWithValue("@agecod", agecod)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@NROZONA", NROZONA)
                cmd.Parameters.AddWithValue("@agente", agente)
                cmd.Parameters.AddWithValue("@nombre", nombre)
                cmd.Parameters.AddWithValue("@nombres", nombres)
                cmd.Parameters.AddWithValue("@nombreb", nombreb)
                cmd.Parameters.AddWithValue("@facant", ValorNumerico(facant))
                cmd.Parameters.AddWithValue("@descant", ValorNumerico(descant))
                cmd.Parameters.AddWithValue("@saldoant", ValorNumerico(saldoant))
                cmd.Parameters.AddWithValue("@comision", ValorNumerico(comision))
                cmd.Parameters.AddWithValue("@factura", ValorNumerico(factura))
                cmd.Parameters.AddWithValue("@descuento", ValorNumerico(descuento))
                cmd.Parameters.AddWithValue("@pago", ValorNumerico(pago))
                cmd.Parameters.AddWithValue("@pagoban", ValorNumerico(pagoban))
                cmd.Parameters.AddWithValue("@pagoche", ValorNumerico(pagoche))
                cmd.Parameters.AddWithValue("@pagoefe", ValorNumerico(pagoefe))
                cmd.Parameters.AddWithValue("@tcash", ValorNumerico(tcash))
                cmd.Parameters.AddWithValue("@deposito", ValorNumerico(deposito))
                cmd.Parameters.AddWithValue("@retencion", ValorNumerico(retencion))
                cmd.Parameters.AddWithValue("@apagar", ValorNumerico(apagar))
                cmd.Parameters.AddWithValue("@arecuperar", ValorNumerico(arecuperar))
                cmd.Parameters.AddWithValue("@nopag", ValorNumerico(nopag))
                cmd.Parameters.AddWithValue("@anho", anho)
                cmd.Parameters.AddWithValue("@mes", mes)
                cmd.Parameters.AddWithValue("@activo", activo)
                cmd.Parameters.AddWithValue("@nroremision", nroremision)

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch exx As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(exx.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try


    End Function

    ' ---- ESTA FUNCION SIRVE PARA INSERTAR EL DETALLE DE LOS AGENTES SELECCIONADOS----
    Public Function InsertarSubDetalle(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codOperacionPadre As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable, ByVal FECHA1 As String, ByVal FECHA2 As String, ByVal codigo_agente As String, ByVal codOperacion As Long) As Boolean


        ' Copies the parent batch's lines for one agent into an existing batch codOperacion,
        ' numbering them after the lines it already has; no header is written, so the date range,
        ' company and month arguments do not reach the database.
        dt = dtDetalle
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            ' Clears the caller's table, now shared as dt, before it is filled with the parent's
            ' lines.
            dt.Rows.Clear()

            da = New SqlClient.SqlDataAdapter()
            sql = ""
            sql = "SELECT * FROM ADELANTOSDETALLE " & _
                  " WHERE CODOPERACION = " & codOperacionPadre & " AND agecod = @codigo_agente "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codigo_agente", If(codigo_agente, ""))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)

            sql = ""
            ' COUNT without GROUP BY always returns exactly one row, so cont is the existing line
            ' count, 0 for an empty batch.
            sql = "SELECT count(codoperacion) as con FROM ADELANTOSDETALLE " & _
                  " WHERE CODOPERACION = " & codOperacion & " "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The reader runs on the same command and transaction; it must be closed before the
            ' next ExecuteNonQuery because a connection allows only one open reader at a time
            ' unless multiple active result sets are enabled.
            dr = cmd.ExecuteReader()

            Dim cont As Integer
            While dr.Read
                cont = dr("CON")
            End While
            dr.Close()
            Dim supcod As String
            Dim supervisor As String
            Dim agecod As String
            Dim cedula As String
            Dim interb As String
            Dim NROZONA As String
            Dim agente As String
            Dim nombre As String
            Dim nombres As String
            Dim nombreb As String
            Dim facant As String
            Dim descant As String
            Dim saldoant As String
            Dim comision As String
            Dim factura As String
            Dim descuento As String
            Dim pago As String
            Dim pagoban As String
            Dim pagoche As String
            Dim pagoefe As String
            Dim tcash As String
            Dim deposito As String
            Dim retencion As String
            Dim apagar As String
            Dim arecuperar As String
            Dim nopag As String
            Dim activo As String
            Dim nroremision As String
            Dim ESTADO As Integer

            For x = 0 To dt.Rows.Count - 1
                supcod = dt.Rows(x)("supcod")
                supervisor = dt.Rows(x)("supervisor")
                agecod = dt.Rows(x)("agecod")
                cedula = dt.Rows(x)("cedula")
                interb = dt.Rows(x)("interb")
                NROZONA = dt.Rows(x)("NROZONA")
                agente = dt.Rows(x)("agente")

                nombre = dt.Rows(x)("nombre")
                nombres = dt.Rows(x)("nombres")
                nombreb = dt.Rows(x)("nombreb")

                facant = dt.Rows(x)("facant")
                descant = dt.Rows(x)("descant")
                saldoant = dt.Rows(x)("saldoant")

                comision = dt.Rows(x)("comision")
                factura = dt.Rows(x)("factura")
                descuento = dt.Rows(x)("descuento")
                pago = dt.Rows(x)("pago")

                pagoban = dt.Rows(x)("pagoban")
                pagoche = dt.Rows(x)("pagoche")
                pagoefe = dt.Rows(x)("pagoefe")
                tcash = dt.Rows(x)("tcash")

                deposito = dt.Rows(x)("deposito")
                retencion = dt.Rows(x)("retencion")
                apagar = dt.Rows(x)("apagar")
                arecuperar = dt.Rows(x)("arecuperar")

                nopag = dt.Rows(x)("nopag")

                anho = dt.Rows(x)("anho")
                mes = dt.Rows(x)("mes")
                activo = dt.Rows(x)("activo")
                nroremision = dt.Rows(x)("nroremision")

                ESTADO = 0


                ' REEMPLAZAR EL PUNTO DE LOS MILES Y LA COMA--------------------
                facant = dt.Rows(x)("facant")
                facant = facant.Replace(".", "")
                facant = facant.Replace(",", ".")
                descant = dt.Rows(x)("descant")
                descant = descant.Replace(".", "")
                descant = descant.Replace(",", ".")
                saldoant = dt.Rows(x)("saldoant")
                saldoant = saldoant.Replace(".", "")
                saldoant = saldoant.Replace(",", ".")
                comision = dt.Rows(x)("comision")
                comision = comision.Replace(".", "")
                comision = comision.Replace(",", ".")
                factura = dt.Rows(x)("factura")
                factura = factura.Replace(".", "")
                factura = factura.Replace(",", ".")
                descuento = dt.Rows(x)("descuento")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")
                pago = dt.Rows(x)("pago")
                pago = pago.Replace(".", "")
                pago = pago.Replace(",", ".")
                pagoban = dt.Rows(x)("pagoban")
                pagoban = pagoban.Replace(".", "")
                pagoban = pagoban.Replace(",", ".")
                pagoche = dt.Rows(x)("pagoche")
                pagoche = pagoche.Replace(".", "")
                pagoche = pagoche.Replace(",", ".")
                pagoefe = dt.Rows(x)("pagoefe")
                pagoefe = pagoefe.Replace(".", "")
                pagoefe = pagoefe.Replace(",", ".")
                tcash = dt.Rows(x)("tcash")
                tcash = tcash.Replace(".", "")
                tcash = tcash.Replace(",", ".")
                deposito = dt.Rows(x)("deposito")
                deposito = deposito.Replace(".", "")
                deposito = deposito.Replace(",", ".")
                retencion = dt.Rows(x)("retencion")
                retencion = retencion.Replace(".", "")
                retencion = retencion.Replace(",", ".")
                apagar = dt.Rows(x)("apagar")
                apagar = apagar.Replace(".", "")
                apagar = apagar.Replace(",", ".")
                arecuperar = dt.Rows(x)("arecuperar")
                arecuperar = arecuperar.Replace(".", "")
                arecuperar = arecuperar.Replace(",", ".")
                nopag = dt.Rows(x)("nopag")
                nopag = nopag.Replace(".", "")
                nopag = nopag.Replace(",", ".")
                '--- fin ----------------------------------------------------

                sql = ""
                ' Numbering continues after the existing lines: with 5 lines present and 2 copied,
                ' the new LINEANUMERO values are 5 + 0 + 1 = 6 and 5 + 1 + 1 = 7.
                sql = " INSERT INTO ADELANTOSDETALLE(CODOPERACION, " & _
                "supcod , " & _
                "supervisor, " & _
                "agecod , " & _
                "cedula , " & _
                "interb , " & _
                "NROZONA , " & _
                "agente , " & _
                "nombre , " & _
                "nombres, " & _
                "nombreb , " & _
                "facant , " & _
                "descant , " & _
                "saldoant , " & _
                "comision , " & _
                "factura , " & _
                "descuento , " & _
                "pago , " & _
                "pagoban , " & _
                "pagoche , " & _
                "pagoefe , " & _
                "tcash , " & _
                "deposito , " & _
                "retencion , " & _
                "apagar , " & _
                "arecuperar , " & _
                "nopag , " & _
                "anho , " & _
                "mes , " & _
                "activo , " & _
                "nroremision , " & _
                " LINEANUMERO, " & _
                "estado, " & _
                "codusuario, " & _
                "codsecuencia)  " & _
                    "    VALUES(" & codOperacion & ", @supcod, @supervisor, @agecod, @cedula, @interb, @NROZONA, @agente, @nombre, @nombres, @nombreb, @facant, @descant, @saldoant, @comision, @factura, @descuento, @pago, @pagoban, @pagoche, @pagoefe, @tcash, @deposito, @retencion, @apagar, @arecuperar, @nopag, @anho, @mes, @activo, @nroremision, " & (cont + x + 1) & ", " & ESTADO & ", " & codUsuario & ", 0)"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@supcod", supcod)
                cmd.Parameters.AddWithValue("@supervisor", supervisor)
                cmd.Parameters.AddWithValue("@agecod", agecod)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@NROZONA", NROZONA)
                cmd.Parameters.AddWithValue("@agente", agente)
                cmd.Parameters.AddWithValue("@nombre", nombre)
                cmd.Parameters.AddWithValue("@nombres", nombres)
                cmd.Parameters.AddWithValue("@nombreb", nombreb)
                cmd.Parameters.AddWithValue("@facant", ValorNumerico(facant))
                cmd.Parameters.AddWithValue("@descant", ValorNumerico(descant))
                cmd.Parameters.AddWithValue("@saldoant", ValorNumerico(saldoant))
                cmd.Parameters.AddWithValue("@comision", ValorNumerico(comision))
                cmd.Parameters.AddWithValue("@factura", ValorNumerico(factura))
                cmd.Parameters.AddWithValue("@descuento", ValorNumerico(descuento))
                cmd.Parameters.AddWithValue("@pago", ValorNumerico(pago))
                cmd.Parameters.AddWithValue("@pagoban", ValorNumerico(pagoban))
                cmd.Parameters.AddWithValue("@pagoche", ValorNumerico(pagoche))
                cmd.Parameters.AddWithValue("@pagoefe", ValorNumerico(pagoefe))
                cmd.Parameters.AddWithValue("@tcash", ValorNumerico(tcash))
                cmd.Parameters.AddWithValue("@deposito", ValorNumerico(deposito))
                cmd.Parameters.AddWithValue("@retencion", ValorNumerico(retencion))
                cmd.Parameters.AddWithValue("@apagar", ValorNumerico(apagar))
                cmd.Parameters.AddWithValue("@arecuperar", ValorNumerico(arecuperar))
                cmd.Parameters.AddWithValue("@nopag", ValorNumerico(nopag))
                cmd.Parameters.AddWithValue("@anho", anho)
                cmd.Parameters.AddWithValue("@mes", mes)
                cmd.Parameters.AddWithValue("@activo", activo)
                cmd.Parameters.AddWithValue("@nroremision", nroremision)

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch exx As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(exx.ToString)
                    Return False

                End If

            End Try
            Return False

        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)

        End Try


    End Function

    ''' <summary>
    ''' Lists payment type and amount for each payment record of purchases by one agent code within
    ''' a date range, limited to purchases that include at least one product of family number 500.
    ''' </summary>
    Public Function DsFormaPago(ByVal codigoAge As String, ByVal FECHA1 As String, ByVal FECHA2 As String) As DataTable
        dtFormaPago.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()
        sql = ""
        ' The agent is matched on the trimmed NUMEROTOL, so trailing spaces in the stored value do
        ' not matter; both date bounds are inclusive.
        sql = " SELECT ISNULL(TP.NUMTIPOPAGO,'') AS NUMTIPOPAGO, ISNULL(CP.IMPORTE, 0) AS IMPORTE " & _
                " FROM COMPRAS CO " & _
                " INNER JOIN COMPRASFORMAPAGO CP ON CP.CODCOMPRA = CO.CODCOMPRA " & _
                " INNER JOIN TIPOPAGO TP ON TP.CODTIPOPAGO = CP.CODTIPOPAGO " & _
                " WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE  " & _
                " INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO   " & _
                " INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA    " & _
                " WHERE FA.NUMFAMILIA = '500')   " & _
                " /*AND CO.CODSECUENCIA IS NULL*/ " & _
                " AND CO.FECHACOMPRA  >= @FECHA1 " & _
                " AND CO.FECHACOMPRA <= @FECHA2 " & _
                " AND RTRIM(CO.NUMEROTOL) = @codigoAge "

        ' Dates are sent as text parameters, so SQL Server converts them to the column type and
        ' the string format must be one the server accepts for that conversion.
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@FECHA1", If(FECHA1, ""))
        cmd.Parameters.AddWithValue("@FECHA2", If(FECHA2, ""))
        cmd.Parameters.AddWithValue("@codigoAge", If(codigoAge, ""))

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtFormaPago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtFormaPago
    End Function

    Public Function InsertarUnoAdelanto(ByVal CODOPERACION As Long, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal FECHA1 As String, ByVal FECHA2 As String, ByVal fechaAdelanto As String, ByVal dtDetalle As DataTable, ByVal agecod As String, ByVal cedula As String, ByVal interb As String, ByVal Zona As String, ByVal desZona As String, ByVal agente As String, ByVal Adelanto As String) As Boolean


        ' Adds one line to an existing batch CODOPERACION in its own transaction, with the same
        ' starting flags as Insertar: ACTIVO = 1, the three status columns 0 and CODSECUENCIA 0.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            Dim x As Integer
            ' The line number is the caller's row count plus one, so dtDetalle must hold the
            ' batch's current lines: with 4 rows the new line gets LINEANUMERO 5.
            x = dtDetalle.Rows.Count + 1
            Estado = 0

            sql = ""
            sql = " INSERT INTO ADELANTOSDETALLE(CODOPERACION, " & _
                    " AGECOD , " & _
                    " CEDULA , " & _
                    " INTERB , " & _
                    " NROZONA , " & _
                    " DESZONA , " & _
                    " AGENTE , " & _
                    " ADELANTO , " & _
                    " ANHO , " & _
                    " MES , " & _
                    " ACTIVO , " & _
                    " ESTADO , " & _
                    " ESTADOMINI , " & _
                    " ESTADOGIROS, " & _
                    " FECHAADELANTO, " & _
                    " CODUSUARIO," & _
                    " CODSECUENCIA," & _
                    " LINEANUMERO) " & _
                    " VALUES(" & CODOPERACION & ", @agecod, @cedula, @interb, @Zona, @desZona, @agente, @Adelanto, @anho, @mes, 1, 0, 0, 0,  @fechaAdelanto , " & codUsuario & ", 0, " & x & " )"

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@agecod", If(agecod, ""))
            cmd.Parameters.AddWithValue("@cedula", If(cedula, ""))
            cmd.Parameters.AddWithValue("@interb", If(interb, ""))
            cmd.Parameters.AddWithValue("@Zona", If(Zona, ""))
            cmd.Parameters.AddWithValue("@desZona", If(desZona, ""))
            cmd.Parameters.AddWithValue("@agente", If(agente, ""))
            ' The amount text must already be in invariant form; a value such as "1.500,50" throws
            ' here and the insert is rolled back.
            cmd.Parameters.AddWithValue("@Adelanto", ValorNumerico(Adelanto))
            cmd.Parameters.AddWithValue("@anho", If(anho, ""))
            cmd.Parameters.AddWithValue("@mes", If(mes, ""))
            cmd.Parameters.AddWithValue("@fechaAdelanto", If(fechaAdelanto, ""))

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch exx As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(exx.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function


    Public Function VerificarSaldoCliente(ByVal codproveedor As String, ByVal adelanto As String, ByVal codEmpresa As Long) As Boolean
        ' Credit check for an advance: returns False when the client's open balance plus the
        ' advance exceeds a positive credit limit, and True otherwise.
        dtSaldoCliente.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter()
        sql = ""
        ' Adds the outstanding installment balance of every sale of the client tied to
        ' codproveedor within the company; currency code 1 counts as is, any other is multiplied
        ' by COTIZACION1. SUM with no matching rows still returns one row, holding NULL.
        sql = " SELECT SUM(CASE V.CODMONEDA  WHEN 1 THEN FC.SALDOCUOTA  ELSE FC.SALDOCUOTA * V.COTIZACION1 END) AS SALDOFACTURA " & _
        " FROM FACTURACOBRAR FC, VENTAS V, CLIENTES C WHERE FC.CODVENTA = V.CODVENTA AND C.CODCLIENTE = V.CODCLIENTE " & _
        " AND C.CODEMPRESA =   " & codEmpresa & " AND C.CODPROVEEDOR =  @codproveedor"

        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@codproveedor", If(codproveedor, ""))

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtSaldoCliente)

            Dim saldofactura As Double = 0
            Dim codcliente As String
            Dim limcredito As Double
            ' A NULL sum leaves saldofactura at 0, so a client with no open invoices starts from a
            ' zero balance.
            For fila As Integer = 0 To dtSaldoCliente.Rows.Count - 1
                If Not IsDBNull(dtSaldoCliente.Rows(fila)("SALDOFACTURA")) Then saldofactura = dtSaldoCliente.Rows(fila)("SALDOFACTURA")
            Next

            ' The client code is found through codproveedor, and its credit limit is read for that
            ' code and converted to Double.
            codcliente = funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "CODPROVEEDOR", codproveedor, codEmpresa)
            limcredito = Convert.ToDouble(funcion.TraeImporte("LIMCREDITO", "CLIENTES", "CODCLIENTE", codcliente, codEmpresa))

            ' Adding a String to a Double converts the text with the current culture, unlike
            ' ValorNumerico, so "300" adds 300 but the accepted decimal mark depends on the
            ' machine's settings.
            saldofactura = saldofactura + adelanto

            ' A limit of 0 or less means no limit, so the advance is accepted. With balance 800,
            ' advance 300 and limit 1000, 1100 > 1000 gives False; with limit 1200 it gives True.
            ' Any exception also gives False, so a database error looks the same as an exceeded
            ' limit.
            If limcredito > 0 Then
                If saldofactura > limcredito Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Parses with NumberStyles.Float in the invariant culture: surrounding spaces, a leading sign,
    ''' a period as decimal mark and an exponent are accepted, so "1234.5" gives 1234.5 and "1e3"
    ''' gives 1000, while "1,234.5" or an empty string throw FormatException and Nothing throws
    ''' ArgumentNullException; inside the write methods that exception rolls the transaction back.
    ''' </summary>
    Private Function ValorNumerico(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
