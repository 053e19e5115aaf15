Option Explicit On
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
''' <summary>
''' Data access for delivery runs (REPARTO) and their lines (REPARTODETALLE). Each write opens its
''' own connection and transaction and closes the connection before returning.
''' </summary>
Public Class Reparto
    ''' <summary>
    ''' Every method overwrites these fields, so one instance must not run two calls at the same
    ''' time.
    ''' </summary>
    Private sql As String
    Private ser As New BD.ABD
    Private sentFuncion As New Funcion.Funcion
    'Instancia de la clase comand del namespace SqlClient
    Dim cmd As SqlCommand
    'Instancia de la clase DataSet del namespace Data
    Dim ds As DataSet
    'Instancia de la clase DataReader del namespace SqlClient
    Dim dr As SqlDataReader
    'Instancia de la clase DataAdapter del namespace SqlClient
    Dim da As SqlDataAdapter
    'Instancia de la clase Connection del namespace SqlClient
    Dim cnn As SqlConnection
    'Instancia de la clase Transaction del namespace SqlClient
    Dim myTrans As SqlTransaction

    Dim CodReparto As Long


    'estados del reparto
    '1 - Entregado
    '2 - No Entregado
    '3 - Anulado
    '4 - Pedido por Cliente
    '5 - Rechazado
    '6 - En Carga

