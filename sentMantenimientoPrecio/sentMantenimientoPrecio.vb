' Maintains rows of the PRECIO table for a product: it inserts, updates and deletes prices, and it
' reads prices, product data and existence flags for callers. Insertar, Modificar and their COPIA
' variants write the price of one list and then derive the prices of lists whose
' TIPOLISTA.CODLISTABASE points at it. They also derive the prices of the lists based on those,
' two levels down. All statements are appended to one SQL text and run in a single ExecuteNonQuery
' inside a transaction on sqlc. Lookups made while building that text go through sqlc1 (dependent
' lists) and sqlc2 (existing rows), so they never touch the transaction's connection. Writers
' close sqlc in Finally after commit or rollback, and readers refill shared DataTable fields.
Imports BD
Imports System.Data.SqlClient

''' <summary>
''' One instance keeps its connections, commands, transaction and result tables in fields, so calls
''' on the same instance must not overlap; each public method sets what it needs before using them.
''' </summary>
Public Class sentMantenimientoPrecio
    'Creacion de los objetos 
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives an audit entry after each write, before the commit, together with cmd, which still
    ''' carries myTrans.
    ''' </summary>
    Private Auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every method passes its connection to ser.Abrir before use and to ser.Cerrar in a Finally;
    ''' BeginTransaction on sqlc needs the connection open, so Abrir must come first.
    ''' </summary>
    Private ser As New BD.ABD
    'Dependencia de ConexBD
    Private sqlc, sqlc1, sqlc2 As New SqlClient.SqlConnection
    ''' <summary>
    ''' Main command on sqlc; the writers bind it to myTrans, and the readers reuse it with the same
    ''' connection.
    ''' </summary>
    Private cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Bound only to sqlc1 by RetornaCodListaDependientes.
    ''' </summary>
    Private cmd1 As New SqlClient.SqlCommand
    ''' <summary>
    ''' Bound only to sqlc2 by VerificaExistencia, VerificaExistenciaUPDATE and ExisteFilaPrecio.
    ''' </summary>
    Private cmd2 As New SqlClient.SqlCommand
    ''' <summary>
    ''' Replaced by every writer call; the Catch blocks roll back whatever transaction the current
    ''' call started.
    ''' </summary>
    Dim myTrans As SqlClient.SqlTransaction
    'Creación de las variables
    Private sql As String
    ''' <summary>
    ''' Kept apart from sql so that fetching dependent lists in the middle of a batch does not
    ''' overwrite the batch text.
    ''' </summary>
    Private sql1 As String
    ''' <summary>
    ''' Shared by the existence checks; it is rewritten on each check.
    ''' </summary>
    Private sql2 As String
    ''' <summary>
    ''' Filled by DsRecorrerCodigo; the same instance is cleared and refilled on each call, so a
    ''' table returned earlier changes with the next call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Same reuse as dtCodigo, for DsRecorrerDescripcion.
    ''' </summary>
    Private dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Reader used by the Existe methods; it is closed in their inner Finally before the connection
    ''' is closed.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Not used by the code shown here.
    ''' </summary>
    Private ds As DataSet
    ''' <summary>
    ''' Result table of CargarPrecio, cleared and refilled on each call.
    ''' </summary>
    Private dt As New DataTable("RESULTADO")


    ''' <summary>
    ''' Writes the price of list CodLista and propagates it to dependent lists. The base row is
    ''' always inserted. Each list based on CodLista, and each list based on one of those, gets an
    ''' UPDATE when a row already exists for its list, currency, branch, product and company, or an
    ''' INSERT otherwise. Those rows get ESTADO 0 and CODTIPOCLIENTE 1. Returns True after commit;
    ''' returns False after a rollback attempt.
    ''' </summary>
    Public Function Insertar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long,
                             ByVal PrecioVenta As String, ByVal CodListabase As String, ByVal porcentaje As String, ByVal redondeo As String,
                             ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer) As Boolean

        ' prec is the price in SQL point notation: '.' is taken as the thousands separator and ','
        ' as the decimal one, so "1.234,5" becomes "1234.5".
        Dim prec As String
        prec = PrecioVenta
        prec = prec.Replace(".", "")
        prec = prec.Replace(",", ".")

        ' "0" means no base list: it is turned into the marker "NULL", which the parameter step
        ' below sends as DBNull.
        If CodListabase = "0" Then
            CodListabase = "NULL"
        End If

        If porcentaje = "0" Then
            porcentaje = "0"
        End If

        If redondeo = "0" Then
            redondeo = "0"
        End If


        ' Opening and BeginTransaction run before the Try, so an exception here reaches the caller
        ' directly, and the Finally that calls Cerrar does not run.
        ser.Abrir(sqlc)
        ' The name given here is the one passed to Rollback in the Catch.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The base row starts the batch. The key codes are concatenated as numbers, and
            ' CODTIPOCLIENTE is fixed to 1. The price and list fields travel as parameters that
            ' stay attached to cmd for the whole batch.
            sql = " INSERT INTO PRECIO" &
                  "(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
                  " VALUES (" & CodProducto & ", " & Codigo_Sucursal & " , " & CodLista & ",1,  " & CodMoneda & ", " & Codigo_Empresa & ", @PRECIOVENTA, " & CodPrioridad & ", @CODLISTABASE, @PORCENTAJE, @REDONDEO," & Codigo_Usuario & ", GETDATE ()," & estado & ") " & vbCrLf
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", prec)
            ' AddWithValue sends a non-"NULL" base list as text, which the server converts to the
            ' column type.
            cmd.Parameters.AddWithValue("@CODLISTABASE", If(CodListabase = "NULL", CObj(DBNull.Value), CObj(CodListabase)))
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)

            ' cant holds VerificaExistencia's string result after an implicit conversion to
            ' Decimal.
            Dim cant As Decimal
            cant = 0
            Dim nvoprecio As String = ""
            Dim nvoporcentaje As String = ""
            ' bandera keeps the first-level price as culture-formatted text, before the separator
            ' swap, so the inner loop can parse it again with CDec.
            Dim bandera = ""

            Dim dtLista As DataTable = New DataTable
            Dim dtBase As DataTable = New DataTable
            ' First level: every TIPOLISTA row whose CODLISTABASE is CodLista. An empty table,
            ' including one returned after a query error, skips propagation and leaves only the
            ' base INSERT.
            dtLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            For i = 0 To dtLista.Rows.Count - 1
                ' VerificaExistencia returns the stored price as text, or "0" when no row
                ' exists, and the text is converted to Decimal here. A row stored with price 0
                ' also gives 0, so ExisteFilaPrecio decides whether it gets an UPDATE.
                cant = VerificaExistencia(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                ' The list's own PORCENTAJE, taken from TIPOLISTA rather than from the porcentaje
                ' argument.
                nvoporcentaje = dtLista.Rows(i).Item("PORCENTAJE")
                ' The dependent price is the raw PrecioVenta raised by the list percentage and
                ' rounded to 5 decimals. For example, PrecioVenta "200" with PORCENTAJE 10 gives
                ' 200 + 200*10/100 = 220. A negative percentage lowers the price.
                nvoprecio = Math.Round(CDec(PrecioVenta) + (CDec(PrecioVenta) * CDec(nvoporcentaje)) / 100, 5)
                bandera = nvoprecio
                ' Same separator swap as prec, so the number can be written as a SQL literal.
                nvoprecio = nvoprecio.Replace(".", "")
                nvoprecio = nvoprecio.Replace(",", ".")
                nvoporcentaje = nvoporcentaje.Replace(".", "")
                nvoporcentaje = nvoporcentaje.Replace(",", ".")
                ' OrElse skips the row count when a non-zero price was already found. Both checks
                ' read the table as it stood before this batch: nothing in sql has run yet, and
                ' they use sqlc2 outside myTrans.
                If cant > 0 OrElse ExisteFilaPrecio(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa) Then

                    ' The dependent row is repointed to CodLista as its base. It takes the list's
                    ' percentage and REDONDEO, and its ESTADO is reset to 0 whatever estado was
                    ' passed.
                    sql = sql &
"UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  " &
"CODLISTABASE = " & CodLista & ", PORCENTAJE = " & nvoporcentaje & ",  " &
"REDONDEO = " & dtLista.Rows(i).Item("REDONDEO") & " " &
" WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtLista.Rows(i).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                Else
                    ' New dependent row with CODTIPOCLIENTE 1 and ESTADO 0, using the same values
                    ' as the UPDATE branch.
                    sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & ", " & Codigo_Sucursal & " ," & dtLista.Rows(i).Item("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & CodLista & ", " & nvoporcentaje & ", " & " " & dtLista.Rows(i).Item("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf

                End If

                ' Second level: lists whose base is this first-level list. Lists further down are
                ' not visited by this method.
                dtBase = RetornaCodListaDependientes(CLng(dtLista.Rows(i).Item("CODLISTA")), Codigo_Empresa)


                If dtBase.Rows.Count > 0 Then
                    ' Second-level prices build on the first-level price, not on PrecioVenta.
                    ' Continuing the example, 220 with PORCENTAJE 5 gives 220 + 220*5/100 = 231.
                    Dim nvoprecio_ As String = bandera

                    ' The variables are reset at the top of each pass, so values from the previous
                    ' dependent never carry over.
                    For y = 0 To dtBase.Rows.Count - 1
                        cant = 0
                        nvoprecio = ""
                        nvoporcentaje = ""

                        cant = VerificaExistencia(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                        nvoporcentaje = dtBase.Rows(y).Item("PORCENTAJE")

                        ' Same formula as the first level, applied to nvoprecio_.
                        nvoprecio = Math.Round(CDec(nvoprecio_) + (CDec(nvoprecio_) * CDec(nvoporcentaje)) / 100, 5)
                        nvoprecio = nvoprecio.Replace(".", "")
                        nvoprecio = nvoprecio.Replace(",", ".")
                        nvoporcentaje = nvoporcentaje.Replace(".", "")
                        nvoporcentaje = nvoporcentaje.Replace(",", ".")


                        ' The parent written into CODLISTABASE is the first-level list, so each
                        ' row records its immediate base.
                        If cant > 0 OrElse ExisteFilaPrecio(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa) Then
                            sql = sql &
"UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  " &
"CODLISTABASE = " & dtLista.Rows(i).Item("CODLISTA") & ", PORCENTAJE = " & nvoporcentaje & ", " &
" REDONDEO = " & dtBase.Rows(y).Item("REDONDEO") & " " &
" WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtBase.Rows(y).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                        Else
                            ' INSERT for a second-level list that has no row yet, with the
                            ' first-level list as CODLISTABASE.
                            sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtBase.Rows(y).Item("CODLISTA") & "," & " 1, " & CodMoneda & ", " &
 " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & dtLista.Rows(i).Item("CODLISTA") & ", " & nvoporcentaje & ", " & " " & dtBase.Rows(y).Item("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf
                        End If
                    Next

                End If

            Next

            ' All accumulated statements run as one command text, so they succeed or fail together
            ' inside myTrans.
            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            ' The audit call receives cmd, still bound to sqlc and myTrans, and it runs before the
            ' commit.
            Me.Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa),
            "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & prec & " Actualiza todas las Listas Bases que correpondan", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            ' The commit comes after the audit call, so an exception raised by the audit call also
            ' takes the Catch path and rolls back the prices.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Shows the full exception text to the user before the rollback.
            MsgBox(ex.ToString)
            Try
                ' Rolls back by the name given to BeginTransaction, undoing the whole batch.
                myTrans.Rollback("InsertarPrecio")
            Catch ex2 As SqlException
                ' If the rollback itself fails with a SqlException, the result is False whether or
                ' not the transaction still has a connection.
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ' Runs on every path that got past the opening, including the early Return inside the
            ' Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the price rows that match branch, product, list, priority, currency, customer type
    ''' and company, then records an audit entry in the same transaction. It returns False without
    ''' showing a message when something fails.
    ''' </summary>
    Public Function Eliminar(ByVal CodProducto As Long, ByVal codlista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal CodTipoCliente As String) As Boolean

        ' As in Insertar, opening and starting the transaction happen before the Try.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' A blank customer type is sent as "0", so such a call matches only rows whose
        ' CODTIPOCLIENTE is 0.
        If CodTipoCliente.Trim = "" Then
            CodTipoCliente = "0"
        End If

        Try
            sql = ""
            ' Unlike the writers, this statement also requires CODPRIORIDAD to match, so a
            ' priority that differs from the stored one deletes nothing and still returns True.
            sql = "DELETE FROM PRECIO WHERE CODSUCURSAL = " & Codigo_Sucursal & " AND CODPRODUCTO=" & CodProducto & " AND CODLISTA = " & codlista & " AND CODPRIORIDAD = " & CodPrioridad & " AND CODMONEDA = " & CodMoneda & " AND CODTIPOCLIENTE =@CODTIPOCLIENTE  AND CODEMPRESA=" & Codigo_Empresa & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", CodTipoCliente)
            cmd.ExecuteNonQuery()
            ' Clearing here means the audit call receives cmd with no parameters left from the
            ' DELETE.
            cmd.Parameters.Clear()
            Me.Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlista, Codigo_Empresa) & " Precio: " & PrecioVenta, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                ' Uses the name given to BeginTransaction in this method.
                myTrans.Rollback("EliminarPrecios")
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
    ''' Removes every price row of the product in the company, across all branches, lists,
    ''' currencies and customer types, and audits it in the same transaction.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodProducto As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' No other filter applies; a product with no rows still commits and returns True.
            sql = "DELETE FROM PRECIO WHERE CODPRODUCTO=" & CodProducto & " AND CODEMPRESA=" & Codigo_Empresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit text names the product only, because no list is singled out.
            Me.Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Todas las listas que tiene el producto", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)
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
    ''' Updates the base row of list CodLista and propagates the new price to the first and second
    ''' levels of dependent lists in the same way as Insertar. It differs from Insertar in two ways:
    ''' the base row is updated instead of inserted, and the REDONDEO values of the dependent lists
    ''' also go through the separator swap.
    ''' </summary>
    Public Function Modificar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal codlistabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer) As Boolean

        Dim prec As String
        prec = PrecioVenta
        prec = prec.Replace(".", "")
        prec = prec.Replace(",", ".")
        ' redondeo is bound as text, so it gets the same "1.234,5" to "1234.5" conversion as the
        ' price.
        redondeo = redondeo.Replace(".", "")
        redondeo = redondeo.Replace(",", ".")

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' The base UPDATE changes price, state, priority, REDONDEO and CODTIPOCLIENTE, which
            ' becomes 1. It matches company, branch, product, list and currency, so if no such row
            ' exists it changes nothing without raising an error.
            sql = "UPDATE PRECIO SET PRECIOVENTA = @PRECIOVENTA, " &
"ESTADO=" & estado & " ,codprioridad = " & CodPrioridad & ", " &
"CODTIPOCLIENTE = 1 , REDONDEO = @REDONDEO " &
"WHERE codempresa = " & Codigo_Empresa & " and codsucursal =  " & Codigo_Sucursal &
"and codproducto = " & CodProducto & " and codlista = " & CodLista & "  and codmoneda = " & CodMoneda & "  "
            ' porcentaje and codlistabase are not bound; the base row's PORCENTAJE and
            ' CODLISTABASE keep their stored values.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", prec)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)

            Dim cant As Decimal
            cant = 0
            Dim nvoprecio As String = ""
            Dim nvoporcentaje As String = ""
            Dim _redondeo As String = ""
            Dim bandera = ""
            Dim dtLista As DataTable = New DataTable
            Dim dtBase As DataTable = New DataTable
            dtLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            ' Dependent pricing follows Insertar: for example, with price 200 and a list
            ' percentage of 10, nvoprecio becomes 220 before the separator swap.
            For i = 0 To dtLista.Rows.Count - 1
                cant = VerificaExistencia(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                ' REDONDEO is read as culture-formatted text so it can go through the same swap as
                ' the price before being concatenated.
                _redondeo = dtLista.Rows(i).Item("REDONDEO")
                nvoporcentaje = dtLista.Rows(i).Item("PORCENTAJE")
                nvoprecio = Math.Round(CDec(PrecioVenta) + (CDec(PrecioVenta) * CDec(nvoporcentaje)) / 100, 5)
                bandera = nvoprecio
                nvoprecio = nvoprecio.Replace(".", "")
                nvoprecio = nvoprecio.Replace(",", ".")
                nvoporcentaje = nvoporcentaje.Replace(".", "")
                nvoporcentaje = nvoporcentaje.Replace(",", ".")
                ' After the swap, _redondeo is written into the SQL as a literal.
                _redondeo = _redondeo.Replace(".", "")
                _redondeo = _redondeo.Replace(",", ".")
                If cant > 0 OrElse ExisteFilaPrecio(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa) Then
                    sql = sql & "UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  " &
"CODLISTABASE = " & CodLista & ", PORCENTAJE = " & nvoporcentaje & ", " &
" REDONDEO = " & _redondeo & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtLista.Rows(i).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                Else
                    sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtLista.Rows(i).Item("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & CodLista & ", " & nvoporcentaje & ", " & " " & _redondeo & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf

                End If

                ' Second level: lists based on the current first-level list.
                dtBase = RetornaCodListaDependientes(CLng(dtLista.Rows(i).Item("CODLISTA")), Codigo_Empresa)


                If dtBase.Rows.Count > 0 Then
                    Dim nvoprecio_ As String = bandera

                    For y = 0 To dtBase.Rows.Count - 1
                        cant = 0
                        nvoprecio = ""
                        nvoporcentaje = ""
                        _redondeo = ""
                        _redondeo = dtBase.Rows(y).Item("REDONDEO")
                        cant = VerificaExistencia(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                        nvoporcentaje = dtBase.Rows(y).Item("PORCENTAJE")

                        ' Continues from bandera, so with 220 and 5 % the second-level price is
                        ' 231.
                        nvoprecio = Math.Round(CDec(nvoprecio_) + (CDec(nvoprecio_) * CDec(nvoporcentaje)) / 100, 5)
                        nvoprecio = nvoprecio.Replace(".", "")
                        nvoprecio = nvoprecio.Replace(",", ".")
                        nvoporcentaje = nvoporcentaje.Replace(".", "")
                        nvoporcentaje = nvoporcentaje.Replace(",", ".")
                        _redondeo = _redondeo.Replace(".", "")
                        _redondeo = _redondeo.Replace(",", ".")
                        If cant > 0 OrElse ExisteFilaPrecio(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa) Then

                            ' The second-level row gets the first-level list as its CODLISTABASE.
                            sql = sql & "UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  " &
"CODLISTABASE = " & dtLista.Rows(i).Item("CODLISTA") & ", PORCENTAJE = " & nvoporcentaje & ", " &
" REDONDEO = " & _redondeo & " " &
" WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtBase.Rows(y).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                        Else
                            sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & ", " & Codigo_Sucursal & " ," & dtBase.Rows(y).Item("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & dtLista.Rows(i).Item("CODLISTA") & ", " & nvoporcentaje & ", " & " " & _redondeo & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf
                        End If
                    Next

                End If

            Next

            ' The single batch holds the base UPDATE followed by every dependent statement.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit flags here differ from Insertar's, marking the entry as a modification.
            Me.Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa),
            "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & prec & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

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
    ''' Returns the codes of the active products of the company (PRODUCTOACTIVO = 1) in the shared
    ''' dtCodigo.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        ' Clearing first keeps rows from a previous call out of the result.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' The company code is concatenated as a number.
        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & Codigo_Empresa & " AND PRODUCTOACTIVO = 1"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            ' The adapter opens and closes the connection only when it finds it closed; here
            ' ser.Abrir has already been called.
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ' Errors are swallowed by the empty Catch, so a failing query returns an empty table.
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo

    End Function

    ''' <summary>
    ''' Returns one product's code, bar code and description in the shared dtDescripcion. It also
    ''' returns two cost figures: the last cost multiplied by the IVA coefficient, and the highest
    ''' gross purchase cost.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' ULTIMOCOSTO is ULTIMOCOSTO times COHEFICIENTE, rounded to 0 decimals, or 0 when NULL.
        ' ULTIMOCOSTOMASALTO is the largest rounded COSTOBRUTO in COMPRASDETALLE for the product,
        ' or 0 when there are no purchases. Because of the INNER JOIN, a product whose CODIVA has
        ' no IVA row yields no row.
        sql = "SELECT P.CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO, ISNULL(ROUND(ULTIMOCOSTO * I.COHEFICIENTE,0),0) AS ULTIMOCOSTO, ISNULL((SELECT MAX(ROUND(COSTOBRUTO,0)) FROM COMPRASDETALLE CD WHERE CD.CODPRODUCTO = P.CODPRODUCTO),0) AS ULTIMOCOSTOMASALTO FROM  PRODUCTOS P  INNER JOIN IVA I ON I.CODIVA = P.CODIVA WHERE (P.CODPRODUCTO = " & codigo_de_busqueda & " And P.CODEMPRESA = " & empcodigo & " )"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' A failure leaves the table empty, because the Catch is empty.
            da.Fill(dtDescripcion)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        ' The same DataTable instance is returned on every call.
        Return dtDescripcion

    End Function

    ''' <summary>
    ''' True when PRECIO has at least one row for the product in the company.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        ' The CASE turns the count into the text 'True' or 'False'. COUNT is never NULL and the
        ' two branches cover every count, so one of the two texts always comes back.
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CODPRODUCTO) <= 0  then 'False' when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CODPRODUCTO) > 0  then 'True' end as Existe "
        Try
            cmd.Parameters.Clear()
            ' The product code is bound as text and compared with CODPRODUCTO on the server.
            cmd.Parameters.AddWithValue("@CODPRODUCTO", Codigo_Producto)
            cmd.CommandText = sql
            cmd.Connection = sqlc
            dr = cmd.ExecuteReader
            Try
                ' The query returns exactly one row, so a single Read positions on it.
                dr.Read()
                ' Existe is text, so the comparison is against the string "True".
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If

            Catch
            Finally
                ' Closing the reader comes before the outer Finally closes the connection. If an
                ' error is swallowed by the bare Catch, control reaches End Function, and a VB
                ' Boolean function then returns False.
                dr.Close()
            End Try
        Finally
            ' Clearing the parameters leaves cmd empty for the next caller. An exception from
            ' ExecuteReader is not caught here, so it still reaches the caller after cleanup.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Same existence test as ExistePrecio, narrowed to one branch, list and currency. It returns
    ''' True when at least one such row exists.
    ''' </summary>
    Public Function ExisteDetallePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal Codigo_Moneda As Long, ByVal CodTipoListaBase As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        ' Built like ExistePrecio's query. Only the product code is bound; the other codes are
        ' concatenated as numbers.
        sql = "select case " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO" &
                " and codsucursal = " & Codigo_Sucursal & "  and codlista = " & CodLista & " and codmoneda = " & Codigo_Moneda & ") <= 0  then 'False' " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO" &
                " and codsucursal = " & Codigo_Sucursal & " and codlista = " & CodLista & "  and codmoneda = " & Codigo_Moneda & ") > 0  then 'True' " & vbCrLf &
                "end as Existe " & vbCrLf
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", Codigo_Producto)
            cmd.CommandText = sql
            cmd.Connection = sqlc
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
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Loads every price row of the product in the company into the shared dt. Each row comes with
    ''' the names of its list, branch, currency, priority, product, base list and customer type.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable
        ' Clearing keeps rows from a previous product out of the result.
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Only the join to SUCURSAL is INNER, so a price whose branch is missing is left out. The
        ' other joins keep the row and give NULL names. The base list's number and name come out
        ' as NUMLISTA1 and DESLISTA1, and REDONDEO and the customer-type texts are replaced by 0
        ' or an empty string when missing. PRECIOVENTABRUTO is the constant 0.00000 in every row.
        sql = "SELECT PR.CODLISTA, RTRIM(TC.NUMLISTA) AS NUMLISTA, " & vbCrLf &
