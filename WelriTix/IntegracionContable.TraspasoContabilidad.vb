Imports BD.ABD
Imports System.Data
Imports System.Data.SqlClient

Imports Funcion.Funcion
Imports SentLibroVentas.LibroVentas
Imports SentLibroCompra.LibroCompra
Imports SentParametros.Parametros

Partial Public Class IntegracionContable

#Region "Declaraion de variables"
    'Variables 

#End Region

#Region "Metodos"

    Function TraspasoContabilidad(ByVal empCodigo As Long, ByVal usuCodigo As Long, ByVal condiciones As String) As String
        TraspasoContabilidad = ""
        sql = ""
        sql = " SELECT MA.CODASIENTO AS CODASIENTO, MA.CODSUCURSAL AS CODSUCURSAL, " & _
         " MA.CODCENTRO AS CODCENTRO, MA.CODMONEDA AS CODMONEDA, " & _
         " MA.COTIZACION1 AS COTIZACION1, MA.COTIZACION2 AS COTIZACION2, " & _
         " MA.FECHAASIENTO AS FECHAASIENTO " & _
         " FROM MOVIASIENTO MA " & _
         " INNER JOIN SUCURSAL S ON MA.CODSUCURSAL = S.CODSUCURSAL " & _
         " INNER JOIN SISTEMAS SI ON MA.CODSISTEMAS = SI.CODSISTEMAS " & _
         " INNER JOIN MODULOS MO ON MA.CODMODULO = MO.CODMODULO " & _
         " WHERE MA.CODEMPRESA = " & empCodigo & "  " & _
         " AND ABS((SELECT SUM(IMPORTEDEBE) FROM MOVIASIENTODET MD " & _
         " WHERE MD.CODASIENTO = MA.CODASIENTO) -  " & _
         "  (SELECT SUM(IMPORTEHABER) FROM MOVIASIENTODET MD   " & _
         " WHERE MD.CODASIENTO = MA.CODASIENTO)) < 100  " & condiciones

        Try
            ser = New BD.ABD
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir
            ser = New BD.ABD
            cnn1 = New SqlClient.SqlConnection
            cnn1 = ser.Abrir()
            'Variables
            Dim codAsiento As Long = sentFuncion.MaximoMas1("CODASIENTO", "ASIENTOS", cnn)
            Dim fechaAnhoInicio As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),INICIO,103)", "CONPARAMETRO", "CODEMPRESA", empCodigo, empCodigo)
            Dim fechaAnhoFin As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FIN,103)", "CONPARAMETRO", "CODEMPRESA", empCodigo, empCodigo)
            Dim maxNumero As String = sentFuncion.Descripcion_Tabla("MAX(NUMASIENTO)", "ASIENTOS", "FECHAASIENTO >= CAST('" & fechaAnhoInicio & " 00:00:00' AS DATETIME ) AND FECHAASIENTO <= CAST('" & fechaAnhoFin & " 23:59:59' AS DATETIME) AND CODEMPRESA", empCodigo, empCodigo)
            Dim numero As Long = Val(maxNumero) + 1

            cmd.Connection = cnn
            cmd.CommandText = sql

            dr = cmd.ExecuteReader
            sql1 = ""
            While dr.Read
                cotizacion1 = dr.Item("COTIZACION1")
                cotizacion1 = cotizacion1.Replace(".", "")
                cotizacion1 = cotizacion1.Replace(",", ".")
                cotizacion2 = dr.Item("COTIZACION2")
                cotizacion2 = cotizacion2.Replace(".", "")
                cotizacion2 = cotizacion2.Replace(",", ".")

                sql1 = sql1 & "INSERT INTO ASIENTOS(CODASIENTO, CODSUCURSAL, CODCENTRO, NUMASIENTO, CODMONEDA, " & _
                 "COTIZACION1, COTIZACION2, FECHAASIENTO, CODUSUARIO, CODEMPRESA, FECGRA, MARCACIERRE, GENERADO, HISTORICO, ELIMINADO) VALUES(" & codAsiento & ", " & dr.Item("CODSUCURSAL") & ", " & dr.Item("CODCENTRO") & ", " & "" & numero & ", " & dr.Item("CODMONEDA") & ", " & cotizacion1 & ", " & cotizacion2 & ", " & "'" & dr.Item("FECHAASIENTO") & "', " & usuCodigo & ", " & empCodigo & ", GETDATE(), " & "0, 1, 0, 0) " & vbNewLine
                sql1 = sql1 & "UPDATE MOVIASIENTO SET CODASIENTOCONTA = " & codAsiento & " WHERE CODASIENTO = " & dr.Item("CODASIENTO") & " AND CODEMPRESA = " & empCodigo & " " & vbNewLine
                sql1 = sql1 & "UPDATE CONPARAMETRO SET ULTIMOASIENTO = " & numero & " WHERE CODEMPRESA = " & empCodigo & " " & vbNewLine
                sql = ""
                sql = "SELECT CODASIENTO AS CODASIENTO, CODDETASIENTO AS CODDETASIENTO, CODPLANCUENTA AS CODPLANCUENTA, RTRIM(COMENTARIO) AS COMENTARIO, IMPORTEDEBE AS IMPORTEDEBE, IMPORTEHABER AS IMPORTEHABER FROM MOVIASIENTODET WHERE CODASIENTO = " & dr.Item("CODASIENTO") & " "
                Try
                    cmd1.Connection = cnn1
                    cmd1.CommandText = sql
                    Dim importeDebeTotal As Decimal = 0
                    Dim importeHaberTotal As Decimal = 0
                    Dim importeDebeHaberTotal As Decimal = 0
                    Dim filasDebe As Decimal = 0 'Esta variable guarda la fila del debe, para que si hay diferencia, estar seguro que se actualice con el valor del debe. Si la variabe es menor o igual que 0 quiere decir que no hay fila
                    Dim filasHaber As Decimal = 0 'Esta variable guarda la fila del haber, para que si hay diferencia, estar seguro que se actualice con el valor del haber
                    Dim ultimoDebe As Decimal = 0
                    Dim ultimoDebCodDetalle As Decimal = 0 'Si hay fila debe, en esta variable se guarda el cod detalle para luego actualizar este
                    Dim ultimoHaber As Decimal = 0
                    Dim ultimoHabCodDetalle As Decimal = 0 'Si hay fila haber, en esta variable se guarda el cod detalle para luego actualizar este
                    dr1 = cmd1.ExecuteReader
                    While dr1.Read
                        importeDebe = dr1.Item("IMPORTEDEBE")
                        importeDebe = importeDebe.Replace(".", "")
                        importeDebe = importeDebe.Replace(",", ".")
                        importeHaber = dr1.Item("IMPORTEHABER")
                        importeHaber = importeHaber.Replace(".", "")
                        importeHaber = importeHaber.Replace(",", ".")
                        sql1 = sql1 & "INSERT INTO DETASIENTO(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTED, IMPORTEH, ELIMINADO) VALUES(" & dr1.Item("CODDETASIENTO") & ", " & codAsiento & ", " & "" & dr1.Item("CODPLANCUENTA") & ", '" & dr1.Item("COMENTARIO").ToString.Replace("'", "''") & "', " & "" & importeDebe & ", " & importeHaber & ", 0) " & vbNewLine
                        importeDebeTotal = importeDebeTotal + dr1.Item("IMPORTEDEBE")
                        importeHaberTotal = importeHaberTotal + dr1.Item("IMPORTEHABER")
                        If CDbl(importeDebe) > 0 Then
                            filasDebe = filasDebe + 1
                            ultimoDebCodDetalle = dr1.Item("CODDETASIENTO")
                        Else
                            filasHaber = filasHaber + 1
                            ultimoHabCodDetalle = dr1.Item("CODDETASIENTO")
                        End If
                    End While

                    Dim valor As Decimal

                    valor = Math.Abs(importeDebeTotal - importeHaberTotal)
                    Dim valor1 As String = valor
                    valor1 = valor1.Replace(".", "")
                    valor1 = valor1.Replace(",", ".")
                    If valor > 0 Then
                        If filasDebe > filasHaber Then
                            If importeDebeTotal > importeHaberTotal Then
                                sql1 = sql1 & "   UPDATE DETASIENTO SET IMPORTED = IMPORTED - " & valor1 & "    WHERE CODASIENTO = " & codAsiento & " AND CODDETASIENTO = " & ultimoDebCodDetalle & "  " & vbNewLine
                            Else
                                sql1 = sql1 & "   UPDATE DETASIENTO SET IMPORTED = IMPORTED + " & valor1 & "    WHERE CODASIENTO = " & codAsiento & " AND CODDETASIENTO = " & ultimoDebCodDetalle & "  " & vbNewLine
                            End If
                        Else
                            If importeHaberTotal > importeDebeTotal Then
                                sql1 = sql1 & "   UPDATE DETASIENTO SET IMPORTEH = IMPORTEH - " & valor1 & "    WHERE CODASIENTO = " & codAsiento & " AND CODDETASIENTO = " & ultimoHabCodDetalle & "  " & vbNewLine
                            Else
                                sql1 = sql1 & "   UPDATE DETASIENTO SET IMPORTEH = IMPORTEH + " & valor1 & "    WHERE CODASIENTO = " & codAsiento & " AND CODDETASIENTO = " & ultimoHabCodDetalle & "  " & vbNewLine

                            End If
                        End If
                    End If

                Catch ex As Exception
                    Return "Los asientos no fueron generados"
                Finally
                    dr1.Close()
                End Try
                codAsiento = codAsiento + 1
                numero = numero + 1
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return "Los asientos no fueron generados"
        Finally
            dr.Close()
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
        End Try
        If sql1 = "" Then
            Return "No existen registros para la generación de asientos!"
        End If
        Try
            ser = New BD.ABD
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TraspasoContabilidad")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql1
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return "Asientos generados correctamente!"

        Catch ex As Exception
            Try
                myTrans.Rollback("TraspasoContabilidad")
            Catch ex1 As Exception
                If Not myTrans Is Nothing AndAlso Not myTrans.Connection Is Nothing Then
                    Return "Los asientos no fueron generados"
                End If
            End Try
            Return "Los asientos no fueron generados"
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Function EliminarPropuestaAsiento(ByVal empCodigo As Long, ByVal condiciones As String) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "DELETE FROM MOVIASIENTODET WHERE CODASIENTO IN(SELECT MA.CODASIENTO FROM MOVIASIENTO MA, SUCURSAL S, SISTEMAS SI, MODULOS MO WHERE MA.CODSUCURSAL = S.CODSUCURSAL AND MA.CODSISTEMAS = SI.CODSISTEMAS AND MA.CODMODULO = MO.CODMODULO AND MA.CODEMPRESA = " & empCodigo & " " & condiciones & ") " & vbNewLine
        sql = sql & "DELETE FROM MOVIASIENTOMOVI WHERE CODASIENTO IN(SELECT MA.CODASIENTO FROM MOVIASIENTO MA, SUCURSAL S, SISTEMAS SI, MODULOS MO WHERE MA.CODSUCURSAL = S.CODSUCURSAL AND MA.CODSISTEMAS = SI.CODSISTEMAS AND MA.CODMODULO = MO.CODMODULO AND MA.CODEMPRESA = " & empCodigo & " " & condiciones & ") " & vbNewLine
        sql = sql & "DELETE FROM MOVIASIENTO WHERE CODASIENTO IN(SELECT MA.CODASIENTO FROM MOVIASIENTO MA, SUCURSAL S, SISTEMAS SI, MODULOS MO WHERE MA.CODSUCURSAL = S.CODSUCURSAL AND MA.CODSISTEMAS = SI.CODSISTEMAS AND MA.CODMODULO = MO.CODMODULO AND MA.CODEMPRESA = " & empCodigo & " " & condiciones & ") " & vbNewLine
        Dim ctrl As Integer
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPropuestaAsiento")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            ctrl = cmd.ExecuteNonQuery
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarPropuestaAsiento")
            Catch ex1 As Exception
                If Not myTrans Is Nothing AndAlso Not myTrans.Connection Is Nothing Then
                    Return "Registros no fueron eliminados!"
                End If
            End Try
            Return "Registros no fueron eliminados!"
        Finally
            ser.Cerrar(cnn)
        End Try
        If ctrl > 0 Then
            Return " Registros eliminados correctamente"
        Else
            Return "No existen Registros para eliminar"
        End If
    End Function
#End Region

End Class
