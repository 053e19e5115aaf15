' Reads and writes sale prices in the PRECIO table and seller commission rows in VENDEDORCOMISION
' on SQL Server, and runs lookup queries against PRODUCTOS and VENDEDOR. Every method gets its own
' connection from ser.Abrir and hands it back to ser.Cerrar, so no connection is held between
' calls. Most write methods wrap a single statement in a named ReadCommitted transaction, commit
' on success, and roll back and return False on any exception. Read methods either fill a fresh
' DataSet or evaluate a CASE query to a Boolean. The connection, command, adapter, reader and SQL
' text live in shared fields that each call reassigns, so an instance handles one call at a time.
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Rows are keyed by combinations of company, branch, product, client type, currency and priority
''' codes. Most of these codes are concatenated into the SQL text as numbers, while prices and
''' percentages go in as string parameters.
''' </summary>
Public Class PrecioVenta
    ''' <summary>
    ''' Abrir must return an already open connection, because BeginTransaction, ExecuteReader and
    ''' the adapters below use it without opening it. Each method passes that same object to Cerrar
    ''' on its way out.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sentfuncion As New Funcion.Funcion
    Dim sql As String
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Each read method assigns a new DataSet here, so a DataSet already returned to a caller is
    ''' never altered by a later call. The Exist methods likewise replace cmd and dr each time.
    ''' </summary>
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    ''' <summary>
    ''' This field transaction is used by the Eliminar and Modificar methods. Insertar, InsertarPT
    ''' and InsertarVendedorComision declare a local of the same name that hides it.
    ''' </summary>
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' Only its MaximoMas1 result is used here, as the CODVENDEDORCOMISION key in both commission
    ''' insert methods.
    ''' </summary>
    Dim max As New Funcion.Funcion
    Dim strFecha As String
    ''' <summary>
    ''' Culture used to parse the current time into b. The FECGRA column itself is always written
    ''' with the server's GETDATE(), never with this value.
    ''' </summary>
    Dim formato As New Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As Date

    ''' <summary>
    ''' Inserts one PRECIO row in its own transaction and returns True once the insert is committed.
    ''' The codes become numeric literals in the text. The price travels as a string parameter that
    ''' SQL Server converts to the PRECIOVENTA type. Any exception, including a string the server
    ''' cannot convert, rolls back and yields False.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Empresa As Long, ByVal Codigo_Producto As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_TipoCliente As Long, ByVal Codigo_Moneda As Long, ByVal Codigo_Prioridad As Long, ByVal Precio_Venta As String, ByVal Codigo_Usuario As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' These local cmd and myTrans variables hide the fields of the same name, so this method
        ' leaves those fields untouched.
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        b = DateTime.Parse(Now, formato)
        strFecha = b

        ' The name given here is the one Rollback receives in the handler below; both literals
        ' must stay identical.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PrecioVenta")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' FECGRA comes from the database server clock through GETDATE(), not from the client
            ' time parsed above.
            sql = "INSERT INTO PRECIO(CODPRODUCTO, " & _
                    "CODSUCURSAL, " & _
                    "CODTIPOCLIENTE, " & _
                    "CODMONEDA," & _
                    "CODEMPRESA, " & _
                    "PRECIOVENTA," & _
                    "CODPRIORIDAD ," & _
                    "CODUSUARIO, " & _
                    "FECGRA) VALUES (" & _
                    Codigo_Producto & ", " & Codigo_Sucursal & ", " & _
                    Codigo_TipoCliente & ", " & Codigo_Moneda & ", " & _
                    Codigo_Empresa & ", @PrecioVenta, " & _
                    Codigo_Prioridad & "," & Codigo_Usuario & ", GETDATE ())"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PrecioVenta", Precio_Venta)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Any failure rolls back the transaction. If Rollback itself raises a SqlException,
            ' both paths through the inner handler still end in False, and Finally closes the
            ' connection either way.
            Try
                myTrans.Rollback("PrecioVenta")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ' This runs after the Return value is fixed, on success and on failure alike, so the
            ' connection from Abrir is handed back on both paths.
            ser.Cerrar(cnn)
        End Try


    End Function


    ''' <summary>
    ''' Works like Insertar, except the stored price is the string cast to DECIMAL(38, 10) and
    ''' divided by 1.1 on the server. For example, a Precio_Venta of "110" stores 100. CargarPrecio
    ''' then reports that row with PRECIOGRAVADA 100 + 100 * 0.10 = 110.
    ''' </summary>
    Public Function InsertarPT(ByVal Codigo_Empresa As Long, ByVal Codigo_Producto As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_TipoCliente As Long, ByVal Codigo_Moneda As Long, ByVal Codigo_Prioridad As Long, ByVal Precio_Venta As String, ByVal Codigo_Usuario As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        b = DateTime.Parse(Now, formato)
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PrecioVenta")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The CAST runs before the division, so a string SQL Server cannot read as a decimal
            ' makes the insert fail. The method then returns False after rolling back.
            sql = "INSERT INTO PRECIO(CODPRODUCTO, " & _
                    "CODSUCURSAL, " & _
                    "CODTIPOCLIENTE, " & _
                    "CODMONEDA," & _
                    "CODEMPRESA, " & _
                    "PRECIOVENTA," & _
                    "CODPRIORIDAD ," & _
                    "CODUSUARIO, " & _
                    "FECGRA) VALUES (" & _
                    Codigo_Producto & ", " & Codigo_Sucursal & ", " & _
                    Codigo_TipoCliente & ", " & Codigo_Moneda & ", " & _
                    Codigo_Empresa & ", CAST(@PrecioVenta AS DECIMAL(38, 10))/ 1.1, " & _
                    Codigo_Prioridad & "," & Codigo_Usuario & ", GETDATE ())"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PrecioVenta", Precio_Venta)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("PrecioVenta")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try


    End Function

#Region "Eliminar"

    ''' <summary>
    ''' Deletes every PRECIO row of the product within the company, whatever its branch, client
    ''' type, currency or priority, in one transaction. The affected-row count is not checked, so a
    ''' product with no price rows still commits and returns True.
    ''' </summary>
    Public Function EliminarTodo(ByVal codproducto As Long, ByVal codempresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        ' Shares this transaction name with EliminarPrecio; the Rollback below must use the same
        ' literal.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreciosEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DELETE FROM PRECIO WHERE CODPRODUCTO=" & codproducto & " AND CODEMPRESA=" & codempresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("PreciosEliminar")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the PRECIO rows that match all six codes at once. Dropping any condition from the
    ''' WHERE would widen the delete to other branches, client types, priorities or currencies. The
    ''' parameters are Integer here, unlike the Long codes elsewhere, so codes outside Integer range
    ''' cannot be passed.
    ''' </summary>
    Public Function EliminarPrecio(ByVal codsucursal As Integer, ByVal codproducto As Integer, ByVal codtipocliente As Integer, ByVal codprioridad As Integer, ByVal codmoneda As Integer, ByVal codempresa As Integer) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreciosEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DELETE FROM PRECIO WHERE CODSUCURSAL=" & codsucursal & " AND CODPRODUCTO=" & codproducto & " AND CODTIPOCLIENTE=" & codtipocliente & " AND CODPRIORIDAD = " & codprioridad & " AND CODMONEDA = " & codmoneda & " AND CODEMPRESA=" & codempresa & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("PreciosEliminar")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


#End Region

#Region "Modificar"

    ''' <summary>
    ''' Updates the price, priority, user and FECGRA of the rows found by company, branch, product,
    ''' client type and currency. Priority is written but not matched, so every row of that
    ''' combination takes the new priority whatever its old one. No matching row means zero rows
    ''' affected, which still commits and returns True. ExisteDetallePrecio checks the same
    ''' five-column key.
    ''' </summary>
    Public Function Modificar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Producto As Long, ByVal Codigo_TipoCliente As Long, ByVal Codigo_Moneda As Long, ByVal Codigo_Prioridad As Long, ByVal Precio_Venta As String, ByVal Codigo_Usuario As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = ""

            sql = "UPDATE PRECIO SET " & _
                  "PRECIOVENTA = @PrecioVenta , " & _
                  "CODPRIORIDAD = " & Codigo_Prioridad & ", " & _
                  "CODUSUARIO = " & Codigo_Usuario & ", " & _
                  "FECGRA = GETDATE()" & _
                  " WHERE codempresa = " & Codigo_Empresa & _
                  " and codsucursal = " & Codigo_Sucursal & _
                  " and codproducto = " & Codigo_Producto & _
                  " and codtipocliente = " & Codigo_TipoCliente & _
                  " and codmoneda = " & Codigo_Moneda & ""

            cmd.CommandText = sql
            ' As in Insertar, the server converts the price string to the PRECIOVENTA type; a
            ' string it rejects rolls back and returns False.
            cmd.Parameters.AddWithValue("@PrecioVenta", Precio_Venta)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Performs the same update as Modificar, but the stored price is the string cast to
    ''' DECIMAL(38, 10) and divided by 1.1. For example, entering "55" stores 50, matching how
    ''' InsertarPT stores prices.
    ''' </summary>
    Public Function ModificarPT(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Producto As Long, ByVal Codigo_TipoCliente As Long, ByVal Codigo_Moneda As Long, ByVal Codigo_Prioridad As Long, ByVal Precio_Venta As String, ByVal Codigo_Usuario As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = ""

            sql = "UPDATE PRECIO SET " & _
                  "PRECIOVENTA = CAST(@PrecioVenta AS DECIMAL(38, 10))/ 1.1 , " & _
                  "CODPRIORIDAD = " & Codigo_Prioridad & ", " & _
                  "CODUSUARIO = " & Codigo_Usuario & ", " & _
                  "FECGRA = GETDATE()" & _
                  " WHERE codempresa = " & Codigo_Empresa & _
                  " and codsucursal = " & Codigo_Sucursal & _
                  " and codproducto = " & Codigo_Producto & _
                  " and codtipocliente = " & Codigo_TipoCliente & _
                  " and codmoneda = " & Codigo_Moneda & ""

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PrecioVenta", Precio_Venta)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns a DataSet whose single table holds the CODPRODUCTO of every product in the company,
    ''' in the order the server returns them, since there is no ORDER BY. A company with no products
    ''' gives an empty table, not Nothing.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""

        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & empcodigo & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' Fill runs on the already open connection and leaves it open, so the Cerrar call below is
        ' what releases it.
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Looks up one product by code within the company and returns its code, barcode and
    ''' description, with trailing blanks removed by RTRIM. An unknown code returns an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO " & _
                                "FROM  PRODUCTOS WHERE CODPRODUCTO = " & codigo_de_busqueda & " AND " & _
                                "CODEMPRESA = " & empcodigo & "" & _
                                "", cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Reports whether the company has any PRECIO row for the product. The query returns one row
    ''' with a single column, Existe, holding 'True' or 'False'; since COUNT(*) is never negative,
    ''' the first branch means zero rows. A Nothing product code is sent as an empty string through
    ''' If(Codigo_Producto, "").
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad " & _
        "FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) <= 0 " & _
        " then 'False' when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) > 0 " & _
        " then 'True' end as Existe "
        cmd = New SqlCommand(sql, cnn)
        cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
        ' ExecuteReader sits outside the Try, so an error in the query propagates to the caller
        ' instead of producing False.
        dr = cmd.ExecuteReader
        Try
            dr.Read()
            ' Existe is compared as text. An exception inside the Try is swallowed, and the
            ' function then ends without a Return, yielding Boolean's default, False.
            If dr.Item("Existe") = "True" Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception

        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same Existe CASE query as ExistePrecio, narrowed to one branch, client type and
    ''' currency. These are the same five columns Modificar and ModificarPT use to locate the rows
    ''' they update.
    ''' </summary>
    Public Function ExisteDetallePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, _
                                        ByVal Codigo_TipoCliente As Long, ByVal Codigo_Moneda As Long, ByVal Codigo_Prioridad As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad " & _
        "FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @codproducto and codsucursal = " & Codigo_Sucursal & _
        " and codtipocliente = " & Codigo_TipoCliente & _
         " and codmoneda = " & Codigo_Moneda & ") <= 0 " & _
        " then 'False' when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @codproducto and codsucursal = " & Codigo_Sucursal & _
        " and codtipocliente = " & Codigo_TipoCliente & _
         " and codmoneda = " & Codigo_Moneda & ") > 0 " & _
        " then 'True' end as Existe "
        cmd = New SqlCommand(sql, cnn)
        cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
        dr = cmd.ExecuteReader
        Try
            dr.Read()
            If dr.Item("Existe") = "True" Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception

        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Reports whether VENDEDORCOMISION has a row for the seller and company with exactly this
    ''' price type, discount range and commission percentage. The seller code and commission go as
    ''' parameters; the remaining values are concatenated into the text. The COUNT alias is only a
    ''' label inside the subquery, and the column actually read is Existe.
    ''' </summary>
    Public Function ExisteDetalleComision(ByVal Codigo_Vendedor As String, ByVal Codigo_Empresa As Long, ByVal Codigo_TipoPrecio As Long, _
                                         ByVal Codigo_porcendesde As Long, ByVal Codigo_porcenhasta As Long, ByVal Codigo_porcencomision As String) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as PORCENDESCUENTODESDE " & _
        "FROM VENDEDORCOMISION where CODVENDEDOR = @codvendedor and codempresa = " & Codigo_Empresa & _
        "and tipoprecio = " & Codigo_TipoPrecio & _
        " and porcendescuentodesde = " & Codigo_porcendesde & _
        "and porcendescuentohasta = " & Codigo_porcenhasta & _
        " and porcencomision = @porcencomision) <= 0 " & _
        " then 'False' when (SELECT count(*) as PORCENDESCUENTODESDE " & _
        "FROM VENDEDORCOMISION where CODVENDEDOR = @codvendedor and codempresa = " & Codigo_Empresa & _
         " and tipoprecio = " & Codigo_TipoPrecio & _
        " and porcendescuentodesde = " & Codigo_porcendesde & _
        "and porcendescuentohasta = " & Codigo_porcenhasta & _
        " and porcencomision = @porcencomision) > 0 " & _
        " then 'True' end as Existe "
        cmd = New SqlCommand(sql, cnn)
        cmd.Parameters.AddWithValue("@codvendedor", If(Codigo_Vendedor, ""))
        cmd.Parameters.AddWithValue("@porcencomision", Codigo_porcencomision)
        ' dr is cleared before the Try so that Finally can tell whether ExecuteReader ever
        ' produced a reader. Because the call is inside the Try here, a failing query ends in
        ' False rather than propagating.
        dr = Nothing
        Try
            dr = cmd.ExecuteReader
            dr.Read()
            If dr.Item("Existe") = "True" Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception

        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the price rows of one product in the company, joined to branch, currency, client
    ''' type, priority and product descriptions. The comma-separated FROM list with WHERE equalities
    ''' acts as an inner join, so a price row whose code has no match in any of those tables is left
    ''' out. tipoprecio selects the client-type filter: an empty string gives every client type, and
    ''' so does Nothing, because VB treats Nothing = "" as True.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal candecimal As Long, ByVal empcodigo As Long, Optional ByVal tipoprecio As String = "") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        If tipoprecio = "" Then
            ' PRECIOGRAVADA adds ten percent to PRECIOVENTA on the server. A stored 100 reads back
            ' as 110, which reverses the division by 1.1 done in InsertarPT and ModificarPT.
            da = New SqlDataAdapter("SELECT PR.CODTIPOCLIENTE," & _
                                    "RTRIM(TC.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE," & _
                                    "RTRIM(TC.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
                                    "PR.CODSUCURSAL," & _
                                    "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL," & _
                                    "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                                    "PR.CODMONEDA, " & _
                                    "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                                    " RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                                    "PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD," & _
                                    "RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & _
                                    "PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA," & _
                                    "RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & _
                                    "PR.CODUSUARIO, " & _
                                    "PR.CODEMPRESA, " & _
                                    "PR.PRECIOVENTA,PR.PRECIOVENTA+(PR.PRECIOVENTA* 0.10) AS PRECIOGRAVADA, PR.FECGRA " & _
                                    "FROM PRECIO PR, SUCURSAL S, MONEDA M, TIPOCLIENTE TC, PRECIOPRIORIDAD PP, PRODUCTOS PO " & _
                                    "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND " & _
                                    "PR.CODEMPRESA = " & empcodigo & " AND " & _
                                    "PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND " & _
                                    "PR.CODMONEDA = M.CODMONEDA  AND " & _
                                    "PR.CODPRODUCTO = PO.CODPRODUCTO  AND " & _
                                    "PR.CODSUCURSAL = S.CODSUCURSAL AND " & _
                                    "PR.CODPRIORIDAD = PP.CODPRIORIDAD", cnn)
        ElseIf tipoprecio = "VentasDetalle" Then
            ' The columns are identical to the unfiltered branch; the only extra condition is
            ' TC.NUMTIPOCLIENTE = '2', compared as text.
            da = New SqlDataAdapter("SELECT PR.CODTIPOCLIENTE," & _
                                            "RTRIM(TC.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE," & _
                                            "RTRIM(TC.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
                                            "PR.CODSUCURSAL," & _
                                            "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL," & _
                                            "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                                            "PR.CODMONEDA, " & _
                                            "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                                            " RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                                            "PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD," & _
                                            "RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & _
                                            "PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA," & _
                                            "RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & _
                                            "PR.CODUSUARIO, " & _
                                            "PR.CODEMPRESA, " & _
                                            "PR.PRECIOVENTA,PR.PRECIOVENTA+(PR.PRECIOVENTA* 0.10) AS PRECIOGRAVADA, PR.FECGRA " & _
                                            "FROM PRECIO PR, SUCURSAL S, MONEDA M, TIPOCLIENTE TC, PRECIOPRIORIDAD PP, PRODUCTOS PO " & _
                                            "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND " & _
                                            "PR.CODEMPRESA = " & empcodigo & " AND " & _
                                            "PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND " & _
                                            "PR.CODMONEDA = M.CODMONEDA  AND " & _
                                            "PR.CODPRODUCTO = PO.CODPRODUCTO AND TC.NUMTIPOCLIENTE='2' AND " & _
                                            "PR.CODSUCURSAL = S.CODSUCURSAL AND " & _
                                            "PR.CODPRIORIDAD = PP.CODPRIORIDAD", cnn)
        Else
            ' This branch is reached by any tipoprecio other than "" and "VentasDetalle",
            ' including text that differs only in case or spelling. It restricts the rows to
            ' NUMTIPOCLIENTE '1'.
            da = New SqlDataAdapter("SELECT PR.CODTIPOCLIENTE," & _
                                            "RTRIM(TC.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE," & _
                                            "RTRIM(TC.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
                                            "PR.CODSUCURSAL," & _
                                            "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL," & _
                                            "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                                            "PR.CODMONEDA, " & _
                                            "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                                            " RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                                            "PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD," & _
                                            "RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & _
                                            "PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA," & _
                                            "RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & _
                                            "PR.CODUSUARIO, " & _
                                            "PR.CODEMPRESA, " & _
                                            "PR.PRECIOVENTA, PR.PRECIOVENTA+(PR.PRECIOVENTA* 0.10) AS PRECIOGRAVADA," & _
                                            "PR.FECGRA " & _
                                            "FROM PRECIO PR, SUCURSAL S, MONEDA M, TIPOCLIENTE TC, PRECIOPRIORIDAD PP, PRODUCTOS PO " & _
                                            "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND " & _
                                            "PR.CODEMPRESA = " & empcodigo & " AND " & _
                                            "PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND " & _
                                            "PR.CODMONEDA = M.CODMONEDA  AND " & _
                                            "PR.CODPRODUCTO = PO.CODPRODUCTO AND TC.NUMTIPOCLIENTE='1' AND " & _
                                            "PR.CODSUCURSAL = S.CODSUCURSAL AND " & _
                                            "PR.CODPRIORIDAD = PP.CODPRIORIDAD", cnn)
        End If
        ds = New DataSet
        ' Each call fills a new DataSet, so tables handed out by earlier calls are not touched.
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

#Region "----------FUNCIONES VENDEDOR COMISION-------------"

    ''' <summary>
    ''' Returns the codes of the company's sellers that have commission rows, ordered by
    ''' NUMVENDEDOR. The inner join yields one row per commission row, so a seller with three
    ''' commission rows appears three times, and sellers without any are absent.
    ''' </summary>
    Public Function DsRecorrerCodigoVendedorComision(ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""

        sql = "SELECT V.CODVENDEDOR FROM VENDEDOR V INNER JOIN VENDEDORCOMISION VC ON V.CODVENDEDOR = VC.CODVENDEDOR WHERE V.CODEMPRESA = " & empcodigo & " ORDER BY V.NUMVENDEDOR"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns a seller's commission rows, with NULL percentages and type turned into 0 by ISNULL.
    ''' A tipo_precio of 1 or 2 filters on VC.TIPOPRECIO. That condition on the outer-joined table
    ''' drops sellers without commission rows, so for them the table comes back empty. Any other
    ''' tipo_precio, e.g. 0, skips the filter, and a seller without commission rows then yields one
    ''' row with zeros in the ISNULL columns.
    ''' </summary>
    Public Function CargarVendedorComision(ByVal codigo_de_busqueda As Long, ByVal candecimal As Long, ByVal empcodigo As Long, ByVal tipo_precio As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter

        If tipo_precio = 1 Then
            da = New SqlDataAdapter("SELECT VC.CODVENDEDORCOMISION AS CODVENDEDORCOMISION,V.CODVENDEDOR,V.NUMVENDEDOR AS NUMVENDEDOR,RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, " & _
                               "ISNULL(VC.PORCENDESCUENTODESDE,0) AS PORCENDESCUENTODESDE , " & _
                               "ISNULL(VC.PORCENDESCUENTOHASTA,0) AS PORCENDESCUENTOHASTA, ISNULL(VC.PORCENCOMISION, 0) AS PORCENCOMISION, " & _
                               "ISNULL(VC.CODEMPRESA, 0), ISNULL(VC.TIPOPRECIO,0)AS TIPOPRECIO, ISNULL(VC.FECGRA,0) " & _
                               "FROM  VENDEDOR V LEFT OUTER JOIN VENDEDORCOMISION VC ON V.CODVENDEDOR = VC.CODVENDEDOR " & _
                               "WHERE V.CODVENDEDOR = " & codigo_de_busqueda & " AND V.CODEMPRESA = " & empcodigo & " AND VC.TIPOPRECIO = 1 ", cnn)

        ElseIf tipo_precio = 2 Then
            ' Differs from the tipo_precio = 1 branch only in the TIPOPRECIO value compared.
            da = New SqlDataAdapter("SELECT VC.CODVENDEDORCOMISION AS CODVENDEDORCOMISION,V.CODVENDEDOR,V.NUMVENDEDOR AS NUMVENDEDOR,RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, " & _
                               "ISNULL(VC.PORCENDESCUENTODESDE, 0) AS PORCENDESCUENTODESDE , " & _
                               "ISNULL(VC.PORCENDESCUENTOHASTA,0) AS PORCENDESCUENTOHASTA, ISNULL(VC.PORCENCOMISION, 0) AS PORCENCOMISION, " & _
                               "ISNULL(VC.CODEMPRESA, 0), ISNULL(VC.TIPOPRECIO,0)AS TIPOPRECIO, ISNULL(VC.FECGRA,0) " & _
                               "FROM  VENDEDOR V LEFT OUTER JOIN VENDEDORCOMISION VC ON V.CODVENDEDOR = VC.CODVENDEDOR " & _
                               "WHERE V.CODVENDEDOR = " & codigo_de_busqueda & " AND V.CODEMPRESA = " & empcodigo & " AND VC.TIPOPRECIO = 2 ", cnn)

        Else : da = New SqlDataAdapter("SELECT VC.CODVENDEDORCOMISION AS CODVENDEDORCOMISION,V.CODVENDEDOR,V.NUMVENDEDOR AS NUMVENDEDOR,RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, " & _
                               "ISNULL(VC.PORCENDESCUENTODESDE, 0) AS PORCENDESCUENTODESDE , " & _
                               "ISNULL(VC.PORCENDESCUENTOHASTA,0) AS PORCENDESCUENTOHASTA, ISNULL(VC.PORCENCOMISION, 0) AS PORCENCOMISION, " & _
                               "ISNULL(VC.CODEMPRESA, 0), ISNULL(VC.TIPOPRECIO,0)AS TIPOPRECIO, ISNULL(VC.FECGRA,0) " & _
                               "FROM  VENDEDOR V LEFT OUTER JOIN VENDEDORCOMISION VC ON V.CODVENDEDOR = VC.CODVENDEDOR " & _
                               "WHERE V.CODVENDEDOR = " & codigo_de_busqueda & " AND V.CODEMPRESA = " & empcodigo & " ", cnn)
        End If

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns the seller's code, number and trimmed description, filtered by the company on the
    ''' commission row rather than on VENDEDOR. Like DsRecorrerCodigoVendedorComision, it repeats
    ''' the seller once per matching commission row and returns no row for a seller without
    ''' commission rows.
    ''' </summary>
    Public Function DsRecorrerDescripcionVendedorComision(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT V.CODVENDEDOR, V.NUMVENDEDOR AS NUMVENDEDOR, " & _
                                " RTRIM(V.DESVENDEDOR) AS DESVENDEDOR " & _
                                "FROM VENDEDOR V INNER JOIN VENDEDORCOMISION VC " & _
                                " ON V.CODVENDEDOR = VC.CODVENDEDOR WHERE V.CODVENDEDOR = " & codigo_de_busqueda & _
                                "  AND VC.CODEMPRESA = " & empcodigo & "ORDER BY V.NUMVENDEDOR", cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Uses the same 'True'/'False' CASE pattern as ExistePrecio, counting VENDEDOR rows by seller,
    ''' company and tipoprecio. The seller code goes as a parameter without the Nothing-to-empty
    ''' substitution that the other Exist methods apply.
    ''' </summary>
    Public Function ExisteVendedorComision(ByVal Codigo_Vendedor As String, ByVal Codigo_Empresa As Long, ByVal TipoPrecio As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select case when (SELECT count(*) as codvendedorcomision " & _
        "FROM VENDEDOR where codvendedor = @codvendedor  and codempresa = " & Codigo_Empresa & "  and tipoprecio = " & TipoPrecio & " ) <= 0 " & _
        " then 'False' when (SELECT count(*) as codvendedorcomision FROM VENDEDOR where codvendedor = @codvendedor  and codempresa = " & Codigo_Empresa & "  and tipoprecio = " & TipoPrecio & " ) > 0 " & _
        " then 'True' end as Existe "
        cmd = New SqlCommand(sql, cnn)
        cmd.Parameters.AddWithValue("@codvendedor", Codigo_Vendedor)
        dr = cmd.ExecuteReader
        Try
            dr.Read()
            If dr.Item("Existe") = "True" Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception

        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Inside a named transaction, sets type, discount range, commission and FECGRA on the seller's
    ''' VENDEDORCOMISION rows in the company. Rows are selected by the same type, range and
    ''' commission values passed in. All values are Long and concatenated into the text, so a
    ''' fractional commission cannot be given here. Zero matching rows still commits and returns
    ''' True.
    ''' </summary>
    Public Function ModificarVendedorComision(ByVal Codigo_Empresa As Long, ByVal Codigo_Vendedor As Long, ByVal Codigo_TipoPrecio As Long, ByVal Codigo_PorcenDescuentoDesde As Long, ByVal Codigo_PorcenDescuentoHasta As Long, ByVal Codigo_PorcenComision As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVendedorComision")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = ""

            sql = "UPDATE VENDEDORCOMISION SET " & _
                  "TIPOPRECIO = " & Codigo_TipoPrecio & " , " & _
                  "PORCENDESCUENTODESDE = " & Codigo_PorcenDescuentoDesde & ", " & _
                  "PORCENDESCUENTOHASTA = " & Codigo_PorcenDescuentoHasta & ", " & _
                  " PORCENCOMISION= " & Codigo_PorcenComision & ", " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE codempresa = " & Codigo_Empresa & _
                  "  and CODVENDEDOR = " & Codigo_Vendedor & _
                  " and TIPOPRECIO = " & Codigo_TipoPrecio & _
                  " AND PORCENDESCUENTODESDE = " & Codigo_PorcenDescuentoDesde & _
                  " AND PORCENDESCUENTOHASTA = " & Codigo_PorcenDescuentoHasta & _
                  " AND PORCENCOMISION= " & Codigo_PorcenComision & ""


            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarVendedorComision")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Inserts a commission row without a transaction and returns its key, or 0 if the insert
    ''' throws. The incoming Codigo_Vendedor_Comision is discarded: the key comes from
    ''' max.MaximoMas1 on the same open connection, and a result of 0 is replaced by 1. The company
    ''' and commission percentage go as string parameters; the remaining values are concatenated.
    ''' </summary>
    Public Function InsertarVendedorComision_antes(ByVal Codigo_Vendedor_Comision As Integer, ByVal Codigo_Vendedor As Integer, ByVal Codigo_TipoPrecio As Integer, _
                                            ByVal Codigo_PorcenDescuentoDesde As Integer, ByVal Codigo_PorcenDescuentoHasta As Integer, _
                                            ByVal Codigo_PorcenComision As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As String) As Integer

        cnn = New SqlConnection
        cnn = ser.Abrir

        ' This call is outside the Try, so an exception raised here reaches the caller rather than
        ' turning into a 0 result.
        Codigo_Vendedor_Comision = max.MaximoMas1("CODVENDEDORCOMISION", "VENDEDORCOMISION", cnn)
        If Codigo_Vendedor_Comision = 0 Then
            Codigo_Vendedor_Comision = 1
        End If

        b = DateTime.Parse(Now, formato)
        strFecha = b

        Try
            sql = ""
            sql = "INSERT INTO VENDEDORCOMISION(CODVENDEDORCOMISION,CODVENDEDOR, " & _
                    "TIPOPRECIO, PORCENDESCUENTODESDE, " & _
                    "PORCENDESCUENTOHASTA, PORCENCOMISION, CODUSUARIO, CODEMPRESA, FECGRA) VALUES (" & _
                    Codigo_Vendedor_Comision & "," & Codigo_Vendedor & ", " & _
                    Codigo_TipoPrecio & ", " & Codigo_PorcenDescuentoDesde & ", " & _
                    Codigo_PorcenDescuentoHasta & ",  @PorcenComision, " & Codigo_Usuario & "," & _
                    "@CodEmpresa, GETDATE ())"

            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@PorcenComision", Codigo_PorcenComision)
            cmd.Parameters.AddWithValue("@CodEmpresa", Codigo_Empresa)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

        Return Codigo_Vendedor_Comision
    End Function

    ''' <summary>
    ''' Deletes the seller's commission rows for one price type and discount range in the company.
    ''' The commission percentage is not part of the match, so every commission within that range is
    ''' removed. The company code arrives as a string and is sent as a parameter, which the server
    ''' compares against CODEMPRESA.
    ''' </summary>
    Public Function EliminarVendedorComision(ByVal codvendedor As Integer, ByVal TipoPrecio As Long, ByVal porcendescuentodesde As Integer, ByVal porcendescuentohasta As Integer, ByVal codempresa As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "VendedorComisionEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DELETE FROM VENDEDORCOMISION WHERE CODVENDEDOR=" & codvendedor & " AND PORCENDESCUENTODESDE=" & porcendescuentodesde & " AND PORCENDESCUENTOHASTA = " & porcendescuentohasta & " AND TIPOPRECIO= " & TipoPrecio & " AND CODEMPRESA=@CodEmpresa"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CodEmpresa", codempresa)
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("VendedorComisionEliminar")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every commission row of the seller in the company, of any type or range. It uses the
    ''' same transaction name as EliminarVendedorComision and returns True even when no row existed.
    ''' </summary>
    Public Function EliminarTodoVendedorComision(ByVal codvendedor As Long, ByVal codempresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "VendedorComisionEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DELETE FROM VENDEDORCOMISION WHERE CODVENDEDOR=" & codvendedor & " AND CODEMPRESA=" & codempresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("VendedorComisionEliminar")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Transactional counterpart of InsertarVendedorComision_antes that returns only True or False,
    ''' so the caller does not learn the key it used. The key is taken from MaximoMas1 before
    ''' BeginTransaction, so the lookup and the insert run as separate steps on the connection. The
    ''' discount range and commission arrive as strings and go as parameters that the server
    ''' converts to the column types; a string it rejects fails the insert and returns False after
    ''' rollback.
    ''' </summary>
    Public Function InsertarVendedorComision(ByVal Codigo_Vendedor_Comision As Integer, ByVal Codigo_Vendedor As Long, ByVal Codigo_TipoPrecio As Long, _
                                            ByVal Codigo_PorcenDescuentoDesde As String, ByVal Codigo_PorcenDescuentoHasta As String, _
                                            ByVal Codigo_PorcenComision As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Codigo_Vendedor_Comision = max.MaximoMas1("CODVENDEDORCOMISION", "VENDEDORCOMISION", cnn)

        ' A 0 result from MaximoMas1 is turned into 1, so 0 is never used as a CODVENDEDORCOMISION
        ' key.
        If Codigo_Vendedor_Comision = 0 Then
            Codigo_Vendedor_Comision = 1
        End If

        Dim cmd As SqlCommand = cnn.CreateCommand
        b = DateTime.Parse(Now, formato)
        strFecha = b

        ' This local transaction hides the myTrans field; its name must match the Rollback call in
        ' the handler below.
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComisionVendedor")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = ""
            sql = "INSERT INTO VENDEDORCOMISION(CODVENDEDORCOMISION,CODVENDEDOR, " & _
                    "TIPOPRECIO, PORCENDESCUENTODESDE, " & _
                    "PORCENDESCUENTOHASTA, PORCENCOMISION, CODUSUARIO, CODEMPRESA, FECGRA) VALUES (" & _
                    Codigo_Vendedor_Comision & "," & Codigo_Vendedor & ", " & _
                    Codigo_TipoPrecio & ", @PorcenDescuentoDesde, " & _
                    "@PorcenDescuentoHasta,  @PorcenComision, " & Codigo_Usuario & "," & _
                    Codigo_Empresa & ", GETDATE ())"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PorcenDescuentoDesde", Codigo_PorcenDescuentoDesde)
            cmd.Parameters.AddWithValue("@PorcenDescuentoHasta", Codigo_PorcenDescuentoHasta)
            cmd.Parameters.AddWithValue("@PorcenComision", Codigo_PorcenComision)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ComisionVendedor")
            Catch e2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try


    End Function

#End Region
End Class