#Region "Nueva Codigo de Reparto"
    Public Function Insertar(ByVal numReparto As String, ByVal codChofer As Long, ByVal codRuta As Long, ByVal codVehiculo As Long, ByVal fechaReparto As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        'Instancio el objeto
        cnn = New SqlConnection
        ' BeginTransaction needs an open connection, so Abrir must hand one back already opened.
        cnn = ser.Abrir
        'Creo un objeto SQLCommand
        Dim cmd As SqlCommand
        'Crear el comando
        cmd = cnn.CreateCommand
        'Buscar el código de nuevo reparto
        Dim CodigoReparto As Long = sentFuncion.MaximoMas1("CODREPARTO", "REPARTO", cnn)
        ' A zero from the lookup is never written; 1 is used instead.
        If CodigoReparto = 0 Then CodigoReparto = 1
        'Buscar Codigo para el reparto
        Dim ok As Boolean = True
        ' Keeps raising the run number until no row with that NUMREPARTO exists for the company.
        ' Val drops leading zeros and any text, so a taken "0012" becomes "13", and a non-numeric
        ' number becomes "1".
        While ok = True
            Dim i As Long
            i = sentFuncion.Validar_Tabla("CODREPARTO", "REPARTO", "NUMREPARTO", numReparto, codEmpresa, True)
            If i > 0 Then
                'Si encuentro lo incremento
                numReparto = Val(numReparto) + 1
                ok = True
            Else
                ok = False
            End If
        End While
        ' Iniciar una transaccion del sistema
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarReparto")
        'Asignar a command la connexion
        cmd.Connection = cnn
        ' Asignar la transaccion al objeto myCommand
        cmd.Transaction = myTrans
        Try
            sql = ""

            ' Numeric codes are joined into the text as digits. The two text values travel as
            ' parameters, with Nothing sent as an empty string.
            sql = " insert into REPARTO(CODREPARTO, CODCHOFER,CODRUTA,CODVEHICULO, " & vbNewLine &
                " CODUSUARIO, CODEMPRESA, NUMREPARTO, FECHAREPARTO, FECGRA) " & vbNewLine &
                " values( " & CodigoReparto & ", " & codChofer & ", " & codRuta & "," & vbNewLine &
                " " & codVehiculo & "," & codUsuario & ", " & codEmpresa & ", " & vbNewLine &
                "@numReparto, @fechaReparto, getdate())"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@numReparto", If(numReparto, ""))
            cmd.Parameters.AddWithValue("@fechaReparto", If(fechaReparto, ""))
            cmd.ExecuteNonQuery()
            ' Sentencia final para grabar la transaccion
            myTrans.Commit()
            'cerrar la conexion
            Return CodigoReparto
        Catch e As Exception
            Try
                ' The name matches the one given to BeginTransaction, so the whole insert is
                ' undone.
                myTrans.Rollback("InsertarReparto")
            Catch ex As SqlException
                ' Only a SqlException from Rollback is caught here; any other exception type
                ' thrown by Rollback leaves the method.
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            ' Callers get 0 for any failure, and the new CODREPARTO only after commit.
            Return 0
        Finally
            ' Runs on every path, including the early returns, so the connection is closed whether
            ' or not the insert worked.
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region
#Region "Insertar Detalle"
    ''' <summary>
    ''' Returns True only after commit. On failure the error is shown to the user, the line is
    ''' rolled back and False comes back.
    ''' </summary>
    Public Function InsertarDetalle(ByVal CODREPARTO As Long, ByVal CODVENTA As Long, ByVal CODPRODUCTO As Long, ByVal CODESTADOREPARTO As Long, ByVal FECHAREPARTO As String, ByVal FECHAENTREGA As String, ByVal CANTIDAD As String, ByVal DESCRIPCION As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long) As Boolean
        'Instancio el objeto
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Creo un objeto SQLCommand
        Dim cmd As SqlCommand
        'Crear el comando
        cmd = cnn.CreateCommand
        ' Iniciar una transaccion del sistema
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarLinea")
        'Asignar a command la connexion
        cmd.Connection = cnn
        ' Asignar la transaccion al objeto myCommand
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = " INSERT INTO REPARTODETALLE(CODREPARTO, CODVENTA, CODPRODUCTO, CODESTADOREPARTO, " & _
                " FECHAREPARTO, FECHAENTREGA, CANTIDAD, DESCRIPCION, CodUsuario, CodEmpresa, FecGra) " & _
                " VALUES (" & CODREPARTO & " , " & CODVENTA & ", " & CODPRODUCTO & "," & CODESTADOREPARTO & _
                 ", @FECHAREPARTO, @FECHAENTREGA, @CANTIDAD, @DESCRIPCION, " & _
                 CodUSU & ", " & CodEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@FECHAREPARTO", If(FECHAREPARTO, ""))
            cmd.Parameters.AddWithValue("@FECHAENTREGA", If(FECHAENTREGA, ""))
            cmd.Parameters.AddWithValue("@CANTIDAD", If(CANTIDAD, ""))
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(DESCRIPCION, ""))
            cmd.ExecuteNonQuery()
            ' Sentencia final para grabar la transaccion
            myTrans.Commit()
            'cerrar la conexion
            Return True
        Catch e As Exception
            ' The message box appears before Rollback, so the transaction and its locks stay open
            ' until the user closes it.
            MsgBox(e.ToString)
            Try
                myTrans.Rollback("InsertarLinea")
            Catch ex As SqlException
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region
#Region "Eliminar"
    Public Function Eliminar(ByVal codReparto As Long) As Boolean
        'Instancio el objeto
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Creo un objeto SQLCommand
        Dim cmd As SqlCommand
        'Crear el comando
        cmd = cnn.CreateCommand
        ' Iniciar una transaccion del sistema
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarReparto")
        'Asignar a command la connexion
        cmd.Connection = cnn
        ' Asignar la transaccion al objeto myCommand
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Lines are deleted before the header. Both deletes share one transaction, so a
            ' failure in either leaves both tables as they were.
            sql = "DELETE FROM RepartoDetalle WHERE codreparto = " & codReparto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM Reparto WHERE codReparto = " & codReparto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Sentencia final para grabar la transaccion
            myTrans.Commit()
            'cerrar la conexion
            Return True
        Catch e As Exception
            Try
                myTrans.Rollback("EliminarReparto")
            Catch ex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region
