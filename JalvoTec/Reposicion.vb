' Records a stock replenishment between two branches in a single SQL transaction. Insertar opens
' the shared connection and starts a snapshot transaction. It then runs one batch that picks the
' next free document number and inserts the header, inserts one detail row per row of `detalles`,
' and writes an audit entry through the same command before committing. The command, connection
' and transaction are class fields shared by every call. On any exception the user sees the error,
' the work is rolled back and 0 is returned, and the connection is closed either way.
Imports System.Data.SqlClient
Partial Public Class Reposicion
    Dim funcion As Funcion.Funcion = New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim dtStockSuc As New DataTable
    Private ser As BD.ABD = New BD.ABD()

    ''' <summary>
    ''' These are fields, not locals, so Insertar leaves them bound to its last connection and
    ''' transaction. Handing `cmd` to the audit call makes that write part of the same transaction.
    ''' </summary>
    Private cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()
    Private sqlc As SqlClient.SqlConnection = New SqlClient.SqlConnection()
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    Dim ser2 As BD.ABD
    Dim sqlc2 As SqlClient.SqlConnection
    Private cmd2 As SqlClient.SqlCommand
    Dim myTrans2 As SqlClient.SqlTransaction
    Dim sql2 As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Insertar fills these per detail row with numbers rewritten from comma-decimal text to
    ''' dot-decimal text. As fields, they keep their values between calls.
    ''' </summary>
    Dim costo_promedio As String
    Dim cantidad As String
    Dim saldo As String
    Dim costo As String
    Dim poriva As String
    Dim ultimocosto As String
    Dim StockCadena As String
    Dim StockDias As String
    Dim VentaTotal As String
    Dim transferible As String
    Dim manejaVenc As String


    'DataTable temporales
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtExistencia As New DataTable("EXISTENCIA")
    Dim dtReposicion As New DataTable("REPOSICION")
    Dim dtVentas As New DataTable("VENTAS")
    Dim dtTransferencias As New DataTable("TRANSFERENCIAS")

    ''' <summary>
    ''' Returns the new CODREPOSICION, or 0 on failure. `detalles` must have the columns Cantidad,
    ''' CostoUltimo, CostoPromedio, VENTADIA and Codproducto. Rows for products that take the expiry
    ''' path also need vencimiento and LOTE.
    ''' </summary>
    Function Insertar(ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String, ByVal Observacion As String) As Long
        Dim numero As String
        Dim lote As String
        ser.Abrir(sqlc)
        Dim codigo As Int64
        ' Snapshot isolation only works if the database allows it; otherwise the statements fail
        ' and end in the Catch. The transaction name is the one passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "InsertarReposicion")
        Me.cmd.Connection = sqlc
        Me.cmd.Transaction = myTrans

        Dim codigo1 As String
        Dim fechavencimiento As String
        Dim dia As String
        Dim mes As String
        Dim year As String
        Dim lastDayofMonth As String
        ' These locals shadow the same-named fields, so this method never changes the fields'
        ' values.
        Dim StockDias As String
        Dim VentaTotal As String
        Dim fecha_aux As String
        fecha_aux = funcion.ExecuteScalar("select getdate()")
        Dim existe As Int64
        Dim posicion As Integer

        Try
            sql = ""
            ' The batch computes the header code as the highest CODREPOSICION plus 1. The number
            ' search starts at DETPC.ULTIMO+1 for this company, destination branch, IP and voucher
            ' type, or at 1 if there is no such row. It then steps up until no REPOSICION row with
            ' that number, type and destination exists. Example: ULTIMO is 7 and numbers 8 and 9
            ' are taken, so 10 is used and written back to ULTIMO. The final SELECT returns the
            ' code and the number.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODREPOSICION), 0) + 1 FROM REPOSICION) " & _
                  "SET @CONDICION = 10 " & _
                  "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & _
                                 "WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & SucursalDestino & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & TipoComprobante & "), 1) " & _
                  "WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODREPOSICION),0) FROM REPOSICION " & _
                  "       WHERE NUMREPOSICION = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & " AND SUCURSALDESTINO = " & SucursalDestino & " " & _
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
                  "INSERT INTO REPOSICION(CODREPOSICION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMREPOSICION, FECHAREPOSICION, SUCURSALDESTINO," & _
                  "COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, OBSERVACION) VALUES " & _
                  "(@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", @NUMEROCOMPROBANTE, @FECHAREPOSICION" & _
                  ", " & SucursalDestino & ", @COTIZACION1, @COTIZACION2,GETDATE(), " & TipoComprobante & ", " & CodMoneda & ", @OBSERVACION) " & _
                  "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = " & SucursalDestino & _
                  " AND CODCOMPROBANTE = " & TipoComprobante & " " & _
                  "SELECT @CODIGO AS CODREPOSICION, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.Parameters.Clear()
            ' A null argument becomes an empty string, so every parameter always has a value.
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@FECHAREPOSICION", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(Cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(Cotizacion2, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(Observacion, ""))
            cmd.CommandText = sql

            ' The batch returns one row; the loop keeps its code and document number.
            dr = cmd.ExecuteReader()
            While dr.Read
                codigo = dr("CODREPOSICION")
                numero = dr("NUMERO")
            End While
            ' The reader must be closed before `cmd` runs again on this connection, or the next
            ' execute fails.
            dr.Close()

            For posicion = 0 To detalles.Rows.Count - 1
                ' Parameters are cleared per row because the two insert shapes take different
                ' parameter sets.
                cmd.Parameters.Clear()
                ' Thousands dots are stripped first, then the decimal comma becomes a dot:
                ' "1.234,50" becomes "1234.50". Doing it in the other order would delete the
                ' decimal point.
                cantidad = detalles.Rows(posicion).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(posicion).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(posicion).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")


                StockDias = detalles.Rows(posicion).Item("Cantidad")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")

                VentaTotal = detalles.Rows(posicion).Item("VENTADIA")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")

                ' An empty daily sale is stored as "0" instead of an empty string.
                If VentaTotal = "" Then
                    VentaTotal = 0
                End If

                If lote = "" Then
                    lote = 0
                End If


                ' A result of 0 takes the insert without expiry date and lot; any other value
                ' takes the insert that also stores FECHAVCTO and LOTE.
                existe = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows(posicion).Item("Codproducto"), CodEmpresa & " AND PRODUCTOACTIVO = 1")
                If existe = 0 Then
                    fechavencimiento = ""
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                            "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                            "DECLARE @FECHA VARCHAR(10) " & _
                            "DECLARE @FECHA2 VARCHAR(10) " & _
                            "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                            "INSERT INTO REPOSICIONDETALLE(CODREPOSICION,CODPRODUCTO,CANTIDADREPOSICION,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO, CANTIDADVENTADIA, PROMCANTIDADVENTA) " & _
                            "VALUES (" & codigo & ", @CODPROD, @CANTREPOSICION, @COSTOPROMEDIO, @COSTOULTIMO, " & posicion & ", @VENTATOTAL, @VENTATOTAL) "
                Else
                    ' The expiry is moved to the last day of its month and written as
                    ' day/month/year. For example, a date in February of a non-leap year becomes
                    ' 28/02 plus that year. CDate parses with the current culture.
                    fechavencimiento = detalles.Rows(posicion).Item("vencimiento")

                    mes = CDate(fechavencimiento).Month

                    mes = mes.ToString.PadLeft(2, "0")

                    year = CDate(fechavencimiento).Year

                    ' The string month and year convert implicitly to integers here.
                    lastDayofMonth = Date.DaysInMonth(year, mes)

                    fechavencimiento = lastDayofMonth & "/" & mes & "/" & year
                    ' LINEANUMERO is the zero-based row index. The same @VENTATOTAL value fills
                    ' both CANTIDADVENTADIA and PROMCANTIDADVENTA.
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                            "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                            "DECLARE @FECHA VARCHAR(10) " & _
                            "DECLARE @FECHA2 VARCHAR(10) " & _
                            "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                            "INSERT INTO REPOSICIONDETALLE(CODREPOSICION, CODPRODUCTO, CANTIDADREPOSICION, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, CANTIDADVENTADIA, PROMCANTIDADVENTA, FECHAVCTO, LOTE) " & _
                            "VALUES (" & codigo & ", @CODPROD, @CANTREPOSICION, @COSTOPROMEDIO, @COSTOULTIMO, " & posicion & ", @VENTATOTAL, @VENTATOTAL, @FECHAVCTO, @LOTE) "
                    ' Concatenating with an empty string passes LOTE as text.
                    cmd.Parameters.AddWithValue("@LOTE", "" & detalles.Rows(posicion).Item("LOTE"))
                    cmd.Parameters.AddWithValue("@FECHAVCTO", If(fechavencimiento, ""))
                End If

                ' These parameters are common to both insert shapes and are added after the
                ' branch-specific ones.
                cmd.Parameters.AddWithValue("@CODPROD", detalles.Rows(posicion).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTREPOSICION", If(cantidad, ""))
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", If(costo_promedio, ""))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", If(costo, ""))
                cmd.Parameters.AddWithValue("@VENTATOTAL", If(VentaTotal, ""))

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' The audit runs before Commit and on the transaction-bound command. If it fails, the
            ' header and details are rolled back with it. `numero` is the document number chosen
            ' by the batch.
            auditoria.InsertarMovimiento("Reposicion", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)
            myTrans.Commit()

            Return codigo
        Catch ex As Exception
            ' The full exception text is shown to the user before rolling back.
            MsgBox(ex.ToString)
            Try
                ' The rollback targets the named transaction. A SqlException raised by the
                ' rollback itself is swallowed, and the caller gets 0 either way.
                myTrans.Rollback("InsertarReposicion")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ' This runs on success and failure alike, leaving `cmd` with no parameters and the
            ' shared connection closed.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function


End Class
