' Records stock adjustments in SQL Server. Each write method opens the shared connection through
' ser and runs several commands on one SqlCommand inside a named transaction. It keeps AJUSTE,
' AJUSTEDETALLE and the per-branch stock in PRODUCTOSUCURSAL in step, writes an audit entry
' through auditoria, then commits, or rolls back and returns 0 or False. Stock rises for
' tipoAjuste 1 and falls for any other value, and both Modificar and Eliminar first undo what the
' adjustment had added. The read methods clear, refill and return module-level DataTables, and all
' of these methods share the connection, command, reader, SQL text and scratch strings held as
' instance fields, so calls on one instance must not overlap.
#Region "IMPORTACIONES"
Imports System
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports System.Globalization

#End Region
Public Class Ajustes

#Region "ATRIBUTOS"

    '-----Instanciamos a la clase funciones
    Dim funcion As New Funcion.Funcion

    '-----Instanciamos a la clase Auditoria
    Dim auditoria As New SentAuditoria.Auditoria

    '-----Instanciamos a la clase de acceso a datos (capa de datos)
    Dim ser As New BD.ABD

    '----- Conexion a la base de datos
    Private sqlc As SqlConnection

    '-----Declaramos una variable SqlCommand
    Private cmd As SqlCommand
    ''' <summary>
    ''' Set by each write method when it begins its transaction and used by that method's Catch to
    ''' roll back. It is never cleared, so afterwards it still refers to the last transaction begun.
    ''' </summary>
    Private myTrans As SqlTransaction

    '----- Comando a utilizar
    Private sql As String

    '-----Declaramos una variable SqlDataReader
    Private dr As SqlDataReader
    ''' <summary>
    ''' Replaced by a new adapter around cmd on every read, so it always runs the query text just
    ''' assigned.
    ''' </summary>
    Private da As SqlDataAdapter

    '-----Declaramos una variable tipo DataTable
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Shared by DsRecorrerDescripcion_ANTES and DsRecorrerDescripcion, which both clear and refill
    ''' this same instance.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")

    ''' <summary>
    ''' Scratch strings reused for every detail row and every call. Each holds one row's value after
    ''' the thousands dot and decimal comma have been turned into plain decimal text, so 1.234,50
    ''' becomes 1234.50.
    ''' </summary>
    Private cantidad As String
    Private costopromedio As String
    Private costo As String

#End Region

