' Stores stock counts for a branch and turns them into stock and cost changes on SQL Server.
' Insertar, Modificar and eliminar each write one count header in INVENTARIO and its lines in
' INVENTARIODETALLE inside their own transaction, then record an audit movement. The DsRecorrer
' methods and ProductoDatos read headers, lines and product data back. The two close methods run
' one long T-SQL batch that records per-product differences, rewrites PRODUCTOSUCURSAL quantities
' and PRODUCTOS costs, and marks the counts closed; the partial close also books the differences
' as AJUSTE documents. EliminarCierre and EliminarCierreParcial reopen the counts of a close date
' and delete its difference rows, and the partial one also reverses and deletes its adjustments.
Imports Funcion
Imports SentAuditoria
Imports BD
Imports System.Data.SqlClient

''' <summary>
''' Each public method opens sqlc through ser at its start and closes it through ser in its Finally
''' block, so no connection is left open between calls. Each write method begins its own named
''' transaction right after opening. Because the connection, command, transaction and working
''' strings are instance fields, one instance can serve only one call at a time.
''' </summary>
Public Class Inventario

    ''' <summary>
    ''' funcion supplies the description texts and currency rates used in audit entries and in the
    ''' partial close, auditoria writes the audit movement through the command it is given, and ser
    ''' opens and closes sqlc.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    ' Declaramos las variables de conexion y consultas
    Private sqlc As SqlConnection
    ''' <summary>
    ''' cmd is reused by every method: each one points it at sqlc and, for writes, at myTrans before
    ''' setting CommandText, so leftover text or parameters from an earlier call are replaced before
    ''' it runs.
    ''' </summary>
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' A reader must be closed before cmd runs anything else on the same connection, which is why
    ''' each method closes dr right after reading its one row.
    ''' </summary>
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' Scratch text for one row's quantity and costs, overwritten for every detail or difference
    ''' row before it is bound or spliced into SQL.
    ''' </summary>
    Private cantidad As String
    Private costopromedio As String
    Private costo As String

    ''' <summary>
    ''' Each read method clears and refills one of these tables and returns that same instance, so a
    ''' table a caller received earlier is emptied and refilled by the next call of the same method.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtProducto As New DataTable("PRODUCTO")

    ''' <summary>
    ''' sqlc starts with no connection string and closed; the methods hand it to ser.Abrir before
    ''' any command runs.
    ''' </summary>
    Sub New()
        MyBase.New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Creates a count header and its lines in one transaction and returns the new CODINVENTARIO,
    ''' or 0 when any step fails and everything is rolled back. The number stored and audited is the
    ''' one the batch assigns. detalles needs the columns Cantidad, CostoPromedio, UltimoCosto and
    ''' CodProducto, with the three amounts as comma-decimal text.
    ''' </summary>
    Public Function Insertar(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String) As Long
        ser.Abrir(sqlc)
        ' The name given to the transaction here is the one Rollback uses in the Catch block, so
        ' the two strings must stay identical.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarInventario")
        ' A command run on a connection that has a pending transaction must carry that
        ' transaction, so cmd.Transaction is set before any statement executes.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codigo As Long
            Dim numero As String

            sql = ""
            ' Picks the next free number for this comprobante: it starts from DETPC.ULTIMO + 1 for
            ' this company, branch, machine IP and comprobante, or 1 when there is no DETPC row,
            ' and steps up while an INVENTARIO row already has that NUMINVENTARIO and
            ' CODCOMPROBANTE. @EXISTE is the highest matching CODINVENTARIO, so 0 means the number
            ' is free. Example: ULTIMO 41 with 42 and 43 already used gives 44. @CODIGO is the
            ' table-wide MAX(CODINVENTARIO) + 1, so codes start at 1.
            sql = "DECLARE @EXISTE NUMERIC(18), @CONDICION INTEGER, @NUMEROCOMPROBANTE NUMERIC(18), " & _
                  "@NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODINVENTARIO), 0) + 1 FROM INVENTARIO) " & _
                  "SET  @CONDICION = 10 " & _
                  "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigoEmpresa & " AND D.CODSUCURSAL = " & codSucursalPertenece & " AND D.IP = '" & Replace(Ipmaquina, "'", "''") & "' AND D.CODCOMPROBANTE = " & codigoComprobante & "), 1) " & _
                  "WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODINVENTARIO),0) FROM INVENTARIO " & _
                  "       WHERE NUMINVENTARIO = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & " " & _
                  "		IF @EXISTE = 0 " & _
                  "			BEGIN " & _
                  "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                  "				SET @CONDICION=20 " & _
                  "			END " & _
                  "		ELSE " & _
                  "			BEGIN " & _
                  "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                  "			END " & _
                  "		END "


            ' The header insert, the DETPC update that stores the chosen number as ULTIMO, and the
            ' closing SELECT run as one batch, so the next call from the same machine starts after
            ' this number. The UPDATE changes nothing when no DETPC row matches. The closing
            ' SELECT is the row the reader below takes the code and number from.
            sql += "INSERT INTO INVENTARIO(CODINVENTARIO, CODSUCURSAL, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, " & _
                                           "NUMINVENTARIO,ESTADO,TIPOINVENTARIO,FECHAINVENTARIO,COTIZACION1,COTIZACION2,CODMONEDA,FECGRA) " & _
                                 " VALUES (@CODIGO," & codigoSucursal & ", " & _
                                           "" & codigoComprobante & ", " & codigoUsuario & ", " & codigoEmpresa & ", " & _
                                           "@NUMEROCOMPROBANTE, " & _
                                           "@ESTADO," & tipoInventario & ",'" & Replace(fechaInventario, "'", "''") & "', " & _
                                           "@COTIZACION1, @COTIZACION2," & codigoMoneda & ",GETDATE()) " & _
                                   "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = '" & Replace(Ipmaquina, "'", "''") & "' AND " & _
                                        "CODEMPRESA = " & codigoEmpresa & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codigoComprobante & " " & _
                                    "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Only estado and the two rates are bound as parameters; the other values are spliced
            ' into the text, with single quotes doubled in the string ones.
            cmd.Parameters.AddWithValue("@ESTADO", estado)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            ' The batch yields one row from its final SELECT; if none came back, codigo would stay
            ' 0 and numero Nothing.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo = Convert.ToInt64(dr.Item("CODIGO"))
                numero = Convert.ToString(dr.Item("NUMERO"))
                dr.Close()
            End If
            cmd.Parameters.Clear()

            sql = ""
            ' One INSERT per row of detalles, with LINEANUMERO set to the row index starting at 0,
            ' which is the order DsRecorrerDetalle reads the lines back in. An empty table leaves
            ' a header with no lines.
            For f As Long = 0 To detalles.Rows.Count - 1
                ' Amounts arrive as comma-decimal text with dot thousands separators: dots are
                ' dropped, then the comma becomes a point, so "1.234,50" becomes "1234.50". The
                ' order matters, because swapping the two Replace calls would also strip the new
                ' decimal point.
                cantidad = detalles.Rows(f).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costopromedio = detalles.Rows(f).Item("CostoPromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costo = detalles.Rows(f).Item("UltimoCosto")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = "INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, COSTOULTIMO, " & _
                                                      "FECGRA, LINEANUMERO) " & _
                                              "VALUES (@CODPRODUCTO, " & _
                                                         "" & codigo & ", " & _
                                                         "" & _
                                                         "@CANTIDAD, @COSTOPP, @COSTOULTIMO,GETDATE(), " & f & ") "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' CodProducto is bound with the row's own type, while the three amounts go in as
                ' the rewritten strings and SQL Server converts them to the column types when
                ' inserting.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(f).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTOPP", costopromedio)
                cmd.Parameters.AddWithValue("@COSTOULTIMO", costo)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            Dim tipo As String
            ' tipoInventario 1 is labeled general and any other value partial; the label only
            ' feeds the audit text.
            If tipoInventario = 1 Then
                tipo = "INVENTARIO GENERAL"
            Else
                tipo = "INVENTARIO PARCIAL"
            End If

            ' The audit call runs before Commit and receives cmd, which still holds the connection
            ' and transaction; if it throws, the Catch block rolls back the header and lines too.
            ' The three integers after the line count are 1, 0, 0 here, 0, 1, 0 in Modificar and
            ' 0, 0, 1 in eliminar.
            auditoria.InsertarMovimiento("Inventario", _
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), _
           funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & _
            "  - CARGA DE INVENTARIO " & tipo & " ", numero, _
            funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), _
            cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString, _
            "CARGA DE INVENTARIO SOLAMENTE", "0", detalles.Rows.Count, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            ' Any failure rolls back and returns 0, the value that marks failure since real codes
            ' start at 1. If Rollback itself throws an SqlException, 0 is still returned, and
            ' Finally closes sqlc in every case.
            Try
                myTrans.Rollback("InsertarInventario")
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

    ''' <summary>
    ''' Replaces all lines of an existing count and returns codInventario, or 0 after a rollback.
    ''' Only INVENTARIODETALLE is rewritten; the INVENTARIO header row is not updated here, so its
    ''' stored date, state, rates and currency stay as they were, and the header values passed in
    ''' are used at most for the audit text.
    ''' </summary>
    Public Function Modificar(ByVal codInventario As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Deleting every line first and then inserting the new set renumbers LINEANUMERO from
            ' 0 to match the new row order; a failure after this point rolls the delete back
            ' together with the inserts.
            sql = "DELETE FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            For f As Long = 0 To detalles.Rows.Count - 1
                ' Same comma-decimal rewrite as in Insertar, overwriting the shared scratch fields
                ' for each row.
                cantidad = detalles.Rows(f).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costopromedio = detalles.Rows(f).Item("CostoPromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costo = detalles.Rows(f).Item("UltimoCosto")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = "INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, COSTOULTIMO, " & _
                                                      "FECGRA, LINEANUMERO) " & _
                                              "VALUES (@CODPRODUCTO, " & _
                                                         "" & codInventario & ", " & _
                                                         "" & _
                                                         "@CANTIDAD, @COSTOPP, @COSTOULTIMO,GETDATE(), " & f & ") "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(f).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTOPP", costopromedio)
                cmd.Parameters.AddWithValue("@COSTOULTIMO", costo)
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            Dim tipo As String
            If tipoInventario = 1 Then
                tipo = "INVENTARIO GENERAL"
            Else
                tipo = "INVENTARIO PARCIAL"
            End If

            ' Audited with numeroInventario as passed in, since no new number is assigned when
            ' modifying.
            auditoria.InsertarMovimiento("Inventario", _
           funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), _
           funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & _
           "  - CARGA DE INVENTARIO " & tipo & " ", numeroInventario, _
           funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), _
           cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString, _
           "CARGA DE INVENTARIO SOLAMENTE", "0", detalles.Rows.Count, 0, 1, 0, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            Return codInventario
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarInventario")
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

    ''' <summary>
    ''' Deletes a count's lines and then its header in one transaction and returns True, or False
    ''' after a rollback. A code that matches no rows deletes nothing but still writes the audit
    ''' entry, commits and returns True. detalles is only read for its row count in the audit entry.
    ''' </summary>
    Public Function eliminar(ByVal codInventario As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal tipoInventario As Integer, ByVal codigoEmpresa As Long, ByVal codigoUsuario As Long, ByVal codigoComprobante As Long, ByVal codigoMoneda As Long, ByVal numero As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaInventario As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "DELETE FROM INVENTARIO WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim tipo As String
            If tipoInventario = 1 Then
                tipo = "INVENTARIO GENERAL"
            Else
                tipo = "INVENTARIO PARCIAL"
            End If
            auditoria.InsertarMovimiento("Inventario", _
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), _
            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & _
             "  - ELIMINAR DE INVENTARIO " & tipo & " ", numero, _
             funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), _
             cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString, _
             "ELIMINAR INVENTARIO ", "0", detalles.Rows.Count, 0, 0, 1, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarInventario")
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
    ''' Lists every CODINVENTARIO of one company in the order the server returns them. There is no
    ''' Catch, so a failed query reaches the caller after Finally has closed sqlc.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODINVENTARIO FROM INVENTARIO WHERE CODEMPRESA = " & codigo_empresa & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill adds rows to the table cleared at the start, so the result holds only this
            ' company's codes.
            da.Fill(dtCodigo)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the header of one count together with the codes and trimmed names of its currency,
    ''' branch and comprobante type. The comma joins act as inner joins, so a count whose currency,
    ''' branch or comprobante row is missing comes back as an empty table. FECHAINVENTARIO comes
    ''' back as dd/mm/yyyy text through CONVERT style 103.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT V.CODINVENTARIO AS CODINVENTARIO, V.CODMONEDA AS CODMONEDA, V.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
                  "V.CODSUCURSAL AS CODSUCURSAL , CONVERT(VARCHAR(10),V.FECHAINVENTARIO,103) AS FECHAINVENTARIO, V.COTIZACION1 AS COTIZACION1, " & _
                  "V.COTIZACION2 AS COTIZACION2, V.NUMINVENTARIO AS NUMINVENTARIO, " & _
                  "V.TIPOINVENTARIO AS TIPOINVENTARIO, V.ESTADO AS ESTADO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                  "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                  "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE " & _
                  "FROM INVENTARIO V, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC " & _
                  "WHERE V.CODINVENTARIO = " & codigo_de_busqueda & " " & _
                  "AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                  "AND V.CODSUCURSAL = S.CODSUCURSAL  "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the lines of one count in LINEANUMERO order, the order Insertar and Modificar wrote
    ''' them, together with each product's barcode, description, currency, CODIVA and line code.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigoInventario As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT I.CODINVENTARIO, I.CODPRODUCTO, I.CANTIDAD, ISNULL(I.COSTOPP,0) AS COSTOPROMEDIO, " & _
              "I.COSTOULTIMO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
              "P.CODMONEDA, P.CODIVA, P.CODLINEA AS CODLINEA " & _
              "FROM INVENTARIODETALLE I " & _
              "INNER JOIN PRODUCTOS P ON I.CODPRODUCTO = P.CODPRODUCTO " & _
              "WHERE I.CODINVENTARIO = " & codigoInventario & " " & _
              "ORDER BY LINEANUMERO"
        ' Errors are passed to the caller. Only lines whose product exists in PRODUCTOS are
        ' returned, and a null COSTOPP reads as 0.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Reads one product's trimmed description, currency, previous and last cost, and COSTOPP with
    ''' a null read as 0. The empty Catch drops any exception, so a failed query returns the same
    ''' empty table as an unknown product code.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, " & _
              "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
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
    ''' Closes the open counts of one type for a branch in a single T-SQL batch and returns a
    ''' status: -1 after an error, which is shown in a message box before the rollback, and
    ''' otherwise a code built from the number of count lines the batch applied.
    ''' </summary>
    Public Function CierreInventarioGeneral(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' The batch runs in stages that depend on their order: the first cursor records one
        ' INVENTARIODIFERENCIA row per product using stock and cost before the close; for type 1,
        ' every PRODUCTOSUCURSAL row of the branch, counted or not, then gets CANTIDAD and
        ' STOCKINICIAL 0 and ULTIMOINVENTARIO set to the close date; the second cursor applies
        ' each count line; finally the counts are marked closed and, if asked, the day's sales are
        ' taken off. Recording the differences after the later stages would capture stock that was
        ' already overwritten.
        Try
            ' Per product, the first cursor sums the counted quantity over all counts of this
            ' type, branch and company whose ESTADO is not 1, takes branch stock from
            ' PRODUCTOSUCURSAL (0 when the product has no row there), and uses COSTOPP as the
            ' close cost unless it is null or 0, in which case ULTIMOCOSTO is used. CODDIFERENCIA
            ' is read as MAX + 1 inside the loop, so each insert sees the row before it. @CONTADOR
            ' grows by 10 per product and is only compared against 0.
            sql = ""
            ' The second cursor walks each line of counts with ESTADO 0. A product missing from
            ' PRODUCTOSUCURSAL gets a row with CANTIDAD and STOCKINICIAL equal to the line
            ' quantity q. Otherwise type 1 adds q to the zeroed stock, so lines of 5 and 3 give 8,
            ' while any other type computes CANTIDAD + ((CANTIDAD - q) * -1), which is just q;
            ' both SET expressions read the old CANTIDAD, so STOCKINICIAL also becomes q. From 7
            ' with q = 4: 7 + (3 * -1) = 4. For those types the last line of a product wins.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbCrLf & _
            " DECLARE @CODPRODUCTO NUMERIC(18), " & vbCrLf & _
                   " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbCrLf & _
                   " @CANTIDAD NUMERIC(18,5), " & vbCrLf & _
                   " @STOCKACTUAL NUMERIC(18,5), " & vbCrLf & _
                   " @COSTOULTIMO NUMERIC(18,5), " & vbCrLf & _
                   " @COSTOPPALCIERRE NUMERIC(18,5), " & vbCrLf & _
                   " @CODSUCURSAL NUMERIC(18), " & vbCrLf & _
                   " @CODIGO NUMERIC(18), " & vbCrLf & _
                   " @FECHACIERRE DATETIME, " & vbCrLf & _
                   " @TIPOINVENTARIO INTEGER, " & vbCrLf & _
                   " @CODUSUARIO NUMERIC(18), " & vbCrLf & _
                   " @CODEMPRESA NUMERIC(18), " & vbCrLf & _
                   " @CODINVENTARIO NUMERIC(18), " & vbCrLf & _
                   " @CONTADOR NUMERIC(18), " & vbCrLf & _
                   " @VENTASDIA NUMERIC(18) " & _
            " /*SETEO DE VARIABLES*/ " & vbCrLf & _
            " SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
            " SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
            " SET @CODUSUARIO = " & codigoUsuario & " " & vbCrLf & _
            " SET @FECHACIERRE = CAST('" & Replace(fecha, "'", "''") & "' AS DATETIME) " & vbCrLf & _
            " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbCrLf & _
            " SET @CONTADOR = 0 " & vbCrLf & _
            " SET @VENTASDIA = " & ventasDia & " " & vbCrLf & _
            " " & vbCrLf & _
            " /*CURSOR DE INVENTARIO*/ " & vbCrLf & _
            " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbCrLf & _
                   "SELECT MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                   "SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf & _
                   "ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & vbCrLf & _
                   "ISNULL(MAX(P.ULTIMOCOSTO), 0) AS COSTOULTIMO, " & vbCrLf & _
                   "CASE ISNULL(MAX(P.COSTOPP), 0) " & vbCrLf & _
                   "WHEN 0 THEN MAX(P.ULTIMOCOSTO) " & vbCrLf & _
                   "ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & vbCrLf & _
                   "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf & _
                   "INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                   "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = I.CODSUCURSAL " & vbCrLf & _
                   "WHERE I.ESTADO <> 1 " & vbCrLf & _
                   "AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                   "AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                   "AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                   "GROUP BY INVD.CODPRODUCTO " & vbCrLf & _
            " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
                   "SET @CONTADOR = @CONTADOR + 10 " & vbCrLf & _
                   "SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA) " & vbCrLf & _
                   "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbCrLf & _
                   "CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA,FECGRA) " & vbCrLf & _
                   "VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbCrLf & _
                   "@CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE()) " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
            " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
            " /*VERIFICA SI FUERON INSERTADOS REGISTROS EN LA TABLA INVENTARIODIFERENCIA*/ " & vbCrLf & _
            " IF @CONTADOR > 0 AND @TIPOINVENTARIO = 1 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            "" & _
            " /*ACTUALIZA PRODUCTOSUCURSAL DE TODOS LOS PRODUCTOS*/ " & vbCrLf & _
                   "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @FECHACIERRE " & vbCrLf & _
                   "WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
            " END " & vbCrLf & _
            " " & vbCrLf & _
            " SET @CONTADOR = 0 " & vbCrLf & _
            " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbCrLf & _
                   "SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
                   "D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO " & vbCrLf & _
                   "FROM INVENTARIODETALLE D INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbCrLf & _
                   "WHERE I.ESTADO = 0 " & vbCrLf & _
                   "AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                   "AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
            " OPEN CURSOR_INVENTARIO " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
                   "SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
                   "IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                   "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                   "BEGIN " & vbCrLf & _
                       "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf & _
                       "VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, @CANTIDAD, @FECHACIERRE, GETDATE()) " & vbCrLf & _
                   "END " & vbCrLf & _
                   "ELSE " & vbCrLf & _
                   "BEGIN " & vbCrLf & _
                       "IF @TIPOINVENTARIO = 1 " & vbCrLf & _
                       "BEGIN " & vbCrLf & _
                           "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbCrLf & _
                           "STOCKINICIAL = STOCKINICIAL + @CANTIDAD, " & vbCrLf & _
                           "ULTIMOINVENTARIO = @FECHACIERRE, " & vbCrLf & _
                           "FECGRA = GETDATE() " & vbCrLf & _
                           "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                       "END " & vbCrLf & _
                       "ELSE " & vbCrLf & _
                       "BEGIN " & vbCrLf & _
                           "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                           "STOCKINICIAL = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                           "ULTIMOINVENTARIO = @FECHACIERRE , FECGRA = GETDATE() " & vbCrLf & _
                           "WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                       "END " & vbCrLf & _
                   "END " & vbCrLf & _
                   "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                   "ULTIMOCOSTO = @COSTOULTIMO " & vbCrLf & _
                   "WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSOR_INVENTARIO " & vbCrLf & _
            " DEALLOCATE CURSOR_INVENTARIO " & vbCrLf & _
            " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbCrLf & _
            " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf & _
            " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
            " AND ESTADO = 0 " & vbCrLf & _
            " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
            " IF @CONTADOR > 0 AND @VENTASDIA = 1 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
                   "DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbCrLf & _
                       "SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbCrLf & _
                       "FROM VENTASDETALLE VD " & vbCrLf & _
                       "INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
                       "WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                       "AND V.FECHAVENTA = @FECHACIERRE " & vbCrLf & _
                       "AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbCrLf & _
                       "FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                                                                "  AND I.FECHAINVENTARIO = @FECHACIERRE " & _
                                                                "  AND I.CODSUCURSAL = @CODSUCURSAL " & _
                                                                "  AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbCrLf & _
                       "GROUP BY VD.CODPRODUCTO " & vbCrLf & _
                       "ORDER BY CODPRODUCTO " & vbCrLf & vbCrLf & _
                   "OPEN CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                   "FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                   "WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                   "BEGIN " & vbCrLf & _
                       "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbCrLf & _
                       "WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                       "AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                       "FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                   "END " & vbCrLf & _
                   "CLOSE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                   "DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                   "END " & vbCrLf & _
            " SELECT @CONTADOR AS CONTADOR "

            ' After the cursor, each counted product has COSTOANTERIOR set to its previous
            ' ULTIMOCOSTO and ULTIMOCOSTO set to the line cost, so a product on several lines ends
            ' with the last line's cost. All ESTADO 0 counts of this type and branch become 1, and
            ' with ventasDia = 1 the sales dated exactly the close date, for products counted on
            ' that date, are subtracted from branch stock. The final SELECT returns @CONTADOR, the
            ' number of lines the second cursor applied.
            Dim contador As Long

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                contador = Convert.ToInt64(dr.Item("CONTADOR"))
                dr.Close()
            Else
                Return 2
            End If


            ' The close's audit entry carries only the branch text, the label and the close date;
            ' the number, currency and rate slots are empty strings and the line count is 0.
            auditoria.InsertarMovimiento("Inventario", _
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), _
            vbCrLf & "CIERRE DE INVENTARIO GENERAL ", "", "", "", "", fecha, Now.ToShortDateString, _
            "", "0", 0, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            ' Commit happens before the status is mapped. The 2-to-3 step runs before the 0-to-2
            ' step, so a batch that applied 2 lines returns 3, one that applied 0 returns 2 rather
            ' than 3, and one that applied 5 returns 5.
            If contador = 2 Then
                contador = 3
            End If
            If contador = 0 Then
                contador = 2
            End If
            Return contador
        Catch ex As Exception
            ' The exception text is shown in a message box, then the close transaction is rolled
            ' back by its name and -1 is returned.
            MsgBox(ex.ToString)
            myTrans.Rollback("CerrarInventario")
            Return -1
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Closes the open counts of one type, branch and date, then books every unposted difference of
    ''' that date as stock adjustment documents, all in one transaction. Returns -1 after an error,
    ''' or the same status codes as CierreInventarioGeneral, derived from the number of count lines
    ''' applied.
    ''' </summary>
    Public Function CierreInventarioParcial(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

        Dim codigoMonedaLocal As Long
        Dim cotizacionDolar As String
        Dim cotizacionReales As String
        Dim dtMoneda1 As New DataTable

        ' The local currency comes from MONEDA1 in the company configuration, and today's rates
        ' come from the first row returned for it. These lookups sit inside the Try, so an error
        ' here, such as no rate row for today, rolls back and returns -1.
        codigoMonedaLocal = funcion.Validar_Tabla("MONEDA1", "CONFIGURACION", "CODEMPRESA", codigoEmpresa, codigoEmpresa)
        dtMoneda1 = funcion.Moneda_Cotizacion(codigoEmpresa, codigoMonedaLocal, Now.ToShortDateString).Tables("Table")
        cotizacionDolar = Convert.ToString(dtMoneda1.Rows(0).Item("Cotizacion1venta"))
        ' The rates are rewritten from comma-decimal to point-decimal text because they are
        ' spliced as numeric literals into the AJUSTE inserts below: "5.000,25" becomes "5000.25".
        cotizacionDolar = cotizacionDolar.Replace(".", "")
        cotizacionDolar = cotizacionDolar.Replace(",", ".")
        cotizacionReales = Convert.ToString(dtMoneda1.Rows(0).Item("Cotizacion2venta"))
        cotizacionReales = cotizacionReales.Replace(".", "")
        cotizacionReales = cotizacionReales.Replace(",", ".")

        ' When the count's currency differs from the product's, the line cost becomes ROUND(cost *
        ' COTIZACION1 / COTIZACION2, 2) before it is stored as ULTIMOCOSTO: 10 * 5000 / 1250 =
        ' 40.00.
            ' A type 1 close zeroes only CANTIDAD here and leaves STOCKINICIAL as it is. A
            ' PRODUCTOSUCURSAL row created from a line starts with STOCKINICIAL 0.
            sql = ""
            ' Compared with the general close, this batch limits both cursors and the final ESTADO
            ' update to counts dated @FECHACIERRE, stores each product's highest line COSTOULTIMO
            ' and COSTOPP in the difference row with ESTADO 0 so the adjustment step below can
            ' pick it up, and never writes STOCKINICIAL on existing rows. The day's sales are
            ' subtracted only when ventasDia is 5. In the non-type-1 branch CANTIDAD still becomes
            ' the counted quantity q, since CANTIDAD + ((CANTIDAD - q) * -1) reduces to q.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbCrLf & _
            " DECLARE @CODPRODUCTO NUMERIC(18), " & vbCrLf & _
                   " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbCrLf & _
                   " @CANTIDAD NUMERIC(18,5), " & vbCrLf & _
                   " @STOCKACTUAL NUMERIC(18,5), " & vbCrLf & _
                   " @COSTOULTIMO NUMERIC(18,5), " & vbCrLf & _
                   " @COSTOPPALCIERRE NUMERIC(18,5), " & vbCrLf & _
                   " @CODSUCURSAL NUMERIC(18), " & vbCrLf & _
                   " @CODIGO NUMERIC(18), " & vbCrLf & _
                   " @FECHACIERRE DATETIME, " & vbCrLf & _
                   " @TIPOINVENTARIO INTEGER, " & vbCrLf & _
                   " @CODUSUARIO NUMERIC(18), " & vbCrLf & _
                   " @CODEMPRESA NUMERIC(18), " & vbCrLf & _
                   " @CODINVENTARIO NUMERIC(18), " & vbCrLf & _
                   " @CONTADOR NUMERIC(18), " & vbCrLf & _
                   " @VENTASDIA NUMERIC(18), " & vbCrLf & _
                   " @CODMONEDA NUMERIC(9), @CODMONEDAPRODUCTO NUMERIC(9), " & vbCrLf & _
                   " @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5) " & vbCrLf & _
            " /*SETEO DE VARIABLES*/ " & vbCrLf & _
            " SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
            " SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
            " SET @CODUSUARIO = " & codigoUsuario & " " & vbCrLf & _
            " SET @FECHACIERRE = CAST('" & Replace(fecha, "'", "''") & "' AS DATETIME) " & vbCrLf & _
            " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbCrLf & _
            " SET @CONTADOR = 0 " & vbCrLf & _
            " SET @VENTASDIA = " & ventasDia & " " & vbCrLf & _
            " " & vbCrLf & _
            " /*CURSOR DE INVENTARIO*/ " & vbCrLf & _
            " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbCrLf & _
                   "SELECT MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                   "SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf & _
                   "/* ISNULL(DBO.FN_STOCK_SUCURSAL(MAX(I.CODSUCURSAL), INVD.CODPRODUCTO, MAX(I.FECHAINVENTARIO)), 0) AS STOCKACTUAL, */" & _
                   "ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & _
                   " MAX(INVD.COSTOULTIMO)  AS COSTOULTIMO, " & vbCrLf & _
                   "MAX(INVD.COSTOPP) AS COSTOPPALCIERRE " & vbCrLf & _
                   "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf & _
                   "INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                   "LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = I.CODSUCURSAL " & vbCrLf & _
                   "WHERE I.ESTADO <> 1 " & vbCrLf & _
                   "AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                   "AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                   "AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                   "AND CAST(I.FECHAINVENTARIO AS DATETIME) =  @FECHACIERRE " & vbCrLf & _
                   "GROUP BY INVD.CODPRODUCTO " & vbCrLf & _
            " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
                   "SET @CONTADOR = @CONTADOR + 10 " & vbCrLf & _
                   "SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA) " & vbCrLf & _
                   "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbCrLf & _
                   "CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, COSTOULTIMO, ESTADO) " & vbCrLf & _
                   "VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbCrLf & _
                   "@CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE(), @COSTOULTIMO,0) " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
            " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
            " /*VERIFICA SI FUERON INSERTADOS REGISTROS EN LA TABLA INVENTARIODIFERENCIA*/ " & vbCrLf & _
            " IF @CONTADOR > 0 AND @TIPOINVENTARIO = 1 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
            "" & _
            " /*ACTUALIZA PRODUCTOSUCURSAL DE TODOS LOS PRODUCTOS*/ " & vbCrLf & _
                   "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0 " & vbCrLf & _
                   "WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
            " END " & vbCrLf & _
            " " & vbCrLf & _
            " SET @CONTADOR = 0 " & vbCrLf & _
            " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbCrLf & _
                   "SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
                   "D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO, " & vbCrLf & _
                   "P.CODMONEDA AS CODMONEDAPRODUCTO, I.CODMONEDA AS CODMONEDA, " & vbCrLf & _
                   "I.COTIZACION1 AS COTIZACION1, I.COTIZACION2 AS COTIZACION2  " & vbCrLf & _
                   "FROM INVENTARIODETALLE D " & vbCrLf & _
                   "INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbCrLf & _
                   "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                   "WHERE I.ESTADO = 0 " & vbCrLf & _
                   "AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                   "AND CAST(I.FECHAINVENTARIO AS DATETIME) =  @FECHACIERRE " & vbCrLf & _
                   "AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
            " OPEN CURSOR_INVENTARIO " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO, @CODMONEDAPRODUCTO, @CODMONEDA, @COTIZACION1, @COTIZACION2 " & vbCrLf & _
            " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
                   "SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
                   "IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                   "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                   "BEGIN " & vbCrLf & _
                       "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf & _
                       "VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, 0, @FECHACIERRE, GETDATE()) " & vbCrLf & _
                   "END " & vbCrLf & _
                   "ELSE " & vbCrLf & _
                   "BEGIN " & vbCrLf & _
                       "IF @TIPOINVENTARIO = 1 " & vbCrLf & _
                       "BEGIN " & vbCrLf & _
                           "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbCrLf & _
                           "/*STOCKINICIAL = STOCKINICIAL + @CANTIDAD,*/ " & vbCrLf & _
                           "FECGRA = GETDATE() " & vbCrLf & _
                           "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                       "END " & vbCrLf & _
                       "ELSE " & vbCrLf & _
                       "BEGIN " & vbCrLf & _
                           "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                           "/*STOCKINICIAL = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1),*/" & vbCrLf & _
                           "FECGRA = GETDATE() " & vbCrLf & _
                           "WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                       "END " & vbCrLf & _
                   "END " & vbCrLf & _
                   "IF @CODMONEDA <> @CODMONEDAPRODUCTO " & vbCrLf & _
                   "BEGIN " & vbCrLf & _
                       "SET @COSTOULTIMO = ROUND(@COSTOULTIMO * @COTIZACION1 / @COTIZACION2,2)  " & vbCrLf & _
                   "END " & vbCrLf & _
                   "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                   "ULTIMOCOSTO = @COSTOULTIMO " & vbCrLf & _
                   "WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
            " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO, @CODMONEDAPRODUCTO, @CODMONEDA, @COTIZACION1, @COTIZACION2 " & vbCrLf & _
            " END " & vbCrLf & _
            " CLOSE CURSOR_INVENTARIO " & vbCrLf & _
            " DEALLOCATE CURSOR_INVENTARIO " & vbCrLf & _
            " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbCrLf & _
            " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf & _
            " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
            " AND FECHAINVENTARIO = @FECHACIERRE " & _
            " AND ESTADO = 0 " & vbCrLf & _
            " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
            " IF @CONTADOR > 0 AND @VENTASDIA = 5 " & vbCrLf & _
            " BEGIN " & vbCrLf & _
                   "DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbCrLf & _
                       "SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbCrLf & _
                       "FROM VENTASDETALLE VD " & vbCrLf & _
                       "INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
                       "WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                       "AND V.FECHAVENTA = @FECHACIERRE " & vbCrLf & _
                       "AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbCrLf & _
                       "FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                                                                "  AND I.FECHAINVENTARIO = @FECHACIERRE " & _
                                                                "  AND I.CODSUCURSAL = @CODSUCURSAL " & _
                                                                "  AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbCrLf & _
                       "GROUP BY VD.CODPRODUCTO " & vbCrLf & _
                       "ORDER BY CODPRODUCTO " & vbCrLf & vbCrLf & _
                   "OPEN CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                   "FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                   "WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                   "BEGIN " & vbCrLf & _
                       "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbCrLf & _
                       "WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                       "AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                       "FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                   "END " & vbCrLf & _
                   "CLOSE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                   "DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                   "END " & vbCrLf & _
            " SELECT @CONTADOR AS CONTADOR "

            ' contador holds the number of count lines the batch applied; the difference rows the
            ' batch wrote are read back below and turned into adjustments.
            Dim contador As Long

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                contador = Convert.ToInt64(dr.Item("CONTADOR"))
                dr.Close()
            Else
                Return 2
            End If
            ' Reads every unposted difference of this date, branch and company. Products whose
            ' found quantity exceeds stock come as ORDEN 1 with DIFERENCIA = found - stock;
            ' products below stock come as ORDEN 2 with DIFERENCIA = stock - found, so the
            ' quantity is positive and the direction lives in ORDEN. Equal quantities are left
            ' out. Example: found 12 with stock 9 gives ORDEN 1 and 3; found 4 with stock 9 gives
            ' ORDEN 2 and 5.
            Dim dt As New DataTable
            dt.Rows.Clear()
            sql = ""
            sql = "/*Ajuste Positivo*/" & vbCrLf & _
                  " SELECT 1 AS ORDEN, C.CODSUCURSAL AS CODSUCURSAL, CONVERT(VARCHAR(10),C.FECHACIERRE,103) AS FECHACIERRE, " & vbCrLf & _
                  " C.CODPRODUCTO AS CODPRODUCTO,  C.CANTIDADENCONTRADA AS CANTIDADENCONTRADA, " & vbCrLf & _
                  " C.STOCKACTUAL AS STOCKACTUAL, C.CANTIDADENCONTRADA - C.STOCKACTUAL  AS DIFERENCIA, 'AJUSTE + ' AS TIPO, " & vbCrLf & _
                  " C.COSTOPPALCIERRE AS COSTOPP, C.COSTOULTIMO AS COSTOULTIMO, C.CODDIFERENCIA AS CODDIFERENCIA  " & vbCrLf & _
                  " FROM INVENTARIODIFERENCIA C " & vbCrLf & _
                  " WHERE C.CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
                  " AND C.ESTADO = 0 " & vbCrLf & _
                  " AND C.FECHACIERRE = CAST('" & Replace(fecha, "'", "''") & "' AS DATETIME) " & vbCrLf & _
                  " AND C.CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
                  " AND C.CANTIDADENCONTRADA > C.STOCKACTUAL " & vbCrLf & _
                  " UNION ALL /*Ajuste Negativo*/" & vbCrLf & _
                  " SELECT 2 AS ORDEN, C.CODSUCURSAL AS CODSUCURSAL, CONVERT(VARCHAR(10),C.FECHACIERRE,103) AS FECHACIERRE, " & vbCrLf & _
                  " C.CODPRODUCTO AS CODPRODUCTO,  C.CANTIDADENCONTRADA AS CANTIDADENCONTRADA, " & vbCrLf & _
                  " C.STOCKACTUAL AS STOCKACTUAL, C.STOCKACTUAL - C.CANTIDADENCONTRADA AS DIFERENCIA, 'AJUSTE - ' AS TIPO, " & vbCrLf & _
                  " C.COSTOPPALCIERRE COSTOPP, C.COSTOULTIMO AS COSTOULTIMO, C.CODDIFERENCIA AS CODDIFERENCIA " & vbCrLf & _
                  " FROM INVENTARIODIFERENCIA C " & vbCrLf & _
                  " WHERE C.CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
                  " AND C.ESTADO = 0 " & vbCrLf & _
                  " AND C.FECHACIERRE = CAST('" & Replace(fecha, "'", "''") & "' AS DATETIME) " & vbCrLf & _
                  " AND C.CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
                  " AND C.CANTIDADENCONTRADA < C.STOCKACTUAL " & vbCrLf & _
                  " ORDER BY ORDEN " & vbCrLf
            ' ORDER BY ORDEN puts every positive row before every negative one, which the loop
            ' relies on: it opens one AJUSTE header at the first ORDEN 1 row and another at the
            ' first ORDEN 2 row, and every row is attached to the header opened last.
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            Dim rt As Integer
            Dim i As Integer
            Dim fila As Integer
            Dim codigoAjusteSumar As Long
            Dim filaMenos As Integer

            ' fila and filaMenos record whether the positive and the negative header already
            ' exist, codigoAjusteSumar is the header lines are written to, and rt is the line
            ' number, reset so each header's lines start at 1.
            codigoAjusteSumar = 0
            fila = 0
            filaMenos = 0
            rt = 0
            For i = 0 To dt.Rows.Count - 1
                ' Creates the AI+ header with TIPOAJUSTE 1, the local currency, today's rates and
                ' a zero total that the line inserts build up. CODAJUSTE is MAX + 1 over the whole
                ' AJUSTE table; NUMAJUSTE starts at the highest number of this company's AI+
                ' documents plus 1, or 1 if there are none, and steps up while that number is
                ' already taken. The comprobante and concept codes are looked up by NUMTIPOCOMPRO
                ' 'AI+' and NUMCONCEPTO '04' for this company.
                If dt.Rows(i).Item("ORDEN") = 1 And fila = 0 Then
                    rt = 0
                    sql = ""
                    sql = "DECLARE @EXISTE INTEGER, @CODEMPRESA NUMERIC(9), @CODSUCURSAL NUMERIC(9), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO NUMERIC(18), @COMPROBANTEAJUSTEMAS NUMERIC(9), @COMPROBANTEAJUSTEMENOS NUMERIC(9), @CONCEPTOAJUSTE NUMERIC(9) " & vbCrLf & _
                          "SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
                          "SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
                          "SET @COMPROBANTEAJUSTEMAS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI+' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                          "SET @COMPROBANTEAJUSTEMENOS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI-' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                          "SET @CONCEPTOAJUSTE = (SELECT MAX(CODCONCEPTO) FROM CONCEPTO WHERE NUMCONCEPTO = '04' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                          "SET @CODIGO = (SELECT ISNULL(MAX(CODAJUSTE), 0) + 1 FROM AJUSTE) " & vbCrLf & _
                          "SET @CONDICION = 10 " & vbCrLf & _
                          "SET @NUMORDEN = ISNULL((SELECT MAX(NUMAJUSTE) + 1 FROM AJUSTE A WHERE A.CODEMPRESA = @CODEMPRESA AND A.CODCOMPROBANTE = @COMPROBANTEAJUSTEMAS),1) " & vbCrLf & _
                          "WHILE @CONDICION = 10 " & vbCrLf & _
                           "	BEGIN " & vbCrLf & _
                          "		SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE        WHERE CODEMPRESA = @CODEMPRESA AND NUMAJUSTE = @NUMORDEN AND CODCOMPROBANTE = @COMPROBANTEAJUSTEMAS " & vbCrLf & _
                           "		IF @EXISTE = 0 " & vbCrLf & _
                           "			BEGIN " & vbCrLf & _
                           "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
                           "				SET @CONDICION=20 " & vbCrLf & _
                           "			END " & vbCrLf & _
                           "		ELSE " & vbCrLf & _
                           "			BEGIN " & vbCrLf & _
                           "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                           "			END " & vbCrLf & _
                           "		END " & vbCrLf & _
                           "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
                           "NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & vbCrLf & _
                           "VALUES (@CODIGO," & codigoMonedaLocal & ", " & codigoUsuario & ", @CODEMPRESA, @CODSUCURSAL, @COMPROBANTEAJUSTEMAS, " & vbCrLf & _
                           " @NUMEROCOMPROBANTE, '" & Replace(fecha, "'", "''") & "', @CONCEPTOAJUSTE, 1, " & cotizacionDolar & ", " & cotizacionReales & ", 0, GETDATE()) " & vbCrLf & _
                           "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codigoAjusteSumar = Convert.ToInt64(dr.Item("CODIGO"))
                        dr.Close()

                        fila = 1
                    End If
                ElseIf dt.Rows(i).Item("ORDEN") = 2 And filaMenos = 0 Then
                    rt = 0
                    sql = ""
                    sql = "DECLARE @EXISTE INTEGER, @CODEMPRESA NUMERIC(9), @CODSUCURSAL NUMERIC(9), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO NUMERIC(18), @COMPROBANTEAJUSTEMAS NUMERIC(9), @COMPROBANTEAJUSTEMENOS NUMERIC(9), @CONCEPTOAJUSTE NUMERIC(9) " & vbCrLf & _
                          "SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
                          "SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
                          "SET @COMPROBANTEAJUSTEMAS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI+' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                          "SET @COMPROBANTEAJUSTEMENOS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI-' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                          "SET @CONCEPTOAJUSTE = (SELECT MAX(CODCONCEPTO) FROM CONCEPTO WHERE NUMCONCEPTO = '04' AND CODEMPRESA = @CODEMPRESA) " & vbCrLf & _
                          "SET @CODIGO = (SELECT ISNULL(MAX(CODAJUSTE), 0) + 1 FROM AJUSTE) " & vbCrLf & _
                          "SET @CONDICION = 10 " & vbCrLf & _
                          "SET @NUMORDEN = ISNULL((SELECT MAX(NUMAJUSTE) + 1 FROM AJUSTE A WHERE A.CODEMPRESA = @CODEMPRESA AND A.CODCOMPROBANTE = @COMPROBANTEAJUSTEMENOS),1) " & vbCrLf & _
                          "WHILE @CONDICION = 10 " & vbCrLf & _
                           "	BEGIN " & vbCrLf & _
                          "		SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE        WHERE CODEMPRESA = @CODEMPRESA AND NUMAJUSTE = @NUMORDEN AND CODCOMPROBANTE = @COMPROBANTEAJUSTEMENOS " & vbCrLf & _
                           "		IF @EXISTE = 0 " & vbCrLf & _
                           "			BEGIN " & vbCrLf & _
                           "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
                           "				SET @CONDICION=20 " & vbCrLf & _
                           "			END " & vbCrLf & _
                           "		ELSE " & vbCrLf & _
                           "			BEGIN " & vbCrLf & _
                           "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                           "			END " & vbCrLf & _
                           "		END " & vbCrLf & _
                           "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, " & vbCrLf & _
                           "NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & vbCrLf & _
                           "VALUES (@CODIGO," & codigoMonedaLocal & ", " & codigoUsuario & ", @CODEMPRESA, @CODSUCURSAL, @COMPROBANTEAJUSTEMENOS, " & vbCrLf & _
                           " @NUMEROCOMPROBANTE, '" & Replace(fecha, "'", "''") & "', @CONCEPTOAJUSTE, 0, " & cotizacionDolar & ", " & cotizacionReales & ", 0, GETDATE()) " & vbCrLf & _
                           "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codigoAjusteSumar = Convert.ToInt64(dr.Item("CODIGO"))
                        dr.Close()
                        filaMenos = 1
                    End If
                End If
                rt = rt + 1
                sql = ""
                ' DIFERENCIA and the two costs are numeric columns turned into text by the current
                ' culture, then given the same comma-to-point rewrite so they can be spliced into
                ' the SQL as literals.
                cantidad = dt.Rows(i).Item("DIFERENCIA")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costopromedio = dt.Rows(i).Item("COSTOPP")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costo = dt.Rows(i).Item("COSTOULTIMO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                ' Each row writes one AJUSTEDETALLE line and adds ROUND(COSTOPP * DIFERENCIA, 0)
                ' to its header's TOTALCOSTOAJUSTE, so the total is a sum of per-line rounded
                ' amounts: a difference of 3 at a cost of 12.50 adds 38, since 37.5 rounds away
                ' from zero.
                sql += "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, " & _
                                                  "COSTOULTIMO, LINEANUMERO) VALUES (" & dt.Rows(i).Item("Codproducto") & ", " & _
                                                  "" & codigoAjusteSumar & ", " & "" & _
                                                  "" & cantidad & ", " & _
                                                  "" & costopromedio & ", " & costo & ", " & rt & ") " & vbCrLf & _
                                        " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + ROUND(" & costopromedio & " * " & cantidad & ",0) " & _
                                        " WHERE CODAJUSTE = " & codigoAjusteSumar & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Every difference row read above is marked ESTADO 1 only after all lines are written,
            ' so a later close of the same date does not book it again; this commits or rolls back
            ' together with the close itself.
            For i = 0 To dt.Rows.Count - 1
                sql = ""
                sql = "UPDATE INVENTARIODIFERENCIA SET ESTADO = 1 " & _
                       " WHERE CODDIFERENCIA = " & dt.Rows(i).Item("CODDIFERENCIA") & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            auditoria.InsertarMovimiento("Inventario", _
            funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), _
            "CIERRE DE INVENTARIO PARCIAL ", "", "", "", "", fecha, Now.ToShortDateString, _
            "", "0", 0, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)

            ' The commit covers the batch, the adjustment documents, the difference status updates
            ' and the audit write; the status mapping after it is the same as in
            ' CierreInventarioGeneral.
            myTrans.Commit()
            If contador = 2 Then
                contador = 3
            End If
            If contador = 0 Then
                contador = 2
            End If

            Return contador
        Catch ex As Exception
            MsgBox(ex.ToString)
            myTrans.Rollback("CerrarInventario")
            Return -1
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Undoes the bookkeeping of a general close for a branch and returns True, or False after
    ''' showing the error and rolling back. It reopens the type 1 counts dated
    ''' fechaInventarioActual, deletes that date's type 1 difference rows, and points
    ''' ULTIMOINVENTARIO and STOCKINICIAL back at the earlier close fechaInventarioAnterior.
    ''' CANTIDAD in PRODUCTOSUCURSAL and the costs in PRODUCTOS are not changed here.
    ''' </summary>
    Public Function EliminarCierre(ByVal codSucursal As Long, ByVal fechaInventarioActual As String, ByVal fechaInventarioAnterior As String, ByVal CODEMPRESA As Long, ByVal CODUSUARIO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCierreInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            ' Both dates are bound once and stay on cmd for all four statements. A Nothing date
            ' becomes an empty string, which CAST AS DATETIME reads as 1900-01-01, so it matches
            ' no real close.
            cmd.Parameters.AddWithValue("@pFechaActual", If(fechaInventarioActual, ""))
            cmd.Parameters.AddWithValue("@pFechaAnterior", If(fechaInventarioAnterior, ""))
            sql = ""
            ' Every product row of the branch gets the previous close date, whether or not it
            ' appeared in the count being undone.
            sql = " UPDATE PRODUCTOSUCURSAL SET ULTIMOINVENTARIO = CAST(@pFechaAnterior AS DATETIME) " & _
                  " WHERE CODSUCURSAL = " & codSucursal & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' STOCKINICIAL is rebuilt per product as the total found quantity in the type 1
            ' differences of the previous close, or 0 when that close has no row for the product.
            ' Example: two rows of 6 and 4 for one product give 10.
            sql = " UPDATE PRODUCTOSUCURSAL SET STOCKINICIAL = ISNULL((SELECT SUM(CANTIDADENCONTRADA) " & _
                  " FROM INVENTARIODIFERENCIA WHERE CODSUCURSAL = " & codSucursal & " AND FECHACIERRE = CAST(@pFechaAnterior AS DATETIME) " & _
                  " AND INVENTARIODIFERENCIA.TIPOINVENTARIO = 1 " & _
                  " AND PRODUCTOSUCURSAL.CODPRODUCTO = INVENTARIODIFERENCIA.CODPRODUCTO), 0) " & _
                  " WHERE CODSUCURSAL = " & codSucursal & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " UPDATE INVENTARIO SET ESTADO = 0 " & _
                  " WHERE CODSUCURSAL = " & codSucursal & _
                  " AND TIPOINVENTARIO = 1  " & _
                  " AND FECHAINVENTARIO = CAST(@pFechaActual AS DATETIME) "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Only the type 1 difference rows of the current close date are removed; those of the
            ' previous close stay, and the STOCKINICIAL rebuild above reads them.
            sql = "DELETE FROM INVENTARIODIFERENCIA " & _
                  " WHERE CODSUCURSAL = " & codSucursal & _
                  " AND TIPOINVENTARIO = 1 " & _
                  " AND FECHACIERRE = CAST(@pFechaActual AS DATETIME) "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '****************************AUDITORIA******************************************
            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, CODEMPRESA), vbCrLf & "ELIMINAR CIERRE DE INVENTARIO GENERAL ", "", "", "", "", fechaInventarioActual, Now.ToShortDateString, "", "0", 0, 0, 0, 1, CODUSUARIO, CODEMPRESA, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarCierreInventario")
            Catch exc As SqlException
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
    ''' Reverses a partial close for a branch and date and returns True, or False after showing the
    ''' error and rolling back. Each adjustment of that date, branch and company with ESTADO 1 has
    ''' its quantities undone in PRODUCTOSUCURSAL and is then deleted with its lines; after that,
    ''' the type 0 counts of the date are reopened and their difference rows deleted.
    ''' </summary>
    Public Function EliminarCierreParcial(ByVal codSucursal As Long, ByVal fechaInventarioActual As String, ByVal fechaInventarioAnterior As String, ByVal codEmpresa As Long, ByVal CodUSUARIO As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCierreInvParcial")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim i As Integer
        Dim j As Integer
        Dim dtAjustes As New DataTable
        Dim dtAjustesDt As New DataTable
        dtAjustes.Rows.Clear()
        dtAjustesDt.Rows.Clear()
        Try
            cmd.Parameters.Clear()
            ' The single bound date serves the adjustment queries, the ESTADO update and the
            ' delete alike; a Nothing date becomes an empty string.
            cmd.Parameters.AddWithValue("@pFechaActual", If(fechaInventarioActual, ""))
            sql = ""
            sql = " SELECT A.CODAJUSTE AS CODAJUSTE, A.TIPOAJUSTE AS TIPOAJUSTE " & _
                  " FROM AJUSTE A " & _
                  " WHERE A.ESTADO = 1 AND A.FECHAAJUSTE = @pFechaActual " & _
                  " AND A.CODSUCURSAL = " & codSucursal & " " & _
                  " AND A.CODEMPRESA = " & codEmpresa & " "
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtAjustes)
            ' Adjustments are handled one at a time: each one's lines are loaded into dtAjustesDt,
            ' which is cleared first so the lines of the previous adjustment are not applied
            ' again.
            For i = 0 To dtAjustes.Rows.Count - 1
                sql = ""
                dtAjustesDt.Rows.Clear()
                sql = " SELECT AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADAJUSTE AS CANTIDAD " & _
                      " FROM AJUSTE A " & _
                      " INNER JOIN AJUSTEDETALLE AD ON AD.CODAJUSTE = A.CODAJUSTE " & _
                      " WHERE A.ESTADO = 1 AND A.FECHAAJUSTE = @pFechaActual " & _
                      " AND A.CODSUCURSAL = " & codSucursal & " " & _
                      " AND A.CODEMPRESA = " & codEmpresa & _
                      " AND A.CODAJUSTE = " & dtAjustes.Rows(i).Item("CODAJUSTE") & " "
                cmd.CommandText = sql
                da = New SqlDataAdapter(cmd)
                da.Fill(dtAjustesDt)
                ' TIPOAJUSTE 1 is treated as an increase, so its quantities are subtracted from
                ' branch stock; any other value is added back. Example: a TIPOAJUSTE 1 line of 3
                ' on a stock of 12 leaves 9.
                If dtAjustes.Rows(i).Item("TIPOAJUSTE") = 1 Then
                    For j = 0 To dtAjustesDt.Rows.Count - 1
                        sql = ""
                        ' CANTIDADAJUSTE comes back as text in the current culture and is
                        ' rewritten to point-decimal before being spliced into the UPDATE.
                        cantidad = dtAjustesDt.Rows(j).Item("CANTIDAD")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & dtAjustesDt.Rows(j).Item("Codproducto") & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Next
                Else
                    For j = 0 To dtAjustesDt.Rows.Count - 1
                        sql = ""
                        cantidad = dtAjustesDt.Rows(j).Item("CANTIDAD")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & dtAjustesDt.Rows(j).Item("Codproducto") & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Next
                End If
                sql = ""
                ' Lines are deleted before their header, and only after that adjustment's stock
                ' effect has been undone.
                sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & dtAjustes.Rows(i).Item("CODAJUSTE") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                sql = ""
                sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & dtAjustes.Rows(i).Item("CODAJUSTE") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            ' This reversal reopens and clears only TIPOINVENTARIO 0 rows of the date, while
            ' EliminarCierre handles type 1.
            sql = " UPDATE INVENTARIO SET ESTADO = 0 " & _
                  " WHERE CODSUCURSAL = " & codSucursal & _
                  " AND TIPOINVENTARIO = 0 " & _
                  " AND FECHAINVENTARIO = CAST(@pFechaActual AS DATETIME) "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "DELETE FROM INVENTARIODIFERENCIA " & _
                  " WHERE CODSUCURSAL = " & codSucursal & _
                  " AND TIPOINVENTARIO = 0 " & _
                  " AND FECHACIERRE = CAST(@pFechaActual AS DATETIME) "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '****************************AUDITORIA******************************************
            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), vbCrLf & "ELIMINAR CIERRE DE INVENTARIO PARCIAL ", "", "", "", "", fechaInventarioActual, Now.ToShortDateString, "", "0", 0, 0, 0, 1, CodUSUARIO, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarCierreInvParcial")
            Catch exc As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
