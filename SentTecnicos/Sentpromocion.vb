' Creates, updates and deletes discount promotions in PROMOCION and draws in CONFIGURACION_SORTEO,
' and reads them back as DataTables or single codes. Each write method opens the shared connection
' with ser.Abrir, starts a named ReadCommitted transaction, runs one statement on the shared cmd,
' then writes an audit row through auditoria.InsertarTabla with that same cmd so it joins the
' transaction, and commits. A failure rolls back and returns False, and ser.Cerrar runs in every
' Finally. Connection, command, transaction, reader and both DataTables are instance fields, so
' each call overwrites the state left by the previous one.
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria
Imports BD.ABD


Public Class Sentpromocion
    Dim objFuncion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection and one command serve every method. Each call hands sqlc to ser.Abrir first
    ''' and ser.Cerrar last, and re-points cmd.Connection and cmd.Transaction before using it.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    ''' <summary>
    ''' Holds the transaction of the write in progress. Its Rollback call passes the same name given
    ''' to BeginTransaction in that method.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Shared by DsRecorrerCodigo and DsRecorrerCodigoSorteo and returned by reference, so either
    ''' call clears rows a caller may still be holding.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' "NULL" is the sentinel that Insertar and Modificar put into a family, line or rubro code
    ''' when it is 0. Mapping it to DBNull.Value makes the column get SQL NULL rather than that
    ''' text. Any other string passes through unchanged.
    ''' </summary>
    Private Function ValorONulo(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' The caller's codigo is used only for the audit row. The inserted CODPROMOCION is computed on
    ''' the server inside the batch. Returns True only after the commit succeeds.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal codfamilia As String, ByVal codlinea As String, ByVal codrubro As String,
        ByVal descuento As String, ByVal fechadesde As Date, ByVal fechahasta As Date, ByVal lun As Integer, ByVal mar As Integer,
        ByVal mie As Integer, ByVal jue As Integer, ByVal vie As Integer, ByVal sab As Integer, ByVal dom As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal tipofactura As Short) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPROMOCION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        descuento = descuento
        ' Dots are treated as thousands separators and the comma as the decimal mark, e.g.
        ' "1.234,5" becomes "1234,5" and then "1234.5", the form the server parses.
        descuento = descuento.Replace(".", "")
        descuento = descuento.Replace(",", ".")
        ' Comparing a String with 0 converts it to a number, so "0" or "00" becomes the NULL
        ' sentinel. Every other code stays as the caller's text.
        If codfamilia = 0 Then
            codfamilia = "NULL"
        End If
        If codlinea = 0 Then
            codlinea = "NULL"
        End If
        If codrubro = 0 Then
            codrubro = "NULL"
        End If
        ' -1 is VB True converted to Integer and is stored as 1. 0 and any other value are stored
        ' as given. The same rule applies to every day below.
        If lun = -1 Then
            lun = 1
        End If
        If mar = -1 Then
            mar = 1
        End If
        If mie = -1 Then
            mie = 1
        End If
        If jue = -1 Then
            jue = 1
        End If
        If vie = -1 Then
            vie = 1
        End If
        If sab = -1 Then
            sab = 1
        End If
        If dom = -1 Then
            dom = 1
        End If

        Try
            sql = ""
            ' UPDLOCK with HOLDLOCK keeps the MAX range locked until the transaction ends, so
            ' concurrent inserts wait instead of reading the same maximum. The code is numbered
            ' over the whole table, not per company. The first row gets 1 via ISNULL(MAX, 0) + 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & vbCrLf &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODPROMOCION), 0) + 1 FROM PROMOCION WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf &
                  "INSERT INTO PROMOCION(CODPROMOCION,CODFAMILIA,CODLINEA,CODRUBRO,CODUSUARIO,CODEMPRESA,FECGRA ,DESDEFECHA,HASTAFECHA ,PORCENDESC,LUN,MAR,MIE,JUE,VIE,SAB,DOM, TipoVenta) " & vbCrLf &
                  "VALUES(@CODIGO, @CODFAMILIA, @CODLINEA, @CODRUBRO, @CODUSUARIO, @CODEMPRESA, GETDATE()," & vbCrLf &
                  " @DESDEFECHA, @HASTAFECHA, @PORCENDESC, " & vbCrLf &
                  "@LUN, @MAR, @MIE, @JUE, @VIE, @SAB, @DOM, @TIPOVENTA)"
            cmd.CommandText = sql
            ' cmd is shared, so parameters left by an earlier call are dropped before this
            ' statement's set is added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODFAMILIA", ValorONulo(codfamilia))
            cmd.Parameters.AddWithValue("@CODLINEA", ValorONulo(codlinea))
            cmd.Parameters.AddWithValue("@CODRUBRO", ValorONulo(codrubro))
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@DESDEFECHA", fechadesde)
            cmd.Parameters.AddWithValue("@HASTAFECHA", fechahasta)
            ' The discount is sent as text and the server converts it to the column's type, so
            ' "15.5" from the cleanup above arrives as 15.5.
            cmd.Parameters.AddWithValue("@PORCENDESC", descuento)
            cmd.Parameters.AddWithValue("@LUN", lun)
            cmd.Parameters.AddWithValue("@MAR", mar)
            cmd.Parameters.AddWithValue("@MIE", mie)
            cmd.Parameters.AddWithValue("@JUE", jue)
            cmd.Parameters.AddWithValue("@VIE", vie)
            cmd.Parameters.AddWithValue("@SAB", sab)
            cmd.Parameters.AddWithValue("@DOM", dom)
            cmd.Parameters.AddWithValue("@TIPOVENTA", tipofactura)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Passing cmd puts the audit insert inside myTrans, so it commits or rolls back with
            ' the promotion. The three byte arguments are 1,0,0 here, 0,1,0 in the update methods
            ' and 0,0,1 in the delete methods.
            auditoria.InsertarTabla("PROMOCION", codigo, "PORCENTAJE DE DESCUENTO & DESCUENTO & ", CType(1, Byte), CType(0, Byte), CType(0, Byte), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarPROMOCION")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after both the True and the False returns, so the connection is handed back to
            ' ser.Cerrar in every outcome.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Same transaction flow as Insertar, using the transaction name InsertarPROMOCION. tipofactura
    ''' is stored in MODALIDADPAGO.
    ''' </summary>
    Public Function InsertarSorteo(ByVal Nombre As String, ByVal Monto As String,
         ByVal fechadesde As Date, ByVal fechahasta As Date,
         ByVal fechasorteo As Date, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal tipofactura As Short) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPROMOCION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Monto = Monto
        Monto = Monto.Replace(".", "")
        Monto = Monto.Replace(",", ".")
        ' This code is fetched through objFuncion before the Try and is used only for the audit
        ' row. The inserted CODSORTEO is recomputed inside the batch without lock hints, so the
        ' two are computed separately.
        Dim sorteo As Integer = objFuncion.ExecuteScalar("Select isnull(max(CODSORTEO),0) + 1  from CONFIGURACION_SORTEO")
        Try
            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & vbCrLf &
                  "SET @CODIGO = (Select isnull(max(CODSORTEO),0) + 1  from CONFIGURACION_SORTEO) " & vbCrLf &
                  "INSERT INTO CONFIGURACION_SORTEO(CODSORTEO,NOMBREPROMO,DESDEFECHA,HASTAFECHA,CODUSUARIO,CODEMPRESA,FECGRA ,FECHASORTEO,MONTOMINIMO, MODALIDADPAGO) " & vbCrLf &
                  "VALUES(@CODIGO, @NOMBRE, @DESDEFECHA, @HASTAFECHA, @CODUSUARIO, @CODEMPRESA, GETDATE()," & vbCrLf &
                  " @FECHASORTEO, @MONTOMINIMO, @MODALIDADPAGO)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing value would leave the parameter unsupplied and fail the command, so a
            ' missing name is stored as an empty string.
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre, ""))
            cmd.Parameters.AddWithValue("@DESDEFECHA", fechadesde)
            cmd.Parameters.AddWithValue("@HASTAFECHA", fechahasta)
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@FECHASORTEO", fechasorteo)
            ' Monto went through the same separator cleanup as a promotion discount, e.g.
            ' "100.000,00" becomes "100000.00".
            cmd.Parameters.AddWithValue("@MONTOMINIMO", Monto)
            cmd.Parameters.AddWithValue("@MODALIDADPAGO", tipofactura)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("CONFIGURACION_SORTEO", sorteo, "SORTEO  & DESCUENTO & ", CType(1, Byte), CType(0, Byte), CType(0, Byte), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            InsertarSorteo = True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarPROMOCION")
            Catch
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
    ''' Unlike Insertar, the dates and day flags arrive as strings. The checks against 0 and -1
    ''' convert them numerically, and the dates are converted by the server when the statement runs.
    ''' </summary>
    Public Function Modificar(ByVal codigo As String, ByVal codfamilia As String, ByVal codlineA As String, ByVal codrubro As String,
                  ByVal descuento As String, ByVal fechadesde As String, ByVal fechahasta As String, ByVal lun As String, ByVal mar As String,
                  ByVal mie As String, ByVal jue As String, ByVal vie As String, ByVal sab As String, ByVal dom As String, ByVal codUsuario As Long,
                  ByVal codEmpresa As Long, ByVal TipoVenta As Short) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPROMOCION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If codfamilia = 0 Then
            codfamilia = "NULL"
        End If
        If codlineA = 0 Then
            codlineA = "NULL"
        End If
        If codrubro = 0 Then
            codrubro = "NULL"
        End If
        If lun = -1 Then
            lun = 1
        End If
        If mar = -1 Then
            mar = 1
        End If
        If mie = -1 Then
            mie = 1
        End If
        If jue = -1 Then
            jue = 1
        End If
        If vie = -1 Then
            vie = 1
        End If
        If sab = -1 Then
            sab = 1
        End If
        If dom = -1 Then
            dom = 1
        End If
        Try
            sql = ""
            ' CODPROMOCION is assigned its own value. The WHERE clause picks the row, and FECGRA
            ' is reset to the server time on every update. If no row matches, nothing is changed,
            ' yet the audit row is still written and True returned.
            sql = "UPDATE PROMOCION " & vbCrLf &
                  "SET  CODPROMOCION= @CODPROMOCION," & vbCrLf &
                  "CODFAMILIA=@CODFAMILIA,CODLINEA= @CODLINEA, CODRUBRO=@CODRUBRO,CODUSUARIO=@CODUSUARIO,FECGRA=GETDATE(),CODEMPRESA=@CODEMPRESA," & vbCrLf &
                  " DESDEFECHA=@DESDEFECHA,HASTAFECHA=@HASTAFECHA,PORCENDESC= @PORCENDESC, " & vbCrLf &
                  "LUN=@LUN,MAR=@MAR,MIE=@MIE,JUE=@JUE,VIE=@VIE,SAB=@SAB,DOM=@DOM, TipoVenta = @TIPOVENTA " & vbCrLf &
                  "WHERE CODPROMOCION = @CODPROMOCION"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPROMOCION", codigo)
            cmd.Parameters.AddWithValue("@CODFAMILIA", ValorONulo(codfamilia))
            cmd.Parameters.AddWithValue("@CODLINEA", ValorONulo(codlineA))
            cmd.Parameters.AddWithValue("@CODRUBRO", ValorONulo(codrubro))
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@DESDEFECHA", fechadesde)
            cmd.Parameters.AddWithValue("@HASTAFECHA", fechahasta)
            ' Same cleanup as in Insertar, done inline: "2.500,75" is sent as "2500.75".
            cmd.Parameters.AddWithValue("@PORCENDESC", descuento.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@LUN", lun)
            cmd.Parameters.AddWithValue("@MAR", mar)
            cmd.Parameters.AddWithValue("@MIE", mie)
            cmd.Parameters.AddWithValue("@JUE", jue)
            cmd.Parameters.AddWithValue("@VIE", vie)
            cmd.Parameters.AddWithValue("@SAB", sab)
            cmd.Parameters.AddWithValue("@DOM", dom)
            cmd.Parameters.AddWithValue("@TIPOVENTA", TipoVenta)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Bytes 0,1,0 mark this audit row as an update. codigo is the key that was matched.
            auditoria.InsertarTabla("PROMOCION", codigo, "PORCENTAJE DE DESCUENTO & DESCUENTO & ", CType(0, Byte), CType(1, Byte), CType(0, Byte), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPROMOCION")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike the insert and delete methods, the full exception text is shown to the user
            ' after the rollback and before the connection is closed.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates a draw keyed by codigo. CODSORTEO is set to the same value it is matched on. The
    ''' name, dates, minimum amount and tipofactura, stored as MODALIDADPAGO, are all overwritten.
    ''' </summary>
    Public Function ModificarSorteo(ByVal codigo As String, ByVal Nombre As String, ByVal Monto As String,
         ByVal fechadesde As Date, ByVal fechahasta As Date,
         ByVal fechasorteo As Date, ByVal codUsuario As Long,
          ByVal codEmpresa As Long, ByVal tipofactura As Short) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarSORTEO")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE CONFIGURACION_SORTEO " & vbCrLf &
                  "SET CODSORTEO= @CODSORTEO," & vbCrLf &
                  " CODUSUARIO=@CODUSUARIO,FECGRA=GETDATE(),CODEMPRESA=@CODEMPRESA," & vbCrLf &
                  " DESDEFECHA=@DESDEFECHA,HASTAFECHA=@HASTAFECHA,MONTOMINIMO= @MONTOMINIMO, " & vbCrLf &
                  " MODALIDADPAGO = @MODALIDADPAGO " & vbCrLf &
                  ", FECHASORTEO = @FECHASORTEO " & vbCrLf &
                  ", NOMBREPROMO = @NOMBRE " & vbCrLf &
                  "WHERE CODSORTEO = @CODSORTEO"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre, ""))
            cmd.Parameters.AddWithValue("@CODSORTEO", codigo)
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@DESDEFECHA", fechadesde)
            cmd.Parameters.AddWithValue("@HASTAFECHA", fechahasta)
            ' The minimum amount is cleaned inline: "50.000" becomes "50000".
            cmd.Parameters.AddWithValue("@MONTOMINIMO", Monto.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@MODALIDADPAGO", tipofactura)
            cmd.Parameters.AddWithValue("@FECHASORTEO", fechasorteo)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("CONFIGURACION_SORTEO", codigo, " Sorteo con Cupones & DESCUENTO & ", CType(0, Byte), CType(1, Byte), CType(0, Byte), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            ModificarSorteo = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarSORTEO")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Shows the exception text and returns False, like Modificar.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' codigo is a Long, so concatenating it into the statement yields digits only. DESCUENTO is
    ''' used only in the audit text, formatted by the current culture. Deleting zero rows still
    ''' commits and returns True.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal DESCUENTO As Decimal, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPROMOCION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM  PROMOCION " &
                  "WHERE CODPROMOCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Bytes 0,0,1 mark a delete. The audit row goes through the transaction via cmd, so it
            ' is kept only if the commit succeeds.
            auditoria.InsertarTabla("PROMOCION", codigo, "PORCENTAJE DE DESCUENTO " & DESCUENTO & " ", CType(0, Byte), CType(0, Byte), CType(1, Byte), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPROMOCION")
            Catch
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
    ''' Same flow as Eliminar, for CONFIGURACION_SORTEO. nombre is used only to build the audit
    ''' text.
    ''' </summary>
    Public Function EliminarSorteo(ByVal codigo As Long, ByVal nombre As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarSorteo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM  CONFIGURACION_SORTEO " &
                  "WHERE CODSORTEO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("CONFIGURACION_SORTEO", codigo, "Sorteo  " & nombre & " ", CType(0, Byte), CType(0, Byte), CType(1, Byte), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            EliminarSorteo = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarSorteo")
            Catch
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
    ''' Despite its name, codigo filters on CODEMPRESA, so this lists every promotion code of one
    ''' company in ascending order. Errors are swallowed, and the caller gets whatever rows Fill
    ''' loaded, possibly none.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPROMOCION as CODPROMOCION FROM PROMOCION WHERE CODEMPRESA = " & codigo & " ORDER BY CODPROMOCION "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' A new adapter each call wraps the shared cmd. Fill adds the query's columns to
            ' dtCodigo if they are missing.
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Uses the same dtCodigo as the promotion list. Rows.Clear keeps columns, so once both methods
    ''' have run, the table holds both CODPROMOCION and CODSORTEO, and the column not filled by this
    ''' query is null in every row.
    ''' </summary>
    Public Function DsRecorrerCodigoSorteo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODSORTEO as CODSORTEO FROM CONFIGURACION_SORTEO WHERE CODEMPRESA = " & codigo & " ORDER BY CODSORTEO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns the highest promotion code of one company, or 0 if it has none, thanks to ISNULL.
    ''' For company codes 3 and 7 the result is "7". The Long is converted implicitly to the String
    ''' return type. On error a message box is shown and "0" is returned.
    ''' </summary>
    Public Function UltimoNumero(codEmpresa As Long) As String
        ser.Abrir(sqlc)
        sql = ""
        sql = ""
        sql = "SELECT  ISNULL(MAX(CODPROMOCION), 0) AS ULTIMO FROM PROMOCION WHERE CODEMPRESA = " & codEmpresa & ""
        Dim codigo As Long
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' The aggregate always returns exactly one row, so the loop runs once.
            While dr.Read
                codigo = dr("ULTIMO")
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Closes the reader before the connection goes back to ser.Cerrar.
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return codigo
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' dtDescripcion is shared with DsRecorrerDescripcionSorteo and returned by reference, so
        ' each call replaces the rows a caller may still hold. Errors are shown and leave the
        ' table empty.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Grouping by CODPROMOCION with MAX on every column yields at most one row. The left joins
        ' keep promotions whose family, line or rubro is NULL. Those show code 0 and empty text,
        ' matching the 0 that Insertar turns into NULL. Dates use style 103 (dd/mm/yyyy), and a
        ' missing TipoVenta reads as 3.
        sql = "SELECT ISNULL(PRO.CODPROMOCION,0) AS CODPROMOCION, " & vbCrLf &
              "ISNULL(MAX(RTRIM(FA.CODFAMILIA)), 0) AS CODFAMILIA," & vbCrLf &
              "ISNULL(MAX(RTRIM(FA.NUMFAMILIA)), '') AS NUMFAMILIA, ISNULL(MAX(RTRIM(FA.DESFAMILIA)), '') AS DESFAMILIA," & vbCrLf &
              "ISNULL(MAX(RTRIM(LI.CODLINEA)), 0) AS CODLINEA," & vbCrLf &
              "ISNULL(MAX(RTRIM(Li.NUMLINEA)), '') AS NUMLINEA, ISNULL(MAX(RTRIM(Li.DESLINEA)), '') AS DESLINEA, " & vbCrLf &
              "ISNULL(MAX(RTRIM(RU.CODRUBRO)), 0) AS CODRUBRO," & vbCrLf &
              "ISNULL(MAX(RTRIM(Ru.NUMRUBRO)), '') AS NUMRUBRO, ISNULL(MAX(RTRIM(Ru.DESRUBRO)), '') AS DESRUBRO," & vbCrLf &
              "ISNULL(MAX(CONVERT(VARCHAR(10),PRO.DESDEFECHA,103)), '') AS DESDEFECHA," & vbCrLf &
              "ISNULL(MAX(CONVERT(VARCHAR(10),PRO.HASTAFECHA,103)), '') AS HASTAFECHA," & vbCrLf &
              "ISNULL(MAX(PRO.PORCENDESC), 0) AS PORCENTAJE," & vbCrLf &
              "ISNULL(MAX(PRO.LUN), 0) AS LUN,ISNULL(MAX(PRO.MAR), 0) AS MAR," & vbCrLf &
              "ISNULL(MAX(PRO.MIE), 0) AS MIE,ISNULL(MAX(PRO.JUE), 0) AS JUE,ISNULL(MAX(PRO.VIE), 0) AS VIE," & vbCrLf &
              "ISNULL(MAX(PRO.SAB), 0) AS SAB,ISNULL(MAX(PRO.DOM), 0) AS DOM, isnull(max(PRO.TipoVenta),3) as TipoVenta" & vbCrLf &
              "FROM PROMOCION PRO" & vbCrLf &
              "LEFT OUTER  JOIN FAMILIA FA ON PRO.CODFAMILIA=FA.CODFAMILIA" & vbCrLf &
              "LEFT OUTER  JOIN LINEA LI ON PRO.CODLINEA=LI.CODLINEA" & vbCrLf &
              "LEFT OUTER  JOIN RUBRO RU ON PRO.CODRUBRO=RU.CODRUBRO" & vbCrLf &
              "WHERE CODPROMOCION = " & codigo & " GROUP BY CODPROMOCION ORDER BY CODPROMOCION"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Public Function DsRecorrerDescripcionSorteo(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' One row per draw through the same MAX plus GROUP BY pattern. Dates use style 103. A NULL
        ' MONTOMINIMO reads as 100000 and a NULL MODALIDADPAGO as 2. The filter is by draw code
        ' only, not by company.
        sql = " SELECT ISNULL(CS.CODSORTEO,0) AS CODSORTEO," & vbCrLf &
              "ISNULL(MAX(RTRIM(CONVERT (VARCHAR, CS.DESDEFECHA,103))),'') AS DESDE," & vbCrLf &
              "ISNULL(MAX(RTRIM(CONVERT (VARCHAR, CS.HASTAFECHA,103))),'') AS HASTA," & vbCrLf &
              "ISNULL(MAX(RTRIM(CONVERT (VARCHAR, CS.FECHASORTEO,103))),'') AS FECHASORTEO," & vbCrLf &
              "ISNULL(MAX(RTRIM(CS.NOMBREPROMO)),'') AS NOMBRE," & vbCrLf &
              "ISNULL(MAX(CS.MONTOMINIMO),100000) AS MONTOMINIMO," & vbCrLf &
              "ISNULL(MAX(CS.MODALIDADPAGO),2) AS MODALIDADPAGO" & vbCrLf &
              "FROM CONFIGURACION_SORTEO CS" & vbCrLf &
              "WHERE CS.CODSORTEO = " & codigo & " GROUP BY CS.CODSORTEO ORDER BY CS.CODSORTEO"
        ' Unlike DsRecorrerDescripcion, errors here are swallowed without a message, so the caller
        ' gets the table as Fill left it.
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
    ''' Draw counterpart of UltimoNumero: the highest CODSORTEO of the company, or 0 when there are
    ''' none. Errors are shown and return "0".
    ''' </summary>
    Public Function UltimoNumeroSorteo(codEmpresa As Long) As String
        ser.Abrir(sqlc)
        sql = ""
        sql = ""
        sql = "SELECT  ISNULL(MAX(CODSORTEO), 0) AS ULTIMO FROM CONFIGURACION_SORTEO WHERE CODEMPRESA = " & codEmpresa & ""
        Dim codigo As Long
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                codigo = dr("ULTIMO")
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return codigo
    End Function
End Class