"RTRIM(TC.DESLISTA) AS DESLISTA, " & vbCrLf &
"PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf &
"PR.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA,  RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf &
"PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD,RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & vbCrLf &
"PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf &
"PR.CODUSUARIO, PR.CODEMPRESA, " & vbCrLf &
"PR.PRECIOVENTA AS PRECIOVENTANETO, " & vbCrLf &
"0.00000 AS PRECIOVENTABRUTO, " & vbCrLf &
"I.COHEFICIENTE AS COHEFICIENTE, " & vbCrLf &
"PR.FECGRA, M.DECIMALES,RTRIM(LB.NUMLISTA) AS NUMLISTA1,RTRIM(LB.DESLISTA) AS DESLISTA1,PR.PORCENTAJE, ISNULL(PR.REDONDEO,0) AS REDONDEO, " & vbCrLf &
"ISNULL(TP.NUMTIPOCLIENTE,'') AS NUMTIPOCLIENTE, ISNULL(TP.DESTIPOCLIENTE,'') AS DESTIPOCLIENTE " & vbCrLf &
"FROM PRECIO PR INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
"LEFT OUTER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf &
"LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & vbCrLf &
"LEFT OUTER JOIN PRECIOPRIORIDAD PP ON PR.CODPRIORIDAD = PP.CODPRIORIDAD " & vbCrLf &
"LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf &
"LEFT OUTER JOIN IVA I ON PO.CODIVA = I.CODIVA " & vbCrLf &
"LEFT OUTER JOIN TIPOLISTA LB ON PR.CODLISTABASE = LB.CODLISTA " & vbCrLf &
"LEFT OUTER JOIN TIPOCLIENTE TP ON TP.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " & vbCrLf &
"WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & vbCrLf

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Fill adds the rows to dt; its columns come from the first fill.
            da.Fill(dt)

        Catch ex As Exception
            ' The error is shown and the partly filled or empty dt is returned.
            MsgBox(ex.ToString)
        Finally

            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the lists whose CODLISTABASE equals codlista in the company, with their percentage,
    ''' currency and REDONDEO. NULLs come back as 0. The writers call it once for the base list and
    ''' once more for each first-level list.
    ''' </summary>
    Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable

        ' A new table on every call, so the outer and inner loops of the writers hold separate
        ' results.
        Dim dt1 As New DataTable()
        sql1 = ""
        ' The query goes through sql1 and cmd1 on sqlc1, so a writer's batch text in sql and its
        ' transaction on sqlc stay untouched.
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE, ISNULL(TL.CODMONEDA,0) AS CODMONEDA, " &
               "ISNULL(TL.REDONDEO,0) AS REDONDEO  " &
               "FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo &
               " AND TL.CODLISTABASE = " & codlista & " "


        Try
            ' Opened inside the Try, so a failure to open is shown by MsgBox and an empty table is
            ' returned.
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlClient.SqlDataAdapter(cmd1)
            da.Fill(dt1)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc1)
        End Try


        ' After an error this table is empty, which makes the caller's loops skip that level.
        Return dt1

    End Function

    ''' <summary>
    ''' Looks up the stored price of one list, currency, branch, product and company row on sqlc2,
    ''' outside any transaction. It returns the price as text, or "0" when there is no row or a
    ''' failure occurs.
    ''' </summary>
    Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String
        Dim dt1 As New DataTable()
        sql2 = ""
        ' ISNULL makes a NULL price come back as 0, just as a missing row does.
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " &
                " FROM PRECIO WHERE CODEMPRESA = " & codempresa &
                " AND CODMONEDA = " & codmoneda & " AND CODLISTA = " & codlista & " " &
                " AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal & " "

        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dt1)
            Try
                ' With no matching row the result is the text "0", which the callers convert to 0.
                If dt1.Rows.Count = 0 Then
                    Return CStr(0)
                Else
                    ' If several rows match, only the first one the server returns is used; the
                    ' value is turned into text by the implicit conversion of the String return.
                    Return dt1.Rows.Item(0).Item("PRECIOVENTA")
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                ' A conversion error is shown and reported as "0"; the Finally still closes sqlc2.
                Return CStr(0)
            End Try
        Catch ex As Exception
            ' A query error is shown and control falls through to the final Return "0".
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try

        ' Reached only after the outer Catch, because both inner paths return.
        Return CStr(0)
    End Function

    ''' <summary>
    ''' True when VerificaExistencia's row exists, also with a price of 0 or NULL; with
    ''' CODTIPOCLIENTE, only a row of that customer type counts, as in VerificaExistenciaUPDATE.
    ''' It runs on sqlc2 and cmd2, as VerificaExistencia does: ExisteDetallePrecio would clear
    ''' cmd's parameters and close sqlc, which hold the caller's batch and transaction.
    ''' </summary>
    Private Function ExisteFilaPrecio(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long, Optional ByVal CODTIPOCLIENTE As Long? = Nothing) As Boolean
        ' The writers call this while building their batch; it reads committed data only, not the
        ' batch they are assembling.
        Dim dt1 As New DataTable()
        ' Every value is bound as a parameter; the customer-type filter is added only when a value
        ' is given.
        sql2 = "SELECT COUNT(*) AS CANTIDAD FROM PRECIO WHERE CODEMPRESA = @CODEMPRESA AND CODMONEDA = @CODMONEDA AND CODLISTA = @CODLISTA " &
                " AND CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL" & If(CODTIPOCLIENTE.HasValue, " AND CODTIPOCLIENTE = @CODTIPOCLIENTE", "")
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
            ' The parameter is added only when the matching filter was appended to sql2.
            If CODTIPOCLIENTE.HasValue Then cmd2.Parameters.AddWithValue("@CODTIPOCLIENTE", CODTIPOCLIENTE.Value)
            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dt1)
            ' COUNT(*) always returns exactly one row, so Rows(0) exists. There is no Catch here,
            ' so any error reaches the calling writer's Catch, and its batch is rolled back.
            Return CInt(dt1.Rows(0)("CANTIDAD")) > 0
        Finally
            ' Clearing leaves cmd2 empty for the text-only queries of VerificaExistencia and
            ' VerificaExistenciaUPDATE.
            cmd2.Parameters.Clear()
            ser.Cerrar(sqlc2)
        End Try
    End Function

    ''' <summary>
    ''' Same check as ExisteDetallePrecio with an extra CODTIPOCLIENTE filter: True when a row of
    ''' that customer type exists for the product, branch, list and currency.
    ''' </summary>
    Public Function ExisteDetallePrecioCONCODTIPOLISTAGAS(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal Codigo_Moneda As Long, ByVal CodTipoListaBase As Long, ByVal CODTIPOCLIENTE As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        ' The customer type is concatenated as a number; only the product code is bound.
        sql = "select case " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO" &
                " and codsucursal = " & Codigo_Sucursal & "  and codlista = " & CodLista & " and codmoneda = " & Codigo_Moneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & "  ) <= 0  then 'False' " & vbCrLf &
                "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO" &
                " and codsucursal = " & Codigo_Sucursal & " and codlista = " & CodLista & "  and codmoneda = " & Codigo_Moneda & "  AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " ) > 0  then 'True' " & vbCrLf &
                "end as Existe " & vbCrLf
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", Codigo_Producto)
            cmd.CommandText = sql
            cmd.Connection = sqlc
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
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Insertar with a chosen customer type: the base row gets CODTIPOCLIENTE = TIPOCLIENTE.
    ''' Dependent rows are still checked without a customer type and written with CODTIPOCLIENTE 1,
    ''' exactly as in Insertar.
    ''' </summary>
    Public Function InsertarCOPIA(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long,
                           ByVal PrecioVenta As String, ByVal CodListabase As String, ByVal porcentaje As String, ByVal redondeo As String,
                           ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer, ByVal TIPOCLIENTE As Integer) As Boolean

        Dim prec As String
        prec = PrecioVenta
        prec = prec.Replace(".", "")
        prec = prec.Replace(",", ".")

        ' As in Insertar, "0" becomes the marker that is later bound as DBNull.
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
            ' The only difference from Insertar's base row is the concatenated TIPOCLIENTE value.
            sql = " INSERT INTO PRECIO" &
                  "(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
                  " VALUES (" & CodProducto & ", " & Codigo_Sucursal & " , " & CodLista & "," & TIPOCLIENTE & ",  " & CodMoneda & ", " & Codigo_Empresa & ", @PRECIOVENTA, " & CodPrioridad & ", @CODLISTABASE, @PORCENTAJE, @REDONDEO," & Codigo_Usuario & ", GETDATE ()," & estado & ") " & vbCrLf
            ' Parameters are bound as in Insertar and stay on cmd for the whole batch.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", prec)
            cmd.Parameters.AddWithValue("@CODLISTABASE", If(CodListabase = "NULL", CObj(DBNull.Value), CObj(CodListabase)))
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)


            Dim cant As Decimal
            cant = 0
            Dim nvoprecio As String = ""
            Dim nvoporcentaje As String = ""
            Dim bandera = ""

            Dim dtLista As DataTable = New DataTable
            Dim dtBase As DataTable = New DataTable
            ' Propagation below is the same two-level walk as in Insertar, for example 200 with 10
            ' % giving 220, and then 231 with 5 %.
            dtLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            For i = 0 To dtLista.Rows.Count - 1
                cant = VerificaExistencia(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                nvoporcentaje = dtLista.Rows(i).Item("PORCENTAJE")
                nvoprecio = Math.Round(CDec(PrecioVenta) + (CDec(PrecioVenta) * CDec(nvoporcentaje)) / 100, 5)
                bandera = nvoprecio
                nvoprecio = nvoprecio.Replace(".", "")
                nvoprecio = nvoprecio.Replace(",", ".")
                nvoporcentaje = nvoporcentaje.Replace(".", "")
                nvoporcentaje = nvoporcentaje.Replace(",", ".")
                ' The check ignores the customer type, so a dependent row of any type counts as
                ' existing.
                If cant > 0 OrElse ExisteFilaPrecio(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa) Then

                    sql = sql &
"UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  " &
"CODLISTABASE = " & CodLista & ", PORCENTAJE = " & nvoporcentaje & ",  " &
"REDONDEO = " & dtLista.Rows(i).Item("REDONDEO") & " " &
" WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtLista.Rows(i).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                Else
                    sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & ", " & Codigo_Sucursal & " ," & dtLista.Rows(i).Item("CODLISTA") & ", 1, " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & CodLista & ", " & nvoporcentaje & ", " & " " & dtLista.Rows(i).Item("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf

                End If

                dtBase = RetornaCodListaDependientes(CLng(dtLista.Rows(i).Item("CODLISTA")), Codigo_Empresa)


                If dtBase.Rows.Count > 0 Then
                    ' The second level builds on the first-level text kept in bandera.
                    Dim nvoprecio_ As String = bandera

                    For y = 0 To dtBase.Rows.Count - 1
                        cant = 0
                        nvoprecio = ""
                        nvoporcentaje = ""

                        cant = VerificaExistencia(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)
                        nvoporcentaje = dtBase.Rows(y).Item("PORCENTAJE")

                        nvoprecio = Math.Round(CDec(nvoprecio_) + (CDec(nvoprecio_) * CDec(nvoporcentaje)) / 100, 5)
                        nvoprecio = nvoprecio.Replace(".", "")
                        nvoprecio = nvoprecio.Replace(",", ".")
                        nvoporcentaje = nvoporcentaje.Replace(".", "")
                        nvoporcentaje = nvoporcentaje.Replace(",", ".")


                        If cant > 0 OrElse ExisteFilaPrecio(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa) Then
                            ' The UPDATE matches rows of every customer type and sets each
                            ' matching row to type 1.
                            sql = sql &
"UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  " &
"CODLISTABASE = " & dtLista.Rows(i).Item("CODLISTA") & ", PORCENTAJE = " & nvoporcentaje & ", " &
" REDONDEO = " & dtBase.Rows(y).Item("REDONDEO") & " " &
" WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtBase.Rows(y).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                        Else
                            sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtBase.Rows(y).Item("CODLISTA") & "," & " 1, " & CodMoneda & ", " &
 " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & dtLista.Rows(i).Item("CODLISTA") & ", " & nvoporcentaje & ", " & " " & dtBase.Rows(y).Item("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf
                        End If
                    Next

                End If

            Next

            ' Base INSERT and dependent statements run together in myTrans.
            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            Me.Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa),
            "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & prec & " Actualiza todas las Listas Bases que correpondan", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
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
    ''' Modificar restricted to one customer type. The base row is matched and written with
    ''' CODTIPOCLIENTE, and FECGRA and PORCENTAJE are also refreshed. Dependent lists are checked,
    ''' updated and inserted for that same customer type only.
    ''' </summary>
    Public Function ModificarCOPIA(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal codlistabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer, ByVal CODTIPOCLIENTE As Long) As Boolean

        Dim prec As String
        prec = PrecioVenta
        prec = prec.Replace(".", "")
        prec = prec.Replace(",", ".")
        redondeo = redondeo.Replace(".", "")
        redondeo = redondeo.Replace(",", ".")

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' Because CODTIPOCLIENTE is both set and filtered with the same value, only the row of
            ' that type changes; a missing row means zero rows changed and no error.
            sql = "UPDATE PRECIO SET FECGRA = " &
                  "GETDATE(), PRECIOVENTA = @PRECIOVENTA, " &
                  "ESTADO=" & estado & " ,codprioridad = " & CodPrioridad & ", " &
                  "CODTIPOCLIENTE = " & CODTIPOCLIENTE & " , REDONDEO = @REDONDEO, PORCENTAJE = @PORCENTAJE " &
                  "WHERE codempresa = " & Codigo_Empresa & " and codsucursal =  " & Codigo_Sucursal & "and codproducto = " & CodProducto & " and codlista = " & CodLista & "  and codmoneda = " & CodMoneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & ""
            cmd.Parameters.Clear()
            ' The price and REDONDEO have been converted to point notation, while porcentaje is
            ' bound exactly as received.
            cmd.Parameters.AddWithValue("@PRECIOVENTA", prec)
            cmd.Parameters.AddWithValue("@REDONDEO", redondeo)
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)

            Dim cant As Decimal
            cant = 0
            Dim nvoprecio As String = ""
            Dim nvoporcentaje As String = ""
            Dim _redondeo As String = ""
            Dim bandera As String = ""
            Dim dtLista As DataTable = New DataTable
            Dim dtBase As DataTable = New DataTable
            dtLista = RetornaCodListaDependientes(CodLista, Codigo_Empresa)
            For i = 0 To dtLista.Rows.Count - 1
                ' The lookup includes the customer type, so a row that exists only under another
                ' type counts as missing and gets an INSERT.
                cant = VerificaExistenciaUPDATE(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa, CODTIPOCLIENTE)
                _redondeo = dtLista.Rows(i).Item("REDONDEO")
                nvoporcentaje = dtLista.Rows(i).Item("PORCENTAJE")
                nvoprecio = Math.Round(CDec(PrecioVenta) + (CDec(PrecioVenta) * CDec(nvoporcentaje)) / 100, 5)
                bandera = nvoprecio
                nvoprecio = nvoprecio.Replace(".", "")
                nvoprecio = nvoprecio.Replace(",", ".")
                nvoporcentaje = nvoporcentaje.Replace(".", "")
                nvoporcentaje = nvoporcentaje.Replace(",", ".")
                _redondeo = _redondeo.Replace(".", "")
                _redondeo = _redondeo.Replace(",", ".")
                ' The fallback count uses the same customer type as the lookup above, so both
                ' checks agree on which row is meant.
                If cant > 0 OrElse ExisteFilaPrecio(CLng(dtLista.Rows(i).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa, CODTIPOCLIENTE) Then
                    sql = sql & "UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = " & CODTIPOCLIENTE & ",  " &
"CODLISTABASE = " & CodLista & ", PORCENTAJE = " & nvoporcentaje & ",  " &
"REDONDEO = " & _redondeo & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtLista.Rows(i).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " " & vbCrLf
                Else
                    sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtLista.Rows(i).Item("CODLISTA") & ", " & CODTIPOCLIENTE & " , " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & CodLista & ", " & nvoporcentaje & ", " & " " & _redondeo & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf

                End If

                dtBase = RetornaCodListaDependientes(CLng(dtLista.Rows(i).Item("CODLISTA")), Codigo_Empresa)


                If dtBase.Rows.Count > 0 Then
                    Dim nvoprecio_ As String = bandera

                    For y = 0 To dtBase.Rows.Count - 1
                        cant = 0
                        nvoprecio = ""
                        nvoporcentaje = ""
                        _redondeo = ""
                        ' REDONDEO is read as text so that it can go through the separator swap
                        ' below.
                        _redondeo = dtBase.Rows(y).Item("REDONDEO")
                        cant = VerificaExistenciaUPDATE(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa, CODTIPOCLIENTE)
                        nvoporcentaje = dtBase.Rows(y).Item("PORCENTAJE")

                        nvoprecio = Math.Round(CDec(nvoprecio_) + (CDec(nvoprecio_) * CDec(nvoporcentaje)) / 100, 5)
                        nvoprecio = nvoprecio.Replace(".", "")
                        nvoprecio = nvoprecio.Replace(",", ".")
                        nvoporcentaje = nvoporcentaje.Replace(".", "")
                        nvoporcentaje = nvoporcentaje.Replace(",", ".")
                        _redondeo = _redondeo.Replace(".", "")
                        _redondeo = _redondeo.Replace(",", ".")
                        ' The second level follows the same customer-type rule as the first level.
                        If cant > 0 OrElse ExisteFilaPrecio(CLng(dtBase.Rows(y).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa, CODTIPOCLIENTE) Then
                            sql = sql & "UPDATE PRECIO SET PRECIOVENTA = " & nvoprecio & ",  " &
"ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = " & CODTIPOCLIENTE & ",  " &
"CODLISTABASE = " & dtLista.Rows(i).Item("CODLISTA") & ", PORCENTAJE = " & nvoporcentaje & ", " &
" REDONDEO = " & _redondeo & " " &
" WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL =  " & Codigo_Sucursal & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtBase.Rows(y).Item("CODLISTA") & " " &
" AND CODMONEDA = " & CodMoneda & " AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " " & vbCrLf
                        Else
                            sql = sql & "INSERT INTO PRECIO" &
"(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE,  " &
"CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " &
" CODUSUARIO, FECGRA,ESTADO) " & vbCrLf &
" VALUES(" & CodProducto & ", " & Codigo_Sucursal & " ," & dtBase.Rows(y).Item("CODLISTA") & ", " & CODTIPOCLIENTE & ", " & CodMoneda & ", " & " " & Codigo_Empresa & ", " & nvoprecio & ",  " & CodPrioridad & ", " & dtLista.Rows(i).Item("CODLISTA") & ", " & nvoporcentaje & ", " & " " & _redondeo & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf
                        End If
                    Next

                End If

            Next

            ' The base UPDATE and every dependent statement run together inside myTrans.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Me.Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa),
            "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & prec & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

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
    ''' Like VerificaExistencia with an extra CODTIPOCLIENTE filter: it returns the stored price of
    ''' that customer type's row as text, or "0" when there is none.
    ''' </summary>
    Function VerificaExistenciaUPDATE(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long, ByVal CODTIPOCLIENTE As Long) As String
        Dim dt1 As New DataTable()
        sql2 = ""
        ' The customer type is concatenated as a number like the other codes.
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " &
                " FROM PRECIO WHERE CODEMPRESA = " & codempresa &
                " AND CODMONEDA = " & codmoneda & " AND CODLISTA = " & codlista & " " &
                " AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal &
                "  AND CODTIPOCLIENTE = " & CODTIPOCLIENTE & " "

        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dt1)
            Try
                If dt1.Rows.Count = 0 Then
                    Return CStr(0)
                Else
                    ' Only the first matching row's price is returned.
                    Return dt1.Rows.Item(0).Item("PRECIOVENTA")
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return CStr(0)
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try

        ' Reached after a query error that was shown by the outer Catch.
        Return CStr(0)
    End Function
End Class
