' Saves the confirmed order quantities for each product of a statistics record, writing one row
' per branch into ESTADISTICODETALLES inside a single database transaction. ModificarPedido walks
' the rows of the detail table. For each confirmed row it normalizes the branch quantity strings,
' checks them with EsNumeroSql, and updates or inserts the row for every branch it handles. For
' each unconfirmed row it clears the order state. The connection, transaction, command, SQL text
' and quantity values are declared outside this method, and they are set here before use. An audit
' entry is written through the same command before the commit.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Globalization

Partial Public Class SentEstadistico

    ''' <summary>
    ''' Returns True only when every row and the audit entry have been written and the transaction
    ''' has committed. Any exception rolls back all rows written so far and returns False. The
    ''' fechapedido argument is used only as a value passed to the audit entry.
    ''' </summary>
    Public Function ModificarPedido(ByVal fechapedido As String, ByVal detalle As DataTable, ByVal codestadistico As String, _
                                        ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal sucursal As String, ByVal codproveedor As String, _
                                        ByVal tipoproveedor As String, ByVal agregarsaldo As String) As Boolean

        ' ABD supplies the open connection here and closes it in the Finally block, so the
        ' connection is released on both the success path and the failure path.
        Dim ABD As New BD.ABD
        Dim CodigoError As Integer
        Dim m As Integer
        Dim Resultado As Boolean

        cnn = ABD.Abrir
        ' ReadCommitted lets each existence check below see only committed data plus this
        ' transaction's own earlier writes. The transaction name must match the one passed to
        ' Rollback in the Catch block.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarEstadistico")
        ' The command is bound to this connection and transaction before any statement runs. Every
        ' ExecuteNonQuery below, including the audit call that receives cmd, takes part in the
        ' same commit or rollback.
        cmd.Connection = cnn
        cmd.Transaction = myTrans


        sql = ""

        Try

            Dim i, j As Integer

            Dim codproducto As String
            Dim sucursal1 As String

            Dim codinterno As String


            ' Each row handles one product. With zero rows the loop is skipped and only the audit
            ' entry is written and committed.
            For j = 0 To detalle.Rows.Count - 1

                ' The product code is concatenated straight into the SQL below. It is validated
                ' with EsNumeroSql before use, in both the confirmed and the unconfirmed branch.
                codproducto = detalle.Rows(j).Item("CODPRODUCTO")

                '***************************************************
                sucursal1 = detalle.Rows(j).Item("SUC1")
                ' Quantities arrive in comma-decimal text, and the next two steps turn them into
                ' point-decimal text. For example, "1.250,75" loses its dot to become "1250,75",
                ' and the comma then becomes a point, giving "1250.75". A value already written as
                ' "1250.75" would turn into "125075", so callers must supply the comma-decimal
                ' form.
                sucursal1 = sucursal1.Replace(".", "")
                ' The dot is removed before the comma is replaced. Reversing the two steps would
                ' delete the decimal point just created.
                sucursal1 = sucursal1.Replace(",", ".")

                ' Each branch quantity is kept in its own variable declared outside this method.
                ' The SQL blocks below read these variables by branch number.
                cantsuc1 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC2")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc2 = sucursal1


                sucursal1 = detalle.Rows(j).Item("SUC3")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc3 = sucursal1


                sucursal1 = detalle.Rows(j).Item("SUC4")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc4 = sucursal1


                sucursal1 = detalle.Rows(j).Item("SUC5")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc5 = sucursal1


                sucursal1 = detalle.Rows(j).Item("SUC6")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc6 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC7")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc7 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC8")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc8 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC9")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc9 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC10")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc10 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC10")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc10 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC31")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc31 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC32")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc32 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC34")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc34 = sucursal1

                sucursal1 = detalle.Rows(j).Item("SUC13")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                cantsuc13 = sucursal1


                ' The row total is normalized the same way. It is written as TOTALPEDIDO on every
                ' branch row for this product, not split among branches.
                sucursal1 = detalle.Rows(j).Item("total")
                sucursal1 = sucursal1.Replace(".", "")
                sucursal1 = sucursal1.Replace(",", ".")

                totalpedido = sucursal1
                '**********************************************************

                If detalle.Rows(j).Item("CONFIRMAR") = True Then

                    ' Validation runs before any SQL for this row, so a bad value stops the row
                    ' before it writes anything. Rows processed earlier have already been written.
                    ' They are undone only because the exception reaches the Catch block and rolls
                    ' back the whole transaction. Any value that Double.TryParse rejects in
                    ' invariant culture fails here, for example an empty string or "1,5".
                    If Not (EsNumeroSql(codestadistico) AndAlso EsNumeroSql(codproducto) AndAlso EsNumeroSql(totalpedido) _
                            AndAlso EsNumeroSql(cantsuc1) AndAlso EsNumeroSql(cantsuc2) AndAlso EsNumeroSql(cantsuc3) _
                            AndAlso EsNumeroSql(cantsuc4) AndAlso EsNumeroSql(cantsuc5) AndAlso EsNumeroSql(cantsuc6) _
                            AndAlso EsNumeroSql(cantsuc7) AndAlso EsNumeroSql(cantsuc8) AndAlso EsNumeroSql(cantsuc9) _
                            AndAlso EsNumeroSql(cantsuc10) AndAlso EsNumeroSql(cantsuc31) AndAlso EsNumeroSql(cantsuc32) _
                            AndAlso EsNumeroSql(cantsuc34) AndAlso EsNumeroSql(cantsuc13)) Then
                        ' This exception is handled by the method's own Catch block. It shows a
                        ' message, rolls back and returns False, so the caller sees only the
                        ' Boolean result.
                        Throw New ArgumentException("Valor no numérico en el pedido")
                    End If

                    ' Upsert for branch 1. MAX over no matching rows yields NULL, so a missing row
                    ' takes the INSERT path. MAX is also NULL when every matching row has a NULL
                    ' CANTVENTAS, and that case inserts too. The UPDATE sets the order quantity
                    ' and total, marks ESTADOPEDIDO = 1 and resets SALDO to 0. The INSERT creates
                    ' the row with zero sales, stock and purchases and the same order fields.
                    sql = "/*SUCURSAL1*/ " & vbCrLf & _
                             " IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 1) IS NOT NULL " & vbCrLf & _
                             "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc1 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 1 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",1,0,0,0," & cantsuc1 & ",0,1," & totalpedido & ")" & vbCrLf & "END"
                    ' Each branch block runs as its own batch through the shared command, and sql
                    ' is cleared after it. A failure in any block throws and aborts the whole
                    ' method.
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    ' Branch 2 repeats the branch 1 pattern with cantsuc2. Only the branch number
                    ' and quantity variable change from block to block. Any edit to the column
                    ' list or the SET clause must be copied to every block to keep the rows
                    ' consistent.
                    sql = "/*SUCURSAL2*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 2) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc2 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 2 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",2,0,0,0," & cantsuc2 & ",0,1," & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL3*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 3) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc3 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 3 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",3,0,0,0," & cantsuc3 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""
                    sql = "/*SUCURSAL4*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 4) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc4 & ", TOTALPEDIDO = " & totalpedido & " , SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 4 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",4,0,0,0," & cantsuc4 & ",0,1," & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""
                    sql = "/*SUCURSAL5*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 5) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc5 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 5 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO, TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",5,0,0,0," & cantsuc5 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    ' Branch 6 uses cantsuc6. The product total again goes into TOTALPEDIDO
                    ' unchanged.
                    sql = "/*SUCURSAL6*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 6) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc6 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 6 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",6,0,0,0," & cantsuc6 & ",0,1," & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL7*/ " & vbCrLf & _
                              "IF  (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 7) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc7 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 7 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",7,0,0,0," & cantsuc7 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL8*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 8) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc8 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 8 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",8,0,0,0," & cantsuc8 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    sql = "/*SUCURSAL9*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 9) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc9 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 9 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",9,0,0,0," & cantsuc9 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    ' Branch 10 uses cantsuc10. That variable was loaded from the SUC10 column.
                    sql = "/*SUCURSAL10*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 10) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc10 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 10 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",10,0,0,0," & cantsuc10 & ",0,1," & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    'sucursal 31
                    sql = "/*SUCURSAL31*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 31) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc31 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 31 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",31,0,0,0," & cantsuc31 & ",0,1," & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    'sucursal 32
                    sql = "/*SUCURSAL32*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 32) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc32 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 32 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",32,0,0,0," & cantsuc32 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    'sucursal 34
                    sql = "/*SUCURSAL34*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTVENTAS) AS CANTVENTAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 34) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc34 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 34 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",34,0,0,0," & cantsuc34 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    ' For branch 13 the existence test reads MAX(CANTCOMPRAS) rather than
                    ' MAX(CANTVENTAS). The INSERT path is therefore taken when no row exists or
                    ' when every matching row has a NULL CANTCOMPRAS.
                    sql = "/*SUCURSAL13*/ " & vbCrLf & _
                              "IF (SELECT MAX(CANTCOMPRAS) AS CANTCOMPRAS FROM ESTADISTICODETALLES WHERE CODPRODUCTO = " & codproducto & " AND CODESTADISTICO = " & codestadistico & _
                             " AND CODSUCURSAL = 13) IS NOT NULL " & vbCrLf & _
                              "BEGIN" & vbCrLf & "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 1 , CANTPEDIDO = " & cantsuc13 & ", TOTALPEDIDO = " & totalpedido & ", SALDO = 0 " & _
                             "WHERE CODSUCURSAL = 13 AND CODESTADISTICO = " & codestadistico & _
                             " AND CODPRODUCTO = " & codproducto & " " & vbCrLf & "" & _
                             "END ELSE" & vbCrLf & _
                                "BEGIN" & vbCrLf & "INSERT ESTADISTICODETALLES(codestadistico, CODPRODUCTO, CODSUCURSAL, CANTVENTAS, CANTSTOCK, CANTCOMPRAS, CANTPEDIDO, SALDO, ESTADOPEDIDO,TOTALPEDIDO)" & vbCrLf & _
                                "VALUES(" & codestadistico & "," & codproducto & ",13,0,0,0," & cantsuc13 & ",0,1, " & totalpedido & ")" & vbCrLf & "END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""

                    ' Branches 19 and 20 get no quantity from the detail row. Their existing rows
                    ' for this product are set to a zero order and zero balance, yet still marked
                    ' ESTADOPEDIDO = 1. This is a plain UPDATE with no insert, so if those rows
                    ' are absent nothing is created.
                    sql = "UPDATE ESTADISTICODETALLES SET CANTPEDIDO = 0,SALDO = 0, ESTADOPEDIDO = 1 WHERE CODSUCURSAL IN (/*13,*/19,20) AND CODESTADISTICO = " & codestadistico & " AND CODPRODUCTO = " & codproducto & " "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else
                    ' Only the two codes used in the SQL are checked here. The quantity strings
                    ' parsed above are not used on this path, so they are not validated.
                    If Not (EsNumeroSql(codestadistico) AndAlso EsNumeroSql(codproducto)) Then
                        Throw New ArgumentException("Valor no numérico en el pedido")
                    End If

                    ' An unconfirmed product is cleared for every branch at once, since the WHERE
                    ' clause has no CODSUCURSAL filter. Only ESTADOPEDIDO changes to 0, and
                    ' CANTPEDIDO and TOTALPEDIDO keep their previous values. The product code is
                    ' read again from the row. It is the same value as codproducto, which was just
                    ' validated.
                    sql = "UPDATE ESTADISTICODETALLES SET ESTADOPEDIDO = 0 " & _
                                "/*, CANTPEDIDO = 0, TOTALPEDIDO = 0*/ WHERE CODESTADISTICO = " & codestadistico & " AND CODPRODUCTO = " & detalle.Rows(j).Item("CODPRODUCTO") & " "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If


            Next


            ' One audit entry is written per call, not per row. It records the statistics code,
            ' the order date passed in and today's date as a short date string. Passing cmd places
            ' the entry inside the same transaction, so it is committed or rolled back together
            ' with the detail rows.
            auditoria.InsertarMovimiento("Modificar Estadistico", "", "codestadistico nro = " & codestadistico & " ", "" & codestadistico & "", "", "", "", fechapedido, Now.ToShortDateString, "", "", m, 0, 1, 0, codUsuario, codEmpresa, cmd)


            ' The commit happens only after every row and the audit entry succeed. Resultado is
            ' set to True only after the commit returns, so a failing commit still ends with
            ' False.
            myTrans.Commit()
            Resultado = True


        Catch ex As Exception

            ' The full exception text is shown in a message box before the rollback is attempted.
            MsgBox(ex.ToString)
            Try
                ' Rolling back by the name given in BeginTransaction undoes every statement run so
                ' far for all products, including rows processed before the failing one.
                myTrans.Rollback("ModificarEstadistico")
            Catch ex2 As Exception
                ' If the rollback itself fails, that error is swallowed here. The method still
                ' returns False through the assignment after this inner block.
                If myTrans.Connection Is Nothing = False Then
                    Resultado = False
                End If
            End Try
            Resultado = False
        Finally
            ' The connection is closed whether the method committed, rolled back or failed during
            ' rollback.
            ABD.Cerrar(cnn)
        End Try
        ' True means the whole batch was committed. False means nothing from this call should
        ' remain in the database, unless the rollback itself failed.
        Return Resultado

    End Function

    ''' <summary>
    ''' Checks that a text will parse as a number in invariant culture, which uses a point as the
    ''' decimal separator. It is used to screen every value before it is concatenated into the SQL.
    ''' </summary>
    Private Function EsNumeroSql(ByVal valor As String) As Boolean
        Dim numero As Double
        ' NumberStyles.Float allows surrounding whitespace, a leading sign, a decimal point and an
        ' exponent, but no thousands separators. For example, "1250.75" and "-3" pass, while
        ' "1.250,75", "1,5" and an empty string fail. The parsed number is discarded, and only the
        ' success flag is returned.
        Return Double.TryParse(valor, NumberStyles.Float, CultureInfo.InvariantCulture, numero)
    End Function

End Class
