Imports Funcion.Funcion
Imports System.Data.SqlClient 'agregado para los datareader
Imports System.Globalization
Imports System.Data.Sql
''' <summary>
''' Ingresos que se registran a la caja durante la apertura de la misma
''' </summary>
''' <remarks></remarks>
Public Class Ingresos

    ' -- Objetos necesarios para la clase
    Private ser As New BD.ABD
    Private max As New Funcion.Funcion
    Private sentfuncion As New Funcion.Funcion 'Clase funcion para usar el metodo descripcion_tabla
    Private auditoria As New SentAuditoria.Auditoria

    Private sql As String
    Private myTrans As SqlClient.SqlTransaction
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection

    'Declaraciones globales para la clase
    Private strFecha As String
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha, b As DateTime
    Private strCotizacion1, strCotizacion2, strImporte As String

    ''' <summary>
    ''' Inserta la factura creditourgida a la caja durante la apertura de la misma
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Insertar(ByVal tipoEgreso As Long, ByVal fechaIngreso As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal importe As String, ByVal numCaja As Long, ByVal codSucursal As Long, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codForCobro As Long, ByVal codApertura As Long) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cnn = New SqlClient.SqlConnection
        Dim Codigo As Long
        cnn = ser.Abrir
        myTrans = Nothing
        Try
            ' The new code is taken on the connection before the transaction starts. The same value is
            ' also used as the key of the audit record.
            Codigo = max.MaximoMas1("CODINGRESO", "CAJAINGRESOS", cnn)
            ' The transaction name must match the name passed to Rollback in the Catch block.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngreso")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            sql = "" 'Reseteo a vacio la sentencia sql
            ' TIPOINGRESO is always 1 for rows written here, which is the value DsRecorrerCodigo
            ' filters on.
            sql = "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODTIPOEGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, FECINGRESO, FECGRA, OBSERVACION, CODFORCOBRO, CODAPERTURA) VALUES(" & Codigo & ", 1, " & tipoEgreso & ", " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", @COTIZACION1, @COTIZACION2, @IMPORTE, @FECINGRESO, " & "GETDATE(), @OBSERVACION, " & codForCobro & ", " & codApertura & ")"
            cmd.CommandText = sql
            ' A null argument becomes an empty string. AddWithValue with Nothing would leave the
            ' parameter without a value and the command would fail.
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@IMPORTE", If(importe, ""))
            cmd.Parameters.AddWithValue("@FECINGRESO", If(fechaIngreso, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.ExecuteNonQuery()
            ' The parameters are cleared because the same command, still bound to the transaction,
            ' is passed to the audit call. The audit row is committed together with the insert,
            ' and if the audit call throws, the insert is rolled back.
            cmd.Parameters.Clear()

            'Auditoria
            auditoria.InsertarMovimiento("Caja - Ingreso", "CAJA Nro.: " & sentfuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", numCaja, codEmpresa), "Concepto: " & sentfuncion.Descripcion_Tabla("DESTIPOEGRESO", "TIPOEGRESO", "CODTIPOEGRESO", tipoEgreso, codEmpresa), Codigo, sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaIngreso, fechaIngreso, observacion, importe, "", 1, 0, 0, codUsuario, codEmpresa, cmd)
            'Fin Auditoria

            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            Try
                ' If the rollback itself fails, the result is still False. The connection is
                ' closed in Finally on every path.
                If Not myTrans Is Nothing Then myTrans.Rollback("InsertarIngreso")
            Catch exe As Exception
                If Not myTrans.Connection Is Nothing Then
                    Insertar = False
                End If
            End Try
            Insertar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    '''     Modifica la factura crediutrgida a la caja durante la apertura de la misma
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Modificar(ByVal codIngreso As Long, ByVal tipoEgreso As Long, ByVal fechaIngreso As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal importe As String, ByVal numCaja As Long, ByVal codSucursal As Long, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codForCobro As Long) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        myTrans = Nothing
        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarIngreso")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            sql = "" 'Reseteo a vacio la sentencia sql
            ' Only CODINGRESO filters the row. If no row has that code, the UPDATE changes
            ' nothing, and the method still audits, commits and returns True.
            sql = "UPDATE CAJAINGRESOS SET CODTIPOEGRESO = " & tipoEgreso & ", CODUSUARIO =  " & codUsuario & ", CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, IMPORTE =  @IMPORTE, FECINGRESO = @FECINGRESO, " & "FECGRA = GETDATE(), OBSERVACION =  @OBSERVACION, CODFORCOBRO = " & codForCobro & " WHERE CODINGRESO = " & codIngreso & " "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@IMPORTE", If(importe, ""))
            cmd.Parameters.AddWithValue("@FECINGRESO", If(fechaIngreso, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.ExecuteNonQuery()
            ' The command is cleared and reused for the audit, so the update and its audit row
            ' commit or roll back together.
            cmd.Parameters.Clear()

            'Auditoria
            auditoria.InsertarMovimiento("Caja - Ingreso", "CAJA Nro.: " & sentfuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", numCaja, codEmpresa), "Concepto: " & sentfuncion.Descripcion_Tabla("DESTIPOEGRESO", "TIPOEGRESO", "CODTIPOEGRESO", tipoEgreso, codEmpresa), codIngreso, sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaIngreso, fechaIngreso, observacion, importe, "", 0, 1, 0, codUsuario, codEmpresa, cmd)
            'Fin Auditoria

            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                If Not myTrans Is Nothing Then myTrans.Rollback("ModificarIngreso")
            Catch exe As Exception
                If Not myTrans.Connection Is Nothing Then
                    Modificar = False
                End If
            End Try
            Modificar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Quita un ingreso en caja durante la apertura de la caja
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Eliminar(ByVal codIngreso As Long, ByVal tipoEgreso As Long, ByVal fechaIngreso As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal importe As String, ByVal numCaja As Long, ByVal codSucursal As Long, ByVal observacion As String, ByVal codusuario As Long, ByVal codempresa As Long) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        myTrans = Nothing

        Try
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngreso")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            sql = "" 'Reseteo a vacio la sentencia sql
            If max.Maximo("CODINGRESO", "CAJAFACTURASCREDITO WHERE CODINGRESO = " & codIngreso & "") > 0 Then
                'Actualizo La tabla de CajaFacturarCredito
                sql = "UPDATE CAJAFACTURASCREDITO SET CODINGRESO = NULL WHERE CODINGRESO = " & codIngreso & " "
            End If
            ' The trailing space separates the statements. When the UPDATE was added, both run as
            ' one batch in the same transaction: the credit-invoice rows are unlinked and the
            ' income is deleted together, or neither happens.
            sql = sql & "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codIngreso & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Auditoria
            auditoria.InsertarMovimiento("Caja - Ingreso", "CAJA Nro.: " & sentfuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", numCaja, codempresa), "Concepto: " & sentfuncion.Descripcion_Tabla("DESTIPOEGRESO", "TIPOEGRESO", "CODTIPOEGRESO", tipoEgreso, codempresa), codIngreso, sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codempresa), cotizacion1, cotizacion2, fechaIngreso, fechaIngreso, observacion, importe, "", 0, 0, 1, codusuario, codempresa, cmd)
            'Fin Auditoria

            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                If Not myTrans Is Nothing Then myTrans.Rollback("EliminarIngreso")
            Catch exe As Exception
                If Not myTrans.Connection Is Nothing Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Recorre el codigo de ingresos durante la apertura de la caja y su respectiva descripcion
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DsRecorrerCodigo(ByVal numcaja As Long, ByVal codEmpresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = "" 'Reseteo a vacio la sentencia sql para la recurrencia de datos
        ' Lists only rows with TIPOINGRESO = 1, as written by Insertar, for one company and
        ' register.
        sql = "SELECT CODINGRESO AS CODINGRESO FROM CAJAINGRESOS WHERE CODEMPRESA = " & codEmpresa & " AND NUMCAJA = " & numcaja & "  AND TIPOINGRESO = 1"
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        DsRecorrerCodigo = ds
    End Function

    ''' <summary>
    ''' Recorre el codigo de ingresos durante la apertura de la caja y su respectiva descripcion
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DsRecorrerDescripcion(ByVal CodigoIngreso As Long, ByVal codEmpresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = "" 'Reseteo a vacio la sentencia sql para la recurrencia de datos
        ' Style 103 returns the date as dd/mm/yyyy text. The INNER JOINs drop the income entirely
        ' if its currency, expense type or payment method has no matching row. Null rates and
        ' amounts come back as 0.
        sql = "SELECT I.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) " & _
              "AS DESMONEDA, I.CODTIPOEGRESO AS CODTIPOEGRESO, RTRIM(TE.NUMTIPOEGRESO) AS NUMTIPOEGRESO, " & _
              "RTRIM(TE.DESTIPOEGRESO) AS DESTIPOEGRESO, ISNULL(I.COTIZACION1, 0) AS COTIZACION1, " & _
              "ISNULL(I.COTIZACION2, 0) AS COTIZACION2, ISNULL(I.IMPORTE, 0) AS IMPORTE, " & _
              "CONVERT(VARCHAR(10), I.FECINGRESO, 103) AS FECINGRESO, " & _
              "RTRIM(I.OBSERVACION) AS OBSERVACION, F.CODFORCOBRO, RTRIM(F.NUMFORCOBRO) AS NUMFORCOBRO, " & _
              "RTRIM(DESFORCOBRO) AS DESFORCOBRO FROM CAJAINGRESOS I " & _
              "INNER JOIN MONEDA M ON I.CODMONEDA = M.CODMONEDA " & _
              "INNER JOIN TIPOEGRESO TE ON I.CODTIPOEGRESO = TE.CODTIPOEGRESO " & _
              "INNER JOIN TIPOFORMACOBRO F ON F.CODFORCOBRO = I.CODFORCOBRO " & _
              "WHERE I.CODINGRESO = " & CodigoIngreso & " AND I.CODEMPRESA = " & codEmpresa & ""
        ' If Fill fails, the connection is closed and the error is passed on to the caller.
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try
        DsRecorrerDescripcion = ds
    End Function


    ''' <summary>
    ''' Recorre la tabla de Cotizacion dandole como parametros de busqueda el codigo empresa, Moneda
    ''' y la fecha para sacar el valor actual de la cotizacion de las monedas
    ''' </summary>
    ''' <returns cotizacion ="print">El valor de cotizacion actual segun el codigo de Moneda</returns>
    ''' <remarks></remarks>
    Function RecorrerCotizacion(ByVal codigo_empresa As Integer) As SqlClient.SqlDataReader
        Dim cmd As New SqlClient.SqlCommand
        sql = ""
        'sql muestra la descripcion de la moneda, su factor de Cambio y la fecha
        sql = "SELECT RTRIM(M.DESMONEDA) AS DESMONEDA, ISNULL(C.FACTORCOBRO, 0) AS FACTORCOBRO, ISNULL(C.FACTORVENTA, 0) " + _
              "AS FACTORVENTA, ISNULL(CONVERT(VARCHAR(10), C.FECHAMOVIMIENTO, 103), '') AS FECHA FROM MONEDA M, COTIZACION C " + _
              "WHERE(M.CODMONEDA = C.CODMONEDA) AND M.CODEMPRESA = " & codigo_empresa & " AND C.FECHAMOVIMIENTO = " + _
              "(SELECT MAX(CO.FECHAMOVIMIENTO) FROM COTIZACION CO WHERE CO.CODMONEDA = M.CODMONEDA)"
        Try
            cnn = New SqlClient.SqlConnection
            ' The connection stays open because the returned reader still needs it, and the caller
            ' has to close the reader, which also closes the connection. On an exception the
            ' connection is closed and the error is passed on.
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            Dim salida As SqlClient.SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return salida
        Catch ex As Exception
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Recorre los recibos de caja segun el arqueo de caja
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DsRecorrerRecibos(ByVal CodigoIngreso As Long) As String
        Dim indice As Integer
        Dim tablastr As String
        Dim dt As New DataTable("RECIBO")
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' DISTINCT keeps a receipt listed once even when several credit-invoice rows point to it.
        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMCOMPROBANTE) AS RECIBO FROM CAJAFACTURASCREDITO CFC " & _
              "INNER JOIN COBRANZAS C ON CFC.CODCOBRANZA = C.CODCOBRANZA AND CFC.MON_CODMONEDA = C.CODMONEDA AND " & _
              "CFC.CODFORCOBRO = C.CODFORCOBRO " & _
              "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " & _
              "WHERE CFC.CODINGRESO = " & CodigoIngreso & " "
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            ' The rows are filled into dt, not into ds.
            da.Fill(dt)
            tablastr = ""
            ' Receipts are joined with " - ", so rows A and B give "A - B". No rows give "".
            For indice = 0 To dt.Rows.Count - 1
                If tablastr <> "" Then
                    tablastr = tablastr & " - "
                End If
                tablastr = tablastr & dt.Rows(indice).Item("RECIBO")
            Next
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        DsRecorrerRecibos = tablastr
    End Function

End Class
