' Records supplier purchase returns in SQL Server, lets the stamp number (NROTIMBRADO) be changed,
' deletes returns, and reads them back along with stock, product and balance figures. insertar,
' eliminar and Modificar each open the connection, run their statements on the shared command
' inside one named transaction, write an audit movement through that same command, and then commit
' or roll back. insertar subtracts each returned quantity from branch stock and eliminar adds it
' back, so the two are mirror operations over the same detail rows. The read methods clear a
' class-level DataTable, refill it and return it. Every method shares one connection, command,
' reader and SQL string, so an instance must serve one call at a time.
Imports Funcion, System.Data.SqlClient, System.Data, BD, SentAuditoria, System.Globalization

Public Class DevolucionCompra

    ''' <summary>
    ''' funcion supplies the description lookups used in audit text, auditoria writes the audit
    ''' movement, and ser opens and closes sqlc around each method.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' These ADO.NET objects are shared by every method. Each method resets CommandText and
    ''' Connection before it uses cmd, and the write methods also bind cmd to their transaction.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' The read methods reuse these tables. Each call clears the rows and refills them, so a table
    ''' returned earlier shows the new contents after a later call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")

    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrioridad As New DataTable("PRIORIDAD")
    Dim dt As New DataTable

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Float, so "." is the only decimal
    ''' separator and group separators are rejected. For example, "1234.50" gives 1234.50, while
    ''' "1.234,50" or an empty string throws. Callers therefore normalize locale-formatted text
    ''' before calling it, and in the write methods a throw leads to a rollback.
    ''' </summary>
    Private Function ValorNumerico(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Inserts one return header and its detail lines, updates branch stock and logs the audit, all
    ''' in one transaction. It returns the new CODDEVOLUCION, or 0 after a message and a rollback on
    ''' any error. detalles must have the columns CANTIDAD, COSTOBRUTO, COSTONETO, COSTOPROMEDIO,
    ''' ULTIMOCOSTO, PORIVA, PORDESC, PORCENCOMI and Codproducto.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_Devolucion As String, ByVal fecha_Devolucion As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_Devolucion As String, ByVal total_descuento As String, ByVal codcompra As String, ByVal porcendescuento As String, ByVal detalles As DataTable, ByVal codigo_ip As String, _NroTimbrado As String) As Long
        ser.Abrir(sqlc)
        ' The transaction is named so that the Rollback in the Catch can refer to the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDevoluciones")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim codigo_devolucion As Long
        Dim cantidad As String
        Dim costobruto As String
        Dim costoneto As String
        Dim costopromedio As String
        Dim ultimocosto As String
        Dim iva As String
        Dim desc As String


        ' A purchase code of 0 is turned into the "Null" marker, which the @CODCOMPRA parameter
        ' below converts to DBNull, so the return is stored with no purchase link.
        If codcompra = 0 Then
            codcompra = "Null"
        End If

        Try
            sql = ""
            ' Runs as a single batch. It takes MAX(CODDEVOLUCION)+1 under UPDLOCK and HOLDLOCK, so
            ' concurrent inserts wait on each other instead of getting the same code; with a max
            ' of 41 the new code is 42, and an empty table gives 1. It then inserts the header and
            ' sets DETPC.ULTIMO to the return number cast to NUMERIC, so that number must be
            ' numeric text. Last, it selects the new code.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                    "SET @CODIGO = (SELECT ISNULL(MAX(CODDEVOLUCION), 0) + 1 FROM DEVOLUCIONCOMPRA WITH (UPDLOCK, HOLDLOCK)) " & _
                    "INSERT INTO DEVOLUCIONCOMPRA" & _
                "(CODDEVOLUCION, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, " & _
                "CODCOMPROBANTE, NUMDEVOLUCION, FECHADEVOLUCION, CODCOMPRA, COTIZACION1, COTIZACION2, " & _
                "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDEVOLUCION, TOTALDESCUENTO, PORCENTAJEDESCUENTO, FECGRA, NROTIMBRADO) " & _
                " VALUES (@CODIGO, " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_proveedor & ", " & codigo_comprobante & ", @NUMDEVOLUCION,'" & fecha_Devolucion & "', @CODCOMPRA, @COTIZACION1, @COTIZACION2, @TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALDEVOLUCION, @TOTALDESCUENTO, @PORCENDESCUENTO,GETDATE(), @NROTIMBRADO)" & _
                "UPDATE DETPC SET ULTIMO =  CAST(@NUMDEVOLUCION AS NUMERIC(18)) WHERE IP = @IP AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & " " & _
                "SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Null strings become empty text, so every parameter has a value when the batch runs.
            cmd.Parameters.AddWithValue("@NUMDEVOLUCION", If(numero_Devolucion, ""))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", If(_NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@CODCOMPRA", If(codcompra = "Null", CObj(DBNull.Value), CObj(ValorNumerico(codcompra))))
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorNumerico(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorNumerico(cotizacion2))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", ValorNumerico(total_exenta))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", ValorNumerico(total_gravada))
            cmd.Parameters.AddWithValue("@TOTALIVA", ValorNumerico(total_iva))
            cmd.Parameters.AddWithValue("@TOTALDEVOLUCION", ValorNumerico(total_Devolucion))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", ValorNumerico(total_descuento))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", ValorNumerico(porcendescuento))
            ' INSERT and UPDATE produce row counts but no result sets, so the reader's first
            ' result is the final SELECT that holds the new code.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' The reader is closed before cmd is reused for the detail lines.
                codigo_devolucion = dr.Item("CODIGO")
                dr.Close()
            End If
            cmd.Parameters.Clear()
            sql = ""
            ' Each detail row is sent as its own batch. LINEANUMERO records the row's zero-based
            ' position, which DsRecorrerDetalle later uses for ordering.
            For cont As Integer = 0 To detalles.Rows.Count - 1
                ' Locale-formatted text is converted for ValorNumerico: dots are removed first,
                ' then the comma becomes the decimal point. For example, "1.234,50" becomes
                ' "1234.50".
                cantidad = detalles.Rows(cont)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costobruto = detalles.Rows(cont)("COSTOBRUTO")
                costobruto = costobruto.Replace(".", "")
                costobruto = costobruto.Replace(",", ".")

                costoneto = detalles.Rows(cont)("COSTONETO")
                costoneto = costoneto.Replace(".", "")
                costoneto = costoneto.Replace(",", ".")

                costopromedio = detalles.Rows(cont)("COSTOPROMEDIO")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                ultimocosto = detalles.Rows(cont)("ULTIMOCOSTO")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                iva = detalles.Rows(cont)("PORIVA")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                desc = detalles.Rows(cont)("PORDESC")
                desc = desc.Replace(".", "")
                desc = desc.Replace(",", ".")


                Dim porcen_comi As String = detalles.Rows(cont)("PORCENCOMI")
                porcen_comi = porcen_comi.Replace(".", "")
                porcen_comi = porcen_comi.Replace(",", ".")

                sql = ""
                ' The batch inserts the detail line and then lowers branch stock. If a
                ' PRODUCTOSUCURSAL row exists, its CANTIDAD goes down by the returned quantity, so
                ' 12 minus 5 gives 7. If no row exists, it creates one with CANTIDAD set to the
                ' negative quantity (-5), STOCKINICIAL 0, and the return date as ULTIMOINVENTARIO.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
                sql += "INSERT INTO DEVOLUCIONCOMPRADETALLE(CODPRODUCTO, CODDEVOLUCION, CANTIDADDEVUELTA, COSTOBRUTO, COSTONETO, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], LINEANUMERO) VALUES (@PRODUCTO, " & codigo_devolucion & ", @CANTIDAD, @COSTOBRUTO, @COSTONETO, @COSTOPROMEDIO, @ULTIMOCOSTO, @IVA, @DESC, " & cont & ") " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & vbCrLf & _
                    "SET @CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                    "BEGIN " & _
                    "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                    "   WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "END " & vbCrLf & _
                    "ELSE " & _
                    "BEGIN " & _
                    "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD, " & _
                    "   STOCKINICIAL,ULTIMOINVENTARIO,FECGRA) " & _
                    "   VALUES(@CODPRODUCTO,@CODSUCURSAL,-1 * @CANTIDAD, 0, '" & fecha_Devolucion & "', GETDATE()) " & _
                    "END " & vbCrLf

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' The product code is passed as it appears in the row, with no conversion.
                cmd.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(cont)("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@COSTOBRUTO", ValorNumerico(costobruto))
                cmd.Parameters.AddWithValue("@COSTONETO", ValorNumerico(costoneto))
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", ValorNumerico(costopromedio))
                cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ValorNumerico(ultimocosto))
                cmd.Parameters.AddWithValue("@IVA", ValorNumerico(iva))
                cmd.Parameters.AddWithValue("@DESC", ValorNumerico(desc))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            ' insertar auditoria
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
            codigo_sucursal, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE",
            "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) + " ", numero_Devolucion + " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2,
           fecha_Devolucion, Now.ToShortDateString, "",
           total_Devolucion, detalles.Rows.Count, 1, 0, 0, codigo_usuario, codigo_empresa, cmd)


            ' The audit above was written through cmd inside this transaction, so committing here
            ' saves it together with the return. A failure anywhere rolls all of it back.
            myTrans.Commit()
            Return codigo_devolucion
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
            myTrans.Rollback("InsertarDevoluciones")
            ' Generated codes start at 1, so callers can treat 0 as failure.
            Return 0
        Finally
            cmd.Parameters.Clear()
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Undoes a return. It adds each quantity in detalles back to branch stock, deletes the detail
    ''' lines and then the header, logs the audit and commits. It returns False after a rollback,
    ''' with no message. The quantities come from the caller's "cantidad" column, not from the
    ''' stored lines, so detalles should match what insertar stored.
    ''' </summary>
    Public Function eliminar(ByVal cod_Devolucion As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal codigo_usuario As Long,
                             ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, ByVal codigo_comprobante As Long, ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String, ByVal fecha_devolucion As String, ByVal total_devolucion As String, ByVal numdevolucion As String) As Boolean
        ser.Abrir(sqlc)
        Dim cantidad As String
        Dim cont As Integer
        ' This local transaction hides the field of the same name inside this method.
        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            For cont = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(cont)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                ' Only existing stock rows are updated, so 7 plus 5 gives 12. A product with no
                ' PRODUCTOSUCURSAL row for the branch is left unchanged, and no row is created.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(cont)("Codproducto"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            sql = ""
            ' Detail lines are deleted before the header, so no detail rows are left pointing at
            ' the deleted CODDEVOLUCION.
            sql = "DELETE FROM DEVOLUCIONCOMPRADETALLE WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'insertar auditoria
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
            codigo_sucursal, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE",
            "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) + " ", numdevolucion, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2,
           fecha_devolucion, Now.ToShortDateString, "",
           total_devolucion, detalles.Rows.Count, 0, 0, 1, codigo_usuario, codigo_empresa, cmd)

            ' The audit call above passes the flags 0, 0, 1. insertar passes 1, 0, 0 and Modificar
            ' passes 0, 1, 0, so the three operations differ only in those flags and in the text
            ' arguments.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            myTrans.Rollback("EliminarDevolucion")
            Return False
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Returns every return code for the company. Errors are swallowed, so a failure shows up as an
    ''' empty or partial table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODDEVOLUCION AS CODDEVOLUCION FROM DEVOLUCIONCOMPRA WHERE CODEMPRESA = " & codigo_empresa & ""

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
    ''' Returns the header of one return, joined with branch, voucher type, supplier, currency and
    ''' user names. Dates are formatted with style 103 as dd/mm/yyyy. The purchase and its voucher
    ''' type are outer-joined, so a return with no purchase still appears, with CODCOMPRA 0 and
    ''' empty purchase texts. If any inner-joined row is missing, the result is empty.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = " SELECT D.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
                  " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                  " D.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, " &
                  " D.NUMDEVOLUCION, CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, " &
                  " CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " &
                  " D.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, (RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR, " &
                  " D.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
                  " D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, " &
                  " D.COTIZACION1, D.COTIZACION2, " &
                  " ISNULL(D.CODCOMPRA, 0) AS CODCOMPRA, " &
                  " ISNULL(T.CODCOMPROBANTE, 0) AS CODCOMPROBANTECOMPRA, " &
                  " ISNULL(RTRIM(T.NUMTIPOCOMPRO), '') AS NUMCOMPROBANTECOMPRA, " &
                  " ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTECOMPRA, " &
                  " ISNULL(RTRIM(C.NUMCOMPRA), '') AS NUMCOMPRA, RTRIM(U.DESUSUARIO) AS USUARIO, " &
                  " ISNULL(D.NROTIMBRADO, '') AS NROTIMBRADO " &
                  " FROM DEVOLUCIONCOMPRA D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " &
                  " INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                  " INNER JOIN PROVEEDOR P ON D.CODPROVEEDOR = P.CODPROVEEDOR " &
                  " INNER JOIN MONEDA M ON D.CODMONEDA = M.CODMONEDA " &
                  " LEFT OUTER JOIN COMPRAS C ON D.CODCOMPRA = C.CODCOMPRA " &
                  " LEFT OUTER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " &
                  " INNER JOIN USUARIO U ON U.CODUSUARIO = D.CODUSUARIO " &
                  " WHERE D.CODDEVOLUCION = " & codigo_de_busqueda

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the lines of one return in their original entry order, using LINEANUMERO. A null
    ''' COSTOPROMEDIO reads as 0. Lines whose product or IVA row is missing are dropped by the inner
    ''' joins.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_Devolucion As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT D.CODDEVOLUCION, D.CODPRODUCTO, D.CANTIDADDEVUELTA, ISNULL(D.COSTOPROMEDIO,0) AS COSTOPROMEDIO, D.COSTOBRUTO, " &
              "D.COSTONETO, D.IVA, D.[DESC], D.COSTOULTIMO, " &
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
              "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, P.CODLINEA AS CODLINEA, " &
              "I.COHEFICIENTE AS COHEFICIENTE FROM DEVOLUCIONCOMPRADETALLE D " &
              "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " &
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
              "WHERE D.CODDEVOLUCION = " & codigo_Devolucion & " " &
              "ORDER BY D.LINEANUMERO "

        Try

            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns a product's description, currency, costs, discount percentage, and IVA percentage
    ''' and coefficient. The inner join on DESCUENTOPRODUCTO means a product with no matching
    ''' discount row returns no rows. Errors are swallowed.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, " &
              "COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, " &
              "I.PORCENTAJEIVA, " &
              "I.COHEFICIENTE " &
              "FROM PRODUCTOS P " &
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
              "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " &
              "WHERE CODPRODUCTO = " & codigoProducto & " "


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Totals the quantity of one product already returned across all returns linked to a purchase.
    ''' For example, earlier returns of 3 and 2 give 5.
    ''' </summary>
    Public Function cantidad_devuelta(ByVal codCompra As Long, ByVal codproducto As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT SUM(DD.CANTIDADDEVUELTA) AS CANTIDADDEVUELTA " &
              "FROM DEVOLUCIONCOMPRA D " &
              "INNER JOIN DEVOLUCIONCOMPRADETALLE DD ON D.CODDEVOLUCION = DD.CODDEVOLUCION " &
              "WHERE D.CODCOMPRA = " & codCompra & " " &
              "AND DD.CODPRODUCTO = " & codproducto & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    ' When nothing has been returned, SUM yields one row holding NULL. Converting
                    ' it to Decimal throws, the empty Catch absorbs the exception, and the method
                    ' falls through to Return 0.
                    Return dr.Item("CANTIDADDEVUELTA")
                End While
            End If
        Catch ex As Exception

        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Sums the open installment balances of a purchase, each multiplied by the purchase's
    ''' COTIZACION1. For example, balances of 100 and 50 at 7000 give 1,050,000. With no open
    ''' installments, SUM is NULL, the conversion throws, and the Catch returns 0.
    ''' </summary>
    Public Function SaldoFactura(ByVal codigo As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT SUM(FP.SALDOCUOTA * C.COTIZACION1) AS SALDOFACTURA " &
              " FROM FACTURAPAGAR FP INNER JOIN COMPRAS C ON FP.CODCOMPRA = C.CODCOMPRA " &
              " WHERE FP.SALDOCUOTA <> 0 " &
              " AND FP.CODCOMPRA = " & codigo
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                Return dr.Item("SALDOFACTURA")
            End While
        Catch ex As Exception
            Return 0
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Sums the positive installment balances of every purchase from the supplier that fall due on
    ''' or before hastaFecha, converted by each purchase's COTIZACION1. The ISNULL wrapper always
    ''' yields one non-null row, so an empty result reads as 0 without an exception.
    ''' </summary>
    Public Function SaldoProveedor(ByVal codProveedor As Long, ByVal hastaFecha As String) As Decimal

        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT ISNULL((SELECT SUM(FP.SALDOCUOTA * C.COTIZACION1) AS SALDOFACTURA " &
              " FROM FACTURAPAGAR FP INNER JOIN COMPRAS C ON FP.CODCOMPRA = C.CODCOMPRA " &
              " WHERE SALDOCUOTA > 0 " &
              " AND C.CODPROVEEDOR = " & codProveedor & "" &
              " AND FP.FECHAVCTO <= @HASTAFECHA), 0)" &
              " AS SALDOPROVEEDOR "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The date arrives as text, and SQL Server converts it when comparing with FECHAVCTO,
            ' so it must be in a format the server accepts.
            cmd.Parameters.AddWithValue("@HASTAFECHA", If(hastaFecha, ""))
            dr = cmd.ExecuteReader
            While dr.Read
                Return dr.Item("SALDOPROVEEDOR")
            End While
            Return 0
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            cmd.Parameters.Clear()
            ' dr can still be Nothing if this instance has not opened a reader before the error,
            ' hence the check before Close.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Changes only the stamp number on the return header. The remaining arguments only feed the
    ''' audit entry, whose detail text records the new stamp number. It returns False after a
    ''' message and a rollback.
    ''' </summary>
    Function Modificar(ByVal _CodDevolucion As Long, ByVal _NroTimbrado As String, ByVal codigo_sucursal As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long,
                       ByVal codigo_moneda As Long, ByVal codigo_comprobante As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                       ByVal fecha_devolucion As String, ByVal total_devolucion As String, ByVal numero_Devolucion As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDevoluciones")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = " UPDATE DEVOLUCIONCOMPRA SET NROTIMBRADO = @NROTIMBRADO WHERE CODDEVOLUCION = " & _CodDevolucion & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NROTIMBRADO", If(_NroTimbrado, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()


            sql = ""

            'insertar auditoria
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
            codigo_sucursal, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE",
            "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) + " ", numero_Devolucion + " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2,
           fecha_devolucion, Now.ToShortDateString, "NroTimbrado: " & _NroTimbrado & " ",
           total_devolucion, "detalle", 0, 1, 0, codigo_usuario, codigo_empresa, cmd)


            ' The header update and the audit entry share this transaction, so either both are
            ' saved or neither is.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
            myTrans.Rollback("ModificarDevoluciones")
            Return False
        Finally
            cmd.Parameters.Clear()
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
