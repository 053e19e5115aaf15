' Finds the products of one reposition order whose transferable lines should stop being
' transferable, and then updates those lines. The first function totals each product's quantities
' by source and classifies them in a CTE query, then returns the qualifying CODPRODUCTO values.
' The second function reads a table with that column and updates the matching lines of branches
' other than 13 in one transaction. Both share the class fields ser, sqlc, cmd, sql, da and
' myTrans, and each opens and closes the connection itself.
Imports System.Data.SqlClient
Imports BD

Partial Public Class Reposicion

    Public Function DsProductosNoTransferibles(ByVal codReposicion As Long) As DataTable
        ' Only the rows are cleared, and the same shared table object is returned each time, so a
        ' later call empties rows a previous caller still holds.
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        ' Per product, CANTDEP sums branch 13 quantities, CANTREP sums positive non-transferable
        ' quantities elsewhere, and CANTEXC sums negative transferable ones. For example, with
        ' CANTDEP -5, CANTREP 3 and CANTEXC -2, the first WHEN gives 0 (5>=3) and ABS(-2)>0, so
        ' the product is returned. With CANTDEP 0, CANTREP 4 and CANTEXC -2, the TEM3 filter fails
        ' (0<4, 2<4) and the product is dropped.
        sql = " WITH TEM AS ( " & vbCrLf & _
              " SELECT 0 AS MOV,CODPRODUCTO,(CANTPEDIDO)CANTDEP, 0 AS CANTREP,0 AS CANTEXC " & vbCrLf & _
              " FROM ORDENREPOSICIONDETSUCURSAL  " & vbCrLf & _
              " WHERE CODREPOSICION=" & codReposicion & " AND CODSUCURSAL=13 " & vbCrLf & _
              " UNION ALL " & vbCrLf & _
              " SELECT 1 AS MOV,CODPRODUCTO,0 AS CANTDEP,(CANTPEDIDO)CANTREP,0 AS CANTEXC " & vbCrLf & _
              " FROM ORDENREPOSICIONDETSUCURSAL  " & vbCrLf & _
              " WHERE CODREPOSICION=" & codReposicion & " AND CODSUCURSAL<>13 AND CANTPEDIDO>0 AND TRANSFERIBLE=0 " & vbCrLf & _
              " UNION ALL " & vbCrLf & _
              " SELECT 1 AS MOV,CODPRODUCTO,0 AS CANTDEP,0 CANTREP,(CANTPEDIDO)AS CANTEXC " & vbCrLf & _
              " FROM ORDENREPOSICIONDETSUCURSAL  " & vbCrLf & _
              " WHERE CODREPOSICION=" & codReposicion & " AND CODSUCURSAL<>13 AND CANTPEDIDO<0 AND TRANSFERIBLE=1 " & vbCrLf & _
              " ) " & vbCrLf & _
              " ,TEM2 AS( " & vbCrLf & _
              " SELECT CODPRODUCTO,SUM(CANTDEP)CANTDEP,SUM(CANTREP)CANTREP,SUM(CANTEXC)CANTEXC " & vbCrLf & _
              " FROM TEM " & vbCrLf & _
              " GROUP BY CODPRODUCTO " & vbCrLf & _
              " ) " & vbCrLf & _
              " ,TEM3 AS( " & vbCrLf & _
              " SELECT " & vbCrLf & _
              " T.CODPRODUCTO,CANTDEP,CANTEXC,CANTREP, " & vbCrLf & _
              " DESPRODUCTO,/*0 TRANSFERIBLES 1 NO TRANSFERIBLES*/ " & vbCrLf & _
              " /*CASE WHEN ABS(CANTDEP)>CANTREP THEN 0 " & vbCrLf & _
              " WHEN ABS(CANTEXC)=CANTREP AND ABS(CANTDEP)>=CANTREP THEN 0 " & vbCrLf & _
              " WHEN ABS(CANTEXC)=CANTREP AND ABS(CANTDEP)=0 THEN 1 " & vbCrLf & _
              " WHEN ABS(CANTDEP)=0 AND  ABS(CANTEXC)>CANTREP THEN 1 " & vbCrLf & _
              " WHEN ABS(CANTEXC)>=0 AND  ABS(CANTDEP)=CANTREP THEN 1 " & vbCrLf & _
              " ELSE 6 END AS TRASNFERIBLE*/ " & vbCrLf & _
              " CASE WHEN ABS(CANTDEP)>=CANTREP THEN 0  " & vbCrLf & _
              " WHEN ABS(CANTEXC)=CANTREP AND ABS(CANTDEP)>=CANTREP THEN 0  " & vbCrLf & _
              " WHEN ABS(CANTEXC)>0 AND  ABS(CANTDEP)=0 AND CANTREP=0 THEN 0 " & vbCrLf & _
              " WHEN CANTREP>ABS(CANTDEP) AND ABS(CANTEXC)>0 THEN 1 " & vbCrLf & _
              " WHEN ABS(CANTDEP)=0 AND  ABS(CANTEXC)>CANTREP THEN 1 " & vbCrLf & _
              " WHEN ABS(CANTEXC)=CANTREP AND ABS(CANTDEP)=0 THEN 1  " & vbCrLf & _
              " ELSE 6 END AS TRASNFERIBLE  " & vbCrLf & _
              " FROM TEM2  T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO=P.CODPRODUCTO " & vbCrLf & _
              " WHERE (ABS(CANTDEP)>=CANTREP OR ABS(CANTEXC)>=CANTREP) " & vbCrLf & _
              " ) " & vbCrLf & _
              " SELECT CODPRODUCTO " & vbCrLf & _
              " FROM TEM3 " & vbCrLf & _
              " WHERE TRASNFERIBLE=0 AND ABS(CANTEXC)>0 "
        ' Any error is shown, and the caller gets whatever rows were filled, possibly none.
        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs on success and on error, so the connection never stays open after the call.
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns True only after a commit, and returns False after any caught error.
    ''' </summary>
    Public Function ActualizarTransferibles(ByVal cod_Reposicion As Long, ByVal detalles As DataTable) As Boolean

        Dim codP As Integer

        ser.Abrir(sqlc)
        ' The transaction name is passed again to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ActualizarTransferibles")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' All updates are sent as one batch. A duplicate product code repeats an UPDATE that
            ' then matches nothing, because TRANSFERIBLE is already 0.
            For i = 0 To detalles.Rows.Count - 1
                ' A null or non-numeric code throws here, which leads to the rollback path.
                codP = detalles.Rows(i)("CODPRODUCTO")
                sql = sql & " UPDATE ORDENREPOSICIONDETSUCURSAL SET " & _
                                                " TRANSFERIBLE=0, ESTADOPEDIDO=5 " & _
                                                " WHERE CODSUCURSAL <> 13" &
                                                " AND TRANSFERIBLE = 1 " &
                                                "  AND CODREPOSICION = " & cod_Reposicion & _
                                                "  AND CODPRODUCTO=  " & codP & vbCrLf

            Next

            ' An empty table sends no command but still commits and returns True.
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Only a SqlException from Rollback is caught. In that case the method returns
                ' False without a message if the transaction still has a connection.
                myTrans.Rollback("ActualizarTransferibles")
            Catch oex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
