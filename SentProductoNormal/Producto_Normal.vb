' Stores and reads products in a SQL Server database. It inserts, updates and deletes PRODUCTOS
' rows, each with an audit entry; loads one product's details, prices and branch stock; and writes
' a PLU text export grouped by line and family. Each write method turns its arguments into values
' or the "NULL" marker, opens sqlc through ser and begins a named transaction. It then runs its
' statements and the audit call on the shared cmd, commits or rolls back, and closes in Finally.
' The loaders clear and refill DataTables kept as fields and return those same objects.
Imports System.Windows.Forms
Imports BD
Imports Funcion
Imports SentAuditoria

Public Class Producto_Normal
    Dim objFuncion As New Funcion.Funcion
    Dim objCadenas As New Funcion.Cadenas
    Dim auditoria As New Auditoria
    ''' <summary>
    ''' ser.Abrir(sqlc) and ser.Cerrar(sqlc) bracket the writes, the DataTable loaders and the
    ''' export; the two DataSet methods instead take their connection from the parameterless
    ''' ser.Abrir.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' sqlc, cmd and myTrans are shared by every method of the instance. Each method that uses cmd
    ''' rebinds its Connection and CommandText, and the writes also rebind its Transaction, so two
    ''' calls on the same object must not run at the same time.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    Dim cmd As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    'strings
    Dim sql As String
    'data table
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' dtdetalle holds the products of one line/family group during the export loop and is cleared
    ''' before each group is filled.
    ''' </summary>
    Dim dtdetalle As DataTable
    Dim dtDescripcion As DataTable
    Dim dtListaPrecio As DataTable
    Dim dtExistencia As DataTable
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    'Variables para la transformacion de imagen
    Dim file As System.IO.FileStream
    Dim datos() As Byte
    Dim i As Integer
    'metodos ds
    Dim ds As DataSet
    ''' <summary>
    ''' cnn is the separate connection used by the DataSet methods; each call replaces it with the
    ''' connection ser.Abrir returns.
    ''' </summary>
    Dim cnn As SqlClient.SqlConnection

    Public Sub New()
        ' The five DataTables are created once here and returned by reference by their loaders, so
        ' a later call clears and refills the same object a caller may still hold. cmd and sqlc
        ' are also created once and reused by every call.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtdetalle = New DataTable("DETALLE")
        dtListaPrecio = New DataTable("LISTAPRECIO")
        dtExistencia = New DataTable("EXISTENCIA")
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

