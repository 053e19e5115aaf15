Public Class ProduccionMatadero

    ''' <summary>
    ''' Helper whose lookups supply the branch code of a purchase or transfer and the branch and
    ''' currency text used in the audit entries.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer; each save method calls InsertarTabla and InsertarMovimiento on it, passing the
    ''' command that is bound to the open transaction.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria
    

#Region "Constructor y Variables"

    ''' <summary>
    ''' Opens and closes sqlc through Abrir and Cerrar; every public method that touches the
    ''' database pairs one Abrir with one Cerrar in its Finally block.
    ''' </summary>
    Dim ser As New BD.ABD
    '********************************************************************
    Dim sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Single command reused by every method: its Connection, Transaction, CommandText and
    ''' Parameters are overwritten per statement, so Parameters.Clear() before each new statement
    ''' keeps earlier parameter names from leaking into the next one.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Transaction of the current save call; the name given to BeginTransaction is the same one
    ''' passed to Rollback in the Catch block.
    ''' </summary>
    Dim myTrans As SqlClient.SqlTransaction
    '********************************************************************
    Dim sql As String
    '********************************************************************
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' These tables are class fields, so each read method clears and refills the same instance and
    ''' returns it; a caller holding an earlier result sees its rows replaced by the next call.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrecio As New DataTable("PRECIO")
    ''' <summary>
    ''' Filled by DsRecorrerDetalle; Eliminar reads it back as the list of stored output quantities
    ''' to take out of stock.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' After the first lines of Modificar this field refers to the same DataTable as dtDetalle,
    ''' because DsRecorrerDetalle returns that field.
    ''' </summary>
    Dim dtDetalleDOS As New DataTable("DetalleDOS")
    ''' <summary>
    ''' The save methods take a parameter with this same name, which hides the field, so they read
    ''' the caller's table rather than this one.
    ''' </summary>
    Dim dtOrigenCosto As New DataTable("ORIGENCOSTO")
    '********************************************************************
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Rebuilt around cmd in each read method just before Fill.
    ''' </summary>
    Dim da As SqlClient.SqlDataAdapter
    '********************************************************************
    Dim i As Integer
    Dim codProduccion As Long
    ''' <summary>
    ''' Holds the source purchase code as text, the marker "NULL" in the insert loops when the row
    ''' carries "0", or the raw "0" in the reversal loops.
    ''' </summary>
    Dim codCompra As String
    Dim codTransferencia As String
    ''' <summary>
    ''' Amounts are held as text after turning the comma-decimal format into a dot format, for
    ''' example "1.234,5" becomes "1234.5"; cantidad is also read after the loops for audit text.
    ''' </summary>
    Dim cantidad As String
    Dim peso As String
    Dim costo As String
    Dim precio As String
    '********************************************************************
    Dim cantidadSucursal As String
    '********************************************************************
#End Region

#Region "Funciones y Procedimientos Públicos"

#Region "INSERTAR"

    ''' <summary>
    ''' Saves a new production in one transaction: the header, then one input line per dtOrigenCosto
    ''' row (lowering the stock of the source branch for purchase or transfer lines), then one
    ''' output line per dtDetalle row whose quantity is above zero (adding stock to codSucursal and
    ''' updating product costs), then two audit entries. Returns True after commit; on any error
    ''' shows the exception text, rolls back and returns False. dtOrigenCosto rows need CODCOMPRA,
    ''' CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD, PESO and COSTO, and dtDetalle rows need
    ''' CODPRODUCTO, CANTIDAD, COSTO and PRECIO, with amounts as comma-decimal text.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, _
                             ByVal codSucursal As Long, _
                             ByVal codMoneda As Long, _
                             ByVal numProduccion As Long, _
                             ByVal fechaProduccion As String, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal dtOrigenCosto As DataTable, _
                             ByVal dtDetalle As DataTable) As Boolean
        '********************************************************************
        ser.Abrir(sqlc)
        ' The command is bound to both the connection and this transaction, so every statement
        ' later run through cmd joins it and is undone together on rollback.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProduccionMatadero")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        '********************************************************************
        Try
            '********************************************************************
            sql = ""
            ' Both the internal code and the visible number are taken as the current maximum plus
            ' one (an empty table gives 1 for each) in the same batch as the insert; the
            ' numProduccion argument is not stored here and only appears in the audit entries. The
            ' closing SELECT returns the new code.
            sql = " DECLARE @CODIGO AS NUMERIC(18), " & vbCrLf & _
                  "               @NUMERO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCCION), 0) + 1 FROM PRODUCCIONMATADERO) " & vbCrLf & _
                  "       SET @NUMERO = (SELECT ISNULL(MAX(NUMPRODUCCION), 0) + 1 FROM PRODUCCIONMATADERO) " & vbCrLf & _
                  " INSERT INTO PRODUCCIONMATADERO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                  " CODSUCURSAL, CODMONEDA, NUMPRODUCCION, FECHAPRODUCCION, COTIZACION1, COTIZACION2, FECGRA) " & vbCrLf & _
                  " VALUES(@CODIGO, @CODUSUARIO, @CODEMPRESA, @CODSUCURSAL, " & vbCrLf & _
                  " @CODMONEDA, @NUMERO, @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2, " & vbCrLf & _
                  " GETDATE()) " & vbCrLf & _
                  " SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametro("@CODUSUARIO", codUsuario)
            AgregarParametro("@CODEMPRESA", codEmpresa)
            AgregarParametro("@CODSUCURSAL", codSucursal)
            AgregarParametro("@CODMONEDA", codMoneda)
            AgregarParametro("@FECHAPRODUCCION", fechaProduccion)
            AgregarParametro("@COTIZACION1", cotizacion1)
            AgregarParametro("@COTIZACION2", cotizacion2)
            ' A reader is used to get @CODIGO back; it must be closed before the next command runs
            ' on the same connection, which the Close inside the If does when a row came back.
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            If dr.HasRows Then
                dr.Read()
                ' CODIGO arrives as a numeric value and is converted into the Long field used by
                ' both line loops.
                codProduccion = dr.Item("CODIGO")
                dr.Close()
            End If
            '********************************************************************
            Dim cantidadControl As String = ""
            Dim costoControl As String = ""
            '********************************************************************
            For Me.i = 0 To dtOrigenCosto.Rows.Count - 1
                '********************************************************************
                If dtOrigenCosto.Rows(i)("CODCOMPRA") = "0" Then
                    codCompra = "NULL"
                Else
                    codCompra = dtOrigenCosto.Rows(i)("CODCOMPRA")
                End If
                '********************************************************************
                If dtOrigenCosto.Rows(i)("CODTRANSFERENCIA") = "0" Then
                    codTransferencia = "NULL"
                Else
                    codTransferencia = dtOrigenCosto.Rows(i)("CODTRANSFERENCIA")
                End If
                '********************************************************************
                cantidad = dtOrigenCosto.Rows(i)("CANTIDAD")
                ' Dots are removed before the comma becomes a dot, turning grouped comma-decimal
                ' text into what SQL Server parses: "1.234,56" goes to "1234,56" and then
                ' "1234.56". Running the two steps the other way round would delete the decimal
                ' separator.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                '********************************************************************
                peso = dtOrigenCosto.Rows(i)("PESO")
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")
                '********************************************************************
                costo = dtOrigenCosto.Rows(i)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                '********************************************************************
                cantidadControl = cantidad
                costoControl = costo
                '********************************************************************
                sql = ""
                ' The insert text is kept in sql so the stock update below can be appended and
                ' both run as one batch sharing @CODPRODUCTO.
                sql = " INSERT INTO PRODUCCIONMATADEROINGRESO(CODPRODUCCION, LINEANUMERO, " & vbCrLf & _
                      " CODCOMPRA, CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD, PESO, COSTO, FECGRA) " & vbCrLf & _
                      " VALUES(@CODPRODUCCION, @LINEANUMERO, @CODCOMPRA, @CODTRANSFERENCIA, " & vbCrLf & _
                      " @CODPRODUCTO, @CANTIDAD, @PESO, @COSTO, GETDATE()) " & vbCrLf
                cmd.Parameters.Clear()
                AgregarParametro("@CODPRODUCCION", codProduccion)
                ' Line numbers start at 1 for each production and follow the row order of
                ' dtOrigenCosto.
                AgregarParametro("@LINEANUMERO", Me.i + 1)
                ' The marker becomes Nothing, which AgregarParametro turns into DBNull so the
                ' column is stored as NULL; DsRecorrerOrigenCosto later reads a line with both
                ' codes NULL back as "Costo indirecto".
                AgregarParametro("@CODCOMPRA", If(codCompra = "NULL", Nothing, codCompra))
                AgregarParametro("@CODTRANSFERENCIA", If(codTransferencia = "NULL", Nothing, codTransferencia))
                AgregarParametro("@CODPRODUCTO", dtOrigenCosto.Rows(i)("CODPRODUCTO"))
                AgregarParametro("@CANTIDAD", cantidad)
                AgregarParametro("@PESO", peso)
                AgregarParametro("@COSTO", costo)
                '********************************************************************
                If codCompra <> "NULL" Or codTransferencia <> "NULL" Then
                    '********************************************************************
                    Dim codSucursalControl As Long
                    ' If both codes are present, the transfer block runs second and its branch and
                    ' quantity win.
                    cantidadSucursal = "0"
                    '********************************************************************
                    If codCompra <> "NULL" Then
                        ' For a purchase the branch comes from CODDEPOSITO of the purchase detail
                        ' and the amount removed is the weight: PESO "250,5" removes 250.5 even
                        ' when CANTIDAD is 3.
                        codSucursalControl = funcion.Validar_Tabla_Sin_Empresa("CODDEPOSITO", "COMPRASDETALLE", "CODCOMPRA", codCompra)
                        cantidadSucursal = peso
                    End If
                    '********************************************************************
                    If codTransferencia <> "NULL" Then
                        ' For a transfer the branch is the transfer's destination branch and the
                        ' amount removed is the quantity, not the weight.
                        codSucursalControl = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If
                    '********************************************************************
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADSUCURSAL WHERE CODSUCURSAL = @CODSUCURSALCONTROL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                    ' These names carry no row suffix because Parameters is cleared after each
                    ' row's batch runs.
                    AgregarParametro("@CANTIDADSUCURSAL", cantidadSucursal)
                    AgregarParametro("@CODSUCURSALCONTROL", codSucursalControl)
                    '********************************************************************
                End If
                '********************************************************************
                cmd.CommandText = sql
                ' One round trip inserts the line and, when a source exists, lowers the source
                ' branch stock; if the product has no PRODUCTOSUCURSAL row for that branch the
                ' UPDATE matches nothing and raises no error.
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                '********************************************************************
            Next
            '********************************************************************
            Dim fechaKardex As String
            ' Builds the first day of the production month as text for ULTIMOINVENTARIO of newly
            ' created stock rows; CDate parses fechaProduccion with the current culture and the
            ' month is not zero-padded, so month 3 gives "01/3/" followed by the year.
            fechaKardex = "01/" & CDate(fechaProduccion).Month & "/" & CDate(fechaProduccion).Year
            '********************************************************************
            For Me.i = 0 To dtDetalle.Rows.Count - 1
                ' Output rows with zero or negative quantity are skipped entirely and add no line,
                ' stock or cost change; CDec reads the comma-decimal text with the current
                ' culture, before the text is rewritten below.
                If CDec(dtDetalle.Rows(i)("CANTIDAD")) > 0 Then
                    '********************************************************************
                    cantidad = dtDetalle.Rows(i)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    '********************************************************************
                    costo = dtDetalle.Rows(i)("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")
                    '********************************************************************
                    precio = dtDetalle.Rows(i)("PRECIO")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")
                    '********************************************************************
                    sql = ""
                    ' One batch per output row: insert the output line, add its quantity to the
                    ' production branch's stock (creating the PRODUCTOSUCURSAL row with
                    ' STOCKINICIAL 0 when it does not exist), then shift the product's cost
                    ' history. SQL Server evaluates every SET expression from the row's values
                    ' before the update, so with ULTIMOCOSTO 10 and @COSTO 12 the row ends with
                    ' COSTOANTERIOR 10, ULTIMOCOSTO 12 and COSTOPP 12.
                    sql = " INSERT INTO PRODUCCIONMATADEROSALIDA(CODPRODUCCION, CODPRODUCTO, CANTIDAD, COSTO, PRECIO) " & vbCrLf & _
                          " VALUES(@CODPRODUCCION, @CODPRODUCTO, @CANTIDAD, " & vbCrLf & _
                          " @COSTO, @PRECIO) " & _
                          "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                          "BEGIN " & _
                          "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                          "   WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "   AND CODSUCURSAL = @CODSUCURSAL " & _
                          "END " & vbCrLf & _
                          "ELSE " & _
                          "BEGIN " & _
                          "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                          "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) " & _
                          "   VALUES( @CODPRODUCTO, @CODSUCURSAL, " & _
                          " @CANTIDAD, 0, @ULTIMOINVENTARIO, GETDATE()) " & _
                          "END " & vbCrLf & _
                          "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @COSTO, COSTOPP = @COSTO " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO" & vbCrLf
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    AgregarParametro("@CODPRODUCCION", codProduccion)
                    AgregarParametro("@CODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                    AgregarParametro("@CANTIDAD", cantidad)
                    AgregarParametro("@COSTO", costo)
                    AgregarParametro("@PRECIO", precio)
                    ' Every output line's stock goes to the production's own branch codSucursal,
                    ' never to a source branch.
                    AgregarParametro("@CODSUCURSAL", codSucursal)
                    ' ULTIMOINVENTARIO is written only when a new stock row is created; existing
                    ' rows keep their value.
                    AgregarParametro("@ULTIMOINVENTARIO", fechaKardex)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                    '********************************************************************
                End If
            Next
            ' Runs before Commit and receives cmd, so the audit calls get the command bound to the
            ' open transaction; the flag triple 1, 0, 0 here differs from the 0, 0, 1 used by
            ' Eliminar.
            auditoria.InsertarTabla("Producción de Mataderos", numProduccion, fechaProduccion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            Dim desSucursal As String
            ' The branch is shown as its trimmed number and name joined by a space, for the
            ' movement text.
            desSucursal = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim desMoneda As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            ' The description uses the caller's numProduccion and fechaProduccion, and the
            ' trailing text uses the last input line captured in cantidadControl and costoControl.
            auditoria.InsertarMovimiento("Producción de Mataderos", desSucursal, _
                                         "Producción nº " & numProduccion & " del " & fechaProduccion, numProduccion, desMoneda, cotizacion1, _
                                         cotizacion2, fechaProduccion, Now.ToShortDateString, "Cantidad: " & cantidadControl & " ,costo inicial " & costoControl, 0, "", 1, 0, 0, codUsuario, codEmpresa, cmd)
            '********************************************************************
            myTrans.Commit()
            Return True
            '********************************************************************
        Catch ex As Exception
            '********************************************************************
            MsgBox(ex.ToString)
            ' Rolls back by the transaction's name; if that itself throws, both branches still
            ' return False, and Finally closes the connection after either return.
            Try
                myTrans.Rollback("InsertarProduccionMatadero")
            Catch gbmEx As Exception
                If Not myTrans.Connection Is Nothing Then
                    '********************************************************************
                    Return False
                End If
            End Try
            Return False
            '********************************************************************
        Finally
            '********************************************************************
            ser.Cerrar(sqlc)
            '********************************************************************
        End Try
        '********************************************************************
    End Function

#End Region

#Region "MODIFICAR"


    ''' <summary>
    ''' Replaces a saved production with the given data under the same CODPRODUCCION and
    ''' numProduccion. It first reads the stored output lines, then in one transaction takes their
    ''' quantities back out of codSucursal's stock, adds the source amounts of the given
    ''' dtOrigenCosto rows back to their source branches, deletes output lines, input lines and
    ''' header, and writes removal audit entries. It then repeats Insertar's steps with the stored
    ''' code and number instead of new ones, returning True on commit and False after rollback.
    ''' </summary>
    Public Function Modificar(ByVal codProduccion As Long, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long, _
                              ByVal codSucursal As Long, _
                              ByVal codMoneda As Long, _
                              ByVal numProduccion As Long, _
                              ByVal fechaProduccion As String, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal dtOrigenCosto As DataTable, _
                              ByVal dtDetalle As DataTable) As Boolean
        '********************************************************************
        dtDetalleDOS.Rows.Clear() 'LIMPIA EL DATATABLE PARA SU USO
        ' Loaded before ser.Abrir because DsRecorrerDetalle opens and closes sqlc itself; called
        ' inside the transaction it would run Cerrar on the connection the transaction is using.
        ' After this line dtDetalleDOS and the dtDetalle field point to the same DataTable.
        dtDetalleDOS = DsRecorrerDetalle(codProduccion)
        '********************************************************************
        Dim codSucursalProduccion As Long = funcion.Validar_Tabla("CODSUCURSAL", "PRODUCCIONMATADERO", "CODPRODUCCION", codProduccion, codEmpresa)
        '********************************************************************
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProduccionMatadero")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        '********************************************************************
        Try
            '********************************************************************
            'DISMINUYE LA CANTIDAD DE LA PRODUCCIÓN EN DEPÓSITO- SUCURSAL
            '********************************************************************
            sql = ""
            ' Undoes the stock added by the stored output lines: each stored CANTIDAD is
            ' subtracted from the branch given as codSucursal. The stored number is turned to text
            ' with the current culture and then gets the same dot and comma rewrite.
            For Me.i = 0 To dtDetalleDOS.Rows.Count - 1
                '********************************************************************
                cantidad = dtDetalleDOS.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                '********************************************************************
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                AgregarParametro("@CANTIDAD", cantidad)
                AgregarParametro("@CODSUCURSAL", codSucursal)
                AgregarParametro("@CODPRODUCTO", dtDetalleDOS.Rows(i)("CODPRODUCTO"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                '********************************************************************
            Next
            '********************************************************************
            sql = ""
            cmd.Parameters.Clear()
            ' Gives back the stock taken by the input lines, using the rows of the dtOrigenCosto
            ' argument; the UPDATEs are collected and sent once after the loop.
            For Me.i = 0 To dtOrigenCosto.Rows.Count - 1
                codCompra = dtOrigenCosto.Rows(i)("CODCOMPRA")
                codTransferencia = dtOrigenCosto.Rows(i)("CODTRANSFERENCIA")
                ' Here the rows are read as they come, so "0" rather than the "NULL" marker means
                ' no source.
                If codCompra <> "0" Or codTransferencia <> "0" Then
                    '********************************************************************
                    Dim codSucursalControl As Long
                    cantidad = dtOrigenCosto.Rows(i)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    '********************************************************************
                    peso = dtOrigenCosto.Rows(i)("PESO")
                    peso = peso.Replace(".", "")
                    peso = peso.Replace(",", ".")
                    '********************************************************************
                    cantidadSucursal = "0"
                    '********************************************************************
                    If codCompra <> "0" Then
                        ' In this method a purchase's branch comes from CODSUCURSAL of the COMPRAS
                        ' header, not from the detail deposit used by Insertar; as there, weight
                        ' is the amount for purchases, quantity for transfers, and a transfer wins
                        ' when both are set.
                        codSucursalControl = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If
                    '********************************************************************
                    If codTransferencia <> "0" Then
                        codSucursalControl = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If
                    '********************************************************************
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDADSUCURSAL" & i & " WHERE CODSUCURSAL = @CODSUCURSALCONTROL" & i & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf
                    AgregarParametro("@CANTIDADSUCURSAL" & i, cantidadSucursal)
                    AgregarParametro("@CODSUCURSALCONTROL" & i, codSucursalControl)
                    ' The product also needs its own indexed name, since a single @CODPRODUCTO
                    ' could not hold a different value for each row in the same batch.
                    AgregarParametro("@CODPRODUCTO" & i, dtOrigenCosto.Rows(i)("CODPRODUCTO"))
                    '********************************************************************
                End If
            Next
            '********************************************************************
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            '********************************************************************
            sql = ""
            cmd.Parameters.Clear()
            ' Deletion runs from output lines to input lines to header, the reverse of insertion
            ' order.
            sql = "DELETE FROM PRODUCCIONMATADEROSALIDA WHERE CODPRODUCCION = " & codProduccion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '********************************************************************
            sql = "DELETE FROM PRODUCCIONMATADEROINGRESO WHERE CODPRODUCCION = " & codProduccion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '********************************************************************
            sql = "DELETE FROM PRODUCCIONMATADERO WHERE CODPRODUCCION = " & codProduccion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '********************************************************************
            auditoria.InsertarTabla("Producción de Mataderos", numProduccion, "", 0, 0, 1, codUsuario, codEmpresa, cmd)
            Dim desSucursal As String
            desSucursal = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim desMoneda As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            ' The description ends with cantidad as left by the last loop that assigned it, and
            ' the value 1 is passed in the position where Insertar passes cotizacion2.
            auditoria.InsertarMovimiento("Producción de Mataderos", desSucursal, _
                                         "Producción nº " & numProduccion & " del " & fechaProduccion, numProduccion, desMoneda, cotizacion1, _
                                         1, fechaProduccion, Now.ToShortDateString, "Cantidad: " & cantidad, 0, "", 0, 0, 1, codUsuario, codEmpresa, cmd)
            '********************************************************************
            sql = ""
            ' Same header insert as Insertar, but the existing code and number are written into
            ' the text instead of being computed, so the production keeps its identity; the SELECT
            ' returns that same code.
            sql = " DECLARE @CODIGO AS NUMERIC(18), " & vbCrLf & _
                  "               @NUMERO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = " & codProduccion & vbCrLf & _
                  "       SET @NUMERO = " & numProduccion & vbCrLf & _
                  " INSERT INTO PRODUCCIONMATADERO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                  " CODSUCURSAL, CODMONEDA, NUMPRODUCCION, FECHAPRODUCCION, COTIZACION1, COTIZACION2, FECGRA) " & vbCrLf & _
                  " VALUES(@CODIGO, @CODUSUARIO, @CODEMPRESA, @CODSUCURSAL, " & vbCrLf & _
                  " @CODMONEDA, @NUMERO, @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2, " & vbCrLf & _
                  " GETDATE()) " & vbCrLf & _
                  " SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametro("@CODUSUARIO", codUsuario)
            AgregarParametro("@CODEMPRESA", codEmpresa)
            AgregarParametro("@CODSUCURSAL", codSucursal)
            AgregarParametro("@CODMONEDA", codMoneda)
            AgregarParametro("@FECHAPRODUCCION", fechaProduccion)
            AgregarParametro("@COTIZACION1", cotizacion1)
            AgregarParametro("@COTIZACION2", cotizacion2)
            ' As in Insertar, the reader must be closed before the line loop issues
            ' ExecuteNonQuery on the same connection.
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            If dr.HasRows Then
                dr.Read()
                ' Reassigns the code that was already known; the loops below stamp it on the new
                ' lines.
                codProduccion = dr.Item("CODIGO")
                dr.Close()
            End If
            '********************************************************************
            Dim cantidadControl As String = ""
            Dim costoControl As String = ""
            '********************************************************************
            For Me.i = 0 To dtOrigenCosto.Rows.Count - 1
                '********************************************************************
                If dtOrigenCosto.Rows(i)("CODCOMPRA") = "0" Then
                    ' Same rule as Insertar: "0" becomes the "NULL" marker meaning the line has no
                    ' source.
                    codCompra = "NULL"
                Else
                    codCompra = dtOrigenCosto.Rows(i)("CODCOMPRA")
                End If
                '********************************************************************
                If dtOrigenCosto.Rows(i)("CODTRANSFERENCIA") = "0" Then
                    codTransferencia = "NULL"
                Else
                    codTransferencia = dtOrigenCosto.Rows(i)("CODTRANSFERENCIA")
                End If
                '********************************************************************
                cantidad = dtOrigenCosto.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                '********************************************************************
                peso = dtOrigenCosto.Rows(i)("PESO")
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")
                '********************************************************************
                costo = dtOrigenCosto.Rows(i)("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                '********************************************************************
                cantidadControl = cantidad
                ' Only the last input row's quantity and cost reach the audit text at the end of
                ' the method.
                costoControl = costo
                '********************************************************************
                sql = ""
                sql = " INSERT INTO PRODUCCIONMATADEROINGRESO(CODPRODUCCION, LINEANUMERO, " & vbCrLf & _
                      " CODCOMPRA, CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD, PESO, COSTO, FECGRA) " & vbCrLf & _
                      " VALUES(@CODPRODUCCION, @LINEANUMERO, @CODCOMPRA, @CODTRANSFERENCIA, " & vbCrLf & _
                      " @CODPRODUCTO, @CANTIDAD, @PESO, @COSTO, GETDATE()) " & vbCrLf
                cmd.Parameters.Clear()
                AgregarParametro("@CODPRODUCCION", codProduccion)
                AgregarParametro("@LINEANUMERO", Me.i + 1)
                AgregarParametro("@CODCOMPRA", If(codCompra = "NULL", Nothing, codCompra))
                AgregarParametro("@CODTRANSFERENCIA", If(codTransferencia = "NULL", Nothing, codTransferencia))
                AgregarParametro("@CODPRODUCTO", dtOrigenCosto.Rows(i)("CODPRODUCTO"))
                AgregarParametro("@CANTIDAD", cantidad)
                AgregarParametro("@PESO", peso)
                AgregarParametro("@COSTO", costo)
                '********************************************************************
                If codCompra <> "NULL" Or codTransferencia <> "NULL" Then
                    '********************************************************************
                    Dim codSucursalControl As Long
                    cantidadSucursal = "0"
                    '********************************************************************
                    If codCompra <> "NULL" Then
                        ' The purchase branch again comes from the COMPRAS header here, with the
                        ' weight as the amount removed.
                        codSucursalControl = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If
                    '********************************************************************
                    If codTransferencia <> "NULL" Then
                        codSucursalControl = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If
                    '********************************************************************
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADSUCURSAL WHERE CODSUCURSAL = @CODSUCURSALCONTROL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                    AgregarParametro("@CANTIDADSUCURSAL", cantidadSucursal)
                    AgregarParametro("@CODSUCURSALCONTROL", codSucursalControl)
                    '********************************************************************
                End If
                '********************************************************************
                cmd.CommandText = sql
                ' Inserts the line and takes its amount from the source branch in one batch, as in
                ' Insertar.
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                '********************************************************************
            Next
            '********************************************************************
            For Me.i = 0 To dtDetalle.Rows.Count - 1
                ' Rows whose quantity is not above zero are skipped, as in Insertar.
                If CDec(dtDetalle.Rows(i)("CANTIDAD")) > 0 Then
                    '********************************************************************
                    cantidad = dtDetalle.Rows(i)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    '********************************************************************
                    costo = dtDetalle.Rows(i)("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")
                    '********************************************************************
                    precio = dtDetalle.Rows(i)("PRECIO")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")
                    '********************************************************************
                    sql = ""
                    ' Same output batch as Insertar, except that a newly created stock row gets a
                    ' fixed ULTIMOINVENTARIO literal instead of the first day of the production
                    ' month.
                    sql = " INSERT INTO PRODUCCIONMATADEROSALIDA(CODPRODUCCION, CODPRODUCTO, CANTIDAD, COSTO, PRECIO) " & vbCrLf & _
                          " VALUES(@CODPRODUCCION, @CODPRODUCTO, @CANTIDAD, " & vbCrLf & _
                          " @COSTO, @PRECIO) " & _
                          "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                          "BEGIN " & _
                          "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                          "   WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "   AND CODSUCURSAL = @CODSUCURSAL " & _
                          "END " & vbCrLf & _
                          "ELSE " & _
                          "BEGIN " & _
                          "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                          "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) " & _
                          "   VALUES( @CODPRODUCTO, @CODSUCURSAL, " & _
                          " @CANTIDAD, 0, '01/01/1900', GETDATE()) " & _
                          "END " & vbCrLf & _
                          "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @COSTO, COSTOPP = @COSTO " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO" & vbCrLf
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    AgregarParametro("@CODPRODUCCION", codProduccion)
                    AgregarParametro("@CODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                    AgregarParametro("@CANTIDAD", cantidad)
                    AgregarParametro("@COSTO", costo)
                    AgregarParametro("@PRECIO", precio)
                    AgregarParametro("@CODSUCURSAL", codSucursal)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                    '********************************************************************
                End If
            Next
            ' The rebuilt production is audited with the insertion flags 1, 0, 0, followed by a
            ' movement using 0, 1, 0.
            auditoria.InsertarTabla("Producción de Mataderos", numProduccion, fechaProduccion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            Dim desSucursalTres As String
            desSucursalTres = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim desMonedaTres As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            auditoria.InsertarMovimiento("Producción de Mataderos", desSucursalTres, _
                                         "Producción nº " & numProduccion & " del " & fechaProduccion, numProduccion, desMonedaTres, cotizacion1, _
                                         cotizacion2, fechaProduccion, Now.ToShortDateString, "Cantidad: " & cantidadControl & " ,costo inicial " & costoControl, 0, "", 0, 1, 0, codUsuario, codEmpresa, cmd)
            '********************************************************************
            myTrans.Commit()
            Return True
            '********************************************************************
        Catch ex As Exception
            '********************************************************************
            MsgBox(ex.ToString)
            ' When the rollback succeeds, the reversal, deletions and rebuild are undone together,
            ' so the stored production stays as it was before the call.
            Try
                myTrans.Rollback("ModificarProduccionMatadero")
            Catch gbmEx As Exception
                If Not myTrans.Connection Is Nothing Then
                    '********************************************************************
                    Return False
                End If
            End Try
            Return False
            '********************************************************************
        Finally
            '********************************************************************
            ser.Cerrar(sqlc)
            '********************************************************************
        End Try
        '********************************************************************
    End Function

#End Region

#Region "ELIMINAR"


    ''' <summary>
    ''' Deletes a production in one transaction after undoing its stock effects: subtracts each
    ''' stored output quantity from codSucursal, adds back the source amounts of the given
    ''' dtOrigenCosto rows, deletes output lines, input lines and header, and writes removal audit
    ''' entries. numCodigo, Fecha, codMoneda, Cotizacion1 and descripcion only feed those audit
    ''' entries. Returns True on commit and False after an error.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, _
                             ByVal numCodigo As String, _
                             ByVal Fecha As String, _
                             ByVal codMoneda As String, _
                             ByVal Cotizacion1 As String, _
                             ByVal descripcion As String, _
                             ByVal CodUsuario As Long, _
                             ByVal codEmpresa As Long, _
                             ByVal codSucursal As Long, _
                             ByVal dtOrigenCosto As DataTable) As Boolean
        '********************************************************************
        dtDetalle.Rows.Clear() 'LIMPIA EL DATATABLE PARA SU USO
        ' Loaded before the transaction's connection is opened, because DsRecorrerDetalle opens
        ' and closes sqlc itself; it fills and returns this same field, so the assignment leaves
        ' the field on the same table.
        dtDetalle = DsRecorrerDetalle(codigo)
        '********************************************************************
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProduccionMatadero")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        '********************************************************************
        Try
            '********************************************************************
            'DISMINUYE LA CANTIDAD DE LA PRODUCCIÓN EN DEPÓSITO- SUCURSAL
            '********************************************************************
            sql = ""
            ' Each stored output quantity is removed from codSucursal, reversing what Insertar
            ' added there.
            For Me.i = 0 To dtDetalle.Rows.Count - 1
                '********************************************************************
                cantidad = dtDetalle.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                '********************************************************************
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                AgregarParametro("@CANTIDAD", cantidad)
                AgregarParametro("@CODSUCURSAL", codSucursal)
                AgregarParametro("@CODPRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                '********************************************************************
            Next
            '********************************************************************
            sql = ""
            cmd.Parameters.Clear()
            ' Same indexed-parameter batch as in Modificar: one UPDATE per sourced row, all sent
            ' in a single ExecuteNonQuery after the loop.
            For Me.i = 0 To dtOrigenCosto.Rows.Count - 1
                codCompra = dtOrigenCosto.Rows(i)("CODCOMPRA")
                codTransferencia = dtOrigenCosto.Rows(i)("CODTRANSFERENCIA")
                If codCompra <> "0" Or codTransferencia <> "0" Then
                    '********************************************************************
                    Dim codSucursalControl As Long
                    cantidad = dtOrigenCosto.Rows(i)("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    '********************************************************************
                    peso = dtOrigenCosto.Rows(i)("PESO")
                    peso = peso.Replace(".", "")
                    peso = peso.Replace(",", ".")
                    '********************************************************************
                    cantidadSucursal = "0"
                    '********************************************************************
                    If codCompra <> "0" Then
                        ' Purchase amounts go back by weight to the purchase header's branch;
                        ' transfer amounts go back by quantity to the destination branch.
                        codSucursalControl = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If
                    '********************************************************************
                    If codTransferencia <> "0" Then
                        codSucursalControl = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If
                    '********************************************************************
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDADSUCURSAL" & i & " WHERE CODSUCURSAL = @CODSUCURSALCONTROL" & i & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf
                    AgregarParametro("@CANTIDADSUCURSAL" & i, cantidadSucursal)
                    AgregarParametro("@CODSUCURSALCONTROL" & i, codSucursalControl)
                    AgregarParametro("@CODPRODUCTO" & i, dtOrigenCosto.Rows(i)("CODPRODUCTO"))
                    '********************************************************************
                End If
            Next
            '********************************************************************
            If sql <> "" Then
                ' Skipped when no row had a source, since sql is still empty.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            '********************************************************************
            sql = ""
            cmd.Parameters.Clear()
            ' Output and input lines go before the header row they share CODPRODUCCION with.
            sql = "DELETE FROM PRODUCCIONMATADEROSALIDA WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '********************************************************************
            sql = "DELETE FROM PRODUCCIONMATADEROINGRESO WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '********************************************************************
            sql = "DELETE FROM PRODUCCIONMATADERO WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '********************************************************************
            auditoria.InsertarTabla("Producción de Mataderos", numCodigo, descripcion, 0, 0, 1, CodUsuario, codEmpresa, cmd)
            Dim desSucursal As String
            desSucursal = funcion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL)) + ' ' + LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim desMoneda As String = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            ' cantidad holds the last value any loop assigned: the last sourced input row's
            ' quantity, or the last stored output quantity when no input row had a source.
            auditoria.InsertarMovimiento("Producción de Mataderos", desSucursal, "Producción nº " & numCodigo & " del " & Fecha, numCodigo, desMoneda, Cotizacion1, 1, Fecha, Now.ToShortDateString, "Cantidad: " & cantidad, 0, "", 0, 0, 1, CodUsuario, codEmpresa, cmd)
            '********************************************************************
            myTrans.Commit()
            Return True
            '********************************************************************
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' If the rollback itself throws, the method still returns False, and Finally closes
            ' the connection.
            Try
                myTrans.Rollback("EliminarProduccionMatadero")
            Catch gbmEx As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            '********************************************************************
            ser.Cerrar(sqlc)
            '********************************************************************
        End Try
        '********************************************************************
    End Function

#End Region

#Region "RECORRER"

#Region "CODIGO"

    ''' <summary>
    ''' Lists the production codes of one company in ascending order; the argument is compared with
    ''' CODEMPRESA. Errors are swallowed, so a failed query returns the cleared shared table with
    ''' whatever Fill managed to load.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPRODUCCION FROM PRODUCCIONMATADERO WHERE CODEMPRESA = " & codigo & " order by CODPRODUCCION "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

#End Region

#Region "DESCRIPCION"


    ''' <summary>
    ''' Returns the header of one production joined with its branch, currency and user; if any of
    ''' those related rows is missing, the inner joins return no row. FECHA uses style 103
    ''' (dd/mm/yyyy) and FECHAGRABACION appends hh:mi, the first five characters of style 108.
    ''' Errors are swallowed silently.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As System.Data.DataTable
        '********************************************************************
        dtDescripcion.Rows.Clear()
        '********************************************************************
        ser.Abrir(sqlc)
        '********************************************************************
        sql = ""
        sql = " SELECT S.CODSUCURSAL AS CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf & _
              " M.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
              " P.NUMPRODUCCION, CONVERT(VARCHAR(10), P.FECHAPRODUCCION, 103) AS FECHA, P.COTIZACION1, P.COTIZACION2, " & vbCrLf & _
              " RTRIM(U.DESUSUARIO) AS DESUSUARIO, CONVERT(VARCHAR(10), P.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), P.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              " FROM PRODUCCIONMATADERO P INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL " & vbCrLf & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " & vbCrLf & _
              " INNER JOIN USUARIO U ON P.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              " WHERE CODPRODUCCION = " & codigo & ""
        '********************************************************************
        Try
            '********************************************************************
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
            '********************************************************************
        Catch ex As Exception
            '********************************************************************
        Finally
            '********************************************************************
            ser.Cerrar(sqlc)
            '********************************************************************
        End Try
        Return dtDescripcion
        '********************************************************************
    End Function

