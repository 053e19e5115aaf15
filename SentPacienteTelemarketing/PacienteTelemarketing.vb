' Reads and writes telemarketing patient sheets, each a header row in PACIENTETELEMARKETING with
' its lines in PACIENTETELEMARKETINGDETALLE, and also queries APOYOSOCIAL, PRECIO and PRODUCTOS.
' The read methods fill a DataTable or DataSet kept in a field and return it. Insertar, Modificar,
' Eliminar and EliminarTodo open a connection through the BD.ABD helper, run their statements
' inside one named SqlTransaction, and then commit or roll back. The three sheet writers also log
' a movement through SentAuditoria.Auditoria and pass it the same command, which still carries the
' open transaction. Every method reuses the shared connection, command, adapter, reader and SQL
' fields, so calls on one instance must run one at a time.
Option Explicit On

Imports System.Data.SqlClient
Imports BD
Imports SentAuditoria

Imports Funcion

Public Class PacienteTelemarketing
    ''' <summary>
    ''' Used only to turn branch and seller codes into their descriptions for the audit text written
    ''' by the three sheet writers.
    ''' </summary>
    Private funcion As Funcion.Funcion = New Funcion.Funcion()
    Dim auditoria As SentAuditoria.Auditoria = New SentAuditoria.Auditoria
    ''' <summary>
    ''' Opens and closes connections in two ways: Abrir(sqlc) works on the shared field, while the
    ''' parameterless Abrir returns a connection that Producto_Precio and Productos_Datos store into
    ''' sqlc.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Shared by every method, each of which opens it at the start and closes it on the way out.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    Dim sqlc1 As SqlClient.SqlConnection
    ''' <summary>
    ''' Shared command; each method resets its Connection, CommandText and Parameters before use,
    ''' and the writers also set its Transaction.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim cmd1 As SqlClient.SqlCommand
    ''' <summary>
    ''' Holds the transaction of whichever writer is running; every rollback names the same
    ''' savepoint string the matching BeginTransaction used.
    ''' </summary>
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim ds As DataSet
    Dim dt As DataTable
    Dim dtdetalle As DataTable
    ''' <summary>
    ''' The result tables are created once here and reused, so each read method returns the same
    ''' DataTable object on every call, refilled in place.
    ''' </summary>
    Sub New()
        ' Llenar La Tabla Principal
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        'Tabla Principal de resultados
        dt = New DataTable("RESULTADO")
        dtdetalle = New DataTable("DETALLE")
        cmd = New SqlClient.SqlCommand
        cmd1 = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
        sqlc1 = New SqlClient.SqlConnection
    End Sub


    ''' <summary>
    ''' Returns the codes of every telemarketing sheet that belongs to the given company, one row
    ''' per sheet.
    ''' </summary>
    Public Function DsRecorrerCodigo(Codigo_Empresa As Long) As DataTable

        ' Limpiar la tabla principal
        dtCodigo.Rows.Clear()

        ' Abrir la conexión a la base de datos
        ser.Abrir(sqlc)
        ' Crear la consulta SQL
        sql = ""
        ' The company code is a Long, so concatenating it can only add digits to the SQL text.
        sql = "SELECT " _
            & "CODPACIENTETELEMARKETING " _
            & "FROM PACIENTETELEMARKETING " _
            & "WHERE CODEMPRESA = " & Codigo_Empresa

        ' Any error is swallowed, and the caller then receives the table with no rows, or with
        ' whatever rows were loaded before the failure.
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ' In Finally so the connection is closed on success and on error.
            ser.Cerrar(sqlc)
        End Try

        ' The returned object is the dtCodigo field itself, so the next call to this method
        ' empties and refills the table a caller already holds.
        Return dtCodigo

    End Function

    ''' <summary>
    ''' Loads the header of one sheet, chosen by its code and company, together with the branch,
    ''' seller, doctor, cost centre and user descriptions.
    ''' </summary>
    Public Function DsRecorrerDescripcion(codigo_de_busqueda As Long, empcodigo As Long) As DataTable
        ' Limpiar la tabla principal
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        ' Crear la consulta SQL
        sql = ""
        ' Seller, user and branch are inner joins, so a sheet missing any of them gives no row.
        ' Doctor and cost centre are outer joins that default to 0 and '' when absent. Style 103
        ' formats the date as dd/mm/yyyy.
        sql = " SELECT PT.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " _
        & " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " _
        & " PT.CODPACIENTETELEMARKETING, v.CODVENDEDOR, RTRIM(V.DESVENDEDOR) AS VENDEDORTELEMARKETING, " _
        & " RTRIM(V.NUMVENDEDOR) AS NUMVENDEDOR, " _
        & "ISNULL(M.CODMEDICO, 0) AS CODMEDICO, RTRIM(ISNULL(M.NUMMEDICO, '')) AS NUMMEDICO, " _
        & "RTRIM(ISNULL(M.DESMEDICO, '')) AS DESMEDICO, " _
        & " CONVERT(VARCHAR(10), PT.FECHAPACIENTETELEMARKETING, 103) AS FECHAPACIENTETELEMARKETING , " _
        & "PT.NUMPACIENTETELEMARKETING, U.DESUSUARIO, " _
        & " ISNULL(PT.CODCENTRO, 0) AS CODCENTRO, ISNULL(RTRIM(CC.NUMCENTRO), '') AS NUMCENTRO, " _
        & " ISNULL(CC.DESCENTRO, '') AS DESCENTRO " _
        & " FROM PACIENTETELEMARKETING PT " _
        & " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = PT.CODVENDEDOR " _
        & " LEFT OUTER JOIN MEDICO M ON M.CODMEDICO = PT.CODMEDICO " _
        & " LEFT OUTER JOIN CENTROCOSTO CC ON CC.CODCENTRO = PT.CODCENTRO" _
        & " INNER JOIN USUARIO U ON U.CODUSUARIO = PT.CODUSUARIO " _
        & " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PT.CODSUCURSAL" _
        & " WHERE PT.CODPACIENTETELEMARKETING=  " & codigo_de_busqueda & " " _
        & " AND PT.CODEMPRESA = " & empcodigo & " "

        ' As in DsRecorrerCodigo, a failure leaves the table empty and is not reported.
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
    ''' Loads the lines of one sheet; the codigoAjuste argument is matched against the sheet code
    ''' held in PACIENTETELEMARKETINGDETALLE.
    ''' </summary>
    Public Function DsRecorrerDetalle(codigoAjuste As Long) As DataTable
        ' Limpiar la tabla principal
        ser.Abrir(sqlc)

        ' Cleared after the connection opens, but before any query, so a failed query still
        ' returns no stale lines.
        dtdetalle.Rows.Clear()
        sql = ""
        ' One row per line, with each optional link (procedure, study order, study procedure,
        ' interconsultation) outer-joined and defaulted to 0 or ''. The aliases CodCliente,
        ' CodProcedimiento, CodProceEstudio, CodOrdenEstudio and CodInterConsultas are the column
        ' names Insertar and Modificar read, so this table can be passed back as their detalles.
        ' NOMBRE and APELLIDO are joined with no separator.
        sql = " SELECT PTD.CODPACIENTETELEMARKETING,C.CODCLIENTE AS CodCliente," _
        & " LTRIM(RTRIM(NOMBRE)+ + RTRIM(APELLIDO)) as DescripcionPaciente, " _
        & " ISNULL(R.CODPROCEDIMIENTOEXTRAMURO,0) AS CodProcedimiento, " _
        & " ISNULL(R.NUMPROCEDIMIENTOEXTRAMURO,'') AS NumProcedimiento, " _
        & " ISNULL(O.CODORDENESTUDIO,0) AS CodOrdenEstudio," _
        & " ISNULL(RTRIM(O.NUMORDENESTUDIO),'') AS NumOrdenEstudio," _
        & " ISNULL(RTRIM(O.DESORDENESTUDIO),'') AS DesOrdenEstudio," _
        & " ISNULL(EP.CODESTUDIOPROCEDIMIENTO,0) AS codProceEstudio, " _
        & " ISNULL(EP.NUMESTUDIOPROCEDIMIENTO,'') AS NumProceEstudio, " _
        & " ISNULL(RTRIM(DESESTUDIOPROCEDIMIENTO),'') AS DesProceEstudio, " _
        & " ISNULL(RTRIM(DESPROCEDIMIENTOEXTRAMURO ),'') AS DesProcedimiento," _
        & " ISNULL(INTER.CODINTERCONSULTAS,0) AS CodInterConsultas," _
        & " ISNULL(RTRIM(INTER.NUMINTERCONSULTAS),'') AS NumInterConsultas," _
        & " ISNULL(RTRIM(INTER.DESINTERCONSULTAS),'') AS DesInterConsultas," _
        & " ISNULL(CONVERT(VARCHAR,PTD.FECHASERVICIO, 103),'') AS FechaProcedimiento, " _
        & " RTRIM (C.NUMCLIENTE) AS NUMCLIENTE, " _
        & " RTRIM (C.NUMCEDULA) AS NumCedula " _
        & " FROM  PACIENTETELEMARKETINGDETALLE PTD " _
        & " LEFT OUTER JOIN PROCEDIMIENTOEXTRAMURO R ON R.CODPROCEDIMIENTOEXTRAMURO = PTD.CODPROCEDIMIENTOEXTRAMURO " _
        & " LEFT OUTER JOIN ORDENESTUDIO O ON O.CODORDENESTUDIO = PTD.CODORDENESTUDIO " _
        & " LEFT OUTER JOIN ESTUDIOPROCEDIMIENTO EP ON EP.CODESTUDIOPROCEDIMIENTO = PTD.CODESTUDIOPROCEDIMIENTO " _
        & " LEFT OUTER JOIN INTERCONSULTAS INTER  ON INTER.CODINTERCONSULTAS= PTD.CODINTERCONSULTAS" _
        & " INNER JOIN CLIENTES C ON C.CODCLIENTE=PTD.CODCLIENTE " _
        & " WHERE PTD.CODPACIENTETELEMARKETING= " & codigoAjuste

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtdetalle)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtdetalle
    End Function
    ''' <summary>
    ''' Creates a sheet and its lines in one transaction and returns the new sheet code, or 0 on
    ''' failure because Nothing becomes 0 for a Long.
    ''' </summary>
    Function Insertar(CodMedico As Long, CodVendedor As Long, fechatelemarketing As String,
                         Codigo_Sucursal As Long, Codigo_Usuario As Long, Codigo_Empresa As Long,
                         numPacienteTelemarketing As String, codCentro As Long, detalles As DataTable) As Long
        Dim codigoPresupuesto As Long
        Dim numero As String

        ' Spliced into the SQL as text, so a doctor code of 0 must become the literal null just
        ' below.
        Dim campoCodMedico As String = CStr(CodMedico)
        ' Never changes, so every line written by this method has FECHASERVICIO set to NULL.
        Dim campoFechaServicio As Object = "NULL"

        ' Abre conexión con la base de datos
        ser.Abrir(sqlc)

        ' The name given here is the one Rollback uses further down.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPacienteTelemarketing")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If CodMedico = 0 Then
            campoCodMedico = "null"
        End If
        Try
            sql = ""
            ' The next code is MAX(code)+1 across the whole table, and the sheet number starts at
            ' @NUMPACIENTE and moves up until no row uses it. For example, if 100 is asked for and
            ' 100 and 101 exist, the loop stores 102. Both values come back as CODIGO and NUMERO
            ' in one result row.
            sql = "DECLARE @EXISTE INTEGER, 
