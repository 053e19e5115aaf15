' Records, re-records and removes sub-product productions, moving branch stock to match, and loads
' the tables a form shows. Insertar writes one header row, then one input row per cost-origin
' line, and one output row per detail line with a positive quantity. Input lines that come from a
' purchase or transfer take stock from that source's branch, and output lines add stock to the
' production branch and roll the product's costs. All of this runs in one transaction together
' with an audit entry. Eliminar reverses those stock moves and deletes output, input and header
' rows, and Modificar runs Eliminar and then re-inserts under the same code. The connection,
' command, transaction, reader and DataTables are class fields shared by every method, so calls on
' one instance must not overlap, and each loader clears and refills its field table, which changes
' any table a caller got back earlier.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class ProduccionMataderoSub

    ''' <summary>
    ''' Its Validar_Tabla lookups supply the branch codes that the stock updates use for purchase
    ''' and transfer lines.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Opened by ser.Abrir and closed by ser.Cerrar inside every method, so no method leaves it
    ''' open for the next one.
    ''' </summary>
    Dim sqlc As New SqlConnection

    ''' <summary>
    ''' One command object serves every statement in the class; Connection, Transaction, CommandText
    ''' and Parameters are reset before each use, and the Parameters.Clear calls keep one
    ''' statement's values from reaching the next.
    ''' </summary>
    Dim cmd As New SqlCommand
    ''' <summary>
    ''' Holds the transaction of whichever of Insertar, Modificar or Eliminar is running, and
    ''' cmd.Transaction points to it so every statement in that method joins it.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    ''' <summary>
    ''' Filled by both DsRecorrerDetalle and DsRecorrerDetallesTransferencia, which return this same
    ''' instance, so loading one replaces what the other returned.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Filled and returned by DsRecorrerOrigenCosto; the parameters of the same name in Insertar,
    ''' Modificar and Eliminar hide this field inside those methods.
    ''' </summary>
    Dim dtOrigenCosto As New DataTable("ORIGENCOSTO")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Shared loop counter, also used as the input line number in the inserts and as the
    ''' parameter-name suffix in Eliminar.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Set by DsRecorrerDetalle and DsRecorrerOrigenCosto so that callers can tell a failed load
    ''' from a production with no lines.
    ''' </summary>
    Dim errorDetalle As Boolean
    Dim errorOrigenCosto As Boolean

    'DETALLES DE LA PRODUCCION
    Dim codProduccion As Long
    ''' <summary>
    ''' The text "NULL" in codCompra and codTransferencia marks a line with no purchase or transfer,
    ''' and is turned into DBNull when the parameter is bound.
    ''' </summary>
    Dim codCompra As String
    Dim codTransferencia As String
    Dim cantidad As String
    Dim peso As String
    Dim costo As String
    Dim precio As String
    Dim cantidadSucursal As String

    ''' <summary>
    ''' Returns True only after the commit, and False after showing the error and rolling back.
    ''' numProduccion is used only for the audit entry, because the header takes its own number from
    ''' MAX + 1.
    ''' </summary>
    Function Insertar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codMoneda As Long, ByVal numProduccion As Long, _
                      ByVal fechaProduccion As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                      ByVal dtOrigenCosto As DataTable, ByVal dtDetalle As DataTable) As Boolean

        Dim codsucursalDestino As Long

        ser.Abrir(sqlc)
        ' The name given here is passed again to Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProduccionMataderoSub")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try


            sql = ""
            ' Code and number are each computed as MAX + 1 (1 on an empty table, 42 when the
            ' highest is 41). UPDLOCK and HOLDLOCK keep the read ranges locked until commit, so a
            ' concurrent insert waits instead of reading the same maximum. The final SELECT hands
            ' the new code back to the reader.
            sql = " DECLARE @CODIGO AS NUMERIC(18), " & vbCrLf & _
                  "               @NUMERO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCCIONSUB), 0) + 1 FROM PRODUCCIONMATADEROSUB WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                  "       SET @NUMERO = (SELECT ISNULL(MAX(NUMPRODUCCIONSUB), 0) + 1 FROM PRODUCCIONMATADEROSUB WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                  " INSERT INTO PRODUCCIONMATADEROSUB(CODPRODUCCIONSUB, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                  " CODSUCURSAL, CODMONEDA, NUMPRODUCCIONSUB, FECHAPRODSUB, COTIZACION1, COTIZACION2, FECGRA) " & vbCrLf & _
                  " VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & vbCrLf & _
                  "" & codMoneda & ", @NUMERO, @FECHA, @COTIZACION1, @COTIZACION2, " & vbCrLf & _
                  " GETDATE()) " & vbCrLf & _
                  " SELECT @CODIGO AS CODIGO "


            cmd.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string before it is bound.
            cmd.Parameters.AddWithValue("@FECHA", If(fechaProduccion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' The code read here becomes the CODPRODUCCIONSUB of every input and output row
                ' below, and the reader is closed before the next statement runs on this
                ' connection.
                codProduccion = dr.Item("CODIGO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            'INSERTAR ORIGEN DE COSTOS

            For i = 0 To dtOrigenCosto.Rows.Count - 1

                ' "0" means no purchase on this line; a line with both codes "0" is the kind
                ' DsRecorrerOrigenCosto later labels as an indirect cost.
                If dtOrigenCosto.Rows(i).Item("CODCOMPRA") = "0" Then
                    codCompra = "NULL"
                Else
                    codCompra = dtOrigenCosto.Rows(i).Item("CODCOMPRA")
                End If

                If dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA") = "0" Then
                    codTransferencia = "NULL"
                Else
                    codTransferencia = dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA")
                End If

                cantidad = dtOrigenCosto.Rows(i).Item("CANTIDAD")
                ' Dots are removed before commas become dots, so that "1.234,50" becomes
                ' "1234,50", then "1234.50", which ValorNumerico parses to 1234.50. Swapping the
                ' order would also strip the dot that the comma just became.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                peso = dtOrigenCosto.Rows(i).Item("PESO")
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")

                costo = dtOrigenCosto.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                ' LINEANUMEROSUB is i + 1, so input lines are numbered from 1 in the order of the
                ' table rows.
                sql = " INSERT INTO PRODUCCIONMATADEROSUBINGRESO(CODPRODUCCIONSUB, LINEANUMEROSUB, " & vbCrLf & _
                      " CODCOMPRA, CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD, PESO, COSTO, FECGRA) " & vbCrLf & _
                      " VALUES(" & codProduccion & ", " & i + 1 & ", @CODCOMPRA, @CODTRANSFERENCIA, " & vbCrLf & _
                      " @CODPRODUCTO, @CANTIDAD, @PESO, @COSTO, GETDATE()) " & vbCrLf

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCOMPRA", If(codCompra = "NULL", CObj(DBNull.Value), CObj(codCompra)))
                cmd.Parameters.AddWithValue("@CODTRANSFERENCIA", If(codTransferencia = "NULL", CObj(DBNull.Value), CObj(codTransferencia)))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtOrigenCosto.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@PESO", ValorNumerico(peso))
                cmd.Parameters.AddWithValue("@COSTO", ValorNumerico(costo))

                ' Only purchase or transfer lines take stock from a branch; indirect-cost lines
                ' insert a row and change no stock.
                If codCompra <> "NULL" Or codTransferencia <> "NULL" Then

                    cantidadSucursal = "0"

                    ' A purchase line subtracts its PESO at the purchase's CODSUCURSAL, and a
                    ' transfer line subtracts its CANTIDAD at the transfer's SUCURSALDESTINO. If
                    ' both codes are set, the transfer assignments run last and decide both branch
                    ' and amount.
                    If codCompra <> "NULL" Then
                        codsucursalDestino = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If

                    If codTransferencia <> "NULL" Then
                        codsucursalDestino = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If

                    ' Appended to the INSERT so both statements run as one batch, reusing the
                    ' @CODPRODUCTO already bound for the insert. A purchase line with PESO "250,5"
                    ' subtracts 250.5.
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADSUCURSAL WHERE CODSUCURSAL = " & _
                          codsucursalDestino & " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDADSUCURSAL", ValorNumerico(cantidadSucursal))

                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()


            ' First day of the production's month, parsed with CDate under the current culture and
            ' built without zero padding (month 3 gives "01/3/" plus the year). It is written only
            ' as ULTIMOINVENTARIO when a new PRODUCTOSUCURSAL row has to be created.
            Dim fechaControl As String = "01/" & CDate(fechaProduccion).Month & "/" & CDate(fechaProduccion).Year

            'INSERTAR LAS SALIDAS DEL DETALLE
            For i = 0 To dtDetalle.Rows.Count - 1

                ' Rows whose quantity is zero or below are skipped entirely: no output row, no
                ' stock change and no cost update.
                If CDec(dtDetalle.Rows(i).Item("CANTIDAD")) > 0 Then
                    cantidad = dtDetalle.Rows(i).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    costo = dtDetalle.Rows(i).Item("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    precio = dtDetalle.Rows(i).Item("PRECIO")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")

                    sql = ""
                    ' The batch inserts the output row, then adds the quantity to the production
                    ' branch's stock, or creates that stock row with STOCKINICIAL 0 if it is
                    ' missing. Finally it moves ULTIMOCOSTO into COSTOANTERIOR and sets both
                    ' ULTIMOCOSTO and COSTOPP to the new cost.
                    sql = " INSERT INTO PRODUCCIONMATADEROSUBSALIDA(CODPRODUCCIONSUB, CODPRODUCTO, CANTIDAD, COSTO, PRECIO) " & vbCrLf & _
                          " VALUES(" & codProduccion & ", @CODPRODUCTO, @CANTIDAD, " & vbCrLf & _
                          " @COSTO, @PRECIO) " & _
                          "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCURSAL = " & codSucursal & ") " & vbCrLf & _
                          "BEGIN " & _
                          "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                          "   WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "   AND CODSUCURSAL = " & codSucursal & " " & _
                          "END " & vbCrLf & _
                          "ELSE " & _
                          "BEGIN " & _
                          "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                          "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) " & _
                          "   VALUES(@CODPRODUCTO, " & codSucursal & ", " & _
                          "   @CANTIDAD, 0, '" & fechaControl & "', GETDATE()) " & _
                          "END " & vbCrLf & _
                          "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @COSTO, COSTOPP = @COSTO " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO" & vbCrLf

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                    cmd.Parameters.AddWithValue("@COSTO", ValorNumerico(costo))
                    cmd.Parameters.AddWithValue("@PRECIO", ValorNumerico(precio))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            cmd.Parameters.Clear()


            'INSERTAR EN LA AUDITORIA
            auditoria.InsertarTabla("Producción de Grasería", numProduccion, fechaProduccion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Reached only when every statement succeeded; any exception before this point is
            ' caught below and leads to a rollback of the whole production.
            myTrans.Commit()
            Return True


        Catch ex As Exception
            ' The caller sees only False; the exception text goes to the user in a message box.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarProduccionMataderoSub")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ' Runs on every path, including after the Return statements above.
            ser.Cerrar(sqlc)
        End Try

    End Function

    'MODIFICAR

    Function Modificar(ByVal codProduccion As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codMoneda As Long, ByVal numProduccion As Long, _
                    ByVal fechaProduccion As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                    ByVal dtOrigenCosto As DataTable, ByVal dtDetalle As DataTable) As Boolean

        Dim codsucursalDestino As Long

        ' The branch is read from the stored header before Eliminar deletes it, so the output
        ' stock comes off the branch that received it, even when codSucursal now names another
        ' branch.
        Dim sucursal As Long = funcion.Validar_Tabla("CODSUCURSAL", "PRODUCCIONMATADEROSUB", "CODPRODUCCIONSUB", codProduccion, codEmpresa)
        ' The edited rows are copied before the stored rows are loaded into the shared table.
        dtOrigenCosto = dtOrigenCosto.Copy()
        Dim dtOrigenGuardado As DataTable = DsRecorrerOrigenCosto(codProduccion)
        ' A failed load stops the edit before anything is deleted.
        If errorOrigenCosto Then
            Return False
        End If
        ' Eliminar runs and commits in its own transaction before the new one opens, and its
        ' result is not checked. If the re-insert below then fails, only its own work rolls back
        ' and the production stays deleted. The source-stock reversal uses the rows stored for
        ' this production, not the edited rows passed in here.
        Eliminar(codProduccion, numProduccion, "", codUsuario, codEmpresa, sucursal, dtOrigenGuardado)

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProduccionMataderoSub")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The existing code and number are reused instead of MAX + 1, so the production keeps
            ' its identity. The insert can succeed because Eliminar has already removed the
            ' header, and the CODIGO read back equals the codProduccion passed in.
            sql = " DECLARE @CODIGO AS NUMERIC(18), " & vbCrLf & _
                  "               @NUMERO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = " & codProduccion & "" & vbCrLf & _
                  "       SET @NUMERO = " & numProduccion & "" & vbCrLf & _
                  " INSERT INTO PRODUCCIONMATADEROSUB(CODPRODUCCIONSUB, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                  " CODSUCURSAL, CODMONEDA, NUMPRODUCCIONSUB, FECHAPRODSUB, COTIZACION1, COTIZACION2, FECGRA) " & vbCrLf & _
                  " VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & vbCrLf & _
                  "" & codMoneda & ", @NUMERO, @FECHA, @COTIZACION1, @COTIZACION2, " & vbCrLf & _
                  " GETDATE()) " & vbCrLf & _
                  " SELECT @CODIGO AS CODIGO "


            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", If(fechaProduccion, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codProduccion = dr.Item("CODIGO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            'INSERTAR ORIGEN DE COSTOS

            For i = 0 To dtOrigenCosto.Rows.Count - 1

                If dtOrigenCosto.Rows(i).Item("CODCOMPRA") = "0" Then
                    codCompra = "NULL"
                Else
                    codCompra = dtOrigenCosto.Rows(i).Item("CODCOMPRA")
                End If

                If dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA") = "0" Then
                    codTransferencia = "NULL"
                Else
                    codTransferencia = dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA")
                End If

                cantidad = dtOrigenCosto.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                peso = dtOrigenCosto.Rows(i).Item("PESO")
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")

                costo = dtOrigenCosto.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                sql = " INSERT INTO PRODUCCIONMATADEROSUBINGRESO(CODPRODUCCIONSUB, LINEANUMEROSUB, " & vbCrLf & _
                      " CODCOMPRA, CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD, PESO, COSTO, FECGRA) " & vbCrLf & _
                      " VALUES(" & codProduccion & ", " & i + 1 & ", @CODCOMPRA, @CODTRANSFERENCIA, " & vbCrLf & _
                      " @CODPRODUCTO, @CANTIDAD, @PESO, @COSTO, GETDATE()) " & vbCrLf

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCOMPRA", If(codCompra = "NULL", CObj(DBNull.Value), CObj(codCompra)))
                cmd.Parameters.AddWithValue("@CODTRANSFERENCIA", If(codTransferencia = "NULL", CObj(DBNull.Value), CObj(codTransferencia)))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtOrigenCosto.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@PESO", ValorNumerico(peso))
                cmd.Parameters.AddWithValue("@COSTO", ValorNumerico(costo))

                If codCompra <> "NULL" Or codTransferencia <> "NULL" Then

                    cantidadSucursal = "0"

                    If codCompra <> "NULL" Then
                        codsucursalDestino = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If

                    If codTransferencia <> "NULL" Then
                        codsucursalDestino = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If

                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADSUCURSAL WHERE CODSUCURSAL = " & _
                          codsucursalDestino & " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDADSUCURSAL", ValorNumerico(cantidadSucursal))

                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            'INSERTAR LAS SALIDAS DEL DETALLE
            For i = 0 To dtDetalle.Rows.Count - 1

                ' Output lines follow Insertar, except that a newly created stock row gets the
                ' fixed ULTIMOINVENTARIO literal below instead of the first day of the month.
                If CDec(dtDetalle.Rows(i).Item("CANTIDAD")) > 0 Then
                    cantidad = dtDetalle.Rows(i).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    costo = dtDetalle.Rows(i).Item("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    precio = dtDetalle.Rows(i).Item("PRECIO")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")

                    sql = ""
                    sql = " INSERT INTO PRODUCCIONMATADEROSUBSALIDA(CODPRODUCCIONSUB, CODPRODUCTO, CANTIDAD, COSTO, PRECIO) " & vbCrLf & _
                          " VALUES(" & codProduccion & ", @CODPRODUCTO, @CANTIDAD, " & vbCrLf & _
                          " @COSTO, @PRECIO) " & _
                          "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCURSAL = " & codSucursal & ") " & vbCrLf & _
                          "BEGIN " & _
                          "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                          "   WHERE CODPRODUCTO = @CODPRODUCTO " & _
                          "   AND CODSUCURSAL = " & codSucursal & " " & _
                          "END " & vbCrLf & _
                          "ELSE " & _
                          "BEGIN " & _
                          "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                          "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) " & _
                          "   VALUES(@CODPRODUCTO, " & codSucursal & ", " & _
                          "   @CANTIDAD, 0, '01/01/1900', GETDATE()) " & _
                          "END " & vbCrLf & _
                          "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @COSTO, COSTOPP = @COSTO " & _
                          "WHERE CODPRODUCTO = @CODPRODUCTO" & vbCrLf

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                    cmd.Parameters.AddWithValue("@COSTO", ValorNumerico(costo))
                    cmd.Parameters.AddWithValue("@PRECIO", ValorNumerico(precio))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            cmd.Parameters.Clear()

            'INSERTAR EN LA AUDITORIA
            auditoria.InsertarTabla("Producción de Mataderos", numProduccion, fechaProduccion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True


        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarProduccionMataderoSub")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    'ELIMINAR

    Function Eliminar(ByVal codigo As Long, ByVal numCodigo As String, ByVal descripcion As String, _
                      ByVal CodUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal dtOrigenCosto As DataTable) As Boolean

        ' Set from the purchase or transfer of each cost-origin line, so that stock goes back to
        ' the branch it was taken from.
        Dim codSucursalDestino As Long

        ' The stored output rows are loaded before the transaction opens, because
        ' DsRecorrerDetalle opens and closes sqlc itself. dtOrigenCosto must use "0" for a missing
        ' purchase or transfer, as rows from DsRecorrerOrigenCosto do.
        dtDetalle.Rows.Clear()
        dtDetalle = DsRecorrerDetalle(codigo)
        ' A failed load returns False with nothing changed.
        If errorDetalle Then
            Return False
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProduccionMataderoSub")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""

            'SE ACTUALIZA EL STOCK DEL DETALLE DE SALIDA

            For i = 0 To dtDetalle.Rows.Count - 1
                ' The stored value is turned into text and normalised with the same dot and comma
                ' swap as form input before it is parsed.
                cantidad = dtDetalle.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' Subtracts the output quantity from the branch passed as codSucursal, which
                ' reverses the addition made at insert time.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & _
                      codSucursal & " AND CODPRODUCTO = @CODPRODUCTO "

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            'SE ACTUALIZA EL STOCK DEL ORIGEN DE COSTOS

            sql = ""
            cmd.Parameters.Clear()

            ' All add-backs go into one batch on one command, so each parameter gets the row index
            ' as a suffix (@CANTIDADSUCURSAL0, @CODPRODUCTO0, …) to keep the names unique. Lines
            ' with both codes "0" add nothing.
            For i = 0 To dtOrigenCosto.Rows.Count - 1

                codCompra = dtOrigenCosto.Rows(i).Item("CODCOMPRA")
                codTransferencia = dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA")

                If codCompra <> "0" Or codTransferencia <> "0" Then

                    cantidad = dtOrigenCosto.Rows(i).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    peso = dtOrigenCosto.Rows(i).Item("PESO")
                    peso = peso.Replace(".", "")
                    peso = peso.Replace(",", ".")

                    cantidadSucursal = "0"

                    ' This mirrors the insert: a purchase line returns PESO to the purchase's
                    ' branch, and a transfer line returns CANTIDAD to the transfer's destination
                    ' branch, with the transfer deciding when both codes are set.
                    If codCompra <> "0" Then
                        codSucursalDestino = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                        cantidadSucursal = peso
                    End If

                    If codTransferencia <> "0" Then
                        codSucursalDestino = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                        cantidadSucursal = cantidad
                    End If

                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDADSUCURSAL" & i & " WHERE CODSUCURSAL = " & _
                          codSucursalDestino & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDADSUCURSAL" & i, ValorNumerico(cantidadSucursal))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, dtOrigenCosto.Rows(i).Item("CODPRODUCTO"))

                End If

            Next

            ' The command runs only when at least one purchase or transfer line added a statement,
            ' since there is nothing to execute otherwise.
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            cmd.Parameters.Clear()

            sql = ""
            'se elimina de la tabla produccionmataderosubsalida
            sql = "DELETE FROM PRODUCCIONMATADEROSUBSALIDA WHERE CODPRODUCCIONSUB = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'se elimina de la tabla produccionmataderosubingreso
            sql = "DELETE FROM PRODUCCIONMATADEROSUBINGRESO WHERE CODPRODUCCIONSUB = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'se elimina de la tabla produccionmataderosub
            sql = "DELETE FROM PRODUCCIONMATADEROSUB WHERE CODPRODUCCIONSUB = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Audit flags 0, 0, 1 here, where the inserts pass 1, 0, 0.
            auditoria.InsertarTabla("Producción de Mataderos SubProductos", numCodigo, descripcion, 0, 0, 1, CodUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarProduccionMataderoSub")
            Catch ex2 As Exception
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
    ''' Returns the CODPRODUCCIONSUB values of every production whose CODEMPRESA equals the
    ''' argument. A failed query is swallowed without a message and leaves the table empty.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""


        sql = "SELECT CODPRODUCCIONSUB " & _
            "FROM PRODUCCIONMATADEROSUB " & _
            "WHERE CODEMPRESA = " & codigo & ""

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

    ''' <summary>
    ''' Loads one production's header joined to its branch, currency and user. Style 103 gives
    ''' dd/mm/yyyy, and style 108 cut to five characters gives hh:mm. Because the joins are inner
    ''' joins, a missing branch, currency or user yields no row.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT S.CODSUCURSAL AS CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf & _
              " M.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
              " P.NUMPRODUCCIONSUB, CONVERT(VARCHAR(10), P.FECHAPRODSUB, 103) AS FECHA, P.COTIZACION1, P.COTIZACION2, " & vbCrLf & _
              " RTRIM(U.DESUSUARIO) AS DESUSUARIO, CONVERT(VARCHAR(10), P.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), P.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              " FROM PRODUCCIONMATADEROSUB P INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL " & vbCrLf & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " & vbCrLf & _
              " INNER JOIN USUARIO U ON P.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              " WHERE CODPRODUCCIONSUB = " & codigo & ""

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
    ''' Lists the family's products that have a positive priority-1 sale price for the client type
    ''' and currency, ordered by barcode. A product matching several price rows appears once per
    ''' row.
    ''' </summary>
    Function DsRecorrerProductos(ByVal codFamilia As Long, ByVal codEmpresa As Long, ByVal codTipoCliente As Long, ByVal codMoneda As Long) As DataTable

        dtProducto.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PR.PRECIOVENTA AS PRECIO " & _
              "FROM PRODUCTOS P INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              "WHERE P.CODEMPRESA = " & codEmpresa & " " & _
              "AND P.CODFAMILIA = " & codFamilia & " " & _
              "AND PR.CODTIPOCLIENTE = " & codTipoCliente & " " & _
              "AND PR.CODPRIORIDAD = 1 " & _
              "AND PR.CODMONEDA = " & codMoneda & " " & _
              "AND PR.PRECIOVENTA > 0 " & _
              "ORDER BY CODIGOBARRA"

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

    ''' <summary>
    ''' Rebuilds the cost-origin grid as three UNION ALL branches: purchase lines, transfer lines,
    ''' and lines with neither code, labelled 'Costo indirecto'. Each branch sets the code it lacks
    ''' to 0, which is what the "0" tests in Eliminar and in the inserts expect. Inner joins drop a
    ''' purchase or transfer line whose document or voucher type is missing. Rows are ordered by
    ''' line number.
    ''' </summary>
    Function DsRecorrerOrigenCosto(ByVal codigo As Long) As DataTable

        dtOrigenCosto.Rows.Clear()
        ' Reset on each call, so it reflects only this load.
        errorOrigenCosto = False

        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT P.LINEANUMEROSUB AS LINEANUMERO, P.CODCOMPRA AS CODCOMPRA, 0 AS CODTRANSFERENCIA, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, " & _
              " 'Compra' AS TIPO, " & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO " & _
              " FROM PRODUCCIONMATADEROSUBINGRESO P INNER JOIN COMPRAS C ON C.CODCOMPRA = P.CODCOMPRA " & _
              " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " & _
              " WHERE P.CODPRODUCCIONSUB = " & codigo & _
              " UNION ALL " & _
              " SELECT P.LINEANUMEROSUB AS LINEANUMERO, 0 AS CODCOMPRA, P.CODTRANSFERENCIA AS CODTRANSFERENCIA, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " & _
              " 'Transferencia' AS TIPO, " & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO " & _
              " FROM PRODUCCIONMATADEROSUBINGRESO P INNER JOIN TRANFERENCIA TR ON TR.CODTRANSFERENCIA = P.CODTRANSFERENCIA " & _
              " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " & _
              " WHERE P.CODPRODUCCIONSUB = " & codigo & _
              " UNION ALL " & _
              " SELECT P.LINEANUMEROSUB AS LINEANUMERO, 0 AS CODCOMPRA, 0 AS CODTRANSFERENCIA, " & _
              " '' AS COMPROBANTE, '' AS NUMERO, " & _
              " 'Costo indirecto' AS TIPO, " & _
              " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO " & _
              " FROM PRODUCCIONMATADEROSUBINGRESO P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE CODCOMPRA IS NULL " & _
              " AND CODTRANSFERENCIA IS NULL " & _
              " AND P.CODPRODUCCIONSUB = " & codigo & _
              " ORDER BY LINEANUMERO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtOrigenCosto)
        Catch ex As Exception
            errorOrigenCosto = True
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtOrigenCosto

    End Function

    'RECORRER DETALLE
    Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        ' Loads the stored output rows with TOTAL computed as CANTIDAD × COSTO, ordered by
        ' barcode; errorDetalle is reset here and set only if the query fails.
        dtDetalle.Rows.Clear()
        errorDetalle = False

        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT P.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, " & _
              " P.CANTIDAD, P.COSTO, P.PRECIO, (P.CANTIDAD * P.COSTO) AS TOTAL " & _
              " FROM PRODUCCIONMATADEROSUBSALIDA P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE P.CODPRODUCCIONSUB = " & codigo & " " & _
              " ORDER BY CODIGOBARRA"


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            errorDetalle = True
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle

    End Function

    'RECORRER DETALLE TRANSFERENCIA
    Function DsRecorrerDetallesTransferencia(ByVal codtransferencia As Long, ByRef codEmpresa As Long) As DataTable

        ' Loads one transfer's lines within the company, with column names that mostly match
        ' DsRecorrerOrigenCosto's rows. CODCOMPRA and PESO are fixed at 0, and TOTAL is rounded to
        ' DECIMAL(18,5). These rows replace the contents of the shared dtDetalle.
        dtDetalle.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT 'Transferencia' AS TIPO, TD.CODTRANSFERENCIA AS CODTRANSFERENCIA, 0 AS CODCOMPRA, " & _
            "TC.NUMTIPOCOMPRO AS COMPROBANTE, T.NUMTRANSFERENCIA AS NUMERO, " & _
            "TD.CODPRODUCTO AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " & _
            "TD.CANTIDADTRANFERENCIA AS CANTIDAD, 0 AS PESO, " & _
            "TD.COSTOPROMEDIO AS COSTO, CONVERT(DECIMAL(18,5), CANTIDADTRANFERENCIA * COSTOPROMEDIO) AS TOTAL " & _
            "FROM PRODUCTOS P INNER JOIN TRANSFERENCIASDETALLE TD ON P.CODPRODUCTO = TD.CODPRODUCTO " & _
            "INNER JOIN TRANFERENCIA T ON TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "WHERE T.CODEMPRESA = " & codEmpresa & " " & _
            "AND T.CODTRANSFERENCIA = " & codtransferencia & " " & _
            "ORDER BY CODIGOBARRA"


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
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
    ''' True means the product is not set up as a sub-product. The correlated subquery counts
    ''' PRODGRASERIACONFIG rows whose CODSUBPRODUCTO equals this transfer line's CODPRODUCTO, and a
    ''' count of zero yields 'ERROR'.
    ''' </summary>
    Public Function VerificarProductosDetalle(ByVal codtransferencia As Long, ByRef codProducto As Long) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CASE WHEN (SELECT COUNT(CODSUBPRODUCTO) " & _
            "FROM PRODGRASERIACONFIG " & _
            "WHERE CODSUBPRODUCTO = CODPRODUCTO) = 0 " & _
            "THEN 'ERROR' " & _
            "ELSE " & _
                "'SIN PROBLEMAS' " & _
            "END AS RESULTADO " & _
            "FROM TRANSFERENCIASDETALLE " & _
            "WHERE CODTRANSFERENCIA = " & codtransferencia & " " & _
            "AND CODPRODUCTO = " & codProducto & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            If dr.HasRows Then

                dr.Read()

                ' Only the first matching line is read. 'ERROR', any unexpected text and any
                ' exception all return True, and only 'SIN PROBLEMAS' returns False.
                If dr.Item("RESULTADO") = "ERROR" Then
                    Return True
                ElseIf dr.Item("RESULTADO") = "SIN PROBLEMAS" Then
                    Return False
                Else
                    Return True
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return True
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Parses text already normalised to a dot decimal separator, under the invariant culture, so
    ''' the result does not depend on the machine's regional settings ("1234.50" gives 1234.50).
    ''' Empty or malformed text throws, and in the write methods that leads to a rollback.
    ''' </summary>
    Private Function ValorNumerico(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

End Class