#End Region

#Region "PRODUCTOS"


    ''' <summary>
    ''' Lists a family's products with their sale price for the given client type and currency,
    ''' keeping only priority-1 prices above zero that belong to the branch whose NUMSUCURSAL is
    ''' '06'; products without such a price row are left out. If that subquery finds more than one
    ''' branch, SQL Server raises an error, which is shown and leaves the table empty.
    ''' </summary>
    Public Function DsRecorrerProductos(ByVal codFamilia As Long, _
                                        ByVal codEmpresa As Long, _
                                        ByVal codTipoCliente As Long, _
                                        ByVal codMoneda As Long) As DataTable
        '********************************************************************
        dtProducto.Rows.Clear()
        '********************************************************************
        ser.Abrir(sqlc)
        '********************************************************************
        sql = ""
        ' PRECIO is joined on product only, so a product appears once for each price row that
        ' passes every filter.
        sql = " SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PR.PRECIOVENTA AS PRECIO " & _
              " FROM PRODUCTOS P INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE P.CODEMPRESA = " & codEmpresa & " " & _
              " AND P.CODFAMILIA = " & codFamilia & " " & _
              " AND PR.CODTIPOCLIENTE = " & codTipoCliente & " " & _
              " AND PR.CODPRIORIDAD = 1 " & _
              " AND PR.CODMONEDA = " & codMoneda & " " & _
              " AND PR.PRECIOVENTA > 0 " & _
              " AND PR.CODSUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '06') " & _
              " ORDER BY CODIGOBARRA"

        '********************************************************************
        Try
            '********************************************************************
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)
            '********************************************************************
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            '********************************************************************
            ser.Cerrar(sqlc)
            '********************************************************************
        End Try
        Return dtProducto
        '********************************************************************
    End Function
