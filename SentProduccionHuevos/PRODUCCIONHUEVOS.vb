' Records egg production runs in SQL Server: a header, the input lines that feed the run with
' deductions from their source stock, and the output products with stock and cost updates.
' Insertar can also create a stock adjustment document tied to the run. Insertar, Modificar,
' Eliminar and Procesar each open the shared connection and run every statement, audit calls
' included, through one shared command inside one transaction. Each then commits or rolls back and
' closes the connection. Modificar calls DsRecorrerOrigenCosto and Eliminar before its own
' transaction, and Eliminar calls DsRecorrerDetalle, so the loaders also feed the write paths.
' Numeric text arrives with dot thousands and comma decimals and is rewritten to dot decimals
' before it reaches SQL.
Imports System.Data.SqlClient
Imports BD

Public Class PRODUCCIONHUEVOS

    ''' <summary>
    ''' funcion is called with a column, a table, a key column, a key value and the company, and its
    ''' result is used as that column's value; auditoria receives the shared command for its audit
    ''' writes; ser opens and closes sqlc around every operation.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New ABD

    ''' <summary>
    ''' One connection, command and transaction serve every method, so an instance must not run two
    ''' operations at once; each write method reassigns myTrans and cmd.Transaction, and cmd keeps
    ''' its last text, parameters and timeout between calls.
    ''' </summary>
    Private sqlc As New System.Data.SqlClient.SqlConnection
    Private cmd As New System.Data.SqlClient.SqlCommand
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    ''' <summary>
    ''' The loaders clear and refill these tables and return the same objects, so a table a caller
    ''' received earlier changes when the next load of the same kind runs.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtOrigenCosto As New DataTable("ORIGENCOSTO")
    ''' <summary>
    ''' dr is closed before the next command in each method, because an open SqlDataReader blocks
    ''' further commands on the same connection unless multiple active result sets are enabled.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' i is a field, so every loop in the class uses the same counter; Eliminar's loops finish
    ''' inside the call from Modificar before Modificar's own loops start, so they never interleave.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' codProduccion holds the header code read back in Insertar and is concatenated into each
    ''' input and output insert. The string fields hold one row's values after reformatting;
    ''' codCompra, codTransferencia and codAjuste hold either a code or the text NULL.
    ''' </summary>
    Private codProduccion As Long
    Private codCompra As String
    Private codTransferencia As String
    Private codAjuste As String
    Private cantidad As String
    Private peso As String
    Private costo As String
    Private precio As String
    Private cantidadSucursal As String

    ''' <summary>
    ''' Turns the "NULL" marker set in the origin loops into DBNull.Value, so the parameter stores
    ''' an SQL NULL; any other text passes through unchanged as the code.
    ''' </summary>
    Private Function ValorCodigo(ByVal codigo As String) As Object
        If codigo = "NULL" Then
            Return DBNull.Value
        End If
        Return codigo
    End Function

    ''' <summary>
    ''' Creates a run in one transaction: the header, one PRODUCCIONHUEVOINGRESO row per origin with
    ''' deductions from source stock, and one PRODUCCIONHUEVOSALIDA row per output with a positive
    ''' quantity. When the origins include a transfer and a nonzero adjustment quantity, it also
    ''' adds an AJUSTE document, its line and a stock reduction. Returns True only after Commit; any
    ''' exception shows a message box, rolls back and returns False. numProduccion goes only into
    ''' the audit entries, because the stored number is computed in SQL.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codLote As Long, _
    ByVal codSucursal As Long, ByVal codMoneda As Long, ByVal numProduccion As Long, ByVal fechaProduccion As String, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtOrigenCosto As DataTable, _
    ByVal dtDetalle As DataTable) As Boolean

        Dim cantidadProdInsert As String
        Dim CostoProdInsert As String
        Dim codSucursalOrigen As Long

        ' The connection must be open before BeginTransaction; ser.Cerrar in the Finally block
        ' closes it on every path, including the early Exit Function in the Catch.
        ser.Abrir(sqlc)

        ' The name given here is the one Rollback uses in the Catch block; cmd is bound to this
        ' transaction so every statement below belongs to it.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProduccionHuevos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            'INICIO DE INSERCION DE LA CABECERA DE PRODUCCION DE HUEVOS
            sql = ""
            ' Both the code and the visible number are MAX + 1 over the whole PRODUCCIONHUEVO
            ' table, computed inside this batch; on an empty table both start at 1. ESTADO is
            ' written as 0, and the final SELECT returns the new code so the later inserts can
            ' reference it.
            sql = " DECLARE @CODIGO AS NUMERIC(18), " & vbCrLf & _
            "               @NUMERO AS NUMERIC(18) " & vbCrLf & _
            "       SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCCION), 0) + 1 FROM PRODUCCIONHUEVO) " & vbCrLf & _
            "       SET @NUMERO = (SELECT ISNULL(MAX(NUMPRODUCCION), 0) + 1 FROM PRODUCCIONHUEVO) " & vbCrLf & _
            " INSERT INTO PRODUCCIONHUEVO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
            " CODLOTE, CODSUCURSAL, CODMONEDA, NUMPRODUCCION, FECHAPRODUCCION, COTIZACION1, COTIZACION2, FECGRA, ESTADO) " & vbCrLf & _
            " VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", " & codLote & ", " & codSucursal & ", " & vbCrLf
            sql = sql & codMoneda & ", @NUMERO, @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2, " & vbCrLf
            sql = sql & " GETDATE() , 0 ) " & vbCrLf
            sql = sql & " SELECT @CODIGO AS CODIGO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAPRODUCCION", fechaProduccion)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            ' ExecuteReader runs the whole batch and only the final SELECT yields a row; if none
            ' comes back, codProduccion keeps whatever an earlier call on this instance left in
            ' it.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codProduccion = dr("CODIGO")
                dr.Close()
            End If
            'FIN DE INSERCION DE CABECERA DE PRODUCCION DE HUEVOS

            'REGISTRO DE LOS ORIGENSCOSTO DE COMPRA, TRANSFERENCIA, AJUSTE Y DIRECTOSCOSTO LE REGISTRO PERO LUEGO TENGO QUE ELIMINAR PORQUE SOLO CUENTAN LOS CONSUMOS
            For i = 0 To dtOrigenCosto.Rows.Count - 1
                'FORMATEO DE STRING PARA LA INSERCION DE CADA ORIGEN QUE SON INGRESO DE HUEVOS SUCIOS PARA PROCESO
                If dtOrigenCosto.Rows(i)("CODCOMPRA") = "0" Then
                    ' A code of 0 in the grid means the row has no document of that kind; it
                    ' becomes the NULL marker. A row is tested for each kind separately, so it may
                    ' carry more than one code.
                    codCompra = "NULL"
                Else
                    codCompra = dtOrigenCosto.Rows(i)("CODCOMPRA")
                End If
                If dtOrigenCosto.Rows(i)("CODTRANSFERENCIA") = "0" Then
                    codTransferencia = "NULL"
                Else
                    codTransferencia = dtOrigenCosto.Rows(i)("CODTRANSFERENCIA")
                End If
                If dtOrigenCosto.Rows(i)("CODAJUSTE") = "0" Then
                    codAjuste = "NULL"
                Else
                    codAjuste = dtOrigenCosto.Rows(i)("CODAJUSTE")
                End If
                ' Grid values are text with dot thousands and a comma decimal: "2.500,75" loses
                ' the dot, giving "2500,75", and then the comma becomes a dot, giving "2500.75",
                ' which SQL Server reads as a number.
                cantidad = dtOrigenCosto.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = dtOrigenCosto.Rows(i)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                ' These keep the last origin row's quantity and cost for the audit text written at
                ' the end; with no origin rows they stay Nothing and the text shows nothing after
                ' its labels.
                cantidadProdInsert = cantidad
                CostoProdInsert = costo

                sql = ""
                ' LINEANUMERO is the grid position plus one, so lines are numbered 1, 2, 3 in grid
                ' order; PESO is stored as 0 by this method.
                sql = " INSERT INTO PRODUCCIONHUEVOINGRESO(CODPRODUCCION, LINEANUMERO, " & vbCrLf & _
                " CODCOMPRA, CODTRANSFERENCIA, CODAJUSTE, CODPRODUCTO, CANTIDAD, PESO, COSTO, FECGRA) " & vbCrLf & _
                " VALUES(" & codProduccion & ", " & i + 1 & ", @CODCOMPRA, @CODTRANSFERENCIA, @CODAJUSTE, " & vbCrLf
                sql = sql & "@CODPRODUCTO, @CANTIDAD, 0, @COSTO, GETDATE()) " & vbCrLf
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCOMPRA", ValorCodigo(codCompra))
                cmd.Parameters.AddWithValue("@CODTRANSFERENCIA", ValorCodigo(codTransferencia))
                cmd.Parameters.AddWithValue("@CODAJUSTE", ValorCodigo(codAjuste))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtOrigenCosto.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)

                ' Stock is taken from a source branch only when the row names a purchase or a
                ' transfer; rows with only an adjustment code, or no code, are inserted without a
                ' deduction. The branch is the purchase's CODSUCURSAL, then the transfer's
                ' SUCURSALDESTINO, then the adjustment's CODSUCURSAL, each later lookup replacing
                ' the earlier one. The amount is the row's CANTIDAD in every case.
                If codCompra <> "NULL" Or codTransferencia <> "NULL" Then
                    cantidadSucursal = "0"
                    If codCompra <> "NULL" Then
                        codSucursalOrigen = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = cantidad
                    End If
                    If codTransferencia <> "NULL" Then
                        codSucursalOrigen = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If
                    If codAjuste <> "NULL" Then
                        codSucursalOrigen = funcion.Validar_Tabla("CODSUCURSAL", "AJUSTE", "CODAJUSTE", codAjuste, codEmpresa)
                        cantidadSucursal = cantidad
                    End If

                    ' The UPDATE is appended to the INSERT so both run in one ExecuteNonQuery and
                    ' share @CODPRODUCTO; the branch code is concatenated while the quantity goes
                    ' as a parameter.
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADSUCURSAL WHERE CODSUCURSAL = " & codSucursalOrigen & " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDADSUCURSAL", cantidadSucursal)
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            'FINALIZACION DEL REGISTRO DE LOS ORIGENES

            'INICIO DE REGISTRO DE SALIDAS
            Dim ultimodia As String = "01/" & CDate(fechaProduccion).Month & "/" & CDate(fechaProduccion).Year
            ' ultimodia, built above, is the first day of the production month as day-first text
            ' with the month unpadded; it fills ULTIMOINVENTARIO when the branch has no stock row
            ' yet. Only outputs with a quantity above zero are written, and CDec reads the raw
            ' grid value under the current culture.
            For i = 0 To dtDetalle.Rows.Count - 1
                If CDec(dtDetalle.Rows(i)("CANTIDAD")) > 0 Then

                    cantidad = dtDetalle.Rows(i)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costo = dtDetalle.Rows(i)("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")
                    precio = dtDetalle.Rows(i)("PRECIO")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")

                    sql = ""
                    ' Each output runs as one batch: the output line, then its quantity added to
                    ' the run's branch stock, creating the PRODUCTOSUCURSAL row with zero initial
                    ' stock if absent. The product's cost fields then move: COSTOANTERIOR takes
                    ' the old ULTIMOCOSTO, and ULTIMOCOSTO and COSTOPP both take the run's cost.
                    ' With two outputs of the same product, the later row's cost remains.
                    sql = " INSERT INTO PRODUCCIONHUEVOSALIDA(CODPRODUCCION, CODPRODUCTO, CANTIDAD, COSTO, PRECIO) " & vbCrLf
                    sql = sql & " VALUES(" & codProduccion & ", @CODPRODUCTO, @CANTIDAD, " & vbCrLf
                    sql = sql & "@COSTO, @PRECIO) "
                    sql = sql & "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL "
                    sql = sql & "WHERE CODPRODUCTO = @CODPRODUCTO "
                    sql = sql & "AND CODSUCURSAL = " & codSucursal & ") " & vbCrLf
                    sql = sql & "BEGIN "
                    sql = sql & "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD "
                    sql = sql & "   WHERE CODPRODUCTO = @CODPRODUCTO "
                    sql = sql & "   AND CODSUCURSAL = " & codSucursal & " "
                    sql = sql & "END " & vbCrLf
                    sql = sql & "ELSE "
                    sql = sql & "BEGIN "
                    sql = sql & "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, "
                    sql = sql & "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) "
                    sql = sql & "   VALUES( @CODPRODUCTO, " & codSucursal & ", @CANTIDAD, 0, '" & ultimodia & "', GETDATE()) "
                    sql = sql & "END " & vbCrLf
                    sql = sql & "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @COSTO, COSTOPP = @COSTO "
                    sql = sql & "WHERE CODPRODUCTO = @CODPRODUCTO" & vbCrLf
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmd.Parameters.AddWithValue("@COSTO", costo)
                    cmd.Parameters.AddWithValue("@PRECIO", precio)
                    cmd.ExecuteNonQuery()

                End If
            Next
            'FIN DE REGISTRO DE SALIDAS

            'INICIO DEL AJUSTE DE ENTRADA POR LO QUE SE TIENE DE ORIGEN
            Dim codProductoAjuste As Long = 0
            ' The scan keeps the product of the last transfer row and, over adjustment rows, the
            ' summed quantity and the last cost. Example: one transfer row, then adjustment rows
            ' of 100 at cost 2 and 50 at cost 3, give quantity 150 and cost 3, so totalAjuste
            ' becomes 450.
            Dim cantidadAjuste As Decimal = 0.0
            Dim costoAjuste As Decimal = 0.0
            Dim costoajusteinsert As String = ""
            Dim codSucursalAjuste As String = ""
            Dim totalAjuste As Decimal = 0.0
            For i = 0 To dtOrigenCosto.Rows.Count - 1
                If dtOrigenCosto.Rows(i)("CODTRANSFERENCIA") <> "0" Then
                    codProductoAjuste = dtOrigenCosto.Rows(i)("CODPRODUCTO")
                    ' This reads the transfer's CODSUCURSAL as text, while the deduction above
                    ' used its SUCURSALDESTINO; the adjustment below is recorded against and
                    ' subtracted from this branch.
                    codSucursalAjuste = funcion.Descripcion_Tabla("CODSUCURSAL", "TRANFERENCIA", "CODTRANSFERENCIA", dtOrigenCosto.Rows(i)("CODTRANSFERENCIA"), codEmpresa)
                End If
                If dtOrigenCosto.Rows(i)("CODAJUSTE") <> "0" Then
                    ' CANTIDAD is added to the Decimal as it sits in the grid, without the dot and
                    ' comma rewrite used for the SQL strings.
                    cantidadAjuste = cantidadAjuste + dtOrigenCosto.Rows(i)("CANTIDAD")
                    costoAjuste = dtOrigenCosto.Rows(i)("COSTO")
                End If
            Next

            ' The adjustment is created only when at least one transfer row exists and the
            ' adjustment quantities sum to a nonzero amount; without a transfer there is no
            ' product or branch to record it against.
            If codProductoAjuste <> 0 And cantidadAjuste <> 0 Then

                ' The concept and voucher type are looked up by fixed keys for the company;
                ' numAjuste starts one above the value returned for that voucher type, and the SQL
                ' search below moves it further when that number is taken.
                Dim codConcepto As Long = funcion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "20", codEmpresa)
                Dim codComprobate As Long = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "CI", codEmpresa)
                Dim numAjuste As String = funcion.Validar_Tabla("CAST(NUMAJUSTE AS INTEGER)", "AJUSTE", "CODCOMPROBANTE", codComprobate, codEmpresa) + 1
                Dim totalAjusteInsert As String

                totalAjuste = cantidadAjuste * costoAjuste

                ' Decimal to String uses the current culture, and the two Replace calls expect a
                ' comma decimal: 450,5 becomes "450,5" and then "450.5". The result is
                ' concatenated straight into the INSERT.
                totalAjusteInsert = totalAjuste

                totalAjusteInsert = totalAjusteInsert.Replace(".", "")
                totalAjusteInsert = totalAjusteInsert.Replace(",", ".")

                sql = ""
                ' Two searches run before the insert. The first starts @NUMORDEN at numAjuste and
                ' raises it until no AJUSTE row of this voucher type has that number: with 7 and 8
                ' taken and a start of 7, it ends at 9. The second starts @CODIGO at
                ' MAX(CODAJUSTE) + 1 and raises it until unused. Both read a MAX of 0 as free, so
                ' a CODAJUSTE of 0 would stop them.
                sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) "
                sql = sql & "SET @CODIGO = (SELECT ISNULL(MAX(CODAJUSTE), 0) + 1 FROM AJUSTE) SET @CONDICION = 10 SET @NUMORDEN = " & numAjuste
                sql = sql & "WHILE @CONDICION = 10 "
                sql = sql & vbTab & "BEGIN "
                sql = sql & vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE " & _
                "       WHERE NUMAJUSTE = @NUMORDEN AND CODCOMPROBANTE = " & codComprobate & " "
                sql = sql & vbTab & vbTab & "IF @EXISTE = 0 "
                sql = sql & vbTab & vbTab & vbTab & "BEGIN "
                sql = sql & vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMORDEN "
                sql = sql & vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 "
                sql = sql & vbTab & vbTab & vbTab & "END "
                sql = sql & vbTab & vbTab & "ELSE "
                sql = sql & vbTab & vbTab & vbTab & "BEGIN "
                sql = sql & vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN=@NUMORDEN + 1 "
                sql = sql & vbTab & vbTab & vbTab & "END "
                sql = sql & vbTab & vbTab & "END "
                sql = sql & " SET @EXISTE = 0 "
                sql = sql & " SET @CONDICION = 10 "
                sql = sql & " WHILE @CONDICION = 10 "
                sql = sql & vbTab & "BEGIN "
                sql = sql & vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE " & _
                "       WHERE CODAJUSTE = @CODIGO  "
                sql = sql & vbTab & vbTab & "IF @EXISTE = 0 "
                sql = sql & vbTab & vbTab & vbTab & "BEGIN "
                sql = sql & vbTab & vbTab & vbTab & vbTab & "SET @CONDICION = 20 "
                sql = sql & vbTab & vbTab & vbTab & "END "
                sql = sql & vbTab & vbTab & "ELSE "
                sql = sql & vbTab & vbTab & vbTab & "BEGIN "
                sql = sql & vbTab & vbTab & vbTab & vbTab & "SET @CODIGO = @CODIGO + 1 "
                sql = sql & vbTab & vbTab & vbTab & "END "
                sql = sql & vbTab & vbTab & "END "

                ' The header gets TIPOAJUSTE 0 and CODPRODUCCIONHUEVO set to the run, linking the
                ' document to it; the final SELECT returns the code and number the searches chose.
                sql = sql & " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & _
                " CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, " & _
                " COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, CODPRODUCCIONHUEVO ,FECGRA) "
                sql = sql & " VALUES (@CODIGO," & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", @CODSUCURSALAJUSTE, "
                sql = sql & codComprobate & ",  @NUMEROCOMPROBANTE, @FECHAAJUSTE, " & codConcepto & ", 0, "
                sql = sql & "@COTIZACION1, @COTIZACION2, " & totalAjusteInsert & ", " & codProduccion & " ,GETDATE()) "
                sql = sql & "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

                ' CommandTimeout is in seconds and stays on the shared cmd for every later command
                ' of this instance, not only for this batch.
                cmd.CommandTimeout = 300000
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODSUCURSALAJUSTE", codSucursalAjuste)
                cmd.Parameters.AddWithValue("@FECHAAJUSTE", fechaProduccion)
                cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                dr = cmd.ExecuteReader()
                If dr.HasRows Then
                    dr.Read()
                    ' codAjuste, which held the last origin row's code or the NULL marker, now
                    ' holds the new document's code for the detail insert; numAjuste now holds the
                    ' number actually used, for the audit entry.
                    codAjuste = dr("CODIGO")
                    numAjuste = dr("NUMERO")
                    dr.Close()
                End If

                'INSERCION DE RENGLON EN EL AJUSTE DE ENTRADA
                sql = ""

                Dim cantidadajusteinsert As String
                ' The detail line stores the same cost as both average and last cost; the quantity
                ' goes as a parameter while both costs are concatenated, and the line number is
                ' the literal 1.
                cantidadajusteinsert = cantidadAjuste
                cantidadajusteinsert = cantidadajusteinsert.Replace(".", "")
                cantidadajusteinsert = cantidadajusteinsert.Replace(",", ".")

                'FORMATEO DEL COSTO
                costoajusteinsert = costoAjuste
                costoajusteinsert = costoajusteinsert.Replace(".", "")
                costoajusteinsert = costoajusteinsert.Replace(",", ".")

                costo = costoAjuste
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = sql & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) " & _
                "VALUES (" & codProductoAjuste & ", " & codAjuste & ", @CANTIDAD, " & costoajusteinsert & ", " & costo & ",  1 ) "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidadajusteinsert)
                cmd.ExecuteNonQuery()

                ultimodia = "01/" & CDate(fechaProduccion).Month & "/" & CDate(fechaProduccion).Year

                sql = ""
                ' @TIPOAJUSTE is set to 0 in this batch, so only the ELSE branches run: an
                ' existing branch row has the quantity subtracted, and a missing one is created
                ' with the negated quantity, e.g. "150" is sent as "-150". The branch arrives as
                ' the text read for codSucursalAjuste and SQL Server assigns it to the numeric
                ' variable.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                "DECLARE @TIPOAJUSTE INTEGER " & _
                "SET @TIPOAJUSTE = 0 " & _
                "SET @CODPRODUCTO = " & codProductoAjuste & " " & _
                "SET @CODSUCURSAL = @CODSUCURSALAJUSTE " & _
                "IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                "WHERE CODPRODUCTO = @CODPRODUCTO " & _
                "AND CODSUCURSAL = @CODSUCURSAL " & _
                ") " & _
                "BEGIN " & _
                "     IF @TIPOAJUSTE = 1 " & _
                "         BEGIN " & _
                "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO, FECGRA ) " & _
                "            VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0, CAST('" & ultimodia & "' AS DATETIME), GETDATE() ) "

                sql = sql & "         END " & _
                "     ELSE " & _
                "         BEGIN " & _
                "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO, FECGRA ) " & _
                "            VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDADNEGATIVA,0, CAST('" & ultimodia & "' AS DATETIME), GETDATE() ) " & _
                "         END " & _
                "END " & _
                "ELSE " & _
                "BEGIN " & _
                "     IF @TIPOAJUSTE = 1 " & _
                "         BEGIN " & _
                "             UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                "             WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                "         END " & _
                "     ELSE " & _
                "         BEGIN "

                sql = sql & "              UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                "              WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                "         END " & _
                "END "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODSUCURSALAJUSTE", codSucursalAjuste)
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidadajusteinsert)
                cmd.Parameters.AddWithValue("@CANTIDADNEGATIVA", "-" & cantidadajusteinsert)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()


                ' cmd is handed over with its parameters cleared and the transaction still
                ' attached; the entry is labelled as a negative adjustment and carries totalAjuste
                ' with the number the SQL search settled on.
                auditoria.InsertarMovimiento("Ajustes de Producción Huevos", _
                funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalAjuste, codEmpresa), _
                funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobate, codEmpresa) & " Ajuste NEGATIVO ", _
                numAjuste & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                cotizacion1, cotizacion2, fechaProduccion, Now.ToShortDateString, "", totalAjuste, 1, 1, 0, 0, codUsuario, codEmpresa, cmd)

            End If
            'FIN DE INSERCION DEL COSTO POR LO QUE SE TIENE DE SALIDAS

            cmd.Parameters.Clear()
            ' InsertarTabla gets the flags 1, 0, 0 here, while Modificar and Procesar pass 0, 1, 0
            ' and Eliminar passes 0, 0, 1. The movement text uses the last origin row's quantity
            ' and cost.
            auditoria.InsertarTabla("Producción de Huevos", numProduccion, fechaProduccion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            Dim Sucursaldescri As String = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim Monedadescri As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            auditoria.InsertarMovimiento("Producción de Huevos", Sucursaldescri, "Producción nº " & numProduccion & " del " & fechaProduccion, numProduccion, Monedadescri, cotizacion1, cotizacion2, fechaProduccion, Now.ToShortDateString, "Cantidad: " & cantidadProdInsert & " ,costo inicial " & CostoProdInsert, 0, "", 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit comes only after every statement and audit call has succeeded; the Boolean
            ' result defaults to False, so any exception before this point leaves False.
            myTrans.Commit()
            Insertar = True

        Catch ex As Exception
            ' The full exception text is shown before the rollback. If Rollback itself throws
            ' while the transaction still has a connection, the function leaves at once with
            ' False, and the Finally block still closes the connection.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarProduccionHuevos")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Insertar = False
                    Exit Function
                End If
            End Try
            Insertar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds a run under its existing code and number: Eliminar reverses stock and deletes the
    ''' stored run, then a new transaction reinserts the header, inputs and outputs from the given
    ''' tables. Unlike Insertar, it stores PESO, deducts purchase inputs by PESO rather than
    ''' CANTIDAD, never uses adjustment codes to pick a branch, and creates no AJUSTE document. The
    ''' new rows use the codSucursal parameter, while the reversal uses the branch stored on the old
    ''' header.
    ''' </summary>
    Public Function Modificar(ByVal codProduccion As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
    ByVal codSucursal As Long, ByVal codMoneda As Long, ByVal numProduccion As Long, ByVal fechaProduccion As String, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtOrigenCosto As DataTable, _
    ByVal dtDetalle As DataTable) As Boolean

        Dim cantidadProdMod As String
        Dim CostoProdMod As String
        Dim codSucursalOrigen As Long

        'ELIMINACION DEL REGISTRO ANTERIOR PARA CREAR UNO NUEVO CON LOS DATOS MODIFICADOS
        Dim codigoSucursal As Long = funcion.Validar_Tabla("CODSUCURSAL", "PRODUCCIONHUEVO", "CODPRODUCCION", codProduccion, codEmpresa)
        Dim codLote As Long = funcion.Validar_Tabla("CODLOTE", "PRODUCCIONHUEVO", "CODPRODUCCION", codProduccion, codEmpresa)
        ' Modificar deletes and re-creates. Eliminar runs and commits its own transaction before
        ' this one opens, so if the re-insert below fails, the old record stays deleted. Inside
        ' Eliminar, the dtDetalle field is reloaded from the stored outputs. The re-insert uses
        ' the dtDetalle parameter, which hides that field.
        ' Origin stock is returned from the stored origins. The edited grid is kept in a copy
        ' for the re-insert.
        Dim dtOrigenNuevo As DataTable = dtOrigenCosto.Copy()
        Eliminar(codProduccion, numProduccion, fechaProduccion, codMoneda, cotizacion1, "", codUsuario, codEmpresa, codigoSucursal, DsRecorrerOrigenCosto(codProduccion))
        dtOrigenCosto = dtOrigenNuevo

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProduccionHuevos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            'INICIO DE INSERCION DE LA CABECERA DE PRODUCCION DE HUEVOS
            sql = ""
            ' The code and number are the ones passed in, not MAX + 1, so the run keeps its
            ' identity for callers and audit; ESTADO is not in the column list here.
            sql = " DECLARE @CODIGO AS NUMERIC(18), " & vbCrLf & _
            "               @NUMERO AS NUMERIC(18) " & vbCrLf & _
            "       SET @CODIGO = " & codProduccion & vbCrLf & _
            "       SET @NUMERO = " & numProduccion & vbCrLf & _
            " INSERT INTO PRODUCCIONHUEVO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
            " CODLOTE, CODSUCURSAL, CODMONEDA, NUMPRODUCCION, FECHAPRODUCCION, COTIZACION1, COTIZACION2, FECGRA) " & vbCrLf & _
            " VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", " & codLote & ", " & codSucursal & ", " & vbCrLf
            sql = sql & codMoneda & ", @NUMERO, @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2, " & vbCrLf
            sql = sql & " GETDATE()) " & vbCrLf
            sql = sql & " SELECT @CODIGO AS CODIGO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAPRODUCCION", fechaProduccion)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codProduccion = dr("CODIGO")
                dr.Close()
            End If
            'FIN DE INSERCION DE CABECERA DE PRODUCCION DE HUEVOS

            'REGISTRO DE LOS ORIGENSCOSTO DE COMPRA, TRANSFERENCIA, AJUSTE Y DIRECTOSCOSTO LE REGISTRO PERO LUEGO TENGO QUE ELIMINAR PORQUE SOLO CUENTAN LOS CONSUMOS
            For i = 0 To dtOrigenCosto.Rows.Count - 1
                'FORMATEO DE STRING PARA LA INSERCION DE CADA ORIGEN QUE SON INGRESO DE HUEVOS SUCIOS PARA PROCESO
                If dtOrigenCosto.Rows(i)("CODCOMPRA") = "0" Then
                    codCompra = "NULL"
                Else
                    codCompra = dtOrigenCosto.Rows(i)("CODCOMPRA")
                End If
                If dtOrigenCosto.Rows(i)("CODTRANSFERENCIA") = "0" Then
                    codTransferencia = "NULL"
                Else
                    codTransferencia = dtOrigenCosto.Rows(i)("CODTRANSFERENCIA")
                End If
                If dtOrigenCosto.Rows(i)("CODAJUSTE") = "0" Then
                    codAjuste = "NULL"
                Else
                    codAjuste = dtOrigenCosto.Rows(i)("CODAJUSTE")
                End If
                cantidad = dtOrigenCosto.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' PESO is reformatted like the other numbers, stored on the input line, and is
                ' also the amount taken from a purchase's branch below.
                peso = dtOrigenCosto.Rows(i)("PESO")
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")
                costo = dtOrigenCosto.Rows(i)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                cantidadProdMod = cantidad
                CostoProdMod = costo

                sql = ""
                sql = " INSERT INTO PRODUCCIONHUEVOINGRESO(CODPRODUCCION, LINEANUMERO, " & vbCrLf & _
                " CODCOMPRA, CODTRANSFERENCIA, CODAJUSTE, CODPRODUCTO, CANTIDAD, PESO, COSTO, FECGRA) " & vbCrLf & _
                " VALUES(" & codProduccion & ", " & i + 1 & ", @CODCOMPRA, @CODTRANSFERENCIA, @CODAJUSTE, " & vbCrLf
                sql = sql & "@CODPRODUCTO, @CANTIDAD, @PESO, @COSTO, GETDATE()) " & vbCrLf
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCOMPRA", ValorCodigo(codCompra))
                cmd.Parameters.AddWithValue("@CODTRANSFERENCIA", ValorCodigo(codTransferencia))
                cmd.Parameters.AddWithValue("@CODAJUSTE", ValorCodigo(codAjuste))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtOrigenCosto.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@PESO", peso)
                cmd.Parameters.AddWithValue("@COSTO", costo)

                ' A row deducts stock only when it names a purchase or a transfer. A purchase
                ' deducts its PESO and a transfer its CANTIDAD. If a row names both, the
                ' transfer's branch and quantity win because it is tested second.
                If codCompra <> "NULL" Or codTransferencia <> "NULL" Then
                    cantidadSucursal = "0"
                    If codCompra <> "NULL" Then
                        codSucursalOrigen = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If
                    If codTransferencia <> "NULL" Then
                        codSucursalOrigen = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADSUCURSAL WHERE CODSUCURSAL = " & codSucursalOrigen & " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDADSUCURSAL", cantidadSucursal)
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            'FINALIZACION DEL REGISTRO DE LOS ORIGENES

            'INICIO DE REGISTRO DE SALIDAS
            For i = 0 To dtDetalle.Rows.Count - 1
                ' Outputs are written as in Insertar, except that a newly created branch stock row
                ' gets the fixed ULTIMOINVENTARIO value in the text rather than the first day of
                ' the production month.
                If CDec(dtDetalle.Rows(i)("CANTIDAD")) > 0 Then

                    cantidad = dtDetalle.Rows(i)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costo = dtDetalle.Rows(i)("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")
                    precio = dtDetalle.Rows(i)("PRECIO")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")

                    sql = ""
                    sql = " INSERT INTO PRODUCCIONHUEVOSALIDA(CODPRODUCCION, CODPRODUCTO, CANTIDAD, COSTO, PRECIO) " & vbCrLf
                    sql = sql & " VALUES(" & codProduccion & ", @CODPRODUCTO, @CANTIDAD, " & vbCrLf
                    sql = sql & "@COSTO, @PRECIO) "
                    sql = sql & "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL "
                    sql = sql & "WHERE CODPRODUCTO = @CODPRODUCTO "
                    sql = sql & "AND CODSUCURSAL = " & codSucursal & ") " & vbCrLf
                    sql = sql & "BEGIN "
                    sql = sql & "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD "
                    sql = sql & "   WHERE CODPRODUCTO = @CODPRODUCTO "
                    sql = sql & "   AND CODSUCURSAL = " & codSucursal & " "
                    sql = sql & "END " & vbCrLf
                    sql = sql & "ELSE "
                    sql = sql & "BEGIN "
                    sql = sql & "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, "
                    sql = sql & "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) "
                    sql = sql & "   VALUES( @CODPRODUCTO, " & codSucursal & ", @CANTIDAD, 0, '01/01/1900', GETDATE()) "
                    sql = sql & "END " & vbCrLf
                    sql = sql & "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @COSTO, COSTOPP = @COSTO "
                    sql = sql & "WHERE CODPRODUCTO = @CODPRODUCTO" & vbCrLf
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmd.Parameters.AddWithValue("@COSTO", costo)
                    cmd.Parameters.AddWithValue("@PRECIO", precio)
                    cmd.ExecuteNonQuery()

                End If
            Next
            'FIN DE REGISTRO DE SALIDAS

            cmd.Parameters.Clear()
            ' Audit uses the flags 0, 1, 0; the movement text carries the last origin row's
            ' quantity and cost captured in the loop above.
            auditoria.InsertarTabla("Producción de Huevos", numProduccion, fechaProduccion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            Dim Sucursaldescri As String = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim Monedadescri As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            auditoria.InsertarMovimiento("Producción de Huevos", Sucursaldescri, "Producción nº " & numProduccion & " del " & fechaProduccion, numProduccion, Monedadescri, cotizacion1, cotizacion2, fechaProduccion, Now.ToShortDateString, "Cantidad: " & cantidadProdMod & " ,costo inicial " & CostoProdMod, 0, "", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Modificar = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarProduccionHuevos")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Modificar = False
                    Exit Function
                End If
            End Try
            Modificar = False
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function

    ''' <summary>
    ''' Deletes a run in its own transaction after reversing its stock effects. The stored outputs
    ''' are taken back from codSucursal, and purchase and transfer inputs from dtOrigenCosto are
    ''' returned to their source branches. Outputs, inputs and the header are then deleted, children
    ''' first. Inputs with only an adjustment code or a cost are not returned, and AJUSTE documents
    ''' linked to the run are left in place. The dtOrigenCosto parameter hides the field, so the
    ''' caller supplies the stored origins.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numCodigo As String, ByVal Fecha As String, _
    ByVal codMoneda As String, ByVal Cotizacion1 As String, ByVal descripcion As String, ByVal CodUsuario As Long, _
    ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal dtOrigenCosto As DataTable) As Boolean
        Dim codSucursalOrigen As Long
        'ELIMINACION DE LA SALIDA Y LUEGO DEVOLVERLOS A PROCESO
        dtDetalle.Rows.Clear()
        ' The outputs come from the database rather than a caller's grid, so exactly what was
        ' stored for this code is subtracted.
        dtDetalle = DsRecorrerDetalle(codigo)

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProduccionHuevos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i)("CANTIDAD")

                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' Each output is subtracted from the given branch in its own statement; a product
                ' with no PRODUCTOSUCURSAL row for that branch is left as it is, since the UPDATE
                ' matches nothing.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.ExecuteNonQuery()
            Next

            'REGRESO DE COMPRAS CONSIDERADAS COMO ORIGENES PARA EL PROCESO
            sql = ""
            ' Parameters are cleared once before the loop and named with the row index, so all
            ' returns go in a single batch: if rows 0 and 2 qualify, the batch uses @CANTIDAD0,
            ' @CODPRODUCTO0, @CANTIDAD2 and @CODPRODUCTO2.
            cmd.Parameters.Clear()
            For i = 0 To dtOrigenCosto.Rows.Count - 1
                codCompra = dtOrigenCosto.Rows(i)("CODCOMPRA")
                codTransferencia = dtOrigenCosto.Rows(i)("CODTRANSFERENCIA")
                If codCompra <> "0" Or codTransferencia <> "0" Then
                    cantidad = dtOrigenCosto.Rows(i)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    peso = dtOrigenCosto.Rows(i)("PESO")
                    peso = peso.Replace(".", "")
                    peso = peso.Replace(",", ".")
                    cantidadSucursal = "0"
                    ' Purchase inputs return PESO and transfer inputs CANTIDAD, the same amounts
                    ' Modificar deducts; a row naming both uses the transfer's branch and quantity
                    ' because it is tested last.
                    If codCompra <> "0" Then
                        codSucursalOrigen = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If
                    If codTransferencia <> "0" Then
                        codSucursalOrigen = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If

                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD" & i & " WHERE CODSUCURSAL = " & codSucursalOrigen & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidadSucursal)
                    cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, dtOrigenCosto.Rows(i)("CODPRODUCTO"))
                End If

            Next
            ' When no row names a purchase or a transfer, the batch stays empty and is not
            ' executed.
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            'ELIMINACION DE LAS SALIDAS DE LA PRODUCCION
            sql = "DELETE FROM PRODUCCIONHUEVOSALIDA WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'ELIMINACION DE ORIGENES
            sql = "DELETE FROM PRODUCCIONHUEVOINGRESO WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'ELIMINACION DE PRODUCCION
            sql = "DELETE FROM PRODUCCIONHUEVO WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Producción de Huevos", numCodigo, descripcion, 0, 0, 1, CodUsuario, codEmpresa, cmd)
            Dim Sucursaldescri As String = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim Monedadescri As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            ' cantidad holds the last value written to it in this call, from the last qualifying
            ' origin row or, if there was none, the last output row; the second rate is passed as
            ' 1.
            auditoria.InsertarMovimiento("Producción de Huevos", Sucursaldescri, "Producción nº " & numCodigo & " del " & Fecha, numCodigo, Monedadescri, Cotizacion1, 1, Fecha, Now.ToShortDateString, "Cantidad: " & cantidad, 0, "", 0, 0, 1, CodUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Eliminar = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarProduccionHuevos")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Eliminar = False
                    Exit Function
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Lists run codes, in code order, for the company passed as codigo. Errors are swallowed, and
    ''' the table is returned as filled so far, possibly empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPRODUCCION FROM PRODUCCIONHUEVO WHERE CODEMPRESA = " & codigo & " order by CODPRODUCCION "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' One row of header data: the branch, the lot read as a second SUCURSAL row through
        ' CODLOTE, the currency, the number, the rates and the dates as dd/mm/yyyy text (style
        ' 103). FECHAFIN is empty while FECHAPRODFIN is NULL, and a missing branch, lot or
        ' currency drops the row through the inner joins.
        sql = " SELECT S.CODSUCURSAL AS CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, "
        sql = sql & " SD.CODSUCURSAL AS CODSUCLOTE, RTRIM(SD.NUMSUCURSAL) AS NUMSUCLOTE, RTRIM(SD.DESSUCURSAL) AS DESSUCLOTE, "
        sql = sql & " M.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, "
        sql = sql & " P.NUMPRODUCCION, CONVERT(VARCHAR(10), P.FECHAPRODUCCION, 103) AS FECHA, ISNULL(CONVERT(VARCHAR(10), P.FECHAPRODFIN, 103),'') AS FECHAFIN, P.COTIZACION1, P.COTIZACION2 "
        sql = sql & " FROM PRODUCCIONHUEVO P INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL "
        sql = sql & " INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = P.CODLOTE "
        sql = sql & " INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA "
        sql = sql & " WHERE CODPRODUCCION = " & codigo & ""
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

    Public Function DsRecorrerProductos(ByVal codHuevo As Long, ByVal codEmpresa As Long, ByVal codTipoCliente As Long, ByVal codMoneda As Long) As DataTable

        dtProducto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Returns up to two products from the PRODUCCIONCONFIGHUEVOS row for codHuevo, the
        ' CODPOLLITOBB one first and the CODDESCARTE one second. Each appears only with a positive
        ' priority-1 sale price for the customer type and currency. Each subquery must yield at
        ' most one row, or SQL Server raises an error that is shown in a message box.
        sql = " SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, "
        sql = sql & " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PR.PRECIOVENTA AS PRECIO "
        sql = sql & " FROM PRODUCTOS P INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " WHERE P.CODEMPRESA = " & codEmpresa & " "
        sql = sql & " AND PR.CODTIPOCLIENTE = " & codTipoCliente & " "
        sql = sql & " AND PR.CODPRIORIDAD = 1 "
        sql = sql & " AND PR.CODMONEDA = " & codMoneda & " "
        sql = sql & " AND PR.PRECIOVENTA > 0 "
        sql = sql & " AND P.CODPRODUCTO = (SELECT CODPOLLITOBB FROM PRODUCCIONCONFIGHUEVOS WHERE CODHUEVO = " & codHuevo & ") "
        sql = sql & " UNION ALL "
        sql = sql & " SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, "
        sql = sql & " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PR.PRECIOVENTA AS PRECIO "
        sql = sql & " FROM PRODUCTOS P INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " WHERE P.CODEMPRESA = " & codEmpresa & " "
        sql = sql & " AND PR.CODTIPOCLIENTE = " & codTipoCliente & " "
        sql = sql & " AND PR.CODPRIORIDAD = 1 "
        sql = sql & " AND PR.CODMONEDA = " & codMoneda & " "
        sql = sql & " AND PR.PRECIOVENTA > 0 "
        sql = sql & " AND P.CODPRODUCTO = (SELECT CODDESCARTE FROM PRODUCCIONCONFIGHUEVOS WHERE CODHUEVO = " & codHuevo & ")  "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtProducto

    End Function

    Public Function DsRecorrerOrigenCosto(ByVal codigo As Long) As DataTable

        dtOrigenCosto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Rebuilds the origin grid in the shape Insertar, Modificar and Eliminar read: every
        ' branch returns all three code columns, with 0 for the kinds that do not apply, which is
        ' what their "0" tests check. Direct and indirect cost lines are input rows with no
        ' document code, split by TIPO 0 and 1; rows with another TIPO are not returned. The ORDER
        ' BY sorts the whole union by line number.
        sql = " SELECT P.LINEANUMERO AS LINEANUMERO, P.CODCOMPRA AS CODCOMPRA, 0 AS CODTRANSFERENCIA, 0 AS CODAJUSTE, "
        sql = sql & "  RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, "
        sql = sql & " 'Compra' AS TIPO, "
        sql = sql & " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, "
        sql = sql & " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO "
        sql = sql & " FROM PRODUCCIONHUEVOINGRESO P INNER JOIN COMPRAS C ON C.CODCOMPRA = P.CODCOMPRA "
        sql = sql & " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE "
        sql = sql & " WHERE P.CODPRODUCCION = " & codigo
        sql = sql & " UNION ALL "
        sql = sql & " SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, P.CODTRANSFERENCIA AS CODTRANSFERENCIA, 0 AS CODAJUSTE, "
        sql = sql & "  RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, "
        sql = sql & " 'Transferencia' AS TIPO, "
        sql = sql & " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, "
        sql = sql & " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO "
        sql = sql & " FROM PRODUCCIONHUEVOINGRESO P INNER JOIN TRANFERENCIA TR ON TR.CODTRANSFERENCIA = P.CODTRANSFERENCIA "
        sql = sql & " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE "
        sql = sql & " WHERE P.CODPRODUCCION = " & codigo
        sql = sql & " UNION ALL "
        sql = sql & " SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, 0 AS CODTRANSFERENCIA, "
        sql = sql & " P.CODAJUSTE AS CODAJUSTE, "
        sql = sql & " RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(A.NUMAJUSTE) AS NUMERO, "
        sql = sql & " 'Ajuste' AS TIPO, "
        sql = sql & " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, "
        sql = sql & " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO "
        sql = sql & " FROM PRODUCCIONHUEVOINGRESO P  "
        sql = sql & " INNER JOIN AJUSTE A ON A.CODAJUSTE = P.CODAJUSTE "
        sql = sql & " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE "
        sql = sql & " WHERE  P.CODPRODUCCION = " & codigo
        sql = sql & " UNION ALL "
        sql = sql & " SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, 0 AS CODTRANSFERENCIA, 0 AS CODAJUSTE, "
        sql = sql & " '' AS COMPROBANTE, '' AS NUMERO, "
        sql = sql & " 'Costo Directo' AS TIPO, "
        sql = sql & " PR.CODPRODUCTO, "
        sql = sql & " RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, "
        sql = sql & " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO "
        sql = sql & " FROM PRODUCCIONHUEVOINGRESO P  "
        sql = sql & " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " WHERE CODCOMPRA IS NULL "
        sql = sql & " AND CODTRANSFERENCIA IS NULL AND CODAJUSTE IS NULL "
        sql = sql & " AND TIPO = 0 "
        sql = sql & " AND  P.CODPRODUCCION = " & codigo
        sql = sql & " UNION ALL "
        sql = sql & " SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, 0 AS CODTRANSFERENCIA, 0 AS CODAJUSTE, "
        sql = sql & " '' AS COMPROBANTE, '' AS NUMERO, "
        sql = sql & " 'Costo indirecto' AS TIPO, "
        sql = sql & " PR.CODPRODUCTO, "
        sql = sql & " RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, "
        sql = sql & " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO "
        sql = sql & " FROM PRODUCCIONHUEVOINGRESO P  "
        sql = sql & " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " WHERE CODCOMPRA IS NULL "
        sql = sql & " AND CODTRANSFERENCIA IS NULL AND CODAJUSTE IS NULL "
        sql = sql & " AND TIPO = 1 "
        sql = sql & " And P.CODPRODUCCION = " & codigo & " ORDER BY LINEANUMERO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtOrigenCosto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtOrigenCosto

    End Function

    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Returns the stored output lines with TOTAL as quantity times cost, sorted by barcode;
        ' Eliminar reads CANTIDAD and CODPRODUCTO from this table.
        sql = " SELECT P.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, "
        sql = sql & " P.CANTIDAD, P.COSTO, P.PRECIO, (P.CANTIDAD * P.COSTO) AS TOTAL "
        sql = sql & " FROM PRODUCCIONHUEVOSALIDA P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " WHERE P.CODPRODUCCION = " & codigo & "  ORDER BY CODIGOBARRA"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)

        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle

    End Function

    ''' <summary>
    ''' Reads a text file as fixed-width records. Each line is cut at its first comma and kept in
    ''' datos, then split by 1-based position into product number (1 to 10), description (11 to 50),
    ''' whole kilos (51 to 58), kilo decimals (59 to 60) and pieces (61 to 65). A file error shows a
    ''' message and leaves the table with only the lines read before it.
    ''' </summary>
    Public Function ImportarPesajes(ByVal direccion As String) As DataTable
        Try
            Dim dtDatos As New DataTable("dtTXT")
            Dim col1 As New DataColumn("datos", GetType(String))
            Dim col2 As New DataColumn("NUMPRODUCTO", GetType(String))
            Dim col3 As New DataColumn("DESPRODUCTO", GetType(String))
            Dim col4 As New DataColumn("KILOSNETO", GetType(Long))
            Dim col5 As New DataColumn("DECIMALNETO", GetType(Long))
            Dim col6 As New DataColumn("PIEZAS", GetType(Long))
            dtDatos.Columns.Add(col1)
            dtDatos.Columns.Add(col2)
            dtDatos.Columns.Add(col3)
            dtDatos.Columns.Add(col4)
            dtDatos.Columns.Add(col5)
            dtDatos.Columns.Add(col6)

            Try
                Dim sr As IO.StreamReader
                sr = New IO.StreamReader(direccion & "")
                Dim Lineas As String = ""
                Dim Array As New ArrayList
                Do
                    Lineas = sr.ReadLine
                    If Not Lineas Is Nothing Then
                        Array.Add(Lineas)
                    End If
                Loop While Not Lineas Is Nothing
                sr.Close()

                For i As Integer = 0 To Array.Count - 1 Step 1
                    Dim linea As String
                    linea = Array(i)
                    Dim lineareemplazo As String
                    lineareemplazo = linea.Split(",")(0)
                    Dim renglon As Integer = dtDatos.Rows.Count + 1
                    Dim linearow As DataRow
                    linearow = dtDatos.NewRow
                    dtDatos.Rows.Add(linearow)
                    dtDatos.Rows(renglon - 1)!datos = lineareemplazo
                Next

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Assigning the Mid text to the Long columns converts it; a line too short for a
            ' field, or with non-numeric characters in those positions, throws, the outer catch
            ' shows the message and the caller receives Nothing.
            For i As Integer = 0 To dtDatos.Rows.Count - 1 Step 1
                dtDatos.Rows(i)!NUMPRODUCTO = Mid(dtDatos.Rows(i)!datos, 1, 10)
                dtDatos.Rows(i)!DESPRODUCTO = Mid(dtDatos.Rows(i)!datos, 11, 40)
                dtDatos.Rows(i)!KILOSNETO = Mid(dtDatos.Rows(i)!datos, 51, 8)
                dtDatos.Rows(i)!DECIMALNETO = Mid(dtDatos.Rows(i)!datos, 59, 2)
                dtDatos.Rows(i)!PIEZAS = Mid(dtDatos.Rows(i)!datos, 61, 5)
            Next

            Return dtDatos
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Closes a run by setting FECHAPRODFIN to FechaFin in a transaction and writing audit entries
    ''' with the flags 0, 1, 0; inputs, outputs and stock tables are not touched. The transaction
    ''' name matches Modificar's, and the Rollback below uses it.
    ''' </summary>
    Public Function Procesar(ByVal codProduccion As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
    ByVal codSucursal As Long, ByVal codMoneda As Long, ByVal numProduccion As Long, ByVal fechaProduccion As String, _
    ByVal FechaFin As String, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtOrigenCosto As DataTable, _
    ByVal dtDetalle As DataTable) As Boolean

        Dim cantidadProdMod As String
        Dim CostoProdMod As String

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProduccionHuevos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""

            sql = "  UPDATE PRODUCCIONHUEVO SET FECHAPRODFIN = @FECHAPRODFIN WHERE CODPRODUCCION =  " & codProduccion
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAPRODFIN", FechaFin)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Producción de Huevos", numProduccion, fechaProduccion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            Dim Sucursaldescri As String = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim Monedadescri As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            auditoria.InsertarMovimiento("Producción de Huevos", Sucursaldescri, "Producción nº " & numProduccion & " del " & fechaProduccion, numProduccion, Monedadescri, cotizacion1, cotizacion2, fechaProduccion, Now.ToShortDateString, "Cantidad: " & cantidadProdMod & " ,costo inicial " & CostoProdMod, 0, "", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Procesar = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarProduccionHuevos")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Procesar = False
                    Exit Function
                End If
            End Try
            Procesar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
