' Stores and reads inventory documents, each a header row in INVENTARIO plus its product lines in
' INVENTARIODETALLE. insertar, Modificar and eliminar each open a connection through ser and run
' all their statements on one command under a single ReadCommitted transaction. Each commits on
' success, rolls back and returns 0 or False on a SqlException (any exception in eliminar), and
' closes the connection in Finally. Modificar deletes every line and re-inserts the rows passed in
' instead of updating lines one by one. The read methods fill DataSets or return a reader, and all
' methods reuse class-level fields such as cnn, sql, b, cantidad and costo.
Imports System.Data.SqlClient
Imports System.Globalization
Imports BD.ABD
Imports Funcion.funcion
Imports Funcion.cadenas
Partial Public Class Inventario_Cierre
    ''' <summary>
    ''' These fields are shared by every method: each call reassigns cnn, sql and the text buffers,
    ''' so two calls running on one instance overwrite each other's connection and SQL text.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim cmd2 As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim cnn1 As SqlConnection
    Dim dr2 As SqlDataReader
    Dim ser As New BD.ABD
    Dim ser1 As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas

    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim dt As New DataTable
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date
    Dim cantidad, costo, costopromedio As String
    Dim codDiferencia As Long
    ''' <summary>
    ''' Returns the new CODINVENTARIO, or 0 when a SqlException is caught. A non-SQL exception, such
    ''' as a failed conversion of a detail cell, propagates to the caller; Finally still closes the
    ''' connection.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long _
    , ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer _
    , ByVal codigo_comprobante As Integer, ByVal numero_Inventario As String _
    , ByVal fecha_Inventario As String, ByVal cotizacion1 As String _
    , ByVal cotizacion2 As String, ByVal estado As String _
    , ByVal tipoInventario As String, ByVal detalles As DataTable _
    , ByVal codigo_ip As String) As Long
        Dim cmd As New SqlClient.SqlCommand
        '---Abrimos la conexión
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        '----------------------
        Dim Cod_Maximo As Long
        ' The new header key comes from MaximoMas1 over CODInventario and is computed before the
        ' transaction begins.
        Cod_Maximo = max.MaximoMas1("CODInventario", "Inventario", cnn)

        costo_promedio = 0
        ' A result of 0 is treated as an empty table, so numbering starts at 1.
        If Cod_Maximo = 0 Then
            Cod_Maximo = 1
        End If

        ' The client clock is read once, so the header's FECGRA holds this single timestamp.
        b = Now
        strFecha = b
        Dim myTrans As SqlTransaction
        '---Iniciamos una transacción
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, _
        "InsertarInventario")
        ' The command must carry the transaction opened on its connection, or SqlClient refuses to
        ' execute it.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' One batch inserts the header and advances the DETPC counter for this company,
            ' branch, IP and voucher type. For example, ULTIMO 41 becomes 42, and a NULL ULTIMO
            ' becomes 1. NUMINVENTARIO itself is written from the numero_Inventario parameter, not
            ' from @NUMERO.
            sql = "DECLARE @NUMERO NUMERIC(9) " _
                    & "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal _
                    & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigo_comprobante & ") " _
                    & "INSERT INTO INVENTARIO(CODINVENTARIO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMINVENTARIO, FECHAINVENTARIO, TIPOINVENTARIO, ESTADO, COTIZACION1, COTIZACION2, FECGRA) " _
                    & "VALUES (" & Cod_Maximo & ", " & codigo_moneda & ", " & codigo_usuario _
                    & ", " & codigo_empresa & ", " & codigo_sucursal _
                    & ", " & codigo_comprobante & ", @NUMINVENTARIO, @FECHAINVENTARIO" _
                    & ", @TIPOINVENTARIO, @ESTADO, @COTIZACION1, @COTIZACION2, @FECGRA) UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IP AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & ""
            cmd.CommandText = sql
            ' If(x, "") turns a Nothing argument into an empty string, because AddWithValue with
            ' Nothing would leave the parameter without a value.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@NUMINVENTARIO", If(numero_Inventario, ""))
            cmd.Parameters.AddWithValue("@FECHAINVENTARIO", If(fecha_Inventario, ""))
            cmd.Parameters.AddWithValue("@TIPOINVENTARIO", tipoInventario)
            cmd.Parameters.AddWithValue("@ESTADO", estado)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@FECGRA", b)
            cmd.ExecuteNonQuery()
            ' Each line's text is converted from the es-PY style to a dot-decimal string before it
            ' is sent. For example, "1.234,5" loses its thousands dots to give "1234,5", then the
            ' comma becomes a dot to give "1234.5". A value with no comma, such as "1.000",
            ' becomes "1000".
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = ""
                ' Line FECGRA here is the server's GETDATE(), while the header uses the
                ' client's clock.
                sql = "INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, FECGRA) VALUES (" _
                & "@CODPRODUCTO, " & Cod_Maximo & ", @CANTIDAD, @COSTO" _
                & ", GETDATE())"

                cmd.CommandText = sql
                ' Clearing drops the header parameters and the previous line's values. Without it,
                ' the second iteration would add a second @CANTIDAD to the command.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.ExecuteNonQuery()
            Next

            '---Hacemos commit a la transacción
            myTrans.Commit()

            '---mostramos si resultó bien
            Return Cod_Maximo

        Catch e As SqlClient.SqlException

            ' Rolling back by the name given to BeginTransaction undoes the header, every line and
            ' the DETPC update together.
            Try
                myTrans.Rollback("InsertarInventario")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString)
                    Return 0
                End If
            End Try

            ' The original SQL error is shown only when the rollback succeeded or the connection
            ' was already gone.
            MsgBox(e.ToString)

            Return 0

        Finally
            ' The connection is closed on every path, including after the Return statements in Try
            ' and Catch.
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Returns True after committing both deletes. Any failure returns False without showing a
    ''' message.
    ''' </summary>
    Public Function eliminar(ByVal cod_Inventario As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal tipoInventario As Integer) As Boolean
        '---Abrimos la conexión
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand()

        '---Iniciamos una transacción

        Dim myTrans As SqlTransaction

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, _
        "ComprobanteInventario")

        ' Asignar transacción al objeto Command.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The lines are deleted before the header, so no INVENTARIODETALLE row outlives its
            ' INVENTARIO row.
            sql = "DELETE FROM Inventariodetalle WHERE CODInventario = " & cod_Inventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM Inventario WHERE codInventario = " & cod_Inventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '---Hacemos commit a la transacción
            myTrans.Commit()

            '---mostramos si resultó bien
            Return True

        Catch e As Exception

            ' If the rollback itself fails, the method still returns False, whether or not the
            ' connection remains.
            Try
                myTrans.Rollback("ComprobanteInventario")

            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites an existing header in place and replaces all of its lines with the rows in
    ''' detalles. An empty table leaves the document with no lines.
    ''' </summary>
    Public Function Modificar(ByVal cod_Inventario As Long, ByVal codigo_moneda As Long _
    , ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer _
    , ByVal codigo_comprobante As Integer, ByVal numero_Inventario As String _
    , ByVal fecha_Inventario As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String _
    , ByVal estado As String, ByVal tipoInventario As String, ByVal detalles As DataTable) As Boolean
        '---Abrimos la conexión
        cnn = New SqlConnection
        cnn = ser.Abrir
        '----------------------
        Dim cmd As New SqlClient.SqlCommand
        Dim myTrans As SqlTransaction

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, _
        "ComprobanteInventario")

        ' Asignar transacción al objeto Command.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Now
        strFecha = b
        Try
            sql = ""
            ' The old lines are removed first. Their rows then come back only through the insert
            ' loop below, inside the same transaction.
            sql = "DELETE FROM Inventariodetalle WHERE codInventario = " & cod_Inventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            ' CODEMPRESA and CODINVENTARIO are not changed, so the document keeps its key and
            ' company.
            sql = "UPDATE Inventario SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario _
                    & ", CODSUCURSAL = " & codigo_sucursal & ", ESTADO = @ESTADO" _
                    & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMInventario = @NUMINVENTARIO" _
                    & ", FECHAInventario = @FECHAINVENTARIO, TIPOInventario = @TIPOINVENTARIO" _
                    & ", " _
                    & "COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, FECGRA = @FECGRA WHERE CODInventario = " & cod_Inventario & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@ESTADO", estado)
            cmd.Parameters.AddWithValue("@NUMINVENTARIO", If(numero_Inventario, ""))
            cmd.Parameters.AddWithValue("@FECHAINVENTARIO", fecha_Inventario)
            cmd.Parameters.AddWithValue("@TIPOINVENTARIO", tipoInventario)
            ' Reemplazar is applied to the exchange rates with "," and ".", and a Nothing result
            ' is sent as an empty string.
            cmd.Parameters.AddWithValue("@COTIZACION1", If(Reemplazar(cotizacion1, ",", "."), ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(Reemplazar(cotizacion2, ",", "."), ""))
            cmd.Parameters.AddWithValue("@FECGRA", b)
            cmd.ExecuteNonQuery()
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO InventarioDETALLE(CODPRODUCTO, CODInventario, CANTIDAD, COSTOPP, FECGRA) VALUES (@CODPRODUCTO, " & cod_Inventario & ", @CANTIDAD, @COSTO, @FECGRA) "
                cmd.CommandText = sql
                ' Unlike in insertar, each re-inserted line gets FECGRA from the same client
                ' timestamp b as the header.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@FECGRA", b)
                cmd.ExecuteNonQuery()
            Next
            '---Hacemos commit a la transacción
            myTrans.Commit()

            '---mostramos si resultó bien
            Return True

        Catch e As SqlClient.SqlException
            ' The error message box appears only when the rollback fails and the transaction has
            ' lost its connection. Every path then returns False.
            Try
                myTrans.Rollback("ComprobanteInventario")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                Else
                    MsgBox("Error" & vbNewLine & ex2.Message)
                End If
            End Try
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Returns one table with the CODINVENTARIO values for a company. The query has no ORDER BY, so
    ''' the row order is not guaranteed.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet

        '---Abrimos la conexión
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        '----------------------

        sql = ""
        sql = "select codInventario from Inventario where codempresa = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function
    ''' <summary>
    ''' Returns the header matching both the code and the company, joined to currency, branch and
    ''' voucher type.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        '--Abrimos la conexión
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        '--------------------

        sql = ""
        ' The comma joins act as inner joins, so a header without a matching MONEDA, SUCURSAL or
        ' TIPOCOMPROBANTE row yields an empty table. Style 103 formats FECHAINVENTARIO and FECGRA
        ' as day/month/year text.
        sql = "SELECT V.CODINVENTARIO, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, " _
        & "CONVERT(VARCHAR(10), V.FECHAINVENTARIO, 103) AS FECHAINVENTARIO, V.COTIZACION1, V.COTIZACION2, V.NUMINVENTARIO, " _
        & "CONVERT(VARCHAR(10), V.FECGRA, 103) AS FECGRA, V.TIPOINVENTARIO, V.ESTADO, " _
        & "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " _
        & "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE FROM INVENTARIO V, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC " _
        & "WHERE(V.CODINVENTARIO = " & codigo_de_busqueda & " AND V.CODEMPRESA = " & codigo_empresa & ") " _
        & "AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL "
        da = New SqlClient.SqlDataAdapter(sql, cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function
    ''' <summary>
    ''' Returns an open reader on the class connection. The reader is created with
    ''' CommandBehavior.CloseConnection, so closing it also closes that connection.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_Inventario As Long) As SqlClient.SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' The inner join drops lines whose product no longer exists, while the outer joins keep
        ' products with no color or size. Those products get empty segments in the description,
        ' for example "Remera -  - M". A NULL COSTOPP comes back as 0.
        sql = "SELECT V.CODINVENTARIO, V.CODPRODUCTO, V.CANTIDAD, ISNULL(V.COSTOPP,0) AS COSTOPROMEDIO, " _
                & "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " _
                & " RTRIM(P.DESPRODUCTO) + ' - ' " _
                & " + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'') AS DESPRODUCTO, " _
                & "P.CODMONEDA, P.CODIVA " _
                & "FROM " _
                & "INVENTARIODETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " _
                & "LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA " _
                & "LEFT OUTER JOIN TALLE T ON P.NUMTALLE=T.NUMTALLE AND P.TAL_CODEMPRESA=T.CODEMPRESA " _
                & "WHERE V.CODINVENTARIO = " & codigo_Inventario & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            ' Closing the reader releases cnn. A later call that reassigns cnn does not close an
            ' earlier reader's connection.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function
End Class
