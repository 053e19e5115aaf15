''' <summary>
''' Writes sale prices and product records to a SQL Server database and reads product data back into
''' DataTables. Each writing method follows the same path: it replaces blank or zero inputs with
''' defaults, opens the shared connection through ser, and begins a named ReadCommitted transaction.
''' It then runs its statements on the shared command and passes that same command to
''' auditoria.InsertarTabla, so the audit row joins the transaction, before it commits, or rolls
''' back and returns False. Connection, command, transaction and result tables are instance fields,
''' so one instance must never run two calls at once.
''' </summary>
Public Class Precio

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection, command and transaction are shared by every method. Each method opens the
    ''' connection, points cmd at the connection and the new transaction, and closes the connection
    ''' again in its Finally block.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    Dim cmd As New SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' The two readers clear these tables and fill them again on each call, then return the same
    ''' object each time rather than a new table.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Used only by Modificar to load an image file into datos as one byte array before it is
    ''' written to the IMAGEN column.
    ''' </summary>
    Dim file As IO.FileStream
    Dim datos() As Byte
    Dim i As Integer

    ''' <summary>
    ''' Turns the SQL-literal style strings built by the callers into parameter values. Nothing, or
    ''' "NULL" in any case with surrounding spaces, becomes DBNull.Value. A value wrapped in single
    ''' quotes is unwrapped and its doubled quotes are collapsed, so "'a''b'" becomes a'b. Any other
    ''' value is returned as given, without trimming.
    ''' </summary>
    Private Function ValorParametro(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor.Trim().ToUpper() = "NULL" Then
            Return DBNull.Value
        End If
        Dim v As String = valor.Trim()
        ' The length check keeps a lone "'" from being taken as both the opening and the closing
        ' quote.
        If v.Length >= 2 AndAlso v.StartsWith("'") AndAlso v.EndsWith("'") Then
            Return v.Substring(1, v.Length - 2).Replace("''", "'")
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Inserts one PRECIO row and its audit entry in a single transaction. Returns True after the
    ''' commit, and False after a rollback or a failed rollback. Numeric inputs arrive as strings
    ''' and are only converted when they are bound as parameters.
    ''' </summary>
    Public Function Insertar(ByVal codTipocliente As String, ByVal codSucursal As String, ByVal codPrioridad As String, ByVal codProducto As String, ByVal codMoneda As String, ByVal codUsuario As String, _
                             ByVal codEmpresa As String, ByVal precioVenta As String, ByVal codLista As String, ByVal porcentaje As String, ByVal codListaBase As String, ByVal redondeo As String, _
                             ByVal estado As String, ByVal fecgra As String, ByVal vigenciaDesde As String, ByVal vigenciaHasta As String, ByVal precioPromocion As String, ByVal descripcionSucursal As String) As Boolean

        ' Comparing a String with 0 converts the string to a number first. A code of "0" is
        ' replaced by 1, while an empty or non-numeric code throws before any transaction is
        ' opened, so that exception reaches the caller.
        If codTipocliente = 0 Then
            codTipocliente = 1
        End If
        If codSucursal = 0 Then
            codSucursal = 1
        End If
        If codPrioridad = 0 Then
            codPrioridad = 1
        End If
        If codMoneda = 0 Then
            codMoneda = 1
        End If
        If codUsuario = 0 Then
            codUsuario = 1
        End If
        If codEmpresa = 0 Then
            codEmpresa = 1
        End If
        If codLista = 0 Then
            codLista = 1
        End If
        ' Unlike the other codes, a zero base list becomes "NULL", which ValorParametro binds as
        ' DBNull.
        If codListaBase = 0 Then
            codListaBase = "NULL"
        End If

        If vigenciaDesde = "" Then
            vigenciaDesde = "NULL"
        Else
            ' The date is wrapped in quotes with a midnight time appended. ValorParametro strips
            ' the quotes again, so the parameter receives "<date> 00:00:00.000" as a string, and
            ' the audit text below removes the quotes with Replace.
            vigenciaDesde = "'" & vigenciaDesde & " 00:00:00.000'"

        End If

        If precioPromocion = "" Then
            precioPromocion = "0"
        End If

        If vigenciaHasta = "" Then
            vigenciaHasta = "NULL"
        Else

            vigenciaHasta = "'" & vigenciaHasta & " 00:00:00.000'"
        End If

        ' From here on, any failure inside Try is handled by a rollback. An error while opening
        ' the connection or beginning the transaction is outside Try and reaches the caller.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' CANTIDADDESDE and CANTIDADHASTA are not taken from the caller. Every row inserted
            ' here covers the quantity range 0 to 999999.
            sql = "INSERT INTO PRECIO(" & _
            "codTipocliente,codSucursal,codPrioridad, " & vbCrLf & _
            "codProducto,codMoneda,codUsuario,codEmpresa, " & vbCrLf & _
            "precioVenta,codLista,porcentaje,codListaBase, " & vbCrLf & _
            "redondeo,estado,fecgra,vigenciaDesde, " & vbCrLf & _
            "vigenciaHasta,precioPromocion, CANTIDADDESDE, CANTIDADHASTA) VALUES (" & vbCrLf & _
            "@CODTIPOCLIENTE,@CODSUCURSAL,@CODPRIORIDAD," & vbCrLf & _
            "@CODPRODUCTO,@CODMONEDA,@CODUSUARIO,@CODEMPRESA," & vbCrLf & _
            "@PRECIOVENTA,@CODLISTA,@PORCENTAJE,@CODLISTABASE," & vbCrLf & _
            "@REDONDEO,@ESTADO,@FECGRA,@VIGENCIADESDE," & vbCrLf & _
            "@VIGENCIAHASTA,@PRECIOPROMOCION, 0, 999999)"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", ValorParametro(codTipocliente))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", ValorParametro(codSucursal))
            cmd.Parameters.AddWithValue("@CODPRIORIDAD", ValorParametro(codPrioridad))
            cmd.Parameters.AddWithValue("@CODPRODUCTO", ValorParametro(codProducto))
            cmd.Parameters.AddWithValue("@CODMONEDA", ValorParametro(codMoneda))
            cmd.Parameters.AddWithValue("@CODUSUARIO", ValorParametro(codUsuario))
            cmd.Parameters.AddWithValue("@CODEMPRESA", ValorParametro(codEmpresa))
            cmd.Parameters.AddWithValue("@PRECIOVENTA", ValorParametro(precioVenta))
            cmd.Parameters.AddWithValue("@CODLISTA", ValorParametro(codLista))
            cmd.Parameters.AddWithValue("@PORCENTAJE", ValorParametro(porcentaje))
            cmd.Parameters.AddWithValue("@CODLISTABASE", ValorParametro(codListaBase))
            cmd.Parameters.AddWithValue("@REDONDEO", ValorParametro(redondeo))
            cmd.Parameters.AddWithValue("@ESTADO", ValorParametro(estado))
            ' fecgra is bound as given, not through ValorParametro, so the text "NULL" is sent as
            ' a string here rather than as DBNull.
            cmd.Parameters.AddWithValue("@FECGRA", fecgra)
            cmd.Parameters.AddWithValue("@VIGENCIADESDE", ValorParametro(vigenciaDesde))
            cmd.Parameters.AddWithValue("@VIGENCIAHASTA", ValorParametro(vigenciaHasta))
            cmd.Parameters.AddWithValue("@PRECIOPROMOCION", ValorParametro(precioPromocion))
            cmd.ExecuteNonQuery()
            ' The parameters are cleared before the audit call because InsertarTabla receives this
            ' same command. Otherwise the INSERT parameters would still be attached when the audit
            ' statement runs.
            cmd.Parameters.Clear()

            ' The audit receives the values after the defaults have been applied, so a sucursal
            ' passed as 0 is recorded as 1. The three numeric flags are 1,0,0 here, 0,1,0 in both
            ' update methods and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Precio", "Sucursal = " & codSucursal & " Producto = " & codProducto & " Lista = " & codLista & " ", "PrecioVenta= " & precioVenta & " PrecioPromocion= " & precioPromocion & " Sucursal= " & descripcionSucursal & " FechaVigenciaDesde= (" & vigenciaDesde.Replace("'", "") & ") FechaVigenciaHasta= (" & vigenciaHasta.Replace("'", "") & ") ", 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                ' Rolls back to the savepoint named when the transaction began. If the rollback
                ' itself throws while the transaction still holds a connection, the method returns
                ' False at once, and the Finally block still runs, but no message box is shown.
                myTrans.Rollback("InsertarPrecio")
            Catch ex1 As Exception
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try


            ' The full exception text is shown in a modal box before False is returned, so the
            ' caller never receives the exception itself.
            MsgBox(ex.ToString)
            Return False

        Finally

            ' Runs on every exit path, so the next call starts with an empty parameter list and a
            ' closed connection.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)

        End Try

    End Function


    ''' <summary>
    ''' Despite the class name, this method updates the PRODUCTOS row whose CODPRODUCTO equals
    ''' codigo. It then sets or clears that row's image and writes an audit entry, all in one
    ''' transaction. Numeric Long and Integer arguments are concatenated straight into the SQL text.
    ''' String fields are bound as parameters.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, _
    ByVal codigoOriginal As String, ByVal codProveedor As Long, ByVal codFamilia As Long, ByVal codLinea As Long, ByVal codRubro As Long, ByVal numColor As String, ByVal co_codEmpresa As String, ByVal numtalle As String, ByVal ta_codempresa As String, ByVal codIva As Integer, ByVal codMedida As Integer, _
    ByVal codEstadoProducto As String, ByVal codMoneda As Integer, ByVal codDescuento As Integer, ByVal cuentaMercaderia As String, ByVal cuentaVenta As String, _
    ByVal cuentaCosto As String, _
    ByVal desProducto As String, ByVal fechaIngreso As String, ByVal productoActivo As Integer, _
    ByVal ultimoCosto As String, ByVal costoAnterior As String, ByVal porcenComi As String, ByVal stockMinimo As String, ByVal stockMaximo As String, _
    ByVal codigoBarra As String, ByVal numFamilia As String, ByVal numLinea As String, _
    ByVal numRubro As String, _
    ByVal ordenListaPrecio As String, _
    ByVal codUsuario As Long, ByVal codEmpresa As Long, _
    Optional ByVal direccionImagen As String = "") As Boolean

        ' A value of -1 is stored as 1, so PRODUCTOACTIVO receives 1 rather than -1.
        If productoActivo = -1 Then
            productoActivo = 1
        End If

        ' As in Insertar, the string is converted to a number for the comparison. An account of
        ' "0" becomes DBNull through ValorParametro, and an empty account throws before the
        ' transaction opens.
        If cuentaMercaderia = 0 Then
            cuentaMercaderia = "NULL"
        End If

        If cuentaVenta = 0 Then
            cuentaVenta = "NULL"
        End If

        If cuentaCosto = 0 Then
            cuentaCosto = "NULL"
        End If

        If codigoOriginal = "" Then
            codigoOriginal = ""
        End If

        ' Colour number and colour company are kept as a pair. If either one is empty, both become
        ' NULL, so a colour is never stored without its company and a company is never stored
        ' without its colour. The same pairing is applied to the size and its company below.
        If numColor = "" Then
            numColor = "NULL"
            co_codEmpresa = "NULL"
        End If

        If co_codEmpresa = "" Then
            co_codEmpresa = "NULL"
            numColor = "NULL"
        End If

        If numtalle = "" Then
            numtalle = "NULL"
            ta_codempresa = "NULL"
        End If

        If ta_codempresa = "" Then
            ta_codempresa = "NULL"
            numtalle = "NULL"
        End If

        If ordenListaPrecio = "" Then
            ordenListaPrecio = "0"
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "UPDATE PRODUCTOS SET CODRUBRO = " & codRubro & ", CODFAMILIA = " & codFamilia & ", CODLINEA = " & codLinea & ", "

            ' A NULL colour is written into the SQL text as the literal NULL. Any other colour is
            ' added as @NUMCOLOR, so the parameter exists only when the SQL text refers to it.
            If numColor = "NULL" Then
                sql = sql & "NUMCOLOR = " & numColor & ", "
            Else
                sql = sql & "NUMCOLOR = @NUMCOLOR, "
                cmd.Parameters.AddWithValue("@NUMCOLOR", numColor)
            End If

            ' COL_CODEMPRESA is always bound. When it was set to "NULL" above, ValorParametro
            ' turns it into DBNull.
            sql = sql & "COL_CODEMPRESA = @COL_CODEMPRESA, "
            cmd.Parameters.AddWithValue("@COL_CODEMPRESA", ValorParametro(co_codEmpresa))

            If numtalle = "NULL" Then
                sql = sql & "NUMTALLE = " & numtalle & ", "
            Else
                sql = sql & "NUMTALLE = @NUMTALLE, "
                cmd.Parameters.AddWithValue("@NUMTALLE", numtalle)
            End If

            ' FECGRA is set by the server with GETDATE(), not from a client value. The WHERE
            ' clause matches a single product code, so only that product is changed.
            sql = sql & "TAL_CODEMPRESA = @TAL_CODEMPRESA, CODIVA = " & codIva & ", CODMEDIDA = " & codMedida & ", CODMONEDA = " & _
            codMoneda & ", CODESTADOPRODUCTO = @CODESTADOPRODUCTO, CUENTAMERCADERIA = @CUENTAMERCADERIA, " & _
            "CUENTAVENTA = @CUENTAVENTA, CUENTACOSTO = @CUENTACOSTO, CODDESCUENTO = " & codDescuento & ", CODUSUARIO = " & codUsuario & ", " & _
            "CODEMPRESA = " & codEmpresa & ", DESPRODUCTO = @DESPRODUCTO, COSTOANTERIOR = @COSTOANTERIOR, ULTIMOCOSTO  = @ULTIMOCOSTO, STOCKMINIMO = @STOCKMINIMO, " & _
            "STOCKMAXIMO = @STOCKMAXIMO, FECHAINGRESO = @FECHAINGRESO, " & _
            "CODIGOORIGINAL = @CODIGOORIGINAL, CODPROVEEDOR = " & codProveedor & ", " & _
            " PRODUCTOACTIVO = " & productoActivo & ", ORDPRE = @ORDPRE, " & _
            "PORCENCOMI = @PORCENCOMI, FECGRA = GETDATE() " & _
            "WHERE CODPRODUCTO = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@TAL_CODEMPRESA", ValorParametro(ta_codempresa))
            cmd.Parameters.AddWithValue("@CODESTADOPRODUCTO", ValorParametro(codEstadoProducto))
            cmd.Parameters.AddWithValue("@CUENTAMERCADERIA", ValorParametro(cuentaMercaderia))
            cmd.Parameters.AddWithValue("@CUENTAVENTA", ValorParametro(cuentaVenta))
            cmd.Parameters.AddWithValue("@CUENTACOSTO", ValorParametro(cuentaCosto))
            ' The description, entry date and original code are bound unchanged. Their values are
            ' not passed through ValorParametro, so the text "NULL" would be stored as that
            ' string.
            cmd.Parameters.AddWithValue("@DESPRODUCTO", desProducto)
            cmd.Parameters.AddWithValue("@COSTOANTERIOR", ValorParametro(costoAnterior))
            cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ValorParametro(ultimoCosto))
            cmd.Parameters.AddWithValue("@STOCKMINIMO", ValorParametro(stockMinimo))
            cmd.Parameters.AddWithValue("@STOCKMAXIMO", ValorParametro(stockMaximo))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", fechaIngreso)
            cmd.Parameters.AddWithValue("@CODIGOORIGINAL", codigoOriginal)
            cmd.Parameters.AddWithValue("@ORDPRE", ValorParametro(ordenListaPrecio))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorParametro(porcenComi))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' When an image path is given, the file is read whole into datos and stored as an
            ' Image parameter. When no path is given, IMAGEN is set to NULL, so calling without
            ' direccionImagen removes any existing image.
            If direccionImagen <> "" Then
                file = New IO.FileStream(direccionImagen, IO.FileMode.Open)
                ' The array bound is Length - 1 because VB's ReDim takes the upper index. A
                ' 10-byte file gives indexes 0 to 9.
                ReDim datos(file.Length - 1)

                file.Read(datos, 0, file.Length)

                sql = ""
                sql = "UPDATE PRODUCTOS SET IMAGEN = @IMAGEN WHERE CODPRODUCTO = " & codigo & ""
                cmd.CommandText = sql
                ' @IMAGEN is added after the earlier Clear, so it is the only parameter on this
                ' statement.
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()
            Else
                sql = ""
                sql = "UPDATE PRODUCTOS SET IMAGEN = NULL WHERE CODPRODUCTO = " & codigo & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            auditoria.InsertarTabla("Precio", "Codigo de Barra = " & codigoBarra & " Codigo Original = " & codigoOriginal & " ", "Codigo Familia = " & numFamilia & " Codigo Linea =  " & numLinea & "  Codigo Rubro =  " & numRubro & "  Descripcion =  " & desProducto & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception
            ' Closes the image file if the failure happened after it was opened. The stream is a
            ' field, so it may also still refer to a file from an earlier call.
            If file IsNot Nothing Then file.Close()
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch ex1 As Exception
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try

            MsgBox(ex.ToString)
            Return False

        Finally


            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)


        End Try

    End Function

    ''' <summary>
    ''' Updates the sale and promotion prices, and their validity dates, on every PRECIO row that
    ''' matches the branch, product, company and list. It writes an audit entry in the same
    ''' transaction. All four key values are bound through ValorParametro.
    ''' </summary>
    Public Function Modificar_PRECIOS(ByVal sucursal As String, _
                                   ByVal codproducto As String, _
                                   ByVal EmpCodigo As String, _
                                   ByVal codlista As String, _
                                   ByVal precioventa As String, _
                                   ByVal preciopromocion As String, _
                                   ByVal vigenciaDesde As String, _
                                   ByVal vigenciaHasta As String, _
                                   ByVal codUsuario As String, _
                                   ByVal descripcionSucursal As String) As Boolean


        ' Here the connection and transaction are opened before the defaults are applied, unlike
        ' in Insertar and Modificar. Any failure after this point lands in the Catch block.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If precioventa = "" Then
            precioventa = "0"
        End If
        If preciopromocion = "" Then
            preciopromocion = "0"
        End If
        ' A promotion of exactly "0", including a blank value defaulted just above, clears both
        ' validity dates to DBNull. A value such as "0.00" does not equal "0", so the dates passed
        ' in are kept.
        If preciopromocion = "0" Then
            vigenciaDesde = "NULL"
            vigenciaHasta = "NULL"
        End If

        Try

            sql = ""
            ' This statement returns no row count, so a call that matches no rows still commits
            ' its audit entry and returns True.
            sql = "UPDATE PRECIO SET PRECIOVENTA = @PRECIOVENTA, " & vbCrLf & _
              " PRECIOPROMOCION = @PRECIOPROMOCION, FECGRA = GETDATE(), " & vbCrLf & _
              " VIGENCIADESDE = @VIGENCIADESDE, VIGENCIAHASTA = @VIGENCIAHASTA " & vbCrLf & _
              " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
              " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
              " AND CODEMPRESA = @CODEMPRESA " & vbCrLf & _
              " AND CODLISTA = @CODLISTA "

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@PRECIOVENTA", ValorParametro(precioventa))
            cmd.Parameters.AddWithValue("@PRECIOPROMOCION", ValorParametro(preciopromocion))
            cmd.Parameters.AddWithValue("@VIGENCIADESDE", ValorParametro(vigenciaDesde))
            cmd.Parameters.AddWithValue("@VIGENCIAHASTA", ValorParametro(vigenciaHasta))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", ValorParametro(sucursal))
            cmd.Parameters.AddWithValue("@CODPRODUCTO", ValorParametro(codproducto))
            cmd.Parameters.AddWithValue("@CODEMPRESA", ValorParametro(EmpCodigo))
            cmd.Parameters.AddWithValue("@CODLISTA", ValorParametro(codlista))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()


            ' The audit text shows the dates after this method's changes, so a zeroed promotion is
            ' logged with "(NULL)" for both dates.
            auditoria.InsertarTabla("Precio", "Sucursal = " & sucursal & " Producto = " & codproducto & " Lista = " & codlista & " ", "PrecioVenta = " & precioventa & " PrecioPromocion = " & preciopromocion & " Sucursal= " & descripcionSucursal & " FechaVigenciaDesde= (" & vigenciaDesde.Replace("'", "") & ") FechaVigenciaHasta= (" & vigenciaHasta.Replace("'", "") & ") ", 0, 1, 0, codUsuario, EmpCodigo, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception


            Try
                myTrans.Rollback("ModificarPrecio")
            Catch ex1 As Exception
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try


            MsgBox(ex.ToString)
            Return False

        Finally

            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)

        End Try


    End Function
    ''' <summary>
    ''' Deletes the product row with the given code from PRODUCTOS and writes a "Producto" audit
    ''' entry in one transaction. Returns True after the commit and False on any failure.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, _
                             ByVal codigoBarra As String, _
                             ByVal codigoOriginal As String, _
                             ByVal desProducto As String, _
                             ByVal numFamilia As String, _
                             ByVal numLinea As String, _
                             ByVal numRubro As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The code is concatenated into the SQL text rather than bound. This statement uses no
            ' parameters, so this method never clears the parameter list.
            sql = "" & _
            "DELETE FROM PRODUCTOS " & _
            "WHERE CODPRODUCTO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " & codigoOriginal & " ", "Codigo Familia = " & numFamilia & " Codigo Linea =  " & numLinea & " Codigo Rubro =  " & numRubro & "  Descripcion =  " & desProducto & " ", 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarProducto")
            Catch ex1 As Exception
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try


            ' Unlike the other methods, no message box is shown here. The caller only receives
            ' False.
            Return False
        Finally


            ser.Cerrar(sqlc)


        End Try

    End Function
    ''' <summary>
    ''' The argument is matched against CODEMPRESA, not CODPRODUCTO. The same DataTable instance is
    ''' cleared and returned on every call, so a table kept from an earlier call is emptied by the
    ''' next one. On error a message box is shown, and the table comes back empty or partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        ' The rows are cleared before the connection opens. If Abrir throws, the caller gets the
        ' exception and the table stays empty.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter

        sql = ""

        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            ' The adapter runs the SELECT on the open connection itself. Because the connection is
            ' already open, Fill leaves it open, and the Finally block closes it.
            da = New SqlClient.SqlDataAdapter(cmd)

            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)

        End Try

        Return dtCodigo


    End Function

    ''' <summary>
    ''' Loads one product, chosen by CODPRODUCTO, with the codes and descriptions of its related
    ''' rows into dtDescripcion. The same table is cleared and returned on every call. On error a
    ''' message box is shown and the table may be empty.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' Rubro, family, line, VAT, unit, currency, discount and product state use inner joins, so
        ' a product missing any of those rows returns no row at all. Colour, size, supplier and
        ' the three accounts use outer joins and fall back to 0 or an empty string. Style 103
        ' formats the entry date as dd/mm/yyyy.
        sql = " SELECT P.CODPRODUCTO AS CODPRODUCTO, " & _
              " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.CODIGOORIGINAL) AS CODIGOORIGINAL, " & _
              " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, P.PRODUCTOACTIVO AS PRODUCTOACTIVO, " & _
              " ISNULL(P.COSTOANTERIOR, 0) AS COSTOANTERIOR, " & _
              " ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, " & _
              " ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, " & _
              " ISNULL(P.PORCENCOMI, 0) AS PORCENCOMI, " & _
              " ISNULL(P.ORDPRE, 0) AS ORDENPRECIO, " & _
              " ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO,ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, " & _
              " ISNULL(PRO.CODPROVEEDOR,0) AS CODPROVEEDOR, " & _
              " ISNULL(RTRIM(PRO.NUMPROVEEDOR),'')  AS NUMPROVEEDOR, " & _
              " ISNULL(RTRIM(PRO.APELLIDO)+' '+ RTRIM(PRO.NOMBRE),'') AS DESPROVEEDOR, " & _
              " ISNULL(P.CUENTAMERCADERIA, 0) AS CUENTAMERCADERIA, " & _
              " ISNULL(RTRIM(CM.NUMPLANCUENTA),'') AS NUMPLANCUENTAMERCADERIA, " & _
              " ISNULL(RTRIM(CM.DESPLANCUENTA),'') AS DESPLANCUENTAMERCADERIA, " & _
              " ISNULL(P.CUENTAVENTA, 0) AS CUENTAVENTA, " & _
              " ISNULL(RTRIM(CV.NUMPLANCUENTA),'') AS NUMPLANCUENTAVENTA, " & _
              " ISNULL(RTRIM(CV.DESPLANCUENTA),'') AS DESPLANCUENTAVENTA, " & _
              " ISNULL(P.CUENTACOSTO, 0) AS CUENTACOSTO, " & _
              " ISNULL(RTRIM(CC.NUMPLANCUENTA),'') AS NUMPLANCUENTACOSTO, " & _
              " ISNULL(RTRIM(CC.DESPLANCUENTA),'') AS DESPLANCUENTACOSTO, " & _
              " R.CODRUBRO AS CODRUBRO, " & _
              " RTRIM(R.NUMRUBRO) AS NUMRUBRO, " & _
              " RTRIM(R.DESRUBRO) AS DESRUBRO, " & _
              " F.CODFAMILIA AS CODFAMILIA, " & _
              " RTRIM(F.NUMFAMILIA) AS NUMFAMILIA, " & _
              " RTRIM(F.DESFAMILIA) AS DESFAMILIA, " & _
              " L.CODLINEA AS CODLINEA, " & _
              " RTRIM(L.NUMLINEA) AS NUMLINEA, " & _
              " RTRIM(L.DESLINEA) AS DESLINEA, " & _
              " ISNULL(RTRIM(CO.NUMCOLOR), '') AS NUMCOLOR, " & _
              " ISNULL(RTRIM(CO.DESCOLOR), '') AS DESCOLOR, " & _
              " ISNULL(CO.CODEMPRESA, 0) AS CO_CODEMPRESA, " & _
              " ISNULL(RTRIM(TA.NUMTALLE), '') AS NUMTALLE, " & _
              " ISNULL(RTRIM(TA.DESTALLE), '') AS DESTALLE, " & _
              " ISNULL(TA.CODEMPRESA, 0) AS TA_CODEMPRESA, " & _
              " I.CODIVA AS CODIVA, " & _
              " RTRIM(I.NUMIVA) AS NUMIVA, " & _
              " RTRIM(I.DESIVA) AS DESIVA, " & _
              " ME.CODMEDIDA AS CODMEDIDA, " & _
              " RTRIM(ME.NUMMEDIDA) AS NUMMEDIDA, " & _
              " RTRIM(ME.DESMEDIDA) AS DESMEDIDA, " & _
              " MO.CODMONEDA AS CODMONEDA, " & _
              " RTRIM(MO.NUMMONEDA) AS NUMMONEDA, " & _
              " RTRIM(MO.DESMONEDA) AS DESMONEDA, " & _
              " E.CODESTADOPRODUCTO AS CODESTADOPRODUCTO, " & _
              " RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADOPRODUCTO, " & _
              " RTRIM(E.DESESTADOPRODUCTO) AS DESESTADOPRODUCTO, " & _
              " D.CODDESCUENTO AS CODDESCUENTO, " & _
              " RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO, " & _
              " D.PORCENTAJEDESCUENTO AS PORCENTAJEDESCUENTO, " & _
              " ISNULL(IMAGEN, '') AS IMAGEN " & _
              " FROM PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO " & _
              " INNER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & _
              " INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " & _
              " INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              " INNER JOIN UNIDADMEDIDA ME ON P.CODMEDIDA = ME.CODMEDIDA " & _
              " INNER JOIN MONEDA MO ON P.CODMONEDA = MO.CODMONEDA " & _
              " INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & _
              " INNER JOIN ESTADOPRODUCTO E ON P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " & _
              " LEFT OUTER JOIN TALLE TA ON P.NUMTALLE = TA.NUMTALLE AND TA.CODEMPRESA = P.CODEMPRESA " & _
              " LEFT OUTER JOIN COLOR CO ON P.NUMCOLOR = CO.NUMCOLOR AND CO.CODEMPRESA = P.CODEMPRESA " & _
              " LEFT OUTER JOIN PROVEEDOR PRO ON P.CODPROVEEDOR = PRO.CODPROVEEDOR " & _
              " LEFT OUTER JOIN PLANCUENTAS CM ON P.CUENTAMERCADERIA = CM.CODPLANCUENTA " & _
              " LEFT OUTER JOIN PLANCUENTAS CV ON P.CUENTAVENTA = CV.CODPLANCUENTA " & _
              " LEFT OUTER JOIN PLANCUENTAS CC ON P.CUENTACOSTO = CC.CODPLANCUENTA " & _
              " WHERE P.CODPRODUCTO = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Only the columns named in the SELECT are added to the table on its first fill. Later
            ' fills reuse that schema because only the rows are cleared.
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function

End Class
