' Reads and writes per-product list percentages in LISTAPRODUCTO and sale prices in PRECIO on a
' SQL Server database. Each write opens the shared connection through ser.Abrir and starts a named
' ReadCommitted transaction. It then runs one statement and an audit insert on the same command,
' and either commits or rolls back before Finally closes the connection. Read methods fill
' DataTables or run a CASE query that yields 'True' or 'False'. Connections, commands, SQL text,
' the adapter and three result tables are fields, so calls on one instance share them, and a
' returned field table is cleared by the next call to the same method.
Imports System
Imports System.Data
Imports System.Math
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.DataSet
Imports System.Data.DataTable
Imports System.Object

Public Class sentMantenimientoProductos


    ''' <summary>
    ''' Descripcion_Tabla on this object looks up barcode and list descriptions that are only used
    ''' to build audit message text.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' InsertarTabla is handed the same cmd that already carries the open transaction, so the audit
    ''' row is written inside each write's commit or rollback.
    ''' </summary>
    Dim Auditoria As New SentAuditoria.Auditoria
    'declaracion de clases
    Dim ser As New BD.ABD


    ''' <summary>
    ''' sqlc serves most methods. sqlc1 is used only by RetornaCodListaDependientes, and sqlc2 only
    ''' by the two VerificaExistencia methods, each paired with its own command.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim sqlc1 As New SqlConnection
    Dim sqlc2 As New SqlConnection

    '2
    Dim cmd As New SqlCommand
    Dim cmd1 As New SqlCommand
    Dim cmd2 As New SqlCommand

    '3 
    Dim myTrans As SqlTransaction

    '4
    Dim sql As String
    Dim sql1 As String
    Dim sql2 As String
    '5
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable("RESULTADO")




    ''' <summary>
    ''' Deletes the LISTAPRODUCTO row keyed by product, list, company and client type, then audits
    ''' it. porcentaje only appears in the audit text. Returns True after commit and False when any
    ''' step throws.
    ''' </summary>
    Public Function Eliminar(ByVal CodProducto As Long, ByVal codlista As Long, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal CodTipoCliente As String) As Boolean
        ser.Abrir(sqlc)

        ' The connection is opened and the transaction begun before the Try. An exception here
        ' reaches the caller instead of producing False, and the Finally that closes the
        ' connection does not run for it.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")

        cmd.Connection = sqlc
        ' A command on a connection with a pending local transaction must be enlisted in it, or
        ' ExecuteNonQuery throws.
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM LISTAPRODUCTO WHERE CODPRODUCTO=" & CodProducto & " AND CODLISTA = " & codlista & " AND CODEMPRESA=" & Codigo_Empresa & " AND CODTIPOCLIENTE = @CodTipoCliente"


            cmd.CommandText = sql
            ' cmd is shared by every method, so parameters are cleared before and after use. This
            ' keeps a leftover @CodTipoCliente or @porcentaje from being sent with another
            ' statement.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodTipoCliente", CodTipoCliente)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit insert runs before Commit on the transactional cmd, so a failure here also
            ' rolls back the delete. The three numeric flags are 0,0,1 for deletes, 1,0,0 in
            ' Insertar and 0,1,0 in the modify methods.
            Auditoria.InsertarTabla("Porcentaje de Listas", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa),
                                    "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlista, Codigo_Empresa) & " Porcentaje: " & porcentaje,
                                    0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Rollback names the savepoint given to BeginTransaction. Only a SqlException from it
            ' is caught, and both branches end in False.
            Try
                myTrans.Rollback("EliminarPrecios")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every exit, including after the Return statements inside the Try and Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Removes every PRECIO row for the product in the company, whatever its list, branch or
    ''' currency, and records a single audit entry for all of them.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodProducto As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRECIO WHERE CODPRODUCTO=" & CodProducto & " AND CODEMPRESA=" & Codigo_Empresa & " "


            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), _
                                    "Todas las listas que tiene el producto", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Returns the codes of active products (PRODUCTOACTIVO = 1) for one company. On error the
    ''' message is shown and the table is returned empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable

        ' Without clearing, Fill would append to rows from the previous call, since the table has
        ' no primary key to merge on.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & Codigo_Empresa & " AND PRODUCTOACTIVO = 1"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc

            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Fetches one product with its last cost scaled by the IVA coefficient and the highest
    ''' purchase cost. For example, ULTIMOCOSTO 1000 with COHEFICIENTE 1.1 gives 1100 after
    ''' ROUND(...,0). A product with no matching IVA row produces no row because of the INNER JOIN.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' The subquery takes the maximum rounded COSTOBRUTO over all COMPRASDETALLE rows of the
        ' product, and ISNULL turns "no purchases" into 0.
        sql = "SELECT P.CODPRODUCTO, " _
            & "RTRIM(CODIGOBARRA) AS CODIGOBARRA, " _
            & "RTRIM(DESPRODUCTO) AS DESPRODUCTO, " _
            & "ISNULL(ROUND(ULTIMOCOSTO * I.COHEFICIENTE,0),0) AS ULTIMOCOSTO, " _
            & "ISNULL((SELECT MAX(ROUND(COSTOBRUTO,0)) FROM COMPRASDETALLE CD WHERE CD.CODPRODUCTO = P.CODPRODUCTO),0) AS ULTIMOCOSTOMASALTO " _
            & "FROM  PRODUCTOS P " _
            & " INNER JOIN IVA I ON I.CODIVA = P.CODIVA WHERE (P.CODPRODUCTO = " & codigo_de_busqueda & " And P.CODEMPRESA = " & empcodigo & " )"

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
    ''' Answers whether any PRECIO row exists for the product in the company. COUNT(*) is never
    ''' NULL, so exactly one WHEN branch matches and Existe is always 'True' or 'False'.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @Codigo_Producto) <= 0 " _
            & " then 'False' " _
            & "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @Codigo_Producto) > 0 " _
            & " then 'True' " _
            & "end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' A Nothing argument becomes an empty string, so the parameter always carries a value.
            cmd.Parameters.AddWithValue("@Codigo_Producto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader()
            cmd.Parameters.Clear()
            ' If Read or the column access throws, the empty Catch swallows it. Execution then
            ' reaches End Function, which returns the Boolean default False.
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch

            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function
    Public Function ExisteDetallePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal Codigo_Moneda As Long, ByVal CodTipoListaBase As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        sql = "select case " & vbCrLf _
            & "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto and codsucursal = " & Codigo_Sucursal & " " _
            & " and codlista = " & CodLista & " and codmoneda = " & Codigo_Moneda & ") <= 0 " _
            & " then 'False' " & vbCrLf _
        & "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto and codsucursal = " & Codigo_Sucursal & " and codlista = " & CodLista & " " _
            & " and codmoneda = " & Codigo_Moneda & ") > 0 " _
            & " then 'True' " & vbCrLf _
        & "end as Existe " & vbCrLf


        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Producto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader()
            cmd.Parameters.Clear()
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch

            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function
    ''' <summary>
    ''' Lists every LISTAPRODUCTO row of the product with its list, product and client-type texts.
    ''' The LEFT joins keep rows whose lookups are missing. Only the client-type texts fall back to
    ''' '' and PORCENTAJE to 0; the other texts stay NULL.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PR.CODLISTA, RTRIM(TC.NUMLISTA) AS NUMLISTA, " & vbCrLf _
            & "RTRIM(TC.DESLISTA) AS DESLISTA, " & vbCrLf _
            & "PR.CODPRODUCTO, LTRIM(RTRIM(PO.CODIGOBARRA)) AS CODIGOBARRA, LTRIM(RTRIM(PO.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf _
            & "PR.CODUSUARIO, PR.CODEMPRESA, " & vbCrLf _
            & "PR.FECGRA, ISNULL(PR.PORCENTAJE,0) AS PORCENTAJE, " & vbCrLf _
            & "ISNULL(LTRIM(RTRIM(TP.NUMTIPOCLIENTE)),'') AS NUMTIPOCLIENTE , ISNULL(LTRIM(RTRIM(TP.DESTIPOCLIENTE)),'') AS DESTIPOCLIENTE  " & vbCrLf _
            & "FROM LISTAPRODUCTO PR LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & vbCrLf _
            & "LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf _
            & "LEFT OUTER JOIN TIPOCLIENTE TP ON TP.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " & vbCrLf _
            & "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & "" & vbCrLf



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
    ''' Returns the lists whose CODLISTABASE is the given list, with percentage, currency and
    ''' rounding, each NULL replaced by 0. The local dt hides the field of the same name, so every
    ''' call returns a new table.
    ''' </summary>
    Public Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        Dim dt As New DataTable

        sql1 = ""
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE," &
               " ISNULL(TL.CODMONEDA,0) AS CODMONEDA, ISNULL(TL.REDONDEO,0) AS REDONDEO " &
               " FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo &
               " AND TL.CODLISTABASE = " & codlista & " "
        Try
            ' Unlike the sqlc methods, the open happens inside the Try. An open failure is
            ' therefore shown in a message box and an empty table is returned.
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlDataAdapter(cmd1)

            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc1)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns PRECIOVENTA of the first PRECIO row matching company, currency, list, product and
    ''' branch, or 0 when none matches. The result type is String, so 0 comes back as "0" and a
    ''' price as its text form.
    ''' </summary>
    Public Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String
        Dim dt As New DataTable

        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " &
               " FROM PRECIO WHERE CODEMPRESA = " & codempresa &
               " AND CODMONEDA = " & codmoneda &
               " AND CODLISTA = " & codlista &
               "  AND CODPRODUCTO = " & codproducto &
               " AND CODSUCURSAL = " & codsucursal & " "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlDataAdapter(cmd2)

            da.Fill(dt)
            Try
                ' Returning from inside the Try still runs the outer Finally, so sqlc2 is closed
                ' on both paths.
                If dt.Rows.Count = 0 Then
                    Return 0
                Else
                    Return dt.Rows(0).Item("PRECIOVENTA")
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
        ' Reached only when the outer Catch handled an open or Fill error.
        Return 0
    End Function
    ''' <summary>
    ''' Same CASE check against LISTAPRODUCTO, keyed by company, product, list and client type.
    ''' These are the same four columns Modificar updates by.
    ''' </summary>
    Public Function ExisteDetallePrecioTipoCliente(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal CODTIPOCLIENTE As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        sql = "select case " & vbCrLf _
            & "when (SELECT count(*) as cantidad FROM LISTAPRODUCTO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto " _
            & "  and codlista = " & CodLista & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " " _
            & " ) <= 0 " _
            & " then 'False' " & vbCrLf _
        & "when (SELECT count(*) as cantidad FROM LISTAPRODUCTO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto " _
            & "  and codlista = " & CodLista & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " ) > 0 " _
            & " then 'True' " & vbCrLf _
        & "end as Existe " & vbCrLf


        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Producto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader()
            cmd.Parameters.Clear()
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch

            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function

    Public Function Insertar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal TipoCliente As Integer) As Boolean

        If porcentaje = "0" Then
            porcentaje = "0"
        End If
        ' An empty percentage is stored as "0". For example, "" becomes "0" before it is sent as
        ' @porcentaje.
        If porcentaje = "" Then
            porcentaje = "0"
        End If
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' FECGRA takes the server's GETDATE(), and PORCENTAJE goes as a string parameter that
            ' SQL Server converts to the column type.
            sql = " INSERT INTO LISTAPRODUCTO(CODPRODUCTO, CODLISTA, CODTIPOCLIENTE, CODEMPRESA, PORCENTAJE,CODUSUARIO, FECGRA) " & vbCrLf _
                & " VALUES (" & CodProducto & " , " & CodLista & "," & TipoCliente & ",  " & Codigo_Empresa & ", @porcentaje, " & Codigo_Usuario & ", GETDATE () ) " & vbCrLf

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@porcentaje", porcentaje)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Auditoria.InsertarTabla("Lista de Porcentaje/Producto", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa),
                                    "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Actualiza los porcentajes de precios asignados a cada producto",
                                    1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Insertar is the only write that shows the error before rolling back.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarPrecio")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates PORCENTAJE of the matching LISTAPRODUCTO row. The affected-row count is ignored, so
    ''' a key with no row still commits and returns True.
    ''' </summary>
    Public Function Modificar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal CODTIPOCLIENTE As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = " UPDATE LISTAPRODUCTO SET PORCENTAJE = @porcentaje  WHERE codempresa = " & Codigo_Empresa & " and codproducto = " & CodProducto & " and codlista = " & CodLista & "   AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@porcentaje", porcentaje)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Lista de productos", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), _
                                    "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Porcentaje:" & porcentaje & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarPrecio")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' The CodLista argument holds the new sale price text, not a list code. It is written to
    ''' PRECIOVENTA of list 1 for the product across all its branches and currencies. porcentaje is
    ''' only used in the audit message.
    ''' </summary>
    Public Function ModificarCostoProducto(ByVal CodProducto As Long, ByVal CodLista As String, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal CODTIPOCLIENTE As Long) As Boolean
        ' Strips '.' group separators and then turns the ',' decimal mark into '.'. For example,
        ' "1.234,50" becomes "1234,50" and then "1234.50" before being sent as @PrecioVenta.
        CodLista = CodLista.Replace(".", "")
        CodLista = CodLista.Replace(",", ".")
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecioProducto")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = " UPDATE PRECIO SET PRECIOVENTA = @PrecioVenta  WHERE codempresa = " & Codigo_Empresa & " and codproducto = " & CodProducto & " AND codlista = 1"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PrecioVenta", CodLista)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("ActualizaUltimoCostoProductos", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), _
                                    "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", 1, Codigo_Empresa) & " Porcentaje:" & porcentaje & " Modifica el Ultimo Costo del Maestro Productos", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarPrecioProducto")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as VerificaExistencia with an extra CODTIPOCLIENTE filter on PRECIO. It returns
    ''' the first price found or 0, as a String.
    ''' </summary>
    Public Function VerificaExistenciaUPDATE(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long, ByVal CODTIPOCLIENTE As Long) As String
        Dim dt As New DataTable

        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " &
               " FROM PRECIO WHERE CODEMPRESA = " & codempresa &
               " AND CODMONEDA = " & codmoneda &
               " AND CODLISTA = " & codlista &
               "  AND CODPRODUCTO = " & codproducto &
               " AND CODSUCURSAL = " & codsucursal &
               "  AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlDataAdapter(cmd2)

            da.Fill(dt)
            Try
                If dt.Rows.Count = 0 Then
                    Return 0
                Else
                    Return dt.Rows(0).Item("PRECIOVENTA")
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
        Return 0
    End Function
End Class
