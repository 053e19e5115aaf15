' Reads and writes rows of the TIPOCOMPROBANTE table: insert under a newly obtained key, update,
' delete by key, a fiscal-sales check against DETPC, and two DataSet lookups scoped by company.
' Each public method opens a connection with ser.Abrir and hands it back to ser.Cerrar in a
' Finally block, but the connection, command, reader, adapter and SQL text live in class fields
' that every call overwrites. Insertar and Modificar normalise their inputs the same way before
' building SQL. The write methods turn any exception into 0 or False, while the two DataSet
' readers let exceptions reach the caller.
Imports System.Data.SqlClient
Public Class Comprobante

    Dim sql As String
    Dim ser As New BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim strFecha As String
    ''' <summary>
    ''' Culture used only to parse the current time into the timestamp text written to FECGRA.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date

    ''' <summary>
    ''' Maps Nothing, or "null" in any letter case and with surrounding spaces, to DBNull.Value so
    ''' the column receives SQL NULL; any other text, including an empty string, is passed through
    ''' unchanged, e.g. " Null " gives DBNull but "" stays "".
    ''' </summary>
    Private Function ValorSql(ByVal valor As String) As Object
        If valor Is Nothing OrElse UCase(Trim(valor)) = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    Public Function Insertar(ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numTipoCompro As String, ByVal desComprobante As String, ByVal Compras As String, ByVal Ventas As String, ByVal Cobros As String, ByVal Pagos As String, ByVal Inventario As String, ByVal ConVentas As String, ByVal ConCompras As String, ByVal Ncredito As String, ByVal Ndebito As String, ByVal Otros As String, ByVal Fiscal As String, ByVal codPlancuenta As String, ByVal codTipoSEt As String, ByVal txt As Integer, ByVal Electronico As String, ByVal modalidadpago As Integer, ByVal Remision As String, ByVal presupuesto As Boolean) As Integer

        ' -1 is turned into 1 first, so it can still be cleared by the Ventas rule below.
        If modalidadpago = -1 Then
            modalidadpago = 1
        End If

        ' Val reads leading digits only, so Nothing, "", "abc" or "0" all give 0 and force
        ' modalidadpago to 0; e.g. modalidadpago -1 with Ventas "0" ends as 0, with Ventas "1"
        ' ends as 1.
        If Val(Ventas) = 0 Then
            modalidadpago = 0
        End If

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim resultado As Integer
        ' The key comes from sentFuncion.MaximoMas1 over CODCOMPROBANTE in TIPOCOMPROBANTE on the
        ' open connection; a 0 result is replaced by 1, so a successful insert never returns 0.
        Dim codComprobante As Integer = sentFuncion.MaximoMas1("CODCOMPROBANTE", "TIPOCOMPROBANTE", cnn)

        If codComprobante = 0 Then
            codComprobante = 1
        End If

        ' Now is turned into text with the current culture, read back under es-PY rules, then
        ' turned into text again by CStr; FECGRA therefore receives a string, not a Date
        ' parameter.
        b = DateTime.Parse(Now, formato)
        strFecha = CStr(b)

        ' Empty, non-numeric or zero codes become "NULL", which ValorSql later maps to DBNull.
        If Val(codPlancuenta) = 0 Then
            codPlancuenta = "NULL"
        End If

        If Val(codTipoSEt) = 0 Then
            codTipoSEt = "NULL"
        End If

        Try
            sql = ""
            sql = "INSERT INTO TIPOCOMPROBANTE(CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, " & vbCrLf
            sql = sql & "NUMTIPOCOMPRO, DESCOMPROBANTE, FECGRA, COMPRAS, VENTAS, COBROS," & vbCrLf
            sql = sql & " PAGOS, INVENTARIO, CONVENTAS, CONCOMPRAS, NCREDITO, NDEBITO, OTROS," & vbCrLf
            ' Key, user, txt, modalidadpago and presupuesto are joined into the text as numbers
            ' (presupuesto True gives 1, False gives 0); every other value goes through a
            ' parameter.
            sql = sql & "FISCAL, CODPLANCUENTA, codcomprobanteset,TXT, ELECTRONICO, MODALIDADPAGO, REMISION,PRESUPUESTOS) " & _
                        "VALUES( " & codComprobante & ", " & codUsuario & ", @codEmpresa, @numTipoCompro, @desComprobante, @fecgra,  @Compras, @Ventas, @Cobros , @Pagos, @Inventario, @ConVentas, @ConCompras, @Ncredito, @Ndebito, @Otros," & vbCrLf & "@Fiscal, @codPlancuenta, @codTipoSEt, " & txt & ", @Electronico, " & modalidadpago & ", " & vbCrLf & "@Remision," & IIf(presupuesto = True, 1, 0) & ")"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codEmpresa", ValorSql(codEmpresa))
            cmd.Parameters.AddWithValue("@numTipoCompro", If(numTipoCompro, ""))
            cmd.Parameters.AddWithValue("@desComprobante", If(desComprobante, ""))
            cmd.Parameters.AddWithValue("@fecgra", If(strFecha, ""))
            cmd.Parameters.AddWithValue("@Compras", ValorSql(Compras))
            cmd.Parameters.AddWithValue("@Ventas", ValorSql(Ventas))
            cmd.Parameters.AddWithValue("@Cobros", ValorSql(Cobros))
            cmd.Parameters.AddWithValue("@Pagos", ValorSql(Pagos))
            cmd.Parameters.AddWithValue("@Inventario", ValorSql(Inventario))
            cmd.Parameters.AddWithValue("@ConVentas", ValorSql(ConVentas))
            cmd.Parameters.AddWithValue("@ConCompras", ValorSql(ConCompras))
            cmd.Parameters.AddWithValue("@Ncredito", ValorSql(Ncredito))
            cmd.Parameters.AddWithValue("@Ndebito", ValorSql(Ndebito))
            cmd.Parameters.AddWithValue("@Otros", ValorSql(Otros))
            cmd.Parameters.AddWithValue("@Fiscal", ValorSql(Fiscal))
            cmd.Parameters.AddWithValue("@codPlancuenta", ValorSql(codPlancuenta))
            cmd.Parameters.AddWithValue("@codTipoSEt", ValorSql(codTipoSEt))
            cmd.Parameters.AddWithValue("@Electronico", ValorSql(Electronico))
            cmd.Parameters.AddWithValue("@Remision", ValorSql(Remision))
            cmd.ExecuteNonQuery()
        Catch
            ' Any exception, from key lookup onward inside the Try, yields 0; the Finally still
            ' closes the connection before the return completes.
            resultado = 0
            Return resultado
        Finally
            ser.Cerrar(cnn)
        End Try

        ' Returns the key that was inserted, which callers can use directly for later Modificar or
        ' Eliminar calls.
        resultado = codComprobante
        Return resultado
    End Function

    ''' <summary>
    ''' Deletes by key after trimming it; a Nothing key throws inside the Try and returns False,
    ''' while a key that matches no row still returns True because the affected count is ignored.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = @codComprobante" & ""
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codComprobante", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()
        Catch
            Return False : Exit Function
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' True only when a row with this key has FISCAL = 1 and VENTAS = 1 (NULL VENTAS counts as 0)
    ''' and DETPC links the same key to the given IP; a Nothing IP is searched as "". The ByRef
    ''' argument is never changed.
    ''' </summary>
    Public Function ValidarComprobante(ByRef codcompobante As String, Optional ByVal IPmaquina As String = "") As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            ' SET NOCOUNT ON keeps the count message out of the result so the reader sees only the
            ' SELECT rows.
            sql = "SET NOCOUNT ON" & vbCrLf & _
                    "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE  WHERE CODCOMPROBANTE = @codComprobante" & vbCrLf & _
                    "AND FISCAL = 1 AND ISNULL(VENTAS, 0) = 1 AND EXISTS(SELECT CODCOMPROBANTE FROM DETPC WHERE IP = @ip AND CODCOMPROBANTE = @codComprobante)"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codComprobante", ValorSql(codcompobante))
            cmd.Parameters.AddWithValue("@ip", If(IPmaquina, ""))
            dr = cmd.ExecuteReader
            ' Read is True when at least one row matched, which is the whole answer; column values
            ' are not read.
            Return dr.Read
        Catch
            Return False : Exit Function
        Finally
            ' The reader is closed before the connection it uses.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same modalidadpago and NULL normalisation as Insertar, but leaves NUMTIPOCOMPRO
    ''' and CODEMPRESA unchanged.
    ''' </summary>
    Public Function Modificar(ByVal codComprobante As Integer, ByVal codUsuario As Integer, ByVal desComprobante As String, ByVal Compras As String, ByVal Ventas As String, ByVal Cobros As String, ByVal Pagos As String, ByVal Inventario As String, ByVal ConVentas As String, ByVal ConCompras As String, ByVal Ncredito As String, ByVal Ndebito As String, ByVal Otros As String, ByVal Fiscal As String, ByVal codPlancuenta As String, ByVal codTipoSEt As String, ByVal txt As Integer, ByVal Electronico As String, ByVal modalidadpago As Integer, ByVal Remision As String, ByVal presupuesto As Boolean) As Boolean

        If modalidadpago = -1 Then
            modalidadpago = 1
        End If

        If Val(Ventas) = 0 Then
            modalidadpago = 0
        End If

        cnn = New SqlClient.SqlConnection
        b = DateTime.Parse(Now, formato)
        strFecha = CStr(b)

        ' "Null" in mixed case still becomes DBNull, since ValorSql upper-cases before comparing.
        If Val(codPlancuenta) = 0 Then codPlancuenta = "Null"
        ' Val returns a number that is compared with the text "0" by late-bound comparison, so "",
        ' "0" or "abc" all become "NULL".
        If Val((codTipoSEt).Trim) = "0" Then codTipoSEt = "NULL"
        cnn = ser.Abrir
        Try
            sql = ""
            ' The key is written as a quoted literal and compared against CODCOMPROBANTE by SQL
            ' Server; codUsuario, txt, modalidadpago and presupuesto are joined as numbers.
            sql = "UPDATE TIPOCOMPROBANTE SET CODUSUARIO = " & codUsuario & ", DESCOMPROBANTE = @desComprobante, FECGRA = @fecgra, COMPRAS = @Compras, VENTAS = @Ventas, COBROS = @Cobros, PAGOS = @Pagos, INVENTARIO = @Inventario, CONVENTAS = @ConVentas, CONCOMPRAS = @ConCompras, NCREDITO = @Ncredito, NDEBITO = @Ndebito, OTROS = @Otros, FISCAL = @Fiscal, CODPLANCUENTA = @codPlancuenta, CODCOMPROBANTESET = @codTipoSEt, REMISION = @Remision, TXT = " & txt & ", ELECTRONICO = @Electronico, MODALIDADPAGO = " & modalidadpago & ", PRESUPUESTOS = " & IIf(presupuesto = True, 1, 0) & " WHERE CODCOMPROBANTE ='" & codComprobante & "'"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@desComprobante", If(desComprobante, ""))
            cmd.Parameters.AddWithValue("@fecgra", If(strFecha, ""))
            cmd.Parameters.AddWithValue("@Compras", ValorSql(Compras))
            cmd.Parameters.AddWithValue("@Ventas", ValorSql(Ventas))
            cmd.Parameters.AddWithValue("@Cobros", ValorSql(Cobros))
            cmd.Parameters.AddWithValue("@Pagos", ValorSql(Pagos))
            cmd.Parameters.AddWithValue("@Inventario", ValorSql(Inventario))
            cmd.Parameters.AddWithValue("@ConVentas", ValorSql(ConVentas))
            cmd.Parameters.AddWithValue("@ConCompras", ValorSql(ConCompras))
            cmd.Parameters.AddWithValue("@Ncredito", ValorSql(Ncredito))
            cmd.Parameters.AddWithValue("@Ndebito", ValorSql(Ndebito))
            cmd.Parameters.AddWithValue("@Otros", ValorSql(Otros))
            cmd.Parameters.AddWithValue("@Fiscal", ValorSql(Fiscal))
            cmd.Parameters.AddWithValue("@codPlancuenta", ValorSql(codPlancuenta))
            cmd.Parameters.AddWithValue("@codTipoSEt", ValorSql(codTipoSEt))
            cmd.Parameters.AddWithValue("@Remision", ValorSql(Remision))
            cmd.Parameters.AddWithValue("@Electronico", ValorSql(Electronico))
            cmd.ExecuteNonQuery()
        Catch
            ' Any failure gives False; success returns True even when no row has this key, since
            ' the affected count is ignored.
            Return False : Exit Function
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Lists every CODCOMPROBANTE of one company; there is no Catch, so a query error propagates
    ''' after the connection is closed.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE CODEMPRESA = " & cod_empresa & "", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' Returns at most the one row for this key and company; the LEFT JOIN keeps types without
        ' a SET code, ISNULL turns missing flags and codes into 0, and the two subqueries fetch
        ' the account number and description for the same company, cast to varchar(40), or "" when
        ' none match.
        sql = "SELECT RTRIM(C.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(C.DESCOMPROBANTE) AS DESCOMPROBANTE, C.COMPRAS, C.VENTAS, C.COBROS, C.PAGOS, C.INVENTARIO, C.CONVENTAS, C.CONCOMPRAS, C.NCREDITO, ISNULL(C.PRESUPUESTOS,0) AS PRESUPUESTOS, ISNULL(C.MODALIDADPAGO,0) AS MODALIDADPAGO, " & vbCrLf & _
        "ISNULL(C.REMISION, 0) AS REMISION," & vbCrLf & _
                "C.NDEBITO, isnull(C.codplancuenta, 0) as codplancuenta, " & vbCrLf & _
                "ISNULL(CS.CODCOMPROBANTESET, 0) AS CODCOMPROBANTESET," & vbCrLf & _
                "C.OTROS,ISNULL(C.FISCAL,0)FISCAL, isnull(rtrim(cast((SELECT pla.numplancuenta FROM plancuentas pla where pla.codempresa = " & codigo_empresa & " and C.codplancuenta = pla.codplancuenta) as varchar(40))),'')  as NUMPLANCUENTA, isnull(rtrim(cast((SELECT pla.desplancuenta FROM plancuentas pla where pla.codempresa = " & codigo_empresa & " and C.codplancuenta = pla.codplancuenta) as varchar(40))),'')  as DESPLANCUENTA, isnull(RTRIM(CS.DESCOMPROBANTE),'') AS COMPROBANTESET, ISNULL(C.TXT, 0) AS TXT ,ISNULL(C.ELECTRONICO, 0) AS ELECTRONICO" & _
               " FROM TIPOCOMPROBANTE C LEFT JOIN COMPROBANTESET CS ON C.CODCOMPROBANTESET = CS.CODCOMPROBANTESET WHERE C.CODCOMPROBANTE = " & codigo_de_busqueda & _
               " AND C.CODEMPRESA = " & codigo_empresa & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        ' A key that is not found yields a DataSet whose single table has no rows rather than
        ' Nothing.
        Return ds
    End Function
End Class
