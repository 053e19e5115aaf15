' Maintains quantity-tiered sale prices in the PRECIOCANTIDAD table and pushes each new price down
' to the price lists that use the edited list as their base. Insertar and Modificar work the same
' way. First they read the dependent lists through RetornaCodListaDependientes and the existing
' prices through VerificaExistencia, each on its own connection. Then they build one
' multi-statement batch and run it inside a transaction on sqlc, together with an audit record.
' The other methods run single deletes, existence checks or reads. All of them share the fields
' cmd, sql, da and myTrans, so one call must finish before another starts on the same instance.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class PrecioCantidad

    ''' <summary>
    ''' Used only to turn product and list codes into readable text for the audit messages.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Every write method passes cmd to InsertarTabla before committing, so the audit call runs
    ''' while the method's transaction is still open.
    ''' </summary>
    Dim Auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' Each method wraps its work in a call to ser.Abrir and a matching ser.Cerrar on the
    ''' connection it uses. The Cerrar call sits in a Finally block, or in both exit paths of the
    ''' Existe methods.
    ''' </summary>
    Dim ser As New BD.ABD

    ''' <summary>
    ''' sqlc carries the write transactions and the reads. sqlc1 and sqlc2 are used only by
    ''' RetornaCodListaDependientes and VerificaExistencia, so those lookups can run while sqlc is
    ''' inside a transaction.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim sqlc1 As New SqlConnection
    Dim sqlc2 As New SqlConnection

    ''' <summary>
    ''' Shared by every method that uses sqlc; each method resets its Connection, CommandText and
    ''' usually its Parameters before use.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim cmd1 As New SqlCommand
    Dim cmd2 As New SqlCommand

    ''' <summary>
    ''' Holds the transaction of the write method currently running; it is replaced at the start of
    ''' every Insertar, InsertarMigracion, Eliminar, EliminarTodo and Modificar call.
    ''' </summary>
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' sql builds the batch on sqlc; sql1 and sql2 belong to the two lookup methods, so building a
    ''' lookup query does not overwrite the batch being built.
    ''' </summary>
    Dim sql As String
    Dim sql1 As String
    Dim sql2 As String

    ''' <summary>
    ''' These tables are reused across calls: each call clears the rows and refills the same
    ''' instance, so a caller that kept an earlier reference sees the new rows.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable("RESULTADO")

    ''' <summary>
    ''' Inserts one price tier (unit price, box price and quantity) for a product in a list. It also
    ''' writes the derived prices for every list based on it and for every list based on those, two
    ''' levels down, all in one batch and one transaction. Returns True after commit; any exception
    ''' shows a message box, rolls back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal CodListabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer, ByVal PrecioVentaCaja As String, ByVal Cantidad As String) As Boolean

        ' Input arrives with "." as thousands separator and "," as decimal separator: "1.234,50"
        ' becomes "1234,50", then "1234.50", which ValorNumerico parses with the invariant
        ' culture.
        Dim PrecioNeto As String = PrecioVenta
        PrecioNeto = PrecioNeto.Replace(".", "")
        PrecioNeto = PrecioNeto.Replace(",", ".")

        Dim PrecioVentaCajaNeto As String = PrecioVentaCaja
        PrecioVentaCajaNeto = PrecioVentaCajaNeto.Replace(".", "")
        PrecioVentaCajaNeto = PrecioVentaCajaNeto.Replace(",", ".")

        ' Same conversion for the quantity, so "1.000,5" becomes "1000.5". The normalized value is
        ' used both as the parameter and as a literal in the dependent rows.
        Cantidad = Cantidad.Replace(".", "").Replace(",", ".")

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

        ' ReadUncommitted isolation with a named transaction; the Catch block rolls back by the
        ' same name, "InsertarPrecio".
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only this first statement uses parameters; the branch is written as 1. The dependent
            ' statements below are appended to the same string as literals, separated by line
            ' breaks, and the whole batch runs in one ExecuteNonQuery.
            sql = sql & " INSERT INTO PRECIOCANTIDAD(CODPRODUCTO, CODSUCURSAL, CODLISTA, " & _
                        "CODMONEDA,CODEMPRESA, PRECIOVENTA, PRECIOVENTACAJA, CANTIDAD,PORCENTAJE," & _
                        "CODUSUARIO, FECGRA) " & vbCrLf & _
                        " VALUES (" & CodProducto & ", 1, " & CodLista & ",  " & _
                        CodMoneda & ", " & Codigo_Empresa & ", @PRECIOVENTA, " & _
                        "@PRECIOVENTACAJA, @CANTIDAD, @PORCENTAJE, " & Codigo_Usuario & ", GETDATE ()) " & vbCrLf


            '******************** VERIFICADOR DE EXISTENCIA DE PRECIO ******************************
            Dim nuevoPrecio As Decimal = 0
            Dim nuevoPrecioText As String = ""
            Dim porcentajeNuevo As String = ""
            Dim nuevoPrecioText_ As String = ""
            Dim nuevoPrecioVenta As String = ""
            Dim nuevoPrecioVenta_ As String = ""
            Dim cantidad_ As String = ""

            Dim dtNivel1 As New DataTable()
            Dim dtNivel2 As New DataTable()

            'Cargar las listas que dependen de la lista de precio insertada/modificada
            dtNivel1 = RetornaCodListaDependientes(CodLista, Codigo_Empresa)

            Dim f, g As Integer

            ' Level one: each list whose CODLISTABASE is CodLista. If there are none, the batch
            ' holds only the main INSERT.
            For f = 0 To dtNivel1.Rows.Count - 1

                'Verificar si el producto seleccionado tiene algun precio en las listas dependientes
                nuevoPrecio = VerificaExistencia(CLng(dtNivel1.Rows(f).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)

                ' The percentage comes from the dependent list row, not from the porcentaje
                ' argument. It is read as the current-culture text of the stored value.
                porcentajeNuevo = dtNivel1.Rows(f).Item("PORCENTAJE")
                ' Applies the list's percentage to the raw input price with current-culture CDec,
                ' rounding to 5 decimals. For example, 100 with 10 percent gives 100 + 100*10/100
                ' = 110. The replaces turn comma-decimal text into a dot-decimal SQL literal.
                nuevoPrecioText = CStr(Math.Round(CDec(PrecioVenta) + ((CDec(PrecioVenta) * CDec(porcentajeNuevo)) / 100), 5))
                ' Keeps the current-culture text before the replaces so level two can read it back
                ' with CDec.
                nuevoPrecioText_ = nuevoPrecioText
                nuevoPrecioText = nuevoPrecioText.Replace(".", "")
                nuevoPrecioText = nuevoPrecioText.Replace(",", ".")

                ' The percentage is embedded as a literal in the SQL and also parsed with the
                ' invariant culture below, so it needs the same dot-decimal form.
                porcentajeNuevo = porcentajeNuevo.Replace(".", "")
                porcentajeNuevo = porcentajeNuevo.Replace(",", ".")

                ' Box price derived the same way from PrecioVentaCaja. For example, 1200 with 10
                ' percent gives 1320.
                nuevoPrecioVenta = CStr(Math.Round(CDec(PrecioVentaCaja) + ((CDec(PrecioVentaCaja) * Decimal.Parse(porcentajeNuevo, NumberStyles.Float, CultureInfo.InvariantCulture)) / 100), 5))
                nuevoPrecioVenta_ = nuevoPrecioVenta
                nuevoPrecioVenta = nuevoPrecioVenta.Replace(".", "")
                nuevoPrecioVenta = nuevoPrecioVenta.Replace(",", ".")

                ' Every dependent row gets the same normalized quantity as the main row.
                cantidad_ = Cantidad

                ' VerificaExistencia returns the first stored unit price for that list, or 0. A
                ' stored price of 0 is handled like a missing row and leads to an INSERT.
                If nuevoPrecio > 0 Then    'Ya existe? => UPDATE
                    ' This UPDATE has no CANTIDAD filter, so it rewrites every quantity row of the
                    ' product in that dependent list, currency and company.
                    sql = sql & "UPDATE PRECIOCANTIDAD SET PRECIOVENTA = " & nuevoPrecioText & ", PRECIOVENTACAJA = " & nuevoPrecioVenta & ",  CANTIDAD = " & cantidad_ & ",  PORCENTAJE = " & porcentajeNuevo & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = 1 " & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtNivel1.Rows(f).Item("CODLISTA") & "  AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                Else 'No existe? => => INSERT
                    ' New dependent row with the derived prices, the shared quantity, the list's
                    ' percentage and the branch written as 1.
                    sql = sql & "INSERT INTO PRECIOCANTIDAD(CODPRODUCTO, CODSUCURSAL, CODLISTA, " & _
                        " CODMONEDA,CODEMPRESA, PRECIOVENTA, PRECIOVENTACAJA, CANTIDAD,PORCENTAJE, " & _
                        " CODUSUARIO, FECGRA) " & vbCrLf & _
                        " VALUES(" & CodProducto & ",1," & dtNivel1.Rows(f).Item("CODLISTA") & ", " & _
                        CodMoneda & ",  " & Codigo_Empresa & ", " & _
                        nuevoPrecioText & ", " & nuevoPrecioVenta & ", " & cantidad_ & ", " & porcentajeNuevo & ",  " & Codigo_Usuario & ", GETDATE())" & vbCrLf
                End If

                'Verificar si tiene otras listas que dependan del que se agrego/modifico
                dtNivel2 = RetornaCodListaDependientes(CLng(dtNivel1.Rows(f).Item("CODLISTA")), Codigo_Empresa)

                'Guardar el precio que se acaba de modificar como lista base 
                'para la preguntar de los precios de las dependientes a la que estan vinculadas.
                Dim nuevoPrecioNivel2 As String = nuevoPrecioText_
                ' Both level-one results are captured before the inner loop, because the inner
                ' loop reuses nuevoPrecioText and nuevoPrecioVenta.
                Dim nuevoPrecioVentaNivel2 As String = nuevoPrecioVenta_

                If dtNivel2.Rows.Count > 0 Then

                    ' Level two: lists whose base is the level-one list. Lists based on these are
                    ' not visited.
                    For g = 0 To dtNivel2.Rows.Count - 1

                        'para verificar si la lista que depende tiene el producto cargado tambien
                        nuevoPrecio = 0
                        ' Reset for each level-two list so no value carries over from the previous
                        ' iteration.
                        nuevoPrecioText = ""
                        porcentajeNuevo = ""
                        nuevoPrecioVenta = ""
                        cantidad_ = ""

                        nuevoPrecio = VerificaExistencia(CLng(dtNivel2.Rows(g).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)

                        porcentajeNuevo = dtNivel2.Rows(g).Item("PORCENTAJE")
                        ' Compounds on the level-one price. For example, base 100 with 10 percent
                        ' gives 110, and a level-two list with 5 percent gives 110 + 5.5 = 115.5.
                        nuevoPrecioText = CStr(Math.Round(CDec(nuevoPrecioNivel2) + ((CDec(nuevoPrecioNivel2) * CDec(porcentajeNuevo)) / 100), 5))

                        nuevoPrecioText = nuevoPrecioText.Replace(".", "")
                        nuevoPrecioText = nuevoPrecioText.Replace(",", ".")

                        porcentajeNuevo = porcentajeNuevo.Replace(".", "")
                        porcentajeNuevo = porcentajeNuevo.Replace(",", ".")

                        ' The box price compounds the same way from the level-one box price text.
                        nuevoPrecioVenta = CStr(Math.Round(CDec(nuevoPrecioVentaNivel2) + ((CDec(nuevoPrecioVentaNivel2) * Decimal.Parse(porcentajeNuevo, NumberStyles.Float, CultureInfo.InvariantCulture)) / 100), 5))
                        nuevoPrecioVenta = nuevoPrecioVenta.Replace(".", "")
                        nuevoPrecioVenta = nuevoPrecioVenta.Replace(",", ".")

                        cantidad_ = Cantidad

                        If nuevoPrecio > 0 Then  'Ya existe? => UPDATE
                            ' Same rule as level one: a positive first price updates every
                            ' quantity row for that list, otherwise a new row is inserted.
                            sql = sql & "UPDATE PRECIOCANTIDAD SET PRECIOVENTA = " & nuevoPrecioText & ", PRECIOVENTACAJA = " & nuevoPrecioVenta & ",  CANTIDAD = " & cantidad_ & ",  PORCENTAJE = " & porcentajeNuevo & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = 1 " & " AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtNivel2.Rows(g).Item("CODLISTA") & "  AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                        Else   'No existe? => => INSERT
                            sql = sql & "INSERT INTO PRECIOCANTIDAD(CODPRODUCTO, CODSUCURSAL, CODLISTA, " & _
                                " CODMONEDA,CODEMPRESA, PRECIOVENTA, PRECIOVENTACAJA, CANTIDAD,PORCENTAJE, " & _
                                " CODUSUARIO, FECGRA) " & vbCrLf & _
                                " VALUES(" & CodProducto & ",1," & dtNivel2.Rows(g).Item("CODLISTA") & ", " & _
                                CodMoneda & ",  " & Codigo_Empresa & ", " & _
                                nuevoPrecioText & ", " & nuevoPrecioVenta & ", " & cantidad_ & ", " & porcentajeNuevo & ",  " & Codigo_Usuario & ", GETDATE())" & vbCrLf
                        End If
                    Next
                End If
            Next


            '********************************************************************************************
            cmd.CommandText = sql
            ' Parameters are cleared first because cmd is shared. Only the first statement of the
            ' batch references these four names.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", ValorNumerico(PrecioNeto))
            cmd.Parameters.AddWithValue("@PRECIOVENTACAJA", ValorNumerico(PrecioVentaCajaNeto))
            cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(Cantidad))
            ' porcentaje is parsed as given, with the invariant culture; it is not passed through
            ' the dot/comma conversion.
            cmd.Parameters.AddWithValue("@PORCENTAJE", ValorNumerico(porcentaje))
            ' Nothing is written before this point. The dependent lookups all read the table as it
            ' stood before the batch.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Runs before Commit, so an exception raised by the audit call goes to the Catch block
            ' and rolls back the price batch as well.
            Auditoria.InsertarTabla("PreciosCantidad", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CStr(CodLista), Codigo_Empresa) & " Precio:" & PrecioNeto & " Precio Caja:" & PrecioVentaCajaNeto & " Actualiza todas las Listas Bases que correpondan", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Only Insertar, InsertarMigracion and the read methods show a message box; Eliminar,
            ' EliminarTodo and Modificar fail silently with False.
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself throws a SqlException, both branches of the inner handler
                ' still end in returning False.
                myTrans.Rollback("InsertarPrecio")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If

            End Try
            Return False
        Finally
            ' Runs on every exit path, including after the Return statements above.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a single row into PRECIOCANTIDAD with the branch, list base, rounding, priority and
    ''' status taken from the arguments. Dependent lists are not looked up or written. Returns True
    ''' after commit, or False after a rollback.
    ''' </summary>
    Public Function InsertarMigracion(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal CodListabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer) As Boolean

        ' No separator conversion here, so PrecioVenta must already be invariant text such as
        ' "1234.50" for ValorNumerico to parse it.
        Dim PrecioNeto As String = PrecioVenta

        ' "0" marks "no base list"; it becomes "NULL", which ValorNumerico sends as DBNull. For
        ' example, CodListabase "0" is stored as NULL, and "5" is stored as 5.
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

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Customer type is written as 1; the other codes are inlined as numbers and the four
            ' decimal fields go through parameters.
            sql = sql & " INSERT INTO PRECIOCANTIDAD(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, " & _
                        "CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO," & _
                        "CODUSUARIO, FECGRA,ESTADO) " & vbCrLf & _
                        " VALUES (" & CodProducto & ", " & Codigo_Sucursal & ", " & CodLista & ",1,  " & _
                         CodMoneda & ", " & _
                        Codigo_Empresa & ", @PRECIOVENTA, " & CodPrioridad & ", @CODLISTABASE,@PORCENTAJE,@REDONDEO," & Codigo_Usuario & ", GETDATE (),"

            ' estado closes the VALUES list as an inlined integer.
            sql = sql & estado & ") " & vbCrLf
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", ValorNumerico(PrecioNeto))
            cmd.Parameters.AddWithValue("@CODLISTABASE", ValorNumerico(CodListabase))
            cmd.Parameters.AddWithValue("@PORCENTAJE", ValorNumerico(porcentaje))
            cmd.Parameters.AddWithValue("@REDONDEO", ValorNumerico(redondeo))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Logged under "Precios", unlike the "PreciosCantidad" name used by Insertar, Eliminar
            ' and EliminarTodo.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CStr(CodLista), Codigo_Empresa) & " Precio:" & PrecioNeto & " Actualiza todas las Listas Bases que correpondan", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)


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
    ''' Deletes the single quantity tier matching product, list, currency, company, branch 1 and
    ''' quantity, then audits it, all in one transaction. The sucursal and prioridad arguments are
    ''' not used in the delete.
    ''' </summary>
    Public Function Eliminar(ByVal CodProducto As Long, ByVal codlista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal Cantidad As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarPrecios")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' Converts "1.000,5" to "1000.5" so the text matches the stored quantity format once the
        ' server converts it.
        Cantidad = Cantidad.Replace(".", "").Replace(",", ".")

        Try

            sql = ""
            sql = sql & "DELETE FROM PRECIOCANTIDAD WHERE CODSUCURSAL = 1 AND CODPRODUCTO=" & CodProducto & " AND CODLISTA = " & codlista & " AND CODMONEDA = " & CodMoneda & " AND CODEMPRESA=" & Codigo_Empresa & " AND CANTIDAD = @CANTIDAD "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Passed as a string parameter, unlike the numeric parameters the other methods build
            ' with ValorNumerico.
            cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The flag triple 0,0,1 is the one the delete methods pass; Insertar passes 1,0,0 and
            ' Modificar passes 0,1,0.
            Auditoria.InsertarTabla("PreciosCantidad", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CStr(codlista), Codigo_Empresa) & " Precio: " & PrecioVenta, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)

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
    ''' Removes every PRECIOCANTIDAD row of the product in the company, across all lists,
    ''' currencies, branches and quantities.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodProducto As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarTodosPrecios")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans


        Try

            sql = ""
            ' Matching no rows is not an error: ExecuteNonQuery returns 0 and the method still
            ' audits, commits and returns True.
            sql = sql & "DELETE FROM PRECIOCANTIDAD WHERE CODPRODUCTO=" & CodProducto & " AND CODEMPRESA=" & Codigo_Empresa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Auditoria.InsertarTabla("PreciosCantidad", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), Codigo_Empresa), "Todas las listas que tiene el producto", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)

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
    ''' Updates one quantity tier of a product in a list, then propagates derived prices two levels
    ''' down. Unlike Insertar, the dependent rows are written to the PRECIO table, with
    ''' CODLISTABASE, REDONDEO, priority and ESTADO 0. Returns True after commit, or False after a
    ''' silent rollback.
    ''' </summary>
    Public Function Modificar(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal codlistabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer, ByVal PrecioVentaCaja As String, ByVal Cantidad As String) As Boolean
        Dim PrecioNeto As String = PrecioVenta
        PrecioNeto = PrecioNeto.Replace(".", "")
        PrecioNeto = PrecioNeto.Replace(",", ".")

        Dim PrecioVentaCajaNeto As String = PrecioVentaCaja
        PrecioVentaCajaNeto = PrecioVentaCajaNeto.Replace(".", "")
        PrecioVentaCajaNeto = PrecioVentaCajaNeto.Replace(",", ".")

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The row is located by CANTIDAD = @CANTIDAD and CANTIDAD is set to the same
            ' parameter, so this statement changes prices, status and priority but not the
            ' quantity. Here the branch comes from Codigo_Sucursal.
            sql = sql & "UPDATE PRECIOCANTIDAD SET PRECIOVENTA = @PRECIOVENTA, PRECIOVENTACAJA = @PRECIOVENTACAJA, CANTIDAD = @CANTIDAD, ESTADO=" & estado & " ,codprioridad = " & CodPrioridad & ", CODTIPOCLIENTE = 1 WHERE codempresa = " & Codigo_Empresa & " and codsucursal = " & Codigo_Sucursal & " and codproducto = " & CodProducto & " and codlista = " & CodLista & "  and codmoneda = " & CodMoneda & " AND CANTIDAD = @CANTIDAD "


            '******************** VERIFICADOR DE EXISTENCIA DE PRECIO ******************************
            Dim nuevoPrecio As Decimal = 0
            Dim nuevoPrecioText As String = ""
            Dim porcentajeNuevo As String = ""
            Dim nuevoPrecioVenta As String = ""
            Dim nuevoPrecioText_ As String = ""

            Dim dtNivel1 As New DataTable()
            Dim dtNivel2 As New DataTable()

            'Cargar las listas que dependen de la lista de precio insertada/modificada
            dtNivel1 = RetornaCodListaDependientes(CodLista, Codigo_Empresa)

            Dim f, g As Integer

            ' Same two-level walk as in Insertar, but each dependent statement targets PRECIO.
            For f = 0 To dtNivel1.Rows.Count - 1

                'Verificar si el producto seleccionado tiene algun precio en las listas dependientes
                nuevoPrecio = VerificaExistencia(CLng(dtNivel1.Rows(f).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)

                porcentajeNuevo = dtNivel1.Rows(f).Item("PORCENTAJE")
                ' For example, input 250 with a list percentage of 20 gives 250 + 50 = 300,
                ' rounded to 5 decimals, then converted to a dot-decimal literal.
                nuevoPrecioText = CStr(Math.Round(CDec(PrecioVenta) + ((CDec(PrecioVenta) * CDec(porcentajeNuevo)) / 100), 5))
                nuevoPrecioText_ = nuevoPrecioText
                nuevoPrecioText = nuevoPrecioText.Replace(".", "")
                nuevoPrecioText = nuevoPrecioText.Replace(",", ".")

                porcentajeNuevo = porcentajeNuevo.Replace(".", "")
                porcentajeNuevo = porcentajeNuevo.Replace(",", ".")


                nuevoPrecioVenta = CStr(Math.Round(CDec(PrecioVentaCaja) + ((CDec(PrecioVentaCaja) * Decimal.Parse(porcentajeNuevo, NumberStyles.Float, CultureInfo.InvariantCulture)) / 100), 5))
                nuevoPrecioVenta = nuevoPrecioVenta.Replace(".", "")
                nuevoPrecioVenta = nuevoPrecioVenta.Replace(",", ".")

                If nuevoPrecio > 0 Then    'Ya existe? => UPDATE
                    ' Records the edited list as the base and takes REDONDEO from the dependent
                    ' list's TIPOLISTA row, where ISNULL turns a missing value into 0.
                    sql = sql & "UPDATE PRECIO SET PRECIOVENTA = " & nuevoPrecioText & ", PRECIOVENTACAJA = " & nuevoPrecioVenta & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  CODLISTABASE = " & CodLista & ", PORCENTAJE = " & porcentajeNuevo & ",  REDONDEO = " & dtNivel1.Rows(f).Item("REDONDEO") & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & "  AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtNivel1.Rows(f).Item("CODLISTA") & "  AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                Else 'No existe? => => INSERT
                    ' Same columns as the UPDATE, with customer type 1, status 0, the current user
                    ' and GETDATE().
                    sql = sql & "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, " & _
                        " CODMONEDA,CODEMPRESA, PRECIOVENTA, PRECIOVENTACAJA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " & _
                        " CODUSUARIO, FECGRA,ESTADO) " & vbCrLf & _
                        " VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtNivel1.Rows(f).Item("CODLISTA") & ", 1, " & _
                        CodMoneda & ",  " & Codigo_Empresa & ", " & _
                        nuevoPrecioText & ", " & nuevoPrecioVenta & ",  " & _
                        CodPrioridad & ", " & CodLista & ", " & porcentajeNuevo & ",  " & _
                        dtNivel1.Rows(f).Item("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf
                End If

                'Verificar si tiene otras listas que dependan del que se agrego/modifico
                dtNivel2 = RetornaCodListaDependientes(CLng(dtNivel1.Rows(f).Item("CODLISTA")), Codigo_Empresa)

                'Guardar el precio que se acaba de modificar como lista base 
                'para la preguntar de los precios de las dependientes a la que estan vinculadas.
                Dim nuevoPrecioNivel2 As String = nuevoPrecioText_
                ' Holds the caja price of the first level as current-culture text. The second level
                ' reads it back with CDec.
                Dim nuevoPrecioVentaNivel2 As String = CStr(Decimal.Parse(nuevoPrecioVenta, NumberStyles.Float, CultureInfo.InvariantCulture))

                If dtNivel2.Rows.Count > 0 Then

                    ' The level-two prices compound from the level-one unit price text and the
                    ' re-parsed box price.
                    For g = 0 To dtNivel2.Rows.Count - 1

                        'para verificar si la lista que depende tiene el producto cargado tambien
                        nuevoPrecio = 0
                        nuevoPrecioText = ""
                        porcentajeNuevo = ""
                        nuevoPrecioVenta = ""

                        nuevoPrecio = VerificaExistencia(CLng(dtNivel2.Rows(g).Item("CODLISTA")), CodMoneda, Codigo_Sucursal, CodProducto, Codigo_Empresa)

                        porcentajeNuevo = dtNivel2.Rows(g).Item("PORCENTAJE")
                        ' For example, a level-one price of 300 with a level-two percentage of 10
                        ' gives 330.
                        nuevoPrecioText = CStr(Math.Round(CDec(nuevoPrecioNivel2) + ((CDec(nuevoPrecioNivel2) * CDec(porcentajeNuevo)) / 100), 5))

                        nuevoPrecioText = nuevoPrecioText.Replace(".", "")
                        nuevoPrecioText = nuevoPrecioText.Replace(",", ".")

                        porcentajeNuevo = porcentajeNuevo.Replace(".", "")
                        porcentajeNuevo = porcentajeNuevo.Replace(",", ".")

                        nuevoPrecioVenta = CStr(Math.Round(CDec(nuevoPrecioVentaNivel2) + ((CDec(nuevoPrecioVentaNivel2) * Decimal.Parse(porcentajeNuevo, NumberStyles.Float, CultureInfo.InvariantCulture)) / 100), 5))
                        nuevoPrecioVenta = nuevoPrecioVenta.Replace(".", "")
                        nuevoPrecioVenta = nuevoPrecioVenta.Replace(",", ".")

                        If nuevoPrecio > 0 Then  'Ya existe? => UPDATE
                            ' At level two the base list is the level-one list, so the chain of
                            ' bases is kept: CodLista, then the level-one list, then the level-two
                            ' list.
                            sql = sql & "UPDATE PRECIO SET PRECIOVENTA = " & nuevoPrecioText & ", PRECIOVENTACAJA = " & nuevoPrecioVenta & ",  ESTADO= 0, CODPRIORIDAD = " & CodPrioridad & ", CODTIPOCLIENTE = 1,  CODLISTABASE = " & dtNivel1.Rows(f).Item("CODLISTA") & ", PORCENTAJE = " & porcentajeNuevo & ",  REDONDEO = " & dtNivel2.Rows(g).Item("REDONDEO") & "  WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & "  AND CODPRODUCTO = " & CodProducto & " AND CODLISTA = " & dtNivel2.Rows(g).Item("CODLISTA") & "  AND CODMONEDA = " & CodMoneda & " " & vbCrLf
                        Else   'No existe? => => INSERT
                            sql = sql & "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, " & _
                                " CODMONEDA,CODEMPRESA, PRECIOVENTA, PRECIOVENTACAJA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO, " & _
                                " CODUSUARIO, FECGRA,ESTADO) " & vbCrLf & _
                                " VALUES(" & CodProducto & "," & Codigo_Sucursal & "," & dtNivel2.Rows(g).Item("CODLISTA") & ", 1, " & _
                                CodMoneda & ",  " & Codigo_Empresa & ", " & _
                                nuevoPrecioText & ", " & nuevoPrecioVenta & ",  " & _
                                CodPrioridad & ", " & dtNivel1.Rows(f).Item("CODLISTA") & ", " & porcentajeNuevo & ",  " & _
                                dtNivel2.Rows(g).Item("REDONDEO") & ", " & Codigo_Usuario & ", GETDATE(), 0 )" & vbCrLf
                        End If
                    Next
                End If
            Next


            '********************************************************************************************
            cmd.CommandText = sql
            ' No @PORCENTAJE is added because the main UPDATE does not use it. Cantidad goes
            ' straight to ValorNumerico, so it must already be in invariant form.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRECIOVENTA", ValorNumerico(PrecioNeto))
            cmd.Parameters.AddWithValue("@PRECIOVENTACAJA", ValorNumerico(PrecioVentaCajaNeto))
            cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(Cantidad))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Same position before Commit as in Insertar: if the audit call fails, the whole batch
            ' is rolled back.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CStr(CodLista), Codigo_Empresa) & " Precio:" & PrecioNeto & " Precio Caja:" & PrecioVentaCajaNeto & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)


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
    ''' Returns the codes of the company's active products (PRODUCTOACTIVO = 1). On any error it
    ''' returns the cleared table with no new rows.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & Codigo_Empresa & " AND PRODUCTOACTIVO = 1"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            ' Fill adds rows to the reused table; the earlier Rows.Clear keeps it from
            ' accumulating across calls.
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Fetches the code, trimmed barcode and trimmed description of one product. Errors are
    ''' swallowed, leaving the table empty.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO FROM  PRODUCTOS WHERE CODPRODUCTO = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & ""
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
    ''' Tells whether the product has any quantity price in the company. An error while reading
    ''' falls through both empty Catch blocks and ends the function with the Boolean default, False.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE gives the text 'False' for a count of 0 or less and 'True' for a count above 0;
        ' the same count is run twice.
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIOCANTIDAD where codempresa = " &
                Codigo_Empresa & " and codproducto = @CODPRODUCTO) <= 0  then 'False' when " &
                "(SELECT count(*) as cantidad FROM PRECIOCANTIDAD where codempresa = " & Codigo_Empresa &
                " and codproducto = @CODPRODUCTO) > 0  then 'True' end as Existe "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' A Nothing product code is sent as an empty string, which matches no product and
            ' yields 'False'.
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader()
            cmd.Parameters.Clear()
            Try
                dr.Read()
                ' The reader's single row is compared against the string "True". The inner Finally
                ' closes both the reader and the connection whichever branch returns.
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch
            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Catch
            ' Reached when the query itself fails, before the reader exists; the connection is
            ' closed and the function returns False.
            ser.Cerrar(sqlc)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same as ExistePrecio but narrowed to one branch, list and currency; CodTipoListaBase takes
    ''' no part in the query. Any failure also returns False.
    ''' </summary>
    Public Function ExisteDetallePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodLista As Long, ByVal Codigo_Moneda As Long, ByVal CodTipoListaBase As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIOCANTIDAD where codempresa = " &
                Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & "  and codlista = " & CodLista & " and codmoneda = " &
                Codigo_Moneda & ") <= 0  then 'False' when (SELECT count(*) as cantidad FROM PRECIOCANTIDAD where codempresa = " &
                 Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " &
                Codigo_Sucursal & " and codlista = " & CodLista & "  and codmoneda = " &
                Codigo_Moneda & ") > 0  then 'True' end as Existe "


        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, ""))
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
                ser.Cerrar(sqlc)
            End Try
        Catch
            ser.Cerrar(sqlc)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Loads every quantity price of a product in the company, joined to branch, currency, list,
    ''' product and VAT for display. The result is returned in the shared dt table.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable
        ' dt is reused by every call, so the returned reference is the same object each time.
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PR.CODLISTA, RTRIM(TC.NUMLISTA) AS NUMLISTA, RTRIM(TC.DESLISTA) AS DESLISTA, PR.CODSUCURSAL," &
            "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, PR.CODMONEDA, " &
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA,  RTRIM(M.DESMONEDA) AS DESMONEDA, /*PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD,RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD,*/ " &
            "PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " &
            "PR.CODUSUARIO, PR.CODEMPRESA, PR.PRECIOVENTA AS PRECIOVENTANETO, 0.00000 AS PRECIOVENTABRUTO, " &
            "PR.PRECIOVENTACAJA AS PRECIOVENTACAJA, 0.00000 AS PRECIOVENTABRUTOCAJA, " &
            "I.COHEFICIENTE AS COHEFICIENTE, PR.FECGRA, M.DECIMALES,/*RTRIM(LB.NUMLISTA) AS NUMLISTA1,ISNULL(RTRIM(LB.DESLISTA),'') AS DESLISTA1,PR.PORCENTAJE, " &
            "ISNULL(PR.REDONDEO,0) AS REDONDEO,*/ PR.CANTIDAD FROM PRECIOCANTIDAD PR " &
            "INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " &
            "LEFT OUTER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " &
            "LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA /*LEFT OUTER JOIN PRECIOPRIORIDAD PP ON PR.CODPRIORIDAD = PP.CODPRIORIDAD */" &
            "LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " &
            "LEFT OUTER JOIN IVA I ON PO.CODIVA = I.CODIVA /*LEFT OUTER JOIN TIPOLISTA LB ON PR.CODLISTABASE = LB.CODLISTA*/ " &
            "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            ' On failure it shows the message and returns whatever rows Fill loaded before the
            ' error, which may be none.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)

        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Turns normalized text into a parameter value. The text "NULL" becomes DBNull; anything else
    ''' is parsed with the invariant culture, so "1234.50" becomes 1234.50. Text like "1,234.50" or
    ''' an empty string throws, and the calling write method then rolls back.
    ''' </summary>
    Private Function ValorNumerico(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

#Region "---------------------------------Verificacion de Listas Dependientes y Precios-------------------------------"

    ''' <summary>
    ''' Returns the lists in the company whose base list is codlista, with percentage, currency and
    ''' rounding. ISNULL turns missing values into 0. Because it opens and closes sqlc1 itself, it
    ''' can run while sqlc holds an open transaction.
    ''' </summary>
    Public Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        Dim dtt As New DataTable()
        sql1 = ""
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE, " &
            "ISNULL(TL.CODMONEDA,0) AS CODMONEDA, ISNULL(TL.REDONDEO,0) AS REDONDEO " &
            " FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo & " AND TL.CODLISTABASE = " & codlista & " "

        Try
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlDataAdapter(cmd1)
            ' A failed query shows a message and returns the table partly filled or empty. The
            ' callers then treat that as having no dependents and skip propagation.
            da.Fill(dtt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc1)
        End Try
        Return dtt
    End Function

    ''' <summary>
    ''' Looks up a stored unit price for one product, list, currency, branch and company in
    ''' PRECIOCANTIDAD. It returns that price, or 0 when no row is found or the query fails. The
    ''' declared return type is String, so the value reaches the callers' Decimal variable through a
    ''' current-culture conversion.
    ''' </summary>
    Public Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String
        Dim dttt As New DataTable()
        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " &
            " FROM PRECIOCANTIDAD WHERE CODEMPRESA = " & codempresa & " AND CODMONEDA = " & codmoneda & "" &
            " AND CODLISTA = " & codlista & "  AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal & " "

        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlDataAdapter(cmd2)
            da.Fill(dttt)
            Try
                ' No matching row returns 0. The callers read 0 as "no price yet" and generate an
                ' INSERT.
                If dttt.Rows.Count = 0 Then
                    Return 0
                Else
                    ' With several quantity tiers in that list, only the first row returned is
                    ' read; any positive value counts as existing.
                    Return dttt.Rows(0).Item("PRECIOVENTA")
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

        ' Reached only after the outer Catch block, so a failed query also reports "not found".
        Return 0
    End Function

#End Region

End Class
