' Reads and writes flyer images in the IMAGENFLYER table, and also product, price and branch-stock
' rows, over SQL Server connections taken from ser.Abrir and handed back through ser.Cerrar. Each
' write method opens a connection and starts a named transaction on it. It runs every statement
' through one command, so parameters added early are still attached to later statements, then
' commits or rolls back by that name. Image bytes go from a file on disk into a parameter of a
' second UPDATE in the same transaction, so a row and its picture are committed together. The
' connection, transaction, dataset, reader and file stream live in shared fields, and each call
' overwrites what the previous call left there.
Imports System.Data.SqlClient

Public Class ImagenFlyer


    Private sql As String
    ''' <summary>
    ''' Gives open connections through Abrir and takes them back through Cerrar; recorrerPedido
    ''' replaces this instance with a new one.
    ''' </summary>
    Private ser As New BD.ABD
    ''' <summary>
    ''' Used for the next-code calculation (Maximo), code lookups by number (Validar_Tabla) and
    ''' reading stored prices (TraeImporte).
    ''' </summary>
    Private max As New Funcion.Funcion
    Private SentFuncion2 As New Funcion.Cadenas

    ''' <summary>
    ''' Shared command used by recorrerPedido and GeneracionCodigo; the write methods declare their
    ''' own local cmd instead.
    ''' </summary>
    Private cmd As SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    ''' <summary>
    ''' Set by each write method before its Try, so the Catch can roll back the transaction that
    ''' method started.
    ''' </summary>
    Private myTrans As SqlTransaction

    Private strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture, used to parse the current time into b.
    ''' </summary>
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha As DateTime
    Private b As DateTime


    'Archivos
    Private file As IO.FileStream
    ''' <summary>
    ''' Holds a whole image file; it is resized to the file's length before each read.
    ''' </summary>
    Private datos() As Byte
    '*************************************************************
    Public Function Insertar(ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal desImagen As String, ByVal numImagen As String, ByVal imagen As String, ByVal codProveedor As Long, ByVal direccionImagen As String,
                             ByVal fechadesde As String, ByVal fechahasta As String, ByVal asuntocorreo As String) As Boolean

        ' Inserts one flyer row and then sets or clears its image, both inside the
        ' InsertarImagenFlyer transaction; returns True only after the commit has succeeded.
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The transaction name given here is the same text passed to Rollback in the Catch below.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImagenFlyer")

        cmd.Connection = cnn
        cmd.Transaction = myTrans
        'Generar el codigo
        Dim codImagen As Long
        ' The new code is one more than the value max.Maximo returns for CODIMAGEN in IMAGENFLYER.
        ' It is computed before the Try, so an error at this step is not handled by this method.
        codImagen = max.Maximo("CODIMAGEN", "IMAGENFLYER") + 1
        'Formatear Fecha
        b = DateTime.Parse(Now, formato)
        strFecha = CStr(b)
        Dim valorAsunto As Object
        ' VB treats Nothing as equal to an empty string, so both a missing and an empty subject
        ' store a database null in ASUNTOCORREO.
        If asuntocorreo = "" Then
            valorAsunto = DBNull.Value

        Else
            valorAsunto = asuntocorreo

        End If

        Try

            sql = ""
            ' Numeric codes are joined into the SQL text, while free text goes through parameters.
            ' If(x, "") turns a Nothing argument into an empty string before it is bound.
            sql = "INSERT INTO IMAGENFLYER(CODIMAGEN, CODPROVEEDOR, DESIMAGEN, NUMIMAGEN, CODEMPRESA, CODUSUARIO, FECGRA, FECHADESDE, FECHAHASTA, ASUNTOCORREO)" & vbCrLf &
                                                            "VALUES ( " & codImagen & ", " & codProveedor & ", @DESIMAGEN, @NUMIMAGEN, @CODEMPRESA, " & codUsuario & ", GETDATE(), @FECHADESDE, @FECHAHASTA, @ASUNTOCORREO)"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESIMAGEN", If(desImagen, ""))
            cmd.Parameters.AddWithValue("@NUMIMAGEN", If(numImagen, ""))
            ' ValorONulo turns the literal text NULL into a database null; any other company value
            ' is sent as given.
            cmd.Parameters.AddWithValue("@CODEMPRESA", ValorONulo(codEmpresa))
            cmd.Parameters.AddWithValue("@FECHADESDE", If(fechadesde, ""))
            cmd.Parameters.AddWithValue("@FECHAHASTA", If(fechahasta, ""))
            cmd.Parameters.AddWithValue("@ASUNTOCORREO", valorAsunto)
            cmd.ExecuteNonQuery()

            '**************************************************
            If direccionImagen <> "" Then
                'Si hay imagen, actualizo

                file = New IO.FileStream(direccionImagen, IO.FileMode.Open)
                ' VB array bounds are inclusive, so sizing to Length - 1 gives exactly Length
                ' elements: a 2048-byte file gives indices 0 to 2047.
                ReDim datos(file.Length - 1)
                file.Read(datos, 0, file.Length)
                sql = ""
                ' The same command is reused, so the parameters from the INSERT are still attached
                ' and sent along; only @IMAGEN is referenced by this statement.
                sql = ("UPDATE IMAGENFLYER SET IMAGEN = @IMAGEN WHERE CODIMAGEN = " & codImagen & "") & ""
                cmd.CommandText = sql
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()

            Else
                'Si no hay imagen, limpio el campo
                sql = ""
                ' With no path given, IMAGEN is set to NULL for the new row inside the same
                ' transaction.
                sql = ("UPDATE IMAGENFLYER SET IMAGEN = NULL WHERE CODIMAGEN = " & codImagen & "") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()


            End If


            '**************************************************
            myTrans.Commit()
            Insertar = True

        Catch ex As Exception

            Try
                myTrans.Rollback("InsertarImagenFlyer")
            Catch ep As SqlException
                'No se pudo retroceder la transacción.
                If myTrans.Connection IsNot Nothing Then
                    ' If the rollback itself fails while the transaction still has its connection,
                    ' the method returns False without showing the error; Finally still runs.
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Insertar = False
        Finally
            ' Closes whatever stream the shared field holds, including one left by an earlier
            ' call; closing a FileStream that is already closed has no effect.
            If file IsNot Nothing Then file.Close()
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes a flyer by its code in the EliminarImagen transaction. The key arrives as text and
    ''' is sent as a parameter. A key that matches no row still commits and returns True, because
    ''' the affected-row count is not checked. On failure nothing is shown; the caller only gets
    ''' False.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarImagen")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = "DELETE FROM IMAGENFLYER WHERE CODIMAGEN = @CODIMAGEN"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODIMAGEN", If(valor_de_la_clave_primaria, ""))
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Eliminar = True

        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarImagen")
            Catch ep As SqlException
                'No se pudo retroceder la transacción.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Updates a product row, its image, and its two stored sale prices for one branch and
    ''' currency, all in the ModificarProducto transaction. An empty path (the default) clears the
    ''' product image.
    ''' </summary>
    Public Function Modificar_ANTES(ByVal codSucursal As Long, ByVal codProducto As Long, ByVal codRubro As Long, ByVal codFamilia As Long, ByVal codLinea As Long, ByVal NUMCOLOR As String, ByVal COL_CODEMPRESA As String, ByVal NUMTALLE As String, ByVal TAL_CODEMPRESA As String, ByVal codIva As Long, ByVal codMedida As Long, ByVal codMoneda As Long, ByVal codEstadoProducto As String, ByVal cuentaMercaderia As String, ByVal cuentaVenta As String, ByVal cuentaCosto As String, ByVal codDescuento As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal desProducto As String, ByVal codigoBarra As String, ByVal costoAnterior As String, ByVal stockMinimo As String, ByVal stockMaximo As String, ByVal fechaIngreso As String, ByVal codigoOriginal As String, ByVal productoActivo As String, ByVal ultimoCosto As String, ByVal porcenComi As String, ByVal imagen As String, ByVal codProveedor As Long, ByVal ordenListaPrecio As String, ByVal PrecioMay As String, ByVal PrecioMin As String, Optional ByVal direccionImagen As String = "") As Boolean


        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProducto")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        'Formatear Fecha
        b = DateTime.Parse(Now, formato)
        strFecha = CStr(b)

        Try
        ' The text is converted to a number for this comparison, so "0" counts as zero. Text
        ' that is not a number raises an error here, which the Catch below handles. A zero
        ' account is written as a database null through ValorONulo.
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

        ' An empty price-list order is stored as 0.
        If ordenListaPrecio = "" Then
            ordenListaPrecio = "0"
        End If

        ' An empty size or colour becomes the marker text NULL. The statement below then writes a
        ' literal SQL NULL for it instead of adding a parameter.
        If NUMTALLE = "" Then
            NUMTALLE = "NULL"

        End If
        If NUMCOLOR = "" Then
            NUMCOLOR = "NULL"

        End If



            sql = ""
            sql = "UPDATE PRODUCTOS SET CODRUBRO = " & codRubro & ", CODFAMILIA = " & codFamilia & ", CODLINEA = " & codLinea & ", "
            If NUMCOLOR = "NULL" Then
                sql = sql & "NUMCOLOR = " & NUMCOLOR & ", "
            Else
                sql = sql & "NUMCOLOR = @NUMCOLOR, "
                cmd.Parameters.AddWithValue("@NUMCOLOR", NUMCOLOR)
            End If

            sql = sql & "COL_CODEMPRESA = @COL_CODEMPRESA, "
            cmd.Parameters.AddWithValue("@COL_CODEMPRESA", ValorONulo(COL_CODEMPRESA))

            If NUMTALLE = "NULL" Then
                sql = sql & "NUMTALLE = " & NUMTALLE & ", "
            Else
                sql = sql & "NUMTALLE = @NUMTALLE, "
                cmd.Parameters.AddWithValue("@NUMTALLE", NUMTALLE)
            End If


            ' Every @name in this text needs a matching parameter added below before
            ' ExecuteNonQuery. The @CODEMPRESA added here is also used by the price statements
            ' further down, which add no company parameter of their own.
            sql = sql & "TAL_CODEMPRESA = @TAL_CODEMPRESA, CODIVA = " & codIva & ", CODMEDIDA = " & codMedida & ", CODMONEDA = " & codMoneda & ", CODESTADOPRODUCTO = @CODESTADOPRODUCTO, CUENTAMERCADERIA = @CUENTAMERCADERIA, CUENTAVENTA = @CUENTAVENTA,  CUENTACOSTO = @CUENTACOSTO, CODDESCUENTO = " & codDescuento & ", CODUSUARIO = " & codUsuario & ", CODEMPRESA = @CODEMPRESA, DESPRODUCTO = @DESPRODUCTO, COSTOANTERIOR = @COSTOANTERIOR, ULTIMOCOSTO  = @ULTIMOCOSTO, STOCKMINIMO = @STOCKMINIMO, STOCKMAXIMO = @STOCKMAXIMO, FECHAINGRESO = @FECHAINGRESO, CODIGOORIGINAL = @CODIGOORIGINAL, CODPROVEEDOR = " & codProveedor & ",  PRODUCTOACTIVO = @PRODUCTOACTIVO, ORDPRE = @ORDPRE, PORCENCOMI = @PORCENCOMI, FECGRA = GETDATE() WHERE CODPRODUCTO = " & codProducto & "" & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@TAL_CODEMPRESA", ValorONulo(TAL_CODEMPRESA))
            cmd.Parameters.AddWithValue("@CODESTADOPRODUCTO", ValorONulo(codEstadoProducto))
            cmd.Parameters.AddWithValue("@CUENTAMERCADERIA", ValorONulo(cuentaMercaderia))
            cmd.Parameters.AddWithValue("@CUENTAVENTA", ValorONulo(cuentaVenta))
            cmd.Parameters.AddWithValue("@CUENTACOSTO", ValorONulo(cuentaCosto))
            cmd.Parameters.AddWithValue("@CODEMPRESA", ValorONulo(codEmpresa))
            cmd.Parameters.AddWithValue("@COSTOANTERIOR", ValorONulo(costoAnterior))
            cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ValorONulo(ultimoCosto))
            cmd.Parameters.AddWithValue("@STOCKMINIMO", ValorONulo(stockMinimo))
            cmd.Parameters.AddWithValue("@STOCKMAXIMO", ValorONulo(stockMaximo))
            cmd.Parameters.AddWithValue("@PRODUCTOACTIVO", ValorONulo(productoActivo))
            cmd.Parameters.AddWithValue("@ORDPRE", ValorONulo(ordenListaPrecio))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorONulo(porcenComi))
            cmd.Parameters.AddWithValue("@DESPRODUCTO", If(desProducto, ""))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", If(fechaIngreso, ""))
            cmd.Parameters.AddWithValue("@CODIGOORIGINAL", If(codigoOriginal, ""))
            cmd.ExecuteNonQuery()

            '**************************************************
            If direccionImagen <> "" Then
                'Si hay imagen, actualizo

                file = New IO.FileStream(direccionImagen, IO.FileMode.Open)
                ReDim datos(file.Length - 1)
                file.Read(datos, 0, file.Length)
                sql = ""
                ' Runs on the same command, so every product parameter added above is still
                ' attached alongside @IMAGEN.
                sql = ("UPDATE PRODUCTOS SET IMAGEN = @IMAGEN WHERE CODPRODUCTO = " & codProducto & "") & ""
                cmd.CommandText = sql
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()

            Else
                'Si no hay imagen, limpio el campo
                sql = ""
                sql = ("UPDATE PRODUCTOS SET IMAGEN = NULL WHERE CODPRODUCTO = " & codProducto & "") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()


            End If


            '**************************************************

            Dim codTipoClienteMayorista As Long
            ' Looks up the client-type code whose NUMTIPOCLIENTE is 1 for the company; the next
            ' lookup uses 2, and the third finds the PRECIOPRIORIDAD entry with ORDEN 1. A zero
            ' result returns False before the commit, and the product and image updates already
            ' run are rolled back when Finally closes the connection with the transaction still
            ' pending.
            codTipoClienteMayorista = max.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "1", codEmpresa, True)
            If codTipoClienteMayorista = 0 Then

                Return False
            End If


            Dim codTipoClienteMinorista As Long
            codTipoClienteMinorista = max.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "2", codEmpresa, True)
            If codTipoClienteMinorista = 0 Then

                Return False
            End If


            Dim codListaPrecio As Long
            codListaPrecio = max.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "ORDEN", "1", codEmpresa, True)
            If codListaPrecio = 0 Then

                Return False
            End If

            Dim PrecioMayorista As Decimal = 0
            Dim PrecioMinorista As Decimal = 0

            sql = ""
            ' The fifth argument is one text: the company code followed by extra AND conditions
            ' for client type, branch and currency.
            PrecioMayorista = max.TraeImporte("PRECIOVENTA", "PRECIO", "CODPRODUCTO", codProducto, codEmpresa & " AND CODTIPOCLIENTE = " & codTipoClienteMayorista & " AND CODSUCURSAL = " & codSucursal & "  AND CODMONEDA = " & codMoneda & " ")
            ' Val reads the leading number of the text, so "1500" and "1500abc" both give 1500. If
            ' that equals the stored price, nothing is written for this client type. If the stored
            ' price is 1500 and PrecioMay is "1600", the upsert below runs.
            If Val(PrecioMay) <> PrecioMayorista Then

                ' The batch inserts a PRECIO row when none exists for this client type, branch,
                ' product, currency and company, and otherwise updates its price, user and FECGRA.
                ' The INSERT names no columns, so its values must follow PRECIO's column order.
                sql = "IF NOT EXISTS(SELECT CODTIPOCLIENTE FROM PRECIO WHERE CODTIPOCLIENTE = " & codTipoClienteMayorista & " AND CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODMONEDA = " & codMoneda & " AND CODEMPRESA = @CODEMPRESA)" & vbCrLf
                sql = sql & " BEGIN " & vbCrLf
                sql = sql & "INSERT INTO PRECIO VALUES(" & codTipoClienteMayorista & "," & codSucursal & "," & codListaPrecio & "," & codProducto & "," & codMoneda & "," & codUsuario & ",@CODEMPRESA,@PRECIOMAY,GETDATE())" & vbCrLf
                sql = sql & " END " & vbCrLf
                sql = sql & " ELSE " & vbCrLf
                sql = sql & " BEGIN " & vbCrLf
                sql = sql & " UPDATE PRECIO SET PRECIOVENTA =@PRECIOMAY, FECGRA = GETDATE(), CODUSUARIO =" & codUsuario & " WHERE CODTIPOCLIENTE = " & codTipoClienteMayorista & " AND CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODMONEDA = " & codMoneda & " AND CODEMPRESA = @CODEMPRESA" & vbCrLf
                sql = sql & " END "
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@PRECIOMAY", ValorONulo(PrecioMay))
                cmd.ExecuteNonQuery()

            End If


            sql = ""
            PrecioMinorista = max.TraeImporte("PRECIOVENTA", "PRECIO", "CODPRODUCTO", codProducto, codEmpresa & " AND CODTIPOCLIENTE = " & codTipoClienteMinorista & " AND CODSUCURSAL = " & codSucursal & "  AND CODMONEDA = " & codMoneda & " ")

            ' Same comparison and upsert for the client type found with number 2; an @PRECIOMAY
            ' added above stays on the command but is not referenced by this batch.
            If Val(PrecioMin) <> PrecioMinorista Then

                sql = " IF NOT EXISTS(SELECT CODTIPOCLIENTE FROM PRECIO WHERE CODTIPOCLIENTE = " & codTipoClienteMinorista & " AND CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODMONEDA = " & codMoneda & " AND CODEMPRESA = @CODEMPRESA)" & vbCrLf
                sql = sql & " BEGIN " & vbCrLf
                sql = sql & "INSERT INTO PRECIO VALUES(" & codTipoClienteMinorista & "," & codSucursal & "," & codListaPrecio & "," & codProducto & "," & codMoneda & "," & codUsuario & ",@CODEMPRESA,@PRECIOMIN,GETDATE())" & vbCrLf
                sql = sql & " END " & vbCrLf
                sql = sql & " ELSE " & vbCrLf
                sql = sql & " BEGIN " & vbCrLf
                sql = sql & " UPDATE PRECIO SET PRECIOVENTA =@PRECIOMIN, FECGRA = GETDATE(), CODUSUARIO =" & codUsuario & " WHERE CODTIPOCLIENTE = " & codTipoClienteMinorista & " AND CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODMONEDA = " & codMoneda & " AND CODEMPRESA = @CODEMPRESA" & vbCrLf
                sql = sql & " END "
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@PRECIOMIN", ValorONulo(PrecioMin))
                cmd.ExecuteNonQuery()
            End If


            ' Reached only when all three lookups returned a non-zero code and every statement
            ' ran.
            myTrans.Commit()
            Modificar_ANTES = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarProducto")
            Catch ep As SqlException
                'No se pudo retroceder la transacción.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Modificar_ANTES = False
        Finally
            If file IsNot Nothing Then file.Close()
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Edits a flyer in the ModificarImagenFlyer transaction. The first statement changes only
    ''' DESIMAGEN, CODUSUARIO, FECGRA and ASUNTOCORREO. The image is replaced when a path is given
    ''' and set to NULL when the path is empty, so saving without choosing a file removes the stored
    ''' picture.
    ''' </summary>
    Public Function Modificar(ByVal codImagen As Integer, ByVal codusuario As Integer, ByVal codEmpresa As String, ByVal desImagen As String, ByVal numImagen As String, ByVal imagen As String, ByVal codProveedor As Long, ByVal direccionImagen As String,
                              ByVal fechadesde As String, ByVal fechahasta As String, ByVal asuntocorreo As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarImagenFlyer")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        'Formatear Fecha
        b = DateTime.Parse(Now, formato)
        strFecha = CStr(b)
        Dim valorAsunto As Object
        If asuntocorreo = "" Then
            valorAsunto = DBNull.Value

        Else
            valorAsunto = asuntocorreo

        End If

        Try
            sql = ""
            sql = "UPDATE IMAGENFLYER SET DESIMAGEN =  @DESIMAGEN, CODUSUARIO = " & codusuario & ",  FECGRA = GETDATE(), ASUNTOCORREO = @ASUNTOCORREO WHERE CODIMAGEN = " & codImagen & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@DESIMAGEN", If(desImagen, ""))
            cmd.Parameters.AddWithValue("@ASUNTOCORREO", valorAsunto)
            cmd.ExecuteNonQuery()

            '**************************************************
            If direccionImagen <> "" Then
                'Si hay imagen, actualizo

                file = New IO.FileStream(direccionImagen, IO.FileMode.Open)
                ReDim datos(file.Length - 1)
                file.Read(datos, 0, file.Length)
                sql = ""
                sql = ("UPDATE IMAGENFLYER SET IMAGEN = @IMAGEN WHERE CODIMAGEN = " & codImagen & "") & ""
                cmd.CommandText = sql
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()

            Else
                'Si no hay imagen, limpio el campo
                sql = ""
                sql = ("UPDATE IMAGENFLYER SET IMAGEN = NULL WHERE CODIMAGEN = " & codImagen & "") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()


            End If


            '**************************************************
            myTrans.Commit()
            Modificar = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarImagenFlyer")
            Catch ep As SqlException
                'No se pudo retroceder la transacción.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Modificar = False
        Finally
            If file IsNot Nothing Then file.Close()
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Returns one table with a single CODIMAGEN column holding the company's flyer codes in
    ''' ascending order. There is no Try here, so a database error reaches the caller.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet

        cnn = New SqlConnection
        da = New SqlDataAdapter
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT CODIMAGEN FROM IMAGENFLYER WHERE CODEMPRESA = " & cod_empresa & " ORDER BY CODIMAGEN "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function
    ''' <summary>
    ''' Loads one flyer together with its supplier's name and number. Style 103 turns the dates into
    ''' dd/mm/yyyy text, and ISNULL gives an empty string when a date is null. The INNER JOIN leaves
    ''' the table empty when the flyer's supplier row does not exist.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        Dim fecha As String
        fecha = Now.ToShortDateString
        sql = ""
        sql = "SELECT " & vbCrLf &
              "IM.CODPROVEEDOR AS CODPROVEEDOR," & vbCrLf &
              "IM.IMAGEN AS IMAGEN, " & vbCrLf &
              "ISNULL(CONVERT(VARCHAR(10), IM.FECHADESDE,103),'') AS FECHADESDE," & vbCrLf &
              "ISNULL(CONVERT(VARCHAR(10),IM.FECHAHASTA,103),'') AS FECHAHASTA,  " & vbCrLf &
              "RTRIM(LTRIM(IM.DESIMAGEN)) AS DESIMAGEN, " & vbCrLf &
              "RTRIM(LTRIM(IM.NUMIMAGEN)) AS NUMIMAGEN," & vbCrLf &
              "RTRIM(LTRIM(P.NOMBRE)) +' '+ RTRIM(LTRIM(APELLIDO)) AS NOMBREPROVEEDOR," & vbCrLf &
              "RTRIM(LTRIM(P.NUMPROVEEDOR)) AS NUMPROVEEDOR, ISNULL(RTRIM(LTRIM(IM.ASUNTOCORREO)),'') AS ASUNTOCORREO " & vbCrLf &
              "FROM IMAGENFLYER IM" & vbCrLf &
              "INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = IM.CODPROVEEDOR" & vbCrLf &
              "WHERE IM.CODIMAGEN = " & codigo_de_busqueda & "" & ""

        Try

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)

        End Try
        Return ds

    End Function
    ''' <summary>
    ''' The reader is returned open on its own connection. The caller must close it, which also
    ''' closes the connection.
    ''' </summary>
    Public Function recorrerPedido(ByVal codproducto As Long) As SqlDataReader
        ' A fresh ABD instance replaces the shared one before the connection is opened.
        ser = New BD.ABD()

        cnn = ser.Abrir()
        sql = ""
        ' Aggregates without GROUP BY always give exactly one row. It holds the latest delivery
        ' deadline still in the future, as dd/mm/yyyy text, and the summed quantity. When the
        ' product has no pending import order lines, these are an empty string and 0.
        sql = "SELECT isnull(convert(varchar(10), MAX(plazoEntrega), 103),'') as FECHAESTIMADA, " & vbCrLf &
                   "ISNULL(SUM(CANTIDAD),0) AS CANTIDAD" & vbCrLf &
                   "FROM PEDIDOIMPORTACION P,PEDIDOIMPORTACIONDETALLE PD " & vbCrLf &
                   "WHERE P.CODPEDIDOIMPORTACION = PD.CODPEDIDOIMPORTACION " & vbCrLf &
                   "AND CODPRODUCTO= " & codproducto & " AND PLAZOENTREGA > GETDATE() "

        Try

            cmd = New SqlCommand(Me.sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Creates the missing PRODUCTOSUCURSAL rows for every product of a company, in one branch or
    ''' in all of them, and returns how many rows were inserted.
    ''' </summary>
    Public Function GeneracionCodigo(ByVal Fecha As String, ByVal Sucursal As Long, ByVal EmpCodigo As Long) As Long
        cnn = New SqlConnection
        cnn = ser.Abrir()
        cmd = New SqlCommand
        cmd.CommandType = CommandType.Text
        ' Allows up to 300 seconds, because the batch walks every product and branch pair row by
        ' row.
        cmd.CommandTimeout = 300
        cmd.Connection = cnn
        ' The text date is cast to DATETIME on the server, so how it is read follows that
        ' session's date settings. A Sucursal of 0 selects every branch of the company; any other
        ' value selects only that branch. The branch cursor is declared, closed and deallocated
        ' inside the product loop so it can be declared again for the next product. For example, 3
        ' products, Sucursal 0, 2 branches and one pair already present give 5 inserts and a
        ' CONTADOR of 5.
        sql = " DECLARE @CODSUCURSAL NUMERIC(18,5) " &
            " DECLARE @SUCURSAL NUMERIC(18,5) " &
            " DECLARE @CONTADOR NUMERIC(18,5) " &
            " DECLARE @CODPRODUCTO NUMERIC(18,5) " &
            " DECLARE @FECHA DATETIME " &
            " DECLARE @CODEMPRESA NUMERIC(18,5) " &
            " SET @FECHA = CAST(@FECHATEXTO AS DATETIME) " &
            " SET @CODSUCURSAL =" & Sucursal & " " &
            " SET @CODEMPRESA =" & EmpCodigo & " " &
            " SET @CONTADOR = 0 " &
            " DECLARE CURSOR_PRODUCTO CURSOR DYNAMIC FOR " &
            " SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = @CODEMPRESA " &
            " OPEN CURSOR_PRODUCTO " &
            " FETCH NEXT FROM CURSOR_PRODUCTO INTO @CODPRODUCTO " &
            " WHILE @@FETCH_STATUS = 0 " &
            " BEGIN " &
            " IF @CODSUCURSAL = 0 " &
            " BEGIN " &
            " DECLARE CURSOR_SUCURSAL CURSOR DYNAMIC FOR " &
            " SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = @CODEMPRESA " &
            " END " &
            " ELSE " &
            " BEGIN " &
            " DECLARE CURSOR_SUCURSAL CURSOR DYNAMIC FOR " &
            " SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = @CODEMPRESA AND CODSUCURSAL = @CODSUCURSAL " &
            " END " &
            " OPEN CURSOR_SUCURSAL " &
            " FETCH NEXT FROM CURSOR_SUCURSAL INTO @SUCURSAL " &
            " WHILE @@FETCH_STATUS = 0 " &
            " BEGIN " &
            " IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @SUCURSAL) " &
            " BEGIN " &
            " INSERT INTO PRODUCTOSUCURSAL VALUES(@CODPRODUCTO,@SUCURSAL,0,0,@FECHA,NULL,GETDATE(),0) " &
            " SET @CONTADOR = @CONTADOR + 1 " &
            " END " &
            " FETCH NEXT FROM CURSOR_SUCURSAL INTO @SUCURSAL " &
            " END " &
            " CLOSE CURSOR_SUCURSAL " &
            " DEALLOCATE CURSOR_SUCURSAL " &
            " FETCH NEXT FROM CURSOR_PRODUCTO INTO @CODPRODUCTO " &
            " END " &
            " CLOSE CURSOR_PRODUCTO " &
            " DEALLOCATE CURSOR_PRODUCTO " &
            " SELECT @CONTADOR AS CONTADOR "
        cmd.CommandText = sql
        ' A Nothing date becomes an empty string before the server casts it.
        cmd.Parameters.AddWithValue("@FECHATEXTO", If(Fecha, ""))
        Try
            dr = cmd.ExecuteReader
            ' The batch ends with one SELECT, so one row is expected. If none is read, the
            ' function ends without a Return and yields 0. CONTADOR is numeric(18,5) and is
            ' converted to Long on return.
            If dr.HasRows() Then
                dr.Read()
                Return dr.Item("CONTADOR")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' No transaction wraps the batch, so rows inserted before an error stay in place; the
            ' function then returns 10.
            Return 10
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Turns the marker text NULL, which callers set for empty or zero values, into DBNull.Value so
    ''' the parameter stores a database null. Every other string, including an empty one, is
    ''' returned unchanged.
    ''' </summary>
    Private Shared Function ValorONulo(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function


End Class
