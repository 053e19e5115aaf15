' Reads and writes screening records in SQL Server: a TAMIZAJE header with its TAMIZAJEDETALLE
' patient rows, plus queries on APOYOSOCIAL and on product and price tables. Read methods refill
' class-level DataTables and return them. Write methods open sqlc through ser and run their SQL
' inside a named ReadCommitted transaction on the shared cmd. Insert, modify and delete also log
' an audit entry through auditoria on that same cmd before committing. All methods share one
' connection, command, adapter and set of tables, so a table returned earlier is cleared and
' refilled by the next call of the same method on the instance. Insertar and Modificar rebuild the
' detail rows from the caller's DataTable, numbering CODCLIENTETAMIZAJE upward from the current
' maximum.
Imports System.Data.SqlClient


Public Class Tamizaje

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every method except Producto_Precio and Productos_Datos passes sqlc to ser to open it and
    ''' close it. Those two take a connection from the parameterless Abrir instead.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim sqlc1 As SqlConnection
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    ''' <summary>
    ''' Set anew by each write method. Its Commit or Rollback ends the unit of work begun on sqlc in
    ''' that same call.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' The result tables are created once and kept for the instance's lifetime. Each read clears
    ''' only their rows, so columns from the first fill remain and the same object is handed back
    ''' every time.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable("RESULTADO")
    Dim dtdetalle As New DataTable("DETALLE")

    ''' <summary>
    ''' The command and connections are built once here and reused by every method. The connections
    ''' are opened only through ser.
    ''' </summary>
    Public Sub New()
        'Creando los objetos de comandos
        cmd = New SqlCommand
        cmd1 = New SqlCommand
        sqlc = New System.Data.SqlClient.SqlConnection()
        sqlc1 = New System.Data.SqlClient.SqlConnection()
    End Sub

    ''' <summary>
    ''' Returns every CODTAMIZAJE of one company. Errors are swallowed, so a failed query gives back
    ''' a table with no rows unless Fill had already added some.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        'limpiando antes de comenzar
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODTAMIZAJE FROM TAMIZAJE WHERE CODEMPRESA = " & Codigo_Empresa
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the header row of one screening with display texts joined in. The inner joins on
    ''' technician, user, city and branch mean a header that lacks any of these comes back with no
    ''' rows. Doctor and cost centre are optional through left joins and arrive as 0 or '' when
    ''' absent. FECHA is text in style 103, day/month/year.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        'limpiando antes de comenzar
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT A.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,  
 RTRIM(S.DESSUCURSAL) AS DESSUCURSAL,  
 A.CODTAMIZAJE, A.CODTECNICO, RTRIM(C.DESMEDICO) AS DESTECNICO,  
 RTRIM(C.NUMMEDICO) AS NUMTECNICO, 
 ISNULL(M.CODMEDICO, 0) AS CODMEDICO, RTRIM(ISNULL(M.NUMMEDICO, '')) AS NUMMEDICO, 
 RTRIM(ISNULL(M.DESMEDICO, '')) AS DESMEDICO,  
 CONVERT(VARCHAR(10), A.FECHATAMIZAJE, 103) AS FECHA ,  
 A.NUMTAMIZAJE, U.DESUSUARIO,  
 A.CODCIUDAD, P.NUMCIUDAD, P.DESCIUDAD,  
 ISNULL(A.CODCENTRO, 0) AS CODCENTRO, ISNULL(CC.NUMCENTRO, '') AS NUMCENTRO, 
 ISNULL(CC.DESCENTRO, '') AS DESCENTRO, ISNULL(A.BARRIO, '') AS BARRIO  
 FROM TAMIZAJE A  
 INNER JOIN MEDICO C ON C.CODMEDICO = A.CODTECNICO  
 LEFT OUTER JOIN MEDICO M ON M.CODMEDICO = A.CODMEDICO  
 LEFT OUTER JOIN CENTROCOSTO CC ON CC.CODCENTRO = A.CODCENTRO 
 INNER JOIN USUARIO U ON U.CODUSUARIO = A.CODUSUARIO  
 INNER JOIN CIUDAD P ON P.CODCIUDAD = A.CODCIUDAD 
 INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL 
 WHERE A.CODTAMIZAJE =  " & codigo_de_busqueda & " 
 AND A.CODEMPRESA = " & empcodigo & " "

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
    ''' Returns the patient rows of one screening, filtered only by CODTAMIZAJE. The aliases match,
    ''' ignoring case, the column names Insertar and Modificar read from their detalles table, so a
    ''' table returned here can be edited and passed back. Rows whose CODSEXO has no match in SEXO
    ''' are dropped by the inner join.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigoAjuste As Long) As DataTable
        ser.Abrir(sqlc)
        dtdetalle.Rows.Clear()
        sql = ""
        sql = "SELECT AD.CODTAMIZAJE, AD.DESCRIPCIONCLIENTE as DescripcionPaciente, 
 P.CODSEXO, RTRIM(P.NUMSEXO) AS NUMSEXO, 
 AD.NUMCEDULA, ISNULL(CONVERT(VARCHAR, AD.FECHANACIMIENTO, 103), '') AS FECNAC, 
 AD.NUMTELEFONO AS TELEF, 
 isnull(AD.AGUDEZAVISUALOD_SC,0) AS AVODsc, isnull(AD.AGUDEZAVISUALOI_SC, 0) As AVOIsc, 
 isnull(AD.AGUDEZAVISUALOD_PH,0) AS AVODph, isnull(AD.AGUDEZAVISUALOI_PH,0) AS AVOIph, 
 AD.PATOLOGIABASE, AD.NSE, AD.CODCLIENTETAMIZAJE, 
 AD.SOS_CATARATA AS SospCata,  AD.LINEANUMERO 
 FROM TAMIZAJEDETALLE AD 
 INNER JOIN SEXO P ON P.CODSEXO = AD.CODSEXO 
 WHERE AD.CODTAMIZAJE = " & codigoAjuste

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtdetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtdetalle
    End Function

    Public Function Insertar(ByVal CodMedico As Long, ByVal CodTecnico As Long,
                             ByVal CodCiudad As Long, fecha As String, Codigo_Sucursal As Long,
                             ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long,
                             ByVal Barrio As String, ByVal numTamizaje As String, ByVal codCentro As Long,
                             ByVal detalles As DataTable) As Long

        ' Receives the new CODTAMIZAJE from the batch below and is the function's return value. It
        ' stays 0 only if the batch returns no row.
        Dim codigoPedidoCompra As Long
        Dim numero As String
        Dim codigoCliente As String
        Dim codClienteTemp As Long
        Dim mensaje As String = ""
        ser.Abrir(sqlc)
        ' The transaction name is repeated in the Rollback call in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTamizaje")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' A doctor code of 0 is written as a SQL null into CODMEDICO. Any other value is pasted
        ' into the statement as its number.
        If CodMedico = 0 Then
            mensaje = "null"
        Else
            mensaje = CodMedico
        End If

        Try
            sql = ""
            ' The batch takes the next CODTAMIZAJE as one above the highest in the whole table, or
            ' 1 when it is empty. It then walks NUMTAMIZAJE upward from the requested number until
            ' no header uses it. Example: a request for 15 where headers with 15 and 16 exist
            ' stores 17, and NUMERO returns 17. @NUMTAMIZAJE arrives as text. An empty string
            ' converts to 0, and non-numeric text raises an error that rolls the whole insert
            ' back.
            sql = "DECLARE @EXISTE INTEGER, 