#Region "Eliminar Detalle"
    Public Function EliminarDetalle(ByVal codReparto As Long, ByVal codventa As Long, ByVal codProducto As Long) As Boolean
        'Instancio el objeto
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Creo un objeto SQLCommand
        Dim cmd As SqlCommand
        'Crear el comando
        cmd = cnn.CreateCommand
        ' Iniciar una transaccion del sistema
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarReparto")
        'Asignar a command la connexion
        cmd.Connection = cnn
        ' Asignar la transaccion al objeto myCommand
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE  FROM RepartoDetalle  WHERE codreparto = " & codReparto & "  and codventa = " & codventa & " and codproducto = " & codProducto & " " & _
                  " select *  from repartodetalle  where codreparto = 1    "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM Reparto WHERE codReparto = " & codReparto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Sentencia final para grabar la transaccion
            myTrans.Commit()
            'cerrar la conexion
            Return True
        Catch e As Exception
            Try
                myTrans.Rollback("EliminarReparto")
            Catch ex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region
#Region "ModificarReparto"
    Public Function ModificarReparto(ByVal CODREPARTO As Long, ByVal NUMREPARTO As String, ByVal CODCHOFER As Long, ByVal CODRUTA As Long, ByVal CODVEHICULO As Long, ByVal FECHAREPARTO As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long) As Boolean
        ' Abrir la conexion
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Crear un objeto SqlCommand
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand
        ' Iniciar una transaccion del sistema
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Modificarlinea")
        'Asignar a command la connexion
        cmd.Connection = cnn
        ' Asignar la transaccion al objeto myCommand
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only a run of the given company is changed. The row count from ExecuteNonQuery is
            ' ignored, so True is returned even when no row matched.
            sql = "UPDATE Reparto " & _
                  "SET FECHAREPARTO = @FECHAREPARTO, codChofer = " & CODCHOFER & ", codRuta = " & CODRUTA & ", CODVEHICULO = " & CODVEHICULO & ", CODUSUARIO = " & CodUSU & ", " & _
                  " FECGRA = GETDATE () " & _
                  "WHERE CODReparto = '" & CODREPARTO & "' and CodEmpresa = " & CodEmpresa & " "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@FECHAREPARTO", If(FECHAREPARTO, ""))
            cmd.ExecuteNonQuery()
            ' Sentencia final para grabar la transaccion
            myTrans.Commit()
            'Cerrar la conexion

            Return True
        Catch e As Exception
            ' As in InsertarDetalle, the transaction stays open while the message box is shown.
            MsgBox(e.ToString)
            Try
                myTrans.Rollback("Modificarlinea")
            Catch ex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function ModificarRepartoDetalle(ByVal CODREPARTO As Long, ByVal CODVENTA As String, ByVal CODPRODUCTO As Long, ByVal ESTADO As String, ByVal FECHAREPARTO As String, ByVal FECHAENTREGA As String, ByVal CANTIDAD As String, ByVal CodUSU As Long, ByVal CodEmpresa As Long) As Boolean
        ' Abrir la conexion
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Crear un objeto SqlCommand
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand
        ' Iniciar una transaccion del sistema
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Modificarlinea")
        'Asignar a command la connexion
        cmd.Connection = cnn
        ' Asignar la transaccion al objeto myCommand
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' A line is identified by run, company, sale and product together, and the sale code
            ' is sent as a text parameter.
            sql = "UPDATE REPARTODETALLE " & _
                   "SET CODESTADOREPARTO = @ESTADO, FECHAREPARTO = @FECHAREPARTO, FECHAENTREGA = @FECHAENTREGA, CANTIDAD = @CANTIDAD, " & _
                   " FECGRA = GETDATE () " & _
                   "WHERE CODReparto = '" & CODREPARTO & "' and CodEmpresa = " & CodEmpresa & " AND CODVENTA = @CODVENTA AND CODPRODUCTO = " & CODPRODUCTO & " "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@FECHAREPARTO", If(FECHAREPARTO, ""))
            cmd.Parameters.AddWithValue("@FECHAENTREGA", If(FECHAENTREGA, ""))
            cmd.Parameters.AddWithValue("@CANTIDAD", If(CANTIDAD, ""))
            cmd.Parameters.AddWithValue("@CODVENTA", If(CODVENTA, ""))
            cmd.Parameters.AddWithValue("@ESTADO", Val(ESTADO))
            cmd.ExecuteNonQuery()
            ' Sentencia final para grabar la transaccion
            myTrans.Commit()
            'Cerrar la conexion

            Return True
        Catch e As Exception
            MsgBox(e.ToString)
            Try
                myTrans.Rollback("Modificarlinea")
            Catch ex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
