' Maintains the commission table VENDEDORLISTAPRECIOCOMISION. Each row there holds a commission
' percentage and a collection commission percentage for one supplier, one price list and one date
' range, and either for one product or, when the product code is NULL, for no single product.
' Insertar, Modificar, Eliminar and EliminarTodo each open the shared connection and run their
' statement and an audit entry through the same command inside one named transaction, then commit
' or roll back and close the connection. The lookup methods return DataTables or a reader for
' suppliers, products, dependent lists and prices, and the two TraeImporte functions resolve the
' percentage in force on a date. Connections, commands, SQL text and result tables live in fields,
' so calls on one instance have to run one at a time.
Imports System.Data.SqlClient
Public Class SentMantenimientoListaVendedorComision

    Dim funcion As New Funcion.Funcion
    Dim Auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' Supplies Abrir and Cerrar, called around the work on each connection below; ObtenerProductos
    ''' calls Cerrar only when its query fails.
    ''' </summary>
    Dim ser As New BD.ABD

    ''' <summary>
    ''' sqlc with cmd serves the write methods, the supplier lookups, both existence checks and
    ''' CargarCosto. sqlc1 with cmd1 serves RetornaCodListaDependientes, and sqlc2 with cmd2 serves
    ''' VerificaExistencia and both TraeImporte functions.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim sqlc1 As New SqlConnection
    Dim sqlc2 As New SqlConnection

    Dim cmd As New SqlCommand
    Dim cmd1 As New SqlCommand
    Dim cmd2 As New SqlCommand

    ''' <summary>
    ''' Holds the transaction of the write method that is running; each write method begins a new
    ''' named one and rolls back by that same name.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql, sql1, sql2 As String
    ''' <summary>
    ''' dtCodigo, dtDescripcion and dt are handed to callers by reference and their rows are cleared
    ''' at the start of the next call, so a caller that keeps an earlier result has to copy it
    ''' first.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Shared reader field, set by ExistePrecio, ExisteDetalleCosto and ObtenerProductos.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable("RESULTADO")

    ''' <summary>
    ''' Adds one commission row and its audit entry in a single transaction, and returns True only
    ''' after the commit.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Proveedor As String, ByVal Codigo_Producto As String, ByVal Codigo_Lista As Long, ByVal Porcentaje_comision As String, ByVal Porcentaje_comision_COBRANZA As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal Codigo_Empresa As Long, ByVal Codigo_Usuario As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' Turns a comma decimal separator into a dot, so that "12,5" is sent as "12.5", a form
            ' the server can convert to a number.
            Dim replace_Porcentaje As String = Replace(Porcentaje_comision, ",", ".")
            Dim replace_Porcentaje_Cobranza As String = Replace(Porcentaje_comision_COBRANZA, ",", ".")
            ' A product code of "0" means a row with no product: it becomes the marker "NULL" here
            ' and DBNull below, so the column is stored as SQL NULL, which Eliminar, Modificar and
            ' ExisteDetalleCosto match with IS NULL.
            If Codigo_Producto = "0" Then
                Codigo_Producto = "NULL"
            End If
            sql = ""
            ' The list, company and user codes are Long values written into the text; every other
            ' value goes in as a parameter.
            sql = " INSERT INTO VENDEDORLISTAPRECIOCOMISION " & vbCrLf & _
            " (CODPROVEEDOR, CODPRODUCTO, CODLISTA, PORCENTAJECOMISION, " & vbCrLf & _
            " PORCENTAJECOMISIONCOBRANZA, FECHADESDE, FECHAHASTA, codempresa, codusuario) " & vbCrLf & _
            " VALUES (@CodProveedor, @CodProducto, " & Codigo_Lista & ", @Porcentaje, " & vbCrLf & _
            " @PorcentajeCobranza, @FechaDesde, @FechaHasta," & Codigo_Empresa & "," & Codigo_Usuario & ") " & vbCrLf & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodProveedor", Codigo_Proveedor)
            cmd.Parameters.AddWithValue("@CodProducto", If(Codigo_Producto = "NULL", CObj(DBNull.Value), Codigo_Producto))
            cmd.Parameters.AddWithValue("@Porcentaje", replace_Porcentaje)
            cmd.Parameters.AddWithValue("@PorcentajeCobranza", replace_Porcentaje_Cobranza)
            ' A Nothing date becomes an empty string, not DBNull.
            cmd.Parameters.AddWithValue("@FechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@FechaHasta", If(fechaHasta, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit entry goes through the same command, so it runs inside the transaction,
            ' and any exception raised while it is built or written also rolls back the insert.
            ' Its three flags are 1,0,0 here, against 0,1,0 in Modificar and 0,0,1 in both
            ' deletions.
            Auditoria.InsertarTabla("Comision por proveedor", "proveedor: " & funcion.Descripcion_Tabla("NUMproveedor", "proveedor", "CODproveedor", Codigo_Proveedor, Codigo_Empresa), " Lista Precio " & funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Codigo_Lista, Codigo_Empresa), 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Only this write method shows the error to the user; the others return False without
            ' a message.
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself throws a SqlException, it is caught and the method still
                ' returns False.
                myTrans.Rollback("InsertarPrecio")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after the Return on both success and failure, so the connection is closed on
            ' either path.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row that matches supplier, list, the exact date pair and either the product or,
    ''' for product code 0, the NULL product.
    ''' </summary>
    Public Function Eliminar(ByVal Codigo_Proveedor As Long, ByVal Codigo_Producto As String, ByVal Codigo_Lista As Long, ByVal Porcentaje_comision As String, ByVal Porcentaje_comision_cobranza As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal Codigo_Empresa As Long, ByVal Codigo_Usuario As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' A String is compared with a number here, so VB converts the code to a number: "0"
            ' and "00" both pick the IS NULL statement, and a non-numeric code throws inside the
            ' Try, which rolls back and returns False.
            If Codigo_Producto = 0 Then
                sql = "DELETE FROM VENDEDORLISTAPRECIOCOMISION WHERE CODLISTA = " & Codigo_Lista & " AND CODPROVEEDOR = " & Codigo_Proveedor & " AND CODPRODUCTO IS NULL " & _
                " AND FECHADESDE = @FechaDesde " & _
                " AND FECHAHASTA = @FechaHasta "
            Else
                sql = "DELETE FROM VENDEDORLISTAPRECIOCOMISION WHERE CODLISTA = " & Codigo_Lista & " AND CODPROVEEDOR = " & Codigo_Proveedor & " AND CODPRODUCTO = @CodProducto " & _
                " AND FECHADESDE = @FechaDesde " & _
                " AND FECHAHASTA = @FechaHasta "
            End If
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The parameter is declared in both branches even though the IS NULL statement does
            ' not refer to it.
            cmd.Parameters.AddWithValue("@CodProducto", If(Codigo_Producto, ""))
            ' The dates are compared for equality, so they have to equal the stored values. When
            ' nothing matches, no row is affected and the method still returns True.
            cmd.Parameters.AddWithValue("@FechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@FechaHasta", If(fechaHasta, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' This audit entry names the list by DESLISTA, while Insertar and Modificar use
            ' NUMLISTA.
            Auditoria.InsertarTabla("Lista Comisiones por Proveedor", "proveedor: " & funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Codigo_Proveedor, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", Codigo_Lista, Codigo_Empresa), 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPrecios")
            Catch ex2 As SqlException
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
    ''' Deletes every commission row of the supplier, whatever its list, product, dates or company,
    ''' together with one audit entry in the same transaction.
    ''' </summary>
    Public Function EliminarTodo(ByVal Codigo_Proveedor As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM VENDEDORLISTAPRECIOCOMISION WHERE CODPROVEEDOR=" & Codigo_Proveedor & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Auditoria.InsertarTabla("Lista comisiones por proveedor", "proveedor: " & funcion.Descripcion_Tabla("NUMproveedor", "proveedor", "CODproveedor", Codigo_Proveedor, Codigo_Empresa), "Registros Eliminados", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch ex2 As SqlException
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
    ''' Rewrites both percentages and the user and company codes of the row keyed by supplier,
    ''' product or NULL product, list and exact date pair. The dates are only matched and never
    ''' changed, so moving a range takes Eliminar followed by Insertar.
    ''' </summary>
    Public Function Modificar(ByVal Codigo_Proveedor As Long, ByVal Codigo_Producto As String, ByVal Codigo_Lista As Long, ByVal Porcentaje_comision As String, ByVal Porcentaje_comision_cobranza As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal Codigo_Empresa As Long, ByVal Codigo_Usuario As Long) As Boolean
        ' This runs before the Try, so a Nothing percentage raises NullReferenceException to the
        ' caller before any connection is opened.
        Dim replace_Porcentaje As String = Porcentaje_comision
        replace_Porcentaje = replace_Porcentaje.Replace(",", ".")

        Dim replace_Porcentaje_Cobranza As String = Porcentaje_comision_cobranza
        replace_Porcentaje_Cobranza = replace_Porcentaje_Cobranza.Replace(",", ".")

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' This is a string comparison, unlike the numeric one in Eliminar, so only exactly "0"
        ' selects the NULL-product statement.
        If Codigo_Producto = "0" Then
            Codigo_Producto = "NULL"
        End If

        Try
            sql = ""
            If Codigo_Producto = "NULL" Then
                sql = "UPDATE VENDEDORLISTAPRECIOCOMISION SET PORCENTAJECOMISION = @Porcentaje, PORCENTAJECOMISIONcobranza = @PorcentajeCobranza, " & _
                "CODUSUARIO = " & Codigo_Usuario & ", " & _
                " CODEMPRESA = " & Codigo_Empresa & " WHERE codproveedor = " & Codigo_Proveedor & " and codproducto IS NULL and codlista = " & Codigo_Lista &
                " and fechadesde = @FechaDesde and fechahasta = @FechaHasta "
            Else
                sql = "UPDATE VENDEDORLISTAPRECIOCOMISION SET PORCENTAJECOMISION = @Porcentaje, PORCENTAJECOMISIONcobranza = @PorcentajeCobranza, " & _
                " CODUSUARIO = " & Codigo_Usuario & ", " & _
                " CODEMPRESA = " & Codigo_Empresa & " WHERE codproveedor = " & Codigo_Proveedor & " and codproducto = @CodProducto and codlista = " & Codigo_Lista & " and " &
                "fechadesde = @FechaDesde and fechahasta = @FechaHasta "
            End If

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Porcentaje", replace_Porcentaje)
            cmd.Parameters.AddWithValue("@PorcentajeCobranza", replace_Porcentaje_Cobranza)
            ' In the NULL branch the parameter carries the text "NULL", but the statement does not
            ' use it.
            cmd.Parameters.AddWithValue("@CodProducto", If(Codigo_Producto, ""))
            cmd.Parameters.AddWithValue("@FechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@FechaHasta", If(fechaHasta, ""))
            ' When no row matches, nothing is updated and the method still returns True.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Comision por proveedor", "proveedor: " & funcion.Descripcion_Tabla("NUMproveedor", "proveedor", "CODproveedor", Codigo_Proveedor, Codigo_Empresa), " Lista Precio " & funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Codigo_Lista, Codigo_Empresa), 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try : myTrans.Rollback("ModificarPrecio")
            Catch ex2 As SqlException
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
    ''' Returns the codes of the company's suppliers in ascending order in the shared dtCodigo
    ''' table. Errors are caught and ignored, and the table is returned anyway.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        ' Clearing the rows keeps the columns from earlier fills, so Fill adds its rows to the
        ' same schema.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPROVEEDOR FROM PROVEEDOR WHERE CODEMPRESA = " & Codigo_Empresa & "" & _
        " ORDER BY CODPROVEEDOR"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Looks up one supplier of the company and aliases its columns as CODPRODUCTO, CODIGOBARRA and
    ''' DESPRODUCTO, the same names the reader from ObtenerProductos carries.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' With SQL Server's default null handling, + yields NULL when APELLIDO or NOMBRE is NULL,
        ' so DESPRODUCTO is then NULL.
        sql = "SELECT CODPROVEEDOR AS CODPRODUCTO, RTRIM(NUMPROVEEDOR) AS CODIGOBARRA, RTRIM(APELLIDO)+' '+RTRIM(NOMBRE) AS DESPRODUCTO FROM  PROVEEDOR" & _
        " WHERE CODPROVEEDOR = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Reports whether PRECIO holds any row for the product in the company.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        ' COUNT never drops below zero, so the first WHEN covers exactly zero rows and yields
        ' 'False', while one or more rows yield 'True'. The outer SELECT has no FROM, so it
        ' returns one row.
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CodProducto) <= 0  " & _
        "then 'False' when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CodProducto) > 0  " & _
        "then 'True' end as Existe "

        Try : cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodProducto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            ' An error while reading or comparing is swallowed, the reader is closed, and control
            ' falls past End Function, which returns False, the Boolean default. An error from
            ' ExecuteReader is not caught and reaches the caller once the connection is closed.
            Try : dr.Read()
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
    ''' Checks for a commission row with the same key that Eliminar and Modificar match on, so the
    ''' caller can tell whether that key is already taken.
    ''' </summary>
    Public Function ExisteDetalleCosto(ByVal Codigo_Proveedor As Long, ByVal Codigo_Producto As Long, ByVal Codigo_Lista As Long, ByVal Porcentaje_comision As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal Codigo_Empresa As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        ' A product code above zero matches that product. Zero or a negative code matches the row
        ' with a NULL product, which is the row Insertar writes for product "0".
        If Codigo_Producto > 0 Then
            sql = "select case when (SELECT count(*) as cantidad FROM VENDEDORLISTAPRECIOCOMISION where  CODPROVEEDOR = '" & Codigo_Proveedor & "' " & _
            " AND CODproducto = '" & Codigo_Producto & "' " & _
            " AND fechadesde = @FechaDesde " & _
            " AND fechahasta = @FechaHasta " & _
            "and CODLISTA = " & Codigo_Lista & " " & _
            " ) <= 0  then 'False' when " & _
            "(SELECT count(*) as cantidad FROM VENDEDORLISTAPRECIOCOMISION where  CODPROVEEDOR = '" & Codigo_Proveedor & "' " & _
            " AND CODproducto = '" & Codigo_Producto & "' " & _
            " AND fechadesde = @FechaDesde " & _
            " AND fechahasta = @FechaHasta " & _
            "and CODLISTA = " & Codigo_Lista & "" & _
            " ) > 0  then 'True' end as Existe "

        Else
            sql = "select case when (SELECT count(*) as cantidad FROM VENDEDORLISTAPRECIOCOMISION where  CODPROVEEDOR = '" & Codigo_Proveedor & "' " & _
               " AND CODPRODUCTO IS NULL " & _
               " AND fechadesde = @FechaDesde " & _
               " AND fechahasta = @FechaHasta " & _
               "and CODLISTA = " & Codigo_Lista & " " & _
               " ) <= 0  then 'False' when " & _
               "(SELECT count(*) as cantidad FROM VENDEDORLISTAPRECIOCOMISION where  CODPROVEEDOR = '" & Codigo_Proveedor & "' " & _
               " AND CODPRODUCTO IS NULL " & _
               " AND fechadesde = @FechaDesde " & _
               " AND fechahasta = @FechaHasta " & _
               "and CODLISTA = " & Codigo_Lista & "" & _
               " ) > 0  then 'True' end as Existe "
        End If
        Try : cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' As in Eliminar, the dates have to equal the stored values for a row to count.
            cmd.Parameters.AddWithValue("@FechaDesde", If(fechaDesde, ""))
            cmd.Parameters.AddWithValue("@FechaHasta", If(fechaHasta, ""))
            dr = cmd.ExecuteReader
            ' As in ExistePrecio, a failure while reading ends in False.
            Try : dr.Read()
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
    ''' Fills the shared dt table with every commission row of the supplier: product barcode and
    ''' description, list number and name, both percentages and the date range.
    ''' </summary>
    Public Function CargarCosto(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The product join is outer, so NULL-product rows still appear, with an empty barcode and
        ' description through ISNULL. The supplier and list joins are inner, so a row whose list
        ' is missing from TIPOLISTA is left out. Missing percentages show as 0.
        sql = "select isnull(RTRIM(P.CODIGOBARRA),'') AS CODIGOBARRA, isnull(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf & _
        " RTRIM(TL.NUMLISTA) AS NUMLISTA, RTRIM(TL.DESLISTA) AS DESLISTA, " & vbCrLf & _
        " ISNULL(VL.PORCENTAJECOMISION,0) AS PORCENTAJE, " & vbCrLf & _
        " ISNULL(VL.PORCENTAJECOMISIONCOBRANZA,0) AS PORCENTAJECOBRANZA, " & vbCrLf & _
        " FECHADESDE AS FECHADESDE, " & _
        " FECHAHASTA AS FECHAHASTA " & vbCrLf & _
        " from VENDEDORLISTAPRECIOCOMISION VL " & vbCrLf & _
        " left outer join PRODUCTOS P on P.CODPRODUCTO = VL.CODPRODUCTO " & vbCrLf & _
        " inner join PROVEEDOR PR on PR.CODPROVEEDOR = VL.CODPROVEEDOR " & vbCrLf & _
        " inner join TIPOLISTA TL on TL.CODLISTA = VL.CODLISTA " & vbCrLf & _
        " WHERE pr.CODproveedor = " & codigo_de_busqueda & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            ' After the message, the table is returned with whatever rows it holds.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the company's price lists whose CODLISTABASE is the given list, with percentage,
    ''' currency and rounding, NULLs shown as 0. A new DataTable is built on each call, unlike the
    ''' shared tables above, and the work runs on sqlc1.
    ''' </summary>
    Public Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        Dim dt1 As New DataTable
        sql1 = ""
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE" & _
        ", ISNULL(TL.CODMONEDA,0) AS CODMONEDA, ISNULL(TL.REDONDEO,0) AS REDONDEO " & _
        " FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo & " AND TL.CODLISTABASE = " & codlista & " "
        Try
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlDataAdapter(cmd1)
            da.Fill(dt1)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc1)
        End Try
        Return dt1
    End Function

    ''' <summary>
    ''' Returns the sale price of one product for a list, currency, branch and company, as a String.
    ''' </summary>
    Public Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String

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
            ' Return 0 becomes the string "0", and the price is converted to String on return. So
            ' "0" can mean no row, a NULL or zero price, or an error; when several rows match,
            ' only the first one is used.
            Try : If dt1.Rows.Count = 0 Then
                    Return 0
                Else : Return dt1.Rows(0).Item("PRECIOVENTA")
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return 0
            End Try
        Catch ex As Exception
            ' After a failure while opening or filling, the message is shown and the function ends
            ' at the final Return 0, once Finally has closed sqlc2.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Lists products of the supplier with codlineanegocio 2 and actualizarstock 1. The reader is
    ''' returned open on a local connection, which is closed when the caller closes the reader.
    ''' Errors are rethrown with the original text instead of being shown.
    ''' </summary>
    Public Function ObtenerProductos(ByVal CodProveedor As String, ByVal Empcodigo As Long) As SqlClient.SqlDataReader
        ' These locals shadow the cmd1 and sqlc1 fields, so each call gets its own connection and
        ' the connection of RetornaCodListaDependientes is left untouched.
        Dim cmd1 As New SqlClient.SqlCommand
        Dim sqlc1 As New SqlClient.SqlConnection
        ' Opening happens outside the Try, so an error here reaches the caller without being
        ' wrapped.
        ser.Abrir(sqlc1)
        Try
            sql = ""
            sql = "SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO " & _
            " FROM PRODUCTOS P  " & _
            " WHERE P.CODEMPRESA = " & Empcodigo & " " & vbCrLf & _
            " and P.CODPROVEEDOR = @CodProveedor " & vbCrLf & _
            " and p.codlineanegocio = 2 and p.actualizarstock = 1 "
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql
            cmd1.Parameters.AddWithValue("@CodProveedor", CodProveedor)
            ' The reader is also stored in the shared dr field. A later ExistePrecio or
            ' ExisteDetalleCosto overwrites that field but not the reference the caller already
            ' holds.
            dr = cmd1.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            ser.Cerrar(sqlc1)
            Throw New Exception(ex.ToString)
        End Try
        Return dr
    End Function

    ''' <summary>
    ''' Returns the collection commission percentage in force on FECHA for the product, with a
    ''' list-wide fallback when the product has nothing above zero.
    ''' </summary>
    Public Function TraeImporteComisiónCobranza(ByVal codproveedor As Long, ByVal codproducto As Long, ByVal codlista As Long, ByVal FECHA As String, ByVal codigo_empresa As String) As Decimal
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable

        sql2 = ""
        ' The CASE first takes the highest percentage among the product's rows whose range
        ' includes @Fecha, with BETWEEN counting both ends. If that is 0 or no rows match, the
        ' else branch takes the highest over all rows of the supplier and list on that date, of
        ' any product or NULL product. Example: the product has no row, the NULL-product row gives
        ' 3 and another product's row gives 5, so 5 is returned.
        sql2 = "select " & _
        "case when (SELECT isnull(max(PORCENTAJECOMISIONCOBRANZA),0) AS importe FROM VENDEDORLISTAPRECIOCOMISION V " & _
         " WITH (nolock) " & _
         " where CODPROVEEDOR = " & codproveedor & " " & _
         " AND CODPRODUCTO = " & codproducto & " " & _
         " AND CODLISTA = " & codlista & " " & _
         " and @Fecha BETWEEN FECHADESDE AND FECHAHASTA and codempresa = @CodEmpresa ) > 0   " & _
        "then (SELECT isnull(max(PORCENTAJECOMISIONCOBRANZA),0) AS importe FROM VENDEDORLISTAPRECIOCOMISION V " & _
        " WITH (nolock) " & _
        " where CODPROVEEDOR = " & codproveedor & " " & _
         " AND CODPRODUCTO = " & codproducto & " " & _
         " AND CODLISTA = " & codlista & " " & _
         " and @Fecha BETWEEN FECHADESDE AND FECHAHASTA and codempresa = @CodEmpresa )   " & _
         "else (SELECT isnull(max(PORCENTAJECOMISIONCOBRANZA),0) AS importe FROM VENDEDORLISTAPRECIOCOMISION V " & _
        " WITH (nolock) " & _
        " where CODPROVEEDOR = " & codproveedor & " " & _
         " AND CODLISTA = " & codlista & " " & _
         " and @Fecha BETWEEN FECHADESDE AND FECHAHASTA and codempresa = @CodEmpresa) " & _
         " end as importe "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            cmd2.Parameters.Clear()
            ' The date and the company code go in as string parameters; a Nothing date becomes an
            ' empty string.
            cmd2.Parameters.AddWithValue("@Fecha", If(FECHA, ""))
            cmd2.Parameters.AddWithValue("@CodEmpresa", codigo_empresa)
            da = New SqlDataAdapter(cmd2)
            da.Fill(dt1)
            Try
                ' The SELECT has no FROM, so one row comes back and its value is converted to
                ' Decimal on return. Any error gives 0 after a message.
                If dt1.Rows.Count = 0 Then
                    Return 0
                Else : Return dt1.Rows(0).Item("importe")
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

    ''' <summary>
    ''' Same lookup and fallback as TraeImporteComisiónCobranza, applied to PORCENTAJECOMISION
    ''' instead.
    ''' </summary>
    Public Function TraeImporteComisión(ByVal codproveedor As Long, ByVal codproducto As Long, ByVal codlista As Long, ByVal FECHA As String, ByVal codigo_empresa As String) As Decimal
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable

        sql2 = ""
        ' Example: a product row of 2 on the date wins over a NULL-product row of 4. If the
        ' product row holds 0, the else branch takes the list-wide maximum, here 4.
        sql2 = "select " & _
        "case when (SELECT isnull(max(PORCENTAJECOMISION),0) AS importe FROM VENDEDORLISTAPRECIOCOMISION V " & _
         " WITH (nolock) " & _
         " where CODPROVEEDOR = " & codproveedor & " " & _
         " AND CODPRODUCTO = " & codproducto & " " & _
         " AND CODLISTA = " & codlista & " " & _
         " and @Fecha BETWEEN FECHADESDE AND FECHAHASTA and codempresa = @CodEmpresa ) > 0   " & _
        "then (SELECT isnull(max(PORCENTAJECOMISION),0) AS importe FROM VENDEDORLISTAPRECIOCOMISION V " & _
        " WITH (nolock) " & _
        " where CODPROVEEDOR = " & codproveedor & " " & _
         " AND CODPRODUCTO = " & codproducto & " " & _
         " AND CODLISTA = " & codlista & " " & _
         " and @Fecha BETWEEN FECHADESDE AND FECHAHASTA and codempresa = @CodEmpresa )   " & _
         "else (SELECT isnull(max(PORCENTAJECOMISION),0) AS importe FROM VENDEDORLISTAPRECIOCOMISION V " & _
        " WITH (nolock) " & _
        " where CODPROVEEDOR = " & codproveedor & " " & _
         " AND CODLISTA = " & codlista & " " & _
         " and @Fecha BETWEEN FECHADESDE AND FECHAHASTA and codempresa = @CodEmpresa) " & _
         " end as importe "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            cmd2.Parameters.Clear()
            cmd2.Parameters.AddWithValue("@Fecha", If(FECHA, ""))
            cmd2.Parameters.AddWithValue("@CodEmpresa", codigo_empresa)
            da = New SqlDataAdapter(cmd2)
            da.Fill(dt1)
            Try
                If dt1.Rows.Count = 0 Then
                    Return 0
                Else : Return dt1.Rows(0).Item("importe")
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