@CONDICION INTEGER, 
@NUMEROCOMPROBANTE INTEGER, 
@NUMORDEN INTEGER, 
@CODIGO AS NUMERIC(18) 
SET @CODIGO = (SELECT ISNULL(MAX(CODPACIENTETELEMARKETING), 0) + 1 FROM PACIENTETELEMARKETING) 
SET @CONDICION = 10 
SET @NUMORDEN = @NUMPACIENTE 
WHILE @CONDICION = 10 
	BEGIN 
		SELECT @EXISTE=ISNULL(MAX(CODPACIENTETELEMARKETING),0) FROM PACIENTETELEMARKETING 
       WHERE NUMPACIENTETELEMARKETING = @NUMORDEN 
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
 INSERT INTO PACIENTETELEMARKETING (CODPACIENTETELEMARKETING, NUMPACIENTETELEMARKETING, CODMEDICO, CODVENDEDOR, 
 FECHAPACIENTETELEMARKETING, FECGRA, CODEMPRESA, CODSUCURSAL, 
 CODUSUARIO, CODCENTRO) VALUES ( @CODIGO, @NUMEROCOMPROBANTE, " + campoCodMedico + "," & CodVendedor & ", 
 @FECHA, GETDATE(), " & Codigo_Empresa & ", 
 " & Codigo_Sucursal & ", " & Codigo_Usuario & ", " & codCentro & ")
SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The sheet number goes in as a parameter rather than being spliced into the text; a
            ' Nothing date becomes an empty string.
            cmd.Parameters.AddWithValue("@NUMPACIENTE", numPacienteTelemarketing)
            cmd.Parameters.AddWithValue("@FECHA", If(fechatelemarketing, ""))
            ' The reader must be closed before the line inserts run, because the connection cannot
            ' execute another command while it is open.
            dr = cmd.ExecuteReader()
            If (dr.HasRows) Then
                dr.Read()
                ' The new header code, written as a number into each line insert and returned to
                ' the caller.
                codigoPresupuesto = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If

            sql = ""
            ' Removes the header parameters so that only the per-line parameters added in the loop
            ' are sent with the batch.
            cmd.Parameters.Clear()
            Dim i As Integer = 0

            ' Builds a single batch of INSERT statements, one per row of detalles, and runs it
            ' once after the loop.
            For i = 0 To detalles.Rows.Count - 1

                Dim campoproce As String = ""
                Dim campodesProceEstudio As String = ""
                Dim CampoOrden As String = ""
                Dim campoInter As String = ""


                ' Each optional code equal to 0 is written as SQL NULL. Any other value becomes a
                ' parameter whose name carries the row index, so names never collide within the
                ' batch. For example, row 2 with CodProcedimiento 7 adds @PROCE2 = 7, while a 0
                ' there writes NULL.
                If detalles.Rows(i).Item("CodProcedimiento") = "0" Then
                    campoproce = "NULL"

                Else
                    campoproce = "@PROCE" & i
                    cmd.Parameters.AddWithValue(campoproce, detalles.Rows(i).Item("CodProcedimiento"))

                End If

                If detalles.Rows(i).Item("CodProceEstudio") = "0" Then
                    campodesProceEstudio = "NULL"
                Else
                    campodesProceEstudio = "@ESTUDIO" & i
                    cmd.Parameters.AddWithValue(campodesProceEstudio, detalles.Rows(i).Item("CodProceEstudio"))

                End If
                If detalles.Rows(i).Item("CodOrdenEstudio") = "0" Then
                    CampoOrden = "NULL"


                Else
                    CampoOrden = "@ORDEN" & i
                    cmd.Parameters.AddWithValue(CampoOrden, detalles.Rows(i).Item("CodOrdenEstudio"))
                End If

                If detalles.Rows(i).Item("CodInterConsultas") = "0" Then
                    campoInter = "NULL"


                Else
                    campoInter = "@INTER" & i
                    cmd.Parameters.AddWithValue(campoInter, detalles.Rows(i).Item("CodInterConsultas"))
                End If

                ' The client is always bound, with no NULL case, unlike the four optional codes.
                cmd.Parameters.AddWithValue("@CLIENTE" & i, detalles.Rows(i).Item("CodCliente"))

                ' LINEANUMERO is the loop index, so line numbers start at 0 and follow the row
                ' order of detalles.
                sql = sql & " INSERT INTO PACIENTETELEMARKETINGDETALLE (CODPACIENTETELEMARKETING, CODCLIENTE, 
 CODPROCEDIMIENTOEXTRAMURO,FECHASERVICIO, LINEANUMERO,CODESTUDIOPROCEDIMIENTO 
 ,CODORDENESTUDIO,CODINTERCONSULTAS)
 VALUES (" & codigoPresupuesto & ", 
 @CLIENTE" & i & ", 
" & campoproce & ", 
" & campoFechaServicio & " ,
" & i & " ," & campodesProceEstudio & "," & CampoOrden & "," & campoInter & " ) "
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Records the movement with the stored sheet number, branch and seller descriptions
            ' and the line count. Insertar passes 1, 0, 0 in the slots where Modificar passes 0,
            ' 1, 0 and Eliminar 0, 0, 1.
            auditoria.InsertarMovimiento("PacienteTelemarketing",
                                                           funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa),
                                                       "Planilla", numero + " ", "",
                                                       0,
                                                       0,
                                                       fechatelemarketing,
                                                       Now.ToShortDateString,
                                                       "VENDEDORTELEMARKETING" & funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodVendedor, Codigo_Empresa) & "",
                                                       "", detalles.Rows.Count, 1, 0, 0,
                                                       Codigo_Usuario, Codigo_Empresa, cmd)
            ' The commit comes only after the audit call, so a failure anywhere before it undoes
            ' both the sheet and its lines.
            myTrans.Commit()
            Insertar = codigoPresupuesto


        Catch ex As Exception
            ' The error is shown to the user before rolling back. Every path out of this handler
            ' returns Nothing, which is 0 for this Long function.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarPacienteTelemarketing")
            Catch ex1 As SqlClient.SqlException
                MsgBox(ex1.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return Nothing
                End If
            End Try
            Return Nothing
        Finally
            ' Runs on both paths, so the command never keeps parameters into the next call.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        ' Insertar is the function's own return variable, set to the new code just before the
        ' commit.
        Return Insertar
    End Function


    ''' <summary>
    ''' Rewrites a sheet by deleting its lines, updating the header and inserting the new lines,
    ''' then reassigns client promoters. It returns -1 on success and 0 on failure.
    ''' </summary>
    Function Modificar(CodMedico As Long, CodVendedor As Long, fechatelemarketing As String, Codigo_Sucursal As Long, Codigo_Usuario As Long, Codigo_Empresa As Long,
numPacienteTelemarketing As String, codCentro As Long, detalles As DataTable, codigo_tecnico_viejo As Long) As Long
        ' This local hides the method name of the same name and holds the result returned at the
        ' end.
        Dim Insertar As Long
        Dim campoFechaServicio As Object = "NULL"
        Dim campoCodMedico As String = ""

        ' Abre conexión con la base de datos
        ser.Abrir(sqlc)

        ' Opens the transaction under the name that the rollback in the handler below repeats.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarAjuste")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If CodMedico = 0 Then
            campoCodMedico = "null"
        End If
        Try
            sql = ""
            sql = ""
            cmd.Parameters.Clear()
            ' Added once and left on the command through the delete, the update, the line batch
            ' and the client update, until the parameters are cleared after that last statement.
            cmd.Parameters.AddWithValue("@NUMPACIENTE", numPacienteTelemarketing)
            cmd.Parameters.AddWithValue("@FECHA", If(fechatelemarketing, ""))
            ' Deletes the lines whose sheet code equals the numPacienteTelemarketing value bound
            ' to @NUMPACIENTE.
            sql = "DELETE FROM PACIENTETELEMARKETINGDETALLE WHERE CODPACIENTETELEMARKETING = @NUMPACIENTE "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            ' Seller, user, branch and cost centre are spliced in as numbers. The number and the
            ' date are bound, and the same @NUMPACIENTE value also picks the row in the WHERE
            ' clause.
            sql = "UPDATE PACIENTETELEMARKETING SET CODVENDEDOR = " & CodVendedor & ",  CODUSUARIO = " & Codigo_Usuario & ",
 CODSUCURSAL = " & Codigo_Sucursal & ",
 NUMPACIENTETELEMARKETING = @NUMPACIENTE,
 FECHAPACIENTETELEMARKETING = @FECHA,
 FECGRA = GETDATE(), CODCENTRO  = " & codCentro & "
 WHERE CODPACIENTETELEMARKETING = @NUMPACIENTE"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""


            Dim i As Integer = 0
            ' Same per-line NULL-or-parameter logic as Insertar, but each line's sheet code is
            ' taken from @NUMPACIENTE instead of a newly generated code.
            For i = 0 To detalles.Rows.Count - 1
                Dim campoproce As String = ""
                Dim campodesProceEstudio As String = ""
                Dim CampoOrden As String = ""
                Dim campoInter As String = ""


                If detalles.Rows(i).Item("CodProcedimiento") = "0" Then
                    campoproce = "NULL"

                Else
                    campoproce = "@PROCE" & i
                    cmd.Parameters.AddWithValue(campoproce, detalles.Rows(i).Item("CodProcedimiento"))

                End If

                If detalles.Rows(i).Item("CodProceEstudio") = "0" Then
                    campodesProceEstudio = "NULL"
                Else
                    campodesProceEstudio = "@ESTUDIO" & i
                    cmd.Parameters.AddWithValue(campodesProceEstudio, detalles.Rows(i).Item("CodProceEstudio"))

                End If
                If detalles.Rows(i).Item("CodOrdenEstudio") = "0" Then
                    CampoOrden = "NULL"


                Else
                    CampoOrden = "@ORDEN" & i
                    cmd.Parameters.AddWithValue(CampoOrden, detalles.Rows(i).Item("CodOrdenEstudio"))
                End If

                If detalles.Rows(i).Item("CodInterConsultas") = "0" Then
                    campoInter = "NULL"


                Else
                    campoInter = "@INTER" & i
                    cmd.Parameters.AddWithValue(campoInter, detalles.Rows(i).Item("CodInterConsultas"))
                End If

                cmd.Parameters.AddWithValue("@CLIENTE" & i, detalles.Rows(i).Item("CodCliente"))

                sql = sql & " INSERT INTO PACIENTETELEMARKETINGDETALLE (CODPACIENTETELEMARKETING, CODCLIENTE, 
 CODPROCEDIMIENTOEXTRAMURO,FECHASERVICIO, LINEANUMERO, 
 CODESTUDIOPROCEDIMIENTO,CODORDENESTUDIO,CODINTERCONSULTAS)
 VALUES (@NUMPACIENTE, 
 @CLIENTE" & i & ", 
" & campoproce & ", 
" & campoFechaServicio & " 
 ," & i & " ," & campodesProceEstudio & "," & CampoOrden & ", 
" & campoInter & " ) "

            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            ' Sets CODPROMOTOREXTRAMURO to the new seller on every client whose
            ' CODPROMORTELEMARKETING equals codigo_tecnico_viejo, inside the same transaction.
            sql = "update clientes set CODPROMOTOREXTRAMURO=" & CodVendedor & " WHERE CODPROMORTELEMARKETING=" & codigo_tecnico_viejo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit uses the passed-in number rather than a stored one, and its seller text
            ' has a space after the label.
            auditoria.InsertarMovimiento("PACIENTETELEMARKETING",
                                           funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa),
                                       "Planilla", numPacienteTelemarketing + " ", "",
                                       0,
                                       0,
                                       fechatelemarketing,
                                       Now.ToShortDateString,
                                       "VENDEDORTELEMARKETING " & funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodVendedor, Codigo_Empresa) & "",
                                       "", detalles.Rows.Count, 0, 1, 0,
                                      Codigo_Usuario, Codigo_Empresa, cmd)


            ' Commits only after the client update and the audit have both succeeded.
            myTrans.Commit()
            Insertar = -1

        Catch ex As Exception
            ' Shows the error, tries to roll back, and returns 0 whether or not the rollback
            ' itself fails.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarAjuste")
            Catch ex1 As SqlClient.SqlException
                MsgBox(ex1.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Siempre cierra la conexión con la base de datos
            cmd.Parameters.Clear()
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
        Return Insertar
    End Function

    ''' <summary>
    ''' Deletes one sheet and its lines and writes an audit movement. detalles is used only for its
    ''' row count in the audit, and the method returns False on failure without showing any message.
    ''' </summary>
    Public Function Eliminar(ByVal codPacienteTelemarketing As Long, codigoSucursal As Long, detalles As DataTable,
  ByVal codEmpresa As Long, fecha As String, codVendedorTelemarketing As Long,
  ByVal codigoUsuario As Long, ByVal numero As String) As Boolean

        ' Abre conexión con la base de datos
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAjustes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The lines go first, so none are left referring to the sheet code once the header is
            ' removed.
            sql = "DELETE FROM PACIENTETELEMARKETINGDETALLE WHERE CODPACIENTETELEMARKETING= " & codPacienteTelemarketing & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PACIENTETELEMARKETING WHERE CODPACIENTETELEMARKETING = " & codPacienteTelemarketing & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' numero, fecha and the seller are taken from the arguments, since the sheet row is
            ' already gone by this point.
            auditoria.InsertarMovimiento(" PACIENTETELEMARKETING",
                             funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codEmpresa),
                             "Planilla", numero + " ", "",
                             0,
                             0,
                             fecha,
                             Now.ToShortDateString,
                             "VENDEDOR " & funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", codVendedorTelemarketing, codEmpresa) & "",
                             "", detalles.Rows.Count, 0, 0, 1,
                             codigoUsuario, codEmpresa, cmd)

            ' Commits the deletes and the audit together, so a failed audit keeps the sheet.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Any error rolls back and returns False; a failed rollback also ends in False.
                myTrans.Rollback("EliminarAjustes")
            Catch ex1 As SqlClient.SqlException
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
    ''' Deletes every APOYOSOCIAL row for one branch, product and client in its own transaction, and
    ''' returns True on commit or False on any error.
    ''' </summary>
    Function EliminarTodo(ByVal CodSucursal As Long, codProducto As Long, codcliente As Long, codigo_usuario As Long, Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' All three codes are Longs, so concatenating them adds only digits to the SQL text.
            sql = "DELETE FROM APOYOSOCIAL WHERE CODSUCURSAL = " & CodSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODCLIENTE = " & codcliente
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch ex1 As SqlClient.SqlException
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
    ''' Loads the APOYOSOCIAL rows for one client and product on a given date, with client,
    ''' supplier, product, sale, currency and branch descriptions.
    ''' </summary>
    Public Function CargarDescuento(codCliente As Long, codproducto As Long, canDecimales As Integer,
                                    fecha As String, empcodigo As Long) As DataTable
        ' Limpiar la tabla principal
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        ' Crear la consulta SQL
        sql = ""
        ' PRECIO is outer-joined on the product alone, so a product with several price rows
        ' repeats each match once per price row, and one with none shows a NULL PRECIOVENTA.
        ' Client, supplier, product, currency and branch are inner joins and drop rows that lack
        ' them.
        sql = "SELECT AP.CODCLIENTE AS CODCLIENTE, CL.NUMCLIENTE AS NUMCLIENTE, " _
        & "RTRIM(CL.NOMBRE) + ', ' + RTRIM(CL.APELLIDO) AS DESCLIENTE, AP.CODPROVEEDOR AS CODPROVEEDOR, " _
        & "PV.NUMPROVEEDOR AS NUMPROVEEDOR, (RTRIM(PV.APELLIDO) + ', ' + RTRIM(PV.NOMBRE)) AS DESPROVEEDOR, " _
        & "P.CODPRODUCTO AS CODPRODUCTO, P.CODIGOBARRA AS CODIGOBARRA, P.DESPRODUCTO AS DESPRODUCTO, " _
        & "ISNULL(AP.CODVENTA, 0) AS CODVENTA, " _
        & "ISNULL(V.NUMVENTA, '') AS NUMVENTA, AP.CODMONEDA, M.NUMMONEDA, " _
        & "M.DESMONEDA, AP.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, " _
        & "ISNULL((CONVERT(VARCHAR(10),AP.FECHA,103)),'') AS FECHA, AP.MONTO AS MONTO, " _
        & "PR.PRECIOVENTA AS PRECIOVENTA " _
        & "FROM APOYOSOCIAL AP " _
        & "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = AP.CODCLIENTE " _
        & "INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = AP.CODPROVEEDOR " _
        & "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = AP.CODPRODUCTO " _
        & "LEFT OUTER JOIN VENTAS V ON V.CODVENTA = AP.CODVENTA " _
        & "INNER JOIN MONEDA M ON M.CODMONEDA = AP.CODMONEDA " _
        & "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = AP.CODSUCURSAL " _
        & "LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = AP.CODPRODUCTO" _
        & " WHERE AP.CODCLIENTE = " & codCliente & " AND AP.CODPRODUCTO = " & codproducto & " AND AP.FECHA = @FECHA "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The date text is bound as a parameter and compared with AP.FECHA, so it must be in a
            ' form the server can convert; a Nothing date becomes an empty string.
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            ' Unlike the sheet readers, errors here are shown, and the table is still returned.
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Reports whether any APOYOSOCIAL row matches the company, product, branch, client, currency
    ''' and supplier.
    ''' </summary>
    Function ExisteDetalleDescuento(Codigo_Producto As String, Codigo_Sucursal As Long, Codigo_Empresa As Long, CodCliente As Long, Codigo_Moneda As Long, CodProveedor As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE turns the count into the text 'False' when it is zero or less and 'True'
        ' otherwise, and the Existe text is then compared with "True" below.
        sql = "select case 
when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @PRODUCTO and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & " and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) <= 0  then 'False' 
when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @PRODUCTO and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & "  and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) > 0  then 'True' 
end as Existe "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' The product code is the only string argument, so it alone is bound as a parameter.
            cmd.Parameters.AddWithValue("@PRODUCTO", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader()
            Try
                ' The returns happen inside Try, so the inner Finally closes the reader and the
                ' connection first. If reading fails, the error is swallowed and the function ends
                ' without a Return, giving False.
                dr.Read()
                If dr.Item("Existe") = "True" Then

                    Return True
                Else

                    Return False
                End If

            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            cmd.Parameters.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns every PRECIO row for one product in one company and branch, as a new DataSet.
    ''' </summary>
    Public Function Producto_Precio(codigo_de_producto As Long, codigo_empresa As Long, codigo_sucursal As Long) _
                   As DataSet
        Dim sql As String
        sqlc = New SqlConnection
        ' Replaces the shared connection with the open one returned by the helper.
        sqlc = ser.Abrir
        da = New SqlDataAdapter

        sql = ""
        ' The company and branch reach the query through T-SQL variables, while the product code
        ' is spliced directly into the WHERE clause.
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " _
            & "set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " _
            & "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, " _
            & "ISNULL(PR.CODLISTA,0) AS CODLISTA, " _
            & "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA, PR.CODSUCURSAL FROM PRECIO PR " _
            & "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE " _
            & "AND PR.CODSUCURSAL = @SUCU "
        Try
            ' Built from the SQL text and the connection, so the shared cmd and its parameters are
            ' not involved.
            da = New SqlClient.SqlDataAdapter(sql, sqlc)
            ds = New DataSet
            da.Fill(ds)
            ' Closed inside Try before returning the filled DataSet.
            ser.Cerrar(sqlc)
            Return ds
        Catch ex As Exception
            ' After the message the function ends without a Return, so the caller gets Nothing.
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns one product's full record: codes, descriptions from its lookup tables, account names
    ''' and a sale price for the given list and currency.
    ''' </summary>
    Public Function Productos_Datos(codigo_de_producto As Long, codigo_empresa As Long, codigo_sucursal As Long,
                                    codigo_tipolista As Long, codigo_moneda As Long) As DataSet
        sqlc = New SqlConnection
        da = New SqlDataAdapter
        Dim sql As String
        sqlc = ser.Abrir
        sql = ""

        ' Each description is a scalar subquery limited to the company. PRECIOVENTA is taken from
        ' the PRECIO row for the branch, list and currency whose priority has ORDEN = 1, and is 0
        ' when none exists. The outer joins to PRECIO and TIPOLISTA give one row per price row of
        ' the product.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " _
         & "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " " _
         & "SET @TIPOLI = " & codigo_tipolista & " SET @MONEDAVENTA = " & codigo_moneda & " " _
         & "SELECT P.ACTUALIZARSTOCK AS ACTUALIZARSTOCK, P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " _
         & "P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, " _
         & "P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " _
         & "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " _
         & "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, " _
         & "ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " _
         & "ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, P.PRODUCTOACTIVO, ISNULL(P.COSTOPP,0) AS COSTOPP, " _
         & "ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " _
         & "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " _
         & "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " _
         & "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " _
         & "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " _
         & "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE " _
         & "AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA " _
         & "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " _
         & "FROM PRODUCTOS P " _
         & "LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " _
         & "LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA " _
         & "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""

        ' No Try here, so a failure reaches the caller directly; on success the connection is
        ' closed before the DataSet is returned.
        da = New SqlClient.SqlDataAdapter(sql, sqlc)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(sqlc)
        Return ds
    End Function
    End Class
