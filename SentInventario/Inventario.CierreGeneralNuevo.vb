' Closes the open stock-count documents of one branch and inventory type inside a single database
' transaction, by running one T-SQL batch. The batch first records a difference row per counted
' product and then rewrites branch stock from the counted rows. It then copies each row's cost
' onto the product, marks the documents closed and can deduct that day's sales. The VB side reads
' back a row counter, commits, remaps the counter into a return code, and rolls back on any
' exception. It works through the class fields cnn, cmd, myTrans, dr and sql, which it reassigns
' on every call.
Imports System.Data.SqlClient
Imports BD
Imports Funcion


Partial Public Class Inventario

#Region "Declaraciones"


#End Region

#Region "Inventario Generales"

    ''' <summary>
    ''' Returns the number of detail rows applied to stock, with 0 remapped to 2 and 2 remapped to
    ''' 3. It also returns 2 when the batch yields no row and -1 after an exception. With
    ''' tipoInventario 1, branch stock is rebuilt from zero as the sum of counted rows; with any
    ''' other type, each counted product's stock is set to its counted total. A ventasDia of 1 turns
    ''' on the sales deduction.
    ''' </summary>
    Function CierreInventarioGeneralNuevo(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer) As Long
        Dim result As Long
        ser.Abrir()
        ' The transaction name given here is the one passed to Rollback in the Catch block, so
        ' every statement of the batch shares a single unit of work.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            ' Only the numeric arguments are concatenated into the batch text; the date travels as
            ' @PARAMFECHACIERRE and is cast to DATETIME inside. The first cursor groups by product
            ' the detail rows of every not-yet-closed document (ESTADO <> 1) of this branch, type
            ' and company. It inserts one INVENTARIODIFERENCIA row per product, keyed as the
            ' current maximum plus one. The closing cost is COSTOPP, or ULTIMOCOSTO when COSTOPP
            ' is null or 0. @CONTADOR grows by 10 per product here and only signals that
            ' difference rows exist.
            sql = ""
            ' For type 1 with difference rows written, all PRODUCTOSUCURSAL rows of the branch are
            ' zeroed first, so the later additions rebuild stock from counted rows only; for
            ' example, rows of 4 and 6 for a product give 10. The second cursor walks each detail
            ' row of ESTADO = 0 documents (no company filter) and counts them in the reset
            ' @CONTADOR. A product missing from PRODUCTOSUCURSAL is inserted with that row's
            ' quantity. For other types, stock 8 with a counted total of 5 becomes 8 + ((8 - 5) *
            ' -1) = 5. STOCKINICIAL gets the same value because SET reads the pre-update CANTIDAD.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbNewLine &
            " DECLARE @CODPRODUCTO NUMERIC(18), " & vbNewLine &
            " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbNewLine &
            " @CANTIDAD NUMERIC(18,5), " & vbNewLine &
            " @STOCKACTUAL NUMERIC(18,5), " & vbNewLine &
            " @COSTOULTIMO NUMERIC(18,5), " & vbNewLine &
            " @COSTOPPALCIERRE NUMERIC(18,5), " & vbNewLine &
            " @CODSUCURSAL NUMERIC(18), " & vbNewLine &
            " @CODIGO NUMERIC(18), " & vbNewLine &
            " @FECHACIERRE DATETIME, " & vbNewLine &
            " @TIPOINVENTARIO INTEGER, " & vbNewLine &
            " @CODUSUARIO NUMERIC(18), " & vbNewLine &
            " @CODEMPRESA NUMERIC(18), " & vbNewLine &
            " @CODINVENTARIO NUMERIC(18), " & vbNewLine &
            " @CONTADOR NUMERIC(18), " & vbNewLine &
            " @VENTASDIA NUMERIC(18) " & vbNewLine &
            " /*SETEO DE VARIABLES*/ " & vbNewLine &
            " SET @CODEMPRESA = " & codigoEmpresa & " " & vbNewLine &
            " SET @CODSUCURSAL = " & codigoSucursal & " " & vbNewLine &
            " SET @CODUSUARIO = " & codigoUsuario & " " & vbNewLine &
            " SET @FECHACIERRE = CAST(@PARAMFECHACIERRE AS DATETIME) " & vbNewLine &
            " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbNewLine &
            " SET @CONTADOR = 0 " & vbNewLine &
            " SET @VENTASDIA = " & ventasDia & " " & vbNewLine &
            " " &
            " /*CURSOR DE INVENTARIO*/ " & vbNewLine &
            " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbNewLine &
            "       SELECT MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbNewLine &
            "       SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbNewLine &
            "       ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & vbNewLine &
            "       ISNULL(MAX(P.ULTIMOCOSTO), 0) AS COSTOULTIMO, " & vbNewLine &
            "       CASE ISNULL(MAX(P.COSTOPP), 0) " & vbNewLine &
            "       WHEN 0 THEN MAX(P.ULTIMOCOSTO) " & vbNewLine &
            "       ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & vbNewLine &
            "       FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbNewLine &
            "       INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine &
            "       LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = I.CODSUCURSAL " & vbNewLine &
            "       WHERE I.ESTADO <> 1 " & vbNewLine &
            "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbNewLine &
            "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbNewLine &
            "       AND I.CODEMPRESA =  @CODEMPRESA " & vbNewLine &
            "       GROUP BY INVD.CODPRODUCTO " & vbNewLine &
            " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbNewLine &
            " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbNewLine &
            " WHILE @@FETCH_STATUS = 0 " & vbNewLine &
            " BEGIN " & vbNewLine &
            "       SET @CONTADOR = @CONTADOR + 10 " & vbNewLine &
            "       SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA) " & vbNewLine &
            "       INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbNewLine &
            "       CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA,FECGRA) " & vbNewLine &
            "       VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbNewLine &
            "       @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE()) " & vbNewLine &
            " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbNewLine &
            " END " & vbNewLine &
            " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbNewLine &
            " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbNewLine &
            " " &
            " /*VERIFICA SI FUERON INSERTADOS REGISTROS EN LA TABLA INVENTARIODIFERENCIA*/ " & vbNewLine &
            " IF @CONTADOR > 0 AND @TIPOINVENTARIO = 1 " & vbNewLine &
            " BEGIN " & vbNewLine &
            " /*ACTUALIZA PRODUCTOSUCURSAL DE TODOS LOS PRODUCTOS*/ " & vbNewLine &
            "       UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @FECHACIERRE " & vbNewLine &
            "       WHERE CODSUCURSAL = @CODSUCURSAL " & vbNewLine &
            " END " & vbNewLine &
            " " &
            " SET @CONTADOR = 0 " & vbNewLine &
            " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbNewLine &
            "       SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbNewLine &
            "       D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO " & vbNewLine &
            "       FROM INVENTARIODETALLE D INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbNewLine &
            "       WHERE I.ESTADO = 0 " & vbNewLine &
            "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbNewLine &
            "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbNewLine &
            " OPEN CURSOR_INVENTARIO " & vbNewLine &
            " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbNewLine &
            " WHILE @@FETCH_STATUS = 0 " & vbNewLine &
            " BEGIN " & vbNewLine &
            "       SET @CONTADOR = @CONTADOR + 1 " & vbNewLine &
            "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbNewLine &
            "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbNewLine &
            "       BEGIN " & vbNewLine &
            "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbNewLine &
            "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, @CANTIDAD, @FECHACIERRE, GETDATE()) " & vbNewLine &
            "       END " & vbNewLine &
            "       ELSE " & vbNewLine &
            "       BEGIN " & vbNewLine &
            "           IF @TIPOINVENTARIO = 1 " & vbNewLine &
            "           BEGIN " & vbNewLine &
            "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbNewLine &
            "               STOCKINICIAL = STOCKINICIAL + @CANTIDAD, " & vbNewLine &
            "               ULTIMOINVENTARIO = @FECHACIERRE, " & vbNewLine &
            "               FECGRA = GETDATE() " & vbNewLine &
            "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbNewLine &
            "           END " & vbNewLine &
            "           ELSE " & vbNewLine &
            "           BEGIN " & vbNewLine &
            "               SET @CANTIDADENCONTRADA = (SELECT SUM(D2.CANTIDAD) FROM INVENTARIODETALLE D2 INNER JOIN INVENTARIO I2 ON D2.CODINVENTARIO = I2.CODINVENTARIO " & vbNewLine &
            "               WHERE I2.ESTADO = 0 AND I2.TIPOINVENTARIO = @TIPOINVENTARIO AND I2.CODSUCURSAL = @CODSUCURSAL AND D2.CODPRODUCTO = @CODPRODUCTO) " & vbNewLine &
            "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDADENCONTRADA)* -1), " & vbNewLine &
            "               STOCKINICIAL = CANTIDAD + ((CANTIDAD - @CANTIDADENCONTRADA)* -1), " & vbNewLine &
            "               ULTIMOINVENTARIO = @FECHACIERRE , FECGRA = GETDATE() " & vbNewLine &
            "               WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbNewLine &
            "           END " & vbNewLine &
            "       END " & vbNewLine &
            "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbNewLine &
            "       ULTIMOCOSTO = @COSTOULTIMO " & vbNewLine &
            "       WHERE CODPRODUCTO = @CODPRODUCTO " & vbNewLine &
            " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbNewLine &
            " END " & vbNewLine &
            " CLOSE CURSOR_INVENTARIO " & vbNewLine &
            " DEALLOCATE CURSOR_INVENTARIO " & vbNewLine &
            " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbNewLine &
            " UPDATE INVENTARIO SET ESTADO = 1 " & vbNewLine &
            " WHERE CODSUCURSAL = @CODSUCURSAL " & vbNewLine &
            " AND ESTADO = 0 " & vbNewLine &
            " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbNewLine &
            " IF @CONTADOR > 0 AND @VENTASDIA = 1 " & vbNewLine &
            " BEGIN " & vbNewLine &
            "       DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbNewLine &
            "           SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbNewLine &
            "           FROM VENTASDETALLE VD " & vbNewLine &
            "           INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbNewLine &
            "           WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbNewLine &
            "           AND V.FECHAVENTA = @FECHACIERRE " & vbNewLine &
            "           AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbNewLine &
            "           FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " &
            "           AND I.FECHAINVENTARIO = @FECHACIERRE " &
            "           AND I.CODSUCURSAL = @CODSUCURSAL " &
            "           AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbNewLine &
            "       GROUP BY VD.CODPRODUCTO " & vbNewLine &
            "       ORDER BY CODPRODUCTO " & vbNewLine &
            "       OPEN CURSOR_VENTA_INVENTARIO " & vbNewLine &
            "       FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbNewLine &
            "       WHILE @@FETCH_STATUS = 0 " & vbNewLine &
            "       BEGIN " & vbNewLine &
            "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbNewLine &
            "           WHERE CODPRODUCTO = @CODPRODUCTO " & vbNewLine &
            "           AND CODSUCURSAL = @CODSUCURSAL " & vbNewLine &
            "           FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbNewLine &
            "       END " & vbNewLine &
            "       CLOSE CURSOR_VENTA_INVENTARIO " & vbNewLine &
            "       DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbNewLine &
            " END " & vbNewLine &
            " SELECT @CONTADOR AS CONTADOR "

            ' Each detail row then moves the product's ULTIMOCOSTO into COSTOANTERIOR and stores
            ' the row's cost, so for a product on several rows the last fetched row decides the
            ' cost. The ESTADO = 0 documents are set to ESTADO = 1. When rows were applied and
            ' ventasDia is 1, the closing date's summed sales for products on that date's count
            ' documents are subtracted from branch stock. The final SELECT returns @CONTADOR as
            ' the single row read below.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A null fecha is replaced by String.Empty so the parameter always carries a value.
            cmd.Parameters.AddWithValue("@PARAMFECHACIERRE", If(fecha, String.Empty))
            ' ExecuteReader runs the whole batch; the only result set it exposes is the final
            ' SELECT, because the earlier statements return no rows.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                result = dr.Item("CONTADOR")
                dr.Close()
            Else
                ' With no row to read, 2 is returned at once; the Finally block still runs
                ' ser.Cerrar.
                Return 2
            End If
            ' Commit runs only after the counter has been read and the reader closed.
            myTrans.Commit()
            ' The counter is remapped so that 2 keeps meaning nothing was applied: two applied
            ' rows report 3, zero rows report 2, and, for example, 5 rows report 5.
            If result = 2 Then
                result = 3
            End If

            If result = 0 Then
                result = 2
            End If

            CierreInventarioGeneralNuevo = result

        Catch ex As Exception
            MsgBox(ex.ToString)
            ' Any failure, including an SQL error raised inside the batch, lands here. The full
            ' exception text is shown, everything done under the named transaction is rolled back,
            ' and the function returns -1.
            myTrans.Rollback("CerrarInventario")
            CierreInventarioGeneralNuevo = -1
        Finally
            ' Runs on every path, including the early return of 2 and the exception path.
            ser.Cerrar(cnn)
        End Try
    End Function



#End Region


End Class