@CONDICION INTEGER, 
@NUMEROCOMPROBANTE INTEGER, 
@NUMORDEN INTEGER, 
@CODIGO AS NUMERIC(18) 
SET @CODIGO = (SELECT ISNULL(MAX(CODTAMIZAJE), 0) + 1 FROM TAMIZAJE) 
SET @CONDICION = 10 
SET @NUMORDEN = @NUMTAMIZAJE 
WHILE @CONDICION = 10 
	BEGIN 
		SELECT @EXISTE=ISNULL(MAX(CODTAMIZAJE),0) FROM TAMIZAJE 
       WHERE NUMTAMIZAJE = @NUMORDEN 
		IF @EXISTE = 0 
			BEGIN 
				SET @NUMEROCOMPROBANTE = @NUMORDEN 
				SET @CONDICION=20 
			END 
		ELSE 
			BEGIN 
				SET @NUMORDEN=@NUMORDEN + 1 
			END 
		END 
 INSERT INTO TAMIZAJE (CODTAMIZAJE, NUMTAMIZAJE, CODMEDICO, CODTECNICO, 
 CODCIUDAD, BARRIO, FECHATAMIZAJE, FECGRA, CODEMPRESA, CODSUCURSAL, 
 CODUSUARIO, CODCENTRO) VALUES ( @CODIGO, @NUMEROCOMPROBANTE, " & mensaje & ", 
 " & CodTecnico & ", " & CodCiudad & ", @BARRIO, 
 @FECHA, GETDATE(), " & Codigo_Empresa & ", 
 " & Codigo_Sucursal & ", " & Codigo_Usuario & ", " & codCentro & ")
SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMTAMIZAJE", If(numTamizaje, ""))
            cmd.Parameters.AddWithValue("@BARRIO", If(Barrio, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            ' The final SELECT returns one row with the new code and the number actually used. The
            ' reader is closed before cmd runs its next statement on the same connection.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigoPedidoCompra = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If

            ' Detail rows get consecutive CODCLIENTETAMIZAJE values starting one above
            ' funcion.Maximo's result. Example: if it returns 40, three rows get 41, 42 and 43.
            codClienteTemp = funcion.Maximo("CODCLIENTETAMIZAJE", "TAMIZAJEDETALLE") + 1
            sql = ""
            cmd.Parameters.Clear()
            ' Every row adds an INSERT to one batch. Its parameters carry the row index as a
            ' suffix, so row 2 binds @DES2, @SEX2 and so on, and LINEANUMERO is that zero-based
            ' index.
            For i = 0 To detalles.Rows.Count - 1
                ' Looks up the client master code by the row's cédula number in this company. A
                ' result of "0" is written as SQL null in CODCLIENTEMAESTRO.
                codigoCliente = funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", detalles.Rows.Item(i).Item("NumCedula"), Codigo_Empresa)
                If codigoCliente = "0" Then
                    codigoCliente = "null"
                End If

                Dim fecnac As String = ""
                ' OrElse stops before comparing a DBNull with "". A missing or empty birth date
                ' becomes a literal NULL and adds no @FEC parameter for that row.
                If IsDBNull(detalles.Rows.Item(i).Item("FecNac")) OrElse detalles.Rows.Item(i).Item("FecNac") = "" Then
                    fecnac = "NULL"
                Else
                    fecnac = "@FEC" & i
                    cmd.Parameters.AddWithValue("@FEC" & i, detalles.Rows.Item(i).Item("FecNac"))
                End If


                sql = sql & " INSERT INTO TAMIZAJEDETALLE (CODTAMIZAJE, CODCLIENTETAMIZAJE, 
 DESCRIPCIONCLIENTE, CODSEXO, NUMCEDULA, FECHANACIMIENTO, NUMTELEFONO, 
 PATOLOGIABASE, NSE, SOS_CATARATA, LINEANUMERO, CODCLIENTEMAESTRO)
 VALUES (" & codigoPedidoCompra & ", " & codClienteTemp & ", 
 @DES" & i & ", 
 @SEX" & i & ", @CED" & i & ", 
 " & fecnac & ", @TEL" & i & ", 
 @PAT" & i & ", @NSE" & i & ", 
 @SOS" & i & ", " & i & ", " & codigoCliente & " ) "
                cmd.Parameters.AddWithValue("@DES" & i, detalles.Rows.Item(i).Item("DescripcionPaciente").ToString)
                cmd.Parameters.AddWithValue("@SEX" & i, detalles.Rows.Item(i).Item("CodSexo"))
                cmd.Parameters.AddWithValue("@CED" & i, detalles.Rows.Item(i).Item("NumCedula").ToString)
                cmd.Parameters.AddWithValue("@TEL" & i, detalles.Rows.Item(i).Item("Telef").ToString)
                cmd.Parameters.AddWithValue("@PAT" & i, detalles.Rows.Item(i).Item("PatologiaBase").ToString)
                cmd.Parameters.AddWithValue("@NSE" & i, detalles.Rows.Item(i).Item("NSE").ToString)
                cmd.Parameters.AddWithValue("@SOS" & i, detalles.Rows.Item(i).Item("SospCata").ToString)

                codClienteTemp = codClienteTemp + 1
            Next

            ' All detail inserts run in one call inside the transaction. With no detail rows the
            ' command text is empty, which SqlCommand refuses to execute, so the header insert is
            ' rolled back too and 0 is returned.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit gets cmd, which still carries myTrans. The three flags after the row count
            ' are 1, 0, 0 here, 0, 1, 0 in Modificar and 0, 0, 1 in Eliminar. The entry uses the
            ' final number from the batch, not the requested one.
            auditoria.InsertarMovimiento("Tamizaje", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa),
 "Planilla", numero & " ", "", 0, 0,
 fecha, Now.ToShortDateString, "TECNICO " & funcion.Descripcion_Tabla("DESMedico", "MEDICO", "CODMEDICO", CodTecnico, Codigo_Empresa) & "",
 "", detalles.Rows.Count, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            ' Commits only after header, details and audit have all succeeded. A failure in any of
            ' them discards all three.
            myTrans.Commit()
            Return codigoPedidoCompra
        Catch ex As Exception
            ' Callers read 0 as failure. A successful insert never returns 0, because CODTAMIZAJE
            ' starts at 1.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarTamizaje")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Runs after the return value is chosen, on success and on failure alike.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Replaces a screening in place. It deletes all its detail rows, updates the header, then
    ''' reinserts every row of detalles under the same CODTAMIZAJE. Reinserted rows get fresh
    ''' CODCLIENTETAMIZAJE values, and LINEANUMERO restarts at 0. NUMTAMIZAJE is set directly to
    ''' numero, without the free-number search Insertar performs.
    ''' </summary>
    Public Function Modificar(ByVal cod_Tamizaje As Long,
                             ByVal codigo_tecnico As Long,
                             ByVal codigo_usuario As Long,
                             ByVal codigo_empresa As Long,
                             ByVal codigo_sucursal As Long,
                             ByVal numero As String, ByVal fecha As String,
                             ByVal detalles As DataTable, ByVal cod_medico As String,
                             ByVal codcentro As Long, ByVal codCiudad As Long, ByVal barrio As String) As Boolean
        'analizar las condiciones de modificacion ya que en tamizaje solo 
        Dim codigoproducto As String
        Dim mensaje As String = ""

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarAjuste")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            ' Empty text is turned into "0" so the CDbl conversion below can read it.
            If cod_medico = "" Then
                cod_medico = "0"
            End If

            ' Empty text and 0 both become SQL null for CODMEDICO. CDbl runs inside the Try, so text
            ' that is not a number rolls back and returns False.
            If CDbl(cod_medico) = 0 Then
                cod_medico = "null"
            Else
                cod_medico = cod_medico
            End If

            sql = ""
            sql = ""
            ' The old detail rows go first. All changes share the transaction, so a later failure
            ' restores them.
            sql = "DELETE FROM TAMIZAJEDETALLE WHERE CODTAMIZAJE = " & cod_Tamizaje & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            sql = "UPDATE TAMIZAJE SET CODTECNICO = " & codigo_tecnico & ",  CODUSUARIO = " & codigo_usuario & ", 
 CODSUCURSAL = " & codigo_sucursal & ",  BARRIO = @BARRIO, 
 CODMEDICO = " & cod_medico & ", NUMTAMIZAJE = @NUMERO, 
 FECHATAMIZAJE = @FECHA, CODCIUDAD = " & codCiudad & ", 
 FECGRA = GETDATE(), CODCENTRO = " & codcentro & " 
 WHERE CODTAMIZAJE = " & cod_Tamizaje & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@BARRIO", If(barrio, ""))
            cmd.Parameters.AddWithValue("@NUMERO", If(numero, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.ExecuteNonQuery()


            Dim codClienteTemp As Long

            ' The table argument carries a NOLOCK hint, which Insertar's call to Maximo does not.
            codClienteTemp = funcion.Maximo("CODCLIENTETAMIZAJE", "TAMIZAJEDETALLE  WITH (NOLOCK)") + 1

            sql = ""
            cmd.Parameters.Clear()
            ' Builds the same batch as Insertar, keyed to the existing cod_Tamizaje instead of a
            ' new code.
            For i = 0 To detalles.Rows.Count - 1
                codigoproducto = funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", detalles.Rows.Item(i).Item("NumCedula"), codigo_empresa)
                If codigoproducto = "0" Then
                    codigoproducto = "null"
                End If

                Dim fecnac As String
                If IsDBNull(detalles.Rows.Item(i).Item("FecNac")) OrElse detalles.Rows.Item(i).Item("FecNac") = "" Then
                    fecnac = "NULL"
                Else
                    fecnac = "@FEC" & i
                    cmd.Parameters.AddWithValue("@FEC" & i, detalles.Rows.Item(i).Item("FecNac"))
                End If

                sql = sql & " INSERT INTO TAMIZAJEDETALLE (CODTAMIZAJE, CODCLIENTETAMIZAJE, 
 DESCRIPCIONCLIENTE, CODSEXO, NUMCEDULA, FECHANACIMIENTO, NUMTELEFONO, 
 PATOLOGIABASE, NSE, SOS_CATARATA, LINEANUMERO, CODCLIENTEMAESTRO)
 VALUES (" & cod_Tamizaje & ", " & codClienteTemp & ", 
 @DES" & i & ", 
 @SEX" & i & ", @CED" & i & ", 
 " & fecnac & ", @TEL" & i & ", 
 @PAT" & i & ", @NSE" & i & ", 
 @SOS" & i & ", " & i & ", " & codigoproducto & " ) "
                cmd.Parameters.AddWithValue("@DES" & i, detalles.Rows.Item(i).Item("DescripcionPaciente").ToString)
                cmd.Parameters.AddWithValue("@SEX" & i, detalles.Rows.Item(i).Item("CodSexo"))
                cmd.Parameters.AddWithValue("@CED" & i, detalles.Rows.Item(i).Item("NumCedula").ToString)
                cmd.Parameters.AddWithValue("@TEL" & i, detalles.Rows.Item(i).Item("Telef").ToString)
                cmd.Parameters.AddWithValue("@PAT" & i, detalles.Rows.Item(i).Item("PatologiaBase").ToString)
                cmd.Parameters.AddWithValue("@NSE" & i, detalles.Rows.Item(i).Item("NSE").ToString)
                cmd.Parameters.AddWithValue("@SOS" & i, detalles.Rows.Item(i).Item("SospCata").ToString)
                codClienteTemp = codClienteTemp + 1
            Next

            ' With an empty detalles table the command text is empty and execution fails. The
            ' delete and update above are then rolled back and the method returns False.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The modification audit flag is set here. It uses the caller's numero and fecha as
            ' given.
            auditoria.InsertarMovimiento("Tamizaje", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa),
 "Planilla", numero & " ", "", 0, 0,
 fecha, Now.ToShortDateString, "TECNICO " & funcion.Descripcion_Tabla("DESMedico", "MEDICO", "CODMEDICO", codigo_tecnico, codigo_empresa) & "",
 "", detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarAjuste")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Deletes one screening and logs the deletion. detalles is read only for its row count in the
    ''' audit entry, and errors return False without a message.
    ''' </summary>
    Public Function Eliminar(ByVal codTamizaje As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable,
                             ByVal codEmpresa As Long, ByVal codTecnico As Long, ByVal fecha As String,
                             ByVal codMedico As Long, ByVal codigoUsuario As Long, ByVal numero As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAjustes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Detail rows are removed before their header, so no detail row points at a removed
            ' header at any step of the transaction.
            sql = "DELETE FROM TAMIZAJEDETALLE WHERE CODTAMIZAJE = " & codTamizaje & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TAMIZAJE WHERE CODTAMIZAJE = " & codTamizaje & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Tamizaje", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codEmpresa),
 "Planilla", numero & " ", "", 0, 0,
 fecha, Now.ToShortDateString(), "TECNICO " & funcion.Descripcion_Tabla("DESMedico", "MEDICO", "CODMEDICO", codTecnico, codEmpresa) & "",
 "", detalles.Rows.Count, 0, 0, 1, codigoUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarAjustes")
            Catch ex2 As SqlException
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
    ''' Deletes the APOYOSOCIAL rows that match branch, product and client in all companies.
    ''' Matching no rows still commits and returns True.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodSucursal As Long, ByVal codProducto As Long,
                                 ByVal codcliente As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM APOYOSOCIAL WHERE CODSUCURSAL = " & CodSucursal & " AND " &
 "CODPRODUCTO = " & codProducto & " AND CODCLIENTE = " & codcliente
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function CargarDescuento(ByVal codCliente As Long, ByVal codproducto As Long,
                                ByVal canDecimales As Integer, ByVal fecha As String, ByVal empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT AP.CODCLIENTE AS CODCLIENTE, CL.NUMCLIENTE AS NUMCLIENTE, 
 RTRIM(CL.NOMBRE) + ', ' + RTRIM(CL.APELLIDO) AS DESCLIENTE, AP.CODPROVEEDOR AS CODPROVEEDOR, 
 PV.NUMPROVEEDOR AS NUMPROVEEDOR, (RTRIM(PV.APELLIDO) + ', ' + RTRIM(PV.NOMBRE)) AS DESPROVEEDOR, 
 P.CODPRODUCTO AS CODPRODUCTO, P.CODIGOBARRA AS CODIGOBARRA, P.DESPRODUCTO AS DESPRODUCTO, 
 ISNULL(AP.CODVENTA, 0) AS CODVENTA, 
 ISNULL(V.NUMVENTA, '') AS NUMVENTA, AP.CODMONEDA, M.NUMMONEDA, 
 M.DESMONEDA, AP.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, 
 ISNULL((CONVERT(VARCHAR(10),AP.FECHA,103)),'') AS FECHA, AP.MONTO AS MONTO, 
 PR.PRECIOVENTA AS PRECIOVENTA 
 FROM APOYOSOCIAL AP 
 INNER JOIN CLIENTES CL ON CL.CODCLIENTE = AP.CODCLIENTE 
 INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = AP.CODPROVEEDOR 
 INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = AP.CODPRODUCTO 
 LEFT OUTER JOIN VENTAS V ON V.CODVENTA = AP.CODVENTA 
 INNER JOIN MONEDA M ON M.CODMONEDA = AP.CODMONEDA 
 INNER JOIN SUCURSAL S ON S.CODSUCURSAL = AP.CODSUCURSAL 
 LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = AP.CODPRODUCTO WHERE AP.CODCLIENTE = " & codCliente & " AND AP.CODPRODUCTO = " & codproducto &
 " AND AP.FECHA = @FECHA "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    Public Function ExisteDetalleDescuento(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodCliente As Long, ByVal Codigo_Moneda As Long, ByVal CodProveedor As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE turns the count of matching rows into the text 'True' or 'False'. The code
        ' below compares that text rather than a number.
        sql = "select case 
when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & " and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) <= 0  then 'False' 
when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & "  and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) > 0  then 'True' 
end as Existe "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader()
            ' If Read or the column lookup throws, the empty Catch swallows it and the function
            ' ends without a Return, which yields False. An error in ExecuteReader itself reaches
            ' the caller after the connection is closed.
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch
            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the product's price rows for one company and branch as a new DataSet. On error it
    ''' shows a message box and, with no Return reached, yields Nothing.
    ''' </summary>
    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet
        ' Replaces the shared sqlc field with the connection from ser.Abrir(). Later methods on
        ' this instance then open and close that connection object.
        sqlc = New SqlClient.SqlConnection()
        sqlc = ser.Abrir()
        da = New SqlClient.SqlDataAdapter()

        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " &
 "set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " "
        ' The statement selects CODLISTA twice, so when the adapter fills the DataSet the second
        ' column, with ISNULL applied, is named CODLISTA1.
        sql = sql &
 "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, 
ISNULL(PR.CODLISTA,0) AS CODLISTA, 
ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA, PR.CODSUCURSAL FROM PRECIO PR 
WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE 
AND PR.CODSUCURSAL = @SUCU "
        Try
            da = New SqlClient.SqlDataAdapter(sql, sqlc)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Errors reach the caller after the connection is closed. The join with PRECIO yields one row per price
    ''' row of the product, or one row with CODLISTA 0 when it has none. The CAST cuts lookup codes
    ''' and descriptions to 40 characters.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet
        sqlc = New SqlClient.SqlConnection()
        da = New SqlClient.SqlDataAdapter()
        ' Like Producto_Precio, this swaps the shared sqlc field for a new connection from ser.
        sqlc = ser.Abrir()
        sql = ""
        ' The company, branch, list and currency values are placed in T-SQL variables once, and
        ' every subquery reuses them. PRECIOVENTA is the price for that branch, list and currency
        ' whose priority has ORDEN 1, or 0 when there is none. Example: with list 2 and currency 1
        ' and no such price row, the ISNULL returns 0.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) 
" & "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " 
" & "SET @TIPOLI = " & codigo_tipolista & " SET @MONEDAVENTA = " & codigo_moneda & " 
" & "SELECT P.ACTUALIZARSTOCK AS ACTUALIZARSTOCK, P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, 
" & "P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, 
" & "P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , 
" & "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, 
" & "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, 
" & "ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, 
" & "ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, P.PRODUCTOACTIVO, ISNULL(P.COSTOPP,0) AS COSTOPP, 
" & "ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, 
" &
 "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, 
" &
 "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, 
" &
 "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, 
" &
 "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, 
" &
 "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE 
" &
 "AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA 
" &
 "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA 
" & "FROM PRODUCTOS P 
" & "LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO 
" & "LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA 
" & "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa
        sql = sql & ""
        Try
            da = New SqlClient.SqlDataAdapter(sql, sqlc)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
End Class