#Region "Insertar"
    ''' <summary>
    ''' Inserts one product and its image in a single transaction and returns True on commit, False
    ''' after a rollback. Text arguments that equal "NULL" after normalisation reach the database as
    ''' DBNull through ValorParametro, while numeric codes are written into the SQL text directly.
    ''' The new code is generated in SQL, read back, and then used for the image update and the
    ''' audit entry.
    ''' </summary>
    Public Function Insertar(ByVal codigoBarra As String, ByVal codigoOriginal As String,
                             codProveedor As Long, ByVal codFamilia As Long, ByVal codLinea As Long,
                             ByVal codRubro As Long, codCategoria As Long, codSubCategoria As Long,
                             codMarca As Long, ByVal numColor As String, ByVal co_codEmpresa As String,
                             ByVal numtalle As String, ByVal ta_codempresa As String, ByVal codIva As Integer, ByVal codMedida As Integer,
                             ByVal codEstadoProducto As String, ByVal codMoneda As Integer, ByVal codDescuento As Integer,
                             ByVal cuentaMercaderia As String, ByVal cuentaVenta As String, ByVal cuentaCosto As String,
                             ByVal desProducto As String, ByVal fechaIngreso As String, ByVal productoActivo As Integer,
                             ByVal ultimoCosto As String, ByVal costoAnterior As String,
                             ByVal porcenComi As String, ByVal stockMinimo As String, ByVal stockMaximo As String,
                             ByVal pesoMinimo As String, ByVal pesoMaximo As String, ByVal cantidadMayorista As String,
                             ByVal stockpaquete As String, ByVal cantidadunidad As String, ByVal descuentocantidad As String,
                             ByVal actualizarStock As Integer, ByVal pesable As Integer, ByVal ordenListaPrecio As String,
                             ByVal numFamilia As String, ByVal numLinea As String, ByVal numRubro As String,
                             observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal nroHabSenacsa As String, Optional ByVal direccionImagen As String = "") As Boolean

        ' Receives @CODIGO from the batch below and stays 0 if the reader returns no row.
        Dim codigo As Long 'Ultimo codigo generado en la tabla

        ' A VB True converted with CInt is -1, and it is stored as 1, so boolean input yields 0 or
        ' 1 in PRODUCTOACTIVO; other values pass through unchanged.
        If productoActivo = -1 Then
            productoActivo = 1
        End If

        ' The account arguments are strings compared with the number 0, so VB converts them to
        ' numbers. "0" becomes the "NULL" marker and later DBNull. Text that is not numeric throws
        ' here, before any connection or transaction exists, so the exception reaches the caller.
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

        ' Color is kept as a pair of number and company: if either part is empty, both become
        ' "NULL". Example: numColor "3" with co_codEmpresa "" stores NULL in both NUMCOLOR and
        ' COL_CODEMPRESA, so a half-filled pair is never written.
        If numColor = "" Then
            numColor = "NULL"
            co_codEmpresa = "NULL"
        End If

        If co_codEmpresa = "" Then
            co_codEmpresa = "NULL"
            numColor = "NULL"
        End If

        ' Category, subcategory and brand go into the SQL text itself rather than as parameters,
        ' so a code of 0 must become the bare word NULL; a code of 12 is written as 12.
        Dim categoria As String = codCategoria.ToString()
        Dim subCategoria As String = codSubCategoria.ToString()
        Dim marca As String = codMarca.ToString()
        If codCategoria = 0 Then
            categoria = "NULL"
        End If
        If codSubCategoria = 0 Then
            subCategoria = "NULL"
        End If
        If codMarca = 0 Then
            marca = "NULL"
        End If

        ' Size follows the same pairing rule as color: an empty number or an empty company nulls
        ' both NUMTALLE and TAL_CODEMPRESA.
        If numtalle = "" Then
            numtalle = "NULL"
            ta_codempresa = "NULL"
        End If

        If ta_codempresa = "" Then
            ta_codempresa = "NULL"
            numtalle = "NULL"
        End If
        ' An empty price-list order is stored as 0 rather than NULL, while an empty observation
        ' becomes the "NULL" marker and so DBNull.
        If ordenListaPrecio = "" Then
            ordenListaPrecio = "0"
        End If
        If observacion = "" Then
            observacion = "NULL"
        End If

        ' The connection is opened and the transaction begun before the Try, so a failure at this
        ' point skips the rollback and the Finally and propagates to the caller. The transaction
        ' name is repeated in Rollback below.
        ser.Abrir(sqlc)
        'Crear transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans


        Try
            ' The new code is MAX(CODPRODUCTO)+1, or 1 on an empty table; with 41 as the highest
            ' code, the product gets 42. UPDLOCK with HOLDLOCK keeps the lock until the
            ' transaction ends, so another call following this pattern waits at this SELECT until
            ' commit or rollback instead of reading the same maximum.
            sql = ""
            'obtener el ultimo codigo
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS WITH (UPDLOCK, HOLDLOCK))"

            ' The column list and the VALUES list must stay aligned one to one. @ULTIMOCOSTO
            ' appears twice, filling both ULTIMOCOSTO and COSTOPP, so a new product starts with
            ' its average cost equal to its last cost. FECGRA takes the server's GETDATE().
            sql = sql & " INSERT INTO PRODUCTOS(CODPRODUCTO, CODRUBRO, CODFAMILIA, CODLINEA, NUMCOLOR, COL_CODEMPRESA, " & _
                                    "NUMTALLE, TAL_CODEMPRESA, CODIVA, CODMEDIDA, CODMONEDA, CODESTADOPRODUCTO, CUENTAMERCADERIA, " & _
                                    "CUENTAVENTA, CUENTACOSTO, CODDESCUENTO, CODUSUARIO, CODEMPRESA, DESPRODUCTO, CODIGOBARRA, " & _
                                    "COSTOANTERIOR, STOCKMINIMO, STOCKMAXIMO, FECHAINGRESO, CODIGOORIGINAL, PRODUCTOACTIVO, " & _
                                    "ULTIMOCOSTO, PORCENCOMI, FECGRA, CODPROVEEDOR, ORDPRE, PESOMINIMO, PESOMAXIMO, CANTIDADMAYORISTA, " & _
                                    "ACTUALIZARSTOCK,PESABLE, COSTOPP, CODCATEGORIA, CODSUBCATEGORIA, CODMARCA, STOCKPAQUETE, CANTIDAD, PORCENCANTIDAD, OBSERVACION, NROHABSENACSA) VALUES (@CODIGO, " & codRubro & ", " & codFamilia & ", " & codLinea & ", " & _
                                    "@NUMCOLOR, @COL_CODEMPRESA, @NUMTALLE, @TAL_CODEMPRESA, " & _
                                    codIva & ", " & codMedida & ", " & codMoneda & ", " & _
                                    "@CODESTADOPRODUCTO, @CUENTAMERCADERIA, @CUENTAVENTA, @CUENTACOSTO, " & _
                                    codDescuento & ", " & codUsuario & ", " & codEmpresa & ", " & _
                                    "@DESPRODUCTO, @CODIGOBARRA, @COSTOANTERIOR, @STOCKMINIMO, @STOCKMAXIMO, " & _
                                    "@FECHAINGRESO, @CODIGOORIGINAL, " & productoActivo & ", @ULTIMOCOSTO, " & _
                                    "@PORCENCOMI, GETDATE(), " & codProveedor & ", @ORDPRE, " & _
                                    "@PESOMINIMO, @PESOMAXIMO, @CANTIDADMAYORISTA, " & actualizarStock & ", " & pesable & ", " & _
                                    "@ULTIMOCOSTO, " & categoria & ", " & subCategoria & ", " & marca & ", " & _
                                    "@STOCKPAQUETE, @CANTIDAD, @PORCENCANTIDAD, @OBSERVACION, @NROHABSENACSA)"

            ' Every value that can carry the "NULL" marker goes through ValorParametro, so the
            ' marker becomes DBNull. Description, bar code, entry date, original code and
            ' nroHabSenacsa are bound as given.
            cmd.Parameters.AddWithValue("@NUMCOLOR", ValorParametro(numColor))
            cmd.Parameters.AddWithValue("@COL_CODEMPRESA", ValorParametro(co_codEmpresa))
            cmd.Parameters.AddWithValue("@NUMTALLE", ValorParametro(numtalle))
            cmd.Parameters.AddWithValue("@TAL_CODEMPRESA", ValorParametro(ta_codempresa))
            cmd.Parameters.AddWithValue("@CODESTADOPRODUCTO", ValorParametro(codEstadoProducto))
            cmd.Parameters.AddWithValue("@CUENTAMERCADERIA", ValorParametro(cuentaMercaderia))
            cmd.Parameters.AddWithValue("@CUENTAVENTA", ValorParametro(cuentaVenta))
            cmd.Parameters.AddWithValue("@CUENTACOSTO", ValorParametro(cuentaCosto))
            cmd.Parameters.AddWithValue("@DESPRODUCTO", desProducto)
            cmd.Parameters.AddWithValue("@CODIGOBARRA", codigoBarra)
            cmd.Parameters.AddWithValue("@COSTOANTERIOR", ValorParametro(costoAnterior))
            cmd.Parameters.AddWithValue("@STOCKMINIMO", ValorParametro(stockMinimo))
            cmd.Parameters.AddWithValue("@STOCKMAXIMO", ValorParametro(stockMaximo))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", fechaIngreso)
            cmd.Parameters.AddWithValue("@CODIGOORIGINAL", codigoOriginal)
            cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ValorParametro(ultimoCosto))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorParametro(porcenComi))
            cmd.Parameters.AddWithValue("@ORDPRE", ValorParametro(ordenListaPrecio))
            cmd.Parameters.AddWithValue("@PESOMINIMO", ValorParametro(pesoMinimo))
            cmd.Parameters.AddWithValue("@PESOMAXIMO", ValorParametro(pesoMaximo))
            cmd.Parameters.AddWithValue("@CANTIDADMAYORISTA", ValorParametro(cantidadMayorista))
            cmd.Parameters.AddWithValue("@STOCKPAQUETE", ValorParametro(stockpaquete))
            cmd.Parameters.AddWithValue("@CANTIDAD", ValorParametro(cantidadunidad))
            cmd.Parameters.AddWithValue("@PORCENCANTIDAD", ValorParametro(descuentocantidad))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorParametro(observacion))
            cmd.Parameters.AddWithValue("@NROHABSENACSA", nroHabSenacsa)
            'recuperar el ultimo codigo insertado
            sql = sql & "SELECT @CODIGO AS CODIGO "
            ' The SELECT of @CODIGO is appended to the same batch. One ExecuteReader therefore
            ' runs the DECLARE, the INSERT and the read-back inside the transaction, and the
            ' generated code comes back as the batch's only result set.
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' The reader yields the row with the generated code, and its value is converted to
            ' Long on assignment.
            If dr.HasRows Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                dr.Close()
            End If
            ' cmd is reused for the image UPDATE, so the insert parameters are removed first; the
            ' Finally clears them again for paths that leave through an exception.
            cmd.Parameters.Clear()


            ' With a path, the file's bytes are written to IMAGEN; with an empty path, IMAGEN is
            ' set to NULL explicitly. Both statements target the row just inserted, by its
            ' generated code.
            If direccionImagen <> "" Then
                'abrir archivo
                file = New IO.FileStream(direccionImagen, IO.FileMode.Open)
                ' The buffer is sized to the file: a 2048-byte file gives datos indexes 0 to 2047,
                ' and Read is asked for all 2048 bytes.
                ReDim datos(file.Length - 1)

                file.Read(datos, 0, file.Length)
                sql = ""
                sql = "UPDATE PRODUCTOS SET " & _
                    "IMAGEN = @IMAGEN " & _
                    "WHERE CODPRODUCTO = " & codigo & " "

                cmd.CommandText = sql
                ' The parameter is typed SqlDbType.Image so that the byte array is sent as binary
                ' data.
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()
            Else
                sql = ""
                sql = "UPDATE PRODUCTOS SET " & _
                    "IMAGEN = NULL " & _
                    "WHERE CODPRODUCTO = " & codigo & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' The audit text is built from the bar code, original code, family, line and rubro
            ' numbers and the description. The flag triple 1, 0, 0 is the one this insert passes;
            ' Modificar passes 0, 1, 0 and Eliminar 0, 0, 1. The call receives cmd while cmd is
            ' still bound to myTrans, before the commit.
            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " & _
                                    codigoOriginal & " ", _
                                    "Codigo Familia = " & numFamilia & " Codigo Linea =  " & numLinea & _
                                    " Codigo Rubro =  " & numRubro & _
                                    "  Descripcion =  " & desProducto & " ", 1, 0, 0, codUsuario, codEmpresa, cmd)
            'COMMIT
            myTrans.Commit()
            ' Reaching this point means the insert, the image update and the audit call all
            ' completed before Commit.
            Return True
        Catch ex As Exception
            Try
                ' Rolls back the transaction by the name given at BeginTransaction, undoing the
                ' insert and the image update together.
                myTrans.Rollback("InsertarProducto")
            Catch excep As Exception
                ' If the rollback itself throws while myTrans still has a connection, the method
                ' returns False without showing the original error. In the other failure paths,
                ' the original exception text is shown in a message box.
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs on every exit. Leftover parameters are cleared so the next call on cmd starts
            ' empty, the file stream is closed if the field holds one, and the connection is
            ' closed through ser.
            cmd.Parameters.Clear()
            If Not file Is Nothing Then file.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

    Public Function InsertarMigracion(ByVal codigoBarra As String, ByVal codigoOriginal As String,
                             codProveedor As Long, ByVal codFamilia As Long, ByVal codLinea As Long,
                             ByVal codRubro As Long, codCategoria As Long, codSubCategoria As Long,
                             codMarca As Long, ByVal numColor As String, ByVal co_codEmpresa As String,
                             ByVal numtalle As String, ByVal ta_codempresa As String, ByVal codIva As Integer, ByVal codMedida As Integer,
                             ByVal codEstadoProducto As String, ByVal codMoneda As Integer, ByVal codDescuento As Integer,
                             ByVal cuentaMercaderia As String, ByVal cuentaVenta As String, ByVal cuentaCosto As String,
                             ByVal desProducto As String, ByVal fechaIngreso As String, ByVal productoActivo As Integer,
                             ByVal ultimoCosto As String, ByVal costoAnterior As String,
                             ByVal porcenComi As String, ByVal stockMinimo As String, ByVal stockMaximo As String,
                             ByVal pesoMinimo As String, ByVal pesoMaximo As String, ByVal cantidadMayorista As String,
                             ByVal stockpaquete As String, ByVal cantidadunidad As String, ByVal descuentocantidad As String,
                             ByVal actualizarStock As Integer, ByVal costopromedio As String, ByVal ordenListaPrecio As String,
                             ByVal numFamilia As String, ByVal numLinea As String, ByVal numRubro As String,
                             observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, Optional ByVal direccionImagen As String = "") As Boolean

        Dim codigo As Long 'Ultimo codigo generado en la tabla

        If productoActivo = -1 Then
            productoActivo = 1
        End If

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

        If numColor = "" Then
            numColor = "NULL"
            co_codEmpresa = "NULL"
        End If

        If co_codEmpresa = "" Then
            co_codEmpresa = "NULL"
            numColor = "NULL"
        End If

        Dim categoria As String = codCategoria.ToString()
        Dim subCategoria As String = codSubCategoria.ToString()
        Dim marca As String = codMarca.ToString()
        If codCategoria = 0 Then
            categoria = "NULL"
        End If
        If codSubCategoria = 0 Then
            subCategoria = "NULL"
        End If
        If codMarca = 0 Then
            marca = "NULL"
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
        If observacion = "" Then
            observacion = "NULL"
        End If

        ser.Abrir(sqlc)
        'Crear transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans


        Try
            sql = ""
            'obtener el ultimo codigo
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS WITH (UPDLOCK, HOLDLOCK))"

            ' This column list has no PESABLE or NROHABSENACSA, and COSTOPP has its own parameter,
            ' so its VALUES list differs from Insertar's. Both lists must still keep the same
            ' order.
            sql = sql & " INSERT INTO PRODUCTOS(CODPRODUCTO, CODRUBRO, CODFAMILIA, CODLINEA, NUMCOLOR, COL_CODEMPRESA, " & _
                                    "NUMTALLE, TAL_CODEMPRESA, CODIVA, CODMEDIDA, CODMONEDA, CODESTADOPRODUCTO, CUENTAMERCADERIA, " & _
                                    "CUENTAVENTA, CUENTACOSTO, CODDESCUENTO, CODUSUARIO, CODEMPRESA, DESPRODUCTO, CODIGOBARRA, " & _
                                    "COSTOANTERIOR, STOCKMINIMO, STOCKMAXIMO, FECHAINGRESO, CODIGOORIGINAL, PRODUCTOACTIVO, " & _
                                    "ULTIMOCOSTO, PORCENCOMI, FECGRA, CODPROVEEDOR, ORDPRE, PESOMINIMO, PESOMAXIMO, CANTIDADMAYORISTA, " & _
                                    "ACTUALIZARSTOCK, COSTOPP, CODCATEGORIA, CODSUBCATEGORIA, CODMARCA, STOCKPAQUETE, CANTIDAD, PORCENCANTIDAD, OBSERVACION) VALUES (@CODIGO, " & codRubro & ", " & codFamilia & ", " & codLinea & ", " & _
                                    "@NUMCOLOR, @COL_CODEMPRESA, @NUMTALLE, @TAL_CODEMPRESA, " & _
                                    codIva & ", " & codMedida & ", " & codMoneda & ", " & _
                                    "@CODESTADOPRODUCTO, @CUENTAMERCADERIA, @CUENTAVENTA, @CUENTACOSTO, " & _
                                    codDescuento & ", " & codUsuario & ", " & codEmpresa & ", " & _
                                    "@DESPRODUCTO, @CODIGOBARRA, @COSTOANTERIOR, @STOCKMINIMO, @STOCKMAXIMO, " & _
                                    "@FECHAINGRESO, @CODIGOORIGINAL, " & productoActivo & ", @ULTIMOCOSTO, " & _
                                    "@PORCENCOMI, GETDATE(), " & codProveedor & ", @ORDPRE, " & _
                                    "@PESOMINIMO, @PESOMAXIMO, @CANTIDADMAYORISTA, " & actualizarStock & ", @COSTOPP, " & _
                                    categoria & ", " & subCategoria & ", " & marca & ", " & _
                                    "@STOCKPAQUETE, @CANTIDAD, @PORCENCANTIDAD, @OBSERVACION)"

            cmd.Parameters.AddWithValue("@NUMCOLOR", ValorParametro(numColor))
            cmd.Parameters.AddWithValue("@COL_CODEMPRESA", ValorParametro(co_codEmpresa))
            cmd.Parameters.AddWithValue("@NUMTALLE", ValorParametro(numtalle))
            cmd.Parameters.AddWithValue("@TAL_CODEMPRESA", ValorParametro(ta_codempresa))
            cmd.Parameters.AddWithValue("@CODESTADOPRODUCTO", ValorParametro(codEstadoProducto))
            cmd.Parameters.AddWithValue("@CUENTAMERCADERIA", ValorParametro(cuentaMercaderia))
            cmd.Parameters.AddWithValue("@CUENTAVENTA", ValorParametro(cuentaVenta))
            cmd.Parameters.AddWithValue("@CUENTACOSTO", ValorParametro(cuentaCosto))
            cmd.Parameters.AddWithValue("@DESPRODUCTO", desProducto)
            cmd.Parameters.AddWithValue("@CODIGOBARRA", codigoBarra)
            cmd.Parameters.AddWithValue("@COSTOANTERIOR", ValorParametro(costoAnterior))
            cmd.Parameters.AddWithValue("@STOCKMINIMO", ValorParametro(stockMinimo))
            cmd.Parameters.AddWithValue("@STOCKMAXIMO", ValorParametro(stockMaximo))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", fechaIngreso)
            cmd.Parameters.AddWithValue("@CODIGOORIGINAL", codigoOriginal)
            cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ValorParametro(ultimoCosto))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorParametro(porcenComi))
            cmd.Parameters.AddWithValue("@ORDPRE", ValorParametro(ordenListaPrecio))
            cmd.Parameters.AddWithValue("@PESOMINIMO", ValorParametro(pesoMinimo))
            cmd.Parameters.AddWithValue("@PESOMAXIMO", ValorParametro(pesoMaximo))
            cmd.Parameters.AddWithValue("@CANTIDADMAYORISTA", ValorParametro(cantidadMayorista))
            ' costopromedio goes through ValorParametro, so passing "NULL" stores DBNull in
            ' COSTOPP.
            cmd.Parameters.AddWithValue("@COSTOPP", ValorParametro(costopromedio))
            cmd.Parameters.AddWithValue("@STOCKPAQUETE", ValorParametro(stockpaquete))
            cmd.Parameters.AddWithValue("@CANTIDAD", ValorParametro(cantidadunidad))
            cmd.Parameters.AddWithValue("@PORCENCANTIDAD", ValorParametro(descuentocantidad))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorParametro(observacion))
            'recuperar el ultimo codigo insertado
            sql = sql & "SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                dr.Close()
            End If
            cmd.Parameters.Clear()


            ' Image handling matches Insertar: a path writes the file's bytes to IMAGEN, and an
            ' empty path sets it to NULL.
            If direccionImagen <> "" Then
                'abrir archivo
                file = New IO.FileStream(direccionImagen, IO.FileMode.Open)
                ReDim datos(file.Length - 1)

                file.Read(datos, 0, file.Length)
                sql = ""
                sql = "UPDATE PRODUCTOS SET " & _
                    "IMAGEN = @IMAGEN " & _
                    "WHERE CODPRODUCTO = " & codigo & " "

                cmd.CommandText = sql
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()
            Else
                sql = ""
                sql = "UPDATE PRODUCTOS SET " & _
                    "IMAGEN = NULL " & _
                    "WHERE CODPRODUCTO = " & codigo & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " & _
                                    codigoOriginal & " ", _
                                    "Codigo Familia = " & numFamilia & " Codigo Linea =  " & numLinea & _
                                    " Codigo Rubro =  " & numRubro & _
                                    "  Descripcion =  " & desProducto & " ", 1, 0, 0, codUsuario, codEmpresa, cmd)
            'COMMIT
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarProducto")
            Catch excep As Exception
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            If Not file Is Nothing Then file.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

#Region "Modificar"
    ''' <summary>
    ''' Updates every editable column of the product identified by codigo, then its image, then
    ''' writes an audit entry, all under the "ModificarProducto" transaction; it returns True on
    ''' commit. CODUSUARIO and CODEMPRESA are overwritten with the caller's values, and FECGRA with
    ''' the server time. The bar code is not updated and appears only in the audit text.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal codigoOriginal As String,
                               codProveedor As Long, ByVal codFamilia As Long, ByVal codLinea As Long,
                             ByVal codRubro As Long, codCategoria As Long, codSubCategoria As Long,
                             codMarca As Long, ByVal numColor As String, ByVal co_codEmpresa As String,
                             ByVal numtalle As String, ByVal ta_codempresa As String, ByVal codIva As Integer, ByVal codMedida As Integer,
                             ByVal codEstadoProducto As String, ByVal codMoneda As Integer, ByVal codDescuento As Integer,
                             ByVal cuentaMercaderia As String, ByVal cuentaVenta As String, ByVal cuentaCosto As String,
                             ByVal desProducto As String, ByVal fechaIngreso As String,
                             ByVal productoActivo As Integer,
                             ByVal ultimoCosto As String, ByVal costoAnterior As String, ByVal costoPromedio As String,
                             ByVal porcenComi As String, ByVal stockMinimo As String, ByVal stockMaximo As String,
                             ByVal pesoMinimo As String, ByVal pesoMaximo As String, ByVal cantidadMayorista As String,
                             ByVal stockpaquete As String, ByVal cantidadunidad As String, ByVal descuentocantidad As String,
                             ByVal actualizarStock As Integer, ByVal pesable As Integer, ByVal codigoBarra As String, ByVal numFamilia As String, ByVal numLinea As String, ByVal numRubro As String,
                             observacion As String, ByVal ordenListaPrecio As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal UsuNivel As Integer, ByVal nroHabSenacsa As String, Optional ByVal direccionImagen As String = ""
) As Boolean


        If productoActivo = -1 Then
            productoActivo = 1
        End If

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

        ' Categories, color, size, order and observation are handled as in Insertar, so the same
        ' inputs produce the same stored values on update.
        Dim categoria As String = codCategoria.ToString()
        Dim subCategoria As String = codSubCategoria.ToString()
        Dim marca As String = codMarca.ToString()
        If codCategoria = 0 Then
            categoria = "NULL"
        End If
        If codSubCategoria = 0 Then
            subCategoria = "NULL"
        End If
        If codMarca = 0 Then
            marca = "NULL"
        End If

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
        If observacion = "" Then
            observacion = "NULL"
        End If

        ' The transaction name "ModificarProducto" is the one passed to Rollback in the Catch.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Numeric codes, and categoria, subCategoria and marca (possibly the bare word NULL),
            ' are concatenated into the text, while the remaining values use parameters. Unlike in
            ' Insertar, COSTOPP takes its own @COSTOPP from costoPromedio.
            sql = "UPDATE PRODUCTOS SET " & _
                    "CODRUBRO = " & codRubro & ", " & _
                    "CODFAMILIA = " & codFamilia & ", " & _
                    "CODLINEA = " & codLinea & ", "

            sql = sql & "NUMCOLOR = @NUMCOLOR, "

            sql = sql & "COL_CODEMPRESA = @COL_CODEMPRESA, "


            sql = sql & "NUMTALLE = @NUMTALLE, "

            sql = sql & "OBSERVACION = @OBSERVACION, "

            sql = sql & "TAL_CODEMPRESA = @TAL_CODEMPRESA, " & _
                      "CODIVA = " & codIva & ", " & _
                      "CODMEDIDA = " & codMedida & ", " & _
                      "CODMONEDA = " & codMoneda & ", " & _
                      "CODESTADOPRODUCTO = @CODESTADOPRODUCTO, " & _
                      "CUENTAMERCADERIA = @CUENTAMERCADERIA, " & _
                      "CUENTAVENTA = @CUENTAVENTA, " & _
                      "CUENTACOSTO = @CUENTACOSTO, " & _
                      "CODDESCUENTO = " & codDescuento & ", " & _
                      "CODUSUARIO = " & codUsuario & ", " & _
                      "CODEMPRESA = " & codEmpresa & ", " & _
                      "DESPRODUCTO = @DESPRODUCTO, " & _
                      "COSTOANTERIOR = @COSTOANTERIOR, " & _
                      "ULTIMOCOSTO  = @ULTIMOCOSTO, " & _
                      "COSTOPP  = @COSTOPP, " & _
                      "STOCKMINIMO = @STOCKMINIMO, " & _
                      "STOCKMAXIMO = @STOCKMAXIMO, " & _
                      "FECHAINGRESO = @FECHAINGRESO, " & _
                     "CODIGOORIGINAL = @CODIGOORIGINAL, " & _
                      "CODPROVEEDOR = " & codProveedor & ",  " & _
                      "PRODUCTOACTIVO = " & productoActivo & ", " & _
                      "ORDPRE = @ORDPRE, " & _
                      "PORCENCOMI = @PORCENCOMI, " & _
                      "PESOMINIMO = @PESOMINIMO, " & _
                      "PESOMAXIMO = @PESOMAXIMO, " & _
                      "CANTIDADMAYORISTA =  @CANTIDADMAYORISTA, " & _
                      "ACTUALIZARSTOCK =  " & actualizarStock & ", " & _
                      "PESABLE =  " & pesable & "," & _
                      "CODCATEGORIA = " & categoria & ", " & _
                      "CODSUBCATEGORIA =  " & subCategoria & ", " & _
                      "CODMARCA = " & marca & ", " & _
                      "STOCKPAQUETE = @STOCKPAQUETE, " & _
                      "CANTIDAD = @CANTIDAD, " & _
                      "PORCENCANTIDAD = @PORCENCANTIDAD,  " & _
                      "FECGRA = GETDATE(),  " & _
                      "NROHABSENACSA = @NROHABSENACSA " & _
                      "WHERE CODPRODUCTO = " & codigo & ""
            cmd.Parameters.AddWithValue("@NUMCOLOR", ValorParametro(numColor))
            cmd.Parameters.AddWithValue("@COL_CODEMPRESA", ValorParametro(co_codEmpresa))
            cmd.Parameters.AddWithValue("@NUMTALLE", ValorParametro(numtalle))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorParametro(observacion))
            cmd.Parameters.AddWithValue("@TAL_CODEMPRESA", ValorParametro(ta_codempresa))
            cmd.Parameters.AddWithValue("@CODESTADOPRODUCTO", ValorParametro(codEstadoProducto))
            cmd.Parameters.AddWithValue("@CUENTAMERCADERIA", ValorParametro(cuentaMercaderia))
            cmd.Parameters.AddWithValue("@CUENTAVENTA", ValorParametro(cuentaVenta))
            cmd.Parameters.AddWithValue("@CUENTACOSTO", ValorParametro(cuentaCosto))
            cmd.Parameters.AddWithValue("@DESPRODUCTO", desProducto)
            cmd.Parameters.AddWithValue("@COSTOANTERIOR", ValorParametro(costoAnterior))
            cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ValorParametro(ultimoCosto))
            cmd.Parameters.AddWithValue("@COSTOPP", ValorParametro(costoPromedio))
            cmd.Parameters.AddWithValue("@STOCKMINIMO", ValorParametro(stockMinimo))
            cmd.Parameters.AddWithValue("@STOCKMAXIMO", ValorParametro(stockMaximo))
            cmd.Parameters.AddWithValue("@FECHAINGRESO", fechaIngreso)
            cmd.Parameters.AddWithValue("@CODIGOORIGINAL", codigoOriginal)
            cmd.Parameters.AddWithValue("@ORDPRE", ValorParametro(ordenListaPrecio))
            cmd.Parameters.AddWithValue("@PORCENCOMI", ValorParametro(porcenComi))
            cmd.Parameters.AddWithValue("@PESOMINIMO", ValorParametro(pesoMinimo))
            cmd.Parameters.AddWithValue("@PESOMAXIMO", ValorParametro(pesoMaximo))
            cmd.Parameters.AddWithValue("@CANTIDADMAYORISTA", ValorParametro(cantidadMayorista))
            cmd.Parameters.AddWithValue("@STOCKPAQUETE", ValorParametro(stockpaquete))
            cmd.Parameters.AddWithValue("@CANTIDAD", ValorParametro(cantidadunidad))
            cmd.Parameters.AddWithValue("@PORCENCANTIDAD", ValorParametro(descuentocantidad))
            cmd.Parameters.AddWithValue("@NROHABSENACSA", nroHabSenacsa)
            cmd.CommandText = sql
            ' The affected-row count is not read, so an unknown codigo changes nothing here and
            ' the method continues to the image step.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()


            ' An empty direccionImagen sets IMAGEN to NULL, so a modification without a path
            ' removes any stored image; to keep an image, the caller must pass its path again.
            If direccionImagen <> "" Then
                'abrir archivo
                file = New IO.FileStream(direccionImagen, IO.FileMode.Open)
                ReDim datos(file.Length - 1)

                file.Read(datos, 0, file.Length)
                sql = ""
                sql = "UPDATE PRODUCTOS SET " & _
                    "IMAGEN = @IMAGEN " & _
                    "WHERE CODPRODUCTO = " & codigo & ""

                cmd.CommandText = sql
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()
            Else
                sql = ""
                sql = "UPDATE PRODUCTOS SET " & _
                    "IMAGEN = NULL " & _
                    "WHERE CODPRODUCTO = " & codigo & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' The audit flags 0, 1, 0 distinguish this call from Insertar's 1, 0, 0 and Eliminar's
            ' 0, 0, 1.
            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " & _
                                    codigoOriginal & " ", _
                                    "Codigo Familia = " & numFamilia & " Codigo Linea =  " & numLinea & "  Codigo Rubro =  " & _
                                     numRubro & "  Descripcion =  " & desProducto & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True

        Catch ex As Exception
            'En el caso que ocurra un error
            Try
                ' Rolls back both the field update and the image change.
                myTrans.Rollback("ModificarProducto")
            Catch excep As Exception
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            If Not file Is Nothing Then file.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' Deletes one product by code and records the deletion in the audit within one transaction;
    ''' the remaining arguments only feed the audit text. On any failure it returns False without a
    ''' message box, unlike the insert and update methods.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal codigoBarra As String, ByVal codigoOriginal As String, ByVal desProducto As String, ByVal numFamilia As String, ByVal numLinea As String, ByVal numRubro As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""

            sql = "DELETE FROM PRODUCTOS WHERE CODPRODUCTO = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The flags 0, 0, 1 are the triple this delete passes, and cmd still carries myTrans
            ' during the audit call.
            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " & _
                                    codigoOriginal & " ", _
                                    "Codigo Familia = " & numFamilia & " Codigo Linea =  " & numLinea & _
                                    " Codigo Rubro =  " & numRubro & _
                                    "  Descripcion =  " & desProducto & " ", 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarProducto")
            Catch excep As Exception
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "Carga Combo Codigo"
    ''' <summary>
    ''' Returns the product codes of one company, narrowed by filtro: 0 applies no extra filter, 1
    ''' matches the family, 2 the line and 3 the rubro, each against codigo_Filtro. Here codigo is
    ''' the company code, not a product code.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long, ByVal filtro As Byte, ByVal codigo_Filtro As Long) As DataTable
        ' Rows are cleared before the connection is opened, so on failure the caller gets an empty
        ' table instead of stale rows.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' Any other filtro value leaves sql empty. Executing an empty CommandText throws, the
        ' error is shown in a message box, and the emptied table is returned.
        Select Case filtro
            Case 0 'Para buscar por empresa
                sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE " & _
                      "CODEMPRESA = " & codigo & ""
            Case 1 'Familia
                sql = "SELECT CODPRODUCTO FROM PRODUCTOS " & vbNewLine & _
                      "WHERE CODEMPRESA = " & codigo & " " & vbNewLine & _
                      "AND CODFAMILIA = " & codigo_Filtro
            Case 2 'Linea
                sql = "SELECT CODPRODUCTO FROM PRODUCTOS " & vbNewLine & _
                     "WHERE CODEMPRESA = " & codigo & " " & vbNewLine & _
                     "AND CODLINEA = " & codigo_Filtro
            Case 3 'Rubro
                sql = "SELECT CODPRODUCTO FROM PRODUCTOS " & vbNewLine & _
                     "WHERE CODEMPRESA = " & codigo & " " & vbNewLine & _
                     "AND CODRUBRO = " & codigo_Filtro
        End Select
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' The returned object is the dtCodigo field itself, shared across calls.
        Return dtCodigo
    End Function