#End Region
#Region "Recorrer "
    ''' <summary>
    ''' Returns a single column of run codes, used to step through a company's runs in number order.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        'Instancio el objeto
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Instancia un objeto dataAdapter
        da = New SqlDataAdapter
        'inicia nuetra sentencia
        sql = ""
        ' NUMREPARTO is cast for sorting so "10" comes after "9" rather than after "1". A run
        ' number that is not numeric, or is longer than ten digits, makes the whole query fail.
        sql = "SELECT codReparto FROM Reparto WHERE CodEmpresa = " & Codigo_De_Empresa & " " & _
              "ORDER BY CAST(NUMREPARTO AS NUMERIC(10))"
        'Crear el objeto da
        da = New SqlDataAdapter(sql, cnn)
        'Instanciar el dataset
        ds = New DataSet
        da.Fill(ds)
        'Cerrar conexion
        ser.Cerrar(cnn)
        ' retornamos nuestro DsS
        Return ds
    End Function

    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Reparto As Long, ByVal CODEMPRESA As Long) As DataSet
        'Instancio el objeto
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Instancia un objeto dataAdapter
        da = New SqlDataAdapter
        'inicia nuetra sentencia
        sql = ""
        ' Two drivers come back. NUMCHOFER and DESCHOFER belong to the run's driver, while
        ' CODCHOFER is the one set on the vehicle, and the two may differ. Dates use style 103,
        ' dd/mm/yyyy. A run whose driver, route or vehicle is missing returns no rows.
        sql = " SELECT RTRIM (R.CODREPARTO) AS CODREPARTO, " & vbCrLf & _
              " RTRIM(R.NUMREPARTO) AS NUMREPARTO, " & vbCrLf & _
              " CONVERT (VARCHAR(10),R.FECHAREPARTO,103) AS FECHAREPARTO, " & vbCrLf & _
              " RTRIM(C.NUMCHOFER) AS NUMCHOFER,RTRIM(C.DESCHOFER) AS DESCHOFER,  " & vbCrLf & _
              " RTRIM (RU.CODRUTA) AS CODRUTA, " & _
              " RTRIM(RU.NUMRUTA) AS NUMRUTA,RTRIM(RU.DESRUTA) AS DESRUTA ," & vbNewLine & _
              " V.CODVEHICULO,rtrim (V.NUMVEHICULO) AS NUMVEHICULO,RTRIM (V.DESVEHICULO) AS DESVEHICULO, " & vbNewLine & _
              " RTRIM (V.CODCHOFER) AS CODCHOFER " & vbNewLine & _
              " FROM Reparto R, CHOFERES C, RUTAS RU, VEHICULOS V " & vbNewLine & _
              " WHERE  R.CODREPARTO = " & Codigo_De_Reparto & _
              " AND R.CODVEHICULO = V.CODVEHICULO" &
              " AND R.CODRUTA = RU.CODRUTA" & _
              " AND R.CODEMPRESA = " & CODEMPRESA & vbNewLine & _
              " and R.CODCHOFER = C.CODCHOFER "

        'Crear el objeto da
        da = New SqlDataAdapter(sql, cnn)
        'Instanciar el dataset
        ds = New DataSet
        da.Fill(ds)
        'Cerrar conexion
        ser.Cerrar(cnn)
        ' retornamos nuestro DsS
        Return ds
    End Function

    ''' <summary>
    ''' The reader comes back open and the connection is not closed here. The caller closes the
    ''' reader, and a later call on this instance replaces cnn.
    ''' </summary>
    Public Function Dsdetalle(ByVal Codigo_Reparto As Long, ByVal CODEMPRESA As Long) As SqlDataReader
        'creamos nuestro objeto connection
        cnn = New SqlConnection
        'abrimos la conexion
        cnn = ser.Abrir
        'Instanciamos un objeto command y un objeto dataReader
        Dim cmd As New SqlCommand()
        'Inicializamos nuestra sentecncia
        sql = ""
        ' FALTANTE is the sold quantity minus this line's quantity only, not minus all deliveries.
        ' For example, with 10 sold, 4 on this line and 3 on an earlier run, it gives 6. All joins
        ' are inner, so a line whose sale, client, product, state or voucher type is missing is
        ' left out.
        sql = " SELECT RTRIM (RD.CODVENTA) AS CODVENTA, RTRIM (RD.CODPRODUCTO) AS CODPRODUCTO, CONVERT (VARCHAR(10),RD.FECHAREPARTO,103) AS FECHAREPARTO, CONVERT (VARCHAR(10), RD.FECHAENTREGA,103)AS FECHAENTREGA,RTRIM (RD.CANTIDAD) AS CANTIDAD,RTRIM (VD.CANTIDADVENTA) AS VENDIDAS, RD.CANTIDAD as ENTREGADOS, RTRIM (V.NUMVENTA) AS NUMVENTA, CONVERT (VARCHAR(10),V.FECHAVENTA,103) AS FECHAVENTA, " & _
              " RTRIM (C.NOMBRE)+ ', ' + RTRIM (C.APELLIDO) AS CLIENTE, " & _
              " RTRIM (P.DESPRODUCTO) AS DESPRODUCTO,RTRIM (P.CODIGOBARRA) AS CODBARRA, " & _
              " (CAST ((VD.CANTIDADVENTA) - (RD.CANTIDAD)AS DECIMAL)) AS FALTANTE, RTRIM (ER.DESESTADOREPARTO) AS ESTADO, RTRIM (TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE " & _
              " FROM  REPARTODETALLE RD, VENTAS V, CLIENTES C,PRODUCTOS P, VENTASDETALLE VD,ESTADOREPARTO ER, " & _
                " TIPOCOMPROBANTE AS TC " & _
              " WHERE  RD.CODREPARTO = " & Codigo_Reparto & _
              " And RD.CODVENTA = V.CODVENTA" & _
              " And V.CODCLIENTE = C.CODCLIENTE " & _
              " AND RD.CODPRODUCTO = P.CODPRODUCTO" & _
              " AND RD.CODVENTA = VD.CODVENTA" & _
              " AND  RD.CODPRODUCTO = VD.CODPRODUCTO" & _
              " And RD.CODESTADOREPARTO = ER.CODESTADOREPARTO " & _
              " AND  RD.codempresa = " & CODEMPRESA & _
              "  AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE "
        cmd = New SqlCommand(sql, cnn)
        'Igualo nuestro dataReader a la ejecucion del command
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        'Retornamos nuestro dataReader
        Return dr
    End Function

    Public Function DsDetalles(ByVal Codigo_venta As Long) As SqlDataReader
        'creamos nuestro objeto connection
        cnn = New SqlConnection
        'abrimos la conexion
        cnn = ser.Abrir
        'Instanciamos un objeto command y un objeto dataReader
        Dim cmd As New SqlCommand()
        'Inicializamos nuestra sentecncia
        sql = ""
        ' ENTREGADOS adds every detail line for this sale and product across all runs, with 0 when
        ' there is none. For example, lines of 3 and 2 give 5. Sale lines come back in product
        ' description order.
        sql = " SELECT  rtrim (P.CodProducto) as CODPRODUCTO," & _
              " RTRIM (P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " RTRIM ( VD.CANTIDADVENTA) AS CANTIDAD,RTRIM (P.CODIGOBARRA) AS CODBARRA, isnull((select sum(RD1.CANTIDAD) AS CANTIDAD " & _
              " from REPARTODETALLE Rd1 " & _
              " where(Rd1.codVENTA = " & Codigo_venta & " And VD.CODPRODUCTO = RD1.CODPRODUCTO)" & _
              " GROUP BY CODVENTA, CODPRODUCTO), 0) as ENTREGADOS " & _
              " FROM VENTAS V, CLIENTES C, PRODUCTOS P,VENTASDETALLE VD" & _
              " WHERE  V.CODVENTA = " & Codigo_venta & "  " & _
              "AND  V.CODCLIENTE = C.CODCLIENTE" & _
              " AND  VD.CODPRODUCTO = P.CODPRODUCTO" & _
              " AND V.CODVENTA = VD.CODVENTA" & _
              " ORDER BY DESPRODUCTO "

        cmd = New SqlCommand(sql, cnn)
        'Igualo nuestro dataReader a la ejecucion del command
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        'Retornamos nuestro dataReader
        Return dr
    End Function

    Public Function Dsrepartodetalle(ByVal Codigo_venta As Long, ByVal codEmpresa As Long) As DataSet
        'Instancio el objeto
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Instancia un objeto dataAdapter
        da = New SqlDataAdapter
        'inicia nuetra sentencia
        sql = ""
        ' Codigo_venta is matched against codreparto, so this returns the lines of one run for the
        ' company.
        sql = " select * from repartodetalle where codreparto = " & Codigo_venta & " and codempresa = " & codEmpresa & " "
        'Crear el objeto da
        da = New SqlDataAdapter(sql, cnn)
        'Instanciar el dataset
        ds = New DataSet
        da.Fill(ds)
        'Cerrar conexion
        ser.Cerrar(cnn)
        ' retornamos nuestro DsS
        Return ds
    End Function

    ''' <summary>
    ''' Sums across every run and every company for the sale and product. ISNULL makes a product
    ''' with no lines return 0.
    ''' </summary>
    Public Function DsTotalEntregado(ByVal Codigo_venta As Long, ByVal Codigo_producto As Long) As Decimal
        ser = New BD.ABD
        'Instanciar la conexion
        cnn = ser.Abrir()
        'Instanciar a sql la sentencia
        sql = ""
        sql = " SELECT  ISNULL (SUM (RD.CANTIDAD),0) as Total " & vbNewLine & _
              " FROM REPARTODETALLE RD " & vbNewLine & _
              " WHERE RD.CODVENTA = " & Codigo_venta & " " & _
              " And RD.CODPRODUCTO = " & Codigo_producto & " "
        Try
            'Instanciar a cmd el nuevo comando
            Dim cmd As New SqlCommand(sql, cnn)
            'Instanciar a dr un objeto dataReader
            dr = cmd.ExecuteReader
            Try
                'Leer el datareader
                dr.Read()
                Dim Entregado As Decimal = dr("Total")
                'Retornar el total entregado
                Return Entregado
            Catch
                ' Any failure reading or converting the total also returns 0, so a zero does not
                ' tell "nothing delivered" apart from an error.
                Return 0
            Finally
                'Cerramos el datareader
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
        End Try
    End Function

    Public Function BuscaChofer(ByVal cod_vehiculo As Long, ByVal CODEMPRESA As Long) As DataSet
        'Instancio el objeto
        cnn = New SqlConnection
        cnn = ser.Abrir
        'Instancia un objeto dataAdapter
        da = New SqlDataAdapter
        'inicia nuetra sentencia
        sql = ""
        ' The driver is taken from the vehicle's own CODCHOFER. An empty set means the vehicle has
        ' no matching driver or belongs to another company.
        sql = " SELECT  RTRIM(C.NUMCHOFER) AS NUMCHOFER,RTRIM(C.DESCHOFER) AS DESCHOFER,  " & vbCrLf & _
              " RTRIM (V.CODCHOFER) AS CODCHOFER " & vbCrLf & _
              " FROM  CHOFERES C,  VEHICULOS V WHERE  V.CODVEHICULO = " & cod_vehiculo & vbCrLf & _
              " AND V.CODCHOFER = C.CODCHOFER AND V.CODEMPRESA = " & CODEMPRESA & " "

        'Crear el objeto da
        da = New SqlDataAdapter(sql, cnn)
        'Instanciar el dataset
        ds = New DataSet
        da.Fill(ds)
        'Cerrar conexion
        ser.Cerrar(cnn)
        ' retornamos nuestro DsS
        Return ds
    End Function


#End Region
End Class
