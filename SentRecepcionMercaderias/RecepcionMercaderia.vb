' Records goods received against purchases as remission documents, adjusts branch stock for them,
' and answers the queries that screens use to show purchases, remissions, sales deliveries,
' budgets and product totals. Each method opens its own connection through ser and reuses the
' class fields sql, cmd, dr, da, ds and cnn, so two calls on one instance overwrite each other's
' state. Writing methods build SQL text, bind quantities as parameters, and close the connection
' before returning. Methods that return a reader open it with CommandBehavior.CloseConnection, so
' the caller closes the connection by closing the reader. insertarRemisionCompra and Modificar
' wrap their statements in a transaction; Eliminar and Anular run each statement on its own.
Imports System.Data.SqlClient
Imports System.Globalization
Imports SentAuditoria
Public Class RecepcionMercaderia

    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    ''' <summary>
    ''' Connection helper. Most methods replace it with a new instance before calling Abrir, and the
    ''' same connection is later handed back to Cerrar to close it.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' max is used only for MaximoMas1 in Modificar, which derives the next delivery code on the
    ''' open connection. sentFuncion serves the lookups Validar_Tabla, Validar_Tabla_Sin_Empresa and
    ''' Descripcion_Tabla.
    ''' </summary>
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim codA As Long, costo_promedio As Decimal
    Dim ds As DataSet
    ''' <summary>
    ''' insertarRemisionCompra and Modificar declare their own local cmd and myTrans, which hide
    ''' these fields inside those two methods.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' es-PY culture used to parse the current time into b. The second argument True makes it
    ''' follow user overrides of that culture.
    ''' </summary>
    Dim formato As New CultureInfo("es-PY", True)
    ''' <summary>
    ''' b holds the timestamp taken at the start of insertarRemisionCompra and Modificar. strFecha
    ''' is its text form, which is written into the FECGRA columns.
    ''' </summary>
    Dim fecha, b As DateTime
    ''' <summary>
    ''' Filled by drDetalleCheck3. A caller must assign a DataTable here first, because that method
    ''' clears its rows before filling it and returns this same instance.
    ''' </summary>
    Public dtCodigo As DataTable
    ''' <summary>
    ''' Connection passed to ser.Abrir by DsRecorrerDetalleRemision and drDetallecompro, then used
    ''' as their command connection and closed through ser.Cerrar.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    ''' <summary>
    ''' Reused by every DsRecorrerDetalleRemision call. Its rows are cleared and refilled each time,
    ''' so a table returned earlier changes when the method runs again.
    ''' </summary>
    Dim dtDetalle As New DataTable
    ''' <summary>
    ''' Writes the audit movement for insertarRemisionCompra and Eliminar.
    ''' </summary>
    Dim auditoria As New Auditoria

    ''' <summary>
    ''' Creates one purchase remission with its lines and adds the received quantities to branch
    ''' stock, all inside one transaction on a new connection. Returns the new CODREMISIONCOMPRA, or
    ''' 0 when NuevaEntrega is False or any step fails. Each row of detalles must carry CodProducto,
    ''' CantidadRecibida, CantidadARecibir, TotalRecepcion and CantidadCompra. Only CantidadARecibir
    ''' decides what is written, and rows whose value is 0 or less are skipped in both the line pass
    ''' and the stock pass.
    ''' </summary>
    Public Function insertarRemisionCompra(codCompra As Long, codEmpresa As Long, codSucursal As Long, CodComprobante As Integer, codUsuario As Long, codProveedor As Long, fechaRecepcion As String, detalles As DataTable, codigo_ip2 As String, NuevaEntrega As Boolean, NumeroRemision As String, FechaTermino As String, codcomprobante_remision As Long, numsucursalpertenece As String, NroTimbradofac As String, nroTimbrado As String, IpMaquina As String, Observacion As String) As Long
        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim codigo_sucursal As Integer

        Dim CodRecepcion As Long
        Dim NumRecepcion As String
        Dim Cant_recibida, total_recepcion, cantidad_recepcion As Decimal
        Dim actualizar As Boolean = False
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        ' Every statement sent through cmd, the audit call included, runs inside this transaction.
        ' A Rollback in the Catch therefore undoes the header, the lines and the stock changes
        ' together.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "RecepcionMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        ' b is assigned twice. The second line replaces the first by parsing the text of Now back
        ' with the es-PY culture, and strFecha then takes b as text for the FECGRA parameters.
        b = CDate(Format(Now, "dd/MM/yyyy"))
        b = Date.Parse(Now, formato)
        strFecha = b
        ' A CodComprobante of 0 sets both the reception date and the end date to today's short
        ' date, ignoring the values passed in.
        If CodComprobante = 0 Then
            fechaRecepcion = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
        End If
        Dim comprobante_remision As String = CStr(codcomprobante_remision)
        ' A zero comprobante code is written as the SQL literal NULL in the header insert. Any
        ' other value is concatenated as its digits, so 5 becomes the text 5.
        If codcomprobante_remision = 0 Then
            comprobante_remision = "NULL"
        End If
        If NuevaEntrega Then
            sql = ""
            ' The batch sets the next header key to the highest CODREMISIONCOMPRA plus 1 (41
            ' becomes 42, and an empty table gives 1). It then inserts the header and selects that
            ' key together with the remission number so the reader below can pick them up. Text
            ' values arrive as parameters, while the numeric keys are concatenated into the text.
            ' The NROTIMBRADO column receives nroTimbrado through @NROTIMBRADOREMISION.
            sql = "declare @EXISTE numeric(18), " & vbCrLf &
                "@CODREMISION numeric(9), @CONDICION integer, " & vbCrLf &
                "@NUMEROREMISION varchar(20), " & vbCrLf &
                "@NUMORDEN numeric(18), " & vbCrLf &
                "@NUMSUCURSAL char(3), " & vbCrLf &
                "@NROTIMBRADO char(3), " & vbCrLf &
                "@TIMBRADO char(20) " & vbCrLf &
                "SET @NUMSUCURSAL = @NUMSUCURSALPERTENECE" & vbCrLf &
                "SET @CODREMISION = (select isnull(max(CODREMISIONCOMPRA),0)+1 from REMISIONCOMPRAS)" & " SET @CONDICION = 10 " & vbCrLf &
                "SET @NUMEROREMISION = @NUMREMISION" & vbCrLf &
                "SET @NROTIMBRADO = @NROTIMBRADOFAC " & vbCrLf &
                "INSERT INTO REMISIONCOMPRAS(CODREMISIONCOMPRA, CODCOMPRA, CODSUCURSAL, FECHARECEPCION, CODUSUARIO, CODEMPRESA, " & vbCrLf &
                "FECGRA, NUMREMISION, FECHATERMINO, CODCOMPROBANTE, OBSERVACION, NROTIMBRADO, CODPROVEEDOR) " & vbCrLf &
                "values(@CODREMISION, " & codCompra & "," & codSucursal & ", @FECHARECEPCION, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf &
                "@FECGRA, @NUMEROREMISION, @FECHATERMINO," & comprobante_remision & ", " & vbCrLf & "@OBSERVACION, @NROTIMBRADOREMISION," & codProveedor & ") " & vbCrLf &
                " SELECT ISNULL(@CODREMISION, 0) AS CODIGO, @NUMEROREMISION AS NUMERO " & vbCrLf

            Try
                cmd.CommandText = sql
                ' Each If(x, "") turns a Nothing argument into an empty string before it is bound.
                ' The spaces added around the two date values are sent as part of their text.
                cmd.Parameters.AddWithValue("@NUMSUCURSALPERTENECE", If(numsucursalpertenece, ""))
                cmd.Parameters.AddWithValue("@NUMREMISION", If(NumeroRemision, ""))
                cmd.Parameters.AddWithValue("@NROTIMBRADOFAC", If(NroTimbradofac, ""))
                cmd.Parameters.AddWithValue("@FECHARECEPCION", " " & fechaRecepcion)
                cmd.Parameters.AddWithValue("@FECGRA", strFecha & " ")
                cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
                cmd.Parameters.AddWithValue("@OBSERVACION", If(Observacion, ""))
                cmd.Parameters.AddWithValue("@NROTIMBRADOREMISION", If(nroTimbrado, ""))
                ' A returned row means the header was inserted. Its key becomes the method's
                ' result, and actualizar is set, which later decides between committing and
                ' returning 0.
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    CodRecepcion = dr("CODIGO")
                    NumRecepcion = dr("NUMERO")
                    actualizar = True
                    dr.Close()
                End If
                ' The first pass over detalles writes one line per row with a positive
                ' CantidadARecibir. LINEANUMERO is the row index plus 1, so skipping the second of
                ' three rows gives line numbers 1 and 3.
                For i = 0 To detalles.Rows.Count - 1
                    Dim cod_producto = CLng(detalles.Rows(i)("CodProducto"))
                    Dim cantidad_a_entregar_actualizar As String
                    ' CantidadRecibida, TotalRecepcion and CantidadCompra are converted here even
                    ' though only CantidadARecibir is written. Each must therefore hold a value
                    ' CDec accepts; a DBNull in any of them throws and rolls back the whole
                    ' reception.
                    cantidad_recepcion = CDec(detalles.Rows(i)("CantidadRecibida"))
                    cantidad_a_entregar_actualizar = CStr(detalles.Rows(i)("CantidadRecibida"))
                    Cant_recibida = CDec(detalles.Rows(i)("CantidadARecibir"))
                    Dim cantidad_rec As String = CStr(detalles.Rows(i)("CantidadARecibir"))
                    total_recepcion = CDec(detalles.Rows(i)("TotalRecepcion"))
                    Dim cantidad_comprada = CDec(detalles.Rows(i)("CantidadCompra"))
                    codigo_sucursal = codSucursal
                    ' CDbl reads the raw text with the current culture, before normalisation, and
                    ' only rows above zero go on.
                    If CDbl(cantidad_rec) > 0 Then


                        ' Turns locale text into invariant form. Periods (Chr(46)) are removed as
                        ' thousands separators and the comma becomes the decimal point, so
                        ' "1.234,50" becomes "1234.50" and parses to 1234.50. Text already using a
                        ' period as its decimal point, such as "2.5", loses it and becomes 25.
                        cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(Chr(46), "")
                        cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(",", ".")
                        cantidad_rec = cantidad_rec.Replace(Chr(46), "")
                        cantidad_rec = cantidad_rec.Replace(",", ".")
                        sql = ""
                        sql = "INSERT INTO REMISIONCOMPRASDETALLE(CODREMISIONCOMPRA,CODPRODUCTO,CANTIDAD,LINEANUMERO) " & vbCrLf &
                            "VALUES (" & CodRecepcion & ",@CODPRODUCTO, @CANTIDAD," & i & " + 1) " & "" & vbCrLf

                        cmd.CommandText = sql
                        ' Clear drops the header parameters left over from the batch before the
                        ' line parameters are added.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                        cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad_rec, CultureInfo.InvariantCulture))
                        cmd.ExecuteNonQuery()
                    End If
                Next
                Dim codStock As Long
                ' The second pass repeats the same row filter and normalisation, this time moving
                ' stock. A product with no PRODUCTOSUCURSAL row at this branch gets one inserted,
                ' with the received quantity as CANTIDAD and 0 as STOCKINICIAL. Otherwise the
                ' received quantity is added to the existing CANTIDAD, so stock 10 with 3 received
                ' becomes 13.
                For i = 0 To detalles.Rows.Count - 1
                    Dim codigo_producto = CLng(detalles.Rows(i)("CodProducto"))
                    Dim cantidad_a_entregar_actualizar As String
                    cantidad_recepcion = CDec(detalles.Rows(i)("CantidadRecibida"))
                    cantidad_a_entregar_actualizar = CStr(detalles.Rows(i)("CantidadRecibida"))
                    Cant_recibida = CDec(detalles.Rows(i)("CantidadARecibir"))
                    Dim cantidad_rec As String = CStr(detalles.Rows(i)("CantidadARecibir"))

                    total_recepcion = CDec(detalles.Rows(i)("TotalRecepcion"))
                    Dim cantidad_comprada = CDec(detalles.Rows(i)("CantidadCompra"))
                    codigo_sucursal = codSucursal
                    If CDbl(cantidad_rec) > 0 Then


                        cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(Chr(46), "")
                        cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(",", ".")

                        cantidad_rec = cantidad_rec.Replace(Chr(46), "")
                        cantidad_rec = cantidad_rec.Replace(",", ".")

                        codStock = 0
                        ' A result of 0 from this lookup is taken to mean the product has no stock
                        ' row at this branch, which selects the INSERT below.
                        codStock = sentFuncion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "PRODUCTOSUCURSAL",
                                                                         " CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO",
                                                                         detalles.Rows(i)("Codproducto"))

                        If codStock = 0 Then
                            sql = ""
                            sql = "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL,ULTIMOINVENTARIO,FECGRA) " &
                                  "VALUES (@CODPRODUCTO," & codSucursal & ",@CANTIDAD,0,@ULTIMOINVENTARIO,@FECGRA)"
                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                        End If
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                        cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad_rec, CultureInfo.InvariantCulture))
                        ' All four parameters are added for both statement forms, though the
                        ' UPDATE references only @CANTIDAD and @CODPRODUCTO. On insert,
                        ' ULTIMOINVENTARIO receives the reception date text.
                        cmd.Parameters.AddWithValue("@ULTIMOINVENTARIO", If(fechaRecepcion, ""))
                        cmd.Parameters.AddWithValue("@FECGRA", strFecha & " ")
                        cmd.ExecuteNonQuery()
                    End If
                Next
              
                '****************************************nueva entrega
            Catch ex As Exception
                ' A failure in the header, line or stock steps shows the exception, rolls back,
                ' closes the connection and returns 0.
                MsgBox(ex.ToString)
                myTrans.Rollback()
                ser.Cerrar(cnn)
                insertarRemisionCompra = 0
                Exit Function
            End Try

        End If


        ' actualizar stays False when NuevaEntrega is False or the header batch returned no row.
        ' The connection is then closed with no commit.
        If actualizar = False Then
            ser.Cerrar(cnn)
            insertarRemisionCompra = 0
        Else

            ' Parameters are cleared so the audit helper receives cmd empty but still bound to the
            ' open transaction. It is given the branch and comprobante descriptions, the remission
            ' number and the count of detail rows, and it runs before Commit.
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("RecepcionCompras",
                                          sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL",
                                          "CODSUCURSAL", codSucursal, codEmpresa),
                                          sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE",
                                          "CODCOMPROBANTE", CodComprobante, codEmpresa) & " ",
                                          NumeroRemision & " ", "", "", "", fechaRecepcion, Now.ToShortDateString, Observacion, "",
                                          detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            ser.Cerrar(cnn)
            ' The result is the header key read back from the batch.
            insertarRemisionCompra = CodRecepcion
        End If

    End Function


    ''' <summary>
    ''' Removes a purchase remission. It subtracts each row's CantidadARecibir from branch stock,
    ''' reads the remission number and reception date for the audit, deletes the lines and then the
    ''' header, and logs the deletion. Returns True on success and False on any exception. The
    ''' statements run without a transaction, so each takes effect as it executes, and a later
    ''' failure does not restore stock changes already made.
    ''' </summary>
    Public Function Eliminar(CodCompra As String, detalles As DataTable, codSucursal As Long, codEmpresa As Long, CodRemision As Long, ESTADO As Long, Optional CodUsuario As String = "NULL") As Boolean

        cnn = ser.Abrir()
        sql = ""

        Try

            For i = 0 To detalles.Rows.Count - 1
                Dim cantidad_a_entregar_actualizar As String
                cantidad_a_entregar_actualizar = CStr(detalles.Rows(i)("CantidadARecibir"))
                ' Same text normalisation as in insertarRemisionCompra, so "12,5" becomes "12.5".
                cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(Chr(46), "")
                cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(",", ".")
                sql = ""
                ' Stock 10 with CantidadARecibir 3 becomes 7. A product with no stock row at the
                ' branch is left untouched, because the UPDATE matches nothing.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd = New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad_a_entregar_actualizar, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.ExecuteNonQuery()
            Next

            ' Both values are read before the DELETE statements below, because the header row they
            ' come from no longer exists afterwards.
            Dim numRemision = sentFuncion.Validar_Tabla("NUMREMISION", "REMISIONCOMPRAS", "CODREMISIONCOMPRA", CodRemision, codEmpresa, "")
            Dim fecRecepcion = sentFuncion.Validar_Tabla("FECHARECEPCION", "REMISIONCOMPRAS", "CODREMISIONCOMPRA", CodRemision, codEmpresa, "")

            sql = ""
            ' Lines are deleted before the header, so no REMISIONCOMPRASDETALLE row is left
            ' pointing at a removed header.
            sql = " DELETE FROM REMISIONCOMPRASDETALLE " &
                  " WHERE CODREMISIONCOMPRA = " & CodRemision & " "
            cmd = New SqlCommand(sql, cnn)
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " DELETE FROM REMISIONCOMPRAS " &
                  " WHERE CODREMISIONCOMPRA = " & CodRemision & " AND CODEMPRESA = " & codEmpresa & " "
            cmd = New SqlCommand(sql, cnn)
            cmd.ExecuteNonQuery()

            ' The last cmd, still holding the header DELETE, is handed to the audit helper.
            ' CodUsuario defaults to the text "NULL" when it is not given.
            auditoria.InsertarMovimiento("RecepcionCompras",
                                         sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL",
                                         "CODSUCURSAL", codSucursal, codEmpresa),
                                         "REM",
                                         numRemision,
                                         "", "", "", fecRecepcion,
                                         Now.ToShortDateString, "", "",
                                         detalles.Rows.Count, 0, 0, 1, CodUsuario, codEmpresa, cmd)

        Catch
            ' Finally closes the connection whether the method returns False here or True below.
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Voids a sales remission. It adds each row's CantidadEntrega back to branch stock and marks
    ''' the REMISION row with ESTADO 1. Like Eliminar, it runs without a transaction, returns False
    ''' on any exception, and closes the connection in Finally.
    ''' </summary>
    Public Function Anular(CodEntrega As Long, detalles As DataTable, codSucursal As Long, codEmpresa As Long) As Boolean

        cnn = ser.Abrir()
        sql = ""

        Try

            For i = 0 To detalles.Rows.Count - 1
                Dim cantidad_a_entregar_actualizar As String
                cantidad_a_entregar_actualizar = CStr(detalles.Rows(i)("CantidadEntrega"))
                cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(Chr(46), "")
                cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(",", ".")
                sql = ""
                ' The sign is the reverse of Eliminar, because voiding a delivery puts its
                ' quantity back: stock 8 with CantidadEntrega 2 becomes 10.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd = New SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad_a_entregar_actualizar, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codproducto"))
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            ' The REMISION row is kept and flagged with ESTADO 1 rather than deleted.
            sql = " UPDATE  REMISION SET ESTADO=1 " &
                  " WHERE CODREMISION = " & CodEntrega & " AND CODEMPRESA = " & codEmpresa & " "
            cmd = New SqlCommand(sql, cnn)
            cmd.ExecuteNonQuery()

        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Saves sales delivery quantities in one transaction, and only the first row's CodEntrega
    ''' decides the path. "0" means a new delivery: it gets the next CODENTREGA, and every row is
    ''' inserted into VENTASENTREGAS using its cantidad column. Any other value updates
    ''' VENTASENTREGA under that code for every row, using CantidadEntregada. After that first pass
    ''' the loop commits, closes the connection, exits and returns True. An empty table skips the
    ''' loop, so the result is False.
    ''' </summary>
    Public Function Modificar(cod_entrega As Long, detalles As DataTable) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntragaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim cod_venta As Long

        b = Date.Parse(Now, formato)
        strFecha = b

        For i = 0 To detalles.Rows.Count - 1
            Dim codigo_detalle = CStr(detalles.Rows(i)("Codigo"))
            Dim cod_entregas = CStr(detalles.Rows(i)("CodEntrega"))

            If cod_entregas = "0" Then
                ' The next code comes from MaximoMas1 over CODENTREGA in VENTASENTREGA on cnn, and
                ' its text is spliced directly into each INSERT.
                cod_entregas = max.MaximoMas1("CODENTREGA", "VENTASENTREGA", cnn)
                For j = 0 To detalles.Rows.Count - 1
                    Dim cantidad_a_entregar_actualizar As String
                    cantidad_a_entregar_actualizar = CStr(detalles.Rows(j)("cantidad"))
                    cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(Chr(46), "")
                    cantidad_a_entregar_actualizar = cantidad_a_entregar_actualizar.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO VENTASENTREGAS (CODPRODUCTO, CODENTREGA, CANTIDAD) " & "VALUES (@CODPRODUCTO, " & cod_entregas & ", " & "" & "@CANTIDAD) "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(j)("Codproducto"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad_a_entregar_actualizar, CultureInfo.InvariantCulture))
                    cmd.ExecuteNonQuery()
                Next
            Else
                For k = 0 To detalles.Rows.Count - 1
                    Dim cantidad_entrega_modificar As String
                    cantidad_entrega_modificar = CStr(detalles.Rows(k)("CantidadEntregada"))
                    cantidad_entrega_modificar = cantidad_entrega_modificar.Replace(Chr(46), "")
                    cantidad_entrega_modificar = cantidad_entrega_modificar.Replace(",", ".")

                    sql = ""
                    ' Each row overwrites CANTIDAD rather than adding to it. A product with no row
                    ' under this delivery code is not inserted on this path.
                    sql = "UPDATE VENTASENTREGA SET CANTIDAD = @CANTIDAD WHERE CODENTREGA = " & cod_entregas & " AND CODPRODUCTO = @CODPRODUCTO"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad_entrega_modificar, CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(k)("Codproducto"))
                    cmd.ExecuteNonQuery()
                Next
            End If
            myTrans.Commit()
            ser.Cerrar(cnn)
            Modificar = True
            Exit For
        Next
    End Function

    ''' <summary>
    ''' Lists every remission code of the company, aliased as CODCOMPRA, with ISNULL turning a null
    ''' key into 0. The DataSet holds the single table filled from this SELECT, and the connection
    ''' closes after the fill.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT ISNULL(VE.CODREMISIONCOMPRA,0) as CODCOMPRA" & " FROM REMISIONCOMPRAS VE" & " WHERE VE.CODEMPRESA = " & codigo_empresa & "  /*GROUP BY VE.CODVENTA*/"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns one header row for remission codigo of purchase codigo_de_busqueda in the company.
    ''' It joins the comprobante types of both the purchase (T) and the remission (TC), plus
    ''' supplier and branch, and formats dates with style 103 as dd/mm/yyyy.
    ''' </summary>
    Public Function DsRecorrerDescripcion(codigo As Long, codigo_de_busqueda As Long, codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' The join to COMPRASDETALLE repeats the header once per purchase line. GROUP BY
        ' C.CODCOMPRA with MAX on every other column collapses those copies back to one row,
        ' because all copies carry the same values. A purchase with 3 lines yields 3 joined rows
        ' and 1 result row.
        sql = "SELECT  MAX(T.CODCOMPROBANTE)CODCOMPROBANTE,MAX(RTRIM (T.NUMTIPOCOMPRO))NUMTIPOCOMPRO,MAX(RTRIM (T.DESCOMPROBANTE)) AS DESCOMPROBANTE," & vbCrLf &
            "MAX(TC.CODCOMPROBANTE)CODCOMPROBANTERE,MAX(RTRIM (TC.NUMTIPOCOMPRO))NUMTIPOCOMPRORE,MAX(RTRIM (TC.DESCOMPROBANTE)) AS DESCOMPROBANTERE," & vbCrLf &
            "MAX(RTRIM (C.NUMCOMPRA)) AS NUMCOMPRA,C.CODCOMPRA AS CODCOMPRA,MAX(ISNULL(R.ESTADO,0)) AS ESTADO," & vbCrLf &
            "MAX(C.CODSUCURSAL)CODSUCURSAL, MAX(S.NUMSUCURSAL)NUMSUCURSAL,MAX(RTRIM (S.DESSUCURSAL)) AS DESSUCURSAL, MAX(CONVERT (VARCHAR (10), (C.FECHACOMPRA),103)) AS FECHACOMPRA, " & vbCrLf &
            "MAX(C.CODPROVEEDOR)CODPROVEEDOR ,MAX(P.NUMPROVEEDOR)NUMPROVEEDOR,  MAX((RTRIM(P.NOMBRE) + ', ' +RTRIM(P.APELLIDO)) ) AS PROVEEDOR," & vbCrLf &
            "MAX(R.CODREMISIONCOMPRA)as CODREMISION, MAX(CONVERT (VARCHAR (10), (R.FECHARECEPCION),103)) AS FECHARECEPCION," & vbCrLf &
            "MAX(CONVERT (VARCHAR (10), (R.FECHATERMINO),103)) as FECHATERMINO,MAX(R.NUMREMISION) as NUMREMISION, MAX(RTRIM(R.OBSERVACION)) AS OBSERVACION" & vbCrLf &
            "FROM REMISIONCOMPRAS R " & vbCrLf &
            "INNER JOIN TIPOCOMPROBANTE TC ON R.CODCOMPROBANTE = TC.CODCOMPROBANTE" & vbCrLf &
            "INNER JOIN COMPRAS C ON C.CODCOMPRA = R.CODCOMPRA" & vbCrLf &
            "INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA" & vbCrLf &
            "INNER JOIN PROVEEDOR P ON  P.CODPROVEEDOR = C.CODPROVEEDOR" & vbCrLf &
            "INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE" & vbCrLf &
            "INNER JOIN SUCURSAL S ON R.CODSUCURSAL = S.CODSUCURSAL" & vbCrLf &
            "WHERE C.CODCOMPRA = " & codigo_de_busqueda & " AND R.CODREMISIONCOMPRA = " & codigo & " AND C.CODEMPRESA = " & codigo_empresa & " " & vbCrLf &
            "GROUP BY C.CODCOMPRA"

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' Errors are shown in a message box and the DataSet is returned as Fill left it. The
        ' connection is closed in Finally either way.
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try


        Return ds
    End Function

    ''' <summary>
    ''' Returns the purchase header for codigo_de_busqueda with the latest remission code, reception
    ''' date (dd/mm/yyyy text) and remission number among that purchase's remissions. When none
    ''' exist, these come back as 0 and empty text.
    ''' </summary>
    Public Function DsRecorrerDescripcion2(codigo_de_busqueda As Long, codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' The purchase and company filters sit in the ON clause of the last inner join. For inner
        ' joins, that filters rows the same way a WHERE clause would.
        sql = " SELECT " & vbCrLf &
            " T.CODCOMPROBANTE,RTRIM (T.NUMTIPOCOMPRO)NUMTIPOCOMPRO,RTRIM (T.DESCOMPROBANTE) AS DESCOMPROBANTE, " & vbCrLf &
            " RTRIM (C.NUMCOMPRA) AS NUMCOMPRA,C.CODCOMPRA," & vbCrLf &
            " C.CODSUCURSAL, S.NUMSUCURSAL,RTRIM (S.DESSUCURSAL) AS DESSUCURSAL, CONVERT (VARCHAR (10), (C.FECHACOMPRA),103) AS FECHACOMPRA, " & vbCrLf &
            " P.CODPROVEEDOR ,P.NUMPROVEEDOR,  (RTRIM(P.NOMBRE) + ', ' +RTRIM(P.APELLIDO) ) AS PROVEEDOR," & vbCrLf &
            " ISNULL((SELECT MAX(R.CODREMISIONCOMPRA) AS COD " & vbCrLf &
            "         FROM REMISIONCOMPRAS R " & vbCrLf &
            "         INNER JOIN REMISIONCOMPRASDETALLE EM ON R.CODCOMPRA = C.CODCOMPRA ), 0) as CODREMISION," & vbCrLf &
            " ISNULL((SELECT MAX(CONVERT (VARCHAR (10), (R.FECHARECEPCION),103))  AS FEC " & vbCrLf &
            "         FROM REMISIONCOMPRAS R " & vbCrLf &
            "         INNER JOIN REMISIONCOMPRASDETALLE EM ON R.CODCOMPRA = C.CODCOMPRA ),'') as FECHAENTREGA," & vbCrLf &
            " ISNULL((SELECT MAX(R.NUMREMISION) AS COD FROM REMISIONCOMPRAS R " & vbCrLf &
            "         INNER JOIN REMISIONCOMPRASDETALLE EM ON r.CODCOMPRA = C.CODCOMPRA ), '') as NUMREMISION" & vbCrLf &
            " FROM COMPRAS C" & vbCrLf &
            " INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE =C.CODCOMPROBANTE  " & vbCrLf &
            " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " & vbCrLf &
            " INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR" & vbCrLf &
            " AND C.CODCOMPRA =" & codigo_de_busqueda & "  AND C.CODEMPRESA = " & codigo_empresa & " "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function



    ''' <summary>
    ''' Returns a reader over the lines of a sale (tipo 0) or of a sales budget (any other tipo).
    ''' Each line carries the quantity sold, product data, status and shipping address, plus the
    ''' delivered total, latest remission code and latest delivery date from REMISION and
    ''' REMISIONDETALLE. Both branches use the same column aliases, so callers read one set of
    ''' names. On error the exception is shown and the result is Nothing.
    ''' </summary>
    Public Function drDetalleRemision(codigo_venta As Long, tipo As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        If tipo = 0 Then
            ' STR(x,15,2) yields right-aligned text 15 wide with two decimals, so 12.5 comes back
            ' as "12.50" padded with spaces. When no remission exists, ISNULL returns 0, which
            ' arrives as the text "0".
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " & vbCrLf &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
            "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " & vbCrLf &
            "isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," & vbCrLf &
            "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf &
            "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf &
            "FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" & vbCrLf &
            "WHERE VD.CODVENTA=VE.CODVENTA" & vbCrLf &
            "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=" & codigo_venta & ""
        Else
            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " & vbCrLf &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
            "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " & vbCrLf &
            "isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," & vbCrLf &
            "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," & vbCrLf &
            "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" & vbCrLf &
            "FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" & vbCrLf &
            "WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" & vbCrLf &
            "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=" & codigo_venta & " "
        End If
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' CloseConnection ties cnn's lifetime to the returned reader. The cnn and dr fields
            ' keep pointing at them until another method reassigns them.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reader over the lines of purchase codigo_venta in LINEANUMERO order. Each line has the
    ''' purchased quantity, product data and purchase status, the total received for that product
    ''' across all remissions of the purchase, and the highest remission code and latest reception
    ''' date. Totals come back as STR text, and a product never received shows 0 and code 0.
    ''' </summary>
    Public Function drDetalleRemision2(codigo_venta As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
            sql = "SELECT CD.CODCOMPRA AS CODCOMPRA, CD.CODPRODUCTO as CODPRODUCTO, STR(CD.CANTIDADCOMPRA,15,2) as CANTIDADCOMPRA, " & vbCrLf &
                "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
                "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  ISNULL(C.ESTADO,0) AS ESTADO, " & vbCrLf &
                      "ISNULL((SELECT STR (SUM(RD.CANTIDAD),15,2) AS CANTI  FROM REMISIONCOMPRAS R " & vbCrLf &
                      "       INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA " & vbCrLf &
                      "       WHERE R.CODCOMPRA = C.CODCOMPRA AND RD.CODPRODUCTO = CD.CODPRODUCTO), 0) AS CANTIDADRECEPCION," & vbCrLf &
                      "ISNULL((SELECT MAX(R.CODREMISIONCOMPRA) AS COD FROM REMISIONCOMPRAS R " & vbCrLf &
                      "       INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA " & vbCrLf &
                      "       WHERE R.CODCOMPRA = C.CODCOMPRA AND RD.CODPRODUCTO = CD.CODPRODUCTO), 0) as CODREMISION," & vbCrLf &
                      "ISNULL((SELECT ISNULL(MAX(R.FECHARECEPCION),'') AS FEC FROM REMISIONCOMPRAS R " & vbCrLf &
                      "       INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODCOMPRA = C.CODCOMPRA " & vbCrLf &
                      "       WHERE RD.CODPRODUCTO = CD.CODPRODUCTO),'') AS FECHARECEPCION" & vbCrLf &
                      "FROM COMPRAS C " & vbCrLf &
                      "INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA " & vbCrLf &
                      "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO" & vbCrLf &
                      "WHERE C.CODCOMPRA=" & codigo_venta & " order by CD.LINEANUMERO "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reader over the delivered products of a sale (tipo 0) or a budget (other tipo), one row per
    ''' product, ordered by the MAX of VD.LINEANUMERO in each group. CANTIDADENTREGA1 is the largest
    ''' single remission quantity for the product, while CANTIDADENTREGA sums every remission of the
    ''' same sale or budget: deliveries of 4 and 6 give 6.00 and 10.00. CANTIDADVENTA is looked up
    ''' separately in the detail table and falls back to 0.
    ''' </summary>
    Public Function drDetalleVentas18(codigo_venta As Long, tipo As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        If tipo = 0 Then

            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO,-- max(str(VD.CANTIDADVENTA,15,2)) as CANTIDADVENTA, " & vbCrLf &
                "ISNULL((SELECT str(VD1.CANTIDADVENTA,15,2) FROM VENTASDETALLE VD1  WHERE VD1.CODVENTA = RE.CODVENTA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
            "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
            "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf &
            "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA1,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf &
            "MAX(RE.CODREMISION) as CODENTREGA,ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION and re1.CODVENTA = RE.CODVENTA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf &
            "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
            "FROM REMISION RE " & vbCrLf &
            "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
            "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf &
            "INNER JOIN VENTAS V ON V.CODVENTA=RE.CODVENTA" & vbCrLf &
            "INNER JOIN VENTASDETALLE VD ON  V.CODVENTA=VD.CODVENTA" & vbCrLf &
            "WHERE  V.CODVENTA =" & codigo_venta & "  " & vbCrLf &
            "GROUP BY RE.CODVENTA,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        Else
            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " & vbCrLf &
            "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
            "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
            "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf &
            "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA1,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf &
            "--MAX(RE.CODREMISION) as CODENTREGA," & vbCrLf &
            "MAX(RE.CODREMISION) as CODENTREGA,ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION and re1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA," & vbCrLf &
            "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
            "FROM REMISION RE " & vbCrLf &
            "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
            "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf &
            "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & vbCrLf &
            "INNER JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO" & vbCrLf &
            "WHERE  V.CODPRESUPUESTO =" & codigo_venta & "  " & vbCrLf &
            "GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        End If
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reader over the lines of remission codigo in purchase codigo_compra, returned only when the
    ''' purchase has a nonzero COMPRASREMISION. CANTIDADRECEPCION22 is this remission's quantity for
    ''' the product, and CANTIDADRECEPCION is the text total over all remissions of the purchase. A
    ''' purchase of 10 received as 4 then 6 shows, on the first remission, 10.00, 4 and 10.00. The
    ''' inner joins to SUCURSAL, TIPOCOMPROBANTE and EMPRESA drop a remission whose matching row is
    ''' missing.
    ''' </summary>
    Public Function drDetalleCompras(codigo As Long, codigo_compra As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT RD.CODPRODUCTO as CODPRODUCTO, " & "" & vbCrLf &
        "ISNULL((SELECT str(CD1.CANTIDADCOMPRA,15,2) FROM COMPRASDETALLE CD1 " & vbCrLf &
        "       WHERE CD1.CODCOMPRA = R.CODCOMPRA AND CD1.CODPRODUCTO = RD.CODPRODUCTO),0)CANTIDADCOMPRA," & vbCrLf &
        "(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, (ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO," & " " & vbCrLf &
        "(P.CODMONEDA) AS CODMONEDA, (P.CODIVA) AS CODIVA,(C.ESTADO) AS ESTADO," & vbCrLf &
        "ISNULL((SELECT RCD1.CANTIDAD FROM REMISIONCOMPRASDETALLE RCD1" & vbCrLf &
        "       WHERE(RCD1.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA) " & vbCrLf &
        "       AND RCD1.CODPRODUCTO = RD.CODPRODUCTO),0) AS CANTIDADRECEPCION22," & vbCrLf &
        "(RD.LINEANUMERO)LINEANUMERO," & vbCrLf &
        "ISNULL((SELECT STR(sum(RD1.CANTIDAD),15,2) FROM REMISIONCOMPRAS R1 " & vbCrLf &
        "       INNER JOIN REMISIONCOMPRASDETALLE RD1 ON R1.CODREMISIONCOMPRA = RD1.CODREMISIONCOMPRA  " & vbCrLf &
        "       WHERE R1.CODCOMPRA = R.CODCOMPRA " & vbCrLf &
        "       AND RD1.CODPRODUCTO = RD.CODPRODUCTO),0)CANTIDADRECEPCION," & vbCrLf &
        "(R.CODREMISIONCOMPRA) AS CODREMISION," & vbCrLf &
        "ISNULL((R.FECHARECEPCION),'') as FECHARECEPCION" & vbCrLf &
        " from REMISIONCOMPRAS  R " & vbCrLf &
        " INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA " & vbCrLf &
        " INNER JOIN COMPRAS C on R.CODCOMPRA = C.CODCOMPRA " & vbCrLf &
        " INNER JOIN SUCURSAL SU on SU.CODSUCURSAL = R.CODSUCURSAL " & vbCrLf &
        " INNER JOIN TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = R.CODCOMPROBANTE " & vbCrLf &
        " INNER JOIN EMPRESA E on R.CODEMPRESA = E.CODEMPRESA " & vbCrLf &
        " INNER JOIN PRODUCTOS P on RD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
        " WHERE C.CODCOMPRA =" & codigo_compra & " AND " & " R.CODREMISIONCOMPRA =" & codigo & " AND ISNULL(C.COMPRASREMISION,0) <> 0 ORDER BY LINEANUMERO "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Fills the public dtCodigo with the products of remission codigo at branch cod_sucursal whose
    ''' delivery date, cast to a date, equals fecha. Each product row carries the budget quantity,
    ''' the remission quantity and the line number. cod_comprobante takes no part in the query. The
    ''' table's rows are cleared but its columns kept, and the same instance is returned.
    ''' </summary>
    Public Function drDetalleCheck3(codigo As Long, cod_sucursal As Long, cod_comprobante As Long, fecha As String) As DataTable

        ser = New BD.ABD
        cnn = ser.Abrir
        dtCodigo.Rows.Clear()
        sql = ""

        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " & vbCrLf &
        "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
        "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
        "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf &
        "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf &
        "MAX(RE.CODREMISION) as CODENTREGA," & vbCrLf &
        "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
        "FROM REMISION RE " & vbCrLf &
        "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
        "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf &
        "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & vbCrLf &
        "INNER JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO" & vbCrLf &
        "WHERE  RE.CODREMISION =" & codigo & " AND  RE.CODSUCURSAL = " & cod_sucursal & " AND cast(fechaentrega as date) = @FECHA GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        Try

            cmd = New SqlCommand
            cmd.CommandText = sql
            cmd.Connection = cnn
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ' @FECHA is bound as text, and SQL Server converts it to date to compare with the cast
            ' column, so fecha must be in a format the server reads as a date. A Nothing fecha is
            ' sent as an empty string.
            da.SelectCommand.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            da.Fill(dtCodigo)

        Catch ex As Exception

            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtCodigo

    End Function
    Public Function DsRecorrerDetalleRemision(codigo As Long, cod_sucursal As Long, cod_comprobante As Long, fecha As String) As DataTable

        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""

        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " & vbCrLf &
        "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
        "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
        "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf &
        "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf &
        "MAX(RE.CODREMISION) as CODENTREGA," & vbCrLf &
        "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
        "FROM REMISION RE " & vbCrLf &
        "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
        "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf &
        "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & vbCrLf &
        "INNER JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO" & vbCrLf &
        "WHERE  RE.CODREMISION =" & codigo & " AND  RE.CODSUCURSAL = " & cod_sucursal & " AND cast(fechaentrega as date) = @FECHA GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        Try

            cmd = New SqlCommand
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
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
    ''' Runs the same query again but returns a new DataTable per call, so earlier results stay
    ''' untouched. Rows.Clear on the new table has nothing to remove.
    ''' </summary>
    Public Function drDetalleCheck2(codigo As Long, cod_sucursal As Long, cod_comprobante As Long, fecha As String) As DataTable
        Dim dt As New DataTable
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter()
        dt.Rows.Clear()
        sql = ""
        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " & vbCrLf &
        "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf &
        "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf &
        "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf &
        "STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf &
        "MAX(RE.CODREMISION) as CODENTREGA," & vbCrLf &
        "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf &
        "FROM REMISION RE " & vbCrLf &
        "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf &
        "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf &
        "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & vbCrLf &
        "INNER JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO" & vbCrLf &
        "WHERE  RE.CODREMISION =" & codigo & " AND  RE.CODSUCURSAL = " & cod_sucursal & " AND cast(fechaentrega as date) = @FECHA GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        Try

            cmd = New SqlCommand
            cmd.CommandText = sql
            cmd.Connection = cnn
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            da.Fill(dt)

        Catch ex As Exception

            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt

    End Function
    ''' <summary>
    ''' Loads the lines of purchase codigo_compra in LINEANUMERO order into a new DataTable through
    ''' sqlc. Each line has the received total as STR text and the latest remission code and
    ''' reception date per product. Unlike drDetalleCompras2, it does not require COMPRASREMISION to
    ''' be set.
    ''' </summary>
    Public Function drDetallecompro(codigo_compra As Long) As DataTable
        Dim dt As New DataTable

        ser.Abrir(sqlc)
        dt.Rows.Clear()

        sql = "SELECT CD.CODCOMPRA as CODCOMPRA, CD.CODPRODUCTO as CODPRODUCTO, str(CD.CANTIDADCOMPRA,15,2) as CANTIDADCOMPRA, " & vbCrLf & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,CD.LINEANUMERO, " & vbCrLf & _
            "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  C.ESTADO AS ESTADO, " & vbCrLf & _
        "ISNULL((SELECT STR (SUM(RD.CANTIDAD),15,2) AS CANTI  FROM REMISIONCOMPRAS R INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA WHERE R.CODCOMPRA = CD.CODCOMPRA AND RD.CODPRODUCTO = CD.CODPRODUCTO), 0) as CANTIDADRECEPCION," & vbCrLf & _
        "ISNULL((SELECT MAX(R.CODREMISIONCOMPRA) AS COD FROM REMISIONCOMPRAS R INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA WHERE R.CODCOMPRA = CD.CODCOMPRA AND RD.CODPRODUCTO = CD.CODPRODUCTO), 0) as CODREMISION," & vbCrLf & _
        "ISNULL((SELECT ISNULL(MAX(R.FECHARECEPCION),'') AS FEC  FROM REMISIONCOMPRAS R INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA WHERE R.CODCOMPRA = CD.CODCOMPRA and RD.CODPRODUCTO = CD.CODPRODUCTO),'') as FECHARECEPCION" & vbCrLf & _
            "FROM COMPRAS C" & vbCrLf & _
            "INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA=CD.CODCOMPRA" & vbCrLf & _
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO=CD.CODPRODUCTO" & vbCrLf & _
            "WHERE CD.CODCOMPRA=" & codigo_compra & " ORDER BY CD.LINEANUMERO"

        Try

            cmd = New SqlCommand
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)

        Catch ex As Exception

            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt

    End Function
    ''' <summary>
    ''' Reader form of drDetallecompro, restricted to purchases with a nonzero COMPRASREMISION. Here
    ''' CANTIDADRECEPCION is the numeric SUM rather than STR text, so callers read a number, which
    ''' is 0 when nothing was received.
    ''' </summary>
    Public Function drDetalleCompras2(codigo_Compra As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT CD.CODCOMPRA as CODCOMPRA, CD.CODPRODUCTO as CODPRODUCTO, str(CD.CANTIDADCOMPRA,15,2) as CANTIDADCOMPRA, " & vbCrLf &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO,CD.LINEANUMERO, " & vbCrLf &
            "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  C.ESTADO AS ESTADO, " & vbCrLf &
            "ISNULL((SELECT SUM((CD1.CANTIDAD)) FROM REMISIONCOMPRAS RE1 " & vbCrLf &
            "       INNER JOIN REMISIONCOMPRASDETALLE CD1 ON RE1.CODREMISIONCOMPRA = CD1.CODREMISIONCOMPRA " & vbCrLf &
            "       WHERE RE1.CODCOMPRA = C.CODCOMPRA AND CD1.CODPRODUCTO = CD.CODPRODUCTO),0)CANTIDADRECEPCION, " & vbCrLf &
            "isnull((SELECT MAX(R.CODREMISIONCOMPRA) AS COD FROM REMISIONCOMPRAS R " & vbCrLf &
            "       INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA " & vbCrLf &
            "       WHERE R.CODCOMPRA = CD.CODCOMPRA AND RD.CODPRODUCTO = CD.CODPRODUCTO), 0) AS CODREMISION," & vbCrLf &
            "isnull((SELECT ISNULL(MAX(R.FECHARECEPCION),'') AS FEC  from REMISIONCOMPRAS R " & vbCrLf &
            "       INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA = RD.CODREMISIONCOMPRA " & vbCrLf &
            "       WHERE R.CODCOMPRA = CD.CODCOMPRA AND RD.CODPRODUCTO = CD.CODPRODUCTO),'') AS FECHARECEPCION" & vbCrLf &
            "FROM COMPRAS C " & vbCrLf &
            "INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA= CD.CODCOMPRA" & vbCrLf &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO " & vbCrLf &
            "WHERE C.CODCOMPRA = " & codigo_Compra & " AND ISNULL(C.COMPRASREMISION,0) <> 0 ORDER BY CD.LINEANUMERO"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Reader over the lines of budget codigo_venta joined to its remissions through comma joins.
    ''' Each pairing gives the budget quantity, the remission quantity as STR text, the remission
    ''' code and its delivery date. A budget without remissions returns no rows, because REMISION is
    ''' part of the inner join.
    ''' </summary>
    Public Function drDetallePresu(codigo_venta As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " & vbCrLf &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
            "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " & vbCrLf &
            "STR ((RED.CANTIDAD),15,2) as CANTIDADENTREGA,RE.CODREMISION AS  CODREMISION, FECHAENTREGA as FECHAENTREGA" & vbCrLf &
            "FROM REMISION RE,REMISIONDETALLE RED,PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" & vbCrLf &
            "WHERE  RED.CODREMISION=RE.CODREMISION" & vbCrLf &
            "AND VE.CODPRESUPUESTO=RE.CODPRESUPUESTO AND VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" & vbCrLf &
            "AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=" & codigo_venta & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    Public Function Productos_Datos(codigo_de_producto As Long, codigo_empresa As Long, codigo_sucursal As Long, codigo_tipocli As Long, codigo_moneda As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir
        sql = ""

        ' The SQL variables are set from the numeric arguments so every subquery reuses them.
        ' PRECIOVENTA comes from the PRECIO row for this branch, client type and currency whose
        ' priority has ORDEN 1, or is 0 when there is none.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " &
            "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOCLI = " & codigo_tipocli & " SET @MONEDAVENTA = " & codigo_moneda & " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & "P.CODFAMILIA, " & "P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, " & "P.CODMONEDA, P.CODESTADOPRODUCTO, " &
            "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " &
            "ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, " &
            "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, " &
            "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " &
            "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " &
            "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO  AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " &
            "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " &
            "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP " &
            "WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " &
            "FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""


        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function

    ''' <summary>
    ''' Returns the quantity of the product received on all remissions of the purchase within the
    ''' company. The value is STR text with leading spaces, such as "     10.00", or "0" when there
    ''' are none.
    ''' </summary>
    Public Function Producto_TotalEnt(codigo_compra As Long, codigo_de_producto As Long, CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL" & " " & "FROM REMISIONCOMPRAS RE " & vbCrLf &
            "INNER JOIN REMISIONCOMPRASDETALLE VD ON VD.CODREMISIONCOMPRA=RE.CODREMISIONCOMPRA" & vbCrLf &
            "WHERE RE.CODCOMPRA= " & codigo_compra & " AND VD.CODPRODUCTO= " & codigo_de_producto & " AND RE.CODEMPRESA = " & CodEmpresa & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                Dim cantidad As String
                ' The Finally blocks close the reader and connection even after the Return. An
                ' exception from the query or the read is caught without action, and the function
                ' returns Nothing.
                dr.Read()
                cantidad = dr("ENTREGADATOTAL")

                Return cantidad


            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        Finally

        End Try

    End Function
    ''' <summary>
    ''' Runs the same query as Producto_TotalEnt under the column name RECEPCIONTOTAL, with the same
    ''' text format, the same "0" fallback and Nothing on error.
    ''' </summary>
    Public Function Producto_TotalRecep(codigo_compra As Long, codigo_de_producto As Long, CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (RD.CANTIDAD),15,2),0) AS RECEPCIONTOTAL" & " " & "FROM REMISIONCOMPRAS R " & vbCrLf &
            "INNER JOIN REMISIONCOMPRASDETALLE RD ON RD.CODREMISIONCOMPRA=R.CODREMISIONCOMPRA" & vbCrLf &
            "WHERE R.CODCOMPRA= " & codigo_compra & " AND RD.CODPRODUCTO= " & codigo_de_producto & " AND R.CODEMPRESA = " & CodEmpresa & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                Dim cantidad As String
                dr.Read()
                cantidad = dr("RECEPCIONTOTAL")

                Return cantidad


            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Reader with the purchased quantity of one product on one purchase, as trimmed text with two
    ''' decimals such as "10.00". Any exception is caught without action and Nothing is returned.
    ''' </summary>
    Public Function Producto_Compras(codigo_de_producto As Long, codigo_Compra As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT RTRIM (STR (CD.CANTIDADCOMPRA,15,2))  AS CANTIDADCOMPRA" & " " &
        "FROM COMPRASDETALLE CD" & " " &
        "WHERE CD.CODPRODUCTO = " & codigo_de_producto & " AND CD.CODCOMPRA = " & codigo_Compra & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the quantity still pending: the quantity purchased minus everything received on the
    ''' purchase's remissions, formatted by STR. With 10 purchased and 3 plus 4 received, the result
    ''' is "7.00" padded to 15 characters. If the product is not on the purchase, the subtraction is
    ''' NULL and the result is "0". Receiving more than was bought gives a negative value such as
    ''' "-2.00".
    ''' </summary>
    Public Function Recepcion_Compras(codigo_de_producto As Long, codigo_Compra As Long, CodRemisionCompra As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = " SELECT ISNULL(STR(((SELECT CD.CANTIDADCOMPRA FROM COMPRASDETALLE CD " & vbCrLf &
        "WHERE CD.CODCOMPRA = " & codigo_Compra & " AND CD.CODPRODUCTO = " & codigo_de_producto & " ) " & vbCrLf &
        " - (SELECT ISNULL ((sum (RD.CANTIDAD)),0)" & vbCrLf &
        "FROM REMISIONCOMPRAS R " & vbCrLf &
        "INNER JOIN REMISIONCOMPRASDETALLE RD ON R.CODREMISIONCOMPRA=RD.CODREMISIONCOMPRA" & vbCrLf &
        "WHERE RD.CODPRODUCTO =" & codigo_de_producto & "  AND R.CODCOMPRA = " & codigo_Compra & ")),15,2),0)as PENDIENTE "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim pendiente As String
            ' The query returns a single row, and the loop keeps its value. An exception returns
            ' Nothing, and Finally closes the connection.
            While dr.Read
                pendiente = dr("PENDIENTE")
            End While
            Return pendiente
        Catch
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Returns the trimmed number of the branch where the sale's product was delivered, or a single
    ''' space when no delivery exists. The inner SELECT groups by NUMSUCURSAL, so deliveries from
    ''' two branches give two rows, which SQL Server rejects in a scalar subquery. The empty Catch
    ''' then makes the function return Nothing.
    ''' </summary>
    Public Function Entrega_Suc(codigo_de_producto As Long, codigo_venta As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = " SELECT  isnull((Select RTRIM(MAX(S.NUMSUCURSAL)) AS DESSUC " &
        " from VENTASENTREGA EM, SUCURSAL S,VENTASDETALLE VD " &
        " where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO " &
        "AND EM.CODSUCURSAL = S.CODSUCURSAL AND EM.CODPRODUCTO =" & codigo_de_producto & "  AND EM.CODVENTA = " & codigo_venta & "   GROUP BY S.NUMSUCURSAL), ' ') as DESCRISUCURSALENTREGA  "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim CADENA As String
            While dr.Read
                CADENA = dr("DESCRISUCURSALENTREGA")
            End While
            Return CADENA
        Catch
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the purchased quantity of the product on the purchase as a Decimal, converted from
    ''' the STR text. When the line does not exist, the loop never assigns and the Decimal keeps its
    ''' default of 0.
    ''' </summary>
    Public Function Total_Compras(codigo_de_producto As Long, codigo_compra As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT STR (CD.CANTIDADCOMPRA,15,2) AS CANTIDADCOMPRA " &
        "FROM COMPRASDETALLE CD " &
        "WHERE CD.CODPRODUCTO = " & codigo_de_producto & " AND CD.CODCOMPRA = " & codigo_compra & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim total_pager As Decimal
            While dr.Read
                total_pager = dr("CANTIDADCOMPRA")
            End While
            Return total_pager
        Catch
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Reader over the company's sales whose ESTADO is 9, with client, currency, branch,
    ''' comprobante and seller details. condicion is appended as raw SQL after the last condition,
    ''' so it must be empty or start with a connector, for example " AND V.CODSUCURSAL = 2". There
    ''' is no Catch, so errors reach the caller.
    ''' </summary>
    Public Function CargarComprobantes(codigo_empresa As Long, condicion As String) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, " & _
            "V.FECHAVENTA, ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(V.TOTALIVA, 0) " & _
            "AS TOTALIVA, ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, ISNULL(V.COTIZACION1, 0) AS COTIZACION1, ISNULL(V.COTIZACION2, 0) " & _
            "AS COTIZACION2, V.NUMVENTA, V.FECGRA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) " & _
            "AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, RTRIM(M.NUMMONEDA) " & _
            "AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) " & _
            "AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
            "WHERE V.CODEMPRESA = " & codigo_empresa & " AND V.CODCLIENTE = C.CODCLIENTE AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND " & _
            "V.CODSUCURSAL = S.CODSUCURSAL AND V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 "
        sql += condicion
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the currency code of the sale, or 0 when the sale does not exist. Exit Function
    ''' inside the loop still runs Finally, so the reader and connection are closed after the first
    ''' row. The IsNot Nothing check covers a failure in ExecuteReader, where dr was never assigned.
    ''' </summary>
    Public Function DevuelveMoneda(codVenta As Long) As Long
        Dim cmd As New SqlCommand
        Dim dr As SqlClient.SqlDataReader

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS " & _
              "WHERE CODVENTA = " & codVenta & ""
        cmd.Connection = cnn
        cmd.CommandText = sql

        Try
            dr = cmd.ExecuteReader

            While dr.Read
                DevuelveMoneda = dr("CODMONEDA")
                Exit Function
            End While

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Sums the delivered quantity of the product over VENTASENTREGA rows of the company's sales
    ''' and rounds it to two decimals, so 12.3456 becomes 12.35. The value passes through a String
    ''' before CDec. The result is 0 when nothing was delivered, and also 0 on an exception, since
    ''' that is the function's default.
    ''' </summary>
    Public Function TotalgeneralRecibido(codigo_de_producto As Long, CodEmpresa As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT ISNULL(SUM (VD.CANTIDAD),0) AS ENTREGADATOTAL" & " " & _
            "FROM VENTASENTREGA VD, ventas V " & _
            "WHERE VD.CODPRODUCTO = " & codigo_de_producto & "   AND V.CODVENTA=VD.CODVENTA AND V.CODEMPRESA = " & CodEmpresa & "  "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                Dim cantidad As String
                dr.Read()
                cantidad = Math.Round(dr("ENTREGADATOTAL"), 2)
                TotalgeneralRecibido = CDec(cantidad)
                Exit Function

            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Sums CANTIDADVENTA for the product over the company's sales with ESTADO 0, rounded to two
    ''' decimals. An exception falls through the empty Catch and yields 0.
    ''' </summary>
    Public Function TotalgeneralVendido(codigo_de_producto As Long, codigo_empresa As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT ISNULL(SUM (VD.CANTIDADVENTA),0) AS CANTIDADVENTA" & " " & _
            "FROM VENTASDETALLE VD, ventas v " & _
            " WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND V.CODEMPRESA = " & codigo_empresa & "  AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0 "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim total_pager As Decimal
            While dr.Read
                total_pager = Math.Round(dr("CANTIDADVENTA"), 2)
            End While
            Return total_pager
        Catch
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Returns the number, name and code of the driver assigned to the vehicle in the company, with
    ''' the code as trimmed text. The table is empty when no matching driver exists.
    ''' </summary>
    Public Function BuscaChofer(cod_vehiculo As Long, CODEMPRESA As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = " SELECT  RTRIM(C.NUMCHOFER) AS NUMCHOFER," & _
            "RTRIM(C.DESCHOFER) AS DESCHOFER, " & _
            " RTRIM (V.CODCHOFER) AS CODCHOFER " & _
            " FROM  CHOFERES C, " & _
            " VEHICULOS V" & _
            " WHERE  V.CODVEHICULO = " & cod_vehiculo & _
            " AND V.CODCHOFER = C.CODCHOFER" & _
            " AND V.CODEMPRESA = " & CODEMPRESA & " "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns the quantity of the product on transfer order codigo_orden. The result is 0 when the
    ''' product is not on the order or the query fails.
    ''' </summary>
    Public Function Producto_Orden(codigo_de_producto As Long, codigo_orden As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select isnull(OTD.CANTIDAD, 0) as CANTIDADORDEN " & _
            "from ORDENTRANSFERDETALLE OTD " & _
            "where OTD.CODPRODUCTO = " & codigo_de_producto & " and OTD.CODORDENTRANSFER = " & codigo_orden & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim total_pager As Decimal
            While dr.Read
                total_pager = dr("CANTIDADORDEN")
            End While
            Return total_pager

        Catch
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns, as text, the total delivered in VENTASENTREGA against the transfer order for the
    ''' product. The result is "0" when nothing has been delivered and Nothing on error.
    ''' </summary>
    Public Function Entrega_OrdenT(codigo_de_producto As Long, codigo_orden As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select isnull(sum(VE.CANTIDAD), 0) as ORDENENTREGADA " & vbCrLf & _
            "from VENTASENTREGA VE " & _
            "where VE.CODORDENTRANSFER = " & codigo_orden & " and VE.CODPRODUCTO = " & codigo_de_producto & ""
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim ordeT As String
            While dr.Read
                ordeT = dr("ORDENENTREGADA")
            End While
            Return ordeT
        Catch
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
