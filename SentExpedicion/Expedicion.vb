' Records expeditions in SQL Server, with a header row in Expedicion and lines in
' ExpedicionDETALLE, keeps branch stock in PRODUCTOSUCURSAL in step with them, and reads back
' headers, lines, product data and prices. Each write method (Insertar, Eliminar, anular,
' Modificar) opens the shared connection through ser and runs its statements under one
' ReadCommitted transaction on the shared command. It writes an audit entry through auditoria on
' that same command, then commits, or rolls back and returns a failure value. Each read method
' fills one DataTable field and returns that same instance. Connection, command, reader, adapter
' and SQL text are instance fields reused by every method, so calls on one instance must not
' overlap.
Imports System.Data.SqlClient
Public Class Expedicion
    ''' <summary>
    ''' Its Descripcion_Tabla is called with a column expression, a table, a key column, a key value
    ''' and a company, and its result is used only as text for audit entries.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' Each public method calls Abrir on sqlc before its first statement and Cerrar in its Finally
    ''' block.
    ''' </summary>
    Private ser As New BD.ABD

    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    ''' <summary>
    ''' Only Insertar and Modificar use this field; Eliminar and anular declare a local transaction
    ''' of the same name that hides it.
    ''' </summary>
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' There is one result table per read method. Each method clears the rows and refills the same
    ''' object, so a table returned earlier changes when the same method is called again.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrioridad As New DataTable("PRIORIDAD")
    Dim dtPrecio As New DataTable("PRECIO")
    Dim dtFormaCobro As New DataTable("FORMACOBRO")
    Dim dtCheque As New DataTable("CHEQUE")
    Dim dtTarjeta As New DataTable("TARJETA")
    Dim dtNotaCredito As New DataTable("NOTACREDITO")
    Dim dt As New DataTable
    Dim costo_promedio As String

    ''' <summary>
    ''' Only the objects are created here; the connection is opened on each call by ser.Abrir.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Checks text before it is concatenated into SQL. It returns the input unchanged if it parses
    ''' as a Decimal under the invariant culture with NumberStyles.Float, and otherwise throws
    ''' FormatException. "1234.50", "-3" and "1e3" pass; "1,234" and "12,5" fail, because Float
    ''' allows no thousands separator and the invariant decimal separator is a point. Nothing also
    ''' fails. Inside the write methods the exception lands in their Catch block, so the transaction
    ''' is rolled back.
    ''' </summary>
    Private Function ValorNumerico(ByVal valor As String) As String
        Dim d As Decimal
        If valor Is Nothing OrElse Not Decimal.TryParse(valor, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then
            Throw New FormatException("Valor numérico no válido.")
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Saves a new expedition with its lines and stock movements in one transaction and returns its
    ''' CODExpedicion, or 0 on any failure. New codes are MAX+1 starting from 0, so a saved code is
    ''' at least 1 and 0 cannot be mistaken for a saved record.
    ''' </summary>
    Public Function Insertar(ByVal codMoneda As Long, _
                             ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, _
                             ByVal codSucursal As Integer, _
                             ByVal numsucursal As String, _
                             ByVal codCliente As Long, _
                             ByVal codComprobante As Integer, _
                             ByVal numExpedicion As String, _
                             ByVal fechaExpedicion As Date, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal total_exenta As String, _
                             ByVal total_gravada As String, _
                             ByVal total_iva As String, _
                             ByVal total_descuento As String, _
                             ByVal porcendescuento As String, _
                             ByVal codvendedor As Integer, _
                             ByVal estado As Integer, _
                             ByVal tipoExpedicion As String, _
                             ByVal detalles As DataTable, _
                             ByVal modalidad As String, _
                             ByVal DirEnvio As String, _
                             ByVal codigo_ip As String, _
                             ByVal importedescontado As String, _
                             ByVal codTurno As Long, _
                             ByVal NumCaja As Long, _
                             ByVal nroticket As String, _
                             ByVal NUMAPERTURA As Long, _
                             ByVal tipovale As Long) As Long

        Dim codExpedicion As Long
        Dim numerocomprobante As String
        Dim strNumero As String
        Dim precio_venta, precioVentaNeto, precioVentaLista As String
        Dim ultimoCosto, costoPromedio As String
        Dim cantidad, Exenta As String
        Dim porcenIva, porcenDesc, porcenComi As String

        'sentencia begin transaction 
        ser.Abrir(sqlc)
        ' The same transaction name is passed to Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarExpedicions")
        ' Assign Cmd property for the SqlCommand object  
        cmd.Connection = sqlc
        ' Assign transaction object for a pending local transaction 
        cmd.Transaction = myTrans
        Try

            sql = ""

            ' One batch does the numbering and the header insert. @CODIGO is MAX(CODExpedicion)+1,
            ' read with UPDLOCK, HOLDLOCK, so a concurrent Insertar waits until commit instead of
            ' taking the same code. @NUMORDEN starts at DETPC.ULTIMO+1 for this company, branch,
            ' IP and comprobante, or at 1 without such a row. The WHILE loop steps it up until no
            ' Expedicion of the same comprobante and branch carries that number: with ULTIMO 41
            ' and 42 already used, the result is 43. DETPC.ULTIMO is then set to it; without a
            ' DETPC row that UPDATE changes nothing.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
             "SET @CODIGO = (SELECT ISNULL(MAX(CODExpedicion), 0) + 1 FROM Expedicion WITH (UPDLOCK, HOLDLOCK)) " & _
             "SET @CONDICION = 10 SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM" & _
             " DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codSucursal & " AND D.IP = @PIP AND D.CODCOMPROBANTE = " & codComprobante & _
             "), 1) WHILE @CONDICION = 10 " & _
             "	BEGIN " & _
             "		SELECT @EXISTE=ISNULL(MAX(CODExpedicion), 0) FROM Expedicion        WHERE NUMExpedicion = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " AND CODSUCURSAL = " & codSucursal & " " & _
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
             "INSERT INTO Expedicion(CODExpedicion, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
             "CODCLIENTE, CODCOMPROBANTE, NUMExpedicion, FECHAExpedicion, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & vbCrLf & _
             "COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbCrLf & _
             "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, IMPORTEDESCONTADO, CODTURNO, NUMCAJA,NROTICKET,NUMAPERTURA,TIPOVALE) " & vbCrLf & _
             "VALUES (@CODIGO," & codMoneda & ", " & codUsuario & ", " & vbCrLf & _
             "" & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & vbCrLf & _
             "" & codComprobante & ", @NUMEROCOMPROBANTE, '" & fechaExpedicion & "', " & vbCrLf & _
             "" & ValorNumerico(porcendescuento) & ", " & codvendedor & ", " & ValorNumerico(tipoExpedicion) & ", " & vbCrLf & _
             "" & ValorNumerico(cotizacion1) & ", " & ValorNumerico(cotizacion2) & ", @PMODALIDAD, " & vbCrLf & _
             "" & ValorNumerico(total_exenta) & ", " & ValorNumerico(total_gravada) & ", " & ValorNumerico(total_iva) & ", " & vbCrLf & _
             "" & ValorNumerico(total_descuento) & ", " & estado & ", GETDATE(), @PDIRENVIO, " & ValorNumerico(importedescontado) & ", " & codTurno & ", " & NumCaja & ", @PNROTICKET," & NUMAPERTURA & "," & tipovale & ") " & vbCrLf & _
             "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
             "WHERE IP = @PIP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
             "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
             "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' Free-text values go in as parameters, with null strings turned into empty strings.
            ' The numeric text in the batch above has already passed through ValorNumerico.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PIP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@PMODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@PDIRENVIO", If(DirEnvio, ""))
            cmd.Parameters.AddWithValue("@PNROTICKET", If(nroticket, ""))
            cmd.CommandText = sql
            ' The batch ends with one SELECT returning the new code and the assigned number; the
            ' detail rows and the audit entry use both.
            dr = cmd.ExecuteReader()
            If dr.HasRows = True Then
                dr.Read()
                codExpedicion = dr.Item("CODIGO")
                numerocomprobante = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            ' All detail rows are built into one batch and sent with a single ExecuteNonQuery;
            ' with no rows the batch holds only the DECLARE.
            sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
            For i = 0 To detalles.Rows.Count - 1 Step 1
                ' Cells in detalles use points as thousands separators and a comma as the decimal
                ' mark. Removing the points and then turning the comma into a point gives the form
                ' ValorNumerico accepts: "1.234,50" becomes "1234,50" and then "1234.50". The cell
                ' value is converted to String implicitly.
                cantidad = detalles.Rows(i).Item("Cantidad") : cantidad = cantidad.Replace(".", "") : cantidad = cantidad.Replace(",", ".")
                Exenta = detalles.Rows(i).Item("precioVentaBruto") : Exenta = Exenta.Replace(".", "") : Exenta = Exenta.Replace(",", ".")
                precioVentaNeto = detalles.Rows(i).Item("precioVentaNeto") : precioVentaNeto = precioVentaNeto.Replace(".", "") : precioVentaNeto = precioVentaNeto.Replace(",", ".")
                precioVentaLista = detalles.Rows(i).Item("precioVentaLista") : precioVentaLista = precioVentaLista.Replace(".", "") : precioVentaLista = precioVentaLista.Replace(",", ".")
                costoPromedio = detalles.Rows(i).Item("CostoPromedio") : costoPromedio = costoPromedio.Replace(".", "") : costoPromedio = costoPromedio.Replace(",", ".")
                ultimoCosto = detalles.Rows(i).Item("UltimoCosto") : ultimoCosto = ultimoCosto.Replace(".", "") : ultimoCosto = ultimoCosto.Replace(",", ".")
                porcenIva = detalles.Rows(i).Item("PorIva") : porcenIva = porcenIva.Replace(".", "") : porcenIva = porcenIva.Replace(",", ".")
                porcenDesc = detalles.Rows(i).Item("PorDesc") : porcenDesc = porcenDesc.Replace(".", "") : porcenDesc = porcenDesc.Replace(",", ".")
                porcenComi = detalles.Rows(i).Item("PorcenComi") : porcenComi = porcenComi.Replace(".", "") : porcenComi = porcenComi.Replace(",", ".")

                ' IMPORTELINEA takes the Exenta column when it is above zero and the Gravada
                ' column otherwise. A row with Exenta 0 and Gravada "15.000" stores 15000.
                If (detalles.Rows(i).Item("Exenta") > 0) Then
                    strNumero = detalles.Rows(i).Item("Exenta") : strNumero = strNumero.Replace(".", "") : strNumero = strNumero.Replace(",", ".")
                Else
                    strNumero = detalles.Rows(i).Item("Gravada") : strNumero = strNumero.Replace(".", "") : strNumero = strNumero.Replace(",", ".")
                End If
                ' Each converted value is checked before concatenation. One bad cell throws, the
                ' Catch block rolls back, and nothing of the expedition is kept, header included.
                cantidad = ValorNumerico(cantidad)
                Exenta = ValorNumerico(Exenta)
                precioVentaNeto = ValorNumerico(precioVentaNeto)
                precioVentaLista = ValorNumerico(precioVentaLista)
                ultimoCosto = ValorNumerico(ultimoCosto)
                porcenIva = ValorNumerico(porcenIva)
                porcenDesc = ValorNumerico(porcenDesc)
                porcenComi = ValorNumerico(porcenComi)
                strNumero = ValorNumerico(strNumero)
                ' For each line, the detail is inserted with LINEANUMERO set to the 0-based loop
                ' index, which DsRecorrerDetalle orders by. The quantity is then subtracted from
                ' the branch's PRODUCTOSUCURSAL row. If the product has no row there, one is
                ' created with the negated quantity, STOCKINICIAL 0 and ULTIMOINVENTARIO set to
                ' the expedition date. Selling 3 units from a stock of 10 leaves 7; with no row,
                ' the new row holds -3.
                sql = sql + "SET @CODPRODUCTO = " & ValorNumerico(Convert.ToString(detalles.Rows(i).Item("CODPRODUCTO"))) & " " & vbCrLf & _
                 "SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                 "INSERT INTO ExpedicionDETALLE(CODPRODUCTO, CODExpedicion, CODMONEDA, CANTIDAD, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, IVA, DESCUENTO, PORCENCOMI, LINEANUMERO, IMPORTELINEA) " & _
                 "VALUES (@CODPRODUCTO, " & codExpedicion & ", " & ValorNumerico(Convert.ToString(detalles.Rows(i).Item("CODMONEDAPRODUCTO"))) & ", " & cantidad & ", " & Exenta & ", " & precioVentaNeto & ", " & precioVentaLista & ", " & ultimoCosto & ", " & porcenIva & ", " & porcenDesc & ", " & porcenComi & ", " & i & ", " & strNumero & ")" & vbCrLf & _
                 "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                 "BEGIN " & _
                    "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " " & _
                    "   WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL" & _
                    " END " & vbCrLf & _
                    "ELSE BEGIN " & _
                    "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                    "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) " & _
                    "   VALUES(@CODPRODUCTO,@CODSUCURSAL,- " & cantidad & ", 0, '" & fechaExpedicion & "', GETDATE())" & _
                    " END " & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit entry uses the looked-up branch, comprobante, currency and client names
            ' plus the assigned number. cmd is passed in and carries the open transaction, so an
            ' exception thrown by this call also reaches the Catch block and rolls everything
            ' back.
            auditoria.InsertarMovimiento("Expedicions", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", _
                                         numerocomprobante, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, _
                                         cotizacion2, fechaExpedicion, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), _
                                         precio_venta, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' The commit happens only after header, lines, stock and audit have all succeeded.
            myTrans.Commit()
            Return codExpedicion

        Catch e As Exception
            ' The full exception is shown to the user before the rollback.
            MsgBox(e.ToString())
            ' Rollback transaction 
            Try
                ' A SqlException from Rollback is swallowed and the method still returns 0.
                ' Exceptions of other types from Rollback are not caught here and leave the
                ' method.
                myTrans.Rollback("insertarExpedicions")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Runs on every path, success or failure.
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Deletes an expedition in one transaction: the quantity of each line in detalles goes back to
    ''' branch stock, the lines are deleted, then the header, and an audit entry is written. Returns
    ''' True on commit and False on any failure, without showing a message. Stock is restored from
    ''' the caller's detalles, not from the stored ExpedicionDETALLE rows.
    ''' </summary>
    Public Function Eliminar(ByVal cod_Expedicion As Long, _
                             ByVal codigo_sucursal As Long, _
                             ByVal detalles As DataTable, _
                             ByVal codempresa As Long, _
                             ByVal codmoneda As Long, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal numero As String, _
                             ByVal codcomprobante As Long, _
                             ByVal codusuario As Long, _
                             ByVal fecha As String, _
                             ByVal importes As String, _
                             ByVal codcliente As Long) As Boolean
        Dim cantidad As String

        ser.Abrir(sqlc)
        'sentencia begin transaction 
        Dim myTrans As SqlClient.SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarExpedicion")
        ' Assign Cmd property for the SqlCommand object  
        cmd.Connection = sqlc
        ' Assign transaction object for a pending local transaction 
        cmd.Transaction = myTrans
        Try
            'Codificacion de SQL
            sql = ""

            ' Reverses the stock step of Insertar by adding each row's quantity back: "2,5"
            ' becomes "2.5", and CANTIDAD 7 becomes 9.5. Only existing PRODUCTOSUCURSAL rows
            ' change; a missing row is not created. The names "cantidad" and "Codproducto" resolve
            ' case-insensitively when the table has no column with exactly that casing.
            For i = 0 To detalles.Rows.Count - 1 Step 1
                cantidad = detalles.Rows(i).Item("cantidad") : cantidad = cantidad.Replace(".", "") : cantidad = cantidad.Replace(",", ".")
                cantidad = ValorNumerico(cantidad)
                sql = sql + " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & _
                        " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & ValorNumerico(Convert.ToString(detalles.Rows(i).Item("Codproducto"))) & " " & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Lines are removed before the header they belong to.
            sql = "" : sql = "" : sql = "DELETE FROM ExpedicionDETALLE WHERE CODExpedicion = " & cod_Expedicion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Codificacion de SQL
            sql = "" : sql = "DELETE FROM Expedicion WHERE CODExpedicion = " & cod_Expedicion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Same audit call as in Insertar, but the amount is the importes text from the caller
            ' and the flag arguments differ.
            auditoria.InsertarMovimiento("Expedicions", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), _
            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ", _
                numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, _
                cotizacion2, fecha, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa), _
                importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch e As Exception
            ' Rollback transaction 
            Try
                ' A SqlException from Rollback is swallowed; either way False is returned.
                myTrans.Rollback("EliminarExpedicion")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False : Exit Function
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every CODExpedicion of one company in dtCodigo. Any error is swallowed, so the caller
    ''' gets the table as filled so far, possibly empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable

        ' Only the rows are cleared; columns added by an earlier Fill stay.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODExpedicion AS CODExpedicion FROM Expedicion " & _
              "WHERE CODEMPRESA = " & codigo_empresa & " "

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
    ''' Loads the header of one expedition into dtDescripcion, with the names of its client,
    ''' currency, seller, branch, comprobante and shift. Errors are shown in a message box and the
    ''' table is returned as it stands.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Because of the inner joins, a header whose client, currency, seller, branch, comprobante
        ' or user row is missing returns no row. Only TURNO is optional, and its absence gives an
        ' empty DESTURNO. FECHAExpedicion comes back as dd/mm/yyyy text (style 103), and a null
        ' TIPOVALE reads as '2'.
        sql = "SELECT ISNULL(PR.TIPOVALE,'2') AS TIPOVALE,ISNULL(RTRIM(PR.NROTICKET),'') AS NROTRICKET,PR.CODExpedicion, PR.CODCLIENTE, PR.CODMONEDA, " & _
              "PR.CODCOMPROBANTE, PR.CODSUCURSAL, CONVERT(VARCHAR(10), PR.FECHAExpedicion, 103) AS FECHAExpedicion, " & _
              "PR.TOTALEXENTA, PR.TOTALGRAVADA, PR.TOTALIVA, PR.TOTALDESCUENTO, PR.COTIZACION1, " & _
              "PR.COTIZACION2, PR.NUMExpedicion, PR.FECGRA, PR.TIPOVENTA, PR.MODALIDADPAGO, " & _
              "PR.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
              "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, PR.PORCENTAJEDESCUENTO, PR.ESTADO, ISNULL(RTRIM(PR.DIRENVIO), '') AS DIRENVIO, ISNULL(RTRIM(TU.DESTURNO),'') AS DESTURNO " & _
              "FROM Expedicion PR INNER JOIN CLIENTES C ON PR.CODCLIENTE = C.CODCLIENTE " & _
              "INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & _
              "INNER JOIN VENDEDOR VD ON PR.CODVENDEDOR = VD.CODVENDEDOR " & _
              "INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE TC ON PR.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "INNER JOIN USUARIO US ON PR.CODUSUARIO = US.CODUSUARIO " & _
              "LEFT OUTER JOIN TURNO TU ON TU.CODTURNO = PR.CODTURNO " & _
              "WHERE PR.CODExpedicion = " & codigo_de_busqueda & " "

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
    ''' Loads the lines of one expedition into dtDetalle in the order Insertar saved them, through
    ''' LINEANUMERO.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_Expedicion As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        ' COSTOPROMEDIO is always 0 here, and a null importelinea reads as 0. The inner joins drop
        ' lines whose product, IVA row, header or client is missing.
        sql = "SELECT PR.CODExpedicion, PR.CODPRODUCTO, PR.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, " & _
              "PR.PRECIOVENTABRUTO, PR.PRECIOVENTANETO, PR.PRECIOVENTALISTA, PR.COSTOULTIMO, " & _
              "PR.IVA, PR.DESCUENTO, PR.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
              "P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, CL.CLIENTEEXENTO, isnull(pr.importelinea,0) as importelinea FROM ExpedicionDETALLE PR " & _
              "INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "INNER JOIN Expedicion PV ON PR.CODExpedicion = PV.CODExpedicion " & _
              "INNER JOIN CLIENTES CL ON PV.CODCLIENTE = CL.CODCLIENTE " & _
              "WHERE PR.CODExpedicion = " & codigo_Expedicion & " " & _
              "ORDER BY PR.LINEANUMERO"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns description, currency, discount, costs and IVA data for one product. A product with
    ''' no matching IVA or DESCUENTOPRODUCTO row gives an empty table, and so does any error, which
    ''' is swallowed.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, COSTOANTERIOR, " & _
              "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE FROM PRODUCTOS P " & _
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & _
              "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Builds its query from the given column and table names. It returns the code, the trimmed
    ''' number and the trimmed description, each aliased to its own name, for the company's rows
    ''' with ORDEN = 1. Errors are swallowed.
    ''' </summary>
    Public Function OrdenPrioridad(ByVal campo_Cod As String, _
                                   ByVal campo_Num As String, _
                                   ByVal campo_Des As String, _
                                   ByVal nombre_tabla As String, _
                                   ByVal valor_empresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrioridad.Rows.Clear()
        sql = ""
        sql = "SELECT " & campo_Cod & " , RTRIM(" & campo_Num & ") AS " & campo_Num & _
              " , RTRIM(" & campo_Des & ") AS  " & campo_Des & _
              "  FROM " & nombre_tabla & _
              "  WHERE CODEMPRESA = " & valor_empresa & _
              "  AND ORDEN = 1"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrioridad)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrioridad
    End Function

    ''' <summary>
    ''' Returns the price rows of one product for a company. A branch code of 0 means no branch
    ''' filter; any other value restricts the rows to that branch.
    ''' </summary>
    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, _
                                   ByVal codigo_empresa As Long, _
                                   ByVal codigo_sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()
        sql = ""
        ' For example, product 15, company 1 and branch 0 take the Else branch and return the
        ' PRECIO rows of every branch, while branch 3 returns only those of branch 3. A null
        ' PRECIOVENTA reads as 0 either way.
        If codigo_sucursal <> 0 Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
                  "SET @EMPRE = " & codigo_empresa & " " & _
                  "SET @SUCU = " & codigo_sucursal & " " & _
                  "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
                  "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
                  "AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU"
        Else
            sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
                  "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
                  "AND PR.CODEMPRESA = " & codigo_empresa & " "
        End If

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrecio
    End Function

    ''' <summary>
    ''' Returns the stock quantity of a product in a branch. It returns 0 when there is no
    ''' PRODUCTOSUCURSAL row or the query fails, so a stored 0 and a missing row look the same to
    ''' the caller.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
              "WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & _
              codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            ' Only the first row is read if several match.
            If dr.HasRows = True Then
                dr.Read()
                ProductoSucursal = dr.Item("CANTIDAD")
            Else : ProductoSucursal = 0
            End If
        Catch
            ProductoSucursal = 0
        Finally
            ' The reader is closed before the connection is handed back.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Voids an expedition by setting ESTADO to 1 and logging the voiding. Unlike Eliminar, it
    ''' leaves the lines and PRODUCTOSUCURSAL untouched, and uses detalles only for its row count in
    ''' the audit entry. Returns True on commit and False on any failure.
    ''' </summary>
    Public Function anular(ByVal cod_Expedicion As Long, _
                           ByVal codigo_sucursal As Long, _
                           ByVal detalles As DataTable, _
                           ByVal codcomprobante As Long, _
                           ByVal codempresa As Long, _
                           ByVal numero As String, _
                           ByVal codmoneda As Long, _
                           ByVal cotizacion1 As String, _
                           ByVal cotizacion2 As String, _
                           ByVal fecha As String, _
                           ByVal clientes As String, _
                           ByVal importes As String, _
                           ByVal codusuario As Long) As Boolean
        ser.Abrir(sqlc)
        'sentencia begin transaction 
        Dim myTrans As SqlClient.SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularExpedicion")
        ' Assign Cmd property for the SqlCommand object  
        cmd.Connection = sqlc
        ' Assign transaction object for a pending local transaction 
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE Expedicion SET ESTADO = 1 WHERE CODExpedicion = " & cod_Expedicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit text marks the entry as a voiding and takes the client name from the
            ' clientes argument instead of looking it up.
            auditoria.InsertarMovimiento("Expedicion", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE ExpedicionS. ", _
                                         numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), _
                                         cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ANULACIÓN DE Expedicion DEL CLIENTE : " & clientes, _
                                         importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch e As Exception
            ' Rollback transaction 
            Try
                myTrans.Rollback("AnularExpedicion")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False : Exit Function
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Changes only TIPOVALE and CODCLIENTE of an existing expedition and records the change
    ''' through auditoria.InsertarTabla; the other arguments serve only to build the audit text.
    ''' Returns codexpedicion on commit, and 0 on failure after showing the error.
    ''' </summary>
    Public Function Modificar(ByVal codMoneda As Long, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long, _
                              ByVal codSucursal As Integer, _
                              ByVal numsucursal As String, _
                              ByVal codCliente As Long, _
                              ByVal codComprobante As Integer, _
                              ByVal numExpedicion As String, _
                              ByVal fechaExpedicion As Date, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal codvendedor As Integer, _
                              ByVal codigo_ip As String, _
                              ByVal nroticket As String, _
                              ByVal codexpedicion As Long, _
                              ByVal NUMAPERTURA As Long, _
                              ByVal tipovale As Long) As Long

        Dim strNumero As String

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "modificarExpedicions")
        ' Assign Cmd property for the SqlCommand object  
        cmd.Connection = sqlc
        ' Assign transaction object for a pending local transaction 
        cmd.Transaction = myTrans
        Try

            sql = ""

            ' The header is found by codexpedicion alone; an unknown code updates no row and is
            ' not treated as an error.
            sql = "UPDATE EXPEDICION SET TIPOVALE = " & tipovale & ",CODCLIENTE =" & codCliente & " WHERE CODEXPEDICION = " & codexpedicion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit description lists code, number and ticket, plus branch, comprobante,
            ' currency and client names looked up through funcion, and both dates. cmd carries the
            ' open transaction into the audit call.
            auditoria.InsertarTabla("EXPEDICION", "CODEXPEDICION :" & codexpedicion & " ,NUMEXPEDICION :" & numExpedicion & " ,NROTICKET : " & nroticket, _
            "SUCURSAL : " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa) & " " & _
            ",COMPROBANTE : " & funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  " & _
            ",MONEDA : " & funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa) & _
            "  ,FECHAEXPEDICION : " & fechaExpedicion & " ,FECGRA : " & Now.ToShortDateString & " ,CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), 0, 1, 0, codUsuario, codEmpresa, cmd)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return codexpedicion

        Catch e As Exception
            MsgBox(e.ToString())
            ' Rollback transaction 
            Try
                myTrans.Rollback("modificarExpedicions")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
