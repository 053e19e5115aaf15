' Records the start and feeding of poultry production batches from transfers and registers
' weighbridge tickets, each public method running its writes in one SQL transaction that it
' commits or rolls back. The three production methods share one sequence: open the shared
' connection, begin a named ReadCommitted transaction, build a T-SQL batch with numbers spliced in
' as text, bind date, rates and lot through AgregarParametrosProduccion, execute, then commit. A
' failure shows a message box, rolls back and returns False. The connection, command, transaction,
' SQL text and reader are class fields, so calls on one instance must not overlap.
Imports SentTransferencias
Imports System.Data.SqlClient
Imports BD

Namespace Global.DralaVo
Partial Public Class TransferenciasBalanceado

    Dim funcion As Funcion.Funcion
    Dim auditoria As VelneLin.Auditoria
    Private ser As ABD
    ''' <summary>
    ''' Shared by every public method: each one opens it through ser at the start and closes it in
    ''' its Finally block.
    ''' </summary>
    Private sqlc As SqlConnection
    ''' <summary>
    ''' One command object is reused by all methods; its Connection, Transaction and Parameters are
    ''' reset at the start of each call.
    ''' </summary>
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader

    ''' <summary>
    ''' Opens a batch for the chick product CODPOLLITO. Its quantity is the sum of that product's
    ''' rows in detalles, and its cost is the plain average of their CostoPromedio. Returns True
    ''' once committed, including when iniciarProduccionPollo is False and nothing is written.
    ''' </summary>
    Public Function IniciarProduccionPollos(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal SucursalDestino As Integer, ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal iniciarProduccionPollo As Boolean, ByVal CODPOLLITO As Long) As Boolean

        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so this comes after ser.Abrir. The name given
        ' here is the one passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "IniciarProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            If iniciarProduccionPollo Then
                Dim cantidadTotal, costoPromedio As Decimal
                Dim indice, i As Integer
                Dim Produccion, Costo As String

                indice = 0
                cantidadTotal = 0.0
                costoPromedio = 0.0

                sql = ""
                ' The new CODPRODUCCION and NUMPRODUCCION are each MAX + 1 within the company, or
                ' 1 when it has no batch yet. These are T-SQL variables, so the INSERTs that use
                ' them must go in this same command text.
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), " & vbCrLf & _
                      "               @NUMPRODUCCION AS NUMERIC(9) " & vbCrLf & _
                      "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf & _
                      "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf

                ' Only rows whose CodProducto equals CODPOLLITO count. For example, rows of 100 at
                ' 2 and 300 at 4 give a quantity of 400, indice 2 and a cost sum of 6.
                For i = 0 To detalles.Rows.Count - 1 Step 1
                    If detalles.Rows(i)("CodProducto") = CODPOLLITO Then
                        indice += 1
                        cantidadTotal += CDec(detalles.Rows(i)("Cantidad"))
                        costoPromedio += CDec(detalles.Rows(i)("CostoPromedio"))
                    End If
                Next
                ' Unweighted average: the example gives 6 / 2 = 3. If no row matched, indice is 0,
                ' the Decimal division throws, and the Catch block rolls back and returns False.
                costoPromedio /= indice
                ' Turns the rounded value into a SQL literal, taking the current culture to write
                ' a comma as the decimal separator. Dots are dropped first, then the comma becomes
                ' a dot, so "400,5" becomes "400.5".
                Produccion = Math.Round(cantidadTotal, 5).ToString
                Produccion = Produccion.Replace(".", "")
                Produccion = Produccion.Replace(",", ".")
                Costo = Math.Round(costoPromedio, 5).ToString
                Costo = Costo.Replace(".", "")
                Costo = Costo.Replace(",", ".")

                ' The header starts with bought and current quantity both equal to the total, dead
                ' and transferred at 0, and current and initial cost both equal to the average. A
                ' single detail line numbered 1 links the batch to this transfer.
                sql = sql & _
                      "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                      "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                      "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                      "               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & SucursalDestino & ", " & CODPOLLITO & ", " & vbCrLf & _
                      "               @NUMPRODUCCION, @FECHA, NULL, " & Produccion & ", 0, 0, " & Produccion & ", " & Costo & ", GETDATE(),                " & _
                      codMoneda & ", @COTIZACION1, @COTIZACION2, " & Costo & " , @CODLOTE) " & vbCrLf & _
                      "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,                CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                      "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                      "               VALUES(@CODPRODUCCION, 1,  NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
                      "               @FECHA, " & Produccion & ", " & Costo & ", " & vbCrLf & _
                      "               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & CODPOLLITO & ", " & Produccion & ") " & vbCrLf
                ' The string "NULL" marks "no lot". In that case the filter uses CODSUCLOTE IS
                ' NULL, because @CODLOTE is bound as DBNull and "= NULL" matches no row under
                ' standard SQL null rules.
                If CodLote <> "NULL" Then
                    sql = sql & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & Costo & _
                          "               WHERE CODPRODUCTO = " & CODPOLLITO & _
                          "               AND CODSUCURSAL = " & SucursalDestino & _
                          "       AND CODSUCLOTE = @CODLOTE"
                Else
                    sql = sql & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & Costo & _
                          "               WHERE CODPRODUCTO = " & CODPOLLITO & _
                          "               AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If

                cmd.CommandText = sql
                ' Must follow setting CommandText and come before execution, since the batch
                ' refers to @FECHA, @COTIZACION1, @COTIZACION2 and @CODLOTE.
                AgregarParametrosProduccion(fecha, cotizacion1, cotizacion2, CodLote)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            End If


            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Any failure, from SQL, from conversion or from the division above, ends here. The
            ' user sees the full exception text before the rollback.
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself raises a SqlException, that is shown too. Every path
                ' through this handler returns False.
                myTrans.Rollback("IniciarProduccion")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every exit, including the Return statements above.
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Opens a chick batch that holds only a cost for feed and other goods. It uses the rows whose
    ''' product is neither CODPOLLITO nor CODPOLLO. The header keeps all quantities and COSTOINICIAL
    ''' at 0 and takes the summed quantity-times-cost as COSTOACTUAL.
    ''' </summary>
    Public Function IniciarProduccionPollosProductos(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal SucursalDestino As Integer, ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal iniciarProduccionPolloProductos As Boolean, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "IniciarProduccionProductos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try


            If iniciarProduccionPolloProductos Then
                Dim cantidadTotal, costoPromedio, CostoTotal As Decimal
                Dim indice, i As Integer
                Dim Produccion, Costo, CostoTotalS As String
                Dim codProducto As Long

                indice = 0
                cantidadTotal = 0.0
                costoPromedio = 0.0

                sql = ""
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), " & vbCrLf & _
                      "               @NUMPRODUCCION AS NUMERIC(9) " & vbCrLf & _
                      "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf & _
                      "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf

                ' Taken from the first row of detalles whatever its product, and written as the
                ' detail line's product. An empty table throws here, so the call rolls back and
                ' returns False.
                codProducto = detalles.Rows(0)("CodProducto")

                For i = 0 To detalles.Rows.Count - 1 Step 1
                    ' No division follows, so when no row qualifies the header and detail are
                    ' still written, with zero totals.
                    If detalles.Rows(i)("CodProducto") <> CODPOLLITO And detalles.Rows(i)("CodProducto") <> CODPOLLO Then
                        indice += 1
                        cantidadTotal += CDec(detalles.Rows(i)("Cantidad"))
                        costoPromedio += CDec(detalles.Rows(i)("CostoPromedio"))
                        CostoTotal += CDec(detalles.Rows(i)("Cantidad")) * CDec(detalles.Rows(i)("CostoPromedio"))
                    End If
                Next
                ' costoPromedio here is the sum of the row costs and is never divided. For
                ' example, rows 10 at 2 and 5 at 3 give a sum of 5, a quantity of 15 and
                ' CostoTotal 35, the sum of quantity times cost per row.
                CostoTotalS = Math.Round(CostoTotal, 5).ToString
                CostoTotalS = CostoTotalS.Replace(".", "")
                CostoTotalS = CostoTotalS.Replace(",", ".")
                Produccion = Math.Round(cantidadTotal, 5).ToString
                Produccion = Produccion.Replace(".", "")
                Produccion = Produccion.Replace(",", ".")
                Costo = Math.Round(costoPromedio, 5).ToString
                Costo = Costo.Replace(".", "")
                Costo = Costo.Replace(",", ".")

                ' Unlike IniciarProduccionPollos, the header stays tied to CODPOLLITO but its
                ' quantities are 0. The detail line stores the summed quantity, the summed unit
                ' costs and a CANTIDADFECHA of 0. PRODUCTOSUCURSAL is not touched.
                sql = sql & _
                      "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                      "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                      "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                      "               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & SucursalDestino & ", " & CODPOLLITO & ", " & vbCrLf & _
                      "               @NUMPRODUCCION, @FECHA, NULL, 0, 0, 0, 0, " & CostoTotalS & ", GETDATE(),                " & _
                      codMoneda & ", @COTIZACION1, @COTIZACION2, 0 , @CODLOTE) " & vbCrLf & _
                      "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,                CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                      "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                      "               VALUES(@CODPRODUCCION, 1,  NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
                      "               @FECHA, " & Produccion & ", " & Costo & ", " & vbCrLf & _
                      "               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & codProducto & ", 0) " & vbCrLf
                cmd.CommandText = sql
                AgregarParametrosProduccion(fecha, cotizacion1, cotizacion2, CodLote)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            End If


            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IniciarProduccionProductos")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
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
    ''' Adds the rows of detalles as detail lines to the branch's open batch, meaning the one with
    ''' FECHAFIN IS NULL and the given lot or no lot. It then raises the batch cost by the transfer
    ''' cost spread over the current bird count. actualizarProduccionProducto is not read.
    ''' </summary>
    Public Function Produccion(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean, ByVal CODPOLLITO As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "Produccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            If actualizarProduccionBalanceado Then
                Dim i, lineaNumero As Integer
                Dim codProduccion As Long
                If CodLote <> "NULL" Then
                    ' The lot is converted with CLng and written as a number into the filter, so a
                    ' lot other than "NULL" must be numeric or the call rolls back.
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & CLng(CodLote).ToString() & " AND CODSUCURSAL", codSucursal, codEmpresa)
                Else
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)
                End If

                ' The starting line number for the new detail rows comes from the helper, using
                ' the batch found above. Each inserted row then moves it forward by one.
                lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codProduccion & " ---", codProduccion, codEmpresa)
                Dim codMonedaProduccion As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                ' The current bird count is read once and used for every row and for the cost
                ' division below.
                Dim cantidadActual As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                Dim Cantidad, costoPromedio, Costototal, cotizacionmp As Decimal
                Dim ProduccionS, CostoS, cantidadActualS, CostototalS As String

                ' Bound once before the loop. Each row's INSERT reuses the same four parameters
                ' because they are not cleared until after the final UPDATE.
                AgregarParametrosProduccion(fecha, cotizacion1, cotizacion2, CodLote)

                For i = 0 To detalles.Rows.Count - 1

                    ' Every row of detalles becomes a detail line, whatever its product, with its
                    ' own quantity, unit cost and product code. CANTIDADFECHA records the bird
                    ' count read above.
                    Cantidad = detalles.Rows(i)("Cantidad")
                    ProduccionS = Math.Round(Cantidad, 5).ToString
                    ProduccionS = ProduccionS.Replace(".", "")
                    ProduccionS = ProduccionS.Replace(",", ".")
                    costoPromedio = detalles.Rows(i)("CostoPromedio")
                    CostoS = Math.Round(costoPromedio, 5).ToString
                    CostoS = CostoS.Replace(".", "")
                    CostoS = CostoS.Replace(",", ".")
                    cantidadActualS = Math.Round(cantidadActual, 5).ToString
                    cantidadActualS = cantidadActualS.Replace(".", "")
                    cantidadActualS = cantidadActualS.Replace(",", ".")

                    sql = ""
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                          "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                          "       VALUES(" & codProduccion & ", " & lineaNumero & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
                          "       @FECHA, " & ProduccionS & ", " & CostoS & ", " & vbCrLf & _
                          "       " & codMoneda & ", @COTIZACION1, @COTIZACION2,        " & detalles.Rows(i)("CodProducto") & ", " & cantidadActualS & ") " & vbCrLf
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    ' Accumulates quantity times unit cost in the transfer's currency. For
                    ' example, 10 at 5 plus 20 at 2.5 gives 100.
                    Costototal += Cantidad * costoPromedio

                    If i < detalles.Rows.Count Then
                        ' Keeps line numbers consecutive for the rows of this call.
                        lineaNumero += 1
                    End If
                Next

                ' When the transfer's currency differs from the batch's, the total is rescaled by
                ' this transfer's COTIZACION1 over the batch's stored COTIZACION1. For example,
                ' 100 * 6 / 3 = 200.
                If codMoneda <> codMonedaProduccion Then

                    cotizacionmp = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)

                    ' cotizacion1 is a String converted implicitly, so "NULL" or a non-numeric
                    ' rate throws and the call rolls back.
                    Costototal = Costototal * cotizacion1 / cotizacionmp
                End If

                ' Turns the total into a cost per bird. For example, 200 over 50 birds adds 4.
                ' With no birds, the whole total is added to the batch.
                If cantidadActual > 0 Then
                    Costototal /= cantidadActual
                End If

                CostototalS = Math.Round(Costototal, 5).ToString
                CostototalS = CostototalS.Replace(".", "")
                CostototalS = CostototalS.Replace(",", ".")

                If CodLote <> "NULL" Then
                    sql = ""
                    ' The batch cost is increased by the computed amount, not replaced.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & CostototalS & " WHERE CODPRODUCCION = " & codProduccion
                    ' With a lot, the branch product cost changes only when the batch has birds.
                    ' Without a lot, the same holds.
                    If cantidadActual > 0 Then
                        sql &= "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostototalS & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & codSucursal & " AND CODSUCLOTE = @CODLOTE"
                    End If
                Else
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & CostototalS & _
                          " WHERE CODPRODUCCION = " & codProduccion & vbCrLf
                    If cantidadActual > 0 Then
                        sql &= "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostototalS & _
                              " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursal
                    End If
                End If
                ' A single command carries the UPDATE of the batch and, when there are birds, the
                ' UPDATE of the branch product cost. @CODLOTE is still bound from before the loop.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If
            myTrans.Commit()
            Return True
        Catch ex As Exception

            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("Produccion")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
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
    ''' Clears before adding, so a command that already holds these names does not declare them
    ''' twice.
    ''' </summary>
    Private Sub AgregarParametrosProduccion(ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal CodLote As String)
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@FECHA", ValorParametro(fecha))
        cmd.Parameters.AddWithValue("@COTIZACION1", ValorParametro(cotizacion1))
        cmd.Parameters.AddWithValue("@COTIZACION2", ValorParametro(cotizacion2))
        cmd.Parameters.AddWithValue("@CODLOTE", ValorParametro(CodLote))
    End Sub

    ''' <summary>
    ''' Maps the "NULL" marker string to a database null. Any other text is sent as a string
    ''' parameter, and SQL Server converts it where it is used.
    ''' </summary>
    Private Function ValorParametro(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Registers a weighbridge ticket and an audit entry. Returns the ticket code, or 0 when the
    ''' connection or transaction cannot be opened or the ticket is not saved.
    ''' </summary>
    Public Function InsertarBascula(ByVal NUMBASCULA As String, ByVal NUMTICKETBAL As String, ByVal FECHA As String, _
                                    ByVal EMPORINGEN As String, ByVal EMPDESTINO As String, ByVal NUMREMISION As String, _
                                    ByVal CHOFER As String, ByVal CICHOFER As String, ByVal CHAPA As String, _
                                    ByVal NUMPRODUCTO As String, ByVal PESONETO As String, ByVal PRECINTAN1 As String, _
                                    ByVal PRECINTAN2 As String, ByVal PRECINTAN3 As String, ByVal PRECINTAN4 As String, _
                                    ByVal PRECINTAN5 As String, ByVal PRECINTAN6 As String, ByVal PRECINTAN7 As String, _
                                    ByVal UsuCodigo As String, ByVal EmpCodigo As String) As Long
        Dim CodTicketBal As Long = 0
        ' error_ True means success. Any caught failure sets it False, and the function then
        ' returns 0 instead of the code.
        Dim error_ As Boolean
        error_ = True
        Try
            ser.Abrir(sqlc)
            myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarBascula")
            cmd.Connection = sqlc
            cmd.Transaction = myTrans
            Try
                sql = ""
                ' A ticket with the same number, date and scale reuses its existing CODTICKETBAL,
                ' and the new row is inserted under that code. Otherwise the code is the highest
                ' in the whole table plus 1, not counted per company. The lookup compares the
                ' untrimmed values, while the inserted row stores trimmed copies.
                sql = " DECLARE @CODTICKETBAL AS NUMERIC(9)  " & _
                      " SET @CODTICKETBAL = ISNULL((SELECT ISNULL(MAX(CODTICKETBAL),0) FROM TRANSFERENCIABALANCEADO " & _
                      " WHERE NUMTICKETBAL = @NUMTICKETBAL AND FECHA =  @FECHA AND NUMBASCULA =  @NUMBASCULA), 0)  " & _
                      " IF  @CODTICKETBAL = 0 " & _
                      vbTab & "BEGIN " & _
                      " SET @CODTICKETBAL = (SELECT ISNULL(MAX(CODTICKETBAL), 0) + 1 FROM TRANSFERENCIABALANCEADO) " & _
                      vbTab & "END " & _
                      " INSERT INTO TRANSFERENCIABALANCEADO (CODTICKETBAL, NUMBASCULA, NUMTICKETBAL, EMPRESAORIGEN, EMPRESADESTINO, " & _
                      "  NUMREMISION, CHOFER, CICHOFER, CHAPA, NUMPRODUCTO, PESONETO, PRECINTAN1, PRECINTAN2, PRECINTAN3, PRECINTAN4,   " & _
                      " PRECINTAN5, PRECINTAN6, PRECINTAN7,  FECHA, ESTADO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                      " VALUES (@CODTICKETBAL, @NUMBASCULATRIM, @NUMTICKETBALTRIM, @EMPORINGEN, @EMPDESTINO, " & _
                      "@NUMREMISION, @CHOFER, @CICHOFER, @CHAPA, " & _
                      "@NUMPRODUCTO, @PESONETO, " & _
                      "@PRECINTAN1, @PRECINTAN2, @PRECINTAN3, @PRECINTAN4, " & _
                      "@PRECINTAN5, @PRECINTAN6, @PRECINTAN7, " & _
                      " @FECHA, 0 , @UsuCodigo, @EmpCodigo, GETDATE()) " & _
                      "SELECT @CODTICKETBAL AS CODIGO "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' Everything is sent as parameters. PESONETO, FECHA and the user and company codes
                ' go as given, while the other text fields are trimmed.
                cmd.Parameters.AddWithValue("@NUMTICKETBAL", NUMTICKETBAL)
                cmd.Parameters.AddWithValue("@FECHA", FECHA)
                cmd.Parameters.AddWithValue("@NUMBASCULA", NUMBASCULA)
                cmd.Parameters.AddWithValue("@NUMBASCULATRIM", NUMBASCULA.Trim)
                cmd.Parameters.AddWithValue("@NUMTICKETBALTRIM", NUMTICKETBAL.Trim)
                cmd.Parameters.AddWithValue("@EMPORINGEN", EMPORINGEN.Trim)
                cmd.Parameters.AddWithValue("@EMPDESTINO", EMPDESTINO.Trim)
                cmd.Parameters.AddWithValue("@NUMREMISION", NUMREMISION.Trim)
                cmd.Parameters.AddWithValue("@CHOFER", CHOFER.Trim)
                cmd.Parameters.AddWithValue("@CICHOFER", CICHOFER.Trim)
                cmd.Parameters.AddWithValue("@CHAPA", CHAPA.Trim)
                cmd.Parameters.AddWithValue("@NUMPRODUCTO", NUMPRODUCTO.Trim)
                cmd.Parameters.AddWithValue("@PESONETO", PESONETO)
                cmd.Parameters.AddWithValue("@PRECINTAN1", PRECINTAN1.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN2", PRECINTAN2.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN3", PRECINTAN3.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN4", PRECINTAN4.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN5", PRECINTAN5.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN6", PRECINTAN6.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN7", PRECINTAN7.Trim)
                cmd.Parameters.AddWithValue("@UsuCodigo", UsuCodigo)
                cmd.Parameters.AddWithValue("@EmpCodigo", EmpCodigo)
                ' The batch ends with a SELECT of the code, which is read through this reader.
                dr = cmd.ExecuteReader
                If dr.HasRows = True Then
                    dr.Read()
                    CodTicketBal = CLng(dr("CODIGO"))
                    ' The reader is closed before the command is reused for auditing, because a
                    ' connection without multiple active result sets allows only one open reader.
                    dr.Close()
                End If
                cmd.Parameters.Clear()
                ' Receives the same command, which still carries the open transaction. CLng on the
                ' user or company code throws for non-numeric text, and the ticket insert is then
                ' rolled back.
                auditoria.InsertarTabla("VentasBalanza", NUMTICKETBAL, "Bascula: " & NUMBASCULA & " Tiket Salida:" & NUMTICKETBAL & " del: " & FECHA, 1, 0, 0, CLng(UsuCodigo), CLng(EmpCodigo), cmd)
                myTrans.Commit()

            Catch ex As Exception

                MsgBox(ex.ToString)
                ' A failure after the transaction has started rolls it back, and the method
                ' returns 0.
                error_ = False
                Try
                    myTrans.Rollback("insertarBascula")
                Catch ex2 As SqlException
                    If myTrans.Connection IsNot Nothing Then
                        error_ = False
                    End If
                End Try
            End Try

        Catch ex As Exception
            ' Reached when the connection or the transaction cannot be opened. No message is shown
            ' and 0 is returned.
            error_ = False
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Returns the ticket code only when no step failed.
        If error_ = True Then
            InsertarBascula = CodTicketBal
        Else
            InsertarBascula = 0
        End If

    End Function

End Class
End Namespace
