''' <summary>
''' Maintains PRECIO rows, which hold sale prices per product, branch, list, currency and company,
''' and reads the product and price data that price screens show. The insert and modify methods
''' write one row and, in the same SQL batch inside a named transaction on sqlc, pass the price on
''' to lists whose TIPOLISTA base is that list and to their dependents, each level adding its own
''' percentage. Lookups for dependents and existing prices run on sqlc1 and sqlc2, so they can query
''' while sqlc holds the open transaction. Each writer records an audit row through cmd before
''' committing, rolls back and returns False on failure, and closes sqlc in Finally. Commands, SQL
''' strings, adapters and result tables live in fields shared across calls, so calls on one instance
''' must not overlap, and a returned table is cleared by the next call of the same method.
''' </summary>
Public Class sentMantenimientoPrecio

    ''' <summary>
    ''' Used only to turn product and list codes into barcode and list descriptions for the audit
    ''' text.
    ''' </summary>
    Private ReadOnly funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives cmd in every write method, and at that point cmd is still bound to the pending
    ''' transaction.
    ''' </summary>
    Private ReadOnly Auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Opens and closes the connections through Abrir and Cerrar; each method pairs the two, with
    ''' Cerrar in a Finally block.
    ''' </summary>
    Private ReadOnly ser As New BD.ABD
    ''' <summary>
    ''' sqlc carries every write and transaction, sqlc1 serves RetornaCodListaDependientes and sqlc2
    ''' the existence lookups, so those reads run while sqlc has a transaction open.
    ''' </summary>
    Private sqlc, sqlc1, sqlc2 As New SqlClient.SqlConnection
    Private sqlc3 As SqlClient.SqlConnection
    ''' <summary>
    ''' cmd is tied to sqlc and myTrans, cmd1 to sqlc1 and cmd2 to sqlc2; each keeps its Connection,
    ''' Transaction and Parameters between calls.
    ''' </summary>
    Private ReadOnly cmd, cmd1, cmd2 As New SqlClient.SqlCommand
    Private cmd3 As SqlClient.SqlCommand
    ''' <summary>
    ''' Holds the transaction of the write in progress; each Rollback passes the same name that its
    ''' BeginTransaction used.
    ''' </summary>
    Private myTrans As SqlClient.SqlTransaction
    ''' <summary>
    ''' sql accumulates the batch for cmd, and sql1 and sql2 are used only by the helpers, so a
    ''' lookup made while the batch is being built does not overwrite it.
    ''' </summary>
    Private sql, sql1, sql2, sql3 As String
    ''' <summary>
    ''' dtCodigo and dtDescripcion are returned as the same objects on every call, with their rows
    ''' cleared first, so a caller holding an earlier result sees it replaced.
    ''' </summary>
    Private ReadOnly dtCodigo As New DataTable("CODIGO")
    Private ReadOnly dtDescripcion As New DataTable("DESCRIPCION")

    ''' <summary>
    ''' dr is the reader for the Exist methods; da is reassigned by every method that fills a table.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private ds As DataSet
    ''' <summary>
    ''' Returned by CargarPrecio; the same instance is cleared and refilled on each call.
    ''' </summary>
    Private ReadOnly dt As New DataTable("RESULTADO")

    '--SENTENCIAS SQL 04/09/2015----------
    Public Function Insertar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal CodListabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer) As Boolean

        ' Turns the displayed price into SQL decimal text by removing '.' thousands separators and
        ' changing ',' to '.', so "1.234,50" becomes "1234.50"; aux is stored in the main row and
        ' shown in the audit text.
        Dim aux As String = PrecioVenta
        aux = aux.Replace(".", "")
        aux = aux.Replace(",", ".")

        ' A base list of "0" means none; the "NULL" marker is turned into DBNull when the
        ' parameter is added.
        If CodListabase = "0" Then
            CodListabase = "NULL"
        End If

        If porcentaje = "0" Then
            porcentaje = "0"
        End If

        If redondeo = "0" Then
            redondeo = "0"
        End If
        ' The connection and transaction are opened before Try, so a failure here goes straight to
        ' the caller without reaching the rollback.
        ser.Abrir(sqlc)
        ' The transaction name given here is the one passed to Rollback in Catch.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only this statement uses parameters, and CODTIPOCLIENTE is fixed at 1; the dependent
            ' statements below are appended to the same string and run as one batch, so these
            ' parameters stay declared for the whole batch.
            sql = " INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, " & _
               "CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,CODUSUARIO, FECGRA,ESTADO) " & _
               vbCrLf & " VALUES (" & CodProducto & ", " & Codigo_Sucursal & " , " & CodLista & ",1, " & _
    " " & CodMoneda & ", " & Codigo_Empresa & ", @PRECIOVENTA, " & CodPrioridad & ", @CODLISTABASE,@PORCENTAJE,@REDONDEO," & Codigo_Usuario & ", GETDATE ()," & estado & ") " & vbCrLf
            ' cmd is shared, so parameters left from an earlier call are removed before these
            ' names are added again.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", aux)
            cmd.Parameters.AddWithValue("@CODLISTABASE", If(CodListabase = "NULL", DBNull.Value, CObj(CodListabase)))
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)

            Dim aux2 As Decimal = 0
            Dim porcentaje1 As String = ""
            Dim PrecioVentaSQL As String = ""
            Dim PrecioVentaauxiliar As String = ""
            Dim dtCodLista As New DataTable
            Dim dtCodlistaDependientes As New DataTable
            ' Direct dependents are the TIPOLISTA rows whose CODLISTABASE is CodLista, each with
            ' its own PORCENTAJE and REDONDEO; an empty table leaves only the main INSERT in the
            ' batch.
            dtCodLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            For i = 0 To dtCodLista.Rows.Count - 1
                ' VerificaExistencia returns the stored price as text, converted here to Decimal;
                ' 0 stands for no row, a null price or a zero price alike.
                aux2 = VerificaExistencia(dtCodLista.Rows(i)("CODLISTA"), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                porcentaje1 = dtCodLista.Rows(i)("PORCENTAJE")
                ' CDec parses the original PrecioVenta with the current culture, not aux. Example:
                ' price "200" and PORCENTAJE 12,5 give 200 + 200 * 12,5 / 100 = 225, rounded to
                ' five decimals.
                PrecioVentaSQL = Math.Round(CDec(PrecioVenta) + (CDec(PrecioVenta) * CDec(porcentaje1) / 100), 5)
                ' Keeps the culture-formatted value before the dot conversion, because the
                ' second-level dependents compound from it.
                PrecioVentaauxiliar = PrecioVentaSQL
                ' The Decimal becomes text in the current culture; with a comma decimal separator,
                ' "247,5" becomes "247.5", which SQL reads as a number. The same conversion is
                ' applied to the percentage.
                PrecioVentaSQL = PrecioVentaSQL.Replace(".", "")
                PrecioVentaSQL = PrecioVentaSQL.Replace(",", ".")
                porcentaje1 = porcentaje1.Replace(".", "")
                porcentaje1 = porcentaje1.Replace(",", ".")
                ' A missing row and a row priced zero both give aux2 = 0, and ExisteFilaPrecio
                ' tells them apart; any existing row is updated rather than inserted a second
                ' time.
                If aux2 > 0 OrElse ExisteFilaPrecio(dtCodLista.Rows(i)("CODLISTA"), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa) Then
                    ' The dependent row is pointed at CodLista as its base, gets ESTADO 0 whatever
                    ' estado the caller passed, and takes its PORCENTAJE and REDONDEO from
                    ' TIPOLISTA; values are written as literals.
                    sql += "UPDATE PRECIO SET PRECIOVENTA = " & PrecioVentaSQL & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  CODLISTABASE = " & CodLista & ", PORCENTAJE = " & porcentaje1 & ",  REDONDEO = " & dtCodLista.Rows(i)("REDONDEO") & " " & " WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtCodLista.Rows(i)("CODLISTA") & " " & " AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                Else

                    ' Creates the dependent row with the same computed values, the caller's user
                    ' code and the current server date.
                    sql += "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,  CODUSUARIO, FECGRA,ESTADO) " _
                    & vbCrLf & " VALUES(" & CodProducto & ", " & Codigo_Sucursal & " ," & dtCodLista.Rows(i)("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & PrecioVentaSQL & ",  " & CodPrioridad & ", " & CodLista & ", " & porcentaje1 & ", " & " " & dtCodLista.Rows(i)("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" _
                     & vbCrLf
                End If
                ' Second level: lists based on this dependent. Lists below that are not visited,
                ' so at most two levels under CodLista are written.
                dtCodlistaDependientes = RetornaCodListaDependientes(dtCodLista.Rows(i)("CODLISTA"), Codigo_Empresa)
                If dtCodlistaDependientes.Rows.Count > 0 Then
                    ' Second-level prices compound on the first level's rounded price: 225 with a
                    ' dependent at 10 gives 225 + 22,5 = 247,5.
                    Dim PrecioVentaUsadoaux = PrecioVentaauxiliar
                    For g = 0 To dtCodlistaDependientes.Rows.Count - 1
                        aux2 = 0
                        PrecioVentaSQL = ""
                        porcentaje1 = ""
                        aux2 = VerificaExistencia(dtCodlistaDependientes.Rows(g)("CODLISTA"), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                        porcentaje1 = dtCodlistaDependientes.Rows(g)("PORCENTAJE")
                        PrecioVentaSQL = Math.Round(CDec(PrecioVentaUsadoaux) + (CDec(PrecioVentaUsadoaux) * CDec(porcentaje1) / 100), 5)
                        PrecioVentaSQL = PrecioVentaSQL.Replace(".", "")
                        PrecioVentaSQL = PrecioVentaSQL.Replace(",", ".")
                        porcentaje1 = porcentaje1.Replace(".", "")
                        porcentaje1 = porcentaje1.Replace(",", ".")
                        ' At this level only a positive stored price selects the UPDATE, and the
                        ' CODLISTABASE written is the first-level list rather than CodLista.
                        If aux2 > 0 Then
                            sql += "UPDATE PRECIO SET PRECIOVENTA = " & PrecioVentaSQL & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  CODLISTABASE = " & dtCodLista.Rows(i)("CODLISTA") & ", PORCENTAJE = " & porcentaje1 & ", " & " REDONDEO = " & dtCodlistaDependientes.Rows(g)("REDONDEO") & " " & " WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtCodlistaDependientes.Rows(g)("CODLISTA") & " " & " AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                        Else
                            sql += "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,  CODUSUARIO, FECGRA,ESTADO) " _
                                & vbCrLf & " VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtCodlistaDependientes.Rows(g)("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & PrecioVentaSQL & ",  " & CodPrioridad & ", " & dtCodLista.Rows(i)("CODLISTA") & ", " & porcentaje1 & ", " & " " & dtCodlistaDependientes.Rows(g)("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" _
                                 & vbCrLf
                        End If
                    Next
                End If

            Next
            ' The main INSERT and every dependent statement run in a single call inside myTrans; a
            ' SqlException from it goes to Catch, where the rollback undoes the whole batch.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit runs after the batch but before Commit, so an exception from it also rolls
            ' back the prices; Insertar passes the flags 1, 0, 0.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & aux & " Actualiza todas las Listas Bases que correpondan", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Shows the full exception text to the user before rolling back.
            MsgBox(ex.ToString)
            ' Whether or not the rollback succeeds, the caller gets False.
            Try
                myTrans.Rollback("InsertarPrecio")
            Catch exRb As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every path, including after Return True, so sqlc is closed once the method
            ' ends.
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Deletes the one price row that matches all of the given keys; rows of dependent lists are
    ''' left unchanged, and errors are not shown, only reported as False.
    ''' </summary>
    Public Function Eliminar(ByVal CodProducto As Long, ByVal codlista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Priority is part of the match, so a row stored with a different CODPRIORIDAD is not
            ' deleted.
            sql = "DELETE FROM PRECIO WHERE CODSUCURSAL = " & Codigo_Sucursal & " AND CODPRODUCTO=" & CodProducto & " AND CODLISTA = " & codlista & " AND CODPRIORIDAD = " & CodPrioridad & " AND CODMONEDA = " & CodMoneda & " AND CODEMPRESA=" & Codigo_Empresa & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit uses the flags 0, 0, 1 and records the price text exactly as the caller
            ' passed it.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlista, Codigo_Empresa) & " Precio: " & PrecioVenta, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPrecios")
            Catch exRb As SqlClient.SqlException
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
    ''' Removes every PRECIO row of the product in that company, across all branches, lists,
    ''' currencies and client types, in one statement and one transaction.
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
            ' The audit message names no list because every list of the product is affected.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Todas las listas que tiene el producto", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch exRb As SqlClient.SqlException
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
    ''' Updates the main row's price, ESTADO, priority and rounding, then passes the new price on to
    ''' dependent lists in the same batch and transaction, as Insertar does.
    ''' </summary>
    Public Function Modificar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal codlistabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer) As Boolean
        Dim aux As String = PrecioVenta
        aux = aux.Replace(".", "")
        aux = aux.Replace(",", ".")
        ' The rounding value goes in as a text parameter, so it gets the same separator conversion
        ' as the price.
        redondeo = redondeo.Replace(".", "")
        redondeo = redondeo.Replace(",", ".")

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' If no row matches these keys, the UPDATE changes nothing and the method still goes
            ' on to the dependents, so it can return True without creating the main row.
            sql = "UPDATE PRECIO SET PRECIOVENTA = @PRECIOVENTA, ESTADO=" & estado & " " & _
            ",codprioridad = " & CodPrioridad & ", CODTIPOCLIENTE = 1 , REDONDEO = @REDONDEO " & _
            "WHERE codempresa = " & Codigo_Empresa & " and codsucursal =  " & Codigo_Sucursal & "and codproducto = " & CodProducto & " and codlista = " & CodLista & " " & _
            " and codmoneda = " & CodMoneda & " " & _
            " "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", aux)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)

            Dim aux2 As Decimal = 0
            Dim redondeo1 As String = ""
            Dim porcentaje1 As String = ""
            Dim PrecioVentaSQL As String = ""
            Dim PrecioVentaauxiliar As String = ""
            Dim dtCodLista As New DataTable
            Dim dtCodlistaDependientes As New DataTable
            dtCodLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            For i = 0 To dtCodLista.Rows.Count - 1
                aux2 = VerificaExistencia(dtCodLista.Rows(i)("CODLISTA"), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                ' REDONDEO is read as text and converted like the percentage before being written
                ' as a literal.
                redondeo1 = dtCodLista.Rows(i)("REDONDEO")
                porcentaje1 = dtCodLista.Rows(i)("PORCENTAJE")
                PrecioVentaSQL = Math.Round(CDec(PrecioVenta) + (CDec(PrecioVenta) * CDec(porcentaje1) / 100), 5)
                PrecioVentaauxiliar = PrecioVentaSQL
                PrecioVentaSQL = PrecioVentaSQL.Replace(".", "")
                PrecioVentaSQL = PrecioVentaSQL.Replace(",", ".")
                porcentaje1 = porcentaje1.Replace(".", "")
                porcentaje1 = porcentaje1.Replace(",", ".")
                redondeo1 = redondeo1.Replace(".", "")
                redondeo1 = redondeo1.Replace(",", ".")
                ' Only a positive stored price selects the UPDATE here; a missing row or one
                ' priced zero gets an INSERT.
                If aux2 > 0 Then
                    sql += "UPDATE PRECIO SET PRECIOVENTA = " & PrecioVentaSQL & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  CODLISTABASE = " & CodLista & ", PORCENTAJE = " & porcentaje1 & ",  REDONDEO = " & redondeo1 & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtCodLista.Rows(i)("CODLISTA") & " " & " AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                Else
                    sql += "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,  CODUSUARIO, FECGRA,ESTADO) " _
                    & vbCrLf & " VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtCodLista.Rows(i)("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & PrecioVentaSQL & ",  " & CodPrioridad & ", " & CodLista & ", " & porcentaje1 & ", " & " " & redondeo1 & ", " & Codigo_Usuario & ", GETDATE(), 0 )" _
                     & vbCrLf
                End If
                ' Same second level as in Insertar, compounding from PrecioVentaauxiliar.
                dtCodlistaDependientes = RetornaCodListaDependientes(dtCodLista.Rows(i)("CODLISTA"), Codigo_Empresa)
                If dtCodlistaDependientes.Rows.Count > 0 Then
                    Dim PrecioVentaUsadoaux = PrecioVentaauxiliar
                    For g = 0 To dtCodlistaDependientes.Rows.Count - 1
                        aux2 = 0
                        PrecioVentaSQL = ""
                        porcentaje1 = ""
                        redondeo1 = ""
                        redondeo1 = dtCodlistaDependientes.Rows(g)("REDONDEO")
                        aux2 = VerificaExistencia(dtCodlistaDependientes.Rows(g)("CODLISTA"), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                        porcentaje1 = dtCodlistaDependientes.Rows(g)("PORCENTAJE")
                        PrecioVentaSQL = Math.Round(CDec(PrecioVentaUsadoaux) + (CDec(PrecioVentaUsadoaux) * CDec(porcentaje1) / 100), 5)

                        PrecioVentaSQL = PrecioVentaSQL.Replace(".", "")
                        PrecioVentaSQL = PrecioVentaSQL.Replace(",", ".")
                        porcentaje1 = porcentaje1.Replace(".", "")
                        porcentaje1 = porcentaje1.Replace(",", ".")
                        redondeo1 = redondeo1.Replace(".", "")
                        redondeo1 = redondeo1.Replace(",", ".")
                        If aux2 > 0 Then
                            sql += "UPDATE PRECIO SET PRECIOVENTA = " & PrecioVentaSQL & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  CODLISTABASE = " & dtCodLista.Rows(i)("CODLISTA") & ", PORCENTAJE = " & porcentaje1 & ", " & " REDONDEO = " & redondeo1 & " " & " WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtCodlistaDependientes.Rows(g)("CODLISTA") & " " & " AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                        Else
                            sql += "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,  CODUSUARIO, FECGRA,ESTADO) " _
                                & vbCrLf & " VALUES(" & CodProducto & ", " & Codigo_Sucursal & " ," & dtCodlistaDependientes.Rows(g)("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & PrecioVentaSQL & ",  " & CodPrioridad & ", " & dtCodLista.Rows(i)("CODLISTA") & ", " & porcentaje1 & ", " & " " & redondeo1 & ", " & Codigo_Usuario & ", GETDATE(), 0 )" _
                                 & vbCrLf
                        End If
                    Next
                End If
            Next

            ' The UPDATE of the main row and all dependent statements execute as one batch.
            cmd.CommandText = sql

            cmd.ExecuteNonQuery()
            ' The audit uses the flags 0, 1, 0 before Commit, so an exception in it rolls back the
            ' whole change.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & aux & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch exRb As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    '------CARGAR COMBOS--------
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        ' The shared table is emptied before refilling; because errors are swallowed, a failure
        ' returns it empty or partly filled.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Lists only products with PRODUCTOACTIVO = 1 for the given company.
        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & Codigo_Empresa & " AND PRODUCTOACTIVO = 1"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' ULTIMOCOSTO is the last cost times the IVA coefficient rounded to whole units, for
        ' example 1000 times 1,1 giving 1100; ULTIMOCOSTOMASALTO is the highest rounded gross cost
        ' in COMPRASDETALLE, or 0 if there is none. The INNER JOIN drops a product whose CODIVA
        ' has no IVA row.
        sql = "SELECT P.CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, " & _
                "RTRIM(DESPRODUCTO) AS DESPRODUCTO, ISNULL(ROUND(ULTIMOCOSTO * I.COHEFICIENTE,0),0) AS ULTIMOCOSTO, " & _
                "ISNULL((SELECT MAX(ROUND(COSTOBRUTO,0)) FROM COMPRASDETALLE CD WHERE CD.CODPRODUCTO = P.CODPRODUCTO),0) AS ULTIMOCOSTOMASALTO " & _
                "FROM  PRODUCTOS P  INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
                "WHERE (P.CODPRODUCTO = " & codigo_de_busqueda & " And P.CODEMPRESA = " & empcodigo & " )"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function


    ''' <summary>
    ''' Reports whether the product has any PRECIO row in the company; the product code is matched
    ''' as a parameter.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE returns the text 'True' or 'False', which is compared as a string below.
        sql = "select case when " & _
                "(SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CODPRODUCTO) <= 0  then 'False' " & _
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CODPRODUCTO) > 0  then 'True' " & _
                "end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' A Nothing code is sent as an empty string.
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' If reading fails, the empty Catch swallows the error and the function ends
                ' without a Return, which yields False.
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch
            Finally
                ' The reader is closed before its connection, since sqlc cannot be reused while a
                ' reader is open on it.
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally
            ' Closes sqlc only when the inner Finally was not reached, for example when
            ' ExecuteReader threw; that exception then reaches the caller.
            If sqlc.State <> ConnectionState.Closed Then ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Same check as ExistePrecio, narrowed to one branch, list and currency, with the same False
    ''' result when the read fails.
    ''' </summary>
    Public Function ExisteDetallePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal Codigo_Moneda As Long, ByVal CodTipoListaBase As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case " & vbCrLf & _
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & "  and codlista = " & CodLista & " and codmoneda = " & Codigo_Moneda & ") <= 0  then 'False' " & vbCrLf & _
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & " and codlista = " & CodLista & "  and codmoneda = " & Codigo_Moneda & ") > 0  then 'True' " & vbCrLf & _
                "end as Existe " & vbCrLf

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, ""))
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
                ser.Cerrar(sqlc)
            End Try
        Finally
            If sqlc.State <> ConnectionState.Closed Then ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Returns every price row of the product in the company with the descriptions of list, branch,
    ''' currency, priority, base list and client type, in the shared dt table.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable

        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' PRECIOVENTABRUTO always comes back as the constant 0.00000, with COHEFICIENTE and
        ' DECIMALES returned beside it; the INNER JOIN on SUCURSAL drops price rows without a
        ' branch, while every other join keeps the row.
        sql = "SELECT PR.CODLISTA, RTRIM(TC.NUMLISTA) AS NUMLISTA, " & vbCrLf & _
        "RTRIM(TC.DESLISTA) AS DESLISTA, " & vbCrLf & _
        "PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf & _
        "PR.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA,  RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
        "PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD,RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & vbCrLf & _
        "PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
        "PR.CODUSUARIO, PR.CODEMPRESA, " & vbCrLf & _
        "PR.PRECIOVENTA AS PRECIOVENTANETO, " & vbCrLf & _
        "0.00000 AS PRECIOVENTABRUTO, " & vbCrLf & _
        "I.COHEFICIENTE AS COHEFICIENTE, " & vbCrLf & _
        "PR.FECGRA, M.DECIMALES,RTRIM(LB.NUMLISTA) AS NUMLISTA1,ISNULL(RTRIM(LB.DESLISTA),'') AS DESLISTA1,PR.PORCENTAJE, ISNULL(PR.REDONDEO,0) AS REDONDEO, " & vbCrLf & _
        "TP.NUMTIPOCLIENTE, TP.DESTIPOCLIENTE " & vbCrLf & _
        "FROM PRECIO PR INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
        "LEFT OUTER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf & _
        "LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & vbCrLf & _
        "LEFT OUTER JOIN PRECIOPRIORIDAD PP ON PR.CODPRIORIDAD = PP.CODPRIORIDAD " & vbCrLf & _
        "LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf & _
        "LEFT OUTER JOIN IVA I ON PO.CODIVA = I.CODIVA " & vbCrLf & _
        "LEFT OUTER JOIN TIPOLISTA LB ON PR.CODLISTABASE = LB.CODLISTA " & vbCrLf & _
        "LEFT OUTER JOIN TIPOCLIENTE TP ON TP.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " & vbCrLf & _
        "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & vbCrLf

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            ' After showing the error, whatever rows were filled are still returned.
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt

    End Function

    ''' <summary>
    ''' Returns the lists whose TIPOLISTA base is codlista, with null codes, percentages, currencies
    ''' and rounding as 0; it uses sqlc1 so it can run while sqlc holds a transaction.
    ''' </summary>
    Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        Dim dt1 As New DataTable
        sql1 = ""
        ' The query text is kept in sql1, so the batch being built in sql is left as it is.
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE, ISNULL(TL.CODMONEDA,0) AS CODMONEDA, ISNULL(TL.REDONDEO,0) AS REDONDEO " & _
                " FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo & " AND TL.CODLISTABASE = " & codlista & " "
        Try
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlClient.SqlDataAdapter(cmd1)
            da.Fill(dt1)
        Catch ex As Exception
            ' On error the message is shown and an empty or partial table is returned, so the
            ' caller simply writes fewer dependents.
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc1)
        End Try
        Return dt1

    End Function
    ''' <summary>
    ''' Returns the PRECIOVENTA of the first matching row as text, or 0 when there is no row, the
    ''' price is null or the query fails; callers convert the result to Decimal.
    ''' </summary>
    Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String
        Dim dt2 As New DataTable
        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " & _
                " FROM PRECIO WHERE CODEMPRESA = " & codempresa & " AND CODMONEDA = " & codmoneda & " AND CODLISTA = " & codlista & " " & _
                " AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal & " "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dt2)
            Try
                If dt2.Rows.Count = 0 Then
                    Return 0
                End If
                ' The Object value becomes the String return value using the current culture, for
                ' example "225,5".
                Return dt2.Rows(0)("PRECIOVENTA")
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return 0
            End Try

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try
        ' Reached only after the outer Catch, so a failed query also gives 0.
        Return 0
    End Function

    ''' <summary>
    ''' Counts matching price rows using parameters on sqlc2; it has no Catch, so its errors go to
    ''' the caller's Catch and cause the rollback.
    ''' </summary>
    Private Function ExisteFilaPrecio(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As Boolean
        Dim dt2 As New DataTable
        sql2 = "SELECT COUNT(*) AS CANTIDAD FROM PRECIO WHERE CODEMPRESA = @CODEMPRESA AND CODMONEDA = @CODMONEDA AND CODLISTA = @CODLISTA " & _
                " AND CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            cmd2.Parameters.Clear()
            cmd2.Parameters.AddWithValue("@CODEMPRESA", codempresa)
            cmd2.Parameters.AddWithValue("@CODMONEDA", codmoneda)
            cmd2.Parameters.AddWithValue("@CODLISTA", codlista)
            cmd2.Parameters.AddWithValue("@CODPRODUCTO", codproducto)
            cmd2.Parameters.AddWithValue("@CODSUCURSAL", codsucursal)
            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dt2)
            ' Clears the parameters so that cmd2 is left without any when VerificaExistencia
            ' reuses it for its query.
            cmd2.Parameters.Clear()
            ' One or more rows means the row exists, even when its price is zero.
            Return CInt(dt2.Rows(0)("CANTIDAD")) > 0
        Finally
            ser.Cerrar(sqlc2)
        End Try
    End Function

    'se agrega el campo CODTIPOCLIENTE
    Public Function ExisteDetallePrecioCONCODTIPOLISTAGAS(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal Codigo_Moneda As Long, ByVal CodTipoListaBase As Long, ByVal CODTIPOCLIENTE As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case " & vbCrLf & _
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & "  and codlista = " & CodLista & " and codmoneda = " & Codigo_Moneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & "  ) <= 0  then 'False' " & vbCrLf & _
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & " and codlista = " & CodLista & "  and codmoneda = " & Codigo_Moneda & "  AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " ) > 0  then 'True' " & vbCrLf & _
                "end as Existe " & vbCrLf

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, ""))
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
                ser.Cerrar(sqlc)
            End Try
        Finally
            If sqlc.State <> ConnectionState.Closed Then ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one price row with the given client type; sql holds only that INSERT, so it is the
    ''' only price statement executed, and the audit runs in the same transaction.
    ''' </summary>
    Public Function InsertarCOPIA(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal CodListabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer, ByVal TIPOCLIENTE As Integer) As Boolean

        Dim aux As String = PrecioVenta
        aux = aux.Replace(".", "")
        aux = aux.Replace(",", ".")

        If CodListabase = "0" Then
            CodListabase = "NULL"
        End If

        If porcentaje = "0" Then
            porcentaje = "0"
        End If

        If redondeo = "0" Then
            redondeo = "0"
        End If
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Unlike Insertar, CODTIPOCLIENTE comes from TIPOCLIENTE instead of the constant 1.
            sql = " INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, " & _
               "CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,CODUSUARIO, FECGRA,ESTADO) " & _
               vbCrLf & " VALUES (" & CodProducto & ", " & Codigo_Sucursal & " , " & CodLista & "," & TIPOCLIENTE & ", " & _
    " " & CodMoneda & ", " & Codigo_Empresa & ", @PRECIOVENTA, " & CodPrioridad & ", @CODLISTABASE,@PORCENTAJE,@REDONDEO," & Codigo_Usuario & ", GETDATE ()," & estado & ") " & vbCrLf
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", aux)
            cmd.Parameters.AddWithValue("@CODLISTABASE", If(CodListabase = "NULL", DBNull.Value, CObj(CodListabase)))
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)

            'Me fijo si tiene listas dependientes
            Dim aux2 As Decimal = 0
            'CODLISTA, PORCENTAJE, CODMONEDA, REDONDEO
            Dim porcentaje1 As String = ""
            Dim PrecioVentaSQL As String = ""
            Dim PrecioVentaauxiliar As String = ""
            Dim PrecioVentaauxiliarListaDependientes As String = ""
            Dim dtCodLista As New DataTable
            Dim dtCodlistaDependientes As New DataTable
            dtCodLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            ' The command is run only after RetornaCodListaDependientes returns, so an error
            ' raised inside that call shows a message without affecting the insert.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & aux & " Actualiza todas las Listas Bases que correpondan", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarPrecio")
            Catch exRb As SqlClient.SqlException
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
    ''' Like Modificar, but every statement is keyed by CODTIPOCLIENTE, and the main row also gets a
    ''' new FECGRA and PORCENTAJE.
    ''' </summary>
    Public Function ModificarCOPIA(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal codlistabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer, ByVal CODTIPOCLIENTE As Long) As Boolean
        Dim aux As String = PrecioVenta
        aux = aux.Replace(".", "")
        aux = aux.Replace(",", ".")
        redondeo = redondeo.Replace(".", "")
        redondeo = redondeo.Replace(",", ".")

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' CODTIPOCLIENTE is both set and matched, so only the row of that client type changes.
            sql = "UPDATE PRECIO SET FECGRA = GETDATE(), PRECIOVENTA = @PRECIOVENTA, ESTADO=" & estado & " " & _
            ",codprioridad = " & CodPrioridad & ", CODTIPOCLIENTE = " & CODTIPOCLIENTE & " , REDONDEO = @REDONDEO, PORCENTAJE = @PORCENTAJE " & _
            "WHERE codempresa = " & Codigo_Empresa & " and codsucursal =  " & Codigo_Sucursal & "and codproducto = " & CodProducto & " and codlista = " & CodLista & " " & _
            " and codmoneda = " & CodMoneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", aux)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)


            Dim aux2 As Decimal = 0
            Dim redondeo1 As String = ""
            Dim porcentaje1 As String = ""
            Dim PrecioVentaSQL As String = ""
            Dim PrecioVentaauxiliar As String = ""
            Dim dtCodLista As New DataTable
            Dim dtCodlistaDependientes As New DataTable
            dtCodLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            For i = 0 To dtCodLista.Rows.Count - 1
                ' The lookup includes the client type, so a row of another client type does not
                ' count as existing and leads to an INSERT.
                aux2 = CDec(VerificaExistenciaUPDATE(dtCodLista.Rows(i)("CODLISTA"), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa, CODTIPOCLIENTE))
                redondeo1 = dtCodLista.Rows(i)("REDONDEO")
                porcentaje1 = dtCodLista.Rows(i)("PORCENTAJE")
                PrecioVentaSQL = Math.Round(CDec(PrecioVenta) + (CDec(PrecioVenta) * CDec(porcentaje1) / 100), 5)
                PrecioVentaauxiliar = PrecioVentaSQL
                PrecioVentaSQL = PrecioVentaSQL.Replace(".", "")
                PrecioVentaSQL = PrecioVentaSQL.Replace(",", ".")
                porcentaje1 = porcentaje1.Replace(".", "")
                porcentaje1 = porcentaje1.Replace(",", ".")
                redondeo1 = redondeo1.Replace(".", "")
                redondeo1 = redondeo1.Replace(",", ".")
                If aux2 > 0 Then
                    ' Dependent rows keep the caller's client type both in SET and in WHERE.
                    sql += "UPDATE PRECIO SET PRECIOVENTA = " & PrecioVentaSQL & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = " & CODTIPOCLIENTE & ",  CODLISTABASE = " & CodLista & ", PORCENTAJE = " & porcentaje1 & ",  REDONDEO = " & redondeo1 & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtCodLista.Rows(i)("CODLISTA") & " " & " AND CODMONEDA = " & CodMoneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " " & vbCrLf
                Else
                    sql += "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,  CODUSUARIO, FECGRA,ESTADO) " _
                    & vbCrLf & " VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtCodLista.Rows(i)("CODLISTA") & ", " & CODTIPOCLIENTE & " , " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & PrecioVentaSQL & ",  " & CodPrioridad & ", " & CodLista & ", " & porcentaje1 & ", " & " " & redondeo1 & ", " & Codigo_Usuario & ", GETDATE(), 0 )" _
                     & vbCrLf
                End If
                dtCodlistaDependientes = RetornaCodListaDependientes(dtCodLista.Rows(i)("CODLISTA"), Codigo_Empresa)
                If dtCodlistaDependientes.Rows.Count > 0 Then
                    Dim PrecioVentaUsadoaux = PrecioVentaauxiliar
                    For g = 0 To dtCodlistaDependientes.Rows.Count - 1
                        aux2 = 0
                        PrecioVentaSQL = ""
                        porcentaje1 = ""
                        redondeo1 = ""
                        redondeo1 = dtCodlistaDependientes.Rows(g)("REDONDEO")
                        ' Second-level lookups also filter by client type; the price compounds
                        ' from the first-level value as in Modificar.
                        aux2 = VerificaExistenciaUPDATE(dtCodlistaDependientes.Rows(g)("CODLISTA"), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa, CODTIPOCLIENTE)
                        porcentaje1 = dtCodlistaDependientes.Rows(g)("PORCENTAJE")
                        PrecioVentaSQL = Math.Round(CDec(PrecioVentaUsadoaux) + (CDec(PrecioVentaUsadoaux) * CDec(porcentaje1) / 100), 5)

                        PrecioVentaSQL = PrecioVentaSQL.Replace(".", "")
                        PrecioVentaSQL = PrecioVentaSQL.Replace(",", ".")
                        porcentaje1 = porcentaje1.Replace(".", "")
                        porcentaje1 = porcentaje1.Replace(",", ".")
                        redondeo1 = redondeo1.Replace(".", "")
                        redondeo1 = redondeo1.Replace(",", ".")
                        If aux2 > 0 Then
                            sql += "UPDATE PRECIO SET PRECIOVENTA = " & PrecioVentaSQL & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = " & CODTIPOCLIENTE & ",  CODLISTABASE = " & dtCodLista.Rows(i)("CODLISTA") & ", PORCENTAJE = " & porcentaje1 & ", " & " REDONDEO = " & redondeo1 & " " & " WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtCodlistaDependientes.Rows(g)("CODLISTA") & " " & " AND CODMONEDA = " & CodMoneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " " & vbCrLf
                        Else
                            sql += "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,  CODUSUARIO, FECGRA,ESTADO) " _
                                & vbCrLf & " VALUES(" & CodProducto & ", " & Codigo_Sucursal & " ," & dtCodlistaDependientes.Rows(g)("CODLISTA") & ", " & CODTIPOCLIENTE & ", " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & PrecioVentaSQL & ",  " & CodPrioridad & ", " & dtCodLista.Rows(i)("CODLISTA") & ", " & porcentaje1 & ", " & " " & redondeo1 & ", " & Codigo_Usuario & ", GETDATE(), 0 )" _
                                 & vbCrLf
                        End If
                    Next
                End If
            Next

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & aux & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch exRb As SqlClient.SqlException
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
    ''' Same as VerificaExistencia with CODTIPOCLIENTE added to the filter; it returns 0 as text
    ''' when there is no row, the price is null or the query fails.
    ''' </summary>
    Function VerificaExistenciaUPDATE(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long, ByVal CODTIPOCLIENTE As Long) As String
        Dim dt2 As New DataTable
        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " & _
                " FROM PRECIO WHERE CODEMPRESA = " & codempresa & " AND CODMONEDA = " & codmoneda & " AND CODLISTA = " & codlista & " " & _
                " AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal & "  AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dt2)
            Try
                If dt2.Rows.Count = 0 Then
                    Return 0
                End If
                Return dt2.Rows(0)("PRECIOVENTA")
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
