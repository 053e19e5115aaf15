' Stores and reads inventory documents in SQL Server: a header row in INVENTARIO plus product rows
' in INVENTARIODETALLE. insertar, Modificar and eliminar each open a connection from ser and run
' their statements on one command inside one named transaction. Each of them closes that
' connection in Finally. insertar and Modificar convert each detail row's quantity and cost from
' local number text before inserting it. The Ds functions and Productos_Datos fill and return a
' fresh DataSet, while drDetalle returns a reader whose connection stays open for the caller. The
' connection, SQL text, adapter, DataSet, reader and the per-row cantidad/costo strings are fields
' that every call overwrites.
Imports System.Data.SqlClient

Imports BD
Imports Funcion

Partial Public Class Inventario

    Dim sql As String
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim cmd2 As SqlCommand

    Dim dr As SqlDataReader
    Dim dr1 As SqlDataReader
    Dim dr2 As SqlDataReader

    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Shared by all methods and replaced on each call with the connection returned by ser.Abrir. A
    ''' later call overwrites it, including the connection that drDetalle leaves open.
    ''' </summary>
    Dim cnn As SqlConnection
    Dim cnn1 As sqlConnection

    Dim ser As New ABD
    Dim ser1 As New ABD

    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas


    Dim codA As Long
    Dim costo_promedio As Decimal

    Dim ds As DataSet
    Dim myTrans As sqlTransaction

    Dim strFecha As String
    ''' <summary>
    ''' es-PY culture, with user overrides allowed, used only to parse the current time in insertar
    ''' and Modificar.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date


    ''' <summary>
    ''' Holds the current detail row's quantity text (and costo its cost) after conversion to
    ''' dot-decimal form. Both are reused row by row and across calls.
    ''' </summary>
    Private cantidad As String
    Private costo As String
    Private costopromedio As String
    Private codDiferencia As Long

    ''' <summary>
    ''' Creates a header and its detail rows in one transaction and returns the new CODINVENTARIO,
    ''' or 0 when a SqlException is caught. detalles needs columns Cantidad, costo and CODPRODUCTO,
    ''' and Cantidad and costo are read as text such as "1.234,56". codigo_ip picks which DETPC
    ''' counter row is advanced.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_comprobante As Integer, ByVal numero_Inventario As String, ByVal fecha_Inventario As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal estado As String, ByVal tipoInventario As String, ByVal detalles As DataTable, ByVal codigo_ip As String) As Long

        Dim comando As New SqlCommand
        ' VB names are case-insensitive, so Insertar is this function's return value. It stays 0,
        ' meaning failure, until the new code is read.
        Insertar = 0
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        costo_promedio = 0

        ' Takes the current time through text and back under es-PY. strFecha then holds it as
        ' current-culture text and is spliced into the SQL as the quoted FECGRA value, so SQL
        ' Server must be able to read that layout.
        b = DateTime.Parse(Now, formato)
        strFecha = b


        Dim myTrans As sqlTransaction
        ' The name lets the Catch block roll back by the same name. ReadCommitted alone would let
        ' two callers read the same MAX; the UPDLOCK, HOLDLOCK hint in the batch keeps its lock
        ' until commit, so a second insert waits instead.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarInventario")

        comando.Connection = cnn
        comando.Transaction = myTrans
        Try
            'Inserta Cabecera de Inventario
            sql = ""
            ' One batch does the whole header step. It picks the next CODINVENTARIO as MAX+1 (1
            ' for an empty table), reads DETPC.ULTIMO+1 for this company, branch, IP and voucher,
            ' inserts the header, writes the counter back and selects the new code. If no DETPC
            ' row matches, @NUMERO is NULL and the UPDATE touches nothing. The stored
            ' NUMINVENTARIO is the caller's numero_Inventario, not @NUMERO.
            sql = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
            "@codinventario NUMERIC(9) " & vbCrLf & _
            "SET @codinventario = (SELECT ISNULL(MAX(codinventario),0)+1 FROM INVENTARIO WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
            "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
            "AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigo_comprobante & ") INSERT INTO INVENTARIO(CODINVENTARIO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMINVENTARIO, FECHAINVENTARIO, TIPOINVENTARIO, ESTADO, COTIZACION1, COTIZACION2, FECGRA) VALUES (@codinventario, " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_comprobante & ", @NUMINVENTARIO, @FECHAINVENTARIO, @TIPOINVENTARIO, @ESTADO, @COTIZACION1, @COTIZACION2, '" & strFecha & "') " & _
            "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IP AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & " SELECT @codinventario AS CODIGO "
            comando.CommandText = sql
            comando.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            comando.Parameters.AddWithValue("@NUMINVENTARIO", If(numero_Inventario, ""))
            comando.Parameters.AddWithValue("@FECHAINVENTARIO", If(fecha_Inventario, ""))
            comando.Parameters.AddWithValue("@TIPOINVENTARIO", If(tipoInventario, ""))
            comando.Parameters.AddWithValue("@ESTADO", If(estado, ""))
            comando.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            comando.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            ' The INSERT and UPDATE produce no result sets, so the first result the reader sees is
            ' the SELECT of the new code.
            dr = comando.ExecuteReader()
            If dr.HasRows = True Then
                dr.Read()
                Insertar = dr.Item("CODIGO")
                ' The reader has to be closed before the same connection can run the detail
                ' inserts.
                dr.Close()
            End If
            'Inserta Detalle de Inventario
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1

                ' Converts local-format text to dot-decimal. "1.234,56" loses its thousands dots
                ' to become "1234,56", then the comma becomes a point, giving "1234.56". Text
                ' already written as "1234.56" would become "123456".
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' Insertar already holds the new header code, so it is written into the statement
                ' as each line's CODINVENTARIO.
                sql = "INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, FECGRA) " & _
                "VALUES (@CODPRODUCTO, " & _
                Insertar & ", @CANTIDAD" & _
                ", @COSTOPP" & _
                ", " & "GETDATE())"
                comando.CommandText = sql
                ' On the first pass this drops the header parameters, and on later passes the
                ' previous row's, so each name is added only once.
                comando.Parameters.Clear()
                comando.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                comando.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                comando.Parameters.AddWithValue("@COSTOPP", If(costo, ""))
                comando.ExecuteNonQuery()
            Next
            ' Header, counter update and all detail rows become permanent together. A SqlException
            ' before this point leaves all of them to the rollback below.
            myTrans.Commit()

        Catch ex As SqlException
            '-- Rollback the Transaction. 
            Try
                ' Only SqlException reaches here; any other exception leaves through Finally with
                ' the connection closed and no explicit rollback. Rolling back by name undoes the
                ' whole InsertarInventario transaction.
                myTrans.Rollback("InsertarInventario")
            Catch ex2 As SqlException
                ' If the rollback itself fails while the connection is still attached, its error
                ' is shown and 0 is returned. Finally still closes the connection after the Exit
                ' Function.
                If myTrans.Connection IsNot Nothing Then
                    MsgBox(ex2.ToString)
                    Insertar = 0
                    Exit Function
                End If
            End Try

            ' Shows the original database error and returns 0 to the caller.
            MsgBox(ex.ToString)
            Insertar = 0
        Finally
            ' Runs on success and on failure, including after the Exit Function above.
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Deletes an inventory's detail rows and then its header in one transaction. Returns True
    ''' after commit and False on any exception. Only cod_Inventario affects the statements.
    ''' </summary>
    Public Function eliminar(ByVal cod_Inventario As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal tipoInventario As Integer) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim comando As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteInventario")

        comando.Connection = cnn
        comando.Transaction = myTrans

        Try
            'Elimina Detalle de Ajuste
            sql = ""
            ' Detail rows go first. If either delete fails, the rollback restores both, so a
            ' header never loses only part of its rows.
            sql = "DELETE FROM Inventariodetalle WHERE CODInventario = " & cod_Inventario & ""
            comando.CommandText = sql
            comando.ExecuteNonQuery()
            
            'Elimina cabecera de Ajuste

            sql = ""
            sql = "DELETE FROM Inventario WHERE codInventario = " & cod_Inventario & ""
            comando.CommandText = sql
            comando.ExecuteNonQuery()

            myTrans.Commit()
            eliminar = True

        Catch e As Exception
            '-- Rollback the Transaction. 
            Try
                ' Any exception, not only SqlException, leads to this rollback. A failing rollback
                ' is caught here, and the result is still False.
                myTrans.Rollback("ComprobanteInventario")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    eliminar = False
                End If
            End Try
            eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Replaces an inventory in one transaction: it deletes the detail rows, updates the header and
    ''' inserts every row of detalles again. detalles must therefore hold the full set of lines, not
    ''' only the changed ones. CODEMPRESA, TIPOINVENTARIO and ESTADO are left as they were.
    ''' </summary>
    Public Function Modificar(ByVal cod_Inventario As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_comprobante As Integer, ByVal numero_Inventario As String, ByVal fecha_Inventario As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim comando As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarInventario")

        comando.Connection = cnn
        comando.Transaction = myTrans

        b = DateTime.Parse(Now, formato)
        strFecha = b

        Try

            'Modifica detalles de Inventario
            sql = ""
            ' Existing lines are removed before anything is reinserted, so any line missing from
            ' detalles is gone after commit.
            sql = "DELETE FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & cod_Inventario & "" 'elimina detalles existente en INVENTARIO anterior
            comando.CommandText = sql
            comando.ExecuteNonQuery()

            'Modifica cabecera de Inventario

            sql = ""
            ' fecha_Inventario is a Date turned into text by the current culture and quoted into
            ' the statement, so SQL Server must be able to read that layout. FECGRA takes the
            ' server clock instead.
            sql = "UPDATE INVENTARIO SET CODMONEDA = " & codigo_moneda & ", " & _
            "CODUSUARIO = " & codigo_usuario & ", " & _
            "CODSUCURSAL = " & codigo_sucursal & ", " & _
            "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
            "NUMINVENTARIO = @NUMINVENTARIO, " & _
            "FECHAINVENTARIO = '" & fecha_Inventario & "', " & _
            "COTIZACION1 = @COTIZACION1, " & _
            "COTIZACION2 = @COTIZACION2, " & _
            "FECGRA = " & "GETDATE() " & _
            "WHERE CODINVENTARIO = " & cod_Inventario & ""
            comando.CommandText = sql
            comando.Parameters.AddWithValue("@NUMINVENTARIO", If(numero_Inventario, ""))
            comando.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            comando.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            comando.ExecuteNonQuery()
            'Inserta Detalle de inventario
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1

                ' Same conversion as in insertar: "2.500,75" becomes "2500.75".
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' The lines are written with cod_Inventario, so they stay attached to the same
                ' header code.
                sql = "INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, FECGRA) " & _
                "VALUES (@CODPRODUCTO, " & _
                cod_Inventario & ", @CANTIDAD" & _
                ", @COSTOPP" & _
                ", " & "GETDATE())"
                comando.CommandText = sql
                comando.Parameters.Clear()
                comando.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                comando.Parameters.AddWithValue("@CANTIDAD", If(cantidad, ""))
                comando.Parameters.AddWithValue("@COSTOPP", If(costo, ""))
                comando.ExecuteNonQuery()
            Next
            myTrans.Commit()
            Modificar = True
        Catch e As Exception
            '-- Rollback the Transaction. 
            Try
                ' Every exception leads here. The result is False whether or not the rollback
                ' succeeds, and a rollback error is shown only when the transaction has lost its
                ' connection.
                myTrans.Rollback("ModificarInventario")
            Catch ex As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Modificar = False
                Else
                    MsgBox("Error" & vbNewLine & ex.Message)
                End If
            End Try
            Modificar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Returns a DataSet whose table holds every CODINVENTARIO of the company. The order is not
    ''' guaranteed, because the query has no ORDER BY.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "select codInventario from Inventario where codempresa = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns one inventory header with the codes and descriptions of its currency, branch and
    ''' voucher type. The comma joins behave as inner joins, so a header whose currency, branch or
    ''' voucher type has no match yields an empty table. Style 103 formats both dates as dd/mm/yyyy
    ''' text.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Sql = "SELECT V.CODINVENTARIO, " & _
        "V.CODMONEDA, " & _
        "V.CODCOMPROBANTE, " & _
        "V.CODSUCURSAL, " & _
        "CONVERT(VARCHAR(10), V.FECHAINVENTARIO, 103) AS FECHAINVENTARIO, " & _
        "V.COTIZACION1, " & _
        "V.COTIZACION2, " & _
        "V.NUMINVENTARIO, " & _
        "CONVERT(VARCHAR(10), V.FECGRA, 103) AS FECGRA, " & _
        "V.TIPOINVENTARIO, " & _
        "V.ESTADO, " & _
        "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
        "RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
        "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
        "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
        "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE " & _
        "FROM INVENTARIO V, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC " & _
        "WHERE(V.CODINVENTARIO = " & codigo_de_busqueda & " AND V.CODEMPRESA = " & codigo_empresa & ") " & _
        "AND V.CODMONEDA = M.CODMONEDA " & _
        "AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "AND V.CODSUCURSAL = S.CODSUCURSAL "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader over the inventory's lines joined to PRODUCTOS, ordered by
    ''' LINEANUMERO. The connection stays open after return, so the caller must finish reading
    ''' before the next call on this instance replaces the cnn and dr fields.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_Inventario As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        ' CODIGOBARRAORDEN left-pads the barcode with zeros to 15 characters so it sorts as text:
        ' "123" becomes twelve zeros followed by "123". A barcode longer than 15 gives a negative
        ' count, for which REPLICATE returns NULL. A missing COSTOPP is reported as 0.
        sql = "SELECT V.CODINVENTARIO, " & _
        "V.CODPRODUCTO, " & _
        "V.CANTIDAD, " & _
        "ISNULL(V.COSTOPP,0) AS COSTOPROMEDIO, " & _
        " replicate('0',15-len(P.CODIGOBARRA))+ltrim(rtrim(P.CODIGOBARRA)) as CODIGOBARRAORDEN, " & _
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
        "P.CODMONEDA, " & _
        "P.CODIVA " & _
        "FROM INVENTARIODETALLE V, PRODUCTOS P " & _
        "WHERE V.CODINVENTARIO = " & codigo_Inventario & " AND V.CODPRODUCTO = P.CODPRODUCTO" & " order by V.LINEANUMERO "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns one product of the company with its FAMILIA, LINEA, RUBRO, IVA, MONEDA,
    ''' UNIDADMEDIDA, ESTADOPRODUCTO, DESCUENTOPRODUCTO and PLANCUENTAS lookups resolved. It also
    ''' returns the sale price for the given branch, client type and currency.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocli As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' The arguments go into T-SQL variables first, so every correlated subquery can refer to
        ' @EMPRE and the price filters. Each lookup is wrapped in ISNULL, so a missing row gives
        ' '' or 0 instead of NULL, and the CAST cuts text lookups to 40 characters. Any lookup
        ' matching more than one row makes SQL Server fail the whole query.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
        "SET @EMPRE = " & codigo_empresa & " " & _
        "SET @SUCU = " & codigo_sucursal & " " & _
        "SET @TIPOCLI = " & codigo_tipocli & " " & _
        "SET @MONEDAVENTA = " & codigo_moneda & " " & _
        "SELECT " & _
        "P.CODPRODUCTO, " & _
        "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
        "P.CODFAMILIA, " & _
        "P.CODLINEA, " & _
        "P.CODRUBRO, " & _
        "P.CODIVA, " & _
        "P.CODMEDIDA, " & _
        "P.CODMONEDA, " & _
        "P.CODESTADOPRODUCTO, " & _
        "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & _
        "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
        "ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        "P.COSTOANTERIOR, " & _
        "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, " & _
        "ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , " & _
        "P.FECHAINGRESO, " & _
        "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " & _
        "ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
        "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
        "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
        "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
        "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
        "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA),0) AS PRECIOVENTA " & _
        "FROM PRODUCTOS AS P " & _
        "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        ' A product code that does not exist for this company gives an empty table, not an error.
        ' A product with no matching PRECIO row gets PRECIOVENTA 0.
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
End Class
