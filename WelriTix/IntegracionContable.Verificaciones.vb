Imports BD
Imports System.Data.SqlClient
Imports Funcion
Imports SentLibroVentas
Imports SentLibroCompra
Imports SentParametros

Partial Public Class IntegracionContable

    Public Sub VerificaComprobantesCompras(ByVal codEmpresa As Long, ByVal estado As Integer, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        If estado = 0 Or estado = 5 Then
            sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, " _
    & "RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " _
    & "FROM COMPRAS C, TIPOCOMPROBANTE TC, SUCURSAL S " _
    & "WHERE C.CODCOMPROBANTE = TC.CODCOMPROBANTE " _
    & "AND C.CODSUCURSAL = S.CODSUCURSAL " _
    & "AND TC.CODPLANCUENTA IS NULL " _
    & "AND C.ESTADO = " & estado & " AND S.NUMSUCURSAL " & sucursal & " AND TC.OTROS=0 AND C.CODEMPRESA = " & codEmpresa & " " & condiciones
        Else
            sql = "SELECT C.NUMCOMPRA AS NUMERO, " _
    & "RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " _
    & "FROM COMPRAS C, TIPOCOMPROBANTE TC, SUCURSAL S " _
    & "WHERE C.CODCOMPROBANTE = TC.CODCOMPROBANTE " _
    & "AND C.CODSUCURSAL = S.CODSUCURSAL " _
    & "AND C.CODPLANCUENTADEBE IS NULL " _
    & "AND C.ESTADO = " & estado & " AND TC.OTROS=0 AND S.NUMSUCURSAL " & sucursal & " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        End If

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaTipoGastoCompras(ByVal codEmpresa As Long, ByVal estado As Integer, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TG.NUMTIPOGASTODET) AS NUMERO, " _
    & "RTRIM(TG.DESTIPOGASTODET) AS DESCRIPCION " _
    & "FROM COMPRAS C, TIPOGASTODET TG, SUCURSAL S " _
    & "WHERE C.CODTIPOGASTODET = TG.CODTIPOGASTODET AND C.CODSUCURSAL = S.CODSUCURSAL " _
    & "AND TG.CODPLANCUENTA IS NULL " _
    & "AND C.ESTADO = " & estado & " AND S.NUMSUCURSAL " & sucursal & " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaProductosCompras(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " _
            & "RTRIM(P.DESPRODUCTO) AS DESCRIPCION " _
            & "FROM COMPRAS C, SUCURSAL S, COMPRASDETALLE CD, PRODUCTOS P " _
            & "WHERE C.CODCOMPRA = CD.CODCOMPRA AND C.CODSUCURSAL = S.CODSUCURSAL " _
            & "AND CD.CODPRODUCTO = P.CODPRODUCTO AND P.CUENTAMERCADERIA IS NULL AND C.ESTADO IS NULL AND S.NUMSUCURSAL " & sucursal & " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaClientes(ByVal codEmpresa As Long, ByVal dt As DataTable, ByVal estado As String)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(CL.NUMCLIENTE) AS NUMERO, " _
                & "(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)) AS DESCRIPCION " _
                & "FROM VENTAS V, SUCURSAL S, CLIENTES CL " _
                & "WHERE V.CODCLIENTE = CL.CODCLIENTE AND V.CODSUCURSAL = S.CODSUCURSAL " _
                & "AND CL.CODPLANCUENTA IS NULL AND S.NUMSUCURSAL " & sucursal & " " & estado _
                & "AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaTipoFormaCobro(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMFORCOBRO) AS NUMERO, " _
    & "RTRIM(TC.DESFORCOBRO) AS DESCRIPCION " _
    & "FROM TIPOFORMACOBRO TC, COBRANZAS CO, SUCURSAL SU WHERE TC.CODPLANCUENTA IS NULL " _
    & "AND TC.CODFORCOBRO = CO.CODFORCOBRO " _
    & "AND SU.CODSUCURSAL = CO.CODSUCURSAL " _
    & "AND TC.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaComprobantesVentas(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, " _
    & "RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " _
    & "FROM VENTAS V, SUCURSAL S, TIPOCOMPROBANTE TC " _
    & "WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE " _
    & "AND V.CODSUCURSAL = S.CODSUCURSAL " _
    & "AND TC.CODPLANCUENTA IS NULL " _
    & "AND S.NUMSUCURSAL " & sucursal & " AND TC.OTROS=0 AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaProductosVentas(ByVal codEmpresa As Long, ByVal cuenta As String, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " _
            & "RTRIM(P.DESPRODUCTO) AS DESCRIPCION " _
            & "FROM VENTAS V, SUCURSAL S, VENTASDETALLE VD, PRODUCTOS P " _
            & "WHERE V.CODVENTA = VD.CODVENTA AND V.CODSUCURSAL = S.CODSUCURSAL " _
            & "AND VD.CODPRODUCTO = P.CODPRODUCTO AND " & cuenta & "  IS NULL AND V.ESTADO = 0 AND S.NUMSUCURSAL " & sucursal _
            & " AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaCuentaBancaria(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(CB.NUMCUENTA) AS NUMERO, " _
            & "RTRIM(CB.DESCRIPCION) AS DESCRIPCION " _
            & "FROM DEBITOS D, CUENTABANCARIA CB " _
            & "WHERE (D.CODBANCO = CB.CODBANCO AND D.NUMCUENTA = CB.NUMCUENTA) " _
            & "AND CB.CODPLANCUENTA IS NULL AND D.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaCuentaBancariaCredito(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(CB.NUMCUENTA) AS NUMERO, " _
            & "RTRIM(CB.DESCRIPCION) AS DESCRIPCION " _
            & "FROM CREDITOS C, CUENTABANCARIA CB " _
            & "WHERE (C.CODBANCO = CB.CODBANCO AND C.NUMCUENTA = CB.NUMCUENTA) " _
            & "AND CB.CODPLANCUENTA IS NULL AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaTipoDebito(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TD.NUMTIPODEBITO) AS NUMERO, " _
            & "RTRIM(TD.DESTIPODEBITO) AS DESCRIPCION " _
            & "FROM DEBITOS D, TIPODEBITO TD " _
            & "WHERE D.CODTIPODEBITO = TD.CODTIPODEBITO " _
            & "AND TD.CODPLANCUENTA IS NULL AND D.CODEMPRESA = " & codEmpresa & " "

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaTipoCredito(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCREDITO) AS NUMERO, " _
            & "RTRIM(TC.DESTIPOCREDITO) AS DESCRIPCION " _
            & "FROM CREDITOS C, TIPOCREDITO TC " _
            & "WHERE C.CODTIPOCREDITO = TC.CODTIPOCREDITO " _
            & "AND TC.CODPLANCUENTA IS NULL AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaProductosCuentaCostoCompra(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " _
            & "RTRIM(P.DESPRODUCTO) AS DESCRIPCION " _
            & "FROM COMPRAS C, SUCURSAL S, COMPRASDETALLE CD, PRODUCTOS P " _
            & "WHERE C.CODCOMPRA = CD.CODCOMPRA AND C.CODSUCURSAL = S.CODSUCURSAL " _
            & "AND CD.CODPRODUCTO = P.CODPRODUCTO AND P.CUENTACOSTO IS NULL AND C.ESTADO IS NULL AND S.NUMSUCURSAL " & sucursal & " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaProductosCuentaCostoVenta(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " _
            & "RTRIM(P.DESPRODUCTO) AS DESCRIPCION " _
            & "FROM VENTAS V, SUCURSAL S, VENTASDETALLE VD, PRODUCTOS P " _
            & "WHERE V.CODVENTA = VD.CODVENTA AND V.CODSUCURSAL = S.CODSUCURSAL " _
            & "AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CUENTACOSTO IS NULL AND V.ESTADO = 0 " _
            & "AND S.NUMSUCURSAL " & sucursal & " AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaProductosCuentaCostoDev(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " _
    & "RTRIM(P.DESPRODUCTO) AS DESCRIPCION " _
    & "FROM DEVOLUCION D, SUCURSAL S, DEVOLUCIONDETALLE DD, PRODUCTOS P " _
    & "WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION AND D.CODSUCURSAL = S.CODSUCURSAL " _
    & "AND DD.CODPRODUCTO = P.CODPRODUCTO AND P.CUENTACOSTO IS NULL AND D.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Sub VerificaProductosCuentaMercaderiaDev(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " _
            & "RTRIM(P.DESPRODUCTO) AS DESCRIPCION " _
            & "FROM DEVOLUCION D, SUCURSAL S, DEVOLUCIONDETALLE DD, PRODUCTOS P " _
            & "WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION AND D.CODSUCURSAL = S.CODSUCURSAL " _
            & "AND DD.CODPRODUCTO = P.CODPRODUCTO AND P.CUENTAMERCADERIA IS NULL AND D.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try
            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Public Function CargarParametrosContables(ByVal codEmpresa As Long, ByVal parametro As String) As String
        Dim par As ConParametros = New ConParametros
        Dim paramR As String

        Try
            dr1 = par.BuscarParametro(codEmpresa)

            Try
                While dr1.Read
                    paramR = dr1(parametro.ToUpper)
                End While
            Catch ex As Exception
            Finally
                dr1.Close()
            End Try
        Catch ex As Exception
        End Try

        Return paramR
    End Function

    Public Function FechaCostoPP(ByVal codEmpresa As Long) As String
        Dim fec As String

        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT CONVERT(VARCHAR(10), MAX(P.FECHAPP), 103) AS FECHAPP " &
            "FROM PRODUCTOS P " &
            "WHERE P.CODEMPRESA = " & codEmpresa & ""

        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr1 = cmd.ExecuteReader

            While dr1.Read
                fec = dr1!FECHAPP
                Return fec
            End While
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
