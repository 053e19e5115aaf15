' Stores supplier rows in the ProveedorIxmelix table on SQL Server and reads the lists a supplier
' form needs: company supplier codes, one supplier's full detail, city choices, contacts and the
' highest numeric supplier number. Each write method opens the shared connection and starts a
' named transaction. It then runs one batch on the shared command, passes that command to the
' audit writer, and commits; on failure it rolls back and returns False. The COPIA variants repeat
' Insertar and Modificar and also write NROTIMBRADO, VALIDEZ and EXENTO. All methods reuse the
' connection, command, SQL string and result tables held in fields, and each method sets the
' command's connection and text itself before running it.
Imports System.Data.SqlClient
Public Class ProveedorIxmelix

    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer; every write method hands it the shared cmd after its own statement, so
    ''' anything it executes through that command belongs to the open transaction.
    ''' </summary>
    Private auditoria As New SentAuditoria.Auditoria

    Private ser As New BD.ABD
    ''' <summary>
    ''' Connection and command are created once in New and reused by every method; each method
    ''' re-points cmd at sqlc and replaces its CommandText.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    ''' <summary>
    ''' Holds the transaction of the write in progress; the Catch blocks use it both to roll back
    ''' and to test whether it is still attached to a connection.
    ''' </summary>
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Result tables are fields, so each lookup clears and refills the same DataTable instance and
    ''' returns it; a table returned earlier changes when the same lookup runs again.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtZona As New DataTable("ZONA")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Private dtContacto As New DataTable("CONTACTO")

    ''' <summary>
    ''' Set from the Exento flag by the COPIA methods and written into the SQL as a literal 1 or 0;
    ''' the value stays in the field after the call.
    ''' </summary>
    Private auxExento As Integer

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ' Valor de texto para un parametro
    Private Function ValorTexto(ByVal valor As String) As Object
        ' Maps Nothing to an empty string, so text columns get '' instead of NULL when a caller
        ' passes no value; any other string, including '', passes through unchanged.
        If valor Is Nothing Then
            Return ""
        End If
        Return valor
    End Function

    ' Valor numerico para un parametro ("NULL" = nulo)
    Private Function ValorNumero(ByVal valor As String) As Object
        ' The literal 'NULL', which the write methods substitute for zero codes, becomes
        ' DBNull.Value so the column is stored as NULL; Nothing becomes '' and any other string is
        ' sent as text for SQL Server to convert, e.g. '15' for CODPLANCUENTA. In VB, Nothing =
        ' 'NULL' is simply False, so the check order does not matter for Nothing.
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        If valor Is Nothing Then
            Return ""
        End If
        Return valor
    End Function

    ' TABLA PROVEEDOR
    ' INSERTAR
    Public Function Insertar(ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, _
    ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, _
    ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, _
    ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, _
    ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, _
    ByVal plazoentrega As String, ByVal cantidaddias As String, _
    ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ' Val returns 0 for '', '0' and text that does not start with a digit, so any of these
        ' marks the code as absent: codcuenta '' becomes 'NULL' and then DBNull through
        ' ValorNumero, while '12' stays '12'.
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
        ' BeginTransaction needs an open connection, so ser.Abrir must run first; the transaction
        ' name given here is the one passed to Rollback in the Catch block.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' @CODIGO is computed in the same batch as MAX(CODPROVEEDOR)+1 over the whole table,
            ' not per company: with a highest code of 41 the new row gets 42, and an empty table
            ' gives ISNULL(NULL,0)+1 = 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM ProveedorIxmelix) " & _
            "INSERT INTO ProveedorIxmelix(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, NUMCEDULA, RUC, DIRECCION, " & _
            "CODZONA, CODCIUDAD, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODPLANCUENTA, OBSERVACION, CODCOMPROBANTE,CODCONDICION,CODPLANCUENTACHEQUE, PLAZOENTREGA,CANTIDADDIAS, BENEFICIARIO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
            "VALUES(@CODIGO, @NUMPROVEEDOR, @NOMBRE, @APELLIDO, " & _
            "@NUMCEDULA, @RUC, @DIRECCION, @CODZONA, @CODCIUDAD" & _
            " ,  @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, " & _
            "@CODPLANCUENTA, @OBSERVACION, "

            ' A zero voucher type is written as the SQL literal NULL; otherwise the number goes
            ' straight into the text, e.g. 3 gives ' 3, '. The payment condition follows the same
            ' pattern.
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

            ' User and company codes are placed in the text as numbers, and FECGRA takes the
            ' server's current time from GETDATE().
            sql = sql & " @CODPLANCUENTACHEQUE,@PLAZOENTREGA,@CANTIDADDIAS,@BENEFICIARIO," & codUsuario & ", " & codEmpresa & _
            ",GETDATE())"

            ' Parameters are added after the text is built but before ExecuteNonQuery; every
            ' placeholder in the text needs a matching parameter, with text fields going through
            ' ValorTexto and codes or amounts through ValorNumero.
            cmd.Parameters.AddWithValue("@NUMPROVEEDOR", ValorTexto(numproveedor))
            cmd.Parameters.AddWithValue("@NOMBRE", ValorTexto(nombre))
            cmd.Parameters.AddWithValue("@APELLIDO", ValorTexto(apellido))
            cmd.Parameters.AddWithValue("@NUMCEDULA", ValorTexto(dni))
            cmd.Parameters.AddWithValue("@RUC", ValorTexto(ruc))
            cmd.Parameters.AddWithValue("@DIRECCION", ValorTexto(direccion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNumero(codzona))
            cmd.Parameters.AddWithValue("@CODCIUDAD", ValorNumero(codciudad))
            cmd.Parameters.AddWithValue("@TELEFONO", ValorTexto(telefono))
            cmd.Parameters.AddWithValue("@CELULAR", ValorTexto(celular))
            cmd.Parameters.AddWithValue("@FAX", ValorTexto(fax))
            cmd.Parameters.AddWithValue("@EMAIL", ValorTexto(mail))
            cmd.Parameters.AddWithValue("@WEB", ValorTexto(web))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", ValorNumero(codcuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorTexto(obs))
            cmd.Parameters.AddWithValue("@CODPLANCUENTACHEQUE", ValorNumero(codcuentach))
            cmd.Parameters.AddWithValue("@PLAZOENTREGA", ValorNumero(plazoentrega))
            cmd.Parameters.AddWithValue("@CANTIDADDIAS", ValorNumero(cantidaddias))
            cmd.Parameters.AddWithValue("@BENEFICIARIO", ValorTexto(beneficiario))

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before the audit call because the same cmd object is handed
            ' to auditoria, which then starts from an empty parameter collection while still
            ' carrying sqlc and myTrans.
            cmd.Parameters.Clear()


            ' The three byte flags differ by operation: (1,0,0) here and in InsertarCOPIA, (0,1,0)
            ' in the update methods and (0,0,1) in Eliminar. The description joins supplier
            ' number, DNI and RUC, and the name is given as apellido followed by nombre.
            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, CByte(1), CByte(0), CByte(0), codUsuario, codEmpresa, cmd)

            ' Commit is reached only after both the insert and the audit call returned without an
            ' exception, so an exception in the audit call also rolls back the insert.
            myTrans.Commit()
            Insertar = True
        Catch e As Exception
            Try
                ' Rolling back with the name given to BeginTransaction undoes the whole
                ' transaction. If Rollback itself throws while the transaction still reports a
                ' connection, the method returns False without a message box; Finally still runs
                ' on Exit Function, so parameters are cleared and the connection closed either
                ' way.
                myTrans.Rollback("InsertarProveedor")
            Catch ex As Exception
                If Not myTrans.Connection Is Nothing Then
                    Insertar = False
                    Exit Function
                End If
            End Try
            MsgBox(e.ToString)
            Insertar = False
        Finally
            ' Clearing again here covers the failure path, where the Clear after ExecuteNonQuery
            ' was never reached and the next call would otherwise find the old parameters still
            ' attached to cmd.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ' MODIFICAR
    Public Function Modificar(ByVal codigo As Long, ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, _
    ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, _
    ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, _
    ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, _
    ByVal plazoentrega As String, ByVal cantidaddias As String, _
    ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' Same zero-to-'NULL' rule as Insertar, so clearing a city, zone or account on the form
        ' writes NULL over the stored code.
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
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' NUMPROVEEDOR is not in the SET list, so the supplier number stays as inserted and
            ' numproveedor only feeds the audit text; NROTIMBRADO, VALIDEZ and EXENTO are also
            ' left as they are, unlike in ModificarCOPIA.
            sql = "UPDATE ProveedorIxmelix SET " & _
            " NOMBRE = @NOMBRE, APELLIDO = @APELLIDO" & _
            ",  NUMCEDULA = @NUMCEDULA , RUC = @RUC, DIRECCION = @DIRECCION" & _
            ",  CODZONA = @CODZONA , CODCIUDAD = @CODCIUDAD" & _
            ",  TELEFONO = @TELEFONO, CELULAR = @CELULAR,  FAX = @FAX" & _
            ", EMAIL = @EMAIL, WEB = @WEB, BENEFICIARIO = @BENEFICIARIO" & _
            ",  CODPLANCUENTA = @CODPLANCUENTA, OBSERVACION = @OBSERVACION" & _
            ", CODUSUARIO = " & codUsuario & ", "


            ' A zero condition or voucher code is written as NULL, so every update overwrites both
            ' columns, either with the given code or with NULL.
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
            ' The WHERE clause matches CODPROVEEDOR only, and CODEMPRESA is assigned rather than
            ' filtered; if no row has that code the update affects nothing, and the method still
            ' writes the audit entry, commits and returns True.
            sql = sql & " CODPLANCUENTACHEQUE= @CODPLANCUENTACHEQUE" & _
            ",  PLAZOENTREGA= @PLAZOENTREGA , CANTIDADDIAS = @CANTIDADDIAS, CODEMPRESA = " & codEmpresa & _
            ", FECGRA = GETDATE()  WHERE CODPROVEEDOR = " & codigo & ""

            cmd.Parameters.AddWithValue("@NOMBRE", ValorTexto(nombre))
            cmd.Parameters.AddWithValue("@APELLIDO", ValorTexto(apellido))
            cmd.Parameters.AddWithValue("@NUMCEDULA", ValorTexto(dni))
            cmd.Parameters.AddWithValue("@RUC", ValorTexto(ruc))
            cmd.Parameters.AddWithValue("@DIRECCION", ValorTexto(direccion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNumero(codzona))
            cmd.Parameters.AddWithValue("@CODCIUDAD", ValorNumero(codciudad))
            cmd.Parameters.AddWithValue("@TELEFONO", ValorTexto(telefono))
            cmd.Parameters.AddWithValue("@CELULAR", ValorTexto(celular))
            cmd.Parameters.AddWithValue("@FAX", ValorTexto(fax))
            cmd.Parameters.AddWithValue("@EMAIL", ValorTexto(mail))
            cmd.Parameters.AddWithValue("@WEB", ValorTexto(web))
            cmd.Parameters.AddWithValue("@BENEFICIARIO", ValorTexto(beneficiario))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", ValorNumero(codcuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorTexto(obs))
            cmd.Parameters.AddWithValue("@CODPLANCUENTACHEQUE", ValorNumero(codcuentach))
            cmd.Parameters.AddWithValue("@PLAZOENTREGA", ValorNumero(plazoentrega))
            cmd.Parameters.AddWithValue("@CANTIDADDIAS", ValorNumero(cantidaddias))

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, CByte(0), CByte(1), CByte(0), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Modificar = True
        Catch e As Exception
            Try
                myTrans.Rollback("ModificarProveedor")
            Catch ex As Exception
                If Not myTrans.Connection Is Nothing Then
                    Modificar = False
                    Exit Function
                End If
            End Try
            MsgBox(e.ToString)
            Modificar = False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ' ELIMINAR
    Public Function Eliminar(ByVal codigo As Long, ByVal numproveedor As String, _
    ByVal dni As String, ByVal ruc As String, ByVal apellido As String, _
    ByVal nombre As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' Unlike the other write methods, this one passes no parameters and shows no message box:
        ' a failed delete, for example one rejected by a constraint, just returns False.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM ProveedorIxmelix WHERE CODPROVEEDOR = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit entry is built from the values the caller passes, not read from the
            ' deleted row, so the caller must pass the number, DNI, RUC and name of the row being
            ' deleted for the entry to describe it.
            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, CByte(0), CByte(0), CByte(1), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Eliminar = True
        Catch e As Exception
            Try
                myTrans.Rollback("EliminarProveedor")
            Catch ex As Exception
                ' When Rollback fails the result is False whether or not the transaction still has
                ' a connection, so this branch and the assignment after the inner Try give the
                ' same outcome.
                If Not myTrans.Connection Is Nothing Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ' RECORRER DATASET
    ' CODIGO
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Returns only the CODPROVEEDOR column of every supplier whose CODEMPRESA equals the
        ' argument, despite the parameter name. Rows are cleared first so repeated calls do not
        ' append to the previous list.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "SELECT CODPROVEEDOR FROM ProveedorIxmelix WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ' Any exception is ignored, so a failed query returns an empty table; the connection
            ' is closed in every case.
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ' DESCRIPCION
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' Loads one supplier with the codes and labels of its zone, city, supplier account, cheque
        ' account, voucher type and payment condition.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' LEFT OUTER JOINs keep the supplier row even when a code is NULL or matches nothing;
        ' ISNULL then gives 0 for codes and ' ' or '' for labels, so a supplier without a zone
        ' yields CODZONA 0 and NUMZONA ''. PLANCUENTAS is joined twice, as PC for CODPLANCUENTA
        ' and as PCH for CODPLANCUENTACHEQUE. VALIDEZ comes back as dd/mm/yyyy text (style 103),
        ' and the beneficiary column under the alias BENEFICARIO.
        sql = "SELECT P.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR," & _
        " RTRIM(P.NOMBRE) AS NOMBRE, RTRIM(P.APELLIDO) AS APELLIDO, RTRIM(P.NUMCEDULA) AS NUMCEDULA," & _
        " RTRIM(P.RUC) AS RUC, ISNULL(RTRIM(P.DIRECCION), ' ') AS DIRECCION, RTRIM(P.TELEFONO) AS TELEFONO," & _
        " RTRIM(P.CELULAR) AS CELULAR, RTRIM(P.FAX) AS FAX, ISNULL(RTRIM(P.EMAIL), ' ') AS EMAIL, ISNULL(RTRIM(P.BENEFICIARIO),'') AS BENEFICARIO ," & _
        " ISNULL(RTRIM(P.WEB), ' ') AS WEB, ISNULL(C.CODCIUDAD,0) AS CODCIUDAD," & _
        " ISNULL(Z.CODZONA, 0) AS CODZONA, ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA," & _
        " ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, ISNULL(PC.CODPLANCUENTA, 0) AS CUENTAPROVEEDOR," & _
        " ISNULL(RTRIM(PC.NUMPLANCUENTA), ' ') AS NUMCUENTAPROVEEDOR," & _
        " ISNULL(RTRIM(PC.DESPLANCUENTA), ' ') AS DESCUENTAPROVEEDOR," & _
        " ISNULL(TC.CODCOMPROBANTE, 0) AS CODCOMPROBANTE," & _
        " ISNULL(RTRIM(TC.NUMTIPOCOMPRO), ' ') AS NUMCOMPROBANTE," & _
        " ISNULL(RTRIM(TC.DESCOMPROBANTE), ' ') AS DESCOMPROBANTE," & _
        " ISNULL(CC.CODCONDICION, 0) AS CODCONDICION," & _
        " ISNULL(RTRIM(CC.NUMCONDICION), ' ') AS NUMCONDICION," & _
        " ISNULL(RTRIM(CC.DESCONDICION), ' ') AS DESCONDICION," & _
        " ISNULL(PCH.CODPLANCUENTA, 0) AS CUENTACHEQUE," & _
        " ISNULL(RTRIM(PCH.NUMPLANCUENTA), ' ') AS NUMCUENTACHEQUE," & _
        " ISNULL(RTRIM(PCH.DESPLANCUENTA), ' ') AS DESCUENTACHEQUE," & _
        " RTRIM(P.OBSERVACION) AS OBSERVACION, ISNULL(RTRIM(P.NROTIMBRADO), ' ') AS NROTIMBRADO," & _
        " CONVERT(VARCHAR(10), P.VALIDEZ, 103) AS VALIDEZ,ISNULL(RTRIM(P.EXENTO), ' ') AS EXENTO, P.CANTIDADDIAS ,P.PLAZOENTREGA" & _
        " FROM ProveedorIxmelix P LEFT OUTER JOIN ZonaIxmelix Z ON P.CODZONA = Z.CODZONA" & _
        " LEFT OUTER JOIN CiudadIxmelix C ON P.CODCIUDAD = C.CODCIUDAD" & _
        " LEFT OUTER JOIN PLANCUENTAS PC ON P.CODPLANCUENTA = PC.CODPLANCUENTA" & _
        " LEFT OUTER JOIN PLANCUENTAS PCH ON P.CODPLANCUENTACHEQUE = PCH.CODPLANCUENTA" & _
        " LEFT OUTER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE" & _
        " LEFT OUTER JOIN CONDICIONPAGO CC ON P.CODCONDICION = CC.CODCONDICION" & _
        " WHERE P.CODPROVEEDOR = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' The table gets one row when the code exists and none otherwise; errors are shown in
            ' a message box.
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ' Combo Zona
    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        ' Builds the city choice list: each DESCRIPCION reads city / zone / department / country,
        ' CODIGO is the city code, and rows are ordered by city name. INNER JOINs mean a city
        ' appears only when its zone, department and country rows all exist, and the company
        ' filter applies to the zone.
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT (RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " & _
        " C.CODCIUDAD AS CODIGO " & _
        " FROM ZonaIxmelix Z " & _
        " INNER JOIN DepartamentoIxmelix D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
        " INNER JOIN PaisIxmelix P ON D.CODPAIS = P.CODPAIS " & _
        " INNER JOIN CiudadIxmelix C ON Z.CODZONA = C.CODZONA " & _
        " WHERE Z.CODEMPRESA = " & codEmpresa & " " & _
        " ORDER BY C.DESCIUDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtZona
    End Function

    ' RETORNAR EL ULTIMO NUMERO AUTONUMERICO
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        ' Returns, as text, the highest supplier number of the company that converts to a number.
        ' ISNUMERIC drops values such as 'A7', so for '15', '102' and 'A7' the result is '102';
        ' with no numeric number, or on an error, the result is '0'.
        ser.Abrir(sqlc)
        Dim ultimo As Long
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMPROVEEDOR AS NUMERIC(10))), 0) AS ULTIMO" & _
        " FROM ProveedorIxmelix WHERE ISNUMERIC(NUMPROVEEDOR) = 1 AND CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The aggregate always yields exactly one row, so the loop assigns once, and ISNULL
            ' has already turned the empty case into 0 before CLng.
            dr = cmd.ExecuteReader
            While dr.Read
                ultimo = CLng(dr("ULTIMO"))
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' dr is a field, so it is closed before the connection; the Is Nothing test covers a
            ' call where ExecuteReader never assigned it.
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return CStr(ultimo)
    End Function

    ' Cargar Nombre Contacto
    Public Function CargoContacto(ByVal codproveedor As Long, ByVal codempresa As Long) As DataTable
        ' Lists one supplier's contacts in one company with their position name, ordered by
        ' contact name. The comma join with N.CODCARGO = CA.CODCARGO acts as an inner join, so a
        ' contact whose position code has no CARGOCONTACTO row is left out; ISNULL replaces a
        ' missing number, name or position with ''.
        dtContacto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, ISNULL(N.DESNOMBRECONTACTO,'') AS NOMBRE, " & _
        "ISNULL(CA.DESCARGO,'') AS CARGO FROM NOMBRECONTACTO N,CARGOCONTACTO CA WHERE N.CODEMPRESA = " & codempresa & _
        " AND N.CODCARGO = CA.CODCARGO AND N.CODPROVEEDOR = " & codproveedor & " ORDER BY N.DESNOMBRECONTACTO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtContacto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtContacto
    End Function

    ' Muchos Proveedores de la Copia

    ' INSERTAR
    Public Function InsertarCOPIA(ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, _
    ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, _
    ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, _
    ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, _
    ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, _
    ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codUsuario As Long, ByVal Timbrado As String, ByVal validez As String, ByVal Exento As Boolean, ByVal codEmpresa As Long) As Boolean
        ' Same rules as Insertar plus NROTIMBRADO, VALIDEZ and EXENTO; in this argument order
        ' codEmpresa comes last, after Timbrado, validez and Exento.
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
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM ProveedorIxmelix) " & _
            "INSERT INTO ProveedorIxmelix(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, NUMCEDULA, RUC, DIRECCION, " & _
            "CODZONA, CODCIUDAD, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODPLANCUENTA, OBSERVACION, CODCOMPROBANTE,CODCONDICION,CODPLANCUENTACHEQUE, PLAZOENTREGA,CANTIDADDIAS, BENEFICIARIO, CODUSUARIO,NROTIMBRADO, VALIDEZ, EXENTO, CODEMPRESA, FECGRA) " & _
            "VALUES(@CODIGO, @NUMPROVEEDOR, @NOMBRE, @APELLIDO, " & _
            "@NUMCEDULA, @RUC, @DIRECCION, @CODZONA, @CODCIUDAD" & _
            " ,  @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, " & _
            "@CODPLANCUENTA, @OBSERVACION, "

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

            ' VALIDEZ is inserted as NULL here and set afterwards only when a date was given.
            sql = sql & " @CODPLANCUENTACHEQUE,@PLAZOENTREGA,@CANTIDADDIAS,@BENEFICIARIO," & codUsuario & _
            ",  @NROTIMBRADO,  Null , " & auxExento & "," & codEmpresa & ",GETDATE())"

            ' The optional UPDATE is appended to the same batch, so @CODIGO declared at the start
            ' is still in scope and points at the row just inserted. @VALIDEZ is added only in
            ' this case because only then does the text reference it. A validez of Nothing
            ' compares equal to '' in VB, so it also skips the update and leaves VALIDEZ NULL.
            If validez <> "" Then
                sql = sql & vbNewLine & " UPDATE ProveedorIxmelix SET VALIDEZ = @VALIDEZ WHERE CODPROVEEDOR = @CODIGO "
                cmd.Parameters.AddWithValue("@VALIDEZ", validez)
            End If

            cmd.Parameters.AddWithValue("@NUMPROVEEDOR", ValorTexto(numproveedor))
            cmd.Parameters.AddWithValue("@NOMBRE", ValorTexto(nombre))
            cmd.Parameters.AddWithValue("@APELLIDO", ValorTexto(apellido))
            cmd.Parameters.AddWithValue("@NUMCEDULA", ValorTexto(dni))
            cmd.Parameters.AddWithValue("@RUC", ValorTexto(ruc))
            cmd.Parameters.AddWithValue("@DIRECCION", ValorTexto(direccion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNumero(codzona))
            cmd.Parameters.AddWithValue("@CODCIUDAD", ValorNumero(codciudad))
            cmd.Parameters.AddWithValue("@TELEFONO", ValorTexto(telefono))
            cmd.Parameters.AddWithValue("@CELULAR", ValorTexto(celular))
            cmd.Parameters.AddWithValue("@FAX", ValorTexto(fax))
            cmd.Parameters.AddWithValue("@EMAIL", ValorTexto(mail))
            cmd.Parameters.AddWithValue("@WEB", ValorTexto(web))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", ValorNumero(codcuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorTexto(obs))
            cmd.Parameters.AddWithValue("@CODPLANCUENTACHEQUE", ValorNumero(codcuentach))
            cmd.Parameters.AddWithValue("@PLAZOENTREGA", ValorNumero(plazoentrega))
            cmd.Parameters.AddWithValue("@CANTIDADDIAS", ValorNumero(cantidaddias))
            cmd.Parameters.AddWithValue("@BENEFICIARIO", ValorTexto(beneficiario))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", ValorTexto(Timbrado))

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, CByte(1), CByte(0), CByte(0), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            InsertarCOPIA = True
        Catch e As Exception
            Try
                myTrans.Rollback("InsertarProveedor")
            Catch ex As Exception
                If Not myTrans.Connection Is Nothing Then
                    InsertarCOPIA = False
                    Exit Function
                End If
            End Try
            MsgBox(e.ToString)
            InsertarCOPIA = False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ' MODIFICAR
    Public Function ModificarCOPIA(ByVal codigo As Long, ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, _
    ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, _
    ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, _
    ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, _
    ByVal plazoentrega As String, ByVal cantidaddias As String, _
    ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal Timbrado As String, ByVal validez As String, ByVal Exento As Boolean) As Boolean

        ' In this argument order codEmpresa comes before Timbrado, validez and Exento, unlike
        ' InsertarCOPIA, so callers must match each signature separately.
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
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The main UPDATE first resets VALIDEZ to NULL, so an empty validez clears any stored
            ' date, and a non-empty one is written by the second statement; NUMPROVEEDOR is not
            ' updated here either.
            sql = "UPDATE ProveedorIxmelix SET " & _
            " NOMBRE = @NOMBRE, APELLIDO = @APELLIDO" & _
            ",  NUMCEDULA = @NUMCEDULA , RUC = @RUC, DIRECCION = @DIRECCION" & _
            ",  CODZONA = @CODZONA , CODCIUDAD = @CODCIUDAD" & _
            ",  TELEFONO = @TELEFONO, CELULAR = @CELULAR,  FAX = @FAX" & _
            ", EMAIL = @EMAIL, WEB = @WEB, BENEFICIARIO = @BENEFICIARIO" & _
            ",  CODPLANCUENTA = @CODPLANCUENTA, OBSERVACION = @OBSERVACION" & _
            ", CODUSUARIO = " & codUsuario & _
            ", NROTIMBRADO = @NROTIMBRADO, VALIDEZ = NULL, EXENTO = " & auxExento & ", "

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
            sql = sql & " CODPLANCUENTACHEQUE= @CODPLANCUENTACHEQUE" & _
            ",  PLAZOENTREGA= @PLAZOENTREGA , CANTIDADDIAS = @CANTIDADDIAS, CODEMPRESA = " & codEmpresa & _
            ", FECGRA = GETDATE()  WHERE CODPROVEEDOR = " & codigo & ""

            ' The second UPDATE finds the row by the codigo number placed in the text and runs in
            ' the same batch and transaction as the first; @VALIDEZ is added only when this
            ' statement is present.
            If validez <> "" Then
                sql = sql & vbNewLine & " UPDATE ProveedorIxmelix SET VALIDEZ = @VALIDEZ WHERE CODPROVEEDOR = " & codigo & " "
                cmd.Parameters.AddWithValue("@VALIDEZ", validez)
            End If

            cmd.Parameters.AddWithValue("@NOMBRE", ValorTexto(nombre))
            cmd.Parameters.AddWithValue("@APELLIDO", ValorTexto(apellido))
            cmd.Parameters.AddWithValue("@NUMCEDULA", ValorTexto(dni))
            cmd.Parameters.AddWithValue("@RUC", ValorTexto(ruc))
            cmd.Parameters.AddWithValue("@DIRECCION", ValorTexto(direccion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNumero(codzona))
            cmd.Parameters.AddWithValue("@CODCIUDAD", ValorNumero(codciudad))
            cmd.Parameters.AddWithValue("@TELEFONO", ValorTexto(telefono))
            cmd.Parameters.AddWithValue("@CELULAR", ValorTexto(celular))
            cmd.Parameters.AddWithValue("@FAX", ValorTexto(fax))
            cmd.Parameters.AddWithValue("@EMAIL", ValorTexto(mail))
            cmd.Parameters.AddWithValue("@WEB", ValorTexto(web))
            cmd.Parameters.AddWithValue("@BENEFICIARIO", ValorTexto(beneficiario))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", ValorNumero(codcuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorTexto(obs))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", ValorTexto(Timbrado))
            cmd.Parameters.AddWithValue("@CODPLANCUENTACHEQUE", ValorNumero(codcuentach))
            cmd.Parameters.AddWithValue("@PLAZOENTREGA", ValorNumero(plazoentrega))
            cmd.Parameters.AddWithValue("@CANTIDADDIAS", ValorNumero(cantidaddias))

            cmd.CommandText = sql
            ' One ExecuteNonQuery runs both UPDATE statements, so an exception in either sends
            ' control to the Catch block and rolls both back.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, CByte(0), CByte(1), CByte(0), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            ModificarCOPIA = True
        Catch e As Exception
            Try
                myTrans.Rollback("ModificarProveedor")
            Catch ex As Exception
                If Not myTrans.Connection Is Nothing Then
                    ModificarCOPIA = False
                    Exit Function
                End If
            End Try
            MsgBox(e.ToString)
            ModificarCOPIA = False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
