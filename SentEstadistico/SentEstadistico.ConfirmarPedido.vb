' Confirms a purchase order built from a statistics sheet. It stamps the order date on the
' ESTADISTICO header for one supplier, then walks every product row of the detail table and writes
' per-branch ordered quantities into ESTADISTICODETALLES. Rows marked CONFIRMAR get an
' update-or-insert for each of fourteen branch codes plus a reset of branches 19 and 20, while
' unmarked rows have all their branch lines cleared. Every statement runs on one connection and
' one named transaction held in the class-level cnn, myTrans and cmd, and an audit movement is
' written through the same command before the commit. Any exception rolls the whole batch back and
' the function returns False.
Imports System.Data.SqlClient
Partial Public Class SentEstadistico
    Public Function ConfirmarPedido(ByVal fechapedido As String, ByVal detalle As DataTable, _
        ByVal codestadistico As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal sucursal As String, ByVal codproveedor As String, ByVal tipoproveedor As String, ByVal agregarsaldo As String) As Boolean

        '-------------------------INICIALIZAR ESTADISTICOS---------------------
        Dim nrofactura As Integer
        Dim nro As Integer
        Dim test As Boolean
        Dim codmovimiento As String
        Dim fecha1 As String
        Dim i As Integer
        Dim codigoprod As String

        ' One connection is opened for the whole confirmation and handed back only in the Finally
        ' block, so every statement below, including the audit write, shares it.
        Dim mibase As New BD.ABD
        cnn = mibase.Abrir()  '1 sola apertura de conexion...
        ' The transaction is started before the Try and named ConfirmarEstadistico, and the
        ' rollback in the Catch block repeats that name. Under ReadCommitted, each IF (SELECT
        ' MAX...) check below sees committed data from other sessions plus this transaction's own
        ' earlier writes.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConfirmarEstadistico")
        ' The shared command is bound to the connection and transaction once; every later
        ' statement only swaps CommandText and parameters, so replacing the command object would
        ' take those statements out of the transaction.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        sql = ""

        Try

            sql = ""
            ' The header row is matched on statistic code plus supplier type and code. If nothing
            ' matches, ExecuteNonQuery affects zero rows and the method carries on. The date goes
            ' in as text, so the database has to convert it to the column type.
            sql = "UPDATE ESTADISTICO SET FECHAPEDIDO = @fechapedido WHERE CODESTADISTICO = @codestadistico AND TIPOPROVEEDOR = @tipoproveedor AND CODPROVEEDOR = @codproveedor"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@fechapedido", fechapedido)
            cmd.Parameters.AddWithValue("@codestadistico", codestadistico)
            cmd.Parameters.AddWithValue("@tipoproveedor", tipoproveedor)
            cmd.Parameters.AddWithValue("@codproveedor", codproveedor)
            cmd.ExecuteNonQuery()
            ' Clearing here keeps the header's parameters out of the detail statements, which add
            ' their own set for each row.
            cmd.Parameters.Clear()

            ' An empty table skips the loop entirely, yet the header date and the audit movement
            ' are still committed.
            For i = 0 To detalle.Rows.Count - 1
                ' Each column is read by name through CType to String, so the table must hold
                ' CODPRODUCTO, SUC1 to SUC10, SUC13, SUC31, SUC32, SUC34, total and CONFIRMAR, or
                ' Item throws and the whole transaction is rolled back.
                codigoprod = CType(detalle.Rows(i).Item("CODPRODUCTO"), String)
                cantsuc1 = CType(detalle.Rows(i).Item("SUC1"), String)
                ' Quantities arrive with a dot for thousands and a comma for decimals. Removing
                ' the dots first and then turning the comma into a dot changes "1.234,50" into
                ' "1234.50", which the database can read as a number. Swapping the two steps would
                ' strip out the decimal point just produced.
                cantsuc1 = cantsuc1.Replace(".", "")
                cantsuc1 = cantsuc1.Replace(",", ".")
                cantsuc2 = CType(detalle.Rows(i).Item("SUC2"), String)
                cantsuc2 = cantsuc2.Replace(".", "")
                cantsuc2 = cantsuc2.Replace(",", ".")
                cantsuc3 = CType(detalle.Rows(i).Item("SUC3"), String)
                cantsuc3 = cantsuc3.Replace(".", "")
                cantsuc3 = cantsuc3.Replace(",", ".")
                cantsuc4 = CType(detalle.Rows(i).Item("SUC4"), String)
                cantsuc4 = cantsuc4.Replace(".", "")
                cantsuc4 = cantsuc4.Replace(",", ".")
                cantsuc5 = CType(detalle.Rows(i).Item("SUC5"), String)
                cantsuc5 = cantsuc5.Replace(".", "")
                cantsuc5 = cantsuc5.Replace(",", ".")
                cantsuc6 = CType(detalle.Rows(i).Item("SUC6"), String)
                cantsuc6 = cantsuc6.Replace(".", "")
                cantsuc6 = cantsuc6.Replace(",", ".")
                cantsuc7 = CType(detalle.Rows(i).Item("SUC7"), String)
                cantsuc7 = cantsuc7.Replace(".", "")
                cantsuc7 = cantsuc7.Replace(",", ".")
                cantsuc8 = CType(detalle.Rows(i).Item("SUC8"), String)
                cantsuc8 = cantsuc8.Replace(".", "")
                cantsuc8 = cantsuc8.Replace(",", ".")
                cantsuc9 = CType(detalle.Rows(i).Item("SUC9"), String)
                cantsuc9 = cantsuc9.Replace(".", "")
                cantsuc9 = cantsuc9.Replace(",", ".")
                cantsuc10 = CType(detalle.Rows(i).Item("SUC10"), String)
                cantsuc10 = cantsuc10.Replace(".", "")
                cantsuc10 = cantsuc10.Replace(",", ".")
                cantsuc10 = CType(detalle.Rows(i).Item("SUC10"), String)
                cantsuc10 = cantsuc10.Replace(".", "")
                cantsuc10 = cantsuc10.Replace(",", ".")


                ' Branches 31, 32, 34 and 13 get the same text normalisation, which completes the
                ' fourteen branch quantities sent for each product.
                cantsuc31 = CType(detalle.Rows(i).Item("SUC31"), String)
                cantsuc31 = cantsuc31.Replace(".", "")
                cantsuc31 = cantsuc31.Replace(",", ".")
                cantsuc32 = CType(detalle.Rows(i).Item("SUC32"), String)
                cantsuc32 = cantsuc32.Replace(".", "")
                cantsuc32 = cantsuc32.Replace(",", ".")
                cantsuc34 = CType(detalle.Rows(i).Item("SUC34"), String)
                cantsuc34 = cantsuc34.Replace(".", "")
                cantsuc34 = cantsuc34.Replace(",", ".")
                cantsuc13 = CType(detalle.Rows(i).Item("SUC13"), String)
                cantsuc13 = cantsuc13.Replace(".", "")
                cantsuc13 = cantsuc13.Replace(",", ".")

                ' The row total is normalised the same way and later written unchanged into
                ' TOTALPEDIDO on every branch line of the product; it is not split among branches.
                totalpedido = CType(detalle.Rows(i).Item("total"), String)
                totalpedido = totalpedido.Replace(".", "")
                totalpedido = totalpedido.Replace(",", ".")

                ' All seventeen parameters are added once per product, before the CONFIRMAR check,
                ' and every statement for that row reuses them. The reset statement in the Else
                ' branch references only two of them, which SqlCommand allows. Since every value
                ' is a String, each is sent as text.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codigoprod", codigoprod)
                cmd.Parameters.AddWithValue("@codestadistico", codestadistico)
                cmd.Parameters.AddWithValue("@totalpedido", totalpedido)
                cmd.Parameters.AddWithValue("@cantsuc1", cantsuc1)
                cmd.Parameters.AddWithValue("@cantsuc2", cantsuc2)
                cmd.Parameters.AddWithValue("@cantsuc3", cantsuc3)
                cmd.Parameters.AddWithValue("@cantsuc4", cantsuc4)
                cmd.Parameters.AddWithValue("@cantsuc5", cantsuc5)
                cmd.Parameters.AddWithValue("@cantsuc6", cantsuc6)
                cmd.Parameters.AddWithValue("@cantsuc7", cantsuc7)
                cmd.Parameters.AddWithValue("@cantsuc8", cantsuc8)
                cmd.Parameters.AddWithValue("@cantsuc9", cantsuc9)
                cmd.Parameters.AddWithValue("@cantsuc10", cantsuc10)
                cmd.Parameters.AddWithValue("@cantsuc31", cantsuc31)
                cmd.Parameters.AddWithValue("@cantsuc32", cantsuc32)
                cmd.Parameters.AddWithValue("@cantsuc34", cantsuc34)
                cmd.Parameters.AddWithValue("@cantsuc13", cantsuc13)


                ' CONFIRMAR chooses between writing the order (True) and clearing any earlier
                ' order for the product in every branch (anything else).
                If detalle.Rows(i).Item("CONFIRMAR") = True Then

                    ' Each branch block is an upsert in one batch. MAX(CANTVENTAS) is NULL when
                    ' the product has no line for that branch or only lines with a null
                    ' CANTVENTAS, and then a new line is inserted with zero sales, stock and
                    ' purchases. Otherwise the existing line gets the ordered quantity, the total,
                    ' SALDO 0 and ESTADOPEDIDO 1. For example, a product with no branch 1 line and
                    ' SUC1 "12,5" ends up with one new row holding CANTPEDIDO 12.5.
                    sql = "/*SUCURSAL1*/ " & vbCrLf & _
                    " IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 1) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc1, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 1 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,1,0,0,0,@cantsuc1,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    ' Each later branch block repeats this pattern, differing only in the branch
                    ' code literal and the quantity parameter. Adding a branch needs its own
                    ' column read, parameter and block like these.
                    sql = "/*SUCURSAL2*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 2) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc2,TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 2 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,2,0,0,0,@cantsuc2,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""


                    sql = "/*SUCURSAL3*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 3) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc3, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 3 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,3,0,0,0,@cantsuc3,0,1, @totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL4*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 4) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc4, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 4 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,4,0,0,0,@cantsuc4,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL5*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 5) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc5, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 5 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,5,0,0,0,@cantsuc5,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""


                    sql = "/*SUCURSAL6*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 6) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc6, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 6 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO, TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,6,0,0,0,@cantsuc6,0,1, @totalpedido)" & vbCrLf & _
                    "END"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""


                    sql = "/*SUCURSAL7*/ " & vbCrLf & _
                     "IF  (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 7) IS NOT NULL " & vbCrLf & _
                     "BEGIN" & vbCrLf & _
                     "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc7, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 7 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                     " " & vbCrLf & _
                     "END ELSE" & vbCrLf & _
                     "BEGIN" & vbCrLf & _
                     "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                     "VALUES(@codestadistico,@codigoprod,7,0,0,0,@cantsuc7,0,1, @totalpedido)" & vbCrLf & _
                     "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL8*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 8) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc8, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 8 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,8,0,0,0,@cantsuc8,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL9*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 9) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc9, TOTALPEDIDO = @totalpedido , SALDO = 0 WHERE CODSUCURSAL = 9 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,9,0,0,0,@cantsuc9,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""


                    sql = "/*SUCURSAL10*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 10) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc10, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 10 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,10,0,0,0,@cantsuc10,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL31*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 31) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc31, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 31 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,31,0,0,0,@cantsuc31,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL32*/ " & vbCrLf & _
                     "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 32) IS NOT NULL " & vbCrLf & _
                     "BEGIN" & vbCrLf & _
                     "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc32, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 32 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                     " " & vbCrLf & _
                     "END ELSE" & vbCrLf & _
                     "BEGIN" & vbCrLf & _
                     "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                     "VALUES(@codestadistico,@codigoprod,32,0,0,0,@cantsuc32,0,1,@totalpedido)" & vbCrLf & _
                     "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL34*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 34) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc34, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 34 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,34,0,0,0,@cantsuc34,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    ' Branch 13 uses the same upsert but tests MAX(CANTCOMPRAS) instead of
                    ' CANTVENTAS, so whether it updates or inserts depends on that column being
                    ' non-null on an existing line.
                    sql = "/*SUCURSAL13 GRABAMOS EL STOCK PARA LA IMPRESION*/ " & vbCrLf & _
                    "IF (SELECT MAX(CANTCOMPRAS) AS CANTCOMPRAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = @codigoprod AND CODESTADISTICO = @codestadistico AND CODSUCURSAL = 13) IS NOT NULL " & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = @cantsuc13, TOTALPEDIDO = @totalpedido, SALDO = 0 WHERE CODSUCURSAL = 13 AND CODESTADISTICO = @codestadistico AND CODPRODUCTO = @codigoprod" & vbCrLf & _
                    " " & vbCrLf & _
                    "END ELSE" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                    "VALUES(@codestadistico,@codigoprod,13,0,0,0,@cantsuc13,0,1,@totalpedido)" & vbCrLf & _
                    "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""


                    ' Branches 19 and 20 are only updated, never inserted. Existing lines are
                    ' marked as ordered with a zero quantity and the row total, and if no line
                    ' exists for those branches, nothing is created. Branch 13 stays out of the
                    ' list because its own block above handles it.
                    sql = "UPDATE ESTADISTICODETALLES SET CANTPEDIDO = 0,SALDO = 0, ESTADOPEDIDO = 1,TOTALPEDIDO = @totalpedido WHERE CODSUCURSAL IN (/*13,*/19,20) AND CODESTADISTICO = " & _
                          "@codestadistico AND CODPRODUCTO = @codigoprod "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()


                Else

                    ' With no branch filter, this clears the order fields on every branch line of
                    ' the product in this statistic, including 19, 20 and any branch not listed
                    ' above. Sales, stock and purchase counts are left untouched.
                    sql = "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 0, CANTPEDIDO = 0,TOTALPEDIDO = 0, SALDO = 0 WHERE CODESTADISTICO = " & _
                          "@codestadistico AND CODPRODUCTO = @codigoprod "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' Parameters are cleared before the command is handed to the audit routine, so the
            ' last row's product parameters do not travel with it.
            cmd.Parameters.Clear()

            ' The audit call receives the shared command, which still carries the open
            ' transaction, so its write can commit or roll back together with the order. The
            ' current date is formatted with the machine's short date pattern.
            auditoria.InsertarMovimiento("Confirmar Estadistico", "", "codestadistico nro = " & codestadistico & " ", "" & codestadistico & "", "", "", "", fechapedido, Now.ToShortDateString, "", "", nrofactura, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' The commit happens only after every product row and the audit have run, so a failure
            ' at any row leaves the header date and all detail lines as they were.
            myTrans.Commit()
            ' Assigning to the function name sets the return value, so the function returns True
            ' once Finally has run.
            ConfirmarPedido = True

        Catch ex As Exception
            ' The full exception text is shown in a blocking message box before the rollback is
            ' attempted, so the transaction stays open until the user dismisses it.
            MsgBox(ex.ToString)
            Try
                ' Rolling back by the same name used in BeginTransaction undoes every statement of
                ' this call, including the header date update.
                myTrans.Rollback("ConfirmarEstadistico")
            Catch
                ' If the rollback itself fails, the result is still False; this path only leaves
                ' earlier through Exit Function, and Finally still runs.
                If myTrans.Connection IsNot Nothing Then
                    ConfirmarPedido = False
                    Exit Function
                End If
            End Try
            Return False
        Finally
            ' Cerrar runs on every path (success, failure or early Exit Function), so the single
            ' connection opened above is always handed back to the data layer.
            mibase.Cerrar(cnn)
        End Try
    End Function

End Class
