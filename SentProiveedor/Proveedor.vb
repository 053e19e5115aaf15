' Keeps supplier rows in the PROVEEDOR table and reads supplier-related lists from SQL Server.
' Every write method follows the same path. Optional codes are turned into the text "NULL" and the
' shared connection is opened. A named ReadCommitted transaction is started, and the SQL is built
' partly from bound parameters and partly from inlined numbers. The statement runs, an audit entry
' is written through the same command, and the transaction is committed or rolled back before the
' connection is closed. Read methods refill DataTables held as fields and return those same
' objects, and because every method shares one connection, command, transaction and SQL string,
' calls on one instance must not overlap.
Option Strict On
Imports System.Data.SqlClient

Imports System
Public Class Proveedor

    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every method brackets its database work with ser.Abrir(sqlc) and ser.Cerrar(sqlc).
    ''' </summary>
    Private ser As New BD.ABD
    ''' <summary>
    ''' One connection, command and transaction serve all methods; each method points cmd at sqlc
    ''' again and, for writes, at the transaction it has just started.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Result tables are fields: each read clears its table's rows and fills it again, so a table
    ''' returned earlier by the same method changes under the caller on the next call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtZona As New DataTable("ZONA")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private dtContacto As New DataTable("CONTACTO")

    ''' <summary>
    ''' Holds 1 or 0 for the Exento flag; the two methods that take Exento set it just before
    ''' building their SQL, where it is inlined as a digit.
    ''' </summary>
    Private auxExento As Integer

    ''' <summary>
    ''' Only creates the command and a connection with no connection string; opening is left to
    ''' ser.Abrir in each method.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Binds a text parameter on the shared command; Nothing is sent as an empty string, so text
    ''' columns receive "" rather than NULL.
    ''' </summary>
    Private Sub ParametroTexto(ByVal parametro As String, ByVal valor As String)
        cmd.Parameters.AddWithValue(parametro, If(valor, ""))
    End Sub

    ''' <summary>
    ''' Binds a value meant for a numeric column. Only the exact text "NULL" becomes DBNull; any
    ''' other text, including "", is sent as a string and left for SQL Server to convert to the
    ''' column type.
    ''' </summary>
    Private Sub ParametroNumero(ByVal parametro As String, ByVal valor As String)
        If valor = "NULL" Then
            cmd.Parameters.AddWithValue(parametro, DBNull.Value)
        Else
            cmd.Parameters.AddWithValue(parametro, If(valor, ""))
        End If
    End Sub

    ''' <summary>
    ''' Adds one supplier row with a freshly computed key and writes its audit entry in the same
    ''' transaction. Returns True after commit; on any failure it rolls back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' Val reads the leading number of the text: "", "0" or "abc" give 0 and become "NULL",
        ' later stored as NULL by ParametroNumero, while "12" or "12abc" give 12 and the original
        ' text is kept.
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        ' BeginTransaction needs the connection opened here; the transaction name is the one the
        ' Rollback in the Catch refers to.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' @CODIGO is the next key, MAX+1 read inside the transaction; UPDLOCK with HOLDLOCK
            ' keeps the read range locked until commit, so a concurrent insert waits instead of
            ' computing the same key. Example: existing keys 1, 2 and 7 give 8; an empty table
            ' gives ISNULL(NULL,0)+1 = 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM PROVEEDOR WITH (UPDLOCK, HOLDLOCK)) INSERT INTO PROVEEDOR(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, NUMCEDULA, RUC, DIRECCION, CODZONA, CODCIUDAD, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODPLANCUENTA, OBSERVACION, CODCOMPROBANTE,CODCONDICION,CODPLANCUENTACHEQUE, PLAZOENTREGA,CANTIDADDIAS, BENEFICIARIO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, @NUMPROVEEDOR, @NOMBRE, @APELLIDO, @NUMCEDULA, @RUC, @DIRECCION, @CODZONA, @CODCIUDAD ,  @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, @CODPLANCUENTA, @OBSERVACION, "
            ' Zero inlines the literal NULL for CODCOMPROBANTE, any other value is inlined as its
            ' digits; the VALUES list must stay in column order, so each branch ends with a comma.
            If codcomprobante = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcomprobante & ", "
            End If

            If codcondicion = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcondicion & ", "
            End If

            ' User and company codes are inlined as numbers and FECGRA takes the server time from
            ' GETDATE().
            sql = sql & " @CODPLANCUENTACHEQUE,@PLAZOENTREGA,@CANTIDADDIAS,@BENEFICIARIO," & codUsuario & ", " & codEmpresa & ",GETDATE())"

            ' Every @name in the SQL must be bound before ExecuteNonQuery; codes for numeric
            ' columns go through ParametroNumero so their "NULL" text becomes DBNull.
            ParametroTexto("@NUMPROVEEDOR", numproveedor)
            ParametroTexto("@NOMBRE", nombre)
            ParametroTexto("@APELLIDO", apellido)
            ParametroTexto("@NUMCEDULA", dni)
            ParametroTexto("@RUC", ruc)
            ParametroTexto("@DIRECCION", direccion)
            ParametroNumero("@CODZONA", codzona)
            ParametroNumero("@CODCIUDAD", codciudad)
            ParametroTexto("@TELEFONO", telefono)
            ParametroTexto("@CELULAR", celular)
            ParametroTexto("@FAX", fax)
            ParametroTexto("@EMAIL", mail)
            ParametroTexto("@WEB", web)
            ParametroNumero("@CODPLANCUENTA", codcuenta)
            ParametroTexto("@OBSERVACION", obs)
            ParametroNumero("@CODPLANCUENTACHEQUE", codcuentach)
            ParametroNumero("@PLAZOENTREGA", plazoentrega)
            ParametroNumero("@CANTIDADDIAS", cantidaddias)
            ParametroTexto("@BENEFICIARIO", beneficiario)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Clearing here hands the audit call an empty parameter list on the shared command,
            ' which still carries the open transaction, so anything the audit runs through it
            ' belongs to the same unit of work.
            cmd.Parameters.Clear()

            '***grabar para auditoria

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit happens only after both the insert and the audit call return; an exception
            ' from either lands in the Catch and the transaction is rolled back.
            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' If Rollback itself throws while the transaction still has a connection, False is
            ' returned without a message; if that connection is already gone, execution falls
            ' through to show the original error.
            Try
                myTrans.Rollback("InsertarProveedor")
            Catch ex1 As Exception
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs on success and failure alike, so parameters left by a failed run cannot collide
            ' with the names bound on the next call.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every editable column of the row whose CODPROVEEDOR equals codigo, with the same
    ''' transaction and audit sequence as Insertar. NUMPROVEEDOR is not updated; numproveedor only
    ''' feeds the audit text. An unmatched codigo updates zero rows, yet the method still commits
    ''' and returns True.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean


        ' Same normalisation as Insertar: a zero or non-numeric code is sent as NULL, which clears
        ' the stored link.
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "UPDATE PROVEEDOR SET " & _
                  " NOMBRE = @NOMBRE, APELLIDO = @APELLIDO,  NUMCEDULA = @NUMCEDULA ," & _
                  " RUC = @RUC, DIRECCION = @DIRECCION,  CODZONA = @CODZONA , CODCIUDAD = @CODCIUDAD, " & _
                  " TELEFONO = @TELEFONO, CELULAR = @CELULAR,  FAX = @FAX, EMAIL = @EMAIL," & _
                  " WEB = @WEB, BENEFICIARIO = @BENEFICIARIO,  CODPLANCUENTA = @CODPLANCUENTA, OBSERVACION = @OBSERVACION," & _
                  " CODUSUARIO = " & codUsuario & ", "



            ' CODCONDICION and CODCOMPROBANTE are inlined, with 0 mapped to NULL; each fragment
            ' ends in a comma because more assignments follow.
            If codcondicion <> 0 Then
                sql = sql & " CODCONDICION= " & codcondicion & " , "
            Else
                sql = sql & " CODCONDICION= NULL , "
            End If

            If codcomprobante <> 0 Then
                sql = sql & " CODCOMPROBANTE = " & codcomprobante & " ,"
            Else
                sql = sql & " CODCOMPROBANTE = NULL,"
            End If

            ' The key in the WHERE clause and the company code are inlined digits; FECGRA is reset
            ' to the server time on every update.
            sql = sql & " CODPLANCUENTACHEQUE= @CODPLANCUENTACHEQUE,  PLAZOENTREGA= @PLAZOENTREGA ," & _
                  " CANTIDADDIAS = @CANTIDADDIAS, CODEMPRESA = " & codEmpresa & ", FECGRA = GETDATE() " & _
                  " WHERE CODPROVEEDOR = " & codigo & ""

            ParametroTexto("@NOMBRE", nombre)
            ParametroTexto("@APELLIDO", apellido)
            ParametroTexto("@NUMCEDULA", dni)
            ParametroTexto("@RUC", ruc)
            ParametroTexto("@DIRECCION", direccion)
            ParametroNumero("@CODZONA", codzona)
            ParametroNumero("@CODCIUDAD", codciudad)
            ParametroTexto("@TELEFONO", telefono)
            ParametroTexto("@CELULAR", celular)
            ParametroTexto("@FAX", fax)
            ParametroTexto("@EMAIL", mail)
            ParametroTexto("@WEB", web)
            ParametroTexto("@BENEFICIARIO", beneficiario)
            ParametroNumero("@CODPLANCUENTA", codcuenta)
            ParametroTexto("@OBSERVACION", obs)
            ParametroNumero("@CODPLANCUENTACHEQUE", codcuentach)
            ParametroNumero("@PLAZOENTREGA", plazoentrega)
            ParametroNumero("@CANTIDADDIAS", cantidaddias)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            '***grabar para auditoria

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarProveedor")
            Catch ex1 As Exception
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one supplier by key and writes the deletion audit in the same transaction. It binds
    ''' no parameters and shows no message: any failure, including a delete the database rejects,
    ''' returns False after the rollback.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numproveedor As String, ByVal dni As String, ByVal ruc As String, ByVal apellido As String, ByVal nombre As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' With no matching row the delete affects nothing, yet the audit is still written and
            ' True is returned.
            sql = "DELETE FROM PROVEEDOR WHERE CODPROVEEDOR = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '***grabar para auditoria

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarProveedor")
            Catch ex1 As Exception
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists the CODPROVEEDOR of every supplier whose CODEMPRESA equals the argument, in no
    ''' specified order. Errors are swallowed, so a failure returns the table empty or partly
    ''' filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT CODPROVEEDOR FROM PROVEEDOR WHERE CODEMPRESA = " & codigo & ""
        Try
            ' Reads change only Connection and CommandText; cmd keeps whatever Transaction the
            ' last write assigned.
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
    ''' Returns the full row of one supplier, looked up by CODPROVEEDOR, with the number and
    ''' description of each linked zone, account, cheque account, payment condition, comprobante and
    ''' identification type. All lookups are LEFT joins, so a missing link still returns the
    ''' supplier with 0 codes and blank texts, while an unknown key returns an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' PLANCUENTAS is joined twice, as PC for CODPLANCUENTA and as PCH for CODPLANCUENTACHEQUE,
        ' so the two accounts come back as separate column groups. VALIDEZ is formatted with style
        ' 103, dd/mm/yyyy, and the beneficiary column is returned under the alias BENEFICARIO.
        sql = "SELECT P.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.NOMBRE) AS NOMBRE, " & _
              "RTRIM(P.APELLIDO) AS APELLIDO, RTRIM(P.NUMCEDULA) AS NUMCEDULA, RTRIM(P.RUC) AS RUC, " & _
              "ISNULL(RTRIM(P.DIRECCION), ' ') AS DIRECCION, RTRIM(P.TELEFONO) AS TELEFONO, RTRIM(P.CELULAR) AS CELULAR, " & _
              "RTRIM(P.FAX) AS FAX, ISNULL(RTRIM(P.EMAIL), ' ') AS EMAIL, ISNULL(RTRIM(P.BENEFICIARIO),'') AS BENEFICARIO , " & _
              "ISNULL(RTRIM(P.WEB), ' ') AS WEB, ISNULL(C.CODCIUDAD,0) AS CODCIUDAD, " & _
              "ISNULL(Z.CODZONA, 0) AS CODZONA, ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " & _
              "ISNULL(PC.CODPLANCUENTA, 0) AS CUENTAPROVEEDOR, ISNULL(RTRIM(PC.NUMPLANCUENTA), ' ') AS NUMCUENTAPROVEEDOR, " & _
              "ISNULL(RTRIM(PC.DESPLANCUENTA), ' ') AS DESCUENTAPROVEEDOR, " & _
              "ISNULL(TC.CODCOMPROBANTE, 0) AS CODCOMPROBANTE, ISNULL(RTRIM(TC.NUMTIPOCOMPRO), ' ') AS NUMCOMPROBANTE, " & _
              "ISNULL(RTRIM(TC.DESCOMPROBANTE), ' ') AS DESCOMPROBANTE, " & _
              "ISNULL(CC.CODCONDICION, 0) AS CODCONDICION, ISNULL(RTRIM(CC.NUMCONDICION), ' ') AS NUMCONDICION, " & _
              "ISNULL(RTRIM(CC.DESCONDICION), ' ') AS DESCONDICION, " & _
              "ISNULL(PCH.CODPLANCUENTA, 0) AS CUENTACHEQUE, ISNULL(RTRIM(PCH.NUMPLANCUENTA), ' ') AS NUMCUENTACHEQUE, " & _
              "ISNULL(RTRIM(PCH.DESPLANCUENTA), ' ') AS DESCUENTACHEQUE, " & _
              "RTRIM(P.OBSERVACION) AS OBSERVACION, ISNULL(RTRIM(P.NROTIMBRADO), ' ') AS NROTIMBRADO, CONVERT(VARCHAR(10), " & _
              "P.VALIDEZ, 103) AS VALIDEZ,ISNULL(RTRIM(P.EXENTO), ' ') AS EXENTO, P.CANTIDADDIAS ,P.PLAZOENTREGA  , ISNULL((TID.CODIDENTIFICACION), 0) AS TIPOIDENTIFICACION, " & _
              "RTRIM(isnull(TID.DESCRIPCION,'NO ASIGNADO')) AS DESCRIPCION " & vbCrLf & _
              "FROM PROVEEDOR P LEFT OUTER JOIN ZONA Z " & _
              "ON P.CODZONA = Z.CODZONA LEFT OUTER JOIN CIUDAD C ON P.CODCIUDAD = C.CODCIUDAD LEFT OUTER JOIN PLANCUENTAS PC ON " & _
              "P.CODPLANCUENTA = PC.CODPLANCUENTA LEFT OUTER JOIN TIPOCOMPROBANTE TC ON " & _
              "P.CODCOMPROBANTE = TC.CODCOMPROBANTE LEFT OUTER JOIN CONDICIONPAGO CC ON P.CODCONDICION = CC.CODCONDICION " & _
              " LEFT OUTER JOIN PLANCUENTAS PCH ON P.CODPLANCUENTACHEQUE = PCH.CODPLANCUENTA " & _
              " LEFT OUTER JOIN TIPOIDENTIFICACION TID ON P.CODIDENTIFICACION = TID.CODIDENTIFICACION " & vbCrLf & _
              "WHERE P.CODPROVEEDOR = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Builds a list of cities for a company, each labelled "city / zone / department / country"
    ''' and keyed by CODCIUDAD in the CODIGO column, sorted by city name. The company filter applies
    ''' to ZONA, and the INNER joins drop any city whose zone, department or country row is missing.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Long) As DataTable

        dtZona.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT (RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " & _
              " C.CODCIUDAD AS CODIGO  FROM ZONA Z " & _
              " INNER JOIN DEPARTAMENTO D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
              " INNER JOIN CIUDAD C ON Z.CODZONA = C.CODZONA " & _
              " WHERE Z.CODEMPRESA = " & codEmpresa & "  ORDER BY C.DESCIUDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtZona
    End Function

    ''' <summary>
    ''' Returns, as text, the largest purely numeric NUMPROVEEDOR of a company. ISNUMERIC skips
    ''' codes such as "A3", so "15", "A3" and "9" give "15"; no numeric code, or an error before the
    ''' read, gives "0" because numero starts at 0.
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        Dim numero As Long
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMPROVEEDOR AS NUMERIC(10))), 0) AS ULTIMO FROM PROVEEDOR WHERE ISNUMERIC(NUMPROVEEDOR) = 1 AND CODEMPRESA = " & codEmpresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' An aggregate without GROUP BY yields exactly one row, so the loop reads a single
            ' value.
            dr = cmd.ExecuteReader

            While dr.Read
                numero = CLng(dr.Item("ULTIMO"))
            End While

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' dr is a field and may still hold a reader from an earlier call if ExecuteReader
            ' failed; closing an already closed reader does nothing.
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
        Return CStr(numero)
    End Function

    ''' <summary>
    ''' Lists the contacts of one supplier in one company with their position description, sorted by
    ''' contact name. The comma join on CODCARGO leaves out any contact whose position code has no
    ''' CARGOCONTACTO row.
    ''' </summary>
    Public Function CargoContacto(ByVal codproveedor As Long, ByVal codempresa As Long) As DataTable
        dtContacto.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, ISNULL(N.DESNOMBRECONTACTO,'') AS NOMBRE, " & _
              "ISNULL(CA.DESCARGO,'') AS CARGO FROM NOMBRECONTACTO N,CARGOCONTACTO CA " & _
              "WHERE N.CODEMPRESA = " & codempresa & " AND N.CODCARGO = CA.CODCARGO " & _
              "AND N.CODPROVEEDOR = " & codproveedor & " ORDER BY N.DESNOMBRECONTACTO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtContacto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtContacto
    End Function

    ''' <summary>
    ''' Extended insert that also stores NROTIMBRADO, VALIDEZ, EXENTO and CODIDENTIFICACION and
    ''' otherwise matches Insertar step for step, including its transaction name and audit flags.
    ''' tipoidentificacion follows the same zero-to-NULL rule as the other codes.
    ''' </summary>
    Public Function InsertarCOPIA(ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, _
                              ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, _
                              ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, _
                              ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, _
                              ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, _
                              ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codUsuario As Long, _
                              ByVal Timbrado As String, _
                              ByVal validez As String, ByVal Exento As Boolean, ByVal codEmpresa As Long, ByVal tipoidentificacion As String) As Boolean

        If Val(tipoidentificacion) = 0 Then
            tipoidentificacion = "NULL"
        End If

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        ' Exento reaches the SQL only as the digit held in auxExento.
        If Exento = True Then
            auxExento = 1
        ElseIf Exento = False Then
            auxExento = 0
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM PROVEEDOR WITH (UPDLOCK, HOLDLOCK)) " & _
               "INSERT INTO PROVEEDOR(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, NUMCEDULA, " & _
               "RUC, DIRECCION, CODZONA, CODCIUDAD, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODPLANCUENTA, " & _
               "OBSERVACION, CODCOMPROBANTE,CODCONDICION,CODPLANCUENTACHEQUE, " & _
               "PLAZOENTREGA,CANTIDADDIAS, BENEFICIARIO, CODUSUARIO,NROTIMBRADO, VALIDEZ, EXENTO, " & vbCrLf & _
               "CODEMPRESA, FECGRA, CODIDENTIFICACION) VALUES(@CODIGO, " & _
               "@NUMPROVEEDOR, @NOMBRE, @APELLIDO, @NUMCEDULA, @RUC, " & _
               "@DIRECCION, @CODZONA, @CODCIUDAD ,  " & _
               "@TELEFONO, @CELULAR, @FAX, " & _
               "@EMAIL, @WEB, @CODPLANCUENTA, @OBSERVACION, "

            If codcomprobante = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcomprobante & ", "
            End If

            If codcondicion = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcondicion & ", "
            End If

            ' VALIDEZ is first written as NULL; the date, if any, is set by the second statement
            ' added below.
            sql = sql & " @CODPLANCUENTACHEQUE,@PLAZOENTREGA,@CANTIDADDIAS,@BENEFICIARIO," & _
                  codUsuario & ",  @NROTIMBRADO, " & _
                  " Null , " & auxExento & "," & codEmpresa & ",GETDATE(), @CODIDENTIFICACION)"

            ' The follow-up UPDATE runs in the same batch, so @CODIGO from the DECLARE is still in
            ' scope and points at the new row. An empty or Nothing validez (Nothing equals "" in
            ' VB string comparison) skips it and leaves VALIDEZ NULL; otherwise the text is left
            ' for SQL Server to convert.
            If validez <> "" Then
                sql = sql & vbCrLf & " UPDATE PROVEEDOR SET VALIDEZ = @VALIDEZ WHERE CODPROVEEDOR = @CODIGO "
                ParametroTexto("@VALIDEZ", validez)
            End If

            ParametroTexto("@NUMPROVEEDOR", numproveedor)
            ParametroTexto("@NOMBRE", nombre)
            ParametroTexto("@APELLIDO", apellido)
            ParametroTexto("@NUMCEDULA", dni)
            ParametroTexto("@RUC", ruc)
            ParametroTexto("@DIRECCION", direccion)
            ParametroNumero("@CODZONA", codzona)
            ParametroNumero("@CODCIUDAD", codciudad)
            ParametroTexto("@TELEFONO", telefono)
            ParametroTexto("@CELULAR", celular)
            ParametroTexto("@FAX", fax)
            ParametroTexto("@EMAIL", mail)
            ParametroTexto("@WEB", web)
            ParametroNumero("@CODPLANCUENTA", codcuenta)
            ParametroTexto("@OBSERVACION", obs)
            ParametroNumero("@CODPLANCUENTACHEQUE", codcuentach)
            ParametroNumero("@PLAZOENTREGA", plazoentrega)
            ParametroNumero("@CANTIDADDIAS", cantidaddias)
            ParametroTexto("@BENEFICIARIO", beneficiario)
            ParametroTexto("@NROTIMBRADO", Timbrado)
            ' Bound through ParametroNumero, so an identification type of zero is stored as NULL.
            ParametroNumero("@CODIDENTIFICACION", tipoidentificacion)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            '***grabar para auditoria

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarProveedor")
            Catch ex1 As Exception
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Update counterpart of InsertarCOPIA: the same columns as Modificar plus NROTIMBRADO, EXENTO,
    ''' VALIDEZ and CODIDENTIFICACION, inside a transaction named like Modificar's and with the same
    ''' audit flags.
    ''' </summary>
    Public Function ModificarCOPIA(ByVal codigo As Long, ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, _
                               ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, _
                               ByVal codciudad As String, ByVal codzona As String, ByVal telefono As String, _
                               ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, _
                               ByVal codcuenta As String, ByVal obs As String, ByVal plazoentrega As String, _
                               ByVal cantidaddias As String, ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal Timbrado As String, _
                               ByVal validez As String, ByVal Exento As Boolean, ByVal tipoIdentificacion As String) As Boolean

        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        If Exento = True Then
            auxExento = 1
        ElseIf Exento = False Then
            auxExento = 0
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' VALIDEZ is reset to NULL on every call, and the conditional UPDATE below sets it
            ' again only when a date is passed. Example: saving a supplier with validez "" clears
            ' any stored date.
            sql = "UPDATE PROVEEDOR SET " & _
                 " NOMBRE = @NOMBRE, APELLIDO = @APELLIDO,  NUMCEDULA = @NUMCEDULA ," & _
                 " RUC = @RUC, DIRECCION = @DIRECCION,  CODZONA = @CODZONA , CODCIUDAD = @CODCIUDAD, " & _
                 " TELEFONO = @TELEFONO, CELULAR = @CELULAR,  FAX = @FAX, EMAIL = @EMAIL," & _
                 " WEB = @WEB, BENEFICIARIO = @BENEFICIARIO,  CODPLANCUENTA = @CODPLANCUENTA, OBSERVACION = @OBSERVACION," & _
                 " CODUSUARIO = " & codUsuario & ", NROTIMBRADO = @NROTIMBRADO, VALIDEZ = NULL," & _
                 " EXENTO = " & auxExento & ", "

            If codcondicion <> 0 Then
                sql = sql & " CODCONDICION= " & codcondicion & " , "
            Else
                sql = sql & " CODCONDICION= NULL , "
            End If

            If codcomprobante <> 0 Then
                sql = sql & " CODCOMPROBANTE = " & codcomprobante & " ,"
            Else
                sql = sql & " CODCOMPROBANTE = NULL,"
            End If

            sql = sql & " CODPLANCUENTACHEQUE= @CODPLANCUENTACHEQUE,  PLAZOENTREGA= @PLAZOENTREGA ," & _
                 " CANTIDADDIAS = @CANTIDADDIAS, CODEMPRESA = " & codEmpresa & ", FECGRA = GETDATE() ," & _
                 " CODIDENTIFICACION = @CODIDENTIFICACION  WHERE CODPROVEEDOR = " & codigo & ""

            If validez <> "" Then
                ' The key here is the inlined codigo, because this batch declares no @CODIGO
                ' variable.
                sql = sql & vbCrLf & " UPDATE PROVEEDOR SET VALIDEZ = @VALIDEZ WHERE CODPROVEEDOR = " & codigo & " "
                ParametroTexto("@VALIDEZ", validez)
            End If

            ParametroTexto("@NOMBRE", nombre)
            ParametroTexto("@APELLIDO", apellido)
            ParametroTexto("@NUMCEDULA", dni)
            ParametroTexto("@RUC", ruc)
            ParametroTexto("@DIRECCION", direccion)
            ParametroNumero("@CODZONA", codzona)
            ParametroNumero("@CODCIUDAD", codciudad)
            ParametroTexto("@TELEFONO", telefono)
            ParametroTexto("@CELULAR", celular)
            ParametroTexto("@FAX", fax)
            ParametroTexto("@EMAIL", mail)
            ParametroTexto("@WEB", web)
            ParametroTexto("@BENEFICIARIO", beneficiario)
            ParametroNumero("@CODPLANCUENTA", codcuenta)
            ParametroTexto("@OBSERVACION", obs)
            ParametroTexto("@NROTIMBRADO", Timbrado)
            ParametroNumero("@CODPLANCUENTACHEQUE", codcuentach)
            ParametroNumero("@PLAZOENTREGA", plazoentrega)
            ParametroNumero("@CANTIDADDIAS", cantidaddias)
            ParametroNumero("@CODIDENTIFICACION", tipoIdentificacion)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            '***grabar para auditoria

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarProveedor")
            Catch ex1 As Exception
                If myTrans.Connection Is Nothing Then
                Else
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