#End Region

#Region "PRECIO"
    ''' <summary>
    ''' Returns a product's sale price in a company. A non-zero codigo_sucursal only switches to the
    ''' query limited to the '06' branch, and its own value is not used in the SQL; with zero, any
    ''' branch's price row may match. With no matching row ExecuteScalar returns Nothing, which
    ''' converts to 0; errors show a message and also return 0.
    ''' </summary>
    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, _
                                   ByVal codigo_empresa As Long, _
                                   ByVal codigo_sucursal As Long) As Decimal
        '********************************************************************************************
        ser.Abrir(sqlc)
        '********************************************************************************************
        sql = ""
        If codigo_sucursal <> 0 Then
            ' @SUCU is NULL when no branch has that number, and then no price row matches.
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
                  "SET @EMPRE = " & codigo_empresa & " " & _
                  "SET @SUCU = (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '06') " & _
                  "SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR " & _
                  "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
                  "AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU"
        Else
            sql = "SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR " & _
                  "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
                  "AND PR.CODEMPRESA = " & codigo_empresa & " "
        End If
        '********************************************************************************************
        Dim precioVenta As Decimal
        '********************************************************************************************
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            ' ExecuteScalar takes the first column of the first row SQL Server returns; a NULL
            ' price has already become 0 through ISNULL.
            precioVenta = cmd.ExecuteScalar
            ' The same query runs a second time to fill dtPrecio; the returned value comes only
            ' from ExecuteScalar.
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        '********************************************************************************************
        Return precioVenta
        '********************************************************************************************
    End Function
