' Data access for recording and undoing goods deliveries against sales, and for reading the sale,
' remision and DETPC data that a delivery screen needs, all as SQL text run on SQL Server.
' insertar2 and EliminarNuevaEntrega group their statements in a transaction, and the other
' methods run single queries or fills. The methods share class-level fields (cnn, cmd, dr, da, ds,
' sql, ser, sqlc and two DataTables), so calls must not overlap. Some methods create a new BD.ABD
' in ser first, while others use whatever ser already holds. The methods that return a
' SqlDataReader leave it and its connection open for the caller to close.
Imports System.Data.SqlClient
Imports Funcion

Partial Public Class EntregaMercaderiaManualDE
    ''' <summary>
    ''' Inserts one VENTASENTREGA row per qualifying line of detalles inside a single ReadCommitted
    ''' transaction, and returns True only when at least one row was written and committed. detalles
    ''' must have the columns CodProducto, CantidadEntregada, TotalEntrega, CantidadVentas and
    ''' Sucursal.
    ''' </summary>
    Public Function insertar2(ByVal codVenta As Long, ByVal codEmpresa As Long, _
        ByVal CodComprobante As Integer, _
        ByVal codUsuario As Long, ByVal fechaEntrega As String, _
        ByVal detalles As DataTable, _
        ByVal codigo_ip As String, _
        ByVal NuevaEntrega As Boolean, _
        ByVal NumeroRemision As Long, _
        ByVal FechaTermino As String, _
        ByVal codVehiculo As Long, _
        ByVal codChofer As Long, ByVal direccion As String) As Boolean

        ' This local command hides the class-level cmd, so every statement in the loop runs on
        ' this connection and inside this transaction.
        Dim cmd As New SqlCommand
        Dim transac As SqlTransaction
        Dim insertEntrega As Boolean = False
        ser = New BD.ABD

        cnn = New SqlConnection
        cnn = ser.Abrir()
        transac = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = transac

        b = Format(Now, "dd/MM/yyyy")

        b = b.Parse(Now, formato)
        strFecha = b

        Dim codEntrega As String

        Dim codchoferENT As String
        Dim codvehiculoENT As String
        Dim NumRemisionVentaENTREGA As String
        ' A zero CodComprobante replaces the caller's dates with today's short date, so the rows
        ' are stamped with the current day through @FECHAENTREGA.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString()
            FechaTermino = Now.ToShortDateString()
            NumRemisionVentaENTREGA = "NULL"
            codchoferENT = "NULL"
            codvehiculoENT = "NULL"
        Else
            NumRemisionVentaENTREGA = NumeroRemision
            codchoferENT = codChofer
            codvehiculoENT = codVehiculo
        End If

        ' When NuevaEntrega is False, nothing is inserted, insertEntrega stays False and the
        ' method returns False without committing.
        If NuevaEntrega = True Then
            ' This is only a starting value: each successful batch below replaces codEntrega with
            ' the CODIGO that the SQL computes itself.
            codEntrega = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1

            Dim sqlCantEntrega As String
            Dim totalEntrega As Decimal
            Dim cantidad As Decimal
            Dim cantidadVentas As Decimal
            Dim CodProducto As Long
            Dim numsucur As Integer

            ' Each line is checked and inserted on its own, and a failure on any line rolls back
            ' every earlier line of this call.
            For i = 0 To detalles.Rows.Count - 1
                CodProducto = detalles.Rows(i).Item("CodProducto")
                cantidad = detalles.Rows(i).Item("CantidadEntregada")
                sqlCantEntrega = detalles.Rows(i).Item("CantidadEntregada")
                totalEntrega = detalles.Rows(i).Item("TotalEntrega")
                cantidadVentas = detalles.Rows(i).Item("CantidadVentas")
                numsucur = detalles.Rows(i).Item("Sucursal")
                ' A line is written only if it delivers a positive amount that does not push the
                ' total past the amount sold. For example, with CantidadVentas 10 and TotalEntrega
                ' 7, a CantidadEntregada of 3 passes (10 >= 10) but 4 is skipped (10 < 11).
                If (cantidadVentas >= cantidad + totalEntrega) And cantidad > 0 Then

                    ' The amount goes into the SQL as a literal. Its text is assumed to use '.'
                    ' for thousands and ',' for decimals, so "1.234,5" becomes "1234,5" and then
                    ' "1234.5".
                    sqlCantEntrega = sqlCantEntrega.Replace(".", "")
                    sqlCantEntrega = sqlCantEntrega.Replace(",", ".")
                    sql = ""

                    ' The batch takes the next CODENTREGA as MAX+1 inside the transaction, so
                    ' successive lines get consecutive codes. It inserts the row with FECHAENTREGA
                    ' and FECGRA both set from @FECHAENTREGA. It sets DETPC.ULTIMO to
                    ' NumeroRemision for this IP, company, branch and comprobante. It then selects
                    ' the new code as CODIGO.
                    sql = "DECLARE @NUMERO NUMERIC(18), @codEntrega NUMERIC(9) " & _
                   "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & _
                   "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " " & _
                   "AND D.CODSUCURSAL = " & numsucur & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & _
                   "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, " & _
                   "CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & _
                   "FECGRA,OBSERVACION)  VALUES (@codEntrega, " & codVenta & "," & CodProducto & ", " & sqlCantEntrega & _
                   ", " & numsucur & ", @FECHAENTREGA, " & _
                   " " & codUsuario & ", " & codEmpresa & ", " & _
                   "@FECHAENTREGA,'') " & _
                   "UPDATE DETPC SET ULTIMO =  '" & NumeroRemision & _
                   "' WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & numsucur _
                   & " AND CODCOMPROBANTE = " & CodComprobante & " SELECT @codEntrega AS CODIGO "

                    Try
                        cmd.CommandText = sql
                        ' The same command is reused for every line, so the previous line's
                        ' parameters must be removed before the new ones are added.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
                        ' The date is sent as a string with a space on each side, and SQL Server
                        ' converts it when it stores the row.
                        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega & " ")
                        dr = cmd.ExecuteReader
                        ' A returned CODIGO is the proof that the insert ran, and one such line is
                        ' enough to allow the commit below.
                        If dr.HasRows Then
                            dr.Read()
                            codEntrega = dr("CODIGO")
                            insertEntrega = True
                            dr.Close()

                        End If

                    Catch ex As Exception
                        ' Shows the error, tries a rollback while ignoring any failure of the
                        ' rollback itself, closes the connection and returns False.
                        MsgBox(ex.ToString)
                        Try
                            transac.Rollback()
                        Catch
                        End Try
                        ser.Cerrar(cnn)
                        insertar2 = False
                        Exit Function
                    End Try

                End If
            Next
        End If


        ' Commit happens only when some line was inserted. If every line was filtered out, the
        ' transaction is left uncommitted and the method returns False.
        If insertEntrega = False Then
            ser.Cerrar(cnn)
            insertar2 = False
            Exit Function
        Else
            transac.Commit()
            ser.Cerrar(cnn)
            insertar2 = True
        End If
    End Function

    ''' <summary>
    ''' Deletes VENTASENTREGA rows without a transaction and returns True whenever the DELETE runs
    ''' without an exception, even if it matched no rows.
    ''' </summary>
    Public Function EliminarEntrega(ByVal CodVenta As String, ByVal CodProducto As String, _
    ByVal TIPO As Integer, ByVal codEmpresa As Long, _
    Optional ByVal CodEntrega As Long = 0, _
 Optional ByVal numRemision As String = "", Optional ByVal CodSucursal As String = "") As Boolean

        cnn = ser.Abrir()
        sql = ""

        Try

            ' TIPO picks the scope: 1 deletes a whole sale in the company, 2 one product of a
            ' sale, 3 one delivery code of that product, 4 a branch plus remision number. Any
            ' other value leaves sql empty, so ExecuteNonQuery throws and the result is False.
            Select Case TIPO
                Case 1
                    sql = "DELETE FROM VENTASENTREGA  WHERE CODVENTA = @CODVENTA" & _
                    " AND CODEMPRESA = " & codEmpresa & ""

                Case 2
                    sql = " DELETE FROM VENTASENTREGA  WHERE CODVENTA = @CODVENTA" & _
                    " AND CODPRODUCTO = @CODPRODUCTO" & _
                    " AND CODEMPRESA = " & codEmpresa & " "

                Case 3
                    sql = "DELETE FROM  VENTASENTREGA  WHERE CODENTREGA = " & CodEntrega & _
                    " AND CODVENTA = @CODVENTA  AND CODPRODUCTO = @CODPRODUCTO" & _
                    " AND CODEMPRESA = " & codEmpresa & " "
                Case 4
                    sql = "DELETE FROM  VENTASENTREGA  WHERE CODSUCURSAL= @CODSUCURSAL" & _
                    " AND CODEMPRESA = " & codEmpresa & " AND NUMREMISION =@NUMREMISION"
            End Select

            ' All four parameters are added for every TIPO so that whichever placeholders the
            ' chosen text uses can be resolved, and null arguments are sent as empty strings.
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODVENTA", If(CodVenta, ""))
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(CodProducto, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", If(CodSucursal, ""))
            cmd.Parameters.AddWithValue("@NUMREMISION", If(numRemision, ""))
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            EliminarEntrega = False
            Exit Function
        Finally
            ser.Cerrar(cnn)
        End Try
        ' Reached only when no exception occurred, because the Catch exits first. The Finally
        ' closes the connection on both paths.
        EliminarEntrega = True
    End Function

    ''' <summary>
    ''' Uses the same TIPO scopes as EliminarEntrega, but runs the delete in a transaction named
    ''' "EliminarEntrega" and, when eliminarorden is 1, also removes the sale's ORDENPREPARACION
    ''' rows. Both deletes commit together or not at all.
    ''' </summary>
    Public Function EliminarNuevaEntrega(ByVal CodVenta As String, ByVal CodProducto As String, _
    ByVal TIPO As Integer, ByVal codEmpresa As Long, ByVal eliminarorden As Long, ByVal codusuario As Long, _
    Optional ByVal CodEntrega As Long = 0, _
    Optional ByVal numRemision As String = "", Optional ByVal CodSucursal As String = "") As Boolean

        cnn = ser.Abrir()
        Dim transac As SqlTransaction
        transac = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEntrega")
        ' Configures the class-level cmd as it already exists instead of creating a new one, so a
        ' command must already be held in that field.
        cmd.Connection = cnn
        cmd.Transaction = transac
        sql = ""

        Try

            Select Case TIPO
                Case 1
                    sql = "DELETE FROM VENTASENTREGA  WHERE CODVENTA = @CODVENTA" & _
                    " AND CODEMPRESA = " & codEmpresa & ""

                Case 2
                    sql = " DELETE FROM VENTASENTREGA  WHERE CODVENTA = @CODVENTA" & _
                    " AND CODPRODUCTO = @CODPRODUCTO" & _
                    " AND CODEMPRESA = " & codEmpresa & " "

                Case 3
                    sql = "DELETE FROM  VENTASENTREGA  WHERE CODENTREGA = " & CodEntrega & _
                    " AND CODVENTA = @CODVENTA  AND CODPRODUCTO = @CODPRODUCTO" & _
                    " AND CODEMPRESA = " & codEmpresa & " "
                Case 4
                    sql = "DELETE FROM  VENTASENTREGA  WHERE CODSUCURSAL= @CODSUCURSAL" & _
                    " AND CODEMPRESA = " & codEmpresa & " AND NUMREMISION =@NUMREMISION"
            End Select
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODVENTA", If(CodVenta, ""))
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(CodProducto, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", If(CodSucursal, ""))
            cmd.Parameters.AddWithValue("@NUMREMISION", If(numRemision, ""))
            cmd.ExecuteNonQuery()
            ' The @CODVENTA parameter set above is still on the command, which is why the second
            ' DELETE can use it without re-adding it.
            If eliminarorden = 1 Then
                sql = ""
                sql = "DELETE FROM  ORDENPREPARACION  WHERE  CODVENTA = @CODVENTA" & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            transac.Commit()
            EliminarNuevaEntrega = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolls back by the transaction's name. A SqlException during the rollback still
                ' ends in False, and the Finally closes the connection on every exit.
                transac.Rollback("EliminarEntrega")
            Catch sqlException As SqlException
                If Not transac.Connection Is Nothing Then
                    EliminarNuevaEntrega = False
                    Exit Function
                End If
            End Try
            EliminarNuevaEntrega = False
            Exit Function
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the total delivered quantity of one product in one sale for a company as text. On
    ''' any failure the function returns Nothing.
    ''' </summary>
    Public Function Producto_TotalEnt2(codigo_venta As Long, codigo_de_producto As Long, CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""

        ' STR(...,15,2) gives a right-aligned 15-character string with two decimals, so a sum of
        ' 3.5 comes back as "3.50" padded with leading spaces. When there are no deliveries, the
        ' SUM is NULL and ISNULL returns "0".
        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL " & _
              "FROM VENTASENTREGA VD WHERE   VD.CODVENTA = " & codigo_venta & _
              " AND VD.CODPRODUCTO = " & codigo_de_producto & _
              "   AND  VD.CODEMPRESA = " & CodEmpresa & " "

        ' Exceptions are swallowed at both levels. The inner Finally closes the reader and the
        ' connection once the reader exists.
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader

            Try
                dr.Read()
                Dim r1 As String
                r1 = dr("ENTREGADATOTAL")
                Producto_TotalEnt2 = r1

                Exit Function
            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try

        Catch ex As Exception


        Finally

        End Try
    End Function


    ''' <summary>
    ''' Returns the quantity of a product still pending delivery in a sale, as text. Unlike
    ''' Producto_TotalEnt2, this query does not filter by company.
    ''' </summary>
    Public Function Entrega_Ventas2(codigo_de_producto As Long, codigo_venta As Long) As String

        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""

        ' The LEFT JOIN repeats the sale line once per delivery, so MAX takes the single sold
        ' quantity and SUM adds the deliveries. For example, sold 10 with deliveries of 3 and 2
        ' gives 5, and no deliveries gives 10. With no matching sale line, the result is 0.
        sql = " SELECT ISNULL(MAX(VD.CANTIDADVENTA)-ISNULL(SUM(VE.CANTIDAD),0),0) AS PENDIENTE " & _
              "FROM VENTASDETALLE VD " & _
              " LEFT OUTER JOIN VENTASENTREGA VE ON VD.CODPRODUCTO = VE.CODPRODUCTO AND VD.CODVENTA = VE.CODVENTA " & _
              " WHERE VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & ""


        Try

            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim insertEntrega As String
            ' The aggregate yields one row, so the loop keeps that row's value.
            While (dr.Read())
                insertEntrega = dr("PENDIENTE")
            End While
            dr.Close()
            ser.Cerrar(cnn)

            Entrega_Ventas2 = insertEntrega
            Exit Function



        Catch ex As Exception


        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns an open reader over a sale's lines ordered by LINEANUMERO, with delivered totals and
    ''' the latest delivery data per product. The caller must close the reader, and the shared
    ''' connection stays open until then.
    ''' </summary>
    Public Function drDetalleVentas3(codigo_venta As Long, PENDIENTE As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        ' With PENDIENTE = 1, only lines whose sold quantity exceeds the delivered sum are
        ' returned, and DIRENVIO is included. Any other value returns every line and includes
        ' BULTO instead.
        If PENDIENTE = 1 Then
            sql = ""
            sql = " SELECT VD.CODVENTA, VD.CODPRODUCTO, str (VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " & _
                      vbCrLf & " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
                      vbCrLf & " P.CODMONEDA, P.CODIVA,  isnull(v.direnvio,'') as DIRENVIO, " & _
                      vbCrLf & " ISNULL(RTRIM(S.NUMSUCURSAL),'001') AS NROSUCURSAL,ISNULL(RTRIM(S.DESSUCURSAL),'CENTRAL') SUCURSAL, " & _
                      vbCrLf & " isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGADA, " & _
                      vbCrLf & " isnull((Select MAX(EM.CODENTREGA) AS COD  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA), 0) as CODENTREGA, " & _
                      vbCrLf & " isnull((Select MAX(EM.FECHAENTREGA) AS FEC  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAENTREGA, " & _
                     vbCrLf & " isnull((Select MAX(EM.CODUSUARIO) AS CODUSUARIO  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIO, " & _
                      vbCrLf & " P.ULTIMOCOSTO as ULTIMOCOSTO, P.COSTOPP as COSTOPROMEDIO " & _
                      vbCrLf & " FROM VENTASDETALLE VD, PRODUCTOS P, VENTAS V LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " & _
                      vbCrLf & " WHERE(VD.CODVENTA = " & codigo_venta & " And VD.CODPRODUCTO = P.CODPRODUCTO AND V.CODVENTA = VD.CODVENTA ) " & _
                      vbCrLf & " AND VD.CANTIDADVENTA - isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0)  > 0 " & _
                      vbCrLf & "order by VD.LINEANUMERO  "
        Else
            sql = ""
            ' CODENTREGA is the highest delivery code of the whole sale, not of each product. A
            ' sale without a branch row falls back to NROSUCURSAL '001' and SUCURSAL 'CENTRAL'.
            sql = " SELECT VD.CODVENTA, VD.CODPRODUCTO, str (VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " & _
                        vbCrLf & " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
                        vbCrLf & " P.CODMONEDA, P.CODIVA," & _
                         vbCrLf & " isnull((Select MAX(EM.CODUSUARIO) AS CODUSUARIO  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIO, " & _
                        vbCrLf & " ISNULL(RTRIM(S.NUMSUCURSAL),'001') AS NROSUCURSAL,ISNULL(RTRIM(S.DESSUCURSAL),'CENTRAL') SUCURSAL, " & _
                        vbCrLf & " isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGADA, " & _
                        vbCrLf & " isnull((Select MAX(EM.CODENTREGA) AS COD  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA), 0) as CODENTREGA, " & _
                        vbCrLf & " isnull((Select MAX(EM.FECHAENTREGA) AS FEC  from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAENTREGA, " & _
                        vbCrLf & " isnull((Select max(EM.BULTO) from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as BULTO, " & _
                        vbCrLf & " P.ULTIMOCOSTO as ULTIMOCOSTO, P.COSTOPP as COSTOPROMEDIO " & _
                        vbCrLf & " FROM VENTASDETALLE VD, PRODUCTOS P, VENTAS V LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " & _
                        vbCrLf & " WHERE(VD.CODVENTA = " & codigo_venta & " And VD.CODPRODUCTO = P.CODPRODUCTO AND V.CODVENTA = VD.CODVENTA) " & _
                        vbCrLf & "order by VD.LINEANUMERO  "
        End If


        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            ' The connection is closed only on failure, in which case the function returns Nothing
            ' after showing the error.
            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns an open reader with the sold quantity of one product in a sale, as trimmed text with
    ''' two decimals. The caller must close it.
    ''' </summary>
    Public Function Producto_Ventas2(codigo_de_producto As Long, codigo_venta As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT   RTRIM (STR (VD.CANTIDADVENTA,15,2))  AS CANTIDADVENTA" & _
        " FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & _
        " AND VD.CODVENTA = " & codigo_venta & " "

        Try

            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader

            ' On success the connection is left open for the reader. On failure it is closed and
            ' the result is Nothing.
            Producto_Ventas2 = dr

            Exit Function

        Catch ex As Exception
            ser.Cerrar(cnn)


        Finally

        End Try

    End Function


    ''' <summary>
    ''' Loads the header of one sale with its comprobante type, branch, client and seller into a new
    ''' DataSet.
    ''' </summary>
    Public Function DsRecorrerDescripcion2(codigo_de_busqueda As Long, codigo_empresa As Long) As DataSet
        ser = New BD.ABD

        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        ' These are inner joins, so a sale that lacks any of the joined rows yields an empty
        ' table. FECHAVENTA is formatted with style 103 as dd/mm/yyyy, and CLIENTE joins the
        ' trimmed name and surname with a space.
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) as NUMTIPOCOMPRO, " & _
               "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
           "RTRIM (V.NUMVENTA) AS NUMVENTA, V.CODVENTA," & _
           "ISNULL (RTRIM (V.DIRENVIO),'') AS DIRECCION,V.CODSUCURSAL, " & _
           "S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
           "CONVERT(VARCHAR(10), (V.FECHAVENTA), 103) AS FECHAVENTA, " & _
          "V.CODCLIENTE ,C.NUMCLIENTE, " & _
           " (RTRIM(C.NOMBRE) + ' ' +RTRIM(C.APELLIDO) ) AS CLIENTE," & _
           "VEN.CODVENDEDOR, RTRIM(VEN.NUMVENDEDOR) AS NUMVENDEDOR, " & _
           " ISNULL(RTRIM(VEN.DESVENDEDOR), '') AS DESVENDEDOR " & _
           " FROM VENTAS V,TIPOCOMPROBANTE T,  SUCURSAL S , CLIENTES C,VENDEDOR VEN" & _
           " WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL" & _
           " AND V.CODCLIENTE = C.CODCLIENTE AND VEN.CODVENDEDOR = V.CODVENDEDOR" & _
           " AND V.CODVENTA =" & codigo_de_busqueda & "  AND V.CODEMPRESA = " & codigo_empresa & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet()

        ' A failed fill shows the error and still returns the DataSet, which may be empty.
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    'codigo cabecera

    Public Function DsRecorrerCodigo2(codigo_empresa As Long, codigo_comprobante As Long) As DataSet

        ' Lists remision codes whose PROCESO is 0 or NULL, newest first, under the column name
        ' CODVENTA. Errors are not caught here.
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT ISNULL(VE.CODREMISION,0) as CODVENTA" & _
              " FROM REMISION VE WHERE VE.CODEMPRESA = " & codigo_empresa & " AND ISNULL(PROCESO,0) = 0 ORDER BY VE.CODREMISION DESC "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet()
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function


    ''' <summary>
    ''' Same as DsRecorrerCodigo2 but for remisions with PROCESO = 1, returned under the column name
    ''' CODREMISION.
    ''' </summary>
    Public Function DsRecorrerCodigo_Remision(codigo_empresa As Long, codigo_comprobante As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT ISNULL(VE.CODREMISION,0) as CODREMISION" & _
              " FROM REMISION VE WHERE VE.CODEMPRESA = " & codigo_empresa & " AND ISNULL(PROCESO,0) = 1 ORDER BY VE.CODREMISION DESC "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet()
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Reads the stamp number, its validity start date (dd/mm/yyyy) and series from DETPC for one
    ''' machine IP, comprobante, branch and company. Empty strings replace NULLs.
    ''' </summary>
    Public Function DtTimbradoElec(ByVal ipmaquina As String, ByVal codcomprobante As Long, ByVal codsucursal As Long, ByVal codempresa As Long) As DataTable

        ser.Abrir(sqlc)
        ' The class-level table is cleared and refilled on every call, so any earlier returned
        ' reference shows the new contents. Errors are swallowed, which leaves it empty.
        dtTimbradoElectronico.Rows.Clear()

        sql = ""
        sql = "SELECT  ISNULL(NROTIMBRADO,'') AS TIMBRADO, ISNULL(CONVERT(VARCHAR,INICIOVALIDEZTIMBRADO,103),'') AS INICIOVALIDEZ, ISNULL(SERIE,'') AS SERIE " & vbCrLf & _
       " FROM DETPC " & vbCrLf & _
       " WHERE [IP] = @IP AND CODCOMPROBANTE = " & codcomprobante & " AND CODSUCURSAL = " & codsucursal & " AND CODEMPRESA = " & codempresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(ipmaquina, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtTimbradoElectronico)

        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtTimbradoElectronico

    End Function

    ''' <summary>
    ''' Builds the detail of one remision for a branch and a delivery date. It returns one row per
    ''' budget, product and barcode with the budgeted quantity, the remision quantity and product
    ''' data, ordered by line number.
    ''' </summary>
    Public Function DsRecorrerDetalleRemision(ByVal codigo As Long, ByVal cod_sucursal As Long, _
    ByVal cod_comprobante As Long, ByVal fecha As String) As DataTable

        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()

        sql = ""
        ' CANTIDADVENTA comes from the budget detail as STR text, or 0 when there is none. The
        ' other columns use MAX because of the GROUP BY, and for each group they take one value
        ' from the joined rows.
        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " & _
                vbCrLf & "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & _
                vbCrLf & "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & _
                vbCrLf & "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & _
              vbCrLf & "MAX(RED.CANTIDAD) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," & _
              vbCrLf & "MAX(RE.CODREMISION) as CODENTREGA," & _
              vbCrLf & "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & _
              vbCrLf & "FROM REMISION RE " & _
              vbCrLf & "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf & _
              "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf & _
                "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & _
              vbCrLf & "LEFT OUTER JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" & _
              vbCrLf & "WHERE  RE.CODREMISION =" & codigo & " AND  RE.CODSUCURSAL = " & cod_sucursal & " AND cast(fechaentrega as date) = @FECHA " & _
              vbCrLf & "GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA " & _
               " ORDER BY LINEANUMERO"

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' fecha is compared with the date part of fechaentrega after SQL Server converts the
            ' string, so it must be in a format the server parses. The shared dtDetalle is cleared
            ' first and returned after the fill.
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle

    End Function

End Class
