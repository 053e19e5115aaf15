' Stores and reads PRESUPUESTOVENTAS and BODAS records with their detail lines, plus product,
' price, stock and image data, on SQL Server through SqlClient. Each insert or edit opens sqlc
' through a BD helper, starts a named ReadCommitted transaction, and writes the header. It then
' sends one batched detail INSERT, built row by row from the caller's DataTable, records an audit
' movement with the same command and commits; on error it rolls back and returns 0 or False. Read
' methods clear one of the class's DataTables, refill it and return that same instance. Most
' methods share one SqlCommand, connection and SQL string, so calls on an instance must run one
' after another.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Management
''' <summary>
''' Instances keep a single command, connection, reader, adapter and SQL string as fields, and every
''' database method reassigns CommandText (and usually Connection) before running. An instance is
''' therefore not meant to be used from two threads or re-entered while a call is running. The
''' DataTable fields act as result buffers: each read method empties and refills its buffer and
''' hands back the same object, so a caller holding an earlier result sees it replaced by the next
''' call.
''' </summary>
Public Class Presupuesto
    ''' <summary>
    ''' Helper whose Descripcion_Tabla method is called to turn codes (sucursal, comprobante,
    ''' moneda, cliente) into the text that goes into audit records.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer; every write method calls its InsertarMovimiento as the last step before
    ''' committing, passing the command that still carries the open transaction.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Opens and closes sqlc for the presupuesto and boda methods through Abrir and Cerrar; the
    ''' connection must be open before BeginTransaction is called on it.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Shared connection reused by almost every method, including the digitalization ones that open
    ''' it through dig instead of ser.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Single command object reused by every database method; its Parameters collection is cleared
    ''' at the points where one statement's parameters must not leak into the next.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Transaction shared by Insertar, InsertarBoda, ModificarBoda and Modificar; Eliminar,
    ''' EliminarBoda and anular declare a local transaction of the same name instead.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Reader used for the single-row results of the insert batches and ProductoSucursal; it must
    ''' be closed before the same connection runs the next statement.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Adapter recreated on each read so it picks up the command's current text and connection
    ''' before Fill.
    ''' </summary>
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Buffer for DsRecorrerCodigo and DsRecorrerCodigoBoda; since Rows.Clear keeps columns, after
    ''' both have run the table carries both the CODPRESUPUESTO and CODBODA columns.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Buffer for the header lookups DsRecorrerDescripcion and DsRecorrerDescripcionBoda; like
    ''' dtCodigo, it keeps the columns added by whichever query filled it first.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Buffer for the detail lookups DsRecorrerDetalle and DsRecorrerDetalleBoda, sharing columns
    ''' in the same way.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Buffers for ProductoDatos, OrdenPrioridad and ProductoPrecio respectively, each cleared at
    ''' the start of its method.
    ''' </summary>
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrioridad As New DataTable("PRIORIDAD")
    Dim dtPrecio As New DataTable("PRECIO")

    Dim dtFormaCobro As New DataTable("FORMACOBRO")
    Dim dtCheque As New DataTable("CHEQUE")
    Dim dtTarjeta As New DataTable("TARJETA")
    Dim dtNotaCredito As New DataTable("NOTACREDITO")
    Dim dt As New DataTable
    Private costo_promedio As String
    ''' <summary>
    ''' Alternative opener for sqlc used by the digitalization and image-assignment methods.
    ''' </summary>
    Dim dig As New BD.BDDIG
    ''' <summary>
    ''' Result buffers for DsRecorrerImagen_Asignar and DsRecorrerImagen_Asignar_IMAGEN.
    ''' </summary>
    Dim dtImagenCodigo As New DataTable
    Dim dtImagen As New DataTable
    Dim cmd1 As SqlClient.SqlCommand
    Dim sqlc1 As SqlClient.SqlConnection
    ''' <summary>
    ''' Opener for sqlc2, the separate connection used by insertarImagenProducto and
    ''' eliminarImagenProducto.
    ''' </summary>
    Dim imagen As New BD.BDIMAGEN
    'Io de imagen
    Dim sqlc2 As New SqlConnection
    Dim cmd2 As SqlClient.SqlCommand
    Dim myTrans2 As SqlTransaction
    Dim sql2 As String
    Dim datos As Byte()

    ''' <summary>
    ''' Creates a PRESUPUESTOVENTAS header and its PRESUPUESTOVENTASDETALLE lines in one transaction
    ''' and returns the new CODPRESUPUESTO, or 0 on failure. The number shown to users
    ''' (NUMPRESUPUESTO) is taken from the DETPC counter row matching empresa, sucursal, comprobante
    ''' and the caller's IP, skipping any number already used. Detail rows must carry the columns
    ''' Cantidad, precioVentaBruto, precioVentaNeto, precioVentaLista, CostoPromedio, UltimoCosto,
    ''' PorIva, PorDesc, PorcenComi and CODPRODUCTO, with numeric values written in the
    ''' comma-decimal, dot-thousands style.
    ''' </summary>
    Public Function Insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                            ByVal codSucursal As Integer, ByVal numsucursal As String, ByVal codCliente As Long,
                            ByVal codComprobante As Integer, ByVal numPresupuesto As String, ByVal fechaPresupuesto As Date,
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                            ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                             ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer,
                            ByVal estado As Integer, ByVal tipoPresupuesto As String, ByVal detalles As DataTable,
                            ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String) As Long
        ' The connection has to be open here, before BeginTransaction, because SqlConnection only
        ' starts a transaction on an open connection.
        ser.Abrir(sqlc)
        ' The name given here is the one passed to Rollback in the Catch block, so both must
        ' match.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarPresupuestos")
        ' Both the connection and the transaction must be set on the shared command; SqlClient
        ' rejects a command on a connection with a pending transaction unless the command is
        ' enlisted in it.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim numero As String
            sql = ""
            ' One batch computes the new key, finds a free number, inserts the header, advances
            ' the DETPC counter and returns both values. @CODIGO is MAX(CODPRESUPUESTO)+1, or 1 on
            ' an empty table. Example of the loop: DETPC.ULTIMO is 41, so @NUMORDEN starts at 42;
            ' if a row with NUMPRESUPUESTO 42 exists for that comprobante and sucursal, @EXISTE is
            ' non-zero and 43 is tried; if 43 is free, @NUMEROCOMPROBANTE becomes 43 and the loop
            ' stops. With no matching DETPC row the subquery yields NULL, so its ISNULL does not
            ' apply and @NUMORDEN stays NULL.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " &
                         "SET @CODIGO = (SELECT ISNULL(MAX(CODPRESUPUESTO), 0) + 1 FROM PRESUPUESTOVENTAS) " &
                         "SET @CONDICION = 10 " &
                         "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codSucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codComprobante & ") " &
                         "WHILE @CONDICION = 10 " &
                         vbTab & "BEGIN " &
                            vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODPRESUPUESTO), 0) FROM PRESUPUESTOVENTAS " &
                            "       WHERE NUMPRESUPUESTO = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " AND CODSUCURSAL = " & codSucursal & " " &
                            vbTab & vbTab & "IF @EXISTE = 0 " &
                                vbTab & vbTab & vbTab & "BEGIN " &
                                    vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMORDEN " &
                                    vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " &
                               vbTab & vbTab & vbTab & "END " &
                            vbTab & vbTab & "ELSE " &
                                vbTab & vbTab & vbTab & "BEGIN " &
                                    vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN=@NUMORDEN + 1 " &
                                vbTab & vbTab & vbTab & "END " &
                        vbTab & vbTab & "END " &
            "INSERT INTO PRESUPUESTOVENTAS(CODPRESUPUESTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf &
                "CODCLIENTE, CODCOMPROBANTE, NUMPRESUPUESTO, FECHAPRESUPUESTO, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & vbCrLf &
                "COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbCrLf &
                "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO) " & vbCrLf &
                "VALUES (@CODIGO," & codMoneda & ", " & codUsuario & ", " & vbCrLf &
                "" & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & vbCrLf &
                "" & codComprobante & ", @NUMEROCOMPROBANTE, '" & fechaPresupuesto & "', " & vbCrLf &
                "@PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, " & vbCrLf &
                "@COTIZACION1, @COTIZACION2, @MODALIDAD, " & vbCrLf &
                "@TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, " & vbCrLf &
                "@TOTALDESCUENTO, " & estado & ", GETDATE(), @DIRENVIO) " & vbCrLf &
                "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf &
                "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf &
                "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' Text values go in as parameters, while numeric codes, the state and the date are
            ' concatenated into the SQL; fechaPresupuesto is turned into text by the VB
            ' Date-to-String conversion, so its format follows the current culture.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string, because AddWithValue with
            ' Nothing adds a parameter without a value and SQL Server reports it as not supplied.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(DirEnvio, ""))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@TIPOVENTA", If(tipoPresupuesto, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@TOTALIVA", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(total_descuento, ""))
            ' The batch ends with SELECT @CODIGO, @NUMEROCOMPROBANTE, so the reader returns one
            ' row whose CODIGO becomes the function's return value and whose NUMERO is used in the
            ' audit text.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                ' Assigning to the function name stores the result that the final Return Insertar
                ' hands back; the same value is also concatenated into each detail INSERT below.
                Insertar = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                ' The reader is closed before the detail batch because the same connection cannot
                ' run another command while this reader is open.
                dr.Close()
            End If
            ' Clears the header parameters so names such as @IP do not remain on the command
            ' alongside the per-line parameters added next.
            cmd.Parameters.Clear()
            Dim importe As String
            Dim cantidad As String
            Dim precioVentaBruto As String
            Dim precioVentaNeto As String
            Dim precioVentaLista As String
            Dim costo_promedio As String

            Dim precioUltimoCosto As String
            Dim porciva As String
            Dim pordesc As String
            Dim porcomi As String
            Dim i As Integer

            ' All detail lines go into one SQL text sent in a single ExecuteNonQuery; with an
            ' empty detalles table the batch holds only this DECLARE and inserts nothing.
            sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
            ' Each line gets parameter names suffixed with its index (@CANTIDAD0, @CANTIDAD1, ...)
            ' so all lines can share one command without name clashes.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                ' Converts a comma-decimal string into a dot-decimal one: "1.234,56" loses its
                ' thousands dots to give "1234,56", then the comma becomes a dot to give
                ' "1234.56". The order matters; swapping the two Replace calls would delete the
                ' decimal point as well.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioVentaBruto = detalles.Rows(i).Item("precioVentaBruto")
                precioVentaBruto = precioVentaBruto.Replace(".", "")
                precioVentaBruto = precioVentaBruto.Replace(",", ".")
                precioVentaNeto = detalles.Rows(i).Item("precioVentaNeto")
                precioVentaNeto = precioVentaNeto.Replace(".", "")
                precioVentaNeto = precioVentaNeto.Replace(",", ".")
                precioVentaLista = detalles.Rows(i).Item("precioVentaLista")
                precioVentaLista = precioVentaLista.Replace(".", "")
                precioVentaLista = precioVentaLista.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                precioUltimoCosto = detalles.Rows(i).Item("UltimoCosto")
                precioUltimoCosto = precioUltimoCosto.Replace(".", "")
                precioUltimoCosto = precioUltimoCosto.Replace(",", ".")
                porciva = detalles.Rows(i).Item("PorIva")
                porciva = porciva.Replace(".", "")
                porciva = porciva.Replace(",", ".")
                pordesc = detalles.Rows(i).Item("PorDesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                porcomi = detalles.Rows(i).Item("PorcenComi")
                porcomi = porcomi.Replace(".", "")
                porcomi = porcomi.Replace(",", ".")

                ' LINEANUMERO stores the zero-based loop index, which is the order
                ' DsRecorrerDetalle later sorts by; CODMONEDA for every line is the header's
                ' codMoneda, and CODPRESUPUESTO is the value just returned by the header batch.
                sql = sql & "SET @CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf &
                            "SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                            "INSERT INTO PRESUPUESTOVENTASDETALLE(CODPRODUCTO, CODPRESUPUESTO, CODMONEDA, CANTIDAD, " &
                            "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " &
                            "IVA, DESCUENTO, PORCENCOMI, LINEANUMERO) " &
                            "VALUES (@CODPRODUCTO, " & Insertar & ", " & "" & codMoneda & ", @CANTIDAD" & i & ", " &
                            "@PRECIOVENTABRUTO" & i & ", @PRECIOVENTANETO" & i & ", @PRECIOVENTALISTA" & i & ", " &
                            "@COSTOULTIMO" & i & ", @IVA" & i & ", @DESCUENTO" & i & ", " &
                            "@PORCENCOMI" & i & ", " & i & ")" & vbCrLf
                ' CODPRODUCTO is passed as the raw DataRow value, while the numeric fields are
                ' passed as the converted strings and left for SQL Server to convert to the column
                ' types.
                cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO" & i, precioVentaBruto)
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO" & i, precioVentaNeto)
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA" & i, precioVentaLista)
                cmd.Parameters.AddWithValue("@COSTOULTIMO" & i, precioUltimoCosto)
                cmd.Parameters.AddWithValue("@IVA" & i, porciva)
                cmd.Parameters.AddWithValue("@DESCUENTO" & i, pordesc)
                cmd.Parameters.AddWithValue("@PORCENCOMI" & i, porcomi)
            Next
            ' Runs every detail INSERT at once inside the same transaction, so a failing line
            ' rolls back the header as well.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit call runs on the same command, which still carries myTrans, and comes
            ' before Commit, so an exception here also rolls back the presupuesto. Insert calls
            ' pass the flags 1, 0, 0, edits pass 0, 1, 0, and deletions and annulment pass 0, 0,
            ' 1.
            auditoria.InsertarMovimiento("Presupuestos",
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE",
            "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numero,
            funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaPresupuesto, Now.ToShortDateString(), "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)",
             "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), importe,
             detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Commit happens only after the header, detail and audit steps all succeed.
            myTrans.Commit()

        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback is attempted.
            MsgBox(ex.ToString)
            Try
                ' The rollback uses the transaction name from BeginTransaction; if Rollback itself
                ' throws a SqlException, the function still returns 0.
                myTrans.Rollback("insertarPresupuestos")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Finally runs on the success path and after each Return in the Catch block, so the
            ' connection is closed in both cases.
            ser.Cerrar(sqlc)
        End Try
        ' Reached only after a successful commit; returns the CODPRESUPUESTO read from the header
        ' batch.
        Return Insertar
    End Function
    ''' <summary>
    ''' Creates a BODAS header and its BODASDETALLE lines in one transaction and returns the new
    ''' CODBODA, or 0 on failure. The numbering and transaction flow match Insertar, with NUMBODA
    ''' taken from the DETPC counter. Each detail row must also supply CODMONEDAPRODUCTO, ENVIADO
    ''' and CODCLIENTE, so every line can have its own currency and client. totalImporte is only
    ''' used as the amount text in the audit record.
    ''' </summary>
    Public Function InsertarBoda(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                ByVal codSucursal As Integer, ByVal numsucursal As String, ByVal codComprobante As Integer, ByVal numBoda As String, ByVal fechaProceso As Date, ByVal fechaBoda As Date,
                                ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                                 ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codClienteNovia As Long, ByVal codClienteNovio As Long, ByVal dirNovia As String, ByVal dirNovio As String,
                                ByVal estado As Integer, ByVal tipoBoda As String, ByVal detalles As DataTable,
                                ByVal modalidad As String, ByVal codigo_ip As String, ByVal totalImporte As String) As Long
        Dim confirmar_envio As String = ""
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarBodas")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim importe As String = totalImporte
        ' confirmar_envio is a String, so assigning 0 stores "0"; the loop below overwrites it for
        ' every detail line.
        If confirmar_envio = "" Then
            confirmar_envio = 0
        End If
        Try
            Dim numero As String
            sql = ""
            ' Same batch as in Insertar applied to BODAS: @CODIGO is MAX(CODBODA)+1, the loop
            ' moves @NUMORDEN upward until no BODAS row with that NUMBODA exists for the
            ' comprobante and sucursal, and DETPC.ULTIMO is then set to the number used.
            ' fechaProceso and fechaBoda are concatenated as culture-formatted text, so the server
            ' must be able to parse that format.
            sql = "DECLARE @EXISTE INTEGER, " & vbCrLf &
                  "@CONDICION INTEGER, " & vbCrLf &
                  "@NUMEROCOMPROBANTE INTEGER, " & vbCrLf &
                  "@NUMORDEN INTEGER, " & vbCrLf &
                  "@CODIGO AS NUMERIC(18) " & vbCrLf &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODBODA), 0) + 1 FROM BODAS) " & vbCrLf &
                  "SET @CONDICION = 10 " & vbCrLf &
                  "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
                                    "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                                    "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                                    "AND D.IP = @IP " & vbCrLf &
                                    "AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf &
                  "WHILE @CONDICION = 10 " & vbCrLf &
                  "	BEGIN " & vbCrLf &
                  "		SELECT @EXISTE=ISNULL(MAX(CODBODA), 0) FROM BODAS " & vbCrLf &
                          "       WHERE NUMBODA = @NUMORDEN " &
                          "AND CODCOMPROBANTE = " & codComprobante & " " &
                          "AND CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                  "		IF @EXISTE = 0 " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf &
                  "				SET @CONDICION=20 " & vbCrLf &
                  "			END " & vbCrLf &
                  "		ELSE " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf &
                  "			END " & vbCrLf &
                  "		END " & vbCrLf &
                  " INSERT INTO BODAS(CODBODA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf &
                  "                   CODCLIENTENOVIA, CODCLIENTENOVIO, CODCOMPROBANTE, NUMBODA,  " & vbCrLf &
                  "                   FECHAPROCESO, FECHABODA, " & vbCrLf &
                  "                   PORCENTAJEDESCUENTO, TIPOBODA, COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbCrLf &
                  "                   TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, " & vbCrLf &
                  "                   FECGRA, DIRECCIONNOVIA, DIRECCIONNOVIO) " & vbCrLf &
                  " VALUES (@CODIGO," & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & vbCrLf &
                  "         " & codClienteNovia & ", " & codClienteNovio & ", " & codComprobante & ", @NUMEROCOMPROBANTE, " & vbCrLf &
                  "         '" & fechaProceso & "', '" & fechaBoda & "', " & vbCrLf &
                  "         @PORCENDESCUENTO, @TIPOBODA, @COTIZACION1, @COTIZACION2, @MODALIDAD, " & vbCrLf &
                  "         @TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALDESCUENTO, " & estado & ", " & vbCrLf &
                  "         GETDATE(), @DIRNOVIA, @DIRNOVIO) " & vbCrLf &
                  " UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf &
                  " WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                  " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf &
                  " SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing arguments become empty strings so every parameter in the batch has a value.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@DIRNOVIA", If(dirNovia, ""))
            cmd.Parameters.AddWithValue("@DIRNOVIO", If(dirNovio, ""))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@TIPOBODA", If(tipoBoda, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@TOTALIVA", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(total_descuento, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                ' Stores CODBODA as the return value; it is also concatenated into each detail
                ' INSERT, so a header batch with no result row leaves it at 0.
                InsertarBoda = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            Dim precioVentaBruto As String
            Dim precioVentaNeto As String
            Dim precioVentaLista As String
            Dim precioUltimoCosto As String
            Dim costo_promedio As String
            Dim cantidad As String, porciva As String, pordesc As String, porcomi As String
            ' Builds one batch holding an INSERT per detail line, with parameters suffixed by the
            ' line index; an empty table leaves only the DECLARE.
            sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioVentaBruto = detalles.Rows(i).Item("precioVentaBruto")
                precioVentaBruto = precioVentaBruto.Replace(".", "")
                precioVentaBruto = precioVentaBruto.Replace(",", ".")
                precioVentaNeto = detalles.Rows(i).Item("precioVentaNeto")
                precioVentaNeto = precioVentaNeto.Replace(".", "")
                precioVentaNeto = precioVentaNeto.Replace(",", ".")
                precioVentaLista = detalles.Rows(i).Item("precioVentaLista")
                precioVentaLista = precioVentaLista.Replace(".", "")
                precioVentaLista = precioVentaLista.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                precioUltimoCosto = detalles.Rows(i).Item("UltimoCosto")
                precioUltimoCosto = precioUltimoCosto.Replace(".", "")
                precioUltimoCosto = precioUltimoCosto.Replace(",", ".")
                porciva = detalles.Rows(i).Item("PorIva")
                porciva = porciva.Replace(".", "")
                porciva = porciva.Replace(",", ".")
                pordesc = detalles.Rows(i).Item("PorDesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                porcomi = detalles.Rows(i).Item("PorcenComi")
                porcomi = porcomi.Replace(".", "")
                porcomi = porcomi.Replace(",", ".")
                ' ENVIADO is read as text and only the exact string "False" maps to 0; any other
                ' text, including "True", maps to 1. Example: a Boolean column holding False
                ' converts to "False" and is stored as 0.
                confirmar_envio = detalles.Rows(i).Item("ENVIADO")
                If confirmar_envio = "False" Then
                    confirmar_envio = 0
                Else
                    confirmar_envio = 1
                End If
                ' Unlike the presupuesto detail, currency and client come from each line
                ' (@CODMONEDA and @CODCLIENTE per index), and ENVIADO is concatenated as 0 or 1;
                ' LINEANUMERO is the zero-based index that DsRecorrerDetalleBoda sorts by.
                sql = sql & " SET @CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf &
                            " SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                            " INSERT INTO BODASDETALLE(CODBODA, CODPRODUCTO, CODMONEDA, CANTIDAD, " & vbCrLf &
                            "                          PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " & vbCrLf &
                            "                          IVA, DESCUENTO, PORCENCOMI, LINEANUMERO, " & vbCrLf &
                            "                          ENVIADO, CODCLIENTE) " & vbCrLf &
                            " VALUES (" & InsertarBoda & ", @CODPRODUCTO, @CODMONEDA" & i & ", @CANTIDAD" & i & ", " & vbCrLf &
                            "         @PRECIOVENTABRUTO" & i & ", @PRECIOVENTANETO" & i & ", @PRECIOVENTALISTA" & i & ", @COSTOULTIMO" & i & ", " & vbCrLf &
                            "         @IVA" & i & ", @DESCUENTO" & i & ", @PORCENCOMI" & i & ", " & i & ", " & vbCrLf &
                            "         " & confirmar_envio & ", @CODCLIENTE" & i & ") "
                cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i).Item("CODPRODUCTO"))
                ' The line currency is read from the CODMONEDAPRODUCTO column of the row, not from
                ' the codMoneda argument.
                cmd.Parameters.AddWithValue("@CODMONEDA" & i, detalles.Rows(i).Item("CODMONEDAPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO" & i, precioVentaBruto)
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO" & i, precioVentaNeto)
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA" & i, precioVentaLista)
                cmd.Parameters.AddWithValue("@COSTOULTIMO" & i, precioUltimoCosto)
                cmd.Parameters.AddWithValue("@IVA" & i, porciva)
                cmd.Parameters.AddWithValue("@DESCUENTO" & i, pordesc)
                cmd.Parameters.AddWithValue("@PORCENCOMI" & i, porcomi)
                cmd.Parameters.AddWithValue("@CODCLIENTE" & i, detalles.Rows(i).Item("CODCLIENTE"))
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The names are looked up before the audit call so its description reads "BODA:
            ' <novia> - <novio>"; these lookups run inside the open transaction and before Commit.
            Dim desc_cliente_Novia As String = funcion.Descripcion_Tabla("RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codClienteNovia, codEmpresa)
            Dim desc_cliente_Novio As String = funcion.Descripcion_Tabla("RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codClienteNovio, codEmpresa)
            Dim desc_comp As String = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa)
            Dim desc_suc As String = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
            Dim desc_mon As String = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)
            ' The audit date is fechaBoda, the amount is totalImporte, and the flags 1, 0, 0 are
            ' the same ones Insertar uses for a new record.
            auditoria.InsertarMovimiento("Bodas", desc_suc, desc_comp, numero, desc_mon, cotizacion1, cotizacion2, fechaBoda, Now.ToShortDateString(), "BODA: " & desc_cliente_Novia & " - " & desc_cliente_Novio, importe, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Commits header, lines and audit together; any exception before this point leaves the
            ' database as it was before the call.
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' The rollback name matches the one given to BeginTransaction in this method.
                myTrans.Rollback("InsertarBodas")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return InsertarBoda
    End Function
    ''' <summary>
    ''' Rewrites an existing BODAS record in one transaction: it deletes all its detail lines,
    ''' updates every header field from the arguments and re-inserts the lines from detalles.
    ''' NUMBODA is written from the numBoda argument, so this path neither renumbers the record nor
    ''' touches DETPC. Returns True on commit and False after a rollback.
    ''' </summary>
    Public Function ModificarBoda(ByVal codBoda As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long _
                            , ByVal codSucursal As Integer, ByVal numsucursal As String, ByVal codComprobante As Integer, ByVal numBoda As String, ByVal fechaProceso As Date, ByVal fechaBoda As Date _
                            , ByVal cotizacion1 As String, ByVal cotizacion2 As String _
                            , ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String _
                             , ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codClienteNovia As Long, ByVal codClienteNovio As Long, ByVal dirNovia As String, ByVal dirNovio As String _
                            , ByVal estado As Integer, ByVal tipoBoda As String, ByVal detalles As DataTable _
                             , ByVal modalidad As String, ByVal codigo_ip As String, ByVal totalImporte As String) As Boolean

        Dim confirmar_envio As String = ""
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarBodas")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim importe As String = totalImporte
        If confirmar_envio = "" Then
            confirmar_envio = 0
        End If
        ' Keeps the incoming number for the audit description at the end of the method.
        Dim numBoda_ As String = numBoda

        Try
            sql = ""
            ' Old lines are removed first; since the whole method runs in one transaction, a
            ' failure later restores them.
            sql = " DELETE FROM BODASDETALLE " & vbCrLf &
                  " WHERE CODBODA = " & codBoda & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Every header column is replaced, FECGRA is reset to the server time, and TIPOPRECIO
            ' is cleared to NULL on each edit.
            sql = " UPDATE BODAS " & vbCrLf &
                  " SET CODMONEDA = " & codMoneda _
                        & ", CODCOMPROBANTE = " & codComprobante & ", " & vbCrLf &
                  " CODCLIENTENOVIA = " & codClienteNovia _
                        & ", CODCLIENTENOVIO = " & codClienteNovio & "," & vbCrLf &
                  " CODSUCURSAL = " & codSucursal _
                        & ", CODUSUARIO = " & codUsuario _
                        & ", CODEMPRESA = " & codEmpresa & ", " & vbCrLf &
                  " NUMBODA = @NUMBODA, FECHAPROCESO = '" _
                        & fechaProceso & "', FECHABODA = '" & fechaBoda & "', " & vbCrLf &
                  " PORCENTAJEDESCUENTO = @PORCENDESCUENTO, " & vbCrLf &
                  " TOTALEXENTA = @TOTALEXENTA, TOTALGRAVADA = @TOTALGRAVADA" _
                      & ", " & vbCrLf &
                  " TOTALIVA = @TOTALIVA, TOTALDESCUENTO = @TOTALDESCUENTO" _
                      & ", " & vbCrLf &
                  " COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, " & vbCrLf &
                  " MODALIDADPAGO = @MODALIDAD, TIPOBODA = @TIPOBODA, TIPOPRECIO = NULL, " & vbCrLf &
                  " ESTADO = " & estado & ", FECGRA = GETDATE(), " & vbCrLf &
                  " DIRECCIONNOVIA = @DIRNOVIA, DIRECCIONNOVIO = @DIRNOVIO " & vbCrLf &
                  " WHERE CODBODA = " & codBoda & " "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' numBoda goes in as a parameter here, unlike in InsertarBoda, where the number is
            ' computed on the server.
            cmd.Parameters.AddWithValue("@NUMBODA", If(numBoda, ""))
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@DIRNOVIA", If(dirNovia, ""))
            cmd.Parameters.AddWithValue("@DIRNOVIO", If(dirNovio, ""))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@TIPOBODA", If(tipoBoda, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@TOTALIVA", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(total_descuento, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Same per-line batch as InsertarBoda, except that CODBODA is the existing codBoda, so
            ' the re-inserted lines keep the record's key.
            sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf

            Dim precioVentaBruto As String
            Dim precioVentaNeto As String
            Dim precioVentaLista As String
            Dim precioUltimoCosto As String
            Dim costo_promedio As String
            Dim cantidad As String, porciva As String, pordesc As String, porcomi As String
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioVentaBruto = detalles.Rows(i).Item("precioVentaBruto")
                precioVentaBruto = precioVentaBruto.Replace(".", "")
                precioVentaBruto = precioVentaBruto.Replace(",", ".")
                precioVentaNeto = detalles.Rows(i).Item("precioVentaNeto")
                precioVentaNeto = precioVentaNeto.Replace(".", "")
                precioVentaNeto = precioVentaNeto.Replace(",", ".")
                precioVentaLista = detalles.Rows(i).Item("precioVentaLista")
                precioVentaLista = precioVentaLista.Replace(".", "")
                precioVentaLista = precioVentaLista.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                precioUltimoCosto = detalles.Rows(i).Item("UltimoCosto")
                precioUltimoCosto = precioUltimoCosto.Replace(".", "")
                precioUltimoCosto = precioUltimoCosto.Replace(",", ".")
                porciva = detalles.Rows(i).Item("PorIva")
                porciva = porciva.Replace(".", "")
                porciva = porciva.Replace(",", ".")
                pordesc = detalles.Rows(i).Item("PorDesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                porcomi = detalles.Rows(i).Item("PorcenComi")
                porcomi = porcomi.Replace(".", "")
                porcomi = porcomi.Replace(",", ".")
                ' Same "False" to 0, anything else to 1 rule as in InsertarBoda.
                confirmar_envio = detalles.Rows(i).Item("ENVIADO")
                If confirmar_envio = "False" Then
                    confirmar_envio = 0
                Else
                    confirmar_envio = 1
                End If
                ' LINEANUMERO restarts at 0 on every edit because the old lines were deleted
                ' above.
                sql = sql & " SET @CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf &
                            " SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                            " INSERT INTO BODASDETALLE(CODBODA, CODPRODUCTO, CODMONEDA, CANTIDAD, " & vbCrLf &
                            "                          PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " & vbCrLf &
                            "                          IVA, DESCUENTO, PORCENCOMI, LINEANUMERO, " & vbCrLf &
                            "                          ENVIADO, CODCLIENTE) " & vbCrLf &
                            " VALUES (" & codBoda & ", @CODPRODUCTO, @CODMONEDA" & i & ", @CANTIDAD" & i & ", " & vbCrLf &
                            "         @PRECIOVENTABRUTO" & i & ", @PRECIOVENTANETO" & i & ", @PRECIOVENTALISTA" & i & ", @COSTOULTIMO" & i & ", " & vbCrLf &
                            "         @IVA" & i & ", @DESCUENTO" & i & ", @PORCENCOMI" & i & ", " & i & ", " & vbCrLf &
                            "         " & confirmar_envio & ", @CODCLIENTE" & i & ") "
                cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODMONEDA" & i, detalles.Rows(i).Item("CODMONEDAPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO" & i, precioVentaBruto)
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO" & i, precioVentaNeto)
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA" & i, precioVentaLista)
                cmd.Parameters.AddWithValue("@COSTOULTIMO" & i, precioUltimoCosto)
                cmd.Parameters.AddWithValue("@IVA" & i, porciva)
                cmd.Parameters.AddWithValue("@DESCUENTO" & i, pordesc)
                cmd.Parameters.AddWithValue("@PORCENCOMI" & i, porcomi)
                cmd.Parameters.AddWithValue("@CODCLIENTE" & i, detalles.Rows(i).Item("CODCLIENTE"))
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Dim desc_cliente_Novia As String = funcion.Descripcion_Tabla("RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codClienteNovia, codEmpresa)
            Dim desc_cliente_Novio As String = funcion.Descripcion_Tabla("RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codClienteNovio, codEmpresa)
            ' Edits are audited with the flags 0, 1, 0 and the original number passed in numBoda.
            auditoria.InsertarMovimiento("Bodas",
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numBoda_,
            funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
            cotizacion1, cotizacion2, fechaBoda, Now.ToShortDateString(), "BODA: " & desc_cliente_Novia & " - " & desc_cliente_Novio, importe, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)
            ' Commit only after delete, update, re-insert and audit have all succeeded.
            myTrans.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarBodas")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Any failure returns False after the rollback attempt.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Deletes a presupuesto and all its detail lines in one transaction and records the deletion
    ''' in the audit log. The other arguments only feed the audit text: detalles supplies the line
    ''' count and fecha and importes are passed through as given. Returns True on commit and False
    ''' on any exception, without showing a message.
    ''' </summary>
    Public Function Eliminar(ByVal cod_Presupuesto As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal codempresa As Long, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal numero As String, ByVal codcomprobante As Long, ByVal codusuario As Long, ByVal fecha As String, ByVal importes As String, ByVal codcliente As Long) As Boolean
        ser.Abrir(sqlc)
        ' A local transaction is used here, hiding the class field of the same name for the rest
        ' of the method.
        Dim myTrans As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPresupuestos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = ""
            ' Detail rows are removed before the header so no PRESUPUESTOVENTASDETALLE row is left
            ' with a CODPRESUPUESTO whose header is gone.
            sql = "DELETE FROM PRESUPUESTOVENTASDETALLE WHERE CODPRESUPUESTO = " & cod_Presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "DELETE FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & cod_Presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Deletion is audited with the flags 0, 0, 1 and the client name formatted as
            ' "APELLIDO NOMBRE".
            auditoria.InsertarMovimiento("Presupuestos", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa), importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
            ' Returning inside Try still runs Finally, so the connection is closed after the
            ' commit.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback uses the name this method gave to BeginTransaction; a SqlException
                ' from it still ends in False.
                myTrans.Rollback("EliminarPresupuestos")
            Catch ex2 As SqlException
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
    ''' Deletes a BODAS record and its BODASDETALLE lines in one transaction, then audits the
    ''' deletion with the names of both CODCLIENTENOVIA and CODCLIENTENOVIO clients. Returns True on
    ''' commit and False after any exception, without showing a message.
    ''' </summary>
    Public Function EliminarBoda(ByVal codBoda As Long _
                        , ByVal codigo_sucursal As Long _
                        , ByVal detalles As DataTable _
                        , ByVal codEmpresa As Long _
                        , ByVal codMoneda As Long _
                        , ByVal cotizacion1 As String _
                        , ByVal cotizacion2 As String _
                        , ByVal numero As String _
                        , ByVal codComprobante As Long _
                        , ByVal codUsuario As Long _
                        , ByVal fecha As String _
                        , ByVal importes As String _
                        , ByVal codClienteNovia As Long _
                        , ByVal codClienteNovio As Long) As Boolean
        ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarBodas")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = ""
            ' Lines first, then the header, both inside the same transaction.
            sql = "DELETE FROM BODASDETALLE WHERE CODBODA = " & codBoda & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "DELETE FROM BODAS WHERE CODBODA = " & codBoda & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Names are read before the audit so the description has the same "BODA: <novia> -
            ' <novio>" form as the insert and edit paths.
            Dim desc_cliente_Novia As String = funcion.Descripcion_Tabla("RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codClienteNovia, codEmpresa)
            Dim desc_cliente_Novio As String = funcion.Descripcion_Tabla("RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codClienteNovio, codEmpresa)
            ' The deletion audit uses the flags 0, 0, 1, the same ones used by Eliminar and
            ' anular.
            auditoria.InsertarMovimiento("Bodas",
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codEmpresa),
            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ",
            numero,
            funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
            cotizacion1, cotizacion2, fecha, Now.ToShortDateString(), "BODA: " & desc_cliente_Novia & " - " & desc_cliente_Novio,
            importes, detalles.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarBodas")
            Catch ex2 As SqlException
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
    ''' Returns the CODPRESUPUESTO of every presupuesto of the empresa in dtCodigo. Errors are
    ''' ignored, so a failed query returns the table with no rows.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ' Clearing the rows before Fill stops codes from an earlier call from being appended to
        ' the new result.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPRESUPUESTO AS CODPRESUPUESTO FROM PRESUPUESTOVENTAS " & "WHERE CODEMPRESA = " & codigo_empresa & " "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Fill adds any missing columns and appends rows; the empty Catch means an exception
            ' leaves whatever rows were loaded before it.
            da.Fill(dtCodigo)


        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Returns the shared field itself, so a later call to this method or to
        ' DsRecorrerCodigoBoda replaces the rows a caller may still hold.
        Return dtCodigo
    End Function
    'Boda
    Public Function DsRecorrerCodigoBoda(ByVal codigo_empresa As Long) As DataTable
        ' Same as DsRecorrerCodigo for BODAS, using the same dtCodigo buffer; errors are ignored
        ' and leave the table with no rows.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT " & vbCrLf &
                     " CODBODA AS CODBODA " & vbCrLf &
                     " FROM BODAS " & vbCrLf &
                     " WHERE CODEMPRESA = " & codigo_empresa & " "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns the header of one presupuesto, with the codes joined to their numbers and
    ''' descriptions, in dtDescripcion. All joins are INNER, so a presupuesto whose client,
    ''' currency, vendedor, sucursal, comprobante or user row is missing comes back with no rows.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Style 103 in CONVERT gives the date as dd/mm/yyyy text; the client name is "APELLIDO,
        ' NOMBRE", and a NULL DIRENVIO becomes an empty string.
        sql = "SELECT PR.CODPRESUPUESTO, PR.CODCLIENTE, PR.CODMONEDA, PR.CODCOMPROBANTE, PR.CODSUCURSAL, " &
              "CONVERT(VARCHAR(10), PR.FECHAPRESUPUESTO, 103) AS FECHAPRESUPUESTO, PR.TOTALEXENTA, PR.TOTALGRAVADA, " &
              "PR.TOTALIVA, PR.TOTALDESCUENTO, PR.COTIZACION1, PR.COTIZACION2, PR.NUMPRESUPUESTO, PR.FECGRA, " &
              "PR.TIPOVENTA, PR.MODALIDADPAGO, PR.CODVENDEDOR, " &
              "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " &
              "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " &
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
              "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " &
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
              "RTRIM(M.DESMONEDA) AS DESMONEDA, " &
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
              "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " &
              "PR.PORCENTAJEDESCUENTO, PR.ESTADO, ISNULL(RTRIM(PR.DIRENVIO), '') AS DIRENVIO " &
              "FROM PRESUPUESTOVENTAS PR " &
              "INNER JOIN CLIENTES C ON PR.CODCLIENTE = C.CODCLIENTE " &
              "INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " &
              "INNER JOIN VENDEDOR VD ON PR.CODVENDEDOR = VD.CODVENDEDOR " &
              "INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " &
              "INNER JOIN TIPOCOMPROBANTE TC ON PR.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
              "INNER JOIN USUARIO US ON PR.CODUSUARIO = US.CODUSUARIO " &
              "WHERE PR.CODPRESUPUESTO = " & codigo_de_busqueda & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' On error the exception is shown and the cleared table is returned.
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    'Boda
    Public Function DsRecorrerDescripcionBoda(ByVal codigo_de_busqueda As Long) As DataTable
        ' Returns the header of one BODAS record in dtDescripcion; the two client roles come from
        ' two joins on CLIENTES (C1 for CODCLIENTENOVIA, C2 for CODCLIENTENOVIO). Every join is
        ' INNER, so both client rows must exist for any row to come back.
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Both dates are returned as dd/mm/yyyy text through style 103, and NULL addresses become
        ' empty strings; the phone and mobile columns come from each client's CLIENTES row.
        sql = " SELECT " & vbCrLf &
              " B.CODBODA AS CODBODA, B.NUMBODA AS NUMBODA, " & vbCrLf &
              " CONVERT(VARCHAR(10), B.FECHABODA, 103) AS FECHABODA, " & vbCrLf &
              " CONVERT(VARCHAR(10), B.FECHAPROCESO, 103) AS FECHAPROCESO, " & vbCrLf &
              " B.TOTALEXENTA, B.TOTALGRAVADA, B.TOTALIVA, B.TOTALDESCUENTO, " & vbCrLf &
              " B.COTIZACION1, B.COTIZACION2, " & vbCrLf &
              " B.FECGRA, B.TIPOBODA, B.MODALIDADPAGO, " & vbCrLf &
              " B.CODCLIENTENOVIA AS CODCLIENTENOVIA, RTRIM(C1.NUMCLIENTE) AS NUMCLIENTENOVIA, " & vbCrLf &
              " (RTRIM(C1.APELLIDO)+', ' + RTRIM(C1.NOMBRE)) AS NOMBRECLINOVIA, " & vbCrLf &
              " ISNULL(RTRIM(B.DIRECCIONNOVIA), '') AS DIRECCIONNOVIA, " & vbCrLf &
              " RTRIM(C1.TELEFONO) AS TELEFONONOVIA, RTRIM(C1.CELULAR) AS CELULARNOVIA, " & vbCrLf &
              " B.CODCLIENTENOVIO AS CODCLIENTENOVIO, RTRIM(C2.NUMCLIENTE) AS NUMCLIENTENOVIO, " & vbCrLf &
              " (RTRIM(C2.APELLIDO)+', ' + RTRIM(C2.NOMBRE)) AS NOMBRECLINOVIO, " & vbCrLf &
              " ISNULL(RTRIM(B.DIRECCIONNOVIO), '') AS DIRECCIONNOVIO, " & vbCrLf &
              " RTRIM(C2.TELEFONO) AS TELEFONONOVIO, RTRIM(C2.CELULAR) AS CELULARNOVIO, " & vbCrLf &
              " B.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf &
              " B.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf &
              " B.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & vbCrLf &
              " B.PORCENTAJEDESCUENTO, B.ESTADO " & vbCrLf &
              " FROM BODAS B " & vbCrLf &
              " INNER JOIN CLIENTES C1 ON B.CODCLIENTENOVIA = C1.CODCLIENTE " & vbCrLf &
              " INNER JOIN CLIENTES C2 ON B.CODCLIENTENOVIO = C2.CODCLIENTE " & vbCrLf &
              " INNER JOIN MONEDA M ON B.CODMONEDA = M.CODMONEDA " & vbCrLf &
              " INNER JOIN SUCURSAL S ON B.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
              " INNER JOIN TIPOCOMPROBANTE TC ON B.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
              " INNER JOIN USUARIO U ON B.CODUSUARIO = U.CODUSUARIO " & vbCrLf &
              " WHERE B.CODBODA = " & codigo_de_busqueda & " "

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
    ''' <summary>
    ''' Returns the detail lines of one presupuesto in LINEANUMERO order, which is the order they
    ''' were written by Insertar and Modificar. COSTOPROMEDIO is always returned as the constant 0,
    ''' and CLIENTEEXENTO comes from the header's client, so every line of one presupuesto has the
    ''' same value.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_Presupuesto As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        ' INNER joins to PRODUCTOS and IVA drop any line whose product or IVA row is missing;
        ' COHEFICIENTE comes from the product's IVA row.
        sql = " SELECT " & vbCrLf &
        " PR.CODPRESUPUESTO, PR.CODPRODUCTO, PR.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, " & vbCrLf &
        " PR.PRECIOVENTABRUTO, PR.PRECIOVENTANETO, PR.PRECIOVENTALISTA, PR.COSTOULTIMO, PR.IVA, PR.DESCUENTO, PR.PORCENCOMI, " & vbCrLf &
        " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
        " P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, CL.CLIENTEEXENTO " & vbCrLf &
        " FROM PRESUPUESTOVENTASDETALLE PR " & vbCrLf &
        " INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
        " INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & vbCrLf &
        " INNER JOIN PRESUPUESTOVENTAS PV ON PR.CODPRESUPUESTO = PV.CODPRESUPUESTO " & vbCrLf &
        " INNER JOIN CLIENTES CL ON PV.CODCLIENTE = CL.CODCLIENTE " & vbCrLf &
        " WHERE PR.CODPRESUPUESTO = " & codigo_Presupuesto & " " & vbCrLf &
        " ORDER BY PR.LINEANUMERO "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    'Boda
    Public Function DsRecorrerDetalleBoda(ByVal codigo_Boda As Long) As DataTable
        ' Returns the detail lines of one BODAS record in LINEANUMERO order in dtDetalle. The
        ' per-line client is joined with LEFT OUTER JOIN, so a line without a client still comes
        ' back, with CODCLIENTE 0 and empty NUMCLIENTE and DESCLIENTE.
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        ' The select lists CLIENTEEXENTO twice, once from each client; the DataAdapter names the
        ' second column CLIENTEEXENTO1 when filling the table.
        sql = " SELECT " & vbCrLf &
        " BD.CODBODA, " & vbCrLf &
        " BD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
        " BD.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, " & vbCrLf &
        " BD.PRECIOVENTABRUTO, BD.PRECIOVENTANETO, BD.PRECIOVENTALISTA, " & vbCrLf &
        " BD.COSTOULTIMO, BD.IVA, BD.DESCUENTO, BD.PORCENCOMI, " & vbCrLf &
        " BD.ENVIADO AS ENVIADO, " & vbCrLf &
        " ISNULL(BD.CODCLIENTE,0) AS CODCLIENTE, ISNULL(RTRIM(C.NUMCLIENTE),'') AS NUMCLIENTE, " & vbCrLf &
        " ISNULL(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE),'') AS DESCLIENTE, " & vbCrLf &
        " P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, " & vbCrLf &
        " C1.CLIENTEEXENTO, C2.CLIENTEEXENTO " & vbCrLf &
        " FROM BODASDETALLE BD " & vbCrLf &
        " INNER JOIN PRODUCTOS P ON BD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
        " INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & vbCrLf &
        " INNER JOIN BODAS B ON B.CODBODA = BD.CODBODA " & vbCrLf &
        " INNER JOIN CLIENTES C1 ON C1.CODCLIENTE = B.CODCLIENTENOVIA " & vbCrLf &
        " INNER JOIN CLIENTES C2 ON C2.CODCLIENTE = B.CODCLIENTENOVIO " & vbCrLf &
        " LEFT OUTER JOIN CLIENTES C ON C.CODCLIENTE = BD.CODCLIENTE " & vbCrLf &
        " WHERE BD.CODBODA = " & codigo_Boda & " " & vbCrLf &
        " ORDER BY BD.LINEANUMERO "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Returns description, currency, discount percentage, costs and IVA data for one product.
    ''' Because the join to DESCUENTOPRODUCTO is INNER, a product without a matching discount row
    ''' yields an empty table, as does any error, since the Catch is empty.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        ' COSTOPP is returned as 0 when it is NULL; PORCENTAJEIVA and COHEFICIENTE come from the
        ' product's IVA row.
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, " &
        "PORCENTAJEDESCUENTO, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE FROM PRODUCTOS P " &
        "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
        "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " &
        "WHERE CODPRODUCTO = " & codigoProducto & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Generic lookup that returns code, trimmed number and trimmed description from any table that
    ''' has CODEMPRESA and ORDEN columns, keeping only rows with ORDEN = 1. Column and table names
    ''' are concatenated as given, so the caller must pass valid SQL identifiers.
    ''' </summary>
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String _
                           , ByVal campo_Des As String, ByVal nombre_tabla As String _
                           , ByVal valor_empresa As Long) As DataTable

        ser.Abrir(sqlc)
        dtPrioridad.Rows.Clear()
        sql = ""
        ' Example: campo_Num "NUMX" produces "RTRIM(NUMX) AS NUMX", so the trimmed columns keep
        ' their original names in the result.
        sql = "SELECT " & campo_Cod & " , RTRIM(" & campo_Num & ") AS " & campo_Num & " , RTRIM(" & campo_Des & ") AS  " & campo_Des & "  " & _
            "FROM " & nombre_tabla & "  " & _
            "WHERE CODEMPRESA = " & valor_empresa & "  " & _
            "AND ORDEN = 1"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtPrioridad)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrioridad
    End Function

    ''' <summary>
    ''' Returns the PRECIO rows of a product for an empresa, one per tipo cliente, prioridad and
    ''' currency combination present in the table. A codigo_sucursal of 0 means every sucursal of
    ''' the empresa; any other value limits the rows to that sucursal. A NULL PRECIOVENTA is
    ''' returned as 0.
    ''' </summary>
    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()
        sql = ""
        ' Example: sucursal 3 runs the first query with @SUCU = 3; sucursal 0 runs the second,
        ' which has no sucursal filter.
        If codigo_sucursal <> 0 Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " &
                    "SET @EMPRE = " & codigo_empresa & " " &
                    "SET @SUCU = " & codigo_sucursal & " " &
                    "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " &
                    "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " &
                    "FROM PRECIO PR " &
                    "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU"
        Else
            sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " &
            "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " &
            "FROM PRECIO PR " &
            "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = " & codigo_empresa & " "
        End If


        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtPrecio)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrecio
    End Function
    ''' <summary>
    ''' Returns the stock quantity of one product in one sucursal from PRODUCTOSUCURSAL, or 0 when
    ''' there is no row or the query fails.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            If dr.HasRows = True Then
                dr.Read()
                ' The value is read before Finally closes the reader, because the Return
                ' expression is evaluated first; only the first row is used if several match.
                Return dr.Item("CANTIDAD")
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        Finally
            ' The reader and the connection are closed on every path out of the Try, including the
            ' early returns.
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Annuls a presupuesto by setting its ESTADO to 1 and recording an audit entry, in one
    ''' transaction. The header and lines are kept, unlike in Eliminar. The client text is passed in
    ''' ready-made, and the audit uses the flags 0, 0, 1. Returns True on commit and False on any
    ''' exception.
    ''' </summary>
    Public Function anular(ByVal cod_presupuesto As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean

        ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularPresupuesto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the header state changes; detail rows are not touched.
            sql = "UPDATE PRESUPUESTOVENTAS SET ESTADO = 1 WHERE CODPRESUPUESTO = " & cod_presupuesto & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The comprobante description and the audit text are suffixed with fixed annulment
            ' wording so these entries can be told apart from deletions, which use the same flags.
            auditoria.InsertarMovimiento("Presupuesto", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE PRESUPUESTOS. ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString(), "ANULACIÓN DE PRESUPUESTO DEL CLIENTE : " & clientes, importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("AnularPresupuesto")
            Catch ex2 As SqlException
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
    ''' Stores scanned images from dtImagen, one MOVIIMAGEN header and one MOVIIMAGENDET row per
    ''' image, skipping images already stored with the same name, creation date and modification
    ''' date. Each row has its own Try, so a failing image shows a message and the loop moves on;
    ''' the method returns True once the loop ends, and False only if opening the connection fails.
    ''' No transaction is used, so rows written before a failure stay written.
    ''' </summary>
    Public Function insertarDigitalizacion(ByVal dtImagen As DataTable, ByVal Sucursal As Long, ByVal Usuario As Long, ByVal Empresa As Long) As Boolean
        Dim Devolver_Cod As Long
        Try
            dig.Abrir(sqlc)
            For i As Long = 0 To dtImagen.Rows.Count - 1
                Try
                    ' Clearing at the start of each row means the count query and the insert of
                    ' the same row see only that row's parameters.
                    cmd.Parameters.Clear()
                    cmd.Connection = sqlc
                    cmd.Parameters.AddWithValue("@NOMBRE" & i, dtImagen.Rows.Item(i).Item("NOMBRE").ToString())
                    cmd.Parameters.AddWithValue("@FECHACREACION" & i, dtImagen.Rows.Item(i).Item("FechaCreacion").ToString())
                    cmd.Parameters.AddWithValue("@FECHAMODIFICACION" & i, dtImagen.Rows.Item(i).Item("FechaModificacion").ToString())
                    ' Duplicate check: the three values are passed as text parameters and compared
                    ' with the stored columns.
                    cmd.CommandText = "SELECT COUNT(CODIMAGEN) " & vbCrLf &
                                      " FROM MOVIIMAGENDET WHERE NOMBRE = @NOMBRE" & i & " " &
                                      " AND FECHACREACION = @FECHACREACION" & i & " " & vbCrLf &
                                      " AND FECHAMODIFICACION = @FECHAMODIFICACION" & i
                    ' COUNT returns a single number; any value other than 0 skips the row.
                    Dim count_trans As Double = CDbl(cmd.ExecuteScalar())

                    If count_trans = 0 Then
                        sql = ""
                        ' The new key is MAX(CODIMAGEN)+1 over MOVIIMAGEN (1 when empty), and the
                        ' batch selects it back so the detail row can reuse it.
                        sql = "DECLARE @CODIGO AS NUMERIC(18,0) " &
                                               "SET @CODIGO = (SELECT ISNULL(MAX(CODIMAGEN),0) FROM MOVIIMAGEN) + 1 " &
                                               "INSERT INTO MOVIIMAGEN(CODIMAGEN, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                               "VALUES( @CODIGO, " & Sucursal & ", " & Usuario & ", " & Empresa & ", GETDATE()) " &
                                               "SELECT @CODIGO AS CODIGO "
                        cmd.Connection = sqlc
                        cmd.CommandText = sql

                        dr = cmd.ExecuteReader
                        If dr.HasRows = True Then
                            dr.Read()
                            ' The reader is closed inside the If; closing it is needed before the
                            ' detail INSERT runs on the same connection.
                            Devolver_Cod = dr.Item("CODIGO")
                            dr.Close()
                        End If

                        sql = ""
                        ' CODDETIMAGEN and CODIMAGEN both receive the header key just read, so
                        ' each header has exactly one detail row with the same code.
                        sql = "INSERT INTO MOVIIMAGENDET (CODDETIMAGEN, CODIMAGEN, NOMBRE, FECHACREACION, FECHAMODIFICACION, IMAGEN) " &
                                               "VALUES( " & Devolver_Cod & ", " & Devolver_Cod & ", @NOMBRE" & i & ", " &
                                               "@FECHACREACION" & i & ", @FECHAMODIFICACION" & i & ", @ESCANEADO" & i & ") "
                        cmd.Connection = sqlc
                        cmd.CommandText = sql
                        ' The image parameter is added after the count query ran, with the
                        ' explicit Image type so the byte data is sent as binary.
                        cmd.Parameters.Add("@ESCANEADO" & i, SqlDbType.Image).Value = dtImagen.Rows.Item(i).Item("IMAGEN")
                        cmd.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    ' One failed image is reported and skipped; the loop continues with the next
                    ' row.
                    MsgBox(ex.ToString)
                End Try
            Next
            ' True means the loop finished, not that every image was stored.
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Stores product images from dtImagen directly in MOVIIMAGENDET on the sqlc2 connection,
    ''' without a MOVIIMAGEN header. The product code and default flag come from each row's
    ''' CodProducto and Predeterminado columns. An image counts as a duplicate when name, both dates
    ''' and product match, and is then skipped. Like insertarDigitalizacion, each row fails on its
    ''' own, there is no transaction, and True is returned once the loop ends.
    ''' </summary>
    Public Function insertarImagenProducto(ByVal dtImagen As DataTable, ByVal Sucursal As Long, ByVal codProducto As Long, ByVal Usuario As Long, ByVal Empresa As Long) As Boolean
        Try
            imagen.Abrir(sqlc2)
            For i As Long = 0 To dtImagen.Rows.Count - 1
                Try
                    cmd.Parameters.Clear()
                    cmd.Connection = sqlc2
                    ' Each value is converted to text before being added, so the comparison and
                    ' insert rely on SQL Server converting the strings to the column types.
                    cmd.Parameters.AddWithValue("@NOMBRE" & i, dtImagen.Rows.Item(i).Item("NOMBRE").ToString())
                    cmd.Parameters.AddWithValue("@FECHACREACION" & i, dtImagen.Rows.Item(i).Item("FechaCreacion").ToString())
                    cmd.Parameters.AddWithValue("@FECHAMODIFICACION" & i, dtImagen.Rows.Item(i).Item("FechaModificacion").ToString())
                    cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, dtImagen.Rows.Item(i).Item("CodProducto").ToString())
                    cmd.Parameters.AddWithValue("@PREDETERMINADO" & i, dtImagen.Rows.Item(i).Item("Predeterminado").ToString())
                    ' The duplicate check adds CODPRODUCTO, so the same file can be stored once
                    ' for each product.
                    cmd.CommandText = " SELECT COUNT(CODIMAGEN) " & vbCrLf &
                                      " FROM MOVIIMAGENDET " & vbCrLf &
                                      " WHERE NOMBRE = @NOMBRE" & i & " " & vbCrLf &
                                      " AND FECHACREACION = @FECHACREACION" & i & " " & vbCrLf &
                                      " AND FECHAMODIFICACION = @FECHAMODIFICACION" & i & " " & vbCrLf &
                                      " AND CODPRODUCTO = @CODPRODUCTO" & i & " "
                    Dim count_trans As Double = CDbl(cmd.ExecuteScalar())
                    If count_trans = 0 Then
                        sql = ""
                        ' Here the key is MAX(CODIMAGEN)+1 over MOVIIMAGENDET itself, and
                        ' CODEMPRESA comes from the Empresa argument.
                        sql = " DECLARE @CODIGO AS NUMERIC(18,0) " & vbCrLf &
                              " SET @CODIGO = (SELECT ISNULL(MAX(CODIMAGEN),0) FROM MOVIIMAGENDET) + 1 " & vbCrLf &
                              " INSERT INTO MOVIIMAGENDET(CODIMAGEN, NOMBRE, FECHACREACION, FECHAMODIFICACION, " & vbCrLf &
                              "                           PREDETERMINADO, CODEMPRESA, FECGRA, CODPRODUCTO, IMAGEN) " & vbCrLf &
                              " VALUES(@CODIGO, @NOMBRE" & i & ", " & vbCrLf &
                              " @FECHACREACION" & i & ", @FECHAMODIFICACION" & i & ", " & vbCrLf &
                              " @PREDETERMINADO" & i & ", " & Empresa & ", GETDATE(), " & vbCrLf &
                              " @CODPRODUCTO" & i & ", @ESCANEADO" & i & ") "
                        cmd.Connection = sqlc2
                        cmd.CommandText = sql
                        ' The image bytes are bound with the Image type after the duplicate check,
                        ' under the same per-row suffix.
                        cmd.Parameters.Add("@ESCANEADO" & i, SqlDbType.Image).Value = dtImagen.Rows.Item(i).Item("IMAGEN")
                        cmd.ExecuteNonQuery()
                    End If
                Catch ex As Exception

                    MsgBox(ex.ToString)
                End Try

            Next
            ' True means the loop completed; failed rows were only reported through MsgBox.
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the MOVIIMAGENDET row with the given product and image code on sqlc2. It returns
    ''' True even when no row matched, since the affected count is not checked, and False only on an
    ''' exception.
    ''' </summary>
    Public Function eliminarImagenProducto(ByVal dtImagen As DataTable, ByVal Sucursal As Long, ByVal codProducto As Long, ByVal Usuario As Long, ByVal Empresa As Long, ByVal codImagen As Long) As Boolean
        Try
            imagen.Abrir(sqlc2)
            sql = ""
            ' Both keys are concatenated into the WHERE clause, so an image is removed only if it
            ' belongs to that product.
            sql = " DELETE FROM MOVIIMAGENDET " & vbCrLf &
                  " WHERE CODPRODUCTO = " & codProducto & " " & vbCrLf &
                  " AND CODIMAGEN = " & codImagen & " "
            cmd.Connection = sqlc2
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the CODIMAGEN values, in a column named COD, of the user's MOVIIMAGEN images that
    ''' have no row in MOVIIMAGENMOVI yet. Errors are ignored and leave the table with no rows.
    ''' </summary>
    Public Function DsRecorrerImagen_Asignar(ByVal codigo_empresa As Long, ByVal codigo_usuario As Long) As DataTable

        dig.Abrir(sqlc)
        dtImagenCodigo.Rows.Clear()
        sql = ""
        ' NOT EXISTS keeps only images not yet linked in MOVIIMAGENMOVI; the inner join requires
        ' the header row, and its CODUSUARIO selects the user.
        sql = " SELECT MID.CODIMAGEN AS COD " & vbCrLf &
                  " FROM MOVIIMAGENDET MID " & vbCrLf &
                  " INNER JOIN MOVIIMAGEN MI ON MI.CODIMAGEN = MID.CODIMAGEN " & vbCrLf &
                  " WHERE NOT EXISTS (SELECT CODIMAGEN FROM MOVIIMAGENMOVI WHERE CODIMAGEN = MID.CODIMAGEN) " & vbCrLf &
                  " AND MI.CODUSUARIO = " & codigo_usuario
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtImagenCodigo)
        Catch ex As Exception
        Finally
            ' The connection opened through dig is closed here through ser; both receive the same
            ' sqlc object.
            ser.Cerrar(sqlc)
        End Try
        Return dtImagenCodigo
    End Function
    ''' <summary>
    ''' Returns the IMAGEN column of the MOVIIMAGENDET rows whose CODIMAGEN equals the argument;
    ''' despite its name, the argument is matched against the image code.
    ''' </summary>
    Public Function DsRecorrerImagen_Asignar_IMAGEN(ByVal codigo_empresa As Long) As DataTable

        dig.Abrir(sqlc)
        dtImagen.Rows.Clear()
        sql = ""
        ' Errors are ignored and leave dtImagen with no rows.
        sql = "SELECT IMAGEN FROM MOVIIMAGENDET WHERE CODIMAGEN = " & codigo_empresa & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtImagen)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtImagen
    End Function
    ''' <summary>
    ''' Encodes an Image as JPEG bytes, whatever format it was loaded from; the bytes suit the
    ''' Image-typed parameters used by the insert methods.
    ''' </summary>
    Public Function ImageToByteArray(ByVal imageIn As Image) As Byte()
        Dim ms As New IO.MemoryStream()
        ' Saving re-encodes the picture as JPEG, which is lossy, so the stored bytes differ from
        ' the original file's bytes.
        imageIn.Save(ms, Drawing.Imaging.ImageFormat.Jpeg)
        Return ms.ToArray()
    End Function
    ''' <summary>
    ''' Deletes the FACTURA rows for one purchase and supplier on the digitalization connection;
    ''' returns True when the statement runs, whether or not a row matched.
    ''' </summary>
    Public Function EliminarDigitalizacion(ByVal CodProveedor As Long, ByVal CodCompra As Long) As Boolean
        Try
            dig.Abrir(sqlc)
            sql = ""
            ' Both codes are concatenated into the WHERE clause, so only the exact purchase and
            ' supplier pair is removed.
            sql = "DELETE FROM FACTURA WHERE CODCOMPRA = " & CodCompra & " AND CODPROVEEDOR = " & CodProveedor & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts one scanned invoice into FACTURA as purchase code, supplier code and image bytes;
    ''' returns True when the insert runs and False after showing any exception.
    ''' </summary>
    Public Function insertarDigitalizacionFact(ByVal CODPROVEEDOR As Long, ByVal CODCOMPRA As Long, ByVal FACTURA As Byte()) As Boolean
        Try
            dig.Abrir(sqlc)
            sql = ""
            ' With no column list, the table's columns must be, in order, the purchase code, the
            ' supplier code and the image column, or the insert fails or fills the wrong columns.
            sql = "INSERT INTO FACTURA " & _
                  "VALUES (" & CODCOMPRA & ", " & CODPROVEEDOR & ", @ESCANEADO)"
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Add("@ESCANEADO", SqlDbType.Image).Value = FACTURA
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds an Image from the stored bytes, for example those read by
    ''' DsRecorrerImagen_Asignar_IMAGEN.
    ''' </summary>
    Public Function ByteArrayToImage(ByVal byteArrayIn As Byte()) As Image
        ' The stream is not disposed because Image.FromStream needs it to stay open for as long as
        ' the image is used.
        Dim ms As New IO.MemoryStream(byteArrayIn)
        Return Image.FromStream(ms)
    End Function

    ''' <summary>
    ''' Returns the MAC address of the first IP-enabled network adapter that WMI reports with a
    ''' non-null MacAddress, or an empty string when there is none.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        ' The WMI query filters on IPEnabled so adapters without IP configuration are not
        ' considered.
        Dim wmiQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim objMoSearcher As New ManagementObjectSearcher(wmiQuery)
        ' Adapters are checked in the order the searcher returns them, and the first non-null
        ' address ends the loop.
        For Each oMngmntObj As ManagementObject In objMoSearcher.Get
            Dim macAddress As String = oMngmntObj("MacAddress")
            If macAddress IsNot Nothing Then
                Return macAddress
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Updates an existing presupuesto and replaces all its detail lines in one transaction,
    ''' returning codPresupuesto on success and 0 on failure. NUMPRESUPUESTO, CODCLIENTE,
    ''' CODCOMPROBANTE and FECHAPRESUPUESTO are not part of the UPDATE, so they keep their stored
    ''' values; codCliente and codComprobante only feed the audit text. Detail rows need the same
    ''' columns as in Insertar.
    ''' </summary>
    Public Function Modificar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long _
                            , ByVal codSucursal As Integer, ByVal numsucursal As String _
                            , ByVal cotizacion1 As String, ByVal cotizacion2 As String _
                            , ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String _
                             , ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer _
                            , ByVal estado As Integer, ByVal tipoPresupuesto As String, ByVal detalles As DataTable _
                            , ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String, _
                            ByVal codPresupuesto As Long, ByVal codCliente As Long, ByVal codComprobante As Long) As Long
        ' The connection must be open before BeginTransaction, and this transaction name is the
        ' one used in the rollback below.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "modificarPresupuestos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim numero As String
            sql = ""
            ' Codes and the state are concatenated; text values are parameters, and FECGRA is
            ' reset to the server time on each edit.
            sql = "UPDATE PRESUPUESTOVENTAS SET CODMONEDA = " & codMoneda & ", CODUSUARIO = " & codUsuario & ", " & vbCrLf &
                        " CODEMPRESA = " & codEmpresa & ", CODSUCURSAL = " & codSucursal & ", PORCENTAJEDESCUENTO = @PORCENDESCUENTO" & vbCrLf &
                        ", CODVENDEDOR = " & codvendedor & ", TIPOVENTA = @TIPOVENTA, COTIZACION1 = @COTIZACION1" & vbCrLf &
                        ", COTIZACION2 = @COTIZACION2, MODALIDADPAGO = @MODALIDAD, TOTALEXENTA = @TOTALEXENTA" & vbCrLf &
                        ", TOTALGRAVADA = @TOTALGRAVADA, TOTALIVA = @TOTALIVA, TOTALDESCUENTO = @TOTALDESCUENTO" & vbCrLf &
                        ", ESTADO = " & estado & ", FECGRA = GETDATE(), DIRENVIO = @DIRENVIO " & vbCrLf &
                        " WHERE CODPRESUPUESTO = " & codPresupuesto & "" & vbCrLf
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(DirEnvio, ""))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@TIPOVENTA", If(tipoPresupuesto, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@TOTALIVA", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(total_descuento, ""))
            ' The header update runs before the old lines are deleted; both steps, and the
            ' re-insert, share the transaction, so a later failure undoes the header change too.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            sql = ""
            ' All existing lines are removed so the re-insert below can start LINEANUMERO again at
            ' 0.
            sql = "DELETE FROM PRESUPUESTOVENTASDETALLE WHERE CODPRESUPUESTO = " & codPresupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim importe As String
            Dim cantidad As String
            Dim precioVentaBruto As String
            Dim precioVentaNeto As String
            Dim precioVentaLista As String
            Dim costo_promedio As String

            Dim precioUltimoCosto As String
            Dim porciva As String
            Dim pordesc As String
            Dim porcomi As String
            Dim i As Integer

            ' Same per-line batch and comma-to-dot conversion as in Insertar, with CODPRESUPUESTO
            ' set to the existing key and CODMONEDA to the header currency.
            sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
            For i = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioVentaBruto = detalles.Rows(i).Item("precioVentaBruto")
                precioVentaBruto = precioVentaBruto.Replace(".", "")
                precioVentaBruto = precioVentaBruto.Replace(",", ".")
                precioVentaNeto = detalles.Rows(i).Item("precioVentaNeto")
                precioVentaNeto = precioVentaNeto.Replace(".", "")
                precioVentaNeto = precioVentaNeto.Replace(",", ".")
                precioVentaLista = detalles.Rows(i).Item("precioVentaLista")
                precioVentaLista = precioVentaLista.Replace(".", "")
                precioVentaLista = precioVentaLista.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                precioUltimoCosto = detalles.Rows(i).Item("UltimoCosto")
                precioUltimoCosto = precioUltimoCosto.Replace(".", "")
                precioUltimoCosto = precioUltimoCosto.Replace(",", ".")
                porciva = detalles.Rows(i).Item("PorIva")
                porciva = porciva.Replace(".", "")
                porciva = porciva.Replace(",", ".")
                pordesc = detalles.Rows(i).Item("PorDesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                porcomi = detalles.Rows(i).Item("PorcenComi")
                porcomi = porcomi.Replace(".", "")
                porcomi = porcomi.Replace(",", ".")
                ' Example: a row with Cantidad "2,5" is sent as "2.5" under @CANTIDAD0 for the
                ' first line, with LINEANUMERO 0.
                sql = sql & "SET @CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf &
                            "SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                            "INSERT INTO PRESUPUESTOVENTASDETALLE(CODPRODUCTO, CODPRESUPUESTO, CODMONEDA, CANTIDAD, " &
                            "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " &
                            "IVA, DESCUENTO, PORCENCOMI, LINEANUMERO) " &
                            "VALUES (@CODPRODUCTO, " & codPresupuesto & ", " & "" & codMoneda & ", @CANTIDAD" & i & ", " &
                            "@PRECIOVENTABRUTO" & i & ", @PRECIOVENTANETO" & i & ", @PRECIOVENTALISTA" & i & ", " &
                            "@COSTOULTIMO" & i & ", @IVA" & i & ", @DESCUENTO" & i & ", " &
                            "@PORCENCOMI" & i & ", " & i & ")" & vbCrLf
                cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO" & i, precioVentaBruto)
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO" & i, precioVentaNeto)
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA" & i, precioVentaLista)
                cmd.Parameters.AddWithValue("@COSTOULTIMO" & i, precioUltimoCosto)
                cmd.Parameters.AddWithValue("@IVA" & i, porciva)
                cmd.Parameters.AddWithValue("@DESCUENTO" & i, pordesc)
                cmd.Parameters.AddWithValue("@PORCENCOMI" & i, porcomi)

            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Edits are audited under "ModificarPresupuestos" with the flags 0, 1, 0, and both
            ' audit dates are the current date.
            auditoria.InsertarMovimiento("ModificarPresupuestos",
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE",
            "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numero,
            funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, Now.ToShortDateString, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)",
             "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), importe,
             detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("modificarPresupuestos")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Reached only after a successful commit; the caller gets back the key it passed in.
        Return codPresupuesto
    End Function

End Class
