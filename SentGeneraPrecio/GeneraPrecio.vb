' Generates sale prices for one price list from another list's PRECIO rows and carries the changes
' down to lists based on it, all in SQL Server. ActualizarPrecio and Insertar each open the shared
' connection and begin a named transaction. Each then runs cursor-driven T-SQL through the shared
' command, writes an audit entry through that same command, and commits, or rolls back on any
' exception, before closing. DsRecorrerCodigo and DsRecorrerDescripcion read lookup rows into
' DataTables held as fields. All four public methods reuse one SqlConnection, one SqlCommand and
' the sql string, so calls on one instance must not overlap.
Imports System.Data.SqlClient

Public Class GeneraPrecio

    Private funcion As New Funcion.Funcion
    Private Auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' Shared by every method; each public method opens it through ser on entry and closes it in
    ''' its Finally block.
    ''' </summary>
    Private sqlc As New SqlConnection
    ''' <summary>
    ''' Reused across calls, so each batch clears Parameters before adding its own; CommandTimeout
    ''' and Transaction keep whatever the last method set.
    ''' </summary>
    Private cmd As New SqlCommand
    ''' <summary>
    ''' Holds the transaction of whichever of ActualizarPrecio or Insertar is running; its Rollback
    ''' calls use the name passed to BeginTransaction.
    ''' </summary>
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Cleared rather than recreated on each call, so a Ds method returns the same instance every
    ''' time, and a caller holding an earlier result sees it refilled.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private ds As DataSet
    Private dt As DataTable
    ''' <summary>
    ''' Recomputes list codlista from codlistabase with a percentage increase, then repeats the step
    ''' for lists based on codlista and for lists based on those, two levels deep and no further.
    ''' Returns True only if every batch and the audit entry succeed and the transaction commits.
    ''' The cotizacion argument is not used.
    ''' </summary>
    Public Function ActualizarPrecio(Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal codlista As Integer,
                                     ByVal codsucursal As Integer, ByVal cotizacion As String,
                                     ByVal codlistabase As Integer, ByVal codmoneda As String, ByVal porcentaje As String,
                                     ByVal redondeo As String) As Boolean

        ' ser.Abrir must leave sqlc open, because BeginTransaction on the next line needs an open
        ' connection.
        ser.Abrir(sqlc)
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizarPrecio")
        cmd.Connection = sqlc
        ' While this transaction is pending, every command run on sqlc must carry it, including
        ' the TIPOLISTA reads further down.
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' For each product in the base list, the net price is base + base × pct / 100, rounded
            ' to 5 decimals. For example, 200 at 10 gives 220. A product already in the target
            ' list is updated with ESTADO 2; a missing one is inserted with ESTADO 0. List,
            ' company, user and branch codes are concatenated into the text, while the percentage
            ' and rounding arrive as parameters.
            sql = " DECLARE @LISTAPRECIO NUMERIC(9), @LISTAPRECIOBASE NUMERIC(9), @PORCENTAJEAUMENTO NUMERIC(18,5), 
 @CODMONEDALISTA NUMERIC(9), @COTIZACION AS NUMERIC(18,5), @CODSUCURSALLISTA NUMERIC(9), 
 @CODUSUARIO NUMERIC(9), @CODEMPRESA NUMERIC(9), @CODLISTA NUMERIC(9), @CODLISTABASE NUMERIC(9) 
 DECLARE  @CODMONEDA NUMERIC(9), @CODPRODUCTO NUMERIC(9),  @PRECIO NUMERIC(18,5), @PRECIONETO NUMERIC(18,5), 
 @PORCENTAJE NUMERIC(9), @REDONDEO NUMERIC(5) 
 SET @LISTAPRECIO = " & codlista & " 
 SET @LISTAPRECIOBASE = " & codlistabase & " 
 SET @PORCENTAJEAUMENTO = @PORCENTAJEPARAM 
 SET @REDONDEO = @REDONDEOPARAM 
 SET @CODEMPRESA = " & Codigo_Empresa & " 
 SET @CODUSUARIO = " & Codigo_Usuario & " 
 SET @CODSUCURSALLISTA = " & codsucursal & " 
 DECLARE CURSORPRECIO CURSOR STATIC FOR 
 SELECT PR.CODMONEDA, PR.CODPRODUCTO, PR.CODLISTA, PR.CODLISTABASE, PR.PRECIOVENTA 
 FROM PRECIO PR 
 INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO 
 INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA 
 WHERE PR.CODLISTA = @LISTAPRECIOBASE 
 ORDER BY PR.CODLISTA, PR.CODMONEDA, P.CODIGOBARRA 
 OPEN CURSORPRECIO 
 FETCH NEXT FROM CURSORPRECIO INTO @CODMONEDA, @CODPRODUCTO, @CODLISTA, @CODLISTABASE, @PRECIO 
 WHILE @@FETCH_STATUS = 0 
 BEGIN 
 IF EXISTS(SELECT PRECIOVENTA  FROM PRECIO WHERE CODLISTA = @LISTAPRECIO AND CODPRODUCTO = @CODPRODUCTO) 
 BEGIN 
 SET @PRECIONETO = ROUND(@PRECIO + (@PRECIO * @PORCENTAJEAUMENTO / 100),5) 
  
 UPDATE PRECIO SET PRECIOVENTA = @PRECIONETO, CODLISTABASE = @LISTAPRECIOBASE, 
 REDONDEO = @REDONDEO, ESTADO = 2, CODUSUARIO = @CODUSUARIO, FECGRA = GETDATE() 
 WHERE CODPRODUCTO = @CODPRODUCTO AND CODLISTA = @LISTAPRECIO 
 END 
 ELSE 
 BEGIN 
 SET @PRECIONETO = ROUND(@PRECIO + (@PRECIO * @PORCENTAJEAUMENTO / 100),5) 
  
 INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD, CODPRODUCTO, CODMONEDA, 
 CODUSUARIO, CODEMPRESA, PRECIOVENTA, CODLISTA, PORCENTAJE, CODLISTABASE, REDONDEO, ESTADO, FECGRA) 
 VALUES(1,@CODSUCURSALLISTA,1, @CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIONETO, @LISTAPRECIO, 
 @PORCENTAJEAUMENTO, @LISTAPRECIOBASE, @REDONDEO, 0, GETDATE()) 
 END 
 FETCH NEXT FROM CURSORPRECIO INTO @CODMONEDA, @CODPRODUCTO, @CODLISTA, @CODLISTABASE, @PRECIO 
 END 
 CLOSE CURSORPRECIO 
 DEALLOCATE CURSORPRECIO "

            ' CommandTimeout is in seconds, so each cursor batch may run for a long time before
            ' ADO.NET aborts it.
            cmd.CommandText = sql
            cmd.CommandTimeout = 5000
            cmd.Parameters.Clear()
            ' porcentaje is sent as a string and converted by SQL Server when assigned to
            ' NUMERIC(18,5). It must therefore already use a point as the decimal separator, for
            ' example "12.5".
            cmd.Parameters.AddWithValue("@PORCENTAJEPARAM", porcentaje)
            cmd.Parameters.AddWithValue("@REDONDEOPARAM", redondeo)
            cmd.ExecuteNonQuery()
            ' Cleared so the following SELECT on the same command carries no leftover parameters.
            cmd.Parameters.Clear()

            sql = ""
            ' Finds the lists whose base is the list just recomputed; each becomes a target in the
            ' loop below.
            sql = "SELECT CODLISTA, CODLISTABASE, PORCENTAJE FROM TIPOLISTA WHERE CODLISTABASE = " & codlista & " "
            Try
                cmd.Connection = sqlc
                cmd.CommandText = sql
                cmd.CommandTimeout = 5000
                da = New SqlDataAdapter(cmd)
                ' Runs inside the transaction because cmd.Transaction is still set, which
                ' SqlClient requires while a transaction is pending on the connection.
                da.Fill(dt1)
            Catch ex As Exception
                ' Rethrowing sends control to the outer Catch, so the whole run rolls back.
                Throw
            End Try
            sql = ""
            Dim i, j As Integer
            Dim porc As String
            For i = 0 To dt1.Rows.Count - 1
                ' TIPOLISTA.PORCENTAJE is read as text in comma-decimal form. Dropping the points
                ' and then turning commas into points gives "1.234,50" → "1234,50" → "1234.50",
                ' which SQL Server can convert.
                porc = dt1.Rows(i).Item("PORCENTAJE")
                porc = porc.Replace(".", "")
                porc = porc.Replace(",", ".")

                ' Same cursor logic as the first batch, but the target is the child list and the
                ' source is its own CODLISTABASE. REDONDEO is read from the child's TIPOLISTA row
                ' instead of taken from the caller.
                sql = " DECLARE @LISTAPRECIO NUMERIC(9), @LISTAPRECIOBASE NUMERIC(9), @PORCENTAJEAUMENTO NUMERIC(18,5), " &
                " @CODMONEDALISTA NUMERIC(9), @COTIZACION AS NUMERIC(18,5), @CODSUCURSALLISTA NUMERIC(9), " &
                " @CODUSUARIO NUMERIC(9), @CODEMPRESA NUMERIC(9), @CODLISTA NUMERIC(9), @CODLISTABASE NUMERIC(9) " &
                " DECLARE  @CODMONEDA NUMERIC(9), @CODPRODUCTO NUMERIC(9), " &
                " @PRECIO NUMERIC(18,5), @PRECIONETO NUMERIC(18,5), " &
                " @PORCENTAJE NUMERIC(9), @REDONDEO NUMERIC(5) " &
                " SET @LISTAPRECIO = " & dt1.Rows(i).Item("CODLISTA") & " " &
                " SET @LISTAPRECIOBASE = " & dt1.Rows(i).Item("CODLISTABASE") & " " &
                " SET @PORCENTAJEAUMENTO = @PORCENTAJEPARAM " &
                " SET @REDONDEO = (SELECT REDONDEO FROM TIPOLISTA WHERE CODLISTA = @LISTAPRECIO) " &
                " SET @CODEMPRESA = " & Codigo_Empresa & " " &
                " SET @CODUSUARIO = " & Codigo_Usuario & " " &
                " SET @CODSUCURSALLISTA = " & codsucursal & " " &
                " DECLARE CURSORPRECIO CURSOR STATIC FOR " &
                " SELECT PR.CODMONEDA, PR.CODPRODUCTO, PR.CODLISTA, PR.CODLISTABASE, PR.PRECIOVENTA " &
                " FROM PRECIO PR " &
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO " &
                " INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " &
                " WHERE PR.CODLISTA = @LISTAPRECIOBASE " &
                " ORDER BY PR.CODLISTA, PR.CODMONEDA, P.CODIGOBARRA " &
                " OPEN CURSORPRECIO " &
                " FETCH NEXT FROM CURSORPRECIO INTO @CODMONEDA, @CODPRODUCTO, @CODLISTA, @CODLISTABASE, @PRECIO " &
                " WHILE @@FETCH_STATUS = 0 " &
                " BEGIN " &
                " IF EXISTS(SELECT PRECIOVENTA  FROM PRECIO WHERE CODLISTA = @LISTAPRECIO AND CODPRODUCTO = @CODPRODUCTO) " &
                " BEGIN " &
                " SET @PRECIONETO = ROUND(@PRECIO + (@PRECIO * @PORCENTAJEAUMENTO / 100),5) " &
                " " &
                " UPDATE PRECIO SET PRECIOVENTA = @PRECIONETO, CODLISTABASE = @LISTAPRECIOBASE, " &
                " REDONDEO = @REDONDEO, ESTADO = 2, CODUSUARIO = @CODUSUARIO, FECGRA = GETDATE() " &
                " WHERE CODPRODUCTO = @CODPRODUCTO AND CODLISTA = @LISTAPRECIO " &
                " END " &
                " ELSE " &
                " BEGIN " &
                " SET @PRECIONETO = ROUND(@PRECIO + (@PRECIO * @PORCENTAJEAUMENTO / 100),5) " &
                " " &
                " INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD, CODPRODUCTO, CODMONEDA, " &
                " CODUSUARIO, CODEMPRESA, PRECIOVENTA, CODLISTA, PORCENTAJE, CODLISTABASE, REDONDEO, ESTADO, FECGRA) " &
                " VALUES(1,@CODSUCURSALLISTA,1, @CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIONETO, @LISTAPRECIO, " &
                " @PORCENTAJEAUMENTO, @LISTAPRECIOBASE, @REDONDEO, 0, GETDATE()) " &
                " END " &
                " FETCH NEXT FROM CURSORPRECIO INTO @CODMONEDA, @CODPRODUCTO, @CODLISTA, @CODLISTABASE, @PRECIO " &
                " END " &
                " CLOSE CURSORPRECIO " &
                " DEALLOCATE CURSORPRECIO "

                cmd.CommandText = sql
                cmd.CommandTimeout = 5000
                cmd.Parameters.Clear()
                ' Each child uses its own stored percentage, not the caller's porcentaje.
                cmd.Parameters.AddWithValue("@PORCENTAJEPARAM", porc)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                sql = ""
                ' Second level: the lists whose base is the child just recomputed.
                sql = "SELECT CODLISTA, CODLISTABASE, PORCENTAJE FROM TIPOLISTA WHERE CODLISTABASE = " & dt1.Rows(i).Item("CODLISTA") & " "
                Try
                    cmd.Connection = sqlc
                    cmd.CommandText = sql
                    cmd.CommandTimeout = 5000
                    da = New SqlDataAdapter(cmd)
                    da.Fill(dt2)
                Catch ex As Exception
                    Throw
                End Try
                sql = ""
                ' Grandchild lists get the same treatment with their own percentage and rounding.
                ' Lists based on them are not visited.
                For j = 0 To dt2.Rows.Count - 1
                    porc = dt2.Rows(j).Item("PORCENTAJE")
                    porc = porc.Replace(".", "")
                    porc = porc.Replace(",", ".")

                    sql = " DECLARE @LISTAPRECIO NUMERIC(9), @LISTAPRECIOBASE NUMERIC(9), @PORCENTAJEAUMENTO NUMERIC(18,5),  @CODMONEDALISTA NUMERIC(9), @COTIZACION AS NUMERIC(18,5), @CODSUCURSALLISTA NUMERIC(9), " &
                    " @CODUSUARIO NUMERIC(9), @CODEMPRESA NUMERIC(9), @CODLISTA NUMERIC(9), @CODLISTABASE NUMERIC(9)  DECLARE  @CODMONEDA NUMERIC(9), @CODPRODUCTO NUMERIC(9), " &
                    " @PRECIO NUMERIC(18,5), @PRECIONETO NUMERIC(18,5), " &
                    " @PORCENTAJE NUMERIC(9), @REDONDEO NUMERIC(5) " &
                    " SET @LISTAPRECIO = " & dt2.Rows(j).Item("CODLISTA") & " " &
                    " SET @LISTAPRECIOBASE = " & dt2.Rows(j).Item("CODLISTABASE") & " " &
                    " SET @PORCENTAJEAUMENTO = @PORCENTAJEPARAM " &
                    " SET @REDONDEO = (SELECT REDONDEO FROM TIPOLISTA WHERE CODLISTA = @LISTAPRECIO) " &
                    " SET @CODEMPRESA = " & Codigo_Empresa & " " &
                    " SET @CODUSUARIO = " & Codigo_Usuario & " " &
                    " SET @CODSUCURSALLISTA = " & codsucursal & " " &
                    " DECLARE CURSORPRECIO CURSOR STATIC FOR " &
                    " SELECT PR.CODMONEDA, PR.CODPRODUCTO, PR.CODLISTA, PR.CODLISTABASE, PR.PRECIOVENTA " &
                    " FROM PRECIO PR " &
                    " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO " &
                    " INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " &
                    " WHERE PR.CODLISTA = @LISTAPRECIOBASE " &
                    " ORDER BY PR.CODLISTA, PR.CODMONEDA, P.CODIGOBARRA " &
                    " OPEN CURSORPRECIO " &
                    " FETCH NEXT FROM CURSORPRECIO INTO @CODMONEDA, @CODPRODUCTO, @CODLISTA, @CODLISTABASE, @PRECIO " &
                    " WHILE @@FETCH_STATUS = 0 " &
                    " BEGIN " &
                    " IF EXISTS(SELECT PRECIOVENTA  FROM PRECIO WHERE CODLISTA = @LISTAPRECIO AND CODPRODUCTO = @CODPRODUCTO) " &
                    " BEGIN " &
                    " SET @PRECIONETO = ROUND(@PRECIO + (@PRECIO * @PORCENTAJEAUMENTO / 100),5) " &
                    " " &
                    " UPDATE PRECIO SET PRECIOVENTA = @PRECIONETO, CODLISTABASE = @LISTAPRECIOBASE, " &
                    " REDONDEO = @REDONDEO, ESTADO = 2, CODUSUARIO = @CODUSUARIO, FECGRA = GETDATE() " &
                    " WHERE CODPRODUCTO = @CODPRODUCTO AND CODLISTA = @LISTAPRECIO " &
                    " END " &
                    " ELSE " &
                    " BEGIN " &
                    " SET @PRECIONETO = ROUND(@PRECIO + (@PRECIO * @PORCENTAJEAUMENTO / 100),5) " &
                    " " &
                    " INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD, CODPRODUCTO, CODMONEDA, " &
                    " CODUSUARIO, CODEMPRESA, PRECIOVENTA, CODLISTA, PORCENTAJE, CODLISTABASE, REDONDEO, ESTADO, FECGRA) " &
                    " VALUES(1,@CODSUCURSALLISTA,1, @CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIONETO, @LISTAPRECIO, " &
                    " @PORCENTAJEAUMENTO, @LISTAPRECIOBASE, @REDONDEO, 0, GETDATE()) " &
                    " END " &
                    " FETCH NEXT FROM CURSORPRECIO INTO @CODMONEDA, @CODPRODUCTO, @CODLISTA, @CODLISTABASE, @PRECIO " &
                    " END " &
                    " CLOSE CURSORPRECIO " &
                    " DEALLOCATE CURSORPRECIO "

                    cmd.CommandText = sql
                    cmd.CommandTimeout = 5000
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@PORCENTAJEPARAM", porc)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                Next
            Next

            ' The audit call receives cmd, so its insert runs on the same connection and
            ' transaction. If it throws, the price changes are rolled back with it.
            Auditoria.InsertarTabla(
            "Generación de Precios",
            "Lista Precio: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlista, Codigo_Empresa),
            "Lista Precio Base: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlistabase, Codigo_Empresa) &
            " Moneda: " & funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codmoneda, Codigo_Empresa) &
            " Porcentaje: " & porcentaje,
            0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            ' Commit comes only after all levels and the audit entry succeed; nothing becomes
            ' visible to other ReadCommitted sessions before this.
            myTrans.Commit()
        Catch ex As Exception
            ' The message box blocks until dismissed, so the transaction stays open and
            ' uncommitted until the user closes it.
            MsgBox(ex.ToString)
            Try
                ' If Rollback itself fails, the method still returns False.
                myTrans.Rollback("ActualizarPrecio")
            Catch ex1 As Exception
                ' Both branches end in False; the method never rethrows, so callers learn of
                ' failure only from the return value.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and on failure, after the Return in the Catch block has been
            ' decided.
            ser.Cerrar(sqlc)
        End Try
        ' Reached only when the Try block finished without an exception.
        Return True
    End Function
    ''' <summary>
    ''' Adds to list codlista every product of codlistabase that it lacks, converting between
    ''' currencies when needed. Products already in codlista are skipped, not updated. Each insert
    ''' also rewrites the list's TIPOLISTA settings. Returns True after commit, False after any
    ''' exception.
    ''' </summary>
    Public Function Insertar(Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal codprioridad As Long,
                             ByVal codlista As Long, ByVal codsucursal As Long, ByVal cotizacion As Long,
                             ByVal codlistabase As Long, ByVal codmoneda As String, ByVal porcentaje As String,
                             ByVal redondeo As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertaPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' The caller's codsucursal is overwritten, so every inserted row gets branch code 17
            ' whatever was passed.
            codsucursal = 17
            sql = " "

            ' Before any conversion, the base price is raised by the percentage. When the base
            ' currency is 1, the result is divided by the cotizacion argument and rounded to
            ' @REDONDEOPARAM places. For example, 100 at 10% with cotizacion 5 and rounding 2
            ' gives 110 / 5 = 22.00. For any other base currency, FACTORVENTA is read from
            ' COTIZACION for that currency.
            sql = "DECLARE @PORCENTAJEPARAM NUMERIC(18,5), @REDONDEOPARAM INT, @CODMONEDAPARAM NUMERIC(9) " &
                  " SET @PORCENTAJEPARAM = @pPorcentaje SET @REDONDEOPARAM = @pRedondeo SET @CODMONEDAPARAM = @pCodMoneda " &
                  " DECLARE cr_precio cursor FOR SELECT codproducto, codlista,codlistabase  FROM precio where codlista= " & codlistabase & "  DECLARE @codproducto numeric(9)," &
                  " @codlista numeric(9)," &
                  " @codlistabase numeric(9)," &
                  " @codmoneda numeric(9),@precio numeric(18,5)," &
                  " @PRECIOCONVERTIDO NUMERIC(18,5)," &
                  "@factorventa numeric (18,5)," &
                  " @Porcentaje numeric(9), @redondeo numeric(5), @nummoneda char(5) OPEN cr_precio FETCH NEXT FROM cr_precio  INTO @codproducto ,@codlista,@codlistabase WHILE (@@fetch_status <> -1) BEGIN IF (@@fetch_status <> -2)" &
                  " BEGIN select @codmoneda=codmoneda,@PRECIO=precioventa from precio where codlista= " & codlistabase & " and codproducto=@CODPRODUCTO if not exists (select codlista from precio where codlista= " & codlista & "  and codproducto=@CODPRODUCTO) begin " &
                  " if @codmoneda <>  @CODMONEDAPARAM begin " &
                  " set @precio = @precio + ((@precio * @PORCENTAJEPARAM ) / 100)" &
                  " if @codmoneda=1 " &
                  "  Begin " &
                  " set @precioconvertido=round(@precio/ " & cotizacion & ",@REDONDEOPARAM )" &
                  " end " &
                  " else " &
                  " Begin  " &
                  " select @factorventa=factorventa " &
                  " from cotizacion where codmoneda=@codmoneda "

            ' This branch is chosen in VB while building the text, from the target codmoneda. Take
            ' a raised price of 110 and FACTORVENTA 3. When codmoneda is 1 the result is round(110
            ' × 3) = 330. Otherwise it is round(110 × 3 / cotizacion), which is 66 when cotizacion
            ' is 5.
            If codmoneda = 1 Then
                sql = sql & " set  @precioconvertido=round((@precio* @factorventa),"
                sql = sql & "@REDONDEOPARAM )  "
            Else
                sql = sql & " set  @precioconvertido=round((@precio*  @factorventa )/ " & cotizacion &
                      " ,"
                sql = sql & "@REDONDEOPARAM ) "
            End If
            ' Converted rows store @precioconvertido. Rows whose base currency already equals
            ' @CODMONEDAPARAM store the raised price unrounded. In both cases ESTADO is 1, and
            ' TIPOLISTA is updated once per inserted product with the same values.
            sql = sql & " end" &
                  " INSERT INTO PRECIO (CODTIPOCLIENTE,CODSUCURSAL,CODPRIORIDAD,CODPRODUCTO,CODMONEDA," &
                  " CODUSUARIO,CODEMPRESA,PRECIOVENTA,CODLISTA,PORCENTAJE,CODLISTABASE, " &
                  " REDONDEO,FECGRA,ESTADO) " &
                  " VALUES(1, " &
                  " " & codsucursal & " , " & codprioridad & " ,@CODPRODUCTO,@CODMONEDAPARAM ,  " &
                  " " & Codigo_Usuario & "  , " & Codigo_Empresa & "  ,@precioconvertido,  " & codlista & "  ,@PORCENTAJEPARAM, " & codlistabase & " ,   @REDONDEOPARAM  ,getdate(),1)" &
                  " UPDATE TIPOLISTA SET PORCENTAJE=@PORCENTAJEPARAM,CODLISTABASE=" & codlistabase & ",REDONDEO=@REDONDEOPARAM,  CODMONEDA=@CODMONEDAPARAM WHERE CODLISTA= " & codlista & "  End  " &
                  " else  " &
                  " begin  " &
                  " set @precio = @precio + ((@precio * @PORCENTAJEPARAM ) / 100) " &
                  " INSERT INTO PRECIO (CODTIPOCLIENTE,CODSUCURSAL,CODPRIORIDAD,CODPRODUCTO,CODMONEDA, " &
                  "  CODUSUARIO,CODEMPRESA,PRECIOVENTA,CODLISTA,PORCENTAJE,CODLISTABASE, REDONDEO,FECGRA,ESTADO)" &
                  " VALUES(1, " & codsucursal & " , " & codprioridad & " ,@CODPRODUCTO,@CODMONEDAPARAM ,   " &
                  " " & Codigo_Usuario & " , " & Codigo_Empresa & " ,@precio,   " & codlista & " ,@PORCENTAJEPARAM , " & codlistabase & "  ,   @REDONDEOPARAM,getdate(),1) " &
                  " UPDATE TIPOLISTA SET PORCENTAJE=@PORCENTAJEPARAM" &
                  ",CODLISTABASE=" & codlistabase & ",REDONDEO=@REDONDEOPARAM ,CODMONEDA=@CODMONEDAPARAM" &
                  " WHERE CODLISTA= " & codlista & "  End  End  " &
                  " END" &
                  " FETCH NEXT FROM cr_precio INTO @codproducto ,  @codlista,@codlistabase  " &
                  " END " &
                  " CLOSE cr_precio  " &
                  " DEALLOCATE cr_precio "

            ' No CommandTimeout is set here, so the batch runs with whatever value cmd last had:
            ' 5000 after an ActualizarPrecio call on this instance, otherwise the SqlCommand
            ' default.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pPorcentaje", porcentaje)
            cmd.Parameters.AddWithValue("@pRedondeo", redondeo)
            ' codmoneda is a string, and SQL Server converts it on assignment to NUMERIC(9).
            cmd.Parameters.AddWithValue("@pCodMoneda", codmoneda)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Written through cmd inside the same transaction as the inserts. The last four
            ' lookups are concatenated into one text with no separators between them.
            Auditoria.InsertarTabla(
            "Generación de Precios",
            "Lista Precio: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlista, Codigo_Empresa),
            "Prioridad:" & funcion.Descripcion_Tabla("DESPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", codprioridad, Codigo_Empresa) &
            "Lista Precio Base: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlistabase, Codigo_Empresa) &
            "Moneda: " & funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codmoneda, Codigo_Empresa) &
            " Porcentaje: " & porcentaje,
            1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            ' Commit happens before the True return; the Finally block still closes the connection
            ' afterwards.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertaPrecio")
            Catch ex1 As Exception
                ' Both paths return False; the exception is shown to the user, not rethrown.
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
    ''' Returns the CODLISTA of every TIPOLISTA row for company codigo. Errors are swallowed, so a
    ''' failed query yields an empty or partly filled table rather than an exception.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Only rows are removed; the columns built by an earlier Fill remain, and later fills
        ' reuse them.
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODLISTA FROM TIPOLISTA WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Runs with cmd.Transaction still pointing at any transaction an earlier call
            ' committed or rolled back on this instance.
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        ' The field itself is returned, so the next call clears the rows the caller is holding.
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns one row per PRECIO row of list codigo, with branch, currency, exchange factor,
    ''' priority, base-list name, stored percentage and rounding. Errors are swallowed, as in
    ''' DsRecorrerCodigo.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Every join is LEFT OUTER, so a price row missing a branch, currency, priority or base
        ' list still appears with NULLs. If a currency has several COTIZACION rows, each price row
        ' repeats once per match. PORCENTAJE comes from a subquery on the row's own list, not on
        ' the base list.
        sql = "SELECT S.CODSUCURSAL, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " &
            "M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA AS MONEDA, " &
            " PR.CODPRIORIDAD, PR.NUMPRIORIDAD, PR.DESPRIORIDAD, " &
            "P.CODLISTABASE AS CODLISTABASE, TL.NUMLISTA, TL.DESLISTA, " &
            " C.FACTORVENTA AS COTIZACION, (SELECT TT.PORCENTAJE FROM TIPOLISTA TT WHERE TT.CODLISTA= P.CODLISTA) AS PORCENTAJE, P.REDONDEO  " &
            " FROM PRECIO P " &
            "LEFT OUTER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " &
            " LEFT OUTER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA " &
            " LEFT OUTER JOIN COTIZACION C ON M.CODMONEDA = C.CODMONEDA " &
            " LEFT OUTER JOIN PRECIOPRIORIDAD PR ON P.CODPRIORIDAD = PR.CODPRIORIDAD " &
            " LEFT OUTER JOIN TIPOLISTA TL ON P.CODLISTABASE = TL.CODLISTA " &
            " WHERE P.CODLISTA = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill appends to the cleared table; when several price rows exist, callers typically
            ' read only the first row's repeated values.
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class
