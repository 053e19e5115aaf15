' Saves, reads and exports branch rows of type 2 in the SUCURSAL table through one shared
' connection and command, with an audit entry for each insert, update and delete. Insertar,
' Modificar and Eliminar open the connection, start a named ReadCommitted transaction, run their
' SQL, hand the still-transactional command to the audit object, then commit or roll back. The
' lookup methods refill and return the same field DataTables on every call. Exportartxt is meant
' to receive the table from DsRecorrerDatos and writes it as fixed-width lines to a text file.
Imports BD, System.Data, System.Data.SqlClient, Funcion
Public Class SentLote
    Private objFuncion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private objCadenas As New Funcion.Cadenas

    ''' <summary>
    ''' Connection, command, transaction, SQL text and adapter are instance fields reused by every
    ''' method, so calls on one instance must not overlap. Each method opens the connection with
    ''' ser.Abrir and closes it with ser.Cerrar in its Finally block.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' These tables are cleared and refilled on each call, so a caller holding a table from an
    ''' earlier call sees it change. dtCodigo is shared by both code lookups, and dtDescripcion by
    ''' both description lookups.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtZona As New DataTable("ZONA")
    Dim dt As New DataTable("DATOS")
    Dim dr As System.Data.SqlClient.SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' The command and connection are created once here and rebound to the connection inside each
    ''' method.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    ''' <summary>
    ''' Returns True only after the row and its audit entry are both committed. On any failure it
    ''' returns False and the transaction is rolled back.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codzona As String, _
                             ByVal direccion As String, ByVal telefono As String, _
                             ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal codSucursalPertenece As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarSucursal")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' "NULL" is used as an internal marker, turned into DBNull when the parameters are built.
        ' A missing zone and a parent code of "0" both end up as SQL NULL.
        If codzona Is Nothing Then codzona = "NULL"
        If codSucursalPertenece = "0" Then codSucursalPertenece = "NULL"

        Try

            sql = ""
            ' The new key is MAX(CODSUCURSAL)+1, read under UPDLOCK and HOLDLOCK inside the
            ' transaction so that concurrent inserts wait instead of reading the same maximum. An
            ' empty table yields 1, and a current maximum of 41 yields 42. New rows always get
            ' ESTADO 0 and TIPO 2.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODSUCURSAL), 0) + 1 FROM SUCURSAL WITH (UPDLOCK, HOLDLOCK)) INSERT INTO SUCURSAL(CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODZONA, DIRECCION, TELEFONO, CODUSUARIO, CODEMPRESA, FECGRA, CODSUCURSALPERTENECE, ESTADO, TIPO) VALUES(@CODIGO, @NUMSUCURSAL, @DESSUCURSAL, @CODZONA" & _
                  ", @DIRECCION, @TELEFONO, " & codUsuario & ", " & codEmpresa & _
                  ", GETDATE(), @CODSUCURSALPERTENECE, 0 , 2 )"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMSUCURSAL", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESSUCURSAL", If(descripcion, ""))
            ' If(codzona = "NULL", ...) needs CObj so that both branches are Object, which lets
            ' either DBNull or the string be passed.
            cmd.Parameters.AddWithValue("@CODZONA", If(codzona = "NULL", CObj(DBNull.Value), codzona))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSALPERTENECE", If(codSucursalPertenece = "NULL", CObj(DBNull.Value), codSucursalPertenece))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The parameters are cleared before the audit call, which reuses the same command
            ' object.
            cmd.Parameters.Clear()
            ' The audit call gets cmd while it still carries myTrans, before Commit. The flags
            ' 1,0,0 mark an insert, 0,1,0 in Modificar mark an update, and 0,0,1 in Eliminar mark
            ' a delete.
            auditoria.InsertarTabla("Depósito", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarSucursal")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then Return False
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' codigo selects the row by key, while numcodigo is the user-facing number stored in
    ''' NUMSUCURSAL and written to the audit entry. The row's ESTADO is reset to 0 and its TIPO set
    ''' to 2.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Int64, ByVal numcodigo As String, ByVal descripcion As String, ByVal codzona As String, _
                             ByVal direccion As String, ByVal telefono As String, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, _
                             ByVal codSucursalPertenece As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarSucursal")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If codzona Is Nothing Then codzona = "NULL"
        If codSucursalPertenece = "0" Then codSucursalPertenece = "NULL"

        Try

            sql = ""
            ' FECGRA is restamped with the server time on every update. Only the key and the user
            ' code are put into the SQL text directly; the other fields are passed as parameters.
            sql = "UPDATE SUCURSAL SET NUMSUCURSAL = @NUMSUCURSAL, " & _
                  " DESSUCURSAL = @DESSUCURSAL, CODZONA = @CODZONA" & _
                  ", DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), CODSUCURSALPERTENECE = @CODSUCURSALPERTENECE, ESTADO = 0 , TIPO = 2 WHERE CODSUCURSAL = " & codigo & ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMSUCURSAL", If(numcodigo, ""))
            cmd.Parameters.AddWithValue("@DESSUCURSAL", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@CODZONA", If(codzona = "NULL", CObj(DBNull.Value), codzona))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSALPERTENECE", If(codSucursalPertenece = "NULL", CObj(DBNull.Value), codSucursalPertenece))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Depósito", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarSucursal")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then Return False
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Both deletes and the audit entry run in one transaction, so an error in any of them undoes
    ''' all of them.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Int64, ByVal numcodigo As String, ByVal descripcion As String, _
                                ByVal codUsuario As Int64, ByVal codEmpresa As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarSucursal")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only product rows for the branch with CANTIDAD = 0 are removed first. Rows holding
            ' stock are left in place for the next statement to meet.
            sql = "DELETE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo & " AND CANTIDAD = 0"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM SUCURSAL WHERE CODSUCURSAL = " & codigo & " "
            ' CommandTimeout is in seconds and stays set on the shared command for every later
            ' call on this instance.
            cmd.CommandTimeout = 30000000
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Depósito", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarSucursal")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Returns the keys of the company's type-2 branches. Any error is swallowed, so the caller
    ''' gets an empty table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Int64) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = " & codigo & " AND TIPO = 2"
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
    ''' Runs the same query as DsRecorrerCodigo into the same dtCodigo.
    ''' </summary>
    Public Function DsRecorrerCodigoDeposito(ByVal codigo As Int64) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = " & codigo & "  AND TIPO = 2 "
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
    ''' Returns at most one row for the branch key.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Int64) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Both left joins keep branches that have no zone or no parent. A missing zone comes back
        ' as 0 and ' ', and a missing parent as 0 and ''. That 0 matches the "0" that Insertar and
        ' Modificar turn back into NULL.
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(S.CODZONA,0) AS CODZONA, ISNULL(RTRIM(Z.DESZONA),' ') AS DESZONA, RTRIM(S.DIRECCION) AS DIRECCION, RTRIM(S.TELEFONO) AS TELEFONO, ISNULL(SP.CODSUCURSAL, 0) AS CODSUCURSALPERTENECE, ISNULL(RTRIM(SP.NUMSUCURSAL), '') AS NUMSUCURSALPERTENECE, ISNULL(RTRIM(SP.DESSUCURSAL), '') AS DESSUCURSALPERTENECE " & _
        "FROM SUCURSAL S LEFT OUTER JOIN ZONA Z " & _
        "ON S.CODZONA = Z.CODZONA " & _
        "LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " & _
        "WHERE S.CODSUCURSAL = " & codigo & " AND S.TIPO = 2  "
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
    ''' Same query and target table as DsRecorrerDescripcion.
    ''' </summary>
    Public Function DsRecorrerDescripcionDeposito(ByVal codigo As Int64) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(S.CODZONA,0) AS CODZONA, ISNULL(RTRIM(Z.DESZONA),' ') AS DESZONA, RTRIM(S.DIRECCION) AS DIRECCION, RTRIM(S.TELEFONO) AS TELEFONO, ISNULL(SP.CODSUCURSAL, 0) AS CODSUCURSALPERTENECE, ISNULL(RTRIM(SP.NUMSUCURSAL), '') AS NUMSUCURSALPERTENECE, ISNULL(RTRIM(SP.DESSUCURSAL), '') AS DESSUCURSALPERTENECE " & _
        "FROM SUCURSAL S LEFT OUTER JOIN ZONA Z " & _
        "ON S.CODZONA = Z.CODZONA " & _
        "LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " & _
        "WHERE S.CODSUCURSAL = " & codigo & "  AND S.TIPO = 2 "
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
    ''' Lists the company's zones ordered by name, labelled "zone / country / department / city"
    ''' with CODIGO as the value. The inner joins drop zones whose city, department or country row
    ''' is missing.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Int64) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT (RTRIM(Z.DESZONA) +' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD)) AS DESCRIPCION, Z.CODZONA AS CODIGO " & _
              "FROM ZONA Z INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD " & _
              "INNER JOIN DEPARTAMENTO D ON C.CODDEPARTAMENTO = D.CODDEPARTAMENTO  " & _
              "INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
              "LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = CODSUCURSALPERTENECE " & _
              "WHERE Z.CODEMPRESA = " & codEmpresa & " ORDER BY Z.DESZONA"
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
    ''' Unlike the other lookups, this method rethrows errors to the caller.
    ''' </summary>
    Public Function DsRecorrerDatos(ByVal codigo_empresa As Int64) As DataTable

        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Rows whose CODSUCURSALPERTENECE is NULL are excluded too, because NULL <> 1 is not true
        ' in SQL. ISNULL keeps the two text columns from being DBNull, which the String
        ' assignments in Exportartxt could not convert.
        sql = " SELECT ISNULL(NUMSUCURSAL,'') AS NUMSUCURSAL, ISNULL(DESSUCURSAL, '') AS DESSUCURSAL, ESTADO " & _
              " FROM SUCURSAL WHERE CODSUCURSALPERTENECE <> 1 AND CODSUCURSALPERTENECE <> 6 AND CODEMPRESA = " & codigo_empresa & "  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Each line is the number padded or cut to 10 characters, then the description at 50, then
    ''' ESTADO with no separator. The file is named sucursales.txt and is written as plain text into
    ''' the given directory, replacing any existing file of that name. Returns False on any error.
    ''' </summary>
    Public Function Exportartxt(ByVal direccion As String, _
                                ByVal codEmpresa As Int64, ByVal dt As DataTable) As Boolean

        Try
            Dim rch As New System.Windows.Forms.RichTextBox
            rch.Text = ""

            For I As Integer = 0 To (dt.Rows.Count - 1)
                With dt

                    Dim STR_NUMSUCURSAL As String = ""
                    Dim STR_DESSUCURSAL As String = ""
                    Dim STR_ESTADO As String = ""
                    Dim STR_CONCAT As String = ""

                    STR_NUMSUCURSAL = .Rows(I)("NUMSUCURSAL")
                    STR_DESSUCURSAL = .Rows(I)("DESSUCURSAL")
                    STR_ESTADO = .Rows(I)("ESTADO")

                    STR_CONCAT = recorte(STR_NUMSUCURSAL.Trim) & recorte2(STR_DESSUCURSAL) & STR_ESTADO
                    rch.AppendText(STR_CONCAT & vbNewLine)
                End With
            Next

            ' A trailing backslash is added so that the file name is joined as a path segment.
            ' With "C:\out" the result is "C:\out\sucursales.txt".
            If Not direccion.EndsWith("\") Then
                direccion = direccion & "\"
            End If

            Dim nombreArchivo As String = "sucursales"
            Dim ruta As String = direccion & nombreArchivo & ".txt"
            rch.SaveFile(ruta, System.Windows.Forms.RichTextBoxStreamType.PlainText)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Strips apostrophes and periods, then fits the text to a 10-character column.
    ''' </summary>
    Private Function recorte(ByVal descripcion As String) As String
        descripcion = descripcion.ToString
        descripcion = descripcion.Replace("'", "")
        descripcion = descripcion.Replace(".", "")

        If descripcion.Trim.Length > 10 Then
            descripcion = Funcion.Cadenas.Truncar(descripcion, 10)
        Else
            Dim LongitudTexto As Integer = descripcion.Trim.Length
            ' For "AB" the trimmed length is 2, so CantidadEspacios is 8. Truncar is applied to
            ' the ten-space string with that count, and the result follows the trimmed text.
            Dim CantidadEspacios As Integer = 10 - LongitudTexto
            Dim STRESPACIO As String = "          "
            STRESPACIO = Funcion.Cadenas.Truncar(STRESPACIO, CantidadEspacios)
            descripcion = descripcion.Trim & STRESPACIO
            Dim LONGTEXTOSALIDA As Integer = descripcion.Length
        End If

        Return descripcion
    End Function

    ''' <summary>
    ''' Does the same as recorte, but for a 50-character column using a 50-space string. A
    ''' 3-character description gets 47 spaces.
    ''' </summary>
    Private Function recorte2(ByVal descripcion As String) As String
        descripcion = descripcion.ToString
        descripcion = descripcion.Replace("'", "")
        descripcion = descripcion.Replace(".", "")

        If descripcion.Trim.Length > 50 Then
            descripcion = Funcion.Cadenas.Truncar(descripcion, 50)
        Else
            Dim LongitudTexto As Integer = descripcion.Trim.Length
            Dim CantidadEspacios As Integer = 50 - LongitudTexto
            Dim STRESPACIO As String = "                                                  "
            STRESPACIO = Funcion.Cadenas.Truncar(STRESPACIO, CantidadEspacios)
            descripcion = descripcion.Trim & STRESPACIO
            Dim LONGTEXTOSALIDA As Integer = descripcion.Length
        End If

        Return descripcion
    End Function

    ''' <summary>
    ''' Sets ESTADO for one branch of one company as a single statement. No new transaction is begun
    ''' and no audit entry is written. Returns False and shows the error on failure.
    ''' </summary>
    Public Function ActualizarEstado(ByVal codigo As Int64, ByVal codEmpresa As Int64, ByVal estado As String) As Boolean
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE SUCURSAL SET ESTADO = @ESTADO WHERE CODSUCURSAL = " & codigo & " AND CODEMPRESA = " & codEmpresa
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@ESTADO", estado)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
End Class
