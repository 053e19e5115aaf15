' Maintains the link between vendors and price lists in VENDEDORLISTAPRECIO, updates branch costs
' in PRODUCTOSUCURSAL, and reads vendor, list and price data. Each write opens the shared
' connection sqlc and starts a named ReadCommitted transaction on it. It then runs the statement
' through the shared cmd, writes an audit entry using that same cmd, and commits; on an error it
' rolls back and returns False. Reads fill DataTables through SqlDataAdapter and close their
' connection in Finally. Because cmd, sql, da and dr are fields shared by all methods, calls on
' one instance must not overlap.
Imports System.Data.SqlClient
Public Class SentMantenimientoListaVendedor
    Dim funcion As New Funcion.Funcion
    Dim Auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' sqlc and cmd serve most methods. sqlc1/cmd1 belong to RetornaCodListaDependientes and
    ''' sqlc2/cmd2 to VerificaExistencia, so those two leave the main connection and command
    ''' untouched.
    ''' </summary>
    Dim sqlc As New Data.SqlClient.SqlConnection
    Dim sqlc1 As New Data.SqlClient.SqlConnection
    Dim sqlc2 As New Data.SqlClient.SqlConnection
    Dim cmd As New Data.SqlClient.SqlCommand
    Dim cmd1 As New Data.SqlClient.SqlCommand
    Dim cmd2 As New Data.SqlClient.SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim sql1 As String
    Dim sql2 As String
    ''' <summary>
    ''' dtCodigo, dtDescripcion and dt are cleared and refilled on each call, and the same instance
    ''' is returned, so a table a caller kept from an earlier call changes under it.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As System.Data.SqlClient.SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable("RESULTADO")

    ''' <summary>
    ''' Links vendor CodProducto to list Codigo_Sucursal; the price arguments take no part in the
    ''' statement. Returns True only after the commit succeeds.
    ''' </summary>
    Function Insertar(ByVal CodProducto As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioCosto As String, ByVal PrecioCostoPP As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        ' The name given here is the one Rollback uses below, so it must match in both places.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = " INSERT INTO VENDEDORLISTAPRECIO(CODVENDEDOR, CODLISTA) " & vbCrLf & " VALUES (" & CodProducto & ", " & Codigo_Sucursal & ") " & vbCrLf
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Receives cmd, which carries the open transaction. If this call throws, control
            ' reaches the Catch and the insert is rolled back too. The flags 1,0,0 here differ
            ' from 0,1,0 in Modificar and 0,0,1 in the deletes.
            Auditoria.InsertarTabla("Lista Precio por vendedor", "vendedor: " & funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodProducto, Codigo_Empresa), " Lista Precio " & funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Codigo_Sucursal, Codigo_Empresa), 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' If Rollback itself fails with a SqlException, the result is still False; any other
            ' exception from Rollback propagates after Finally closes the connection.
            Try
                myTrans.Rollback("InsertarPrecio")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one vendor–list link: Codigo_Sucursal is matched against CODLISTA and CodProducto
    ''' against CODVENDEDOR. No other argument appears in the statement.
    ''' </summary>
    Function Eliminar(ByVal CodProducto As Long, ByVal codlista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM VENDEDORLISTAPRECIO WHERE CODLISTA = " & Codigo_Sucursal & " AND CODVENDEDOR = " & CodProducto & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit text is built before the commit, so the lookups run while the delete is
            ' still uncommitted.
            Auditoria.InsertarTabla("Lista Precio por vendedor", "vendedor: " & funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", Codigo_Sucursal, Codigo_Empresa), 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPrecios")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Removes every list link for one vendor in a single transaction; deleting zero rows still
    ''' commits and returns True.
    ''' </summary>
    Function EliminarTodo(ByVal CodProducto As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM VENDEDORLISTAPRECIO WHERE CODVENDEDOR=" & CodProducto
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Auditoria.InsertarTabla("Lista Precio por vendedor", "vendedor: " & funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CodProducto, Codigo_Empresa), "Registros Eliminados", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Converts both costs from a format with "." thousands and "," decimals before storing them as
    ''' parameters.
    ''' </summary>
    Function Modificar(ByVal CodProducto As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioCosto As String, ByVal PrecioCostoPP As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        Dim PrecioCostoAux As String = PrecioCosto
        ' The order matters: dots are stripped first, then the comma becomes the decimal point.
        ' For example, "1.234,56" becomes "1234,56" and then "1234.56". Reversing the steps would
        ' remove the decimal point as well.
        PrecioCosto = PrecioCosto.Replace(".", "")
        PrecioCosto = PrecioCosto.Replace(",", ".")
        Dim PrecioCostoPPAux As String = PrecioCostoPP
        PrecioCostoPP = PrecioCostoPP.Replace(".", "")
        PrecioCostoPP = PrecioCostoPP.Replace(",", ".")

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the costs go in as parameters; user, company, branch and product are
            ' concatenated into the text.
            sql = "UPDATE PRODUCTOSUCURSAL SET ULTIMOCOSTOSUC = @PrecioCosto,  COSTOPPSUC = @PrecioCostoPP, CODUSUARIO = " & Codigo_Usuario & ",  CODEMPRESA = " & Codigo_Empresa & " WHERE codsucursal = " & Codigo_Sucursal & " and codproducto = " & CodProducto & " "
            cmd.CommandText = sql
            ' cmd is shared, so parameters left by ExistePrecio or an earlier call must be removed
            ' before adding these.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PrecioCosto", PrecioCosto)
            cmd.Parameters.AddWithValue("@PrecioCostoPP", PrecioCostoPP)
            cmd.ExecuteNonQuery()
            ' Cleared before the audit call so it reuses cmd without these cost parameters.
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Costos por Sucursal", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and failure alike, leaving cmd without parameters for the next
            ' method.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Returns the vendor codes of one company in ascending order. On error it shows a message box
    ''' and returns whatever rows were filled.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODVENDEDOR FROM VENDEDOR WHERE CODEMPRESA = " & Codigo_Empresa & " ORDER BY CODVENDEDOR"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            ' The adapter uses the connection already opened by ser.Abrir and leaves it open;
            ' Finally closes it.
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Aliases vendor columns as CODPRODUCTO, CODIGOBARRA and DESPRODUCTO, with blanks trimmed on
    ''' the right, so callers read them under those names.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODVENDEDOR AS CODPRODUCTO, RTRIM(NUMVENDEDOR) AS CODIGOBARRA, RTRIM(DESVENDEDOR) AS DESPRODUCTO FROM  VENDEDOR WHERE CODVENDEDOR = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function


    ''' <summary>
    ''' Returns whether any PRECIO row exists for the product in the company. A Nothing product code
    ''' is sent as an empty string.
    ''' </summary>
    Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        sql = ""
        ' COUNT is never negative, so the first branch means zero rows. For example, a count of 3
        ' falls to the second branch and yields 'True'.
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @Codigo_Producto) <= 0  then 'False' when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @Codigo_Producto) > 0  then 'True' end as Existe "

        Try

            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Producto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' The column holds the text 'True' or 'False', compared as a string. If Read or
                ' this comparison throws, the empty Catch swallows it and the function returns the
                ' default False.
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception

            Finally
                ' Finally blocks run even after Return, so the reader is closed before the
                ' connection.
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            cmd.Parameters.Clear()
            ' The inner Finally may already have closed sqlc; the state check avoids closing it a
            ' second time.
            If sqlc.State <> ConnectionState.Closed Then
                ser.Cerrar(sqlc)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as ExistePrecio, but it checks for a vendor–list pair in VENDEDORLISTAPRECIO.
    ''' The vendor code goes in as a parameter and the list code as text.
    ''' </summary>
    Function ExisteDetalleCosto(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM VENDEDORLISTAPRECIO where  CODVENDEDOR = @Codigo_Producto and CODLISTA = " & Codigo_Sucursal & "  ) <= 0  then 'False' when (SELECT count(*) as cantidad FROM VENDEDORLISTAPRECIO where  CODVENDEDOR = @Codigo_Producto and CODLISTA = " & Codigo_Sucursal & " ) > 0  then 'True' end as Existe "

        Try

            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Producto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            cmd.Parameters.Clear()
            If sqlc.State <> ConnectionState.Closed Then
                ser.Cerrar(sqlc)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Lists each price list linked to the vendor, with vendor number, vendor name, list number and
    ''' list description. The inner joins drop links whose vendor or list row is missing.
    ''' </summary>
    Function CargarCosto(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "select RTRIM(VL.CODLISTA) AS CODLISTA , RTRIM(V.NUMVENDEDOR) AS NUMVENDEDOR,  RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, RTRIM(VL.CODLISTA) AS CODLISTA,  RTRIM(TL.NUMLISTA) AS NUMLISTA, RTRIM(TL.DESLISTA) AS DESLISTA " & _
              " from VENDEDORLISTAPRECIO VL " & _
              " inner join VENDEDOR V on v.CODVENDEDOR = VL.CODVENDEDOR " & _
              " inner join TIPOLISTA TL on TL.CODLISTA = VL.CODLISTA " & _
              " WHERE V.CODVENDEDOR = " & codigo_de_busqueda & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the lists whose CODLISTABASE is codlista; ISNULL turns missing code, percentage,
    ''' currency or rounding values into 0. A new table is created per call, so results do not share
    ''' rows.
    ''' </summary>
    Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        Dim dtListadep As New DataTable
        sql1 = ""
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE, ISNULL(TL.CODMONEDA,0) AS CODMONEDA, ISNULL(TL.REDONDEO,0) AS REDONDEO " & _
                " FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo & " AND TL.CODLISTABASE = " & codlista & " "
        Try
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlDataAdapter(cmd1)
            da.Fill(dtListadep)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc1)
        End Try
        Return dtListadep
    End Function

    ''' <summary>
    ''' Returns the stored sale price for one list, currency, branch, product and company as a
    ''' String, or "0" when no row matches or a query error occurs.
    ''' </summary>
    Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String
        Dim dt1 As New DataTable
        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " & _
                " FROM PRECIO WHERE CODEMPRESA = " & codempresa & " AND CODMONEDA = " & codmoneda & " AND CODLISTA = " & codlista & " " & _
                " AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal & " "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlDataAdapter(cmd2)
            da.Fill(dt1)
            Try
                If dt1.Rows.Count = 0 Then
                    Return 0
                Else
                    ' Only the first row is used if several match. A NULL price was already turned
                    ' into 0 by ISNULL.
                    Return dt1.Rows.Item(0).Item("PRECIOVENTA")
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return 0
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try
        ' Reached when the outer Catch ran after an error opening or filling, which gives the "0"
        ' result.
        Return 0
    End Function


End Class