#End Region

#Region "DETALLE"


    ''' <summary>
    ''' Reads a production's input lines in the shape the save methods expect back: purchase lines,
    ''' transfer lines and lines with neither ("Costo indirecto"), each part putting 0 in the code
    ''' it lacks, so rows round-trip through Insertar and Modificar where "0" means no source. Inner
    ''' joins drop a purchase or transfer line whose document, product or voucher type is missing.
    ''' The combined result is ordered by LINEANUMERO, and errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerOrigenCosto(ByVal codigo As Long) As DataTable
        dtOrigenCosto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT P.LINEANUMERO AS LINEANUMERO, P.CODCOMPRA AS CODCOMPRA, 0 AS CODTRANSFERENCIA, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, " & _
              " 'Compra' AS TIPO, " & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO " & _
              " FROM PRODUCCIONMATADEROINGRESO P INNER JOIN COMPRAS C ON C.CODCOMPRA = P.CODCOMPRA " & _
              " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " & _
              " WHERE P.CODPRODUCCION = " & codigo & " " & _
              "UNION ALL " & _
              " SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, P.CODTRANSFERENCIA AS CODTRANSFERENCIA, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " & _
              " 'Transferencia' AS TIPO, " & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO " & _
              " FROM PRODUCCIONMATADEROINGRESO P INNER JOIN TRANFERENCIA TR ON TR.CODTRANSFERENCIA = P.CODTRANSFERENCIA " & _
              " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " & _
              " WHERE P.CODPRODUCCION = " & codigo & " " & _
              "UNION ALL " & _
              " SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, 0 AS CODTRANSFERENCIA, " & _
              " '' AS COMPROBANTE, '' AS NUMERO, " & _
              " 'Costo indirecto' AS TIPO, " & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO " & _
              " FROM PRODUCCIONMATADEROINGRESO P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE CODCOMPRA IS NULL " & _
              " AND CODTRANSFERENCIA IS NULL " & _
              " AND P.CODPRODUCCION = " & codigo & " ORDER BY LINEANUMERO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtOrigenCosto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtOrigenCosto
    End Function

    ''' <summary>
    ''' Reads a production's output lines with barcode, description and TOTAL = CANTIDAD × COSTO (10
    ''' units at 2.5 give 25), ordered by barcode. Modificar and Eliminar rely on it for the amounts
    ''' to take back out of stock; a failed read returns an empty table, and those callers then
    ''' reverse no output stock.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        '********************************************************************
        dtDetalle.Rows.Clear()
        '********************************************************************
        ser.Abrir(sqlc)
        '********************************************************************
        sql = ""

        sql = " SELECT P.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD, P.COSTO, P.PRECIO, (P.CANTIDAD * P.COSTO) AS TOTAL " & _
              " FROM PRODUCCIONMATADEROSALIDA P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE P.CODPRODUCCION = " & codigo & " " & _
              " ORDER BY CODIGOBARRA"

        '********************************************************************
        Try
            '********************************************************************
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
            '********************************************************************
        Catch ex As Exception
        Finally
            '********************************************************************
            ser.Cerrar(sqlc)
            '********************************************************************
        End Try
        Return dtDetalle
        '********************************************************************
    End Function

#End Region

#End Region

#Region "IMPORTAR"

    ''' <summary>
    ''' Reads a weighing text file at the given path into a table with one row per line. Only the
    ''' text before the first comma of each line is kept, in "datos", and it is then cut by 1-based
    ''' position: 1–10 NUMPRODUCTO, 11–50 DESPRODUCTO, 51–58 KILOSNETO, 59–60 DECIMALNETO, 61–65
    ''' PIEZAS. A read error shows its message and keeps the rows already added; an error while
    ''' cutting fields shows its message and the method returns Nothing.
    ''' </summary>
    Public Function ImportarPesajes(ByVal direccion As String) As System.Data.DataTable
        Dim datatableAImportar As DataTable
        Try
            '*********************************************************************
            'INSTANCIAMOS DE DataTable
            Dim dtTXT As New DataTable("dtTXT")
            '*********************************************************************
            'DEFINE UN DATACOLUMN QUE USAREMOS PARA CADA UNA DE LAS COLUMNAS
            Dim dc11 As New DataColumn("datos", GetType(System.String))
            Dim dc22 As New DataColumn("NUMPRODUCTO", GetType(System.String))
            Dim dc33 As New DataColumn("DESPRODUCTO", GetType(System.String))
            ' KILOSNETO and PIEZAS are Int64 columns, so their slices must convert to whole
            ' numbers; any slice that does not fails the assignment and sends control to the outer
            ' Catch.
            Dim dc44 As New DataColumn("KILOSNETO", GetType(System.Int64))
            Dim dc55 As New DataColumn("DECIMALNETO", GetType(System.String))
            Dim dc66 As New DataColumn("PIEZAS", GetType(System.Int64))
            '*********************************************************************
            dtTXT.Columns.Add(dc11)
            dtTXT.Columns.Add(dc22)
            dtTXT.Columns.Add(dc33)
            dtTXT.Columns.Add(dc44)
            dtTXT.Columns.Add(dc55)
            dtTXT.Columns.Add(dc66)
            '*********************************************************************
            Try
                'PASAMOS LO LEÍDO DEL ARCHIVO TXT HACIA UN ARRAY
                Dim SR As IO.StreamReader = New IO.StreamReader(direccion & "")
                Dim line As String
                Dim datosArray As New ArrayList
                line = ""
                '*********************************************************************
                Do
                    line = SR.ReadLine
                    If line IsNot Nothing Then
                        datosArray.Add(line)
                    End If
                Loop Until line Is Nothing
                SR.Close()
                '*********************************************************************
                'SEPARAMOS CADA LÍNEA UTILIZANDO UN SPLIT
                For i As Integer = 0 To datosArray.Count - 1
                    Dim datosTXT As String
                    datosTXT = datosArray.Item(i)
                    Dim datosSeparados() As String
                    ' Splitting on commas keeps only the part before the first comma, so a comma
                    ' inside a record shortens "datos" and the fields after that point come out
                    ' short or empty.
                    datosSeparados = datosTXT.Split(",")
                    '*********************************************************************
                    'CARGAMOS EL DATATABLE
                    Dim dr As System.Data.DataRow
                    Dim cantidadCol As Integer
                    ' The new row's index is the row count before adding; for an empty table
                    ' cantidadCol is 1 and the row written is index 0.
                    cantidadCol = (dtTXT.Rows.Count) + 1
                    '*********************************************************************
                    dr = dtTXT.NewRow
                    dtTXT.Rows.Add(dr)
                    dtTXT.Rows(cantidadCol - 1).Item("datos") = datosSeparados(0)
                    '*********************************************************************
                Next
                '*********************************************************************
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            '*********************************************************************

            '*********************************************************************
            'SEPARAMOS LOS DATOS EN LOS DIFERENTES DATACOLUMNS
            For i As Integer = 0 To dtTXT.Rows.Count - 1
                'ASIGNAMOS DATOS A CADA DATACOLUMN
                dtTXT.Rows(i).Item("NUMPRODUCTO") = Mid(dtTXT.Rows(i).Item("datos"), 1, 10)
                dtTXT.Rows(i).Item("DESPRODUCTO") = Mid(dtTXT.Rows(i).Item("datos"), 11, 40)

                ' Whole kilos and their two decimals stay in separate columns: positions 51–58
                ' holding "00000125" and 59–60 holding "50" give KILOSNETO 125 and DECIMALNETO
                ' "50". Mid past the end of a short line returns a shorter or empty string.
                dtTXT.Rows(i).Item("KILOSNETO") = Mid(dtTXT.Rows(i).Item("datos"), 51, 8)
                dtTXT.Rows(i).Item("DECIMALNETO") = Mid(dtTXT.Rows(i).Item("datos"), 59, 2)
                dtTXT.Rows(i).Item("PIEZAS") = Mid(dtTXT.Rows(i).Item("datos"), 61, 5)
            Next
            ' Reached only when every row was cut without error; otherwise datatableAImportar
            ' stays Nothing.
            datatableAImportar = dtTXT
            '*********************************************************************
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        '*********************************************************************
        Return datatableAImportar
        '*********************************************************************
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Adds a parameter by name, sending Nothing as DBNull so the column is stored as NULL.
    ''' AddWithValue infers the SQL type from the .NET value, so amounts passed as text reach SQL
    ''' Server as strings and are converted to the column types there, which is why the callers
    ''' rewrite them with a dot decimal separator first.
    ''' </summary>
    Private Sub AgregarParametro(ByVal nombre As String, ByVal valor As Object)
        If valor Is Nothing Then
            valor = DBNull.Value
        End If
        cmd.Parameters.AddWithValue(nombre, valor)
    End Sub

End Class
