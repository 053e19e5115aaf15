' Reads and writes product pricing data for one company: percentages per price list and customer
' type in LISTAPRODUCTO, and sale prices in PRECIO. Each write opens the sqlc connection through
' ser and starts a named ReadCommitted transaction. It then runs its statement and an audit insert
' on the same cmd, so both commit or roll back together, and closes the connection in Finally.
' Reads either fill DataTables or read one CASE result. RetornaCodListaDependientes and both
' VerificaExistencia methods use their own connections and commands (sqlc1/cmd1, sqlc2/cmd2).
' Commands, connections, the transaction and the SQL text are instance fields, so one instance
' must not run two methods at the same time.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports BD

Public Class sentMantenimientoProductos
    ''' <summary>
    ''' funcion supplies the barcode and list-name lookups used to build audit text; Auditoria
    ''' writes the audit row through the command it is given.
    ''' </summary>
    ReadOnly funcion As New Funcion.Funcion
    ReadOnly Auditoria As New SentAuditoria.Auditoria
    ReadOnly ser As New ABD

    ''' <summary>
    ''' Three separate connections keep the lookups on sqlc1 and sqlc2 from opening or closing sqlc
    ''' while another method is using it.
    ''' </summary>
    Private sqlc As New SqlConnection
    Private sqlc1 As New SqlConnection
    Private sqlc2 As New SqlConnection
    ''' <summary>
    ''' cmd is shared by every method that works on sqlc, so each of them sets Connection and
    ''' CommandText again and clears Parameters before adding its own.
    ''' </summary>
    ReadOnly cmd As New SqlCommand
    ReadOnly cmd1 As New SqlCommand
    ReadOnly cmd2 As New SqlCommand
    ''' <summary>
    ''' Holds the transaction of whichever write method ran last; its Catch blocks roll back through
    ''' this field.
    ''' </summary>
    Private myTrans As SqlTransaction
    Private sql As String
    Private sql1 As String
    Private sql2 As String

    ReadOnly dtCodigo As DataTable = New DataTable("CODIGO")
    ''' <summary>
    ''' The same instance is returned on every call of DsRecorrerDescripcion and is emptied at the
    ''' start of the next call, so callers should copy rows they need to keep.
    ''' </summary>
    ReadOnly dtDescripcion As DataTable = New DataTable("DESCRIPCION")

    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private ds As DataSet
    ''' <summary>
    ''' Shared result table for CargarPrecio, reused and cleared on each call like dtDescripcion.
    ''' </summary>
    ReadOnly dt As DataTable = New DataTable("RESULTADO")

    ''' <summary>
    ''' Deletes the LISTAPRODUCTO row for one product, list, company and customer type, and audits
    ''' it with the flags 0,0,1. porcentaje is used only in the audit text. Returns True after
    ''' commit; on any error it rolls back and returns False without showing a message.
    ''' </summary>
    Public Function Eliminar(ByVal CodProducto As Long, ByVal codlista As Long, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal CodTipoCliente As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' CodTipoCliente is a String, so it goes in as a parameter; the numeric codes are
            ' written into the text directly.
            sql = "DELETE FROM LISTAPRODUCTO WHERE CODPRODUCTO=" & CodProducto & " AND CODLISTA = " & codlista & " AND CODEMPRESA=" & Codigo_Empresa & " AND CODTIPOCLIENTE = @CodTipoCliente"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodTipoCliente", CodTipoCliente)
            cmd.ExecuteNonQuery()
            ' Clearing again means the audit insert, which reuses cmd, does not inherit
            ' @CodTipoCliente.
            cmd.Parameters.Clear()
            ' The audit runs on cmd inside myTrans, so a failing audit insert undoes the delete as
            ' well. The flag triple follows one pattern in this class: 1,0,0 in Insertar, 0,1,0 in
            ' the two Modificar methods, and 0,0,1 in both deletions.
            Auditoria.InsertarTabla("Porcentaje de Listas", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlista, Codigo_Empresa) & " Porcentaje: " & porcentaje, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The name passed here is the one given to BeginTransaction above.
                myTrans.Rollback("EliminarPrecios")
            Catch ex2 As SqlException
                ' If the rollback itself fails, the result is False whichever way this check goes.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after the Return in both Try and Catch, so the connection is closed on every
            ' path.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Removes every PRECIO row of the product in the company, across all lists, branches and
    ''' currencies. Note that this works on PRECIO, not on LISTAPRODUCTO as Eliminar does. The audit
    ''' and the True/False result work the same way as in Eliminar.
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
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Todas las listas que tiene el producto", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)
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
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        ' dtCodigo is the same instance on every call. A table returned earlier is emptied and
        ' refilled here. If the query fails, the error is shown and the table comes back empty.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Only active products are returned, one CODPRODUCTO per row.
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
    ''' Returns the product's trimmed barcode and description together with two cost figures.
    ''' ULTIMOCOSTO is multiplied by the IVA coefficient and rounded to a whole number; for example,
    ''' 1000 × 1.1 gives 1100. ULTIMOCOSTOMASALTO is the highest rounded COSTOBRUTO for the product
    ''' across all COMPRASDETALLE rows, or 0 if there are none. Because of the INNER JOIN, a product
    ''' without a matching IVA row gives an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT P.CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO, ISNULL(ROUND(ULTIMOCOSTO * I.COHEFICIENTE,0),0) AS ULTIMOCOSTO, ISNULL((SELECT MAX(ROUND(COSTOBRUTO,0)) FROM COMPRASDETALLE CD WHERE CD.CODPRODUCTO = P.CODPRODUCTO),0) AS ULTIMOCOSTOMASALTO FROM " &
                " PRODUCTOS P " &
                " INNER JOIN IVA I ON I.CODIVA = P.CODIVA" &
                " WHERE (P.CODPRODUCTO = " & codigo_de_busqueda & " And P.CODEMPRESA = " & empcodigo & " )"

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
    ''' Returns True when PRECIO has at least one row for the product in the company. A count is
    ''' never negative, so the "&lt;= 0" branch means exactly zero rows. If reading the result
    ''' throws, the inner Catch swallows the error and the function ends without a Return, which
    ''' gives the Boolean default False. An error from ExecuteReader itself is not caught and
    ''' reaches the caller after the connection is closed.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @Codigo_Producto) <= 0  then 'False' when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @Codigo_Producto) > 0  then 'True' end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Producto", Codigo_Producto)
            dr = cmd.ExecuteReader
            ' Parameters can be cleared once the reader is open, since the query has already run.
            cmd.Parameters.Clear()
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
            Finally
                ' The reader is closed before the connection; the outer Finally then closes the
                ' connection only if it is still open, so it is not closed twice.
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            If sqlc.State <> ConnectionState.Closed Then
                ser.Cerrar(sqlc)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same True/False logic and error handling as ExistePrecio, but it counts only PRECIO rows
    ''' that also match branch, list and currency.
    ''' </summary>
    Public Function ExisteDetallePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal Codigo_Moneda As Long, ByVal CodTipoListaBase As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto and codsucursal = " & Codigo_Sucursal & "  and codlista = " & CodLista & " and codmoneda = " & Codigo_Moneda & ") <= 0  then 'False' " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto and codsucursal = " & Codigo_Sucursal & " and codlista = " & CodLista & "  and codmoneda = " & Codigo_Moneda & ") > 0  then 'True' " & vbCrLf &
                "end as Existe " & vbCrLf

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Producto", Codigo_Producto)
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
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
            If sqlc.State <> ConnectionState.Closed Then
                ser.Cerrar(sqlc)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns every LISTAPRODUCTO row of the product in the company, with its list number and
    ''' name, barcode, description, customer type and percentage. A null percentage comes back as 0.
    ''' The LEFT JOINs keep rows whose list, product or customer type has no match; in that case
    ''' those columns are null.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        sql = "SELECT PR.CODLISTA, RTRIM(TC.NUMLISTA) AS NUMLISTA, " & vbCrLf &
                "RTRIM(TC.DESLISTA) AS DESLISTA, " & vbCrLf &
                "PR.CODPRODUCTO, LTRIM(RTRIM(PO.CODIGOBARRA)) AS CODIGOBARRA, LTRIM(RTRIM(PO.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf &
                "PR.CODUSUARIO, PR.CODEMPRESA, " & vbCrLf &
                "PR.FECGRA, ISNULL(PR.PORCENTAJE,0) AS PORCENTAJE, " & vbCrLf &
                "LTRIM(RTRIM(TP.NUMTIPOCLIENTE)) AS NUMTIPOCLIENTE , LTRIM(RTRIM(TP.DESTIPOCLIENTE)) AS DESTIPOCLIENTE  " & vbCrLf &
                "FROM LISTAPRODUCTO PR LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & vbCrLf &
                "LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf &
                "LEFT OUTER JOIN TIPOCLIENTE TP ON TP.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " & vbCrLf &
                "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & vbCrLf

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
    ''' Returns the lists whose CODLISTABASE is the given list, meaning the lists derived from it.
    ''' Each row has its percentage, currency and rounding, with nulls read as 0. A new DataTable is
    ''' built on every call, so earlier results are not overwritten. On error it shows the message
    ''' and returns the empty table.
    ''' </summary>
    Public Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        Dim dt1 As New DataTable
        sql1 = ""
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE, ISNULL(TL.CODMONEDA,0) AS CODMONEDA, ISNULL(TL.REDONDEO,0) AS REDONDEO " & _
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
    ''' Returns the PRECIOVENTA of the first matching PRECIO row as a String. If no row matches or
    ''' the query fails, it returns "0"; the function's String return type turns Return 0 into "0".
    ''' A null price is already turned into 0 by ISNULL in the query.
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
            Try
                ' No matching price is treated the same as a price of zero.
                If dt1.Rows.Count = 0 Then
                    Return 0
                Else
                    Return dt1.Rows(0).Item("PRECIOVENTA")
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
        ' Reached only when the outer Catch has run, that is, when opening the connection or
        ' filling the table failed.
        Return 0
    End Function

    ''' <summary>
    ''' Same check as ExisteDetallePrecio, but against LISTAPRODUCTO and keyed by list and customer
    ''' type instead of branch and currency.
    ''' </summary>
    Public Function ExisteDetallePrecioTipoCliente(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal CODTIPOCLIENTE As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM LISTAPRODUCTO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto   and codlista = " & CodLista & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & "  ) <= 0  then 'False' " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM LISTAPRODUCTO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @Codigo_Producto   and codlista = " & CodLista & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " ) > 0  then 'True' " & vbCrLf &
                "end as Existe " & vbCrLf

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Codigo_Producto", Codigo_Producto)
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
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
            If sqlc.State <> ConnectionState.Closed Then
                ser.Cerrar(sqlc)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds a LISTAPRODUCTO row for the product, list, customer type and company. FECGRA is set by
    ''' the server through GETDATE. Unlike the other write methods, a failure here is also shown in
    ''' a message box before the rollback and the False result.
    ''' </summary>
    Public Function Insertar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal TipoCliente As Integer) As Boolean
        If porcentaje = "0" Then
            porcentaje = "0"
        End If
        ' An empty percentage is stored as "0" rather than sent as an empty string.
        If porcentaje = "" Then
            porcentaje = "0"
        End If
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = " INSERT INTO LISTAPRODUCTO(CODPRODUCTO, CODLISTA, CODTIPOCLIENTE, CODEMPRESA, PORCENTAJE,CODUSUARIO, FECGRA) " & vbCrLf &
                                " VALUES (" & CodProducto & " , " & CodLista & "," & TipoCliente & ",  " & Codigo_Empresa & ", @porcentaje, " & Codigo_Usuario & ", GETDATE () ) " & vbCrLf
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The percentage travels as a string parameter, so converting it to the column type is
            ' left to the server.
            cmd.Parameters.AddWithValue("@porcentaje", porcentaje)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Lista de Porcentaje/Producto", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Actualiza los porcentajes de precios asignados a cada producto", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarPrecio")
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
    ''' Sets the percentage on the matching LISTAPRODUCTO row. The number of rows affected is not
    ''' checked, so when nothing matches the method still audits, commits and returns True.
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
            Auditoria.InsertarTabla("Lista de productos", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Porcentaje:" & porcentaje & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecio")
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
    ''' CodLista carries the new price text, not a list code. Only rows with list 1 are updated,
    ''' across all branches and currencies of the product. porcentaje appears only in the audit
    ''' text, and the audit description looks up the name of list 1.
    ''' </summary>
    Public Function ModificarCostoProducto(ByVal CodProducto As Long, ByVal CodLista As String, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal CODTIPOCLIENTE As Long) As Boolean
        ' Dots are treated as thousands separators and the comma as the decimal mark. For example,
        ' "1.234,50" becomes "1234,50" and then "1234.50".
        CodLista = CodLista.Replace(".", "")
        CodLista = CodLista.Replace(",", ".")
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecioProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = " UPDATE PRECIO SET PRECIOVENTA = @CodLista  WHERE codempresa = " & Codigo_Empresa & " and codproducto = " & CodProducto & " AND codlista = 1"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodLista", CodLista)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("ActualizaUltimoCostoProductos", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", 1, Codigo_Empresa) & " Porcentaje:" & porcentaje & " Modifica el Ultimo Costo del Maestro Productos", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecioProducto")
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
    ''' Same as VerificaExistencia, with an extra filter on CODTIPOCLIENTE; it also returns the
    ''' first row's price, or "0" when no row matches or the query fails.
    ''' </summary>
    Public Function VerificaExistenciaUPDATE(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long, ByVal CODTIPOCLIENTE As Long) As String
        Dim dt1 As New DataTable
        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " & _
        " FROM PRECIO WHERE CODEMPRESA = " & codempresa & " AND CODMONEDA = " & codmoneda & " AND CODLISTA = " & codlista & " " & _
        " AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal & "  AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " "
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
                    Return dt1.Rows(0).Item("PRECIOVENTA")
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
