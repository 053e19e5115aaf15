' Stores and reads each branch's accounts for a product in CUENTASUCURSAL, sets the OFERTA flag in
' PRODUCTOS, and returns product and chart-of-accounts descriptions for display. Each method gets
' its connection from ser.Abrir and returns it to ser.Cerrar in a Finally block, so every call
' opens and closes its own connection. Write methods put their SQL into one command text and run
' it in a named ReadCommitted transaction. They commit and return True, or roll back and return
' False. The connection, command, reader, adapter, dataset, transaction and SQL text are
' class-level fields that each call overwrites, so overlapping calls on one instance share them.
Imports BD.ABD
Imports System.Data.SqlClient

Public Class CuentasSucursales
    ''' <summary>
    ''' Abrir supplies the SqlConnection each method uses and Cerrar takes it back; the Existe and
    ''' Cargar methods replace this instance with a new one before opening.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sentfuncion As New Funcion.Funcion
    Dim sql As String
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' The es-PY culture is used to format the current time into strFecha.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)

    Dim fecha As Date
    Dim b As Date

    ''' <summary>
    ''' Sets PRODUCTOS.OFERTA for one product inside a transaction named OFERTA. Returns True after
    ''' the commit. On any failure it shows the exception text in a message box and returns False.
    ''' </summary>
    Function MODIFICAR_PRODUCTO(ByVal CODPRODUCTO As Long, ByVal OFERTA As Long) As Boolean
        Dim tran As SqlClient.SqlTransaction
        Dim command As SqlClient.SqlCommand
        cnn = New SqlConnection
        cnn = ser.Abrir
        'crear el objeto comando
        command = cnn.CreateCommand
        'definir fecha mediante objeto Date
        b = Now
        strFecha = b.ToString(formato)
        'definir la transacción
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "OFERTA")
        'Inscribir command de transacción al comando
        command.Connection = cnn
        command.Transaction = tran
        Try
            sql = ""
            ' Both values are Long and pass through CStr, so the statement holds only digits; for
            ' example, OFERTA 1 and product 25 give SET OFERTA = 1 WHERE CODPRODUCTO = 25.
            sql = "UPDATE PRODUCTOS SET OFERTA = " & CStr(OFERTA) & " WHERE CODPRODUCTO = " & CStr(CODPRODUCTO) & " "
            command.CommandText = sql
            command.ExecuteNonQuery()
            tran.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolling back by the transaction's own name undoes the whole transaction, not
                ' just a savepoint.
                tran.Rollback("OFERTA")
            Catch ex2 As SqlException
                ' After a failed rollback, Connection is Nothing if the transaction had already
                ' ended; both paths still report False.
                If Not tran.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and on failure, so the connection is handed back even after a
            ' Return.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Adds one branch account row for a product, stamped with the company, the user and the server
    ''' time, and sets the product's OFERTA in the same batch. With MismasCuentas = 1 it also gives
    ''' the same three accounts, for this branch, to the company's other products that share this
    ''' product's trimmed CODIGOORIGINAL and have no row yet.
    ''' </summary>
    Function Insertar(ByVal Codigo_Empresa As Long, ByVal Codigo_Producto As Long, ByVal Codigo_Sucursal As Long, ByVal CuentaMercaderia As String, ByVal CuentaVenta As String, ByVal CuentaCosto As String, ByVal Codigo_Usuario As Long, ByVal MismasCuentas As Byte, Optional ByVal OFERTA As Byte = 0) As Boolean
        Dim tran As SqlClient.SqlTransaction
        Dim command As SqlClient.SqlCommand

        cnn = New SqlConnection
        cnn = ser.Abrir
        'crear el objeto comando
        command = cnn.CreateCommand
        'definir fecha mediante objeto Date
        b = Now
        strFecha = b.ToString(formato)
        'definir la transacción
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CUENTASUCURSALVenta")
        'Inscribir command de transacción al comando
        command.Connection = cnn
        command.Transaction = tran
        Try
        ' The account text is compared as a number, so "0" or "0.00" becomes the "NULL" marker.
        ' The "NULL" test comes first because converting that text to a number would throw. Any
        ' other non-numeric text throws here and ends in the Catch.
        If CuentaMercaderia <> "NULL" AndAlso CuentaMercaderia = 0.0 Then
            CuentaMercaderia = "NULL"
        End If
        If CuentaVenta <> "NULL" AndAlso CuentaVenta = 0.0 Then
            CuentaVenta = "NULL"
        End If
        If CuentaCosto <> "NULL" AndAlso CuentaCosto = 0.0 Then
            CuentaCosto = "NULL"
        End If
        ' The marker becomes DBNull.Value, so an empty account is stored as SQL NULL. The same
        ' three parameters serve every statement in the batch.
        command.Parameters.AddWithValue("@CUENTAVENTA", IIf(CuentaVenta = "NULL", DBNull.Value, CuentaVenta))
        command.Parameters.AddWithValue("@CUENTACOSTO", IIf(CuentaCosto = "NULL", DBNull.Value, CuentaCosto))
        command.Parameters.AddWithValue("@CUENTAMERCADERIA", IIf(CuentaMercaderia = "NULL", DBNull.Value, CuentaMercaderia))
            sql = ""
            ' The INSERT and the UPDATE share one command text and one transaction, so the OFERTA
            ' change is kept only if the row insert also succeeds.
            sql = "INSERT INTO CUENTASUCURSAL(CODPRODUCTO, CODSUCURSAL, CUENTAVENTA, CUENTACOSTO, CUENTAMERCADERIA, CODEMPRESA, CODUSUARIO, FECGRA) VALUES (" & CStr(Codigo_Producto) & ", " & CStr(Codigo_Sucursal) & ", @CUENTAVENTA, @CUENTACOSTO, @CUENTAMERCADERIA, " & CStr(Codigo_Empresa) & ",  " & CStr(Codigo_Usuario) & ", GETDATE ())" & "UPDATE PRODUCTOS SET OFERTA = " & CStr(OFERTA) & " WHERE CODPRODUCTO = " & CStr(Codigo_Producto) & " "
            If MismasCuentas = 1 Then
                ' This INSERT has no column list, so its nine selected values are placed by the
                ' table's own column order.
                sql = sql & vbCrLf & "  INSERT INTO CUENTASUCURSAL SELECT P.CODPRODUCTO,  " & Codigo_Sucursal & ", @CUENTAVENTA, @CUENTACOSTO, @CUENTAMERCADERIA, NULL, " & Codigo_Usuario & ", " & Codigo_Empresa & ", GETDATE () " & _
                            "FROM PRODUCTOS P "

                ' Related products are matched by trimmed CODIGOORIGINAL within the same company,
                ' excluding the product itself. The COUNT = 0 test skips products that already
                ' have a row for this branch. For example, if products 10, 11 and 12 share a code
                ' and 12 already has a row, inserting for 10 adds a row only for 11.
                sql = sql & "  WHERE(P.CODEMPRESA = " & Codigo_Empresa & " )" & _
                            "  AND RTRIM(P.CODIGOORIGINAL) = RTRIM((SELECT PP.CODIGOORIGINAL FROM PRODUCTOS PP WHERE PP.CODEMPRESA = " & Codigo_Empresa & " AND PP.CODPRODUCTO =  " & Codigo_Producto & "  ))" & _
                            "  AND P.CODPRODUCTO <>  " & Codigo_Producto & "" & _
                            " AND (SELECT COUNT(CODPRODUCTO) FROM CUENTASUCURSAL WHERE CODPRODUCTO = P.CODPRODUCTO AND CODSUCURSAL = " & Codigo_Sucursal & ") = 0 "
            End If


            command.CommandText = sql
            command.ExecuteNonQuery()
            tran.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Uses the name given at BeginTransaction, so the whole insert batch is undone.
                tran.Rollback("CUENTASUCURSALVenta")
            Catch ex2 As SqlException
                If Not tran.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Removes every branch row of a product within a company. If no row matches, it still commits
    ''' and returns True. Unlike Insertar, it shows no message, so a failure appears only as False.
    ''' </summary>
    Function EliminarTodo(ByVal codproducto As Long, ByVal codempresa As Long) As Boolean
        Dim command As SqlClient.SqlCommand
        cnn = New SqlConnection
        cnn = ser.Abrir
        'crear el objeto comando
        command = cnn.CreateCommand
        'definir la transacción
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CUENTASUCURSALsEliminar")
        'Inscribir command de transacción al comando
        command.Connection = cnn
        command.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM CUENTASUCURSAL WHERE CODPRODUCTO=" & codproducto & " AND CODEMPRESA=" & codempresa & " "
            command.CommandText = sql
            command.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("CUENTASUCURSALsEliminar")
            Catch ex2 As SqlException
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
    ''' Removes the single row for one branch, product and company. If no row matches, it still
    ''' commits and returns True, and any failure returns False with no message.
    ''' </summary>
    Function EliminarCUENTASUCURSAL(ByVal codsucursal As Integer, ByVal codproducto As Integer, ByVal codempresa As Integer) As Boolean
        Dim command As SqlClient.SqlCommand
        cnn = New SqlConnection
        cnn = ser.Abrir
        'crear el objeto comando
        command = cnn.CreateCommand
        'definir la transacción
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CUENTASUCURSALsEliminar")
        'Inscribir command de transacción al comando
        command.Connection = cnn
        command.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM CUENTASUCURSAL WHERE CODSUCURSAL=" & codsucursal & " AND CODPRODUCTO=" & codproducto & " AND CODEMPRESA=" & codempresa & ""
            command.CommandText = sql
            command.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("CUENTASUCURSALsEliminar")
            Catch ex2 As SqlException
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
    ''' Rewrites the three account columns of an existing branch row. With MismasCuentas = 1, the
    ''' same values go to this branch's rows for the other products sharing the trimmed
    ''' CODIGOORIGINAL. Failures return False with no message.
    ''' </summary>
    Function Modificar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Producto As Long, ByVal CuentaMercaderia As String, ByVal CuentaVenta As String, ByVal CuentaCosto As String, ByVal Codigo_Usuario As Long, ByVal MismasCuentas As Byte, Optional ByVal OFERTA As Byte = 0) As Boolean
        Dim command As SqlClient.SqlCommand
        cnn = New SqlConnection
        cnn = ser.Abrir
        'crear el objeto comando
        command = cnn.CreateCommand
        'definir la transacción
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCUENTASUCURSAL")
        'Inscribir command de transacción al comando
        command.Connection = cnn
        command.Transaction = myTrans
        Try
        ' There is no "NULL" guard here, so callers must pass numeric text. "NULL" or any
        ' non-numeric text fails the conversion, reaches the Catch and returns False.
        If CuentaMercaderia = 0.0 Then
            CuentaMercaderia = "NULL"
        End If
        If CuentaVenta = 0.0 Then
            CuentaVenta = "NULL"
        End If
        If CuentaCosto = 0.0 Then
            CuentaCosto = "NULL"
        End If
        command.Parameters.AddWithValue("@CUENTAVENTA", IIf(CuentaVenta = "NULL", DBNull.Value, CuentaVenta))
        command.Parameters.AddWithValue("@CUENTACOSTO", IIf(CuentaCosto = "NULL", DBNull.Value, CuentaCosto))
        command.Parameters.AddWithValue("@CUENTAMERCADERIA", IIf(CuentaMercaderia = "NULL", DBNull.Value, CuentaMercaderia))
            sql = ""
            'definir y ejecutar sentencia SQL
            sql = ""
            sql = "UPDATE CUENTASUCURSAL SET " & _
                  "CUENTAVENTA = @CUENTAVENTA , CUENTACOSTO = @CUENTACOSTO, CUENTAMERCADERIA = @CUENTAMERCADERIA WHERE codempresa = " & Codigo_Empresa & " and codsucursal = " & Codigo_Sucursal & " and codproducto = " & Codigo_Producto & " "
            ' UPDATE changes only existing rows, so a related product with no row for this branch
            ' stays without one; only Insertar creates such rows.
            If MismasCuentas = 1 Then
                sql = sql & vbCrLf & " UPDATE CUENTASUCURSAL SET CUENTAVENTA = @CUENTAVENTA , CUENTACOSTO = @CUENTACOSTO, CUENTAMERCADERIA = @CUENTAMERCADERIA WHERE codempresa = " & Codigo_Empresa & " and codsucursal = " & Codigo_Sucursal & "  and codproducto IN(SELECT P.CODPRODUCTO  AS CODPRODUCTO " & _
                            "FROM PRODUCTOS P  WHERE P.CODEMPRESA = " & Codigo_Empresa & " AND RTRIM(P.CODIGOORIGINAL) = RTRIM((SELECT PP.CODIGOORIGINAL FROM PRODUCTOS PP WHERE PP.CODEMPRESA = " & Codigo_Empresa & " AND PP.CODPRODUCTO = " & Codigo_Producto & " )) AND P.CODPRODUCTO <> " & Codigo_Producto & " )"
            End If

            command.CommandText = sql
            command.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCUENTASUCURSAL")
            Catch ex2 As SqlException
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
    ''' Returns a DataSet whose single table lists the CODPRODUCTO of the company's active products.
    ''' An error from Fill is not caught here and reaches the caller after the connection has been
    ''' closed.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        'crear el objeto data adapter
        da = New SqlDataAdapter
        'definir sql y data adapter
        sql = ""
        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE PRODUCTOACTIVO = 1 AND  CODEMPRESA = " & empcodigo & ""
        da = New SqlDataAdapter(sql, cnn)
        'llenar dataset
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            'cerrar la conexión
            ser.Cerrar(cnn)
        End Try
        'devolver el dataset con la estructura solicitada
        Return ds
    End Function
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        'crear el objeto data adapter
        da = New SqlDataAdapter
        ' Builds one display line per product as description - rubro - color - talle. Color and
        ' talle are outer-joined and ISNULL'd to empty text, so a product without them still
        ' appears, ending in " -  - ". The inner join on RUBRO drops a product whose rubro has no
        ' match. A NULL OFERTA is returned as 0.
        da = New SqlDataAdapter("SELECT P.CODPRODUCTO AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) + ' - ' + RTRIM(R.DESRUBRO) + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'') AS DESPRODUCTO, ISNULL(P.OFERTA,0) AS OFERTA FROM PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.NUMTALLE=T.NUMTALLE AND P.TAL_CODEMPRESA=T.CODEMPRESA WHERE P.CODPRODUCTO = " & codigo_de_busqueda & " AND P.CODEMPRESA = " & empcodigo & "" & "", cnn)
        'llenar dataset
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            'cerrar la conexión
            ser.Cerrar(cnn)
        End Try
        'devolver el dataset con la estructura solicitada
        Return ds
    End Function
    ''' <summary>
    ''' Reports whether the company has any CUENTASUCURSAL row for the product. The CASE turns a
    ''' count of zero into 'False' and any positive count into 'True', and the reader compares that
    ''' text.
    ''' </summary>
    Public Function ExisteCUENTASUCURSAL(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM CUENTASUCURSAL where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) <= 0  then 'False' " & _
              "when (SELECT count(*) as cantidad FROM CUENTASUCURSAL where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) > 0  then 'True' end as Existe "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' A Nothing product code is sent as empty text, so the query still runs and finds no
            ' rows.
            cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            ' If reading fails, the empty Catch swallows the error and the function ends without a
            ' Return, so it gives False, the Boolean default.
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch

            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Same check as ExisteCUENTASUCURSAL, limited to one branch. An error while reading likewise
    ''' ends in False.
    ''' </summary>
    Public Function ExisteDetalleCUENTASUCURSAL(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM CUENTASUCURSAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @codproducto and codsucursal = " & Codigo_Sucursal & ") <= 0  then 'False' " & _
              "when (SELECT count(*) as cantidad FROM CUENTASUCURSAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @codproducto and codsucursal = " & Codigo_Sucursal & ") > 0  then 'True' end as Existe "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch

            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Lists every branch row of the product within the company: branch number and name, barcode
    ''' and description. For each of the three account columns it adds the code, number and
    ''' description from PLANCUENTAS.
    ''' </summary>
    Function CargarCUENTASUCURSAL(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        'definir y ejecutar sentencia SQL
        sql = ""
        ' Each correlated subquery looks up one PLANCUENTAS field by account code. A NULL account,
        ' or one with no match, yields '' through ISNULL, and the CAST to VARCHAR(40) cuts longer
        ' text. Branch and product are joined in the WHERE clause, so a row whose branch or
        ' product has no match is left out.
        sql = "SELECT PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA," & _
            "RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, PR.CODUSUARIO, PR.CODEMPRESA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.CODPLANCUENTA) AS CODCUENTA1 FROM PLANCUENTAS PLA WHERE PR.CUENTAMERCADERIA = PLA.CODPLANCUENTA) AS VARCHAR(40))),'') AS CODCUENTAMERCADERIA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE PR.CUENTAMERCADERIA = PLA.CODPLANCUENTA) AS VARCHAR(40))),'') AS NUMCUENTAMERCADERIA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE PR.CUENTAMERCADERIA = PLA.CODPLANCUENTA) AS VARCHAR(40))),'') AS DESCUENTAMERCADERIA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.CODPLANCUENTA) AS CODCUENTA2 FROM PLANCUENTAS PLA WHERE PR.CUENTAVENTA = PLA.CODPLANCUENTA) AS VARCHAR(40))),'') AS CODCUENTAVENTA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE PR.CUENTAVENTA = PLA.CODPLANCUENTA) AS VARCHAR(40))),'') AS NUMCUENTAVENTA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE PR.CUENTAVENTA = PLA.CODPLANCUENTA) AS VARCHAR(40))),'') AS DESCUENTAVENTA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.CODPLANCUENTA) AS CODCUENTA3 FROM PLANCUENTAS PLA WHERE PR.CUENTACOSTO = PLA.CODPLANCUENTA) AS VARCHAR(40))),'')  AS CODCUENTACOSTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE PR.CUENTACOSTO = PLA.CODPLANCUENTA) AS VARCHAR(40))),'')  AS NUMCUENTACOSTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE PR.CUENTACOSTO = PLA.CODPLANCUENTA) AS VARCHAR(40))),'')  AS DESCUENTACOSTO " & _
            "FROM CUENTASUCURSAL PR, SUCURSAL S, PRODUCTOS PO WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & _
            " AND PR.CODEMPRESA = " & empcodigo & " AND PR.CODPRODUCTO = PO.CODPRODUCTO AND PR.CODSUCURSAL = S.CODSUCURSAL "

        'crear el objeto data adapter
        da = New SqlDataAdapter
        da = New SqlDataAdapter(sql, cnn)
        ' If Fill fails, the message box shows the error and the method still returns the DataSet
        ' created just before Fill, which may be empty.
        Try
            'llenar el dataset
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The connection is closed before the DataSet is returned, so the caller gets
            ' detached, already-loaded data.
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

End Class