#Region "METODOS"

    ''' <summary>
    ''' Creates the one command and connection that every method reuses. Each method binds
    ''' cmd.Connection itself after ser.Abrir has run.
    ''' </summary>
    Public Sub New()

        '----- Instance new sqlconection and sqlcommand object
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    '-----Verifica que el valor sea un numero antes de incluirlo en la consulta
    Private Function ValidarNumero(ByVal valor As String) As String
        ' Returns the caller's original text, not the parsed decimal, so once the text parses it
        ' goes into the SQL unchanged. Invariant culture accepts only a dot decimal separator:
        ' 1234.50 passes, while 1.234,50 and 1,234 fail because thousands separators and exponents
        ' are not allowed. A leading sign and surrounding spaces are accepted.
        Dim resultado As Decimal
        If Decimal.TryParse(valor, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, CultureInfo.InvariantCulture, resultado) Then
            Return valor
        End If
        ' Null and empty text also end here. Inside the write methods this exception is caught,
        ' the transaction rolls back, and the method returns 0 or False.
        Throw New ArgumentException("Valor numerico no valido: " & valor)
    End Function

    ''' <summary>
    ''' Returns the new CODAJUSTE, or 0 after a rollback. New codes start at 1, so 0 never names a
    ''' stored adjustment. cotizacion1, cotizacion2 and totalCosto must already be dot-decimal text,
    ''' while each detail row's Cantidad, costopromedio and Costo must use a decimal comma.
    ''' codSucursalPertenece and codigo_ip select the DETPC counter row, and codigoSucursal is the
    ''' branch whose stock moves.
    ''' </summary>
    Public Function Insertar(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, _
    ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroAjuste As String, _
    ByVal fechaAjuste As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codConcepto As Integer, ByVal tipoAjuste As Integer, ByVal totalCosto As String, _
    ByVal detalles As DataTable, ByVal codigo_ip As String) As Long

        ' This call sits before the Try, so an exception from ser.Abrir reaches the caller instead
        ' of becoming 0.
        ser.Abrir(sqlc)

        ' The Catch passes this same name to Rollback, so the two strings must stay identical.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarAjustes")

        cmd.Connection = sqlc

        cmd.Transaction = myTrans

        Dim codigoAjuste As Long

        Dim numeroComprobante As String

        Dim tipoComprobante As String

        Dim i As Integer

        Dim j As Integer

        Try

            sql = ""
            ' A single batch assigns both keys and writes the header. @CODIGO is the highest
            ' CODAJUSTE plus 1, or 1 on an empty table. @NUMORDEN starts at the caller's number
            ' and is incremented while an AJUSTE with that NUMAJUSTE and the same CODCOMPROBANTE
            ' exists. Adding 1 to varchar is numeric addition in SQL Server, so a requested 15
            ' with 15 and 16 already taken ends as 17. The chosen number is stored in the header
            ' and as ULTIMO in DETPC, and is selected back together with the code.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN VARCHAR(20), @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODAJUSTE), 0) + 1 FROM AJUSTE) " & _
                  "SET @CONDICION = 10 " & _
                  "SET @NUMORDEN = @PNUMAJUSTE /* (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & _
                  "FROM DETPC D WHERE D.CODEMPRESA = " & codigoEmpresa & " AND D.CODSUCURSAL = " & codSucursalPertenece & " AND D.IP = @PIP AND D.CODCOMPROBANTE = " & codigoComprobante & ")*/ " & _
                  "WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE " & _
                  "       WHERE NUMAJUSTE = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & " " & _
                  "		IF @EXISTE = 0 " & _
                  "			BEGIN " & _
                  "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                  "				SET @CONDICION=20 " & _
                  "			END " & _
                  "		ELSE " & _
                  "			BEGIN " & _
                  "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                  "			END " & _
                  "		END " & _
                  "INSERT INTO AJUSTE" & _
                  "(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, " & _
                  "CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & _
                  " VALUES (@CODIGO," & codigoMoneda & ", " & codigoUsuario & ", " & codigoEmpresa & ", " & _
                  codigoSucursal & ", " & codigoComprobante & ",  @NUMEROCOMPROBANTE, @PFECHA, " & _
                  codConcepto & ", " & tipoAjuste & ", " & ValidarNumero(cotizacion1) & ", " & ValidarNumero(cotizacion2) & ", " & ValidarNumero(totalCosto) & ", GETDATE()) " & _
                  "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @PIP AND CODEMPRESA = " & codigoEmpresa & " " & _
                  "AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codigoComprobante & " " & _
                  "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' Clearing drops any parameters left by an earlier call on this instance. These three
            ' stay attached through the detail and stock commands, which is required because the
            ' stock batch casts @PFECHA.
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@PNUMAJUSTE", SqlDbType.VarChar).Value = If(numeroAjuste, "")
            cmd.Parameters.Add("@PIP", SqlDbType.VarChar).Value = If(codigo_ip, "")
            ' The date is sent as text and SQL Server converts it for FECHAAJUSTE and for the CAST
            ' further down, so its format must be one the server's date settings can read.
            cmd.Parameters.Add("@PFECHA", SqlDbType.VarChar).Value = If(fechaAjuste, "")

            cmd.CommandText = sql

            ' The batch's only result set is the closing SELECT, which returns one row with CODIGO
            ' and NUMERO.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codigoAjuste = dr("CODIGO")
                numeroComprobante = dr("NUMERO")
                dr.Close()

            End If
            sql = ""
            ' Builds one text holding an INSERT per row and sends it in a single call after the
            ' loop. LINEANUMERO is the zero-based row index, which DsRecorrerDetalle sorts on to
            ' return lines in entry order. With no rows the text stays empty, the execute raises,
            ' and the whole insert rolls back and returns 0.
            For j = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(j).Item("Cantidad")
                ' Dots are removed before commas become dots; the reverse order would delete every
                ' decimal point. Example: 2.500,75 becomes 2500,75 and then 2500.75. A value
                ' already written with a dot decimal, such as 2.5, turns into 25, so rows must use
                ' the comma form.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costopromedio = detalles.Rows(j).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costo = detalles.Rows(j).Item("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                '-----Guardamos datos particulares de la DETALLE  
                sql = sql & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) " & _
                "VALUES (" & ValidarNumero(CStr(detalles.Rows(j).Item("Codproducto"))) & ", " & codigoAjuste & ", " & "" & ValidarNumero(cantidad) & ", " & ValidarNumero(costopromedio) & ", " & ValidarNumero(costo) & ", " & j & ") "
            Next

            '-----Se asigna la consulta SQL al comando
            cmd.CommandText = sql

            '-----Ejecuto la consulta
            cmd.ExecuteNonQuery()

            Dim idProducto As Long

            '-----Tratamiento de los detalles
            For idProducto = 0 To detalles.Rows.Count - 1

                ' Converted again because the scratch field still holds the last row's value from
                ' the previous loop.
                cantidad = detalles.Rows(idProducto).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                ' Applies one row to the stock of codigoSucursal. If no PRODUCTOSUCURSAL row
                ' exists, one is created holding +cantidad for tipoAjuste 1 and -cantidad
                ' otherwise, with STOCKINICIAL 0 and the adjustment date as ULTIMOINVENTARIO. If a
                ' row exists, CANTIDAD is raised or lowered; for example, stock 10 with type 2 and
                ' cantidad 3.5 leaves 6.5. Each row runs as its own command, so a product listed
                ' twice is applied twice.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @TIPOAJUSTE INTEGER " & _
                    "SET @TIPOAJUSTE = " & tipoAjuste & " " & _
                    "SET @CODPRODUCTO = " & ValidarNumero(CStr(detalles.Rows(idProducto).Item("CODPRODUCTO"))) & " " & _
                    "SET @CODSUCURSAL = " & codigoSucursal & " " & _
                    "IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & _
                    "BEGIN " & _
                    "     IF @TIPOAJUSTE = 1 " & _
                    "         BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO, FECGRA )" & _
                    "             VALUES(@CODPRODUCTO,@CODSUCURSAL," & ValidarNumero(cantidad) & ",0, CAST(@PFECHA AS DATETIME), GETDATE() ) " & _
                    "         END " & _
                    "     ELSE " & _
                    "         BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO, FECGRA )" & _
                    "             VALUES(@CODPRODUCTO,@CODSUCURSAL,-" & ValidarNumero(cantidad) & ",0, CAST(@PFECHA AS DATETIME), GETDATE() ) " & _
                    "         END " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "     IF @TIPOAJUSTE = 1 " & _
                    "         BEGIN " & _
                    "             UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & ValidarNumero(cantidad) & " " & _
                    "             WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "         END " & _
                    "     ELSE " & _
                    "         BEGIN " & _
                    "              UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & ValidarNumero(cantidad) & " " & _
                    "              WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "         END " & _
                    "END "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' Drops @PNUMAJUSTE, @PIP and @PFECHA before cmd is handed to the audit call.
            cmd.Parameters.Clear()

            '-----Creamos la descripcion a guardar en el Auditoria
            If tipoAjuste = 1 Then
                ' Type 1 is labelled as an increase and every other value as a decrease, matching
                ' how stock moved. The audit entry that follows gets the branch, voucher-type and
                ' currency descriptions from funcion.Descripcion_Tabla, the assigned number, the
                ' row count and the flags 1, 0, 0. Modificar passes 0, 1, 0 and Eliminar 0, 0, 1.
                ' The entry also receives cmd, which is still bound to the open transaction,
                ' before Commit.
                tipoComprobante = "AJUSTE EN MAS"
            Else
                tipoComprobante = "AJUSTE EN MENOS"
            End If
            '-----Guardamos un registro en el Auditoria
            auditoria.InsertarMovimiento("Ajustes", _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigoSucursal), CStr(codigoEmpresa)), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigoComprobante), CStr(codigoEmpresa)) & " " & tipoComprobante & " ", _
                                         numeroComprobante & " ", _
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codigoMoneda), CStr(codigoEmpresa)), _
                                         cotizacion1, _
                                         cotizacion2, _
                                         fechaAjuste, _
                                         Now.ToShortDateString, _
                                         "", _
                                         totalCosto, _
                                         detalles.Rows.Count, _
                                         1, _
                                         0, _
                                         0, _
                                         codigoUsuario, _
                                         codigoEmpresa, _
                                         cmd)

            '-----Confirmamos la transaccion
            myTrans.Commit()

            ' Reached only after Commit, and the Finally still closes the connection once this
            ' value is taken.
            Return codigoAjuste


        Catch ex As Exception

            Try

                ' Undoes everything done since BeginTransaction: the header, the detail lines, the
                ' DETPC counter and the stock changes.
                myTrans.Rollback("InsertarAjustes")

            Catch ex2 As SqlException

                ' Only a failure of the rollback itself is shown to the user; the exception that
                ' caused the rollback is discarded.
                MsgBox(ex2.ToString)

                ' This branch and the line after the inner Try both return 0, so the caller gets
                ' the same result whether or not the rollback worked.
                If Not myTrans.Connection Is Nothing Then

                    Return 0

                End If

            End Try

            Return 0

        Finally

            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Deletes a stored adjustment. It reverses each row's stock change, deletes the detail lines
    ''' and then the header, audits the deletion and commits, returning True; on failure it rolls
    ''' back and returns False. The reversal uses the caller's detalles, tipoAjuste and
    ''' codigoSucursal rather than the stored rows, so these must match what was last saved.
    ''' </summary>
    Public Function Eliminar(ByVal codigoAjuste As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal tipoAjuste As Integer, _
    ByVal codEmpresa As Long, ByVal codigoComprobante As Long, ByVal cotizacion1 As String, _
    ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal fechaAjuste As String, ByVal codigoMoneda As Long, _
    ByVal codigoUsuario As Long, ByVal numero As String) As Boolean

        ser.Abrir(sqlc)

        '-----Empezamos la transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAjustes")

        '-----Se conecta el comando a transaccionar
        cmd.Connection = sqlc

        '-----Se asigna la transaccion al comando
        cmd.Transaction = myTrans

        Dim tipoComprobante As String

        Try

            Dim idProducto As Long

            '-----Tratamiento de los detalles
            For idProducto = 0 To detalles.Rows.Count - 1

                ' Uses the same comma-decimal conversion as Insertar: 1.000,5 becomes 1000.5.
                cantidad = detalles.Rows(idProducto).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' This is the opposite of the apply step: an increase (type 1) is removed by
                ' subtracting, and any other type is undone by adding. Example: a stored decrease
                ' of 4 on stock 6 brings it back to 10. No stock row is created here; if none
                ' exists, the UPDATE changes nothing.
                If tipoAjuste = 1 Then

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & ValidarNumero(cantidad) & " " & _
                          "WHERE CODSUCURSAL = " & codigoSucursal & " AND CODPRODUCTO = " & ValidarNumero(CStr(detalles.Rows(idProducto).Item("Codproducto"))) & ""

                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & ValidarNumero(cantidad) & " " & _
                          "WHERE CODSUCURSAL = " & codigoSucursal & " AND CODPRODUCTO = " & ValidarNumero(CStr(detalles.Rows(idProducto).Item("Codproducto"))) & ""
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            sql = ""
            ' Detail lines go first so that no AJUSTEDETALLE row is left pointing at a deleted
            ' AJUSTE.
            sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & codigoAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & codigoAjuste & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '-----Creamos la descripcion a guardar en el Auditoria
            If tipoAjuste = 1 Then
                tipoComprobante = "AJUSTE EN MAS"
            Else
                tipoComprobante = "AJUSTE EN MENOS"
            End If
            '-----Guardamos un registro en el Auditoria
            auditoria.InsertarMovimiento("Ajustes", _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigoSucursal), CStr(codEmpresa)), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigoComprobante), CStr(codEmpresa)) & " " & tipoComprobante & " ", _
                                         numero & " ", _
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codigoMoneda), CStr(codEmpresa)), _
                                         cotizacion1, _
                                         cotizacion2, _
                                         fechaAjuste, _
                                         Now.ToShortDateString, _
                                         "", _
                                         totalcosto, _
                                         detalles.Rows.Count, _
                                         0, _
                                         0, _
                                         1, _
                                         codigoUsuario, _
                                         codEmpresa, _
                                         cmd)

            myTrans.Commit()


            Return True

        Catch ex As Exception

            Try

                ' Rolls back the stock reversals and both deletes together. Unlike in Insertar,
                ' nothing is shown to the user on any failure path.
                myTrans.Rollback("EliminarAjustes")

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
    ''' Replaces a stored adjustment while keeping cod_Ajuste. In one transaction it undoes the
    ''' stock of the stored lines, deletes those lines, overwrites the header, writes the new lines
    ''' and applies them to stock. Example: a stored increase of 5 on stock 20, changed to a
    ''' decrease of 3, gives 20-5=15 and then 15-3=12. The caller's numero_AJUSTE is stored as
    ''' given, without Insertar's duplicate-number loop, and DETPC is not touched.
    ''' </summary>
    Public Function Modificar(ByVal cod_Ajuste As Long, ByVal codigo_moneda As Long, _
    ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_comprobante As Long, _
    ByVal numero_AJUSTE As String, ByVal fecha_AJUSTE As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codconcepto As Long, _
    ByVal tipoAJUSTE As Integer, ByVal totalcosto As String, ByVal detalles As DataTable) As Boolean

        ser.Abrir(sqlc)

        '-----Empezamos la transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarAjuste")

        '-----Se conecta el comando a transaccionar
        cmd.Connection = sqlc

        '-----Se asigna la transaccion al comando
        cmd.Transaction = myTrans

        Dim tipoComprobante As String

        Try

            Dim idProducto As Long
            Dim idDetalle As Integer

            '-----Revertimos el stock anterior
            sql = ""
            ' Undoes the stock of the stored lines, reading the quantity, TIPOAJUSTE and branch from
            ' the saved rows rather than from the arguments. It has to run before the old detail is
            ' deleted and before AJUSTE is overwritten, because after that the old quantities, sign
            ' and branch are gone.
            sql = "DECLARE @CODAJUSTE NUMERIC(18) " & _
                  "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                  "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                  "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                  "DECLARE @TIPOAJUSTE INTEGER " & _
                  "SET @CODAJUSTE = " & cod_Ajuste & " " & _
                  "SELECT @CODSUCURSAL = CODSUCURSAL FROM AJUSTE WHERE CODAJUSTE = @CODAJUSTE " & _
                  "DECLARE CURSOR_DETALLE CURSOR FOR SELECT AD.CODPRODUCTO,AD.CANTIDADAJUSTE,A.TIPOAJUSTE FROM AJUSTEDETALLE AD, AJUSTE A " & _
                  "WHERE AD.CODAJUSTE = @CODAJUSTE AND AD.CODAJUSTE = A.CODAJUSTE " & _
                  "OPEN CURSOR_DETALLE " & _
                  "FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD,@TIPOAJUSTE WHILE @@FETCH_STATUS = 0 " & _
                  "BEGIN         " & _
                  "IF @TIPOAJUSTE = 1 " & _
                  "		BEGIN " & _
                  "			UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                  "			WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL        " & _
                  "END " & _
                  "	ELSE " & _
                  "		BEGIN " & _
                  "			UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                  "			WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL		        " & _
                  "END " & _
                  "	FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD,@TIPOAJUSTE " & _
                  "END " & _
                  "DEALLOCATE CURSOR_DETALLE "
            ' With no stored lines the cursor fetches nothing and stock stays as it was.
            ' Quantities pass through NUMERIC(18,5), so any stored value with more than five
            ' decimals is rounded when undone.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '-----Eliminamos el detalle anterior
            sql = ""
            ' The old lines can be removed only now, because the reversal above reads them.
            sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & cod_Ajuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' CODEMPRESA is not in the SET, so the adjustment keeps its company; every other
            ' listed column takes the new value, and FECGRA is reset to the current time.
            sql = "UPDATE AJUSTE SET " & _
                  "CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", " & _
                  "CODSUCURSAL = " & codigo_sucursal & ", " & _
                  "CODCONCEPTO = " & codconcepto & ", " & _
                  "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
                  "NUMAJUSTE = @PNUMAJUSTE, " & _
                  "FECHAAJUSTE = @PFECHA, " & _
                  "TIPOAJUSTE = " & tipoAJUSTE & ", " & _
                  "COTIZACION1 = " & ValidarNumero(cotizacion1) & ", " & _
                  "COTIZACION2 = " & ValidarNumero(cotizacion2) & ", " & _
                  "TOTALCOSTOAJUSTE = " & ValidarNumero(totalcosto) & ", " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE CODAJUSTE = " & cod_Ajuste & ""

            ' These parameters are added after the text is built but before it runs. @PFECHA stays
            ' attached for the stock batch, which writes it into ULTIMOINVENTARIO for newly
            ' created stock rows.
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@PNUMAJUSTE", SqlDbType.VarChar).Value = If(numero_AJUSTE, "")
            cmd.Parameters.Add("@PFECHA", SqlDbType.VarChar).Value = If(fecha_AJUSTE, "")

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            ' New lines get LINEANUMERO 0, 1, 2 in detalles order, just as in Insertar, and each
            ' INSERT ends with a line break between statements. An empty detalles leaves the text
            ' empty, the execute raises, and everything rolls back.
            For idDetalle = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(idDetalle).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costopromedio = detalles.Rows(idDetalle).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                costo = detalles.Rows(idDetalle).Item("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                '-----Guardamos datos particulares de la DETALLE  
                sql = sql & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) " & _
                       "VALUES (" & ValidarNumero(CStr(detalles.Rows(idDetalle).Item("Codproducto"))) & ", " & cod_Ajuste & ", " & "" & ValidarNumero(cantidad) & ", " & ValidarNumero(costopromedio) & ", " & ValidarNumero(costo) & ", " & idDetalle & ") " & _
                       vbCrLf

            Next

            '-----Se asigna la consulta SQL al comando
            cmd.CommandText = sql

            '-----Ejecuto la consulta
            cmd.ExecuteNonQuery()

            '-----Tratamiento de los detalles
            For idProducto = 0 To detalles.Rows.Count - 1

                ' Recomputed per row because the scratch field was last set by the previous loop.
                cantidad = detalles.Rows(idProducto).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                ' Uses the same apply logic as Insertar against codigo_sucursal. Here new stock
                ' rows take @PFECHA directly, relying on SQL Server's implicit conversion from
                ' text to date.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @TIPOAJUSTE INTEGER " & _
                    "SET @TIPOAJUSTE = " & tipoAJUSTE & " " & _
                    "SET @CODPRODUCTO = " & ValidarNumero(CStr(detalles.Rows(idProducto).Item("CODPRODUCTO"))) & " " & _
                    "SET @CODSUCURSAL = " & codigo_sucursal & " " & _
                    "IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & _
                    "BEGIN " & _
                    "     IF @TIPOAJUSTE = 1 " & _
                    "         BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,FECGRA )" & _
                    "             VALUES(@CODPRODUCTO,@CODSUCURSAL," & ValidarNumero(cantidad) & ",0,@PFECHA,GETDATE() ) " & _
                    "         END " & _
                    "     ELSE " & _
                    "         BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,FECGRA )" & _
                    "             VALUES(@CODPRODUCTO,@CODSUCURSAL,-" & ValidarNumero(cantidad) & ",0,@PFECHA,GETDATE() ) " & _
                    "         END " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "     IF @TIPOAJUSTE = 1 " & _
                    "         BEGIN " & _
                    "             UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & ValidarNumero(cantidad) & " " & _
                    "             WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "         END " & _
                    "     ELSE " & _
                    "         BEGIN " & _
                    "              UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & ValidarNumero(cantidad) & " " & _
                    "              WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "         END " & _
                    "END "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' Drops @PNUMAJUSTE and @PFECHA before cmd goes to the audit call, which receives the
            ' flags 0, 1, 0.
            cmd.Parameters.Clear()

            '-----Creamos la descripcion a guardar en el Auditoria
            If tipoAJUSTE = 1 Then
                tipoComprobante = "AJUSTE EN MAS"
            Else
                tipoComprobante = "AJUSTE EN MENOS"
            End If
            '-----Guardamos un registro en el Auditoria
            auditoria.InsertarMovimiento("Ajustes", _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigo_sucursal), CStr(codigo_empresa)), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigo_comprobante), CStr(codigo_empresa)) & " " & tipoComprobante & " ", _
                                         numero_AJUSTE & " ", _
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codigo_moneda), CStr(codigo_empresa)), _
                                         cotizacion1, _
                                         cotizacion2, _
                                         fecha_AJUSTE, _
                                         Now.ToShortDateString, _
                                         "", _
                                         totalcosto, _
                                         detalles.Rows.Count, _
                                         0, _
                                         1, _
                                         0, _
                                         codigo_usuario, _
                                         codigo_empresa, _
                                         cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception

            ' Unlike the other write methods, this one shows every error to the user before
            ' rolling back.
            MsgBox(ex.ToString)

            Try

                ' Undoes the reversal, the delete, the header update, the new lines and the new
                ' stock together, so the adjustment and stock return to their state before the
                ' call.
                myTrans.Rollback("ModificarAjuste")

            Catch ex2 As SqlException

                MsgBox(ex2.ToString)

                If Not myTrans.Connection Is Nothing Then

                    Return False

                End If

            End Try

            Return False

        Finally

            sqlc.Close()

            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Returns the CODAJUSTE of every adjustment of the company, in no fixed order because the
    ''' query has no ORDER BY. The result is the shared dtCodigo, which
    ''' DsRecorrerCodigoSucursalPertenece also fills, so a table returned by either method is
    ''' cleared and refilled by the next call to either. Errors during the fill are swallowed, and
    ''' the table comes back as far as it was filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable

        '-----Abrimos la conexion con la base de datos
        ser.Abrir(sqlc)

        '----- Se vacia la tabla antes de iniciar el llenado
        dtCodigo.Rows.Clear()

        sql = ""
        sql = "SELECT CODAJUSTE FROM AJUSTE WHERE CODEMPRESA = " & codigo_empresa & ""

        Try

            '-----Se usa una conexion SqlConnection a travez de ser.Abrir()
            cmd.Connection = sqlc

            '-----Se asigna la instruccion SQL al Command
            cmd.CommandText = sql

            '-----Creamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            '-----Llenamos mediante el DataAdapter un DataSet
            da.Fill(dtCodigo)

        Catch ex As Exception

        Finally

            '-----Cerramos la conexion con la base de datos
            ser.Cerrar(sqlc)

        End Try

        Return dtCodigo

    End Function
    ''' <summary>
    ''' Works like DsRecorrerCodigo but is limited to one branch, which is passed as text in a
    ''' parameter; null is sent as an empty string.
    ''' </summary>
    Public Function DsRecorrerCodigoSucursalPertenece(ByVal codigo_empresa As Long, ByVal codSucursalPertenece As String) As DataTable

        '-----Abrimos la conexion con la base de datos
        ser.Abrir(sqlc)

        '----- Se vacia la tabla antes de iniciar el llenado
        dtCodigo.Rows.Clear()

        sql = ""
        sql = "SELECT codajuste FROM ajuste WHERE codempresa = " & codigo_empresa & " AND codsucursal = @CODSUCURSALPERTENECE"

        Try

            '-----Se usa una conexion SqlConnection a travez de ser.Abrir()
            cmd.Connection = sqlc

            '-----Se asigna la instruccion SQL al Command
            cmd.CommandText = sql
            ' Cleared first so that parameters left on the shared command do not reach this query.
            ' It is cleared again after the fill so the next command on cmd starts without
            ' @CODSUCURSALPERTENECE.
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@CODSUCURSALPERTENECE", SqlDbType.VarChar).Value = If(codSucursalPertenece, "")

            '-----Creamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            '-----Llenamos mediante el DataAdapter un DataSet
            da.Fill(dtCodigo)

            cmd.Parameters.Clear()

        Catch ex As Exception

        Finally

            '-----Cerramos la conexion con la base de datos
            ser.Cerrar(sqlc)

        End Try

        Return dtCodigo

    End Function

    ''' <summary>
    ''' Uses the same query and fills the same dtDescripcion as DsRecorrerDescripcion.
    ''' </summary>
    Public Function DsRecorrerDescripcion_ANTES(ByVal codigoAjuste As Long) As DataTable

        '-----Abrimos la conexion con la base de datos
        ser.Abrir(sqlc)

        '----- Se vacia la tabla antes de iniciar el llenado
        dtDescripcion.Rows.Clear()

        sql = ""
        ' Returns the header of one adjustment together with its branch, voucher type, concept,
        ' currency and user. The joins are inner, so if any of those related rows is missing, no
        ' row comes back. FECHAAJUSTE is converted with style 103 to day/month/year text, and
        ' TIPOAJUSTE is returned raw: 1 for an increase, any other value for a decrease.
        sql = " SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
               " TC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
               " A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, " & _
               " C.CODCONCEPTO, RTRIM(C.NUMCONCEPTO) AS NUMCONCEPTO, RTRIM(C.DESCONCEPTO) AS DESCONCEPTO, " & _
               " A.TIPOAJUSTE, A.COTIZACION1, A.COTIZACION2, " & _
               " M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
               " RTRIM(U.DESUSUARIO) AS USUARIO " & _
               " FROM AJUSTE A INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL " & _
               " INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
               " INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO " & _
               " INNER JOIN MONEDA M ON A.CODMONEDA = M.CODMONEDA " & _
               " INNER JOIN USUARIO U ON A.CODUSUARIO = U.CODUSUARIO " & _
               " WHERE CODAJUSTE = " & codigoAjuste & ""

        Try

            '-----Se usa una conexion SqlConnection a travez de ser.Abrir()
            cmd.Connection = sqlc

            '-----Se asigna la instruccion SQL al Command
            cmd.CommandText = sql

            '-----Creamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            '-----Llenamos mediante el DataAdapter un DataSet
            da.Fill(dtDescripcion)

        Catch ex As Exception

        Finally

            '-----Cerramos la conexion con la base de datos
            ser.Cerrar(sqlc)

        End Try

        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Clearing dtDescripcion first also empties any table returned earlier. Errors during the fill
    ''' are swallowed, leaving the table empty or partly filled.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigoAjuste As Long) As DataTable

        '-----Abrimos la conexion con la base de datos
        ser.Abrir(sqlc)

        '----- Se vacia la tabla antes de iniciar el llenado
        dtDescripcion.Rows.Clear()

        sql = ""
        sql = " SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
               " TC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
               " A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, " & _
               " C.CODCONCEPTO, RTRIM(C.NUMCONCEPTO) AS NUMCONCEPTO, RTRIM(C.DESCONCEPTO) AS DESCONCEPTO, " & _
               " A.TIPOAJUSTE, A.COTIZACION1, A.COTIZACION2, " & _
               " M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
               " RTRIM(U.DESUSUARIO) AS USUARIO " & _
               " FROM AJUSTE A INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL " & _
               " INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
               " INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO " & _
               " INNER JOIN MONEDA M ON A.CODMONEDA = M.CODMONEDA " & _
               " INNER JOIN USUARIO U ON A.CODUSUARIO = U.CODUSUARIO " & _
               " WHERE CODAJUSTE = " & codigoAjuste & ""

        Try

            '-----Se usa una conexion SqlConnection a travez de ser.Abrir()
            cmd.Connection = sqlc

            '-----Se asigna la instruccion SQL al Command
            cmd.CommandText = sql

            '-----Creamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            '-----Llenamos mediante el DataAdapter un DataSet
            da.Fill(dtDescripcion)

        Catch ex As Exception

        Finally

            '-----Cerramos la conexion con la base de datos
            ser.Cerrar(sqlc)

        End Try

        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Returns the lines of one adjustment in entry order, joined with PRODUCTOS for CODIGOBARRA,
    ''' DESPRODUCTO, CODMONEDA, CODIVA and CODLINEA. A line whose product is missing from PRODUCTOS
    ''' is dropped by the join, and a null COSTOPROMEDIO comes back as 0. The quantities come back
    ''' as numbers, not in the comma-decimal text the write methods read from detalles.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigoAjuste As Long) As DataTable


        '-----Abrimos la conexion
        ser.Abrir(sqlc)

        '----- Se vacia la tabla antes de iniciar el llenado
        dtDetalle.Rows.Clear()

        sql = ""
        sql = "SELECT V.CODAJUSTE, V.CODPRODUCTO, V.CANTIDADAJUSTE, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.COSTOULTIMO, " & _
               "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
               "P.CODMONEDA, P.CODIVA,P.CODLINEA AS CODLINEA FROM AJUSTEDETALLE V, PRODUCTOS P " & _
               "WHERE V.CODAJUSTE = " & codigoAjuste & " AND V.CODPRODUCTO = P.CODPRODUCTO " & _
               "ORDER BY LINEANUMERO"

        Try

            '-----Se usa una conexion SqlConnection a travez de ser.Abrir()
            cmd.Connection = sqlc

            '-----Se asigna la instruccion SQL al Command
            cmd.CommandText = sql

            '-----Creamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            '-----Llenamos mediante el DataAdapter un DataSet
            da.Fill(dtDetalle)

        Catch ex As Exception

        Finally

            '-----Cerramos la conexion por si acaso...
            ser.Cerrar(sqlc)

        End Try

        Return dtDetalle

    End Function

    ''' <summary>
    ''' Returns one product's description, currency and cost columns, with a null COSTOPP read as 0.
    ''' The shared dtProducto is cleared first, so an unknown code returns an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable

        '-----Abrimos la conexion
        ser.Abrir(sqlc)

        '----- Se vacia la tabla antes de iniciar el llenado
        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, " & _
              "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "

        Try

            '-----Se usa una conexion SqlConnection a travez de ser.Abrir()
            cmd.Connection = sqlc

            '-----Se asigna la instruccion SQL al Command
            cmd.CommandText = sql

            '-----Creamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            '-----Llenamos mediante el DataAdapter un DataSet
            da.Fill(dtProducto)

        Catch ex As Exception

        Finally

            '-----Cerramos la conexion por si acaso...
            ser.Cerrar(sqlc)

        End Try

        Return dtProducto

    End Function

    ''' <summary>
    ''' Returns the product's stock in the branch from PRODUCTOSUCURSAL. It returns 0 when there is
    ''' no row, when CANTIDAD is null (the conversion to Decimal fails and is caught) and on any
    ''' other error, so a 0 does not tell these cases apart.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal

        '-----Abrimos la conexion
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "

        Try

            'ASIGNAMOS LA CONSULTA AL COMANDO
            cmd.Connection = sqlc
            cmd.CommandText = sql

            '-----Ejecutamos la consulta
            dr = cmd.ExecuteReader()
            If dr.HasRows Then

                dr.Read()

                ' The Finally closes the reader and the connection after this value has been read.
                Return dr("CANTIDAD")

            Else

                Return 0

            End If

        Catch ex As Exception

            Return 0

        Finally

            dr.Close()

            '-----Cerramos la conexion con la base de datos
            ser.Cerrar(sqlc)

        End Try

    End Function

#End Region

End Class
