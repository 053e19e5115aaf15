' Maintains depot rows in the SUCURSAL table, marked TIPO = 1: it inserts, updates and deletes
' them, looks them up, changes their state and writes a fixed-width text export. Each write method
' opens the shared connection through ser and starts a named ReadCommitted transaction. It then
' runs its SQL and passes the same command to auditoria.InsertarTabla before committing. Any
' exception rolls the transaction back and returns False. Each read method clears a DataTable held
' in a field, fills it and returns that same instance. Every method reuses one connection, one
' command and the sql field, so calls must not overlap.
Imports System.Data.SqlClient
Imports Funcion
Imports SentAuditoria

Public Class SentDepositos

#Region "VARIABLES"

    ''' <summary>
    ''' Funcion.Funcion instance; no method in this class calls it.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer used by Insertar, Modificar and Eliminar; each passes a different flag pattern:
    ''' 1,0,0, then 0,1,0, then 0,0,1.
    ''' </summary>
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every method brackets its database work with ser.Abrir(sqlc) and ser.Cerrar(sqlc), the
    ''' latter in a Finally block.
    ''' </summary>
    Private ser As BD.ABD
    ''' <summary>
    ''' One connection and one command serve every method, which overwrites CommandText, Connection
    ''' and Parameters; a call started while another is running would replace that call's command
    ''' state.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Set by the three write methods; ActualizarEstado attaches whatever transaction this field
    ''' last held.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' The read methods reuse these tables: a later call clears the rows of a table a caller may
    ''' still be holding.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtZona As New DataTable("ZONA")
    Private dt As New DataTable("DATOS")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' Supplies Truncar, which recorte and recorte2 use to cut text and padding.
    ''' </summary>
    Private CADENAS As New Funcion.Cadenas()


#End Region

#Region "CONSTRUCTOR DE LA CLASE"

    ''' <summary>
    ''' The connection is created without settings here and is handed to ser.Abrir on every call.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

#End Region

#Region "FUNCIONES"

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codzona As String, ByVal direccion As String, ByVal telefono As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursalPertenece As String, ByVal codCentro As String, ByVal ctrl_bascula As Int16) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarSucursal")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' Nothing becomes the marker "NULL", which ValorNulo later turns into DBNull.Value.
        If codzona Is Nothing Then
            codzona = "NULL"
        End If
        ' "0" means no cost center: "0" becomes "NULL", then DBNull.Value, so the column stores
        ' NULL; "5" stays "5".
        If codCentro = "0" Then
            codCentro = "NULL"
        End If
        If codSucursalPertenece = "0" Then
            codSucursalPertenece = "NULL"
        End If
        Try
            sql = ""
            ' The new CODSUCURSAL is MAX + 1, read under UPDLOCK and HOLDLOCK so the lock lasts
            ' until the transaction ends and two concurrent inserts cannot get the same number.
            ' With an empty table ISNULL gives 0 + 1 = 1; with a maximum of 7 it gives 8. New rows
            ' always start with ESTADO 0 and TIPO 1, and the read methods filter on TIPO = 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODSUCURSAL), 0) + 1 FROM SUCURSAL WITH (UPDLOCK, HOLDLOCK)) INSERT INTO SUCURSAL(CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODZONA, DIRECCION, TELEFONO, CODUSUARIO, CODEMPRESA, FECGRA, CODSUCURSALPERTENECE, ESTADO, TIPO, CODCENTRO, CONTROLBASCULA) VALUES(@CODIGO, @NUMSUCURSAL, @DESSUCURSAL, @CODZONA, @DIRECCION, @TELEFONO, " & codUsuario & ", " & codEmpresa & ", GETDATE(), @CODSUCURSALPERTENECE, 0 , 1, @CODCENTRO, " & ctrl_bascula & " )"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMSUCURSAL", Texto(codigo))
            cmd.Parameters.AddWithValue("@DESSUCURSAL", Texto(descripcion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNulo(codzona))
            cmd.Parameters.AddWithValue("@DIRECCION", Texto(direccion))
            cmd.Parameters.AddWithValue("@TELEFONO", Texto(telefono))
            cmd.Parameters.AddWithValue("@CODSUCURSALPERTENECE", ValorNulo(codSucursalPertenece))
            cmd.Parameters.AddWithValue("@CODCENTRO", ValorNulo(codCentro))
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before the audit call so that its use of cmd starts from an
            ' empty collection.
            cmd.Parameters.Clear()
            ' The audit call receives cmd, which is still bound to myTrans, and Commit runs only
            ' after it returns; an exception from it rolls back the insert.
            auditoria.InsertarTabla("Depósito", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If Rollback itself throws, the method still returns False; both branches end in
                ' False.
                myTrans.Rollback("InsertarSucursal")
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
    ''' codigo is the numeric CODSUCURSAL that selects the row; numcodigo is the NUMSUCURSAL text
    ''' written into it and passed to the audit entry.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codzona As String, ByVal direccion As String, ByVal telefono As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursalPertenece As String, ByVal codCentro As String, ByVal ctrl_bascula As Int16) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarSucursal")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If codzona Is Nothing Then
            codzona = "NULL"
        End If
        If codSucursalPertenece = "0" Then
            codSucursalPertenece = "NULL"
        End If
        ' Unlike Insertar, Nothing is also mapped here, though ValorNulo would turn Nothing into
        ' DBNull.Value anyway.
        If codCentro Is Nothing OrElse codCentro = "0" Then
            codCentro = "NULL"
        End If
        Try
            sql = ""
            ' The update resets ESTADO to 0 and TIPO to 1 and changes CODUSUARIO and FECGRA, but
            ' it never writes CODEMPRESA.
            sql = "UPDATE SUCURSAL SET NUMSUCURSAL = @NUMSUCURSAL,  DESSUCURSAL = @DESSUCURSAL, CODZONA = @CODZONA, DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), CODSUCURSALPERTENECE = @CODSUCURSALPERTENECE, ESTADO = 0 , TIPO = 1, CODCENTRO = @CODCENTRO, CONTROLBASCULA = " & ctrl_bascula & " WHERE CODSUCURSAL = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMSUCURSAL", Texto(numcodigo))
            cmd.Parameters.AddWithValue("@DESSUCURSAL", Texto(descripcion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNulo(codzona))
            cmd.Parameters.AddWithValue("@DIRECCION", Texto(direccion))
            cmd.Parameters.AddWithValue("@TELEFONO", Texto(telefono))
            cmd.Parameters.AddWithValue("@CODSUCURSALPERTENECE", ValorNulo(codSucursalPertenece))
            cmd.Parameters.AddWithValue("@CODCENTRO", ValorNulo(codCentro))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Depósito", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarSucursal")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Only this write method shows the exception text to the user before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarSucursal")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only PRODUCTOSUCURSAL rows with zero quantity are removed. Rows with stock remain,
            ' and if the SUCURSAL delete then throws, the rollback restores the removed rows too.
            sql = "DELETE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo & " AND CANTIDAD = 0"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM SUCURSAL WHERE CODSUCURSAL = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Depósito", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarSucursal")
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
    ''' Returns the CODSUCURSAL values of a company's depots. On failure the exception is discarded
    ''' and the table comes back with whatever rows were filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = " & codigo & " AND TIPO = 1"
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
    ''' Runs the same query as DsRecorrerCodigo but shows any error in a message box.
    ''' </summary>
    Public Function DsRecorrerCodigoDeposito(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = " & codigo & "  AND TIPO = 1 "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Both joins are LEFT OUTER, so a depot without a zone or parent still returns a row.
        ' Missing values come back as 0 or blank. A depot without a parent reports
        ' CODSUCURSALPERTENECE 0, which Insertar and Modificar turn back into NULL. The second
        ' SUCURSAL alias, SP, reads the parent's number and name.
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(S.CODZONA,0) AS CODZONA, " _
            & "ISNULL(RTRIM(Z.DESZONA),' ') AS DESZONA, RTRIM(S.DIRECCION) AS DIRECCION, RTRIM(S.TELEFONO) AS TELEFONO, " _
            & "ISNULL(SP.CODSUCURSAL, 0) AS CODSUCURSALPERTENECE, ISNULL(RTRIM(SP.NUMSUCURSAL), '') AS NUMSUCURSALPERTENECE, " _
            & "ISNULL(RTRIM(SP.DESSUCURSAL), '') AS DESSUCURSALPERTENECE, ISNULL(S.CODCENTRO, 0) AS CENTROCOSTO, " _
            & "ISNULL(S.CONTROLBASCULA, 0) AS BASCULA " _
            & " FROM SUCURSAL S LEFT OUTER JOIN ZONA Z" _
            & " ON S.CODZONA = Z.CODZONA LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " _
            & " WHERE S.CODSUCURSAL = " & codigo & " AND S.TIPO = 1  "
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
    ''' Returns the same columns and filter as DsRecorrerDescripcion, into the same shared table.
    ''' </summary>
    Public Function DsRecorrerDescripcionDeposito(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " _
            & "ISNULL(S.CODZONA,0) AS CODZONA, ISNULL(RTRIM(Z.DESZONA),' ') AS DESZONA, " _
            & "RTRIM(S.DIRECCION) AS DIRECCION, RTRIM(S.TELEFONO) AS TELEFONO, " _
            & "ISNULL(SP.CODSUCURSAL, 0) AS CODSUCURSALPERTENECE, ISNULL(RTRIM(SP.NUMSUCURSAL), '') " _
            & "AS NUMSUCURSALPERTENECE, ISNULL(RTRIM(SP.DESSUCURSAL), '') AS DESSUCURSALPERTENECE," _
            & "ISNULL(S.CODCENTRO, 0) AS CENTROCOSTO, " _
            & "ISNULL(S.CONTROLBASCULA, 0) AS BASCULA " _
            & "FROM SUCURSAL S LEFT OUTER JOIN ZONA Z ON S.CODZONA = Z.CODZONA " _
            & "LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " _
            & "WHERE S.CODSUCURSAL = " & codigo & "  AND S.TIPO = 1 "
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
    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Each option reads "zone / country / department / city". Because of the inner joins, a
        ' zone whose city, department or country row is missing is left out. Results are sorted by
        ' zone name.
        sql = "SELECT (RTRIM(Z.DESZONA) +' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD)) AS DESCRIPCION, Z.CODZONA AS CODIGO FROM ZONA Z INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD INNER JOIN DEPARTAMENTO D ON C.CODDEPARTAMENTO = D.CODDEPARTAMENTO  INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS LEFT OUTER JOIN SUCURSAL SP ON SP.CODSUCURSAL = CODSUCURSALPERTENECE WHERE Z.CODEMPRESA = " & codEmpresa & " ORDER BY Z.DESZONA"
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
    Public Function DsRecorrerDatos(ByVal codigo_empresa As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' A row whose CODSUCURSALPERTENECE is NULL fails both <> comparisons in SQL, so it is
        ' excluded along with the two listed values. ESTADO is returned without ISNULL.
        sql = " SELECT ISNULL(NUMSUCURSAL,'') AS NUMSUCURSAL, ISNULL(DESSUCURSAL, '') AS DESSUCURSAL, ESTADO " _
            & " FROM SUCURSAL WHERE CODSUCURSALPERTENECE <> 1 AND CODSUCURSALPERTENECE <> 6 AND CODEMPRESA = " & codigo_empresa & "  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The RichTextBox only serves as a text buffer that SaveFile writes out as plain text. Any
    ''' exception, such as a null ESTADO that cannot convert to String or an unwritable folder,
    ''' makes the method return False.
    ''' </summary>
    Public Function Exportartxt(ByVal direccion As String, ByVal codEmpresa As Long, ByVal dt As DataTable) As Boolean
        Try
            Using rtb As New RichTextBox
            rtb.Text = ""
            With dt
                For i As Integer = 0 To .Rows.Count - 1
                    Dim numsucursal As String = ""
                    Dim dessucursal As String = ""
                    Dim estado As String = ""
                    Dim datos As String = ""
                    numsucursal = dt.Rows(i)!NUMSUCURSAL
                    dessucursal = dt.Rows(i)!DESSUCURSAL
                    estado = dt.Rows(i)!ESTADO
                    ' Each line is a 10-character number field, a 50-character description field,
                    ' then the state and CRLF.
                    datos = recorte(numsucursal.Trim) & recorte2(dessucursal) & estado
                    rtb.AppendText(datos & Chr(13) + Chr(10))
                Next
            End With
            ' A trailing backslash is added so that "C:\exp" yields "C:\exp\sucursales.txt"; an
            ' existing file of that name is replaced.
            If Not direccion.EndsWith("\") Then
                direccion = direccion & "\"
            End If
            Dim nombre As String
            nombre = "sucursales"
            Dim Arch0 = direccion & nombre & ".txt"
            rtb.SaveFile(Arch0, RichTextBoxStreamType.PlainText)
            Return True
            End Using
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Apostrophes and periods are removed before the length test, so "A.1" is measured as "A1".
    ''' </summary>
    Private Function recorte(ByVal descripcion As String) As String
        descripcion = descripcion.ToString
        descripcion = descripcion.Replace("'", "")
        descripcion = descripcion.Replace(".", "")
        ' Longer text goes to Truncar with a width of 10 without being trimmed first; shorter text
        ' is trimmed and padded.
        If descripcion.Trim.Length > 10 Then
            descripcion = CADENAS.Truncar(descripcion, 10)
        Else
            Dim resultado As Integer = descripcion.Trim.Length
            ' This is the padding width: for "A12" it is 10 - 3 = 7, and that count is passed to
            ' Truncar to cut the ten-space string.
            Dim repetir As Integer = 10 - resultado
            Dim Espacio As String = "          "
            Espacio = CADENAS.Truncar(Espacio, repetir)
            descripcion = descripcion.Trim & Espacio
            Dim termino As Integer = descripcion.Length
        End If
        Return descripcion
    End Function

    ''' <summary>
    ''' Same rule as recorte with a width of 50; Exportartxt passes the description untrimmed, so
    ''' only this else branch trims it.
    ''' </summary>
    Private Function recorte2(ByVal descripcion As String) As String
        descripcion = descripcion.ToString
        descripcion = descripcion.Replace("'", "")
        descripcion = descripcion.Replace(".", "")
        If descripcion.Trim.Length > 50 Then
            descripcion = CADENAS.Truncar(descripcion, 50)
        Else
            Dim resultado As Integer = descripcion.Trim.Length
            Dim repetir As Integer = 50 - resultado
            Dim Espacio As String = "                                                  "
            Espacio = CADENAS.Truncar(Espacio, repetir)
            descripcion = descripcion.Trim & Espacio
            Dim termino As Integer = descripcion.Length
        End If
        Return descripcion
    End Function

    ''' <summary>
    ''' Turns Nothing into an empty string so that text columns receive "" instead of a missing
    ''' value.
    ''' </summary>
    Private Function Texto(ByVal valor As String) As String
        If valor Is Nothing Then
            Return ""
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Both Nothing and the literal "NULL" become DBNull.Value. This is why callers rewrite "0" as
    ''' "NULL", and why a real value spelled NULL would also be stored as a database null.
    ''' </summary>
    Private Function ValorNulo(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Runs without beginning a transaction of its own. Filtering on both code and company means a
    ''' code belonging to another company updates nothing, yet the method still returns True because
    ''' the affected-row count is ignored.
    ''' </summary>
    Public Function ActualizarEstado(ByVal codigo As Long, ByVal codEmpresa As Long, ByVal estado As String) As Boolean
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE SUCURSAL SET ESTADO = @ESTADO WHERE CODSUCURSAL = " & codigo & " AND CODEMPRESA = " & codEmpresa
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@ESTADO", ValorNulo(estado))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

End Class
