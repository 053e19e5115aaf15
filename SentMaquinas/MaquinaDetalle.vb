' Maintains the detail rows of MAQUINADETALLE for a machine and a product code. For each pair it
' writes four quantity lines (CODLINEA 1 to 4), checks whether they exist, updates or deletes
' them, and reads them back pivoted into one row per product. Each writing method opens the
' connection through ser, then runs its SQL and an Auditoria entry inside one named transaction on
' the shared cmd and commits. Once inside its Try it reports failure as False rather than
' throwing, and it closes the connection in Finally. All methods reuse the same connection,
' command, transaction and result fields, so two calls on one instance must not overlap. Amounts
' arrive as text with '.' grouping and ',' decimals and are converted before parsing.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class MaquinaDetalle
    Private funcion As New Funcion.Funcion
    Private Auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Private sqlc As New SqlConnection
    Private cmd As New SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private ds As DataSet
    ''' <summary>
    ''' CargarDetPc clears and returns this same instance on every call, so a table kept from an
    ''' earlier call changes with the next one.
    ''' </summary>
    Private dt As New DataTable("Resultado")
    Private dtMaq As New DataTable("Maquina")
    Public Function Insertar(Codigo_Empresa As Long, Codigo_Sucursal As Long, Codigo_Ip As String, Codigo_Comprobante As Long, Rango1 As String, Rango2 As String, ULTIMO As String, Impresora As String, Codigo_Usuario As Long, timbrado As String, validez As String) As Boolean
        ' The result is passed as @TIPO, which the first INSERT matches against
        ' TIPOMAQUINA.CODTIPO to pick that line's CODPRODUCTODET; it is fetched before the
        ' connection is opened.
        Dim tipo As String = funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "CODMAQUINA", Codigo_Ip, Codigo_Empresa)
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMaquinaDet")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            ' Converts ',' decimal and '.' grouping to invariant form: "1.234,5" first loses its
            ' dot to become "1234,5", then becomes "1234.5", which Decimal.Parse with
            ' InvariantCulture reads as 1234.5.
            Rango1 = Rango1.Replace(".", "")
            Rango1 = Rango1.Replace(",", ".")
            Rango2 = Rango2.Replace(".", "")
            Rango2 = Rango2.Replace(",", ".")
            ULTIMO = ULTIMO.Replace(".", "")
            ULTIMO = ULTIMO.Replace(",", ".")
            timbrado = timbrado.Replace(".", "")
            timbrado = timbrado.Replace(",", ".")
            ' Blank amounts are stored as zero: assigning 0 to the String makes it "0", which
            ' parses to 0.
            If Rango1 = "" Then
                Rango1 = 0
            End If
            If Rango2 = "" Then
                Rango2 = 0
            End If
            If ULTIMO = "" Then
                ULTIMO = 0
            End If
            If timbrado = "" Then
                timbrado = 0
            End If
            sql = ""
            ''CAFE
            sql = "INSERT INTO MAQUINADETALLE(CODMAQUINA, CODPRODUCTO, CANTIDAD, CODLINEA, CODPRODUCTODET, REP) VALUES (@CODMAQUINA, " & Codigo_Comprobante & " , @RANGO1, 1, (SELECT CODPRODUCTO FROM TIPOMAQUINA WHERE CODTIPO = @TIPO), 1) "
            sql &= "INSERT INTO MAQUINADETALLE(CODMAQUINA, CODPRODUCTO, CANTIDAD, CODLINEA, CODPRODUCTODET) VALUES (@CODMAQUINA, " & Codigo_Comprobante & " , @RANGO2, 2, 10) "
            sql &= "INSERT INTO MAQUINADETALLE(CODMAQUINA, CODPRODUCTO, CANTIDAD, CODLINEA, CODPRODUCTODET) VALUES (@CODMAQUINA, " & Codigo_Comprobante & " , @ULTIMO, 3, 11) "
            sql &= "INSERT INTO MAQUINADETALLE(CODMAQUINA, CODPRODUCTO, CANTIDAD, CODLINEA, CODPRODUCTODET) VALUES (@CODMAQUINA, " & Codigo_Comprobante & " , @TIMBRADO, 4, 12) "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODMAQUINA", If(Codigo_Ip, ""))
            ' A value that still isn't numeric throws here, before ExecuteNonQuery, so nothing is
            ' inserted and the method returns False.
            cmd.Parameters.AddWithValue("@RANGO1", Decimal.Parse(Rango1, CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@RANGO2", Decimal.Parse(Rango2, CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@ULTIMO", Decimal.Parse(ULTIMO, CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@TIMBRADO", Decimal.Parse(timbrado, CultureInfo.InvariantCulture))
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.ExecuteNonQuery()
            ' Parameters are cleared so the audit call, which receives cmd and with it the open
            ' transaction, starts from an empty list. If the audit throws, the rollback below also
            ' undoes the detail rows.
            cmd.Parameters.Clear()
            ' The flags 1, 0, 0 are the insert form; Modificar passes 0, 1, 0 and Eliminar 0, 0,
            ' 1.
            Auditoria.InsertarTabla("Detalle Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Numero de maquina:" & Codigo_Ip, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The caller gets False whether the rollback succeeds or fails with a SqlException,
            ' and the connection is closed in Finally either way.
            Try
                myTrans.Rollback("InsertarMaquinaDet")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function ExisteDetPc(Codigo_Ip As String, Codigo_Sucursal As Long, Codigo_Empresa As Long, Codigo_Comprobante As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE returns the text 'True' when at least one row exists for the machine and
        ' product, and 'False' when the count is zero, so exactly one row always comes back.
        sql = "select case when (SELECT count(*) as cantidad FROM MAQUINADETALLE where CODMAQUINA = @CODMAQUINA and CODPRODUCTO = " & Codigo_Comprobante & ") <= 0  then 'False' when (SELECT count(*) as cantidad FROM MAQUINADETALLE where CODMAQUINA = @CODMAQUINA and CODPRODUCTO = " & Codigo_Comprobante & ") > 0  then 'True' end as Existe "
        With cmd
            Try
                .CommandText = sql
                .Connection = sqlc
                .Parameters.Clear()
                .Parameters.AddWithValue("@CODMAQUINA", If(Codigo_Ip, ""))
                dr = .ExecuteReader
                Try
                    dr.Read()
                    ' If Read or this comparison throws, the empty Catch lets the function end
                    ' without a Return, which in VB yields False.
                    If dr("Existe") = "True" Then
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
                ' On the normal path the inner Finally has already closed the connection; this
                ' only closes it when ExecuteReader failed and left it open.
                If sqlc.State <> ConnectionState.Closed Then
                    ser.Cerrar(sqlc)
                End If
            End Try
        End With
    End Function
    Public Function Eliminar(Codigo_Usuario As Long, Codigo_Empresa As Long, Codigo_Sucursal As Long, Codigo_Ip As String, Codigo_Comprobante As Long, Rango1 As String, Rango2 As String, Ultimo As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMaquinaDet")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Removes every line of this machine and product in one statement; when no row
            ' matches, the method still commits and returns True.
            sql = "DELETE FROM MAQUINADETALLE WHERE CODMAQUINA = @CODMAQUINA AND CODPRODUCTO = '" & Codigo_Comprobante & "' "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODMAQUINA", If(Codigo_Ip, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Detalle Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Numero de maquina:" & Codigo_Ip, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMaquinaDet")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function
    Public Function Modificar(Codigo_Empresa As Long, Codigo_Sucursal As Long, Codigo_Ip As String, Codigo_Comprobante As Long, Rango1 As String, Rango2 As String, ultimo As String, Impresora As String, Codigo_Usuario As Long, TIMBRADO As String, VALIDEZ As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMaquinaDet")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' Amounts get the same ',' to '.' conversion and blank-to-"0" rule as in Insertar.
            Rango1 = Rango1.Replace(".", "")
            Rango1 = Rango1.Replace(",", ".")
            Rango2 = Rango2.Replace(".", "")
            Rango2 = Rango2.Replace(",", ".")
            ultimo = ultimo.Replace(".", "")
            ultimo = ultimo.Replace(",", ".")
            TIMBRADO = TIMBRADO.Replace(".", "")
            TIMBRADO = TIMBRADO.Replace(",", ".")
            If Rango1 = "" Then
                Rango1 = 0
            End If
            If Rango2 = "" Then
                Rango2 = 0
            End If
            If ultimo = "" Then
                ultimo = 0
            End If
            If TIMBRADO = "" Then
                TIMBRADO = 0
            End If
            sql = ""
            cmd.Parameters.Clear()
            If Rango1 <> 0 Then
                sql &= "UPDATE MAQUINADETALLE SET CANTIDAD = @RANGO1 WHERE CODMAQUINA = @CODMAQUINA AND CODPRODUCTO = " & Codigo_Comprobante & " AND CODLINEA = 1 "
                cmd.Parameters.AddWithValue("@RANGO1", Decimal.Parse(Rango1, CultureInfo.InvariantCulture))
            End If
            If Rango2 <> 0 Then
                sql &= "UPDATE MAQUINADETALLE SET CANTIDAD = @RANGO2 WHERE CODMAQUINA = @CODMAQUINA AND CODPRODUCTO = " & Codigo_Comprobante & " AND CODLINEA = 2 "
                cmd.Parameters.AddWithValue("@RANGO2", Decimal.Parse(Rango2, CultureInfo.InvariantCulture))
            End If
            If ultimo <> 0 Then
                sql &= "UPDATE MAQUINADETALLE SET CANTIDAD = @ULTIMO WHERE CODMAQUINA = @CODMAQUINA AND CODPRODUCTO = " & Codigo_Comprobante & " AND CODLINEA = 3 "
                cmd.Parameters.AddWithValue("@ULTIMO", Decimal.Parse(ultimo, CultureInfo.InvariantCulture))
            End If
            If TIMBRADO <> 0 Then
                sql &= "UPDATE MAQUINADETALLE SET CANTIDAD = @TIMBRADO WHERE CODMAQUINA = @CODMAQUINA AND CODPRODUCTO = " & Codigo_Comprobante & " AND CODLINEA = 4 "
                cmd.Parameters.AddWithValue("@TIMBRADO", Decimal.Parse(TIMBRADO, CultureInfo.InvariantCulture))
            End If
            ' Added after the optional amount parameters because every UPDATE built above uses it.
            cmd.Parameters.AddWithValue("@CODMAQUINA", If(Codigo_Ip, ""))
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The UPDATEs match only existing rows, so a line that was never inserted stays
            ' missing. With all four amounts zero the command text is empty, ExecuteNonQuery
            ' throws, and the method returns False.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Detalle Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Numero de maquina:" & Codigo_Ip, 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Unlike Insertar and Eliminar, this method shows the failure in a message box before
            ' the rollback.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarMaquinaDet")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function CargarDetPc(Codigo_empresa As Long, Codigo_Ip As String, Codigo_Sucursal As Long) As DataTable
        ' Clears the shared dt first so the returned table holds only this call's rows.
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT ISNULL(T.CODPRODUCTO,0) AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, 
RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, 
T.CANTIDAD, M.NUMMAQUINA, T.CODMAQUINA, 
ISNULL((SELECT CANTIDAD FROM MAQUINADETALLE WHERE CODMAQUINA = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @NUMMAQUINA) AND CODPRODUCTO = ISNULL(T.CODPRODUCTO,0) AND CODLINEA = 1),0) AS CAFE,
ISNULL((SELECT CANTIDAD FROM MAQUINADETALLE WHERE CODMAQUINA = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @NUMMAQUINA) AND CODPRODUCTO = ISNULL(T.CODPRODUCTO,0) AND CODLINEA = 2),0) AS LECHE, 
ISNULL((SELECT CANTIDAD FROM MAQUINADETALLE WHERE CODMAQUINA = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @NUMMAQUINA) AND CODPRODUCTO = ISNULL(T.CODPRODUCTO,0) AND CODLINEA = 3),0) AS CHOCOLATE,
ISNULL((SELECT CANTIDAD FROM MAQUINADETALLE WHERE CODMAQUINA = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @NUMMAQUINA) AND CODPRODUCTO = ISNULL(T.CODPRODUCTO,0) AND CODLINEA = 4),0) AS COCIDO 
FROM MAQUINADETALLE T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO 
INNER JOIN MAQUINA M ON M.CODMAQUINA = T.CODMAQUINA 
WHERE P.CODEMPRESA = " & Codigo_empresa & " AND M.CODSUCURSAL = " & Codigo_Sucursal & "  AND T.CODMAQUINA = (SELECT CODMAQUINA FROM MAQUINA WHERE NUMMAQUINA = @NUMMAQUINA) AND REP IS NOT NULL "
        Try
            With cmd
                .Connection = sqlc
                .CommandText = sql
                .Parameters.Clear()
                .Parameters.AddWithValue("@NUMMAQUINA", If(Codigo_Ip, ""))
                da = New SqlDataAdapter(cmd)
                da.Fill(dt)
            End With
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Any error is swallowed by the empty Catch, so callers get an empty table rather than an
        ' exception.
        Return dt
    End Function
End Class
