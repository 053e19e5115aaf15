Imports System.Data.SqlTypes
Imports System.Data.OleDb


Public Class DevolucionCompra
    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Private codA As Long
    Private costo_promedio As Decimal
    Private ds As DataSet
    Private myTrans As SqlClient.SqlTransaction

    Private Sub AsignarParametro(ByVal comando As SqlClient.SqlCommand, ByVal nombre As String, ByVal valor As Object)
        If comando.Parameters.Contains(nombre) Then
            comando.Parameters(nombre).Value = valor
        Else
            comando.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

    Private Function ANumero(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT CODDEVOLUCION AS CODDEVOLUCION FROM DEVOLUCIONCOMPRAS WHERE CODEMPRESA =  " & codigo_empresa & "" & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir

        sql = ""
        sql = " SELECT DC.CODDEVOLUCION AS CODDEVOLUCION, RTRIM(DC.NUMDEVOLUCION) AS NUMDEVOLUCION, " & _
              " CONVERT(VARCHAR(10), DC.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " & _
              " DC.TOTALEXENTA AS TOTALEXENTA,DC.TOTALGRAVADA AS TOTALGRAVADA, " & _
              " DC.TOTALIVA AS TOTALIVA, DC.TOTALDESCUENTO AS TOTALDESCUENTO, " & _
              " ISNULL(DC.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO,DC.TOTALDEVOLUCION AS TOTALDEVOLUCION, " & _
              " DC.COTIZACION1 AS COTIZACION1, DC.COTIZACION2 AS COTIZACION2, DC.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              " DC.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(PRO.NOMBRE) AS PROVEEDOR, RTRIM(PRO.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
              " ISNULL(DC.CODCOMPRA,0) AS CODCOMPRA, ISNULL(C.NUMCOMPRA,'') AS NUMCOMPRA, ISNULL(RTRIM(T.NUMTIPOCOMPRO),'') AS COMPROBANTECOMPRA, " & _
              " ISNULL(C.CODCOMPROBANTE,0) AS CODCOMPROBANTECOMPRA, ISNULL(RTRIM(T.DESCOMPROBANTE),'') AS DESCOMPROBANTECOMPRA, " & _
              " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " DC.CODMONEDA AS CODMONEDA, DC.CODSUCURSAL AS CODSUCURSAL " & _
              " FROM DEVOLUCIONCOMPRAS DC " & _
              " LEFT OUTER JOIN COMPRAS C ON C.CODCOMPRA = DC.CODCOMPRA " & _
              " LEFT OUTER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = DC.CODCOMPROBANTE " & _
              " LEFT OUTER JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = DC.CODPROVEEDOR " & _
              " LEFT OUTER JOIN MONEDA M ON M.CODMONEDA = DC.CODMONEDA " & _
              " LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = DC.CODSUCURSAL " & _
              " LEFT OUTER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE " & _
              " WHERE DC.CODEMPRESA = " & codigo_empresa & _
              "  AND DC.CODDEVOLUCION = " & codigo_de_busqueda & " "
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cnn.Close()
        End Try
        Return ds

    End Function

    Function drDetalle(ByVal codigo_Devolucion As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT D.CODDEVOLUCION, D.CODPRODUCTO, D.CANTIDADDEVUELTA, ISNULL(D.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
              "D.COSTOBRUTO, D.IVA, D.[DESC], D.COSTOUNITARIO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "ISNULL(RTRIM(P.DESPRODUCTO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(TA.DESTALLE),'') AS DESPRODUCTO, " & _
              "P.CODMONEDA, P.CODIVA, I.COHEFICIENTE " & _
              "FROM DEVOLUCIONCOMPRASDETALLE D " & _
              "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
              "LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA " & _
              "LEFT OUTER JOIN TALLE TA ON P.NUMTALLE=TA.NUMTALLE AND P.TAL_CODEMPRESA=TA.CODEMPRESA " & _
              "WHERE D.CODDEVOLUCION = " & codigo_Devolucion & ""
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try

    End Function

    Function cantidad_devuelta(ByVal codcompra As Long, ByVal codproducto As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT SUM(DD.CANTIDADDEVUELTA) AS CANTIDADDEVUELTA " & _
              "FROM DEVOLUCIONCOMPRAS D, DEVOLUCIONCOMPRASDETALLE DD " & _
              "WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
              "AND D.CODCOMPRA = " & codcompra & _
              " AND DD.CODPRODUCTO = " & codproducto & _
              " GROUP BY DD.CODPRODUCTO"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch
        Finally

        End Try

        cnn.Close()

    End Function

    Function SaldoProveedor(ByVal codproveedor As Long, ByVal EmpCodigo As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        sql = " SELECT PRO.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(PRO.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
              " RTRIM(RTRIM(PRO.APELLIDO)+' '+RTRIM(PRO.NOMBRE)) AS PROVEEDOR, " & _
              " RTRIM(PRO.DIRECCION) AS DIRECCION, " & _
              " ISNULL((SELECT SUM(FP.SALDOCUOTA * C.COTIZACION1) " & _
              "FROM FACTURAPAGAR FP, COMPRAS C " & _
              "WHERE FP.CODCOMPRA = C.CODCOMPRA" & _
              " AND C.CODPROVEEDOR = PRO.CODPROVEEDOR),0) AS SALDOPROVEEDOR " & _
              " FROM PROVEEDOR PRO " & _
              " WHERE PRO.CODPROVEEDOR = " & codproveedor & _
              "  AND PRO.CODEMPRESA = " & EmpCodigo & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try

    End Function

    Function insertar(ByVal codcomprobante As Long, _
                      ByVal codproveedor As Long, _
                      ByVal codusuario As Long, _
                      ByVal codempresa As Long, _
                      ByVal codcompra As String, _
                      ByVal codmoneda As Long, _
                      ByVal codsucursal As Long, _
                      ByVal numdevolucion As Long, _
                      ByVal fechadevolucion As String, _
                      ByVal cotizacion1 As Decimal, _
                      ByVal cotizacion2 As Decimal, _
                      ByVal totalexenta As String, _
                      ByVal totalgravada As String, _
                      ByVal totaliva As String, _
                      ByVal totaldevolucion As String, _
                      ByVal totaldescuento As String, _
                      ByVal detalles As DataTable, _
                      ByVal ip As Integer, _
                      ByVal codpaganzas As Long, _
                      ByVal Sucursal As Long) As Long

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        Dim cmd2 As SqlClient.SqlCommand = cnn.CreateCommand
        Dim costobruto As String
        Dim costounitario As String
        Dim costopromedio As String
        Dim cantidad As String
        Dim poriva As String
        Dim pordesc As String
        Dim devolucion As Long
        costo_promedio = 0

        If codcompra = 0 Then
            codcompra = "NULL"
        End If
        Dim tran As SqlClient.SqlTransaction
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDevolucion")
        cmd2.Connection = cnn
        cmd2.Transaction = tran

        Dim gravada As Object = totalgravada.Replace(".", "")
        gravada = totalgravada.Replace(",", ".")
        cmd2.Parameters.AddWithValue("@FECHA", fechadevolucion)
        cmd2.Parameters.AddWithValue("@TOTALEXENTA", totalexenta)
        cmd2.Parameters.AddWithValue("@TOTALGRAVADA", gravada)
        cmd2.Parameters.AddWithValue("@TOTALIVA", totaliva)
        cmd2.Parameters.AddWithValue("@TOTALDESCUENTO", totaldescuento)
        cmd2.Parameters.AddWithValue("@TOTALDEVOLUCION", totaldevolucion)
        Try
            Dim i As Integer
            sql = ""
            sql = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                  "@CODDEVOLUCION NUMERIC(9) " & vbCrLf & _
                  "SET @CODDEVOLUCION = (SELECT ISNULL(MAX(CODDEVOLUCION),0)+1 FROM DEVOLUCIONCOMPRAS) " & vbCrLf & _
                  "set @NUMERO = " & _
                  "(SELECT isnull(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & _
                  "WHERE D.codempresa = " & codempresa & _
                  " And D.CODSUCURSAL = " & Sucursal & _
                  " AND D.IP = '" & ip & "' AND D.CODCOMPROBANTE = " & codcomprobante & ")" & _
                  " INSERT INTO DEVOLUCIONCOMPRAS(CODDEVOLUCION, CODCOMPROBANTE, CODPROVEEDOR, " & _
                  "CODUSUARIO, CODEMPRESA, CODCOMPRA, CODMONEDA, CODSUCURSAL, " & _
                  "NUMDEVOLUCION, FECHADEVOLUCION, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, " & _
                  "TOTALDESCUENTO, TOTALDEVOLUCION, COTIZACION1, COTIZACION2, FECGRA) " & _
                  "VALUES (@CODDEVOLUCION, " & codcomprobante & ", " & codproveedor & ", " & _
                  codusuario & ", " & codempresa & ", " & codcompra & ", " & codmoneda & ", " & _
                  codsucursal & ", @NUMERO, CAST(@FECHA AS DATETIME), " & _
                  "@TOTALEXENTA, @TOTALGRAVADA, " & " @TOTALIVA, @TOTALDESCUENTO, " & _
                  "@TOTALDEVOLUCION, " & cotizacion1.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & "" & cotizacion2.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", GETDATE()) " & _
                  "UPDATE DETPC SET ULTIMO =  @numero " & _
                  "WHERE IP = '" & ip & "' AND CODEMPRESA = " & codempresa & " " & _
                  "AND CODSUCURSAL = " & Sucursal & " AND CODCOMPROBANTE = " & codcomprobante & " " & _
                  "SELECT @CODDEVOLUCION AS CODIGO "
            cmd2.CommandText = sql
            dr = cmd2.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                devolucion = dr.Item("CODIGO")
                dr.Close()
            End If

            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costobruto = detalles.Rows(i).Item("CostoBruto")
                costobruto = costobruto.Replace(".", "")
                costobruto = costobruto.Replace(",", ".")

                costounitario = detalles.Rows(i).Item("CostoUnitario")
                costounitario = costounitario.Replace(".", "")
                costounitario = costounitario.Replace(",", ".")

                costopromedio = detalles.Rows(i).Item("CostoPromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                pordesc = detalles.Rows(i).Item("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO DEVOLUCIONCOMPRASDETALLE(CODDEVOLUCION, CODPRODUCTO, " & _
                      "CANTIDADDEVUELTA, COSTOBRUTO, COSTOUNITARIO, COSTOPROMEDIO, " & _
                      "IVA, [DESC]) " & _
                      "VALUES( " & devolucion & ", @CODPRODUCTO, " & _
                      " @CANTIDAD, @COSTOBRUTO, @COSTOUNITARIO, " & _
                      "@COSTOPROMEDIO, @PORIVA, @PORDESC) "
                AsignarParametro(cmd2, "@CODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                AsignarParametro(cmd2, "@CANTIDAD", ANumero(cantidad))
                AsignarParametro(cmd2, "@COSTOBRUTO", ANumero(costobruto))
                AsignarParametro(cmd2, "@COSTOUNITARIO", ANumero(costounitario))
                AsignarParametro(cmd2, "@COSTOPROMEDIO", ANumero(costopromedio))
                AsignarParametro(cmd2, "@PORIVA", ANumero(poriva))
                AsignarParametro(cmd2, "@PORDESC", ANumero(pordesc))
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()

            Next


            Dim n As Integer
            For i = 0 To detalles.Rows.Count - 1
                AsignarParametro(cmd2, "@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                sql = ""
                sql = "select isnull(codproducto,0) as existe " & _
                      "from productosucursal where codsucursal = " & codsucursal & _
                      " and codproducto = @CODPRODUCTO"
                cmd2.CommandText = sql
                dr = cmd2.ExecuteReader
                n = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        n = 0
                    Else
                        n = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                AsignarParametro(cmd2, "@CANTIDAD", ANumero(cantidad))

                If n = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, " & _
                           "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                           "VALUES (@CODPRODUCTO, " & _
                           codsucursal & ", @CANTIDAD, 0, " & _
                           "@FECHA, getdate())"

                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD" & _
                           " WHERE CODSUCURSAL = " & codsucursal & _
                           " AND CODPRODUCTO = @CODPRODUCTO"

                End If

                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()

            Next

            sql = ""
            sql = " DECLARE @CODIGO NUMERIC(10) " & _
                  " SELECT @CODIGO = ISNULL((MAX(CODNCREDITO)),0) + 1 FROM PAGONOTACREDITO " & _
                  " INSERT INTO PAGONOTACREDITO (CODNCREDITO, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, " & _
                  " CODMONEDA, NUMCOMPROBANTE, ESTADO, CODCONCEPTO, TOTALEXENTA, TOTALGRAVADA, TOTALDESCUENTO, TOTALIVA, " & _
                  " TOTALCOMPROBANTE, COTIZACION1, COTIZACION2, CODCOMPRA, CODDEVOLUCION, OBSERVACION, CODPAGANZAS, CODTIPOPAGO, " & _
                  " MON_CODMONEDA, FECHACOMPROBANTE) " & _
                  " SELECT @CODIGO, P.CODSUCURSAL, P.CODPROVEEDOR, P.CODCOMPROBANTE, P.CODUSUARIO, P.CODEMPRESA, " & _
                  " P.CODMONEDA, P.NUMCOMPROBANTE, 0, NULL, DV.TOTALEXENTA, DV.TOTALGRAVADA, DV.TOTALDESCUENTO, DV.TOTALIVA, " & _
                  " DV.TOTALDEVOLUCION, P.COTIZACION1, P.COTIZACION2, DV.CODCOMPRA, DV.CODDEVOLUCION, 'DEVOLUCION POR STOCK', " & _
                  " P.CODPAGANZAS, P.CODTIPOPAGO, P.MON_CODMONEDA, GETDATE() " & _
                  " FROM PAGANZAS P, DEVOLUCIONCOMPRAS DV " & _
                  " WHERE  DV.CODDEVOLUCION = " & devolucion & _
                  "  AND  P.CODPAGANZAS = " & codpaganzas & " "

            Try
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()
            Catch ex As Exception
                Throw
            End Try

            tran.Commit()
            Return devolucion
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                tran.Rollback("ComprobanteDevolucion")
            Catch ex2 As SqlClient.SqlException
                If Not tran.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            cnn.Close()
        End Try
    End Function

    Function Modificar(ByVal coddevolucion As Long, _
                      ByVal codcomprobante As Long, _
                      ByVal codproveedor As Long, _
                      ByVal codusuario As Long, _
                      ByVal codempresa As Long, _
                      ByVal codcompra As String, _
                      ByVal codmoneda As Long, _
                      ByVal codsucursal As Long, _
                      ByVal numdevolucion As Long, _
                      ByVal fechadevolucion As String, _
                      ByVal cotizacion1 As Decimal, _
                      ByVal cotizacion2 As Decimal, _
                      ByVal totalexenta As String, _
                      ByVal totalgravada As String, _
                      ByVal totaliva As String, _
                      ByVal totaldevolucion As String, _
                      ByVal totaldescuento As String, _
                      ByVal detalles As DataTable, _
                      ByVal ip As Integer) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd2 As SqlClient.SqlCommand = cnn.CreateCommand
        Dim costobruto As String
        Dim costounitario As String
        Dim costopromedio As String
        Dim cantidad As String
        Dim poriva As String
        Dim pordesc As String
        Dim tran2 As SqlClient.SqlTransaction
        tran2 = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDevolucion")
        cmd2.Connection = cnn
        cmd2.Transaction = tran2
        Try
            Dim i As Integer
            Dim tb1 As DataTable
            Dim dc1, dc2, dc3 As DataColumn

            sql = ""
            sql = "SELECT CODPRODUCTO AS CODPRODUCTO, CANTIDADDEVUELTA AS CANTIDADDEVUELTA " & _
                  "FROM DEVOLUCIONCOMPRASDETALLE " & _
                  "WHERE CODDEVOLUCION = " & coddevolucion & "" & ""
            cmd2.CommandText = sql
            dr = cmd2.ExecuteReader

            tb1 = New DataTable("detanterior")
            dc1 = New DataColumn("Lin", GetType(Long))
            dc2 = New DataColumn("CodProducto", GetType(Long))
            dc3 = New DataColumn("Cantidad", GetType(String))

            tb1.Columns.Add(dc1)
            tb1.Columns.Add(dc3)
            tb1.Columns.Add(dc2)
            'Creando detalle de productos temporal antes de ser guardados o modificados
            Dim row As DataRow
            Dim lin As Integer
            While dr.Read
                lin = tb1.Rows.Count + 1
                row = tb1.NewRow
                row.Item("Lin") = lin
                tb1.Rows.Add(row)
                tb1.Rows(lin - 1).Item("Codproducto") = dr.Item("CODPRODUCTO")
                tb1.Rows(lin - 1).Item("Cantidad") = dr.Item("CANTIDADDEVUELTA")
            End While
            dr.Close()

            For i = 0 To tb1.Rows.Count - 1
                cantidad = tb1.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD" & _
                           " WHERE CODSUCURSAL = " & codsucursal & _
                           " AND CODPRODUCTO = @CODPRODUCTO "
                Try
                    AsignarParametro(cmd2, "@CANTIDAD", ANumero(cantidad))
                    AsignarParametro(cmd2, "@CODPRODUCTO", tb1.Rows(i).Item("Codproducto"))
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Throw
                End Try
            Next


            sql = ""
            sql = "DELETE FROM DEVOLUCIONCOMPRASDETALLE WHERE CODDEVOLUCION = " & coddevolucion & "" & ""
            cmd2.CommandText = sql
            cmd2.ExecuteNonQuery()

            If codcompra = 0 Then
                codcompra = "Null"
            End If

            Dim gravada As String = totalgravada.Replace(".", "")
            gravada = totalgravada.Replace(",", ".")
            totalexenta = totalexenta.Replace(",", ".")
            totaliva = totaliva.Replace(",", ".")
            totaldescuento = totaldescuento.Replace(",", ".")
            totaldevolucion = totaldevolucion.Replace(",", ".")
            cmd2.Parameters.AddWithValue("@FECHA", fechadevolucion)
            cmd2.Parameters.AddWithValue("@TOTALEXENTA", totalexenta)
            cmd2.Parameters.AddWithValue("@TOTALGRAVADA", gravada)
            cmd2.Parameters.AddWithValue("@TOTALIVA", totaliva)
            cmd2.Parameters.AddWithValue("@TOTALDESCUENTO", totaldescuento)
            cmd2.Parameters.AddWithValue("@TOTALDEVOLUCION", totaldevolucion)

            sql = ""
            sql = " UPDATE DEVOLUCIONCOMPRAS SET " & _
                  " CODCOMPROBANTE = " & codcomprobante & ", " & _
                  " CODPROVEEDOR = " & codproveedor & ", " & _
                  " CODUSUARIO = " & codusuario & ", " & _
                  " CODEMPRESA = " & codempresa & ", " & _
                  " CODCOMPRA = " & codcompra & ", " & _
                  " CODMONEDA = " & codmoneda & ", " & _
                  " CODSUCURSAL = " & codsucursal & ", " & _
                  " NUMDEVOLUCION = " & numdevolucion & ", " & _
                  " FECHADEVOLUCION = CAST(@FECHA AS DATETIME), " & _
                  " TOTALEXENTA = @TOTALEXENTA, " & _
                  " TOTALGRAVADA = @TOTALGRAVADA, " & _
                  " TOTALIVA = @TOTALIVA, " & _
                  " TOTALDESCUENTO = @TOTALDESCUENTO, " & _
                  " TOTALDEVOLUCION = @TOTALDEVOLUCION, " & _
                  " COTIZACION1 = " & cotizacion1.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & _
                  " COTIZACION2 = " & cotizacion2.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & _
                  " FECGRA = GETDATE() " & _
                  " WHERE CODDEVOLUCION = " & coddevolucion & " "
            Try
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.ToString)
                Throw
            End Try

            For i = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costobruto = detalles.Rows(i).Item("CostoBruto")
                costobruto = costobruto.Replace(".", "")
                costobruto = costobruto.Replace(",", ".")

                costounitario = detalles.Rows(i).Item("CostoUnitario")
                costounitario = costounitario.Replace(".", "")
                costounitario = costounitario.Replace(",", ".")

                costopromedio = detalles.Rows(i).Item("CostoPromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                pordesc = detalles.Rows(i).Item("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")


                sql = ""
                sql = "INSERT INTO DEVOLUCIONCOMPRASDETALLE(CODDEVOLUCION, CODPRODUCTO, " & _
                      "CANTIDADDEVUELTA, COSTOBRUTO, COSTOUNITARIO, COSTOPROMEDIO, " & _
                      "IVA, [DESC]) " & _
                      "VALUES( " & coddevolucion & ", @CODPRODUCTO, " & _
                      " @CANTIDAD, @COSTOBRUTO, @COSTOUNITARIO, " & _
                      "@COSTOPROMEDIO, @PORIVA, @PORDESC) "
                Try
                    AsignarParametro(cmd2, "@CODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                    AsignarParametro(cmd2, "@CANTIDAD", ANumero(cantidad))
                    AsignarParametro(cmd2, "@COSTOBRUTO", ANumero(costobruto))
                    AsignarParametro(cmd2, "@COSTOUNITARIO", ANumero(costounitario))
                    AsignarParametro(cmd2, "@COSTOPROMEDIO", ANumero(costopromedio))
                    AsignarParametro(cmd2, "@PORIVA", ANumero(poriva))
                    AsignarParametro(cmd2, "@PORDESC", ANumero(pordesc))
                    cmd2.CommandText = sql
                    cmd2.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Throw
                End Try

            Next

            Dim n As Integer
            For i = 0 To detalles.Rows.Count - 1

                AsignarParametro(cmd2, "@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                sql = ""
                sql = "select isnull(codproducto,0) as existe " & _
                      "from productosucursal where codsucursal = " & codsucursal & _
                      " and codproducto = @CODPRODUCTO"
                cmd2.CommandText = sql
                dr = cmd2.ExecuteReader
                n = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        n = 0
                    Else
                        n = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                AsignarParametro(cmd2, "@CANTIDAD", ANumero(cantidad))

                If n = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, " & _
                           "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                           "VALUES (@CODPRODUCTO, " & _
                           codsucursal & ", @CANTIDAD, 0, " & _
                           "CAST(@FECHA AS DATETIME), GETDATE())"
                Else

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD" & _
                           " WHERE CODSUCURSAL = " & codsucursal & _
                           " AND CODPRODUCTO = @CODPRODUCTO"

                End If
                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()

            Next
            tran2.Commit()

            Return True
        Catch ex As Exception
            Try
                tran2.Rollback("ComprobanteDevolucion")
            Catch ex2 As SqlClient.SqlException
                If Not tran2.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try

    End Function

    Function eliminar(ByVal coddevolucion As Long, _
                      ByVal codsucursal As Long, _
                      ByVal detalles As DataTable) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd2 As SqlClient.SqlCommand = cnn.CreateCommand
        Dim cantidad As String
        Dim tran3 As SqlClient.SqlTransaction
        tran3 = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDevolucion")
        cmd2.Connection = cnn
        cmd2.Transaction = tran3
        Try
            Dim i As Integer

            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD" & _
                  " WHERE CODSUCURSAL = " & codsucursal & _
                  " AND CODPRODUCTO = @CODPRODUCTO"
                AsignarParametro(cmd2, "@CANTIDAD", ANumero(cantidad))
                AsignarParametro(cmd2, "@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))

                cmd2.CommandText = sql
                cmd2.ExecuteNonQuery()

            Next

            sql = ""
            sql = "DELETE FROM DEVOLUCIONCOMPRASDETALLE WHERE CODDEVOLUCION = " & coddevolucion & "" & ""
            cmd2.CommandText = sql
            cmd2.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM DEVOLUCIONCOMPRAS WHERE CODDEVOLUCION = " & coddevolucion & "" & ""
            cmd2.CommandText = sql
            cmd2.ExecuteNonQuery()

            tran3.Commit()

            Return True

        Catch ex As Exception
            Try
                tran3.Rollback("ComprobanteDevolucion")
            Catch ex2 As SqlClient.SqlException
                If Not tran3.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try

    End Function

End Class