#End Region

#Region "Carga Datos de Producto"
    ''' <summary>
    ''' Loads the display fields of one product into dtDescripcion, together with the texts of its
    ''' rubro, family, line, tax, unit, currency, discount, state, category, subcategory and brand.
    ''' Text fields are right-trimmed; optional numbers default to 0 and optional text to ''. On
    ''' error, a message box is shown and the table comes back empty.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' Category, subcategory and brand are inner joins, so a product stored with any of them as
        ' NULL (code 0 in Insertar or Modificar) yields no row. Size, color, supplier and the
        ' three accounts are left joins that fall back through ISNULL, and size and color are
        ' matched on the product's own company.
        sql = " SELECT P.CODPRODUCTO AS CODPRODUCTO, " & vbNewLine & _
            " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.CODIGOORIGINAL) AS CODIGOORIGINAL, " & vbNewLine & _
            " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO,  CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, P.PRODUCTOACTIVO AS PRODUCTOACTIVO, " & vbNewLine & _
            " ISNULL(P.COSTOANTERIOR, 0) AS COSTOANTERIOR, " & vbNewLine & _
            " ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, " & vbNewLine & _
            " ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, " & vbNewLine & _
            " ISNULL(P.PORCENCOMI, 0) AS PORCENCOMI, " & vbNewLine & _
            " ISNULL(P.ORDPRE, 0) AS ORDENPRECIO, " & vbNewLine & _
            " ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO,ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, " & vbNewLine & _
            " ISNULL(P.PESOMAXIMO, 0) AS PESOMAXIMO,ISNULL(P.PESOMINIMO, 0) AS PESOMINIMO, " & vbNewLine & _
            " ISNULL(P.CANTIDADMAYORISTA, 0) AS CANTIDADMAYORISTA, " & vbNewLine & _
            " ISNULL(PRO.CODPROVEEDOR,0) AS CODPROVEEDOR, " & vbNewLine & _
            " ISNULL(RTRIM(PRO.NUMPROVEEDOR),'')  AS NUMPROVEEDOR, " & vbNewLine & _
            " ISNULL(RTRIM(PRO.APELLIDO)+' '+ RTRIM(PRO.NOMBRE),'') AS DESPROVEEDOR, " & vbNewLine & _
            " ISNULL(P.CUENTAMERCADERIA, 0) AS CUENTAMERCADERIA, " & vbNewLine & _
            " ISNULL(RTRIM(CM.NUMPLANCUENTA),'') AS NUMPLANCUENTAMERCADERIA, " & vbNewLine & _
            " ISNULL(RTRIM(CM.DESPLANCUENTA),'') AS DESPLANCUENTAMERCADERIA, " & vbNewLine & _
            " ISNULL(P.CUENTAVENTA, 0) AS CUENTAVENTA, " & vbNewLine & _
            " ISNULL(RTRIM(CV.NUMPLANCUENTA),'') AS NUMPLANCUENTAVENTA, " & vbNewLine & _
            " ISNULL(RTRIM(CV.DESPLANCUENTA),'') AS DESPLANCUENTAVENTA, " & vbNewLine & _
            " ISNULL(P.CUENTACOSTO, 0) AS CUENTACOSTO, " & vbNewLine & _
            " ISNULL(RTRIM(CC.NUMPLANCUENTA),'') AS NUMPLANCUENTACOSTO, " & vbNewLine & _
            " ISNULL(RTRIM(CC.DESPLANCUENTA),'') AS DESPLANCUENTACOSTO, " & vbNewLine & _
            " R.CODRUBRO AS CODRUBRO, " & vbNewLine & _
            " RTRIM(R.NUMRUBRO) AS NUMRUBRO, " & vbNewLine & _
            " RTRIM(R.DESRUBRO) AS DESRUBRO, " & vbNewLine & _
            " F.CODFAMILIA AS CODFAMILIA, " & vbNewLine & _
            " RTRIM(F.NUMFAMILIA) AS NUMFAMILIA, " & vbNewLine & _
            " RTRIM(F.DESFAMILIA) AS DESFAMILIA, " & vbNewLine & _
            " L.CODLINEA AS CODLINEA, " & vbNewLine & _
            " RTRIM(L.NUMLINEA) AS NUMLINEA, " & vbNewLine & _
            " RTRIM(L.DESLINEA) AS DESLINEA, " & vbNewLine & _
            " ISNULL(RTRIM(CO.NUMCOLOR), '') AS NUMCOLOR, " & vbNewLine & _
            " ISNULL(RTRIM(CO.DESCOLOR), '') AS DESCOLOR, " & vbNewLine & _
            " ISNULL(CO.CODEMPRESA, 0) AS CO_CODEMPRESA, " & vbNewLine & _
            " ISNULL(RTRIM(TA.NUMTALLE), '') AS NUMTALLE, " & vbNewLine & _
            " ISNULL(RTRIM(TA.DESTALLE), '') AS DESTALLE, " & vbNewLine & _
            " ISNULL(TA.CODEMPRESA, 0) AS TA_CODEMPRESA, " & vbNewLine & _
            " I.CODIVA AS CODIVA, ISNULL(P.ULTIMOCOSTO * I.COHEFICIENTE,0) AS PRECIOIVA, " & vbNewLine & _
            " RTRIM(I.NUMIVA) AS NUMIVA, " & vbNewLine & _
            " RTRIM(I.DESIVA) AS DESIVA, " & vbNewLine & _
            " ME.CODMEDIDA AS CODMEDIDA, " & vbNewLine & _
            " RTRIM(ME.NUMMEDIDA) AS NUMMEDIDA, " & vbNewLine & _
            " RTRIM(ME.DESMEDIDA) AS DESMEDIDA, " & vbNewLine & _
            " MO.CODMONEDA AS CODMONEDA, " & vbNewLine & _
            " RTRIM(MO.NUMMONEDA) AS NUMMONEDA, " & vbNewLine & _
            " RTRIM(MO.DESMONEDA) AS DESMONEDA, " & vbNewLine & _
            " E.CODESTADOPRODUCTO AS CODESTADOPRODUCTO, " & vbNewLine & _
            " RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADOPRODUCTO, " & vbNewLine & _
            " RTRIM(E.DESESTADOPRODUCTO) AS DESESTADOPRODUCTO, " & vbNewLine & _
            " D.CODDESCUENTO AS CODDESCUENTO, " & vbNewLine & _
            " RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO, " & vbNewLine & _
            " D.PORCENTAJEDESCUENTO AS PORCENTAJEDESCUENTO, " & vbNewLine & _
            " P.ACTUALIZARSTOCK, " & vbNewLine & _
            " ISNULL(P.PESABLE,0) AS PESABLE, " & vbNewLine & _
            " ISNULL(IMAGEN, '') AS IMAGEN, " & vbNewLine & _
            " CP.CODCATEGORIA AS CODCATEGORIA, " & vbNewLine & _
            " RTRIM(CP.NUMCATEGORIA) AS NUMCATEGORIA, " & vbNewLine & _
            " RTRIM(CP.DESCATEGORIA) AS DESCATEGORIA, " & vbNewLine & _
            " SC.CODSUBCATEGORIA AS CODSUBCATEGORIA, " & vbNewLine & _
            " RTRIM(SC.NUMSUBCATEGORIA) AS NUMSUBCATEGORIA, " & vbNewLine & _
            " RTRIM(SC.DESSUBCATEGORIA) AS DESSUBCATEGORIA, " & vbNewLine & _
            " MM.CODMARCA AS CODMARCA, " & vbNewLine & _
            " RTRIM(MM.NUMMARCA) AS NUMMARCA, " & vbNewLine & _
            " RTRIM(MM.DESMARCA) AS DESMARCA, " & vbNewLine & _
            " ISNULL(P.STOCKPAQUETE, 0 ) AS STOCKPAQUETE, " & vbNewLine & _
            " ISNULL(P.CANTIDAD,0) AS CANTIDADUNIDAD, " & vbNewLine & _
            " ISNULL(P.PORCENCANTIDAD,0) AS PORCENCANTIDAD, " & vbNewLine & _
            " ISNULL(RTRIM(P.OBSERVACION),'') AS OBSERVACION, " & vbNewLine & _
            " ISNULL(RTRIM(P.NROHABSENACSA),'') AS NROHABSENACSA " & vbNewLine & _
            " FROM PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO " & vbNewLine & _
            " INNER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbNewLine & _
            " INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " & vbNewLine & _
            " INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & vbNewLine & _
            " INNER JOIN UNIDADMEDIDA ME ON P.CODMEDIDA = ME.CODMEDIDA " & vbNewLine & _
            " INNER JOIN MONEDA MO ON P.CODMONEDA = MO.CODMONEDA " & vbNewLine & _
            " INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & vbNewLine & _
            " INNER JOIN ESTADOPRODUCTO E ON P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " & vbNewLine & _
            " INNER JOIN CATEGORIAPRODUCTO CP ON P.CODCATEGORIA = CP.CODCATEGORIA " & vbNewLine & _
            " INNER JOIN SUBCATEGORIAPRODUCTO SC ON P.CODSUBCATEGORIA = SC.CODSUBCATEGORIA " & vbNewLine & _
            " INNER JOIN MARCA MM ON P.CODMARCA = MM.CODMARCA " & vbNewLine & _
            " LEFT OUTER JOIN TALLE TA ON P.NUMTALLE = TA.NUMTALLE AND TA.CODEMPRESA = P.CODEMPRESA " & vbNewLine & _
            " LEFT OUTER JOIN COLOR CO ON P.NUMCOLOR = CO.NUMCOLOR AND CO.CODEMPRESA = P.CODEMPRESA " & vbNewLine & _
            " LEFT OUTER JOIN PROVEEDOR PRO ON P.CODPROVEEDOR = PRO.CODPROVEEDOR " & vbNewLine & _
            " LEFT OUTER JOIN PLANCUENTAS CM ON P.CUENTAMERCADERIA = CM.CODPLANCUENTA " & vbNewLine & _
            " LEFT OUTER JOIN PLANCUENTAS CV ON P.CUENTAVENTA = CV.CODPLANCUENTA " & vbNewLine & _
            " LEFT OUTER JOIN PLANCUENTAS CC ON P.CUENTACOSTO = CC.CODPLANCUENTA " & vbNewLine & _
            " WHERE P.CODPRODUCTO = " & codigo & ""

        ' PRECIOIVA is ULTIMOCOSTO times the tax table's COHEFICIENTE, so 1000 × 1.10 gives 1100.
        ' FECHAINGRESO comes back as text in style 103, dd/mm/yyyy.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function
#End Region

#Region "Carga Datos de Precio y Existencia"
    ''' <summary>
    ''' Loads the price rows of one product for one company into dtListaPrecio. opcion 0 returns
    ''' list, branch, currency, priority and product columns. Any other value returns only the list
    ''' label, the currency and the two prices.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long, Optional ByVal opcion As Integer = 0) As DataTable
        dtListaPrecio.Rows.Clear()
        ser.Abrir(sqlc)

        ' In both forms, PRECIOBRUTO is PRECIOVENTA times the product's tax COHEFICIENTE (for
        ' example 500 × 1.05 = 525), while PRECIOVENTA is the stored price. The price list is a
        ' left join, so prices without a list still appear; in the short form their label becomes
        ' ' - '.
        If opcion = 0 Then 'ver datos completo

            sql = ""
            ' Several RTRIM expressions have no alias, so the filled DataTable gives those columns
            ' generated names; readers should use the aliased columns.
            sql = "SELECT PR.CODLISTA AS CODTIPOCLIENTE, " & _
            " RTRIM(TC.NUMLISTA), RTRIM(TC.DESLISTA) AS LISTAPRECIO, " & _
            " PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) + '-' + RTRIM(S.DESSUCURSAL) AS NUMSUCURSAL, " & _
            " PR.CODMONEDA, RTRIM(M.NUMMONEDA), RTRIM(M.DESMONEDA) AS MONEDA, " & _
            " RTRIM(TC.NUMLISTA) + ' - ' + RTRIM(TC.DESLISTA) AS NUMTIPOCLIENTE, " & _
            " RTRIM(M.NUMMONEDA) + ' - ' + RTRIM(M.DESMONEDA) AS NUMMONEDA, " & _
            " PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD), RTRIM(PP.DESPRIORIDAD) AS PRIORIDAD, " & _
            " PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & _
            " PR.CODUSUARIO, PR.CODEMPRESA, PR.PRECIOVENTA AS PRECIOVENTA, " & _
            " RTRIM(PP.NUMPRIORIDAD) + ' - ' + RTRIM(PP.DESPRIORIDAD) AS NUMPRIORIDAD, " & _
            " PR.PRECIOVENTA AS PRECIONETO, PR.PRECIOVENTA * I.COHEFICIENTE  AS PRECIOBRUTO, PR.FECGRA, PR.CODLISTA " & _
            " FROM PRECIO PR " & _
            " INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " & _
            " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & _
            " INNER JOIN PRECIOPRIORIDAD PP ON PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
            " INNER JOIN PRODUCTOS PO ON PR.CODPRODUCTO  = PO.CODPRODUCTO " & _
            " INNER JOIN IVA I  ON PO.CODIVA = I.CODIVA  " & _
            " LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & _
            " WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & " "

        Else 'ver al momento de modificar o eliminar

            sql = ""
            sql = " SELECT ISNULL(RTRIM(TC.NUMLISTA),'') + ' - ' + ISNULL(RTRIM(TC.DESLISTA),'') AS LISTA, " & _
            " PR.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS MONEDA, " & _
            " PR.PRECIOVENTA AS PRECIOVENTA, PR.PRECIOVENTA * I.COHEFICIENTE  AS PRECIOBRUTO " & _
            " FROM PRECIO PR " & _
            " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & _
            " INNER JOIN PRODUCTOS PO ON PR.CODPRODUCTO  = PO.CODPRODUCTO " & _
            " INNER JOIN IVA I  ON PO.CODIVA = I.CODIVA  " & _
            " LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & _
            " WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & " "

        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtListaPrecio)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtListaPrecio
    End Function

    ''' <summary>
    ''' Lists the branches holding a nonzero quantity of one product, as 'number-description' with
    ''' the quantity, ordered by branch number. A product with no stock anywhere returns an empty
    ''' table.
    ''' </summary>
    Public Function CargarExistencia(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long, Optional ByVal opcion As Integer = 0) As DataTable
        dtExistencia.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' The <> 0 test keeps negative quantities, so a branch at -2 is listed.
        sql = " SELECT RTRIM(S.NUMSUCURSAL) + '-' +  RTRIM(S.DESSUCURSAL) AS SUCURSAL," & _
            " ISNULL(PS.CANTIDAD,0) AS CANTIDAD " & _
            " FROM PRODUCTOSUCURSAL PS " & _
            " INNER JOIN SUCURSAL S ON PS.CODSUCURSAL = S.CODSUCURSAL " & _
            " WHERE PS.CODPRODUCTO = " & codigo_de_busqueda & " AND PS.CANTIDAD <> 0 " & _
            " ORDER BY S.NUMSUCURSAL "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtExistencia)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtExistencia
    End Function

