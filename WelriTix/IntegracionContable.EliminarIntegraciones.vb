Imports System.Data.SqlClient
Imports System.Math
Imports BD.ABD
Imports Funcion.Funcion
Imports SentLibroVentas
Imports SentLibroCompra
Imports SentParametros

Partial Public Class IntegracionContable
#Region "Eliminar Integracion Contable"
    Function EliminarIntegracionComprasProveedores(ByVal empCodigo As Long, ByVal condiciones As String) As String
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = ""
        sql = " DELETE FROM CONCOMPRASDETALLE " &
              " WHERE CODCONCOMPRA " &
              " IN (SELECT CODCONCOMPRA FROM CONCOMPRAS " &
              " WHERE CODCOMPRA IS NOT NULL  AND CODASIENTO IS NULL " &
              " AND CODCOMPRA IN  (SELECT C.CODCOMPRA FROM COMPRAS C " &
              " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " &
              " WHERE C.ESTADO = 5 AND C.CODEMPRESA =   " & empCodigo & "  " & condiciones & " )) " & vbNewLine
        sql += " UPDATE COMPRAS SET CODCONCOMPRA = NULL" &
               " WHERE CODCONCOMPRA IN" &
               "( SELECT CODCONCOMPRA FROM CONCOMPRAS " &
               " WHERE CODCOMPRA IS NOT NULL  AND CODASIENTO IS NULL " &
               " AND CODCOMPRA IN  ( SELECT C.CODCOMPRA FROM COMPRAS C " &
               " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " &
               " WHERE C.ESTADO = 5 AND C.CODEMPRESA =  " & empCodigo & "  " & condiciones & " ))" & vbNewLine
        sql += " DELETE FROM CONCOMPRAS " &
               " WHERE CODCOMPRA IS NOT NULL  AND CODASIENTO IS NULL " &
               " AND CODCOMPRA IN  ( SELECT C.CODCOMPRA FROM COMPRAS C " &
               " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " &
               " WHERE C.ESTADO = 5 AND C.CODEMPRESA =  " & empCodigo & "  " & condiciones & " )"
        Dim filas As Integer
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIntegComprasProv")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            filas = cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarIntegComprasProv")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return "Registros no fueron eliminados!"
                End If
            Finally

            End Try
            Return "Registros no fueron eliminados!"
        Finally
            ser.Cerrar(cnn)
        End Try

        If filas > 0 Then
            Return " Registros eliminados correctamente"
        Else
            Return "No existen Registros para eliminar"
        End If
    End Function
    Function EliminarIntegracionComprasStock(ByVal empCodigo As Long, ByVal condiciones As String) As String
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = ""
        sql = " DELETE FROM CONCOMPRASDETALLE " &
              " WHERE CODCONCOMPRA " &
              " IN (SELECT CODCONCOMPRA FROM CONCOMPRAS " &
              " WHERE CODCOMPRA IS NOT NULL  AND CODASIENTO IS NULL " &
              " AND CODCOMPRA IN  (SELECT C.CODCOMPRA FROM COMPRAS C " &
              " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " &
              " WHERE C.ESTADO IS NULL AND C.CODEMPRESA =   " & empCodigo & "  " & condiciones & " )) " & vbNewLine
        sql += " UPDATE COMPRAS SET CODCONCOMPRA = NULL" &
               " WHERE CODCONCOMPRA IN" &
               "( SELECT CODCONCOMPRA FROM CONCOMPRAS " &
               " WHERE CODCOMPRA IS NOT NULL  AND CODASIENTO IS NULL " &
               " AND CODCOMPRA IN  ( SELECT C.CODCOMPRA FROM COMPRAS C " &
               " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " &
               " WHERE C.ESTADO  IS NULL AND C.CODEMPRESA =  " & empCodigo & "  " & condiciones & " ))" & vbNewLine
        sql += " DELETE FROM CONCOMPRAS " &
               " WHERE CODCOMPRA IS NOT NULL  AND CODASIENTO IS NULL " &
               " AND CODCOMPRA IN  ( SELECT C.CODCOMPRA FROM COMPRAS C " &
               " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " &
               " WHERE C.ESTADO IS NULL AND C.CODEMPRESA =  " & empCodigo & "  " & condiciones & " )"
        Dim filas As Integer
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIntegComprasStock")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            filas = cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarIntegComprasStock")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return "Registros no fueron eliminados!"
                End If
            Finally

            End Try
            Return "Registros no fueron eliminados!"
        Finally
            ser.Cerrar(cnn)
        End Try

        If filas > 0 Then
            Return " Registros eliminados correctamente"
        Else
            Return "No existen Registros para eliminar"
        End If
    End Function
    Function EliminarIntegracionVentasClientes(ByVal empCodigo As Long, ByVal condiciones As String) As String
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = ""
        sql = " DELETE FROM CONVENTASDETALLE " &
              " WHERE CODCONVENTAS " &
              " IN (SELECT CODCONVENTAS FROM CONVENTAS " &
              " WHERE CODVENTA IS NOT NULL " &
              " AND CODASIENTO IS NULL " &
              " AND CODVENTA IN " &
              " ( SELECT V.CODVENTA FROM VENTAS V " &
              " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " &
              " WHERE V.ESTADO <> 0 " &
              " AND (SELECT COUNT(CODVENTA) FROM VENTASDETALLE WHERE CODVENTA = V.CODVENTA ) = 0 " &
              " AND V.CODEMPRESA =  " & empCodigo & " " & condiciones & " ))"
        sql += " DELETE FROM CONVENTAS " &
               " WHERE CODVENTA IS NOT NULL " &
               " AND CODASIENTO IS NULL " &
               " AND CODVENTA IN " &
               " ( SELECT V.CODVENTA FROM VENTAS V " &
               " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " &
               " WHERE V.ESTADO  <> 0 " &
               " AND (SELECT COUNT(CODVENTA) FROM VENTASDETALLE WHERE CODVENTA = V.CODVENTA ) = 0  " &
               " AND V.CODEMPRESA =     " & empCodigo & " " & condiciones & " ) "
        Dim filas As Integer
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIntegVentasCli")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            filas = cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarIntegVentasCli")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return "Registros no fueron eliminados!"
                End If
            Finally

            End Try
            Return "Registros no fueron eliminados!"
        Finally
            ser.Cerrar(cnn)
        End Try
        If filas > 0 Then
            Return " Registros eliminados correctamente"
        Else
            Return "No existen Registros para eliminar"
        End If
    End Function
    Function EliminarIntegracionVentasStock(ByVal empCodigo As Long, ByVal condiciones As String) As String
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = ""
        sql = " DELETE FROM CONVENTASDETALLE " &
              " WHERE CODCONVENTAS " &
              " IN (SELECT CODCONVENTAS FROM CONVENTAS " &
              " WHERE CODVENTA IS NOT NULL " &
              " AND CODASIENTO IS NULL " &
              " AND CODVENTA IN " &
              " ( SELECT V.CODVENTA FROM VENTAS V " &
              " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " &
              " WHERE V.ESTADO  <> 5 " &
              " AND (SELECT COUNT(CODVENTA) FROM VENTASDETALLE WHERE CODVENTA = V.CODVENTA ) <> 0 " &
              " AND V.CODEMPRESA =     " & empCodigo & " " & condiciones & " )) "
        sql += " DELETE FROM CONVENTAS " &
               " WHERE CODVENTA IS NOT NULL " &
               " AND CODASIENTO IS NULL " &
               " AND CODVENTA IN " &
               " ( SELECT V.CODVENTA FROM VENTAS V " &
               " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " &
               " WHERE V.ESTADO <> 5 " &
               " AND (SELECT COUNT(CODVENTA) FROM VENTASDETALLE WHERE CODVENTA = V.CODVENTA ) <> 0 " &
               " AND V.CODEMPRESA =     " & empCodigo & " " & condiciones & " ) "
        Dim filas As Integer
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIntegVentasStock")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            filas = cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarIntegVentasStock")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return "Registros no fueron eliminados!"
                End If
            Finally

            End Try
            Return "Registros no fueron eliminados!"
        Finally
            ser.Cerrar(cnn)
        End Try
        If filas > 0 Then
            Return " Registros eliminados correctamente"
        Else
            Return "No existen Registros para eliminar"
        End If
    End Function
    Function EliminarAsientosBancosDebitos(ByVal empCodigo As Long, ByVal usuCodigo As Long, ByVal condiciones As String, ByVal condicionesFecha As String) As String
        Dim sql_L As String
        Dim Asientos As New SentLibroVentas.LibroVenta
        Dim filas As Integer
        Dim tipoAsiento As Integer = 3
        Dim i As Integer
        Dim tieneDatos As Boolean = False

        'Abre conexiones
        ser = New BD.ABD()
        cnn = ser.Abrir()
        cnn1 = New SqlConnection()
        cnn1 = ser.Abrir()

        sql = ""
        sql = " DELETE FROM DETASIENTO " &
             " WHERE CODASIENTO " &
             " IN(SELECT A.CODASIENTO FROM ASIENTOS A " &
             " WHERE CODASIENTO  IN(SELECT MA.CODASIENTOCONTA FROM MOVIASIENTO MA " &
             " INNER JOIN MOVIASIENTOMOVI MAM ON MAM.CODASIENTO = MA.CODASIENTO " &
             " INNER JOIN DEBITOS D ON MAM.CODDEBITO = D.CODDEBITO " &
             " WHERE MAM.CODDEBITO IS NOT NULL AND " &
             " MA.CODEMPRESA = " & empCodigo & " " & condiciones & " " & condicionesFecha & ")) " & vbNewLine

        'Recupera información
        sql1 = " SELECT CODASIENTO FROM ASIENTOS " &
         " WHERE CODASIENTO " &
         " IN(SELECT MA.CODASIENTOCONTA FROM MOVIASIENTO MA " &
         " INNER JOIN MOVIASIENTOMOVI MAM ON MAM.CODASIENTO = MA.CODASIENTO " &
         " INNER JOIN DEBITOS D ON MAM.CODDEBITO = D.CODDEBITO " &
         " WHERE MA.CODEMPRESA = " & empCodigo & " " & condiciones & "  " &
         " AND MAM.CODDEBITO IS NOT NULL " & condicionesFecha & " )"

        Try
            cmd1.Connection = cnn1
            cmd1.CommandText = sql1
            dr1 = cmd1.ExecuteReader()
            While dr1.Read
                sql_L = sql_L & " " & " DELETE FROM ASIENTOS" & " " & " WHERE CODASIENTO " & " = " & dr1("CODASIENTO") & " " & vbNewLine
            End While
            tieneDatos = dr1.HasRows
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            If dr1 IsNot Nothing Then dr1.Close()
        End Try

        If Not tieneDatos Then
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
            Return "No existen Registros para eliminar"
        End If

        ' Setea Asiento Conta como nulo en MoviAsiento
        sql = sql & " UPDATE MOVIASIENTO SET CODASIENTOCONTA = NULL " &
            " WHERE CODASIENTO" & " IN " & _
            " (SELECT CODASIENTO FROM MOVIASIENTO MA WHERE MA.CODASIENTO " & " IN (" & _
            " SELECT CODASIENTO FROM MOVIASIENTOMOVI MAM " & _
            " INNER JOIN  DEBITOS D ON MAM.CODDEBITO = D.CODDEBITO " & _
            " AND MAM.CODDEBITO IS NOT NULL  " & condicionesFecha & " ) " & " AND CODEMPRESA = " & empCodigo & "  " & condiciones & " ) " & vbNewLine & _
            sql_L

        Dim dtAsientosEliminados As New DataTable
        dtAsientosEliminados.Rows.Clear()
        Try
            cmd.Connection = cnn1
            cmd.CommandText = sql1
            da = New SqlDataAdapter(cmd)
            da.Fill(dtAsientosEliminados)
        Catch ex As Exception
            MsgBox(ex.ToString())
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
            Return "Registros no fueron eliminados!"
        Finally
        End Try

        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAsientoDebito")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql

            For i = 0 To dtAsientosEliminados.Rows.Count - 1
                Asientos.EliminarAsiento(CLng(dtAsientosEliminados.Rows(i)("CODASIENTO")), usuCodigo, empCodigo, tipoAsiento)
            Next

            cmd.CommandTimeout = 30000
            cmd.ExecuteNonQuery()
            filas = dtAsientosEliminados.Rows.Count
            myTrans.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarAsientoDebito")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return "Registros no fueron eliminados!"
                End If
            Finally
            End Try
            Return "Registros no fueron eliminados!"
        Finally
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
        End Try

        If filas > 0 Then
            Return " Registros eliminados correctamente"
        Else
            Return "No existen Registros para eliminar"
        End If
    End Function

    Function EliminarAsientosBancosCreditos(ByVal empCodigo As Long, ByVal usuCodigo As Long, ByVal condiciones As String, ByVal condicionesFecha As String) As String
        Dim sql_L As String
        Dim Asientos As New SentLibroVentas.LibroVenta
        Dim filas As Integer
        Dim tipoAsiento As Integer = 3
        Dim i As Integer
        Dim tieneDatos As Boolean = False

        'Abre conexiones
        ser = New BD.ABD()
        cnn = ser.Abrir()
        cnn1 = New SqlConnection()
        cnn1 = ser.Abrir()

        sql = ""
        sql = " DELETE FROM DETASIENTO " &
             " WHERE CODASIENTO " &
             " IN(SELECT A.CODASIENTO FROM ASIENTOS A " &
             " WHERE CODASIENTO  IN(SELECT MA.CODASIENTOCONTA FROM MOVIASIENTO MA " &
             " INNER JOIN MOVIASIENTOMOVI MAM ON MAM.CODASIENTO = MA.CODASIENTO " &
             " INNER JOIN CREDITOS C ON MAM.CODCREDITO = C.CODCREDITO " &
             " WHERE MAM.CODCREDITO IS NOT NULL AND " &
             " MA.CODEMPRESA = " & empCodigo & " " & condiciones & " " & condicionesFecha & ")) " & vbNewLine

        'Recupera información
        sql1 = " SELECT CODASIENTO FROM ASIENTOS " &
         " WHERE CODASIENTO " &
         " IN(SELECT MA.CODASIENTOCONTA FROM MOVIASIENTO MA " &
         " INNER JOIN MOVIASIENTOMOVI MAM ON MAM.CODASIENTO = MA.CODASIENTO " &
         " INNER JOIN CREDITOS C ON MAM.CODCREDITO = C.CODCREDITO " &
         " WHERE MA.CODEMPRESA = " & empCodigo & " " & condiciones & "  " &
         " AND MAM.CODCREDITO IS NOT NULL " & condicionesFecha & " )"

        Try
            cmd1.Connection = cnn1
            cmd1.CommandText = sql1
            dr1 = cmd1.ExecuteReader()
            While dr1.Read
                sql_L = sql_L & " " & " DELETE FROM ASIENTOS" & " " & " WHERE CODASIENTO " & " = " & dr1("CODASIENTO") & " " & vbNewLine
            End While
            tieneDatos = dr1.HasRows
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            If dr1 IsNot Nothing Then dr1.Close()
        End Try

        If Not tieneDatos Then
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
            Return "No existen Registros para eliminar"
        End If

        ' Setea Asiento Conta como nulo en MoviAsiento
        sql = sql & " UPDATE MOVIASIENTO SET CODASIENTOCONTA = NULL " &
            " WHERE CODASIENTO " & " IN " & _
            " (SELECT CODASIENTO FROM MOVIASIENTO MA WHERE MA.CODASIENTO " & " IN (" & _
            " SELECT CODASIENTO FROM MOVIASIENTOMOVI MAM " & _
            " INNER JOIN  CREDITOS C ON MAM.CODCREDITO = C.CODCREDITO " & _
            " AND MAM.CODCREDITO IS NOT NULL " & condicionesFecha & " ) " & " AND CODEMPRESA = " & empCodigo & "  " & condiciones & "  ) " & vbNewLine & _
            sql_L

        Dim dtAsientosEliminados As New DataTable
        dtAsientosEliminados.Rows.Clear()
        Try
            cmd.Connection = cnn1
            cmd.CommandText = sql1
            da = New SqlDataAdapter(cmd)
            da.Fill(dtAsientosEliminados)
        Catch ex As Exception
            MsgBox(ex.ToString())
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
            Return "Registros no fueron eliminados!"
        Finally
        End Try

        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAsientoCredito")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql

            For i = 0 To dtAsientosEliminados.Rows.Count - 1
                Asientos.EliminarAsiento(CLng(dtAsientosEliminados.Rows(i)("CODASIENTO")), usuCodigo, empCodigo, tipoAsiento)
            Next

            cmd.CommandTimeout = 30000
            cmd.ExecuteNonQuery()
            filas = dtAsientosEliminados.Rows.Count
            myTrans.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("EliminarAsientoCredito")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return "Registros no fueron eliminados!"
                End If
            Finally
            End Try
            Return "Registros no fueron eliminados!"
        Finally
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
        End Try

        If filas > 0 Then
            Return " Registros eliminados correctamente"
        Else
            Return "No existen Registros para eliminar"
        End If
    End Function
#End Region
End Class