#End Region

#Region "Funcion DataSet"

    ''' <summary>
    ''' Builds a new DataSet with one table describing a product, using its own connection from
    ''' ser.Abrir; unlike the DataTable loaders, each call returns a fresh object. Size and color
    ''' are matched to codigo_empresa rather than to the product's company. Supplier number and name
    ''' come from scalar subqueries cast to 10 and 40 characters.
    ''' </summary>
    Public Function DsRecorrerDescripcionDs(ByVal codigo_de_busqueda As Long, ByVal decimales As Integer, ByVal codigo_empresa As Long, ByVal candecimales As Integer, ByVal CodSucursal As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        Dim fecha1 As String = Now.ToShortDateString

        sql = ""
        ' decimales is written into STR as the number of decimals, with a total width of 5. A
        ' discount of 7.5 with decimales 2 becomes ' 7.50', and a value needing more than 5
        ' characters comes out as asterisks.
        sql = "SELECT P.CODPRODUCTO AS CODPRODUCTO, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.CODIGOORIGINAL) AS CODIGOORIGINAL, " & _
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
            "ISNULL(P.COSTOANTERIOR, 0) AS COSTOANTERIOR, " & _
            "ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, " & _
            "ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, " & _
            "CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, " & _
            "ISNULL(P.ORDPRE, 0) AS ORDENPRECIO, " & _
            "ISNULL(P.PORCENCOMI, 0) AS PORCENCOMI, " & _
            "ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO, " & _
            "ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, " & _
            "P.PRODUCTOACTIVO AS PRODUCTOACTIVO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PRO.NUMPROVEEDOR) AS NUMPROVEEDOR " & _
            "FROM PROVEEDOR PRO " & _
            "WHERE P.CODPROVEEDOR = PRO.CODPROVEEDOR) AS VARCHAR(10))),'')  AS NUMPROVEEDOR, " & _
            "ISNULL(rtrim(cast((SELECT RTRIM(RTRIM(PRO.APELLIDO)+', '+ RTRIM(PRO.NOMBRE)) AS NOMBREPROVEEDOR " & _
            "FROM PROVEEDOR PRO " & _
            "WHERE P.CODPROVEEDOR = PRO.CODPROVEEDOR) AS VARCHAR(40))),'') AS NOMBREPROVEEDOR, " & _
            "R.CODRUBRO AS CODRUBRO, " & _
            "RTRIM(R.NUMRUBRO) AS NUMRUBRO, " & _
            "RTRIM(R.DESRUBRO) AS DESRUBRO, " & _
            "F.CODFAMILIA AS CODFAMILIA, " & _
            "RTRIM(F.NUMFAMILIA) AS NUMFAMILIA, " & _
            "RTRIM(F.DESFAMILIA) AS DESFAMILIA, " & _
            "L.CODLINEA AS CODLINEA, " & _
            "RTRIM(L.NUMLINEA) AS NUMLINEA, " & _
            "RTRIM(L.DESLINEA) AS DESLINEA, " & _
            "ISNULL(RTRIM(CO.NUMCOLOR), '') AS NUMCOLOR, " & _
            "ISNULL(RTRIM(CO.DESCOLOR), '') AS DESCOLOR, " & _
            "ISNULL(RTRIM(TA.NUMTALLE), '') AS NUMTALLE, " & _
            "ISNULL(RTRIM(TA.DESTALLE), '') AS DESTALLE, " & _
            "I.CODIVA AS CODIVA, " & _
            "RTRIM(I.NUMIVA) AS NUMIVA, " & _
            "RTRIM(I.DESIVA) AS DESIVA, " & _
            "ME.CODMEDIDA AS CODMEDIDA, " & _
            "RTRIM(ME.NUMMEDIDA) AS NUMMEDIDA, " & _
            "RTRIM(ME.DESMEDIDA) AS DESMEDIDA, " & _
            "MO.CODMONEDA AS CODMONEDA, " & _
            "RTRIM(MO.NUMMONEDA) AS NUMMONEDA, " & _
            "RTRIM(MO.DESMONEDA) AS DESMONEDA, " & _
            "E.CODESTADOPRODUCTO AS CODESTADOPRODUCTO, " & _
            "RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADOPRODUCTO, " & _
            "RTRIM(E.DESESTADOPRODUCTO) AS DESESTADOPRODUCTO, " & _
            "D.CODDESCUENTO AS CODDESCUENTO, " & _
            "RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO, " & _
            "STR(D.PORCENTAJEDESCUENTO, 5, " & decimales & ") AS PORCENTAJEDESCUENTO, " & _
            " " & _
            "ISNULL(IMAGEN, '') AS IMAGEN " & _
            "FROM PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO " & _
            "INNER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & _
            "INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " & _
            "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
            "INNER JOIN UNIDADMEDIDA ME ON P.CODMEDIDA = ME.CODMEDIDA " & _
            "INNER JOIN MONEDA MO ON P.CODMONEDA = MO.CODMONEDA " & _
            "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & _
            "INNER JOIN ESTADOPRODUCTO E ON P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " & _
            " " & _
            "LEFT OUTER JOIN TALLE TA ON P.NUMTALLE = TA.NUMTALLE AND TA.CODEMPRESA = " & codigo_empresa & " " & _
            "LEFT OUTER JOIN COLOR CO ON P.NUMCOLOR = CO.NUMCOLOR AND CO.CODEMPRESA = " & codigo_empresa & " " & _
            " " & _
            "WHERE P.CODPRODUCTO = " & codigo_de_busqueda & ""

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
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
    ''' Returns a DataSet with the code and image of one product, filtered by both company and
    ''' product, so a code from another company gives an empty table.
    ''' </summary>
    Public Function DsImagen(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir


        sql = ""
        sql = "SELECT CODPRODUCTO AS CODPRODUCTO, ISNULL(IMAGEN, '') AS IMAGEN FROM PRODUCTOS WHERE " & _
                "CODEMPRESA = " & codigo_empresa & " AND CODPRODUCTO = " & codigo_de_busqueda & ""

        ' There is no Catch here, so any error reaches the caller after cnn is closed.
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try


        Return ds

    End Function

#End Region

    ''' <summary>
    ''' Maps the "NULL" marker set by the write methods to DBNull.Value and returns any other string
    ''' as is. A field whose text is literally "NULL" is therefore also stored as a database null.
    ''' </summary>
    Private Function ValorParametro(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Turns a decimal into a digits-only string for the export's price field. Decimal.ToString
    ''' uses the current culture and adds no group separators.
    ''' </summary>
    Private Function decimalToSql(ByVal valor As Decimal) As String
        Dim precio As String
        precio = valor.ToString()
        ' Points are removed first and commas then become points. With a point decimal separator,
        ' 12.50 gives "1250"; with a comma separator, "12,50" becomes "12.50" and loses the point
        ' at the end, also giving "1250".
        precio = precio.Replace(".", "")
        precio = precio.Replace(",", ".")
        ' Strings over 5 characters are passed to Cadenas.Truncar with 5, and the final Replace
        ' removes any point left, so the result never contains one.
        If precio.Trim.Length > 5 Then
            precio = Cadenas.Truncar(precio, 5)
        End If
        precio = precio.Replace(".", "")
        Return precio
    End Function
    ''' <summary>
    ''' Prepares a description for the export's 26-character field. Apostrophes and points are
    ''' removed, longer text goes to Cadenas.Truncar with 26, and shorter text gets trailing spaces.
    ''' </summary>
    Private Function recorte(ByVal descripcion As String) As String
        descripcion = descripcion.ToString()
        descripcion = descripcion.Replace("'", "")
        descripcion = descripcion.Replace(".", "")
        If descripcion.Trim.Length > 26 Then
            descripcion = Cadenas.Truncar(descripcion, 26)
        Else
            Dim longitud As Integer = descripcion.Length
            ' The padding is the 26-space string cut by Cadenas.Truncar to 26 minus the current
            ' length, so a 7-character description gets it cut to 19.
            Dim longitudx As Integer = 26 - longitud
            Dim longitudz As Integer
            Dim cadena As String = "                          "
            cadena = Cadenas.Truncar(cadena, longitudx)
            descripcion = descripcion + cadena
            longitudz = descripcion.Length
        End If
        Return descripcion
    End Function
    ''' <summary>
    ''' Returns the second and third characters when the trimmed text is longer than 2: "012" gives
    ''' "12" and "1234" gives "23". Text of 2 trimmed characters or fewer is returned unchanged.
    ''' </summary>
    Private Function recorte2(ByVal descripcion As String) As String
        descripcion = descripcion.ToString()
        If descripcion.Trim.Length > 2 Then
            descripcion = descripcion.Substring(1, 2)
        End If
        Return descripcion
    End Function
    ''' <summary>
    ''' Fits a value to 5 characters for the export. Longer text goes to Cadenas.Truncar with 5;
    ''' shorter text is prefixed by the "00000" string cut to 5 minus its length, so "123" gets it
    ''' cut to 2.
    ''' </summary>
    Private Function recorte3(ByVal descripcion As String) As String
        descripcion = descripcion.ToString()
        If descripcion.Trim.Length > 5 Then
            descripcion = Cadenas.Truncar(descripcion, 5)
        Else
            Dim longitud As Integer = descripcion.Length
            Dim longitudx As Integer = 5 - longitud
            Dim cadena As String = "00000"
            cadena = Cadenas.Truncar(cadena, longitudx)
            descripcion = cadena + descripcion
        End If
        Return descripcion
    End Function
    Private Function recorte4(ByVal descripcion As String) As String
        descripcion = descripcion.ToString()
        If descripcion.Trim.Length > 5 Then
            descripcion = Cadenas.Truncar(descripcion, 5)
        Else
            Dim longitud As Integer = descripcion.Length
            Dim longitudx As Integer = 5 - longitud
            Dim cadena As String = "     "
            cadena = Cadenas.Truncar(cadena, longitudx)
            descripcion = cadena + descripcion + cadena
        End If
        Return descripcion
    End Function

    ''' <summary>
    ''' Writes a text export of one company's products to a file named BALANZA-&lt;local
    ''' time&gt;.txt in direccion. condiciones is appended to the WHERE clause as raw SQL, so it
    ''' must be empty or begin with a connector such as " AND ...". Returns True with mensaje set
    ''' both when no groups exist (no file is written) and after saving; returns False on any error.
    ''' </summary>
    Public Function ExportarCodigotxt(ByVal direccion As String, ByVal codEmpresa As Long, ByVal condiciones As String, ByRef mensaje As String) As Boolean
        Dim rt As New RichTextBox
        Dim direccion_guardar As String
        Dim nombre_archivo As String

        Try
            rt.Text = ""

            dtDescripcion.Clear()
            ' Returns one row per NUMLINEA. The MAX aggregates pick the highest line and family
            ' codes and texts within each line number, so a line whose products span several
            ' families is represented by one family, and only that family's products are listed
            ' below.
            sql = " SELECT MAX(L.CODLINEA)AS LINEA ," & _
                  "MAX(RTRIM(L.NUMLINEA)) AS NUMLINEA , " & _
                  "MAX(RTRIM(UPPER(L.DESLINEA))) AS DESLINEA ,  " & _
                  "MAX(F.CODFAMILIA)AS FAMILIA ," & _
                  "MAX(RTRIM(F.NUMFAMILIA)) AS NUMFAMILIA , " & _
                  "MAX(RTRIM(F.DESFAMILIA)) AS DESFAMILIA  " & _
                  " FROM PRODUCTOS P " & _
                  " INNER JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA  " & _
                  " INNER JOIN LINEA L ON L.CODLINEA = P.CODLINEA " & _
                  " WHERE P.CODEMPRESA = " & codEmpresa & condiciones & _
                  " GROUP BY  L.NUMLINEA "
            ser.Abrir(sqlc)
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

            ' With no groups, the method returns True with a message and creates no file.
            If dtDescripcion.Rows.Count = 0 Then
                mensaje = "No existen registros para la exportación"
                Return True
            End If


            ' Header lines start with '#', and the count written here is the number of line groups
            ' from the query above.
            rt.AppendText("#Archivo generado..." & vbNewLine)
            rt.AppendText("#Exportación de Pedidos" & vbNewLine)
            rt.AppendText("#Total de registros exportados = " & dtDescripcion.Rows.Count & vbNewLine)
            rt.AppendText("#Fecha y hora de exportación = " & Now.ToString & vbNewLine)
            rt.AppendText(vbNewLine)

            Dim fila As Integer
            Dim filad As Integer
            Dim salto As String
            Dim coma As String
            Dim cadena As String
            Dim cero As String
            Dim ceros As String
            ' For each group, the SEC and FAM lines are written, then that group's products are
            ' queried and written as PLU lines, then a blank line separates it from the next
            ' group.
            For fila = 0 To dtDescripcion.Rows.Count - 1

                dtdetalle.Clear()

                With dtDescripcion
                    ' recorte2 shortens the line and family numbers, so a NUMLINEA of "012" is
                    ' printed as "12".
                    rt.AppendText("SEC ," & recorte2(.Rows(fila).Item("NUMLINEA")) & ", " & .Rows(fila).Item("DESLINEA") & "  " & vbNewLine)
                    rt.AppendText("FAM ," & recorte2(.Rows(fila).Item("NUMFAMILIA")) & ", " & .Rows(fila).Item("DESFAMILIA") & "  " & vbNewLine)


                    ' PRECIO adds tax by NUMIVA: '0' keeps PRECIOVENTA, '5' multiplies by 1.05 and
                    ' '10' by 1.1, rounded to whole units, so 1000 with '10' gives 1100. PESABLE
                    ' becomes 'NP' for 0 or NULL and 'PE' for 1. PRECIO is an inner join, so a
                    ' product appears once per price row, and not at all without one.
                    sql = " SELECT RTRIM(L.NUMLINEA) AS NUMLINEA , L.DESLINEA ," & _
                    "RTRIM(F.NUMFAMILIA) AS NUMFAMILIA,F.DESFAMILIA , " & _
                    " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA ," & _
                    "ISNULL(P.CODIGOORIGINAL,0) AS CODIGOBALANSA," & _
                    "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO , " & _
                    "CASE  " & _
                    " WHEN I.NUMIVA = '0' THEN PR.PRECIOVENTA " & _
                    " WHEN I.NUMIVA = '5' THEN ROUND(PR.PRECIOVENTA*1.05,0) " & _
                    " WHEN I.NUMIVA = '10' THEN ROUND(PR.PRECIOVENTA*1.1,0) " & _
                    " END AS PRECIO , " & _
                    " CASE " & _
                    " WHEN ISNULL(P.PESABLE,0) = 0 THEN 'NP' " & _
                    " WHEN ISNULL(P.PESABLE,0) = 1 THEN 'PE' " & _
                    " END AS PESABLE , " & _
                    " '' AS BLANCO1, " & _
                    "'' AS BLANCO2 " & _
                    " FROM PRODUCTOS P " & _
                     " INNER JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " & _
                     " INNER JOIN LINEA L ON L.CODLINEA = P.CODLINEA " & _
                     " INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
                     " INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
                     " WHERE P.CODEMPRESA = " & codEmpresa & " AND P.CODLINEA = " & .Rows(fila).Item("LINEA") & " AND P.CODFAMILIA = " & .Rows(fila).Item("FAMILIA") & _
                     " ORDER BY P.DESPRODUCTO "
                End With

                ' cmd keeps the connection set before the loop; only its text changes for each
                ' group.
                cmd.CommandText = sql
                da = New SqlClient.SqlDataAdapter(cmd)

                dtdetalle.Rows.Clear()
                da.Fill(dtdetalle)

                For filad = 0 To dtdetalle.Rows.Count - 1
                    With dtdetalle
                        salto = "N"
                        coma = ","
                        cero = "                       "
                        ceros = "00000"
                        cadena = "000"
                        ' Each PLU line holds: the bar code fitted to 5 characters by recorte3,
                        ' the fixed value 3, the 26-character description, three 23-space blocks
                        ' from cero, and the fitted bar code again. Then come NP or PE, the
                        ' digits-only price fitted by recorte3, three "00000" blocks, N, "000",
                        ' and the recorte2 line and family numbers. Example: a price of 1100
                        ' becomes "1100" and is prefixed by the zero string cut to 1.
                        rt.AppendText(" PLU ," & recorte3(.Rows(filad).Item("CODIGOBARRA")) & "," & 3 & ", " & _
                        recorte(.Rows(filad).Item("DESPRODUCTO")) & " ," & _
                        cero & " ," & cero & ", " & cero & ", " & _
                        recorte3(.Rows(filad).Item("CODIGOBARRA")) & "," & _
                    .Rows(filad).Item("PESABLE") & " , " & _
                        recorte3(decimalToSql(.Rows(filad).Item("PRECIO"))) & ", " & ceros & "," & ceros & ", " & ceros & "," & salto & " , " & _
                    cadena & "," & " " & recorte2(.Rows(filad).Item("NUMLINEA")) & "," & recorte2(.Rows(filad).Item("NUMFAMILIA")) & coma & " " & vbNewLine)
                    End With
                Next


                rt.AppendText(vbNewLine)

            Next fila


            ' A trailing backslash is added when missing, so the file name is joined as a child of
            ' direccion.
            If Not direccion.EndsWith("\") Then
                direccion = direccion & "\"
            End If

            nombre_archivo = "BALANZA"
            ' Slashes and colons in Now.ToString are replaced with hyphens because they cannot
            ' appear in a Windows file name; the exact text depends on the current culture's date
            ' and time format.
            direccion_guardar = direccion & nombre_archivo & "-" & Now.ToString.Replace("/", "-").Replace(":", "-") & ".txt"
            ' The RichTextBox serves only as a text buffer; saving as PlainText writes its
            ' contents without formatting.
            rt.SaveFile(direccion_guardar, RichTextBoxStreamType.PlainText)

            ' The reported count is the number of line/family groups, not the number of PLU lines.
            mensaje = "Proceso terminado" & vbNewLine & dtDescripcion.Rows.Count & " registros exportados"
            Return True

        Catch ex As Exception
            ' On any error, including a failed save, the exception is shown and mensaje tells the
            ' caller the process stopped.
            MsgBox(ex.ToString)
            mensaje = "Proceso no puede continuar"
            Return False
        Finally
            ' ser.Cerrar runs on every exit, including the early return when no groups exist.
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
